''' <summary>
''' Shared application state that InitGlobals fills in at startup and the rest of the program reads:
''' logging, the located TRA.INI and Swift.ini paths, the window title, service objects and
''' credentials. InitGlobals must run before ReportError, because ReportError writes to the log
''' InitGlobals opens and shows the Title InitGlobals builds.
''' </summary>
Friend Module Globals

    Public Const szPermData As String = "PermanentData"
    Public Const szOptions As String = "Options"
    Public Const szUserInfo As String = "User-Information"
    Public Const szSpecial As String = "Special"
    Public Const szCostURL As String = "CostUrl"
    Public Const szUpdateURL As String = "UpdateUrl"
    Public Const szTransfer As String = "TransferToCostApproach"
    Public Const szNoNotice As String = "NoShowNotice"
    Public Const szSavePass As String = "SavePassword"
    Public Const szSaveXML As String = "SaveXML"
    Public Const szPreviousUser As String = "PreviousUser"
    Public Const szDate As String = "Date"

    Public szTraIni As String
    Public AppraisalApp As String
    Public Title As String
    Public szIniName As String
    Public errLog As Logger
    Public myDDE As Branevik.Lib.Tra.TraOleNet.TraOleWrapper
    Public CostObj As CostService
    Public Username As String
    Public Password As String
    Public HelpFile As String
    Public bIDE As Boolean

    Public Sub InitGlobals()

        ' The logger is created first so that startup and any later ReportError calls have
        ' somewhere to write.
        errLog = New Logger()
        errLog.StartLogging(My.Application.Info.DirectoryPath & "\SwiftEst.log")
        errLog.LogEvent("************************************************", Logger.LogMsgType.LogInformation)
        errLog.LogEvent("Application Startup", Logger.LogMsgType.LogInformation)

        ' The first three characters are the drive root, so a Windows directory of C:\WINDOWS
        ' gives C:\APPRAISE\TRA.INI; if that file is missing, the Windows directory itself is
        ' tried.
        szTraIni = Microsoft.VisualBasic.Left(GetWindowsDir(), 3) & "APPRAISE\TRA.INI"

        If Not System.IO.File.Exists(szTraIni) Then
            szTraIni = GetWindowsDir() & "\TRA.INI"
        End If

        ' A missing file only warns the user, and szTraIni keeps the fallback path.
        If Not System.IO.File.Exists(szTraIni) Then
            MsgBox("Can not find TRA.INI.  This application may not perform properly.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error in Swift Estimator Client")
        End If

        myDDE = New Branevik.Lib.Tra.TraOleNet.TraOleWrapper

        'Cost Service
        If CostObj Is Nothing Then
            CostObj = New CostService
        End If

        AppraisalApp = GetAppraisalApp()
        ' For example, an AppraisalApp of "X Appraisals" gives the title "X Marshal & Swift
        ' Estimator".
        Title = Replace(AppraisalApp, " Appraisals", "") & " Marshal & Swift Estimator"
        szIniName = AddDirSep(My.Application.Info.DirectoryPath) & "Swift.ini"
        Username = ""
        Password = ""
        HelpFile = Application.StartupPath + "\help\helpfile.htm"
    End Sub

    Public Sub ReportError(ByVal Msg As String, Optional ByVal bExitingProgram As Boolean = True)
        MsgBox(Msg, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, Title)

        errLog.LogEvent(Msg, Logger.LogMsgType.LogError)

        ' This only writes closing log lines and does not end the program.
        If bExitingProgram Then
            errLog.LogEvent("Application Ending", Logger.LogMsgType.LogInformation)
            errLog.LogEvent("************************************************", Logger.LogMsgType.LogInformation)
        End If

    End Sub


End Module
