' Stand-in for Branevik.Lib's link to TRA, the appraisal program (the maker's library, not to be
' had). The TRA stand-in (stubs/Tra) writes StateFile while it runs: its process id, then the full
' path of the report it holds open, empty when none is. A report's items are item=value lines of
' its file, and the DDE conversation reads and writes them there.
Imports System.Windows.Forms

Namespace Branevik.Lib.Tra

    Public Class TraUtility

        Friend Shared ReadOnly StateFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "TRA.running")

        ''' <summary>The open report, "none" without one, Nothing when TRA is not running.</summary>
        Friend Shared Function ActiveReport() As String
            Try
                Dim state() As String = IO.File.ReadAllLines(StateFile)
                If Process.GetProcessById(CInt(state(0))).HasExited Then Return Nothing
                Return If(state.Length > 1 AndAlso state(1) <> "", state(1), "none")
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Shared Function IsRunning() As Boolean
            Return ActiveReport() IsNot Nothing
        End Function

        ''' <summary>
        ''' Closes the form being opened when TRA closes, and stops watching once that form is gone.
        ''' Nothing when TRA is not running.
        ''' </summary>
        Public Shared Function InitCloseWithTra() As Timer
            If Not IsRunning() OrElse Application.OpenForms.Count = 0 Then Return Nothing
            Dim owner As Form = Application.OpenForms(Application.OpenForms.Count - 1)
            Dim watch As New Timer With {.Interval = 1000}
            AddHandler watch.Tick, Sub()
                                       If owner.IsDisposed Then
                                           watch.Dispose()
                                       ElseIf Not IsRunning() Then
                                           owner.Close()
                                       End If
                                   End Sub
            watch.Start()
            Return watch
        End Function

    End Class

    ''' <summary>Reads sfrepprop.ini in TRA; nothing of it is used by this program.</summary>
    Public Class TraConfig
    End Class

End Namespace

Namespace Branevik.Lib.Tra.TraOleNet

    Public Class TraOleWrapper
        Implements IDisposable

        Public Property Topic As String
        Public Property Timeout As Integer

        Public Function Request(ByVal item As String) As String
            If Topic = "Query" Then
                Return If(item = "ActiveReports", ReportTopic(True), "")
            End If
            For Each line As String In IO.File.ReadAllLines(ReportTopic(False))
                If line.StartsWith(item & "=") Then Return line.Substring(item.Length + 1)
            Next
            Return ""
        End Function

        Public Sub Poke(ByVal item As String, ByVal value As String)
            Dim lines As New List(Of String)(IO.File.ReadAllLines(ReportTopic(False)))
            Dim i As Integer = lines.FindIndex(Function(line) line.StartsWith(item & "="))
            If i < 0 Then lines.Add(item & "=" & value) Else lines(i) = item & "=" & value
            IO.File.WriteAllLines(Topic, lines)
        End Sub

        Public Sub Execute(ByVal command As String)
            IO.File.AppendAllText(ReportTopic(False), "Execute=" & command & Environment.NewLine)
        End Sub

        ''' <summary>The running TRA's report; the report topic must be that report.</summary>
        Private Function ReportTopic(ByVal query As Boolean) As String
            Dim report As String = TraUtility.ActiveReport()
            If report Is Nothing OrElse Not (query OrElse report = Topic) Then
                Throw New InvalidOperationException("TRA has no conversation on topic " & Topic & ".")
            End If
            Return report
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
