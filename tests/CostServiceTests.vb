''' <summary>
''' Checks that cost-service failures reach the user as exactly one message box, whose text RunUi
''' records. The theory presses Get Estimate with and without CostServer.exe listening, then Cancel;
''' the box's second line tells a refused login from a refused connection. The reset test calls
''' InitGlobals instead of Startup.Main and passes only if the dialog closes itself after its box,
''' since no step closes it.
''' </summary>
Public Class CostServiceTests
    Inherits AppTest

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub GetEstimateShowsWhyNoSecurityTokenCame(ByVal serverRunning As Boolean)
        StartTra()
        If serverRunning Then StartCostServer()
        RunUi(AddressOf Startup.Main, Sub() Forms.frmMain.btnGetEstimate.PerformClick(), Sub() Forms.frmMain.btnCancel.PerformClick())
        Assert.Equal(1, Shown.Count)
        Dim lines() As String = Split(Shown(0), vbCrLf)
        Assert.Equal(Title & ": Unable to obtain security token.", lines(0))
        If serverRunning Then
            Assert.Equal("Login refused: this stand-in for the cost service grants no licence.", lines(1))
        Else
            Assert.Contains("Connection refused", lines(1))
        End If
    End Sub

    <Fact>
    Public Sub ResetPasswordWithoutASecretQuestionShowsTheSupportPhoneAndCloses()
        StartCostServer()
        InitGlobals()
        RunUi(Sub() Forms.frmResetPass.ShowDialog())
        Assert.Equal({"Password Reset Error: Sorry, there is no password recovery information for your username." & vbCrLf &
                      "Please contact technical support at (555) 010-4100."}, Shown)
    End Sub

End Class
