Public Class frmBrowser

    Private Sub Browser_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles Browser.DocumentCompleted

        ' Swift Estimator ends by showing the finished estimate as an RE7Estimate XML document.
        If Browser.DocumentText.Contains("<RE7Estimate") Then
            TransferEstimate(Browser.DocumentText)
        End If

    End Sub

    ''' <summary>
    ''' Maps the estimate into the report, to the cost approach too unless the Transfer option is
    ''' off, then shows the notice unless it was turned off, and closes.
    ''' </summary>
    Friend Sub TransferEstimate(ByVal estimateXml As String)

        ParseXML(estimateXml, ProfileString(szIniName, szOptions, szTransfer) <> "0")
        If ProfileString(szIniName, szOptions, szNoNotice) <> "1" Then
            frmNotice.ShowDialog()
        End If
        Me.Close()

    End Sub

End Class
