''' <summary>
''' Starts the estimate flow from the report currently open in the appraisal application. On load it
''' checks that the application is running and recent enough. It reads the active report name from
''' the Query topic, switches the wrapper's topic to that report, fills the job number and address
''' boxes from it, and then disposes the wrapper. The estimate button logs in through CostObj with
''' those fields, may show a notice about lookups or expiry, then hides this form and shows
''' frmBrowser at the returned token URL. The transfer checkbox persists its state to an ini option.
''' </summary>
Public Class frmMain

    Public Sub New()

        ' The designer's Checked = True saves "1" as it runs, so the saved option is read before it.
        Dim savedTransfer As String = ProfileString(szIniName, szOptions, szTransfer)
        InitializeComponent()
        ' Any saved value other than "0", including an empty one when the option was never
        ' written, leaves the box checked.
        chkTransfer.Checked = (savedTransfer <> "0")

    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' This process-wide setting is made before any web request this form triggers later, such
        ' as the login and browser navigation.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls Or Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12

        'Verify that Appraisal App is running
        If Not AppraisalAppIsRunning() Then
            ReportError(AppraisalApp & " is not running.", True)
            ' Each failed check closes the form and exits, so no report fields are requested
            ' without a connected topic.
            Me.Close()
            Exit Sub
        End If

        If Not EnsureTraVersion() Then
            ReportError("Version " + MinTraVersion + " or higher of " & AppraisalApp & " is required to use " + Title, True)
            Me.Close()
            Exit Sub
        End If

        myDDE = New [Lib].Tra.TraOleNet.TraOleWrapper
        myDDE.Topic = "Query"
        ' The reply can name several reports separated by commas. ConnectToTra keeps only the
        ' first.
        Dim szReport As String = myDDE.Request("ActiveReports")

        'If there is no report, then just exit.
        If szReport = "" Or szReport = "none" Then
            ReportError("There is no report open in " & AppraisalApp, True)
            Me.Close()
            Exit Sub
        End If

        If Not ConnectToTra(szReport) Then
            ReportError("Could not connect to " + AppraisalApp + " with " + szReport + " as the topic.", True)
            Me.Close()
            Exit Sub
        End If

        Dim traConfig As New [Lib].Tra.TraConfig 'Class to parse the sfrepprop.ini
        If [Lib].Tra.TraUtility.InitCloseWithTra() Is Nothing Then 'Close TRA if the user is not shutting down.
            Me.Close()
            Exit Sub
        End If

        Dim szValue As String = ""
        szValue = myDDE.Request("FileNo")
        Me.txtJobId.Text = szValue.Trim

        szValue = myDDE.Request("Offscrn|Address")
        Me.txtStreet.Text = szValue.Trim
        szValue = myDDE.Request("Offscrn|City")
        Me.txtCity.Text = szValue.Trim
        szValue = myDDE.Request("Offscrn|State")
        Me.txtState.Text = szValue.Trim
        szValue = myDDE.Request("Offscrn|Zip")
        Me.txtZip.Text = szValue.Trim

        Me.Text = Replace(AppraisalApp, " Appraisals", "") & " " & Me.Text
        ' The wrapper is released once the fields are read, because the button handlers only use
        ' the text boxes.
        myDDE.Dispose()
        myDDE = Nothing

    End Sub

    Private Function ConnectToTra(Optional szReport As String = Nothing) As Boolean

        ' When called without a report, it asks the Query topic itself, as the load handler does.
        If szReport Is Nothing Then
            myDDE.Topic = "Query"
            szReport = myDDE.Request("ActiveReports")
        End If

        Dim intCommaPos As Integer
        ' For example, "A,B" has its comma at position 2, so Mid keeps 1 character and the topic
        ' becomes "A".
        intCommaPos = InStr(szReport, ",")
        If intCommaPos > 0 Then
            szReport = Mid(szReport, 1, intCommaPos - 1)
        End If

        myDDE.Topic = szReport
        Return True
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnGetEstimate_Click(sender As Object, e As EventArgs) Handles btnGetEstimate.Click

        Dim hasError As Boolean

        'Strip the extension off the zip code
        Dim szZip As String = txtZip.Text
        ' For example, "12345-6789" ends in "-6789", so 10 - 5 = 5 characters remain: "12345". A
        ' plain five-digit zip does not match and is left unchanged.
        If Microsoft.VisualBasic.Strings.Right(szZip, 5) Like "-####" Then
            szZip = Microsoft.VisualBasic.Strings.Left(szZip, Len(szZip) - 5)
        End If

        If CostObj.Login(Username, Password, txtStreet.Text, txtCity.Text, txtState.Text, szZip, txtJobId.Text) Then

            Dim config = [Lib].Util.GenericXmlSerializer(Of [Lib].Gui.VendorConfig).DeserializeFromXml(Application.StartupPath & "\VendorConfig.xml")
            Dim salesPhone = config.CompanySalesPhone
            Dim expirationDate As Date = Date.Parse(CostObj.ExpirationDate)
            ' TimeSpan.Days truncates toward zero, so 7.9 days left gives 7 and triggers the
            ' notice. An expired account gives zero or a negative number.
            Dim ts As TimeSpan = (expirationDate.ToUniversalTime - Date.UtcNow)
            Dim daysLeft As Integer = ts.Days

            'If there is less than seven days left of the account
            'remind the user to renew their account
            If CostObj.NumLookUps <= 5 Then
                Dim lookupStr As String = IIf(CostObj.NumLookUps = 1, "lookup", "lookups")
                Dim message As String = String.Format("You have {1} {2} remaining.  To obtain{0}additional lookups, please contact the{0}sales department at {3}.",
                                                      Environment.NewLine, CostObj.NumLookUps, lookupStr, salesPhone)
                MessageBox.Show(Me, message, "Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf daysLeft <= 7 Then
                Dim daysLeftStr = IIf(daysLeft = 1, "day", "days")
                Dim message As String = String.Format("Your account has {1} {2} remaining until{0}expiration.  To renew your subscription{0}plan, please contact the sales department{0}at {3}.",
                                    Environment.NewLine, daysLeft, daysLeftStr, salesPhone)
                MessageBox.Show(Me, message, "Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            frmBrowser.Browser.AllowWebBrowserDrop = False
            ' A failed navigation sets hasError, so the browser dialog is skipped but this form
            ' still closes.
            Try
                frmBrowser.Browser.Navigate(CostObj.TokenURL)
            Catch ex As Exception
                MsgBox("The following exception occurred while trying to open the Swift Estimator web page." & vbCrLf & ex.ToString, MsgBoxStyle.Critical, Title)
                hasError = True
            End Try
            If Not hasError Then
                Me.Hide()
                frmBrowser.ShowDialog()
            End If
            Me.Close()
        Else
            MsgBox("Unable to obtain security token." & vbCrLf & CostObj.ErrorMsg, MsgBoxStyle.Critical, Title)
        End If

    End Sub

    Private Sub chkTransfer_CheckedChanged(sender As Object, e As EventArgs) Handles chkTransfer.CheckedChanged

        ' Writes "1" or "0", which the constructor reads back on the next start.
        WriteProfileString(szIniName, szOptions, szTransfer, IIf(chkTransfer.Checked, "1", "0"))

    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click

        Try
            ' Opens HelpFile with its associated program. A failure is shown to the user instead
            ' of being thrown.
            Process.Start(HelpFile)
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
