''' <summary>
''' Deletes the account's calendar events between the two picked days, passing the days as
''' yyyy/MM/dd text.
''' </summary>
Public Class frmGoogleDelete

    Private Sub btnRun_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btnRun.Click
        DeleteGoogleCalendarsAll(GID, GPWD, dtpStart.Value.ToString("yyyy/MM/dd"), dtpEnd.Value.ToString("yyyy/MM/dd"))
    End Sub
End Class
