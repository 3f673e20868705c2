' Stand-in for the Marshall & Swift cost service, a licence and billing server (not rebuilt): a
' small SOAP server on this machine that answers each operation the client calls with that
' operation's own result, carrying an ErrorMessage. It always refuses: it never grants lookups, a
' security token, a region or a password reset. It listens on the address given, or on the one
' that the program's settings name.
Module CostServer

    Sub Main(ByVal args() As String)
        Dim soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim cost As XNamespace = "http://cost.branevik.com/"
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add(If(args.Length > 0, args(0), "http://localhost:8731/"))
        listener.Start()
        Do
            Dim context As Net.HttpListenerContext = listener.GetContext()
            Dim operation As String = XDocument.Load(context.Request.InputStream).Descendants(soap + "Body").Elements().First().Name.LocalName
            Dim answer As New XElement(soap + "Envelope", New XElement(soap + "Body",
                New XElement(cost + (operation & "Response"), New XElement(cost + (operation & "Result"),
                    New XElement(cost + "ErrorMessage", operation & " refused: this stand-in for the cost service grants no licence.")))))
            Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(answer.ToString())
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

End Module
