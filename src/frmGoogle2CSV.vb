''' <summary>
''' Exports the account's events between the two picked days, at most the typed count, to the typed
''' CSV file.
''' </summary>
Public Class frmGoogle2CSV

    Private Sub btnRun_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btnRun.Click
        ReadGoogle2Csv(GID, GPWD, dtpStart.Value.ToString("yyyy/MM/dd"), dtpEnd.Value.ToString("yyyy/MM/dd"), CInt(txtMaxCount.Text), txtCSVOutPath.Text)
    End Sub
End Class
