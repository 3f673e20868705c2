''' <summary>
''' Calls InitGlobals first, then runs frmMain's message loop until it closes.
''' </summary>
Module Startup

    Sub Main()
        InitGlobals()
        Application.Run(frmMain)
    End Sub

End Module
