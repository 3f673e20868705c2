' Stand-in for TRA, the appraisal program that starts this one (a host program, not rebuilt).
' Started with a report file, it holds that report open until it is closed; started without one, it
' runs with no report open. Branevik.Lib's TraUtility reads the state file it writes (its process
' id, then the report's full path) to tell that TRA runs and which report it holds.
Module Tra

    Sub Main(ByVal args() As String)
        Dim report As String = If(args.Length > 0, IO.Path.GetFullPath(args(0)), "")
        IO.File.WriteAllLines(IO.Path.Combine(IO.Path.GetTempPath(), "TRA.running"), {Process.GetCurrentProcess().Id.ToString(), report})
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
