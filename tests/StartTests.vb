''' <summary>
''' Drives the program's start through Startup.Main and the main and About forms, reading control
''' text inside RunUi steps while the forms are still open and asserting after RunUi returns. A
''' failed start check must end the run with one message box and no form left open. Two tests save a
''' generated Tra.exe with a chosen assembly version and repoint TRA.INI at it; the culture test
''' then calls InitGlobals and EnsureTraVersion directly, without any UI. The transfer-option test
''' runs the program twice in one test, so the second start sees the value saved by the first.
''' </summary>
Public Class StartTests
    Inherits AppTest

    <Fact>
    Public Sub StartFillsJobAndAddressFromTheOpenReportAndCancelCloses()
        StartTra()
        Dim seen() As String = Nothing
        RunUi(AddressOf Startup.Main,
              Sub()
                  Dim main As frmMain = Forms.frmMain
                  ' Read inside the step, because after Cancel the form is closed and then
                  ' disposed by RunUi.
                  seen = {main.Text, main.txtJobId.Text, main.txtStreet.Text, main.txtCity.Text, main.txtState.Text, main.txtZip.Text}
                  main.btnCancel.PerformClick()
              End Sub)
        ' No message box may show on a clean start.
        Assert.Equal({"TRA Marshall & Swift Estimator", "2026-0417", "1420 Larkspur Lane", "Springfield", "IL", "62704-1234"}, seen)
        Assert.Empty(Shown)
    End Sub

    ''' <summary>Writes a Tra.exe of the given file version and points TRA.INI at it.</summary>
    Private Sub InstallTra(ByVal version As String)
        Dim traDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(WinDir, "tra")).FullName
        ' The Save access and traDir make Save write the file into the new tra folder.
        Dim tra As Reflection.Emit.AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(
            New Reflection.AssemblyName("Tra") With {.Version = New System.Version(version)}, Reflection.Emit.AssemblyBuilderAccess.Save, traDir)
        tra.DefineDynamicModule("Tra", "Tra.exe")
        ' Adds a Win32 version resource to the saved file, so a file-version reader finds one.
        tra.DefineVersionInfoResource()
        tra.Save("Tra.exe")
        ' TRA.INI's AppDir now names the tra folder instead of the program folder.
        WriteTraIni(traDir)
    End Sub

    <Theory>
    <InlineData("not running", "TRA Appraisals is not running.")>
    <InlineData("no report", "There is no report open in TRA Appraisals")>
    <InlineData("version 1.0", "Version 4.5 or higher of TRA Appraisals is required to use TRA Marshal & Swift Estimator")>
    Public Sub StartReportsAFailedCheckAndCloses(ByVal tra As String, ByVal message As String)
        ' "not running" starts nothing, "no report" starts Tra.exe without a report argument, and
        ' the version case starts it with the report, so only the version check can fail.
        If tra <> "not running" Then StartTra(withReport:=(tra <> "no report"))
        ' Installed after StartTra, so the process still answers as running with a report while
        ' TRA.INI points at the 1.0 file.
        If tra = "version 1.0" Then InstallTra("1.0.0.0")
        RunUi(AddressOf Startup.Main)
        Assert.Equal({Title & ": " & message}, Shown)
    End Sub

    <Theory>
    <InlineData("4.10.0.0", "en-US", True)>
    <InlineData("1.0.0.0", "de-DE", False)>
    Public Sub VersionCheckTakesMinorVersionAsAWholeNumberInAnyCulture(ByVal version As String, ByVal culture As String, ByVal accepted As Boolean)
        ' With a 4.5 minimum, 4.10 passes only if the minor part is compared as the whole number
        ' 10 ≥ 5; read as a decimal, 4.10 is 4.1 and fails.
        InstallTra(version)
        InitGlobals()
        Dim cultureBefore As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the dot is a group separator, so a culture-bound parse could read 1.0 as 10
        ' and wrongly accept it.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
        Try
            Assert.Equal(accepted, EnsureTraVersion())
        Finally
            ' Restored so later tests on this thread keep their culture.
            Threading.Thread.CurrentThread.CurrentCulture = cultureBefore
        End Try
    End Sub

    <Fact>
    Public Sub TransferOptionIsSavedOnEveryToggleAndShownOnTheNextOpen()
        StartTra()
        Dim checkedAtOpen As New List(Of Boolean)
        Dim saved As String = Nothing
        ' The constructor deleted Swift.ini once, so only the first run opens without saved
        ' options.
        For Each toggle As Boolean In {False, True}
            RunUi(AddressOf Startup.Main,
                  Sub()
                      checkedAtOpen.Add(Forms.frmMain.chkTransfer.Checked)
                      Forms.frmMain.chkTransfer.Checked = toggle
                      ' Read right after the toggle and before Cancel, so the value shows it was
                      ' saved on the change itself.
                      saved &= ProfileString(szIniName, "Options", "TransferToCostApproach")
                      Forms.frmMain.btnCancel.PerformClick()
                  End Sub)
        Next
        ' First open shows the default True, then is set False and saves 0; second open shows
        ' False, is set True and saves 1, giving "01".
        Assert.Equal({True, False}, checkedAtOpen)
        Assert.Equal("01", saved)
    End Sub

    <Fact>
    Public Sub HelpOpensTheHelpFileOrShowsTheError()
        StartTra()
        RunUi(AddressOf Startup.Main, Sub() Forms.frmMain.btnHelp.PerformClick(), Sub() Forms.frmMain.btnCancel.PerformClick())
        ' The help file must exist even when opening it fails.
        Assert.True(IO.File.Exists(HelpFile))
        ' Mono opens no document with the desktop's program, so here the error is what shows.
        Assert.Equal(1, Shown.Count)
        Assert.StartsWith("Error: ", Shown(0))
    End Sub

    <Fact>
    Public Sub AboutBoxFillsItsLabels()
        StartTra()
        Dim labels() As String = Nothing
        ' The second step runs while the About dialog waits modally; it reads the labels and
        ' closes the dialog, and the third step cancels the main form.
        RunUi(AddressOf Startup.Main,
              Sub() Forms.frmAbout.ShowDialog(),
              Sub()
                  Dim about As frmAbout = Forms.frmAbout
                  labels = {about.Text, about.Logo.Text, about.VersionInfo.Text, about.Comment.Text, about.CoInfo.Text}
                  about.Closer.PerformClick()
              End Sub,
              Sub() Forms.frmMain.btnCancel.PerformClick())
        ' The logo label doubles the ampersand, since a mnemonic-enabled Label would otherwise
        ' take "&" as an access-key marker.
        Assert.Equal({"About TRA Marshall & Swift Estimator", "TRA Marshall && Swift Estimator", "Version 1.0.0.0",
                      "Brings Marshall & Swift cost estimates from Swift Estimator into the cost forms and the cost approach of TRA Appraisals reports.",
                      "©2026 by BRANEVIK"}, labels)
    End Sub

End Class
