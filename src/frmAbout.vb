''' <summary>
''' Fills an About dialog from the main form's caption and the running assembly's metadata when it
''' loads, and closes it when Closer is clicked.
''' </summary>
Public Class frmAbout

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failing assignment below is skipped and the rest still run.
        On Error Resume Next

        Dim ai As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info

        Me.Text = "About " & frmMain.Text
        ' Doubling ampersands makes the label show them literally instead of as mnemonic markers,
        ' so "A&B" becomes "A&&B" and displays as "A&B".
        Logo.Text = Replace(frmMain.Text, "&", "&&")
        VersionInfo.Text = String.Concat("Version ", ai.Version.ToString)
        Comment.Text = Replace(ai.Description, "<APPRAISALAPP>", AppraisalApp)
        CoInfo.Text = "©" & ai.Copyright & " by " & ai.CompanyName

        ai = Nothing
    End Sub

    Private Sub Closer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Closer.Click
        Close()
    End Sub

End Class
