' Shows a notice whose check box saves its state as "1" or "0" through Util.WriteProfileString,
' and whose OK button closes the form.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Public Class frmNotice

    Private Sub chkNotice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNotice.CheckedChanged
        Call Util.WriteProfileString(Globals.szIniName, Globals.szOptions, Globals.szNoNotice, CStr(IIf(chkNotice.Checked = True, "1", "0")))
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

End Class
