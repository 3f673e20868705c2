Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's own code as TRA starts it: WINDIR is a folder of the test's own holding
''' TRA.INI, Swift.ini is gone, and the stand-ins for TRA and the cost service run as processes.
''' Each message box that the program shows is closed and kept in Shown as "caption: text".
''' </summary>
Public MustInherit Class AppTest
    Implements IDisposable

    Protected Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Protected ReadOnly WinDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Protected ReadOnly Shown As New List(Of String)
    Protected ReadOnly Title As String = "TRA Marshal & Swift Estimator"
    Private ReadOnly processes As New List(Of Process)

    Protected Sub New()
        IO.File.Delete(IO.Path.Combine(Bin, "Swift.ini"))
        WriteTraIni(Bin)
        Environment.SetEnvironmentVariable("WINDIR", WinDir)
        Environment.CurrentDirectory = Bin
    End Sub

    Protected Sub WriteTraIni(ByVal appDir As String)
        IO.File.WriteAllLines(IO.Path.Combine(WinDir, "TRA.INI"), {"[Vendor]", "ApplicationName=TRA Appraisals", "[Directories]", "AppDir=" & appDir})
    End Sub

    Friend Shared ReadOnly Property Forms As Global.BRANEVIK.SwiftIntegration.My.MyProject.MyForms
        Get
            Return Global.BRANEVIK.SwiftIntegration.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Starts the TRA stand-in holding a copy of the sample report, with other forms if given; returns the copy.</summary>
    Protected Function StartTra(Optional ByVal withReport As Boolean = True, Optional ByVal listForms As String = Nothing) As String
        Dim report As String = IO.Path.Combine(WinDir, "Report.rpt")
        IO.File.WriteAllLines(report, From line In IO.File.ReadAllLines(IO.Path.Combine(Bin, "Sample.rpt"))
                                      Select If(listForms IsNot Nothing AndAlso line.StartsWith("ListForms="), "ListForms=" & listForms, line))
        StartStandIn("Tra.exe", If(withReport, """" & report & """", ""), AddressOf [Lib].Tra.TraUtility.IsRunning)
        Return report
    End Function

    Protected Sub StartCostServer()
        StartStandIn("CostServer.exe", "", Function()
                                                Try
                                                    Using New Net.Sockets.TcpClient("localhost", 8731)
                                                        Return True
                                                    End Using
                                                Catch ex As Net.Sockets.SocketException
                                                    Return False
                                                End Try
                                            End Function)
    End Sub

    Private Sub StartStandIn(ByVal exe As String, ByVal argument As String, ByVal ready As Func(Of Boolean))
        processes.Add(Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(Bin, exe) & """ " & argument) With {.UseShellExecute = False}))
        Dim deadline As Date = Now.AddSeconds(20)
        Do Until ready()
            If Now > deadline Then Throw New TimeoutException(exe & " did not start.")
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>The report's items as TRA holds them, item=value lines of its file.</summary>
    Protected Shared Function ReportItems(ByVal report As String) As Dictionary(Of String, String)
        Dim items As New Dictionary(Of String, String)
        For Each line As String In IO.File.ReadAllLines(report)
            Dim at As Integer = line.IndexOf("="c)
            items(line.Substring(0, at)) = line.Substring(at + 1)
        Next
        Return items
    End Function

    ''' <summary>
    ''' Calls start, the way a user's action enters the program, and meanwhile takes each step in
    ''' turn, one at a time while the program waits for the user, closing message boxes first.
    ''' </summary>
    Protected Sub RunUi(ByVal start As Action, ParamArray steps() As Action)
        Dim pending As New Queue(Of Action)(steps)
        Dim failure As Exception = Nothing
        Dim boxes As New List(Of Form)
        Dim deadline As Date = Now.AddSeconds(30)
        Dim textOf As FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Using watch As New Timer With {.Interval = 50}
            AddHandler watch.Tick, Sub()
                                       Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
                                       Dim box As Form = open.FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                       If box IsNot Nothing Then
                                           Shown.Add(box.Text & ": " & CStr(textOf.GetValue(box)))
                                           box.Close()
                                           boxes.Add(box)
                                       ElseIf pending.Count > 0 AndAlso open.Count > 0 Then
                                           ' Mono's timer does not tick while its own handler runs, so a step
                                           ' that waits for the user runs outside it.
                                           Dim stepToTake As Action = pending.Dequeue()
                                           open(0).BeginInvoke(Sub()
                                                                   Try
                                                                       stepToTake()
                                                                   Catch ex As Exception
                                                                       failure = ex
                                                                       pending.Clear()
                                                                   End Try
                                                               End Sub)
                                       ElseIf failure IsNot Nothing OrElse Now > deadline Then
                                           If failure Is Nothing Then failure = New TimeoutException("Forms left open: " & String.Join(", ", open.Select(Function(f) f.Text)))
                                           open.ForEach(Sub(f) f.Close())
                                       End If
                                   End Sub
            watch.Start()
            start()
        End Using
        ' Forms left for the finalizer would fail when this test domain unloads.
        For Each form As Form In Application.OpenForms.Cast(Of Form)().Concat(boxes).ToList()
            form.Dispose()
        Next
        If failure IsNot Nothing Then Throw New Exception("A step failed.", failure)
    End Sub

    ''' <summary>Clears the mapping's module state, as a new start of the program has it.</summary>
    Protected Shared Sub ResetMapping()
        For Each field As FieldInfo In GetType(XmlModule).GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            field.SetValue(Nothing, Nothing)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each standIn As Process In processes
            If Not standIn.HasExited Then standIn.Kill()
            standIn.WaitForExit()
        Next
        IO.Directory.Delete(WinDir, True)
    End Sub

End Class
