' Opens a DDE conversation with the appraisal application through TraOleWrapper and caches what it
' reports about the active report. StartDDE must run first: it asks the Query topic for
' ActiveReports, takes the first report file, stores its escaped path in escFileName, switches the
' topic to that file and loads its form list. HasAddendum then searches that cached
' comma-separated list, and finds nothing until StartDDE succeeds.
Imports Branevik.Lib.Tra.TraOleNet
Imports Branevik.Lib.Tra.TraUtility
Imports System.Windows.Forms

Friend Module DdeModule

    Public escFileName As String                                '--filename converted to double-backslashes
    Public DDE As TraOleWrapper

    Private Const dirSep As String = "\"
    ''' <summary>
    ''' Holds the ActiveReports reply first and then the ListForms reply; StartDDE clears it when it
    ''' ends with an error.
    ''' </summary>
    Private formList   As String = String.Empty
    Private rptFile    As String = String.Empty

    Public Function DoubleSlash(ByVal fileSpec As String) As String
        ' Doubles each backslash, so C:\a\b.rpt becomes C:\\a\\b.rpt.
        Return Replace(fileSpec, dirSep, New String(dirSep, 2))
    End Function

    Public Function HasAddendum(ByVal formName As String) As Boolean
        If Len(formList) Then
            Dim s     As Integer, p     As Integer
            ' Each pass starts just after the previous comma and compares the text up to the next
            ' comma, so with formList "A,B," and formName "B" the second pass matches.
            Do
                s = p + 1
                p = InStr(s, formList, ",")
                If p Then
                    If Mid(formList, s, p - s) = formName Then
                        HasAddendum = True
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
        End If
    End Function

    Public Function StartDDE() As Boolean
        ' Any error jumps to the end label, which reports it and returns False.
        On Error GoTo ErrorHandler

        DDE = New TraOleWrapper
        If DDE Is Nothing Then
            MsgBox("Unable to create TraOle object.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Function
        End If
        DDE.Timeout = 30000

        If IsRunning() Then
            DDE.Topic = "Query"
            formList = DDE.Request("ActiveReports")
            ' StrComp is nonzero, and so true, whenever the reply differs from "none" in any
            ' letter case; the first comma-separated entry is then taken as the report file.
            If StrComp(formList, "none", CompareMethod.Text) Then
                rptFile = Split(formList, ",")(0)
                escFileName = DoubleSlash(rptFile)
                DDE.Topic = rptFile
                formList = DDE.Request("ListForms")
                StartDDE = True
            Else
                MsgBox("Unable to establish DDE conversation with " & AppraisalApp & ".", _
                    MsgBoxStyle.Critical, My.Application.Info.Title)
            End If
        Else
            MsgBox(AppraisalApp & " is not running.", MsgBoxStyle.Information, My.Application.Info.Title)
        End If
ErrorHandler:
        ' Normal flow also falls through to this label, so the message shows only when Err.Number
        ' is nonzero.
        If Err.Number Then
            formList = String.Empty
            MsgBox("Unable to establish DDE conversation with " & AppraisalApp & "." & vbLf & Err.Description, _
                MsgBoxStyle.Critical, My.Application.Info.Title)
        End If
    End Function

    ''' <summary>
    ''' Builds its message from the current Err object, so it only carries meaning right after an
    ''' error, and uses Err.Source as the title.
    ''' </summary>
    Public Function UserSezOk(ByVal codeSource As String) As Boolean
        Return MsgBox("Error " & Err.Number & " in " & codeSource & ":" & vbLf & _
                    Err.Description, vbOKCancel + vbYesNo + vbInformation, Err.Source) = vbRetry
    End Function

End Module
