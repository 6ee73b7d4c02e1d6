''' <summary>
''' On load, fills the about window's labels with the program title and the assembly version.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles MyBase.Load
        lblTitle.Text = AppTitle
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub
End Class
