' Stand-in for Branevik.Lib's Logger (the maker's library, not to be had): appends each event as
' a line to the log file named by StartLogging.
Namespace Branevik.Lib

    Public Class Logger

        Public Enum LogMsgType
            LogInformation
            LogError
        End Enum

        Private logFile As String

        Public Sub StartLogging(ByVal fileName As String)
            logFile = fileName
        End Sub

        Public Sub LogEvent(ByVal message As String, ByVal msgType As LogMsgType)
            IO.File.AppendAllText(logFile, Now.ToString("s") & " " & msgType.ToString() & ": " & message & Environment.NewLine)
        End Sub

    End Class

End Namespace
