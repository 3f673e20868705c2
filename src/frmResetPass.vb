' Resets the current user's password: on load it fetches the secret question through the shared
' cost object, and OK sends the typed answer back to it.
Imports BRANEVIK.SwiftIntegration.com.branevik.cost
Imports Branevik.Lib.Gui

Public Class frmResetPass

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' On failure the form stays open so the user can retry, showing the ErrorMsg left by the
        ' failed call.
        If Not Globals.CostObj.ResetPassword(Globals.Username, txtAnswer.Text) Then
            MsgBox(Globals.CostObj.ErrorMsg, MsgBoxStyle.Critical, "Error Resetting Password")
        Else
            Me.Close()
        End If


    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub frmResetPass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Globals.CostObj.Login(Globals.Username, "")

        ' An empty question means no recovery data, so the form closes after showing the support
        ' phone read from VendorConfig.xml beside the executable.
        If Globals.CostObj.SecretQuestion <> "" Then
            txtQuestion.Text = Globals.CostObj.SecretQuestion
        Else
            Dim cfg As VendorConfig = Branevik.Lib.Gui.VendorConfig.DeserializeFromXml(Application.StartupPath & "\VendorConfig.xml")
            MsgBox("Sorry, there is no password recovery information for your username." & vbCrLf _
                & "Please contact technical support at " & cfg.CompanyTechPhone & ".", MsgBoxStyle.Critical, "Password Reset Error")
            Me.Close()
        End If

        txtAnswer.Text = ""

    End Sub
End Class
