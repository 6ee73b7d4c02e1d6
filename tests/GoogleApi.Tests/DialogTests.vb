''' <summary>
''' Drives the export and delete dialogs and the about window, checking the files they write, the
''' events left and the message texts. The two range tests share one seeded account whose events lie
''' before the picked range, inside it, late on its end day and after it.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' An account holding one event before 2012/05/05 to 2012/05/25, two inside it and one after it,
    ''' and a recurring event without times, which every query gives.
    ''' </summary>
    Private Function AccountWithMayEvents() As String
        ' Resetting first and then setting GID makes both dialogs, which sign in with GID, work on
        ' this fresh account only.
        Ui.ForgetSettings()
        GID = Ui.NewAccount()
        Ui.AddEvent(GID, #5/4/2012 11:00:00 PM#, "前", "", "外")
        Ui.AddEvent(GID, #5/5/2012 9:00:00 AM#, "初日", "内容,""引用""", "本社")
        Ui.AddEvent(GID, #5/25/2012 10:30:00 PM#, "最終日", "", Nothing)
        ' With no times this event passes every range filter, so export writes it first with empty
        ' fields and delete removes it too.
        Ui.AddEvent(GID, Nothing, "毎週", "", "")
        Ui.AddEvent(GID, #5/26/2012#, "後", "", "外")
        Return GID
    End Function

    <Fact>
    Public Sub Google2CsvWritesTheEventsInTheRange()
        AccountWithMayEvents()
        Dim output = Path.Combine(Ui.Folder, GID & ".csv")
        Dim dialog As New frmGoogle2CSV
        dialog.Show()
        dialog.dtpStart.Value = #5/5/2012#
        dialog.dtpEnd.Value = #5/25/2012#
        dialog.txtMaxCount.Text = "100"
        dialog.txtCSVOutPath.Text = output

        Dim messages = Ui.Answering(AddressOf dialog.btnRun.PerformClick)

        ' End times are an hour after start, as AddEvent makes them, and the content's quotes are
        ' doubled with the whole field wrapped in quotes.
        Assert.Equal({"毎週,,,,,,,,,,,,,,,",
                      "初日,2012/05/05,09:00:00,2012/05/05,10:00:00,,,""内容,""""引用"""""",本社,,,,,,,",
                      "最終日,2012/05/25,22:30:00,2012/05/25,23:30:00,,,,,,,,,,,"}, File.ReadAllLines(output))
        Assert.Equal({"3件のGoogleCalendarをCSVに出力しました。" & vbCrLf & "=>" & output}, messages)
        dialog.Close()
    End Sub

    <Fact>
    Public Sub GoogleDeleteLeavesOnlyTheEventsOutsideTheRange()
        Dim account = AccountWithMayEvents()
        Dim dialog As New frmGoogleDelete
        dialog.Show()
        dialog.dtpStart.Value = #5/5/2012#
        dialog.dtpEnd.Value = #5/25/2012#

        Dim messages = Ui.Answering(AddressOf dialog.btnRun.PerformClick)

        ' The late event on the end day is removed, so the end day counts whole, while the event
        ' at midnight after it stays.
        Assert.Equal({"2012/05/04 23:00-00:00 前//外", "2012/05/26 00:00-01:00 後//外"}, Ui.Events(account))
        Assert.Contains("削除件数:3", messages.Single())
        dialog.Close()
    End Sub

    <Fact>
    Public Sub AboutShowsTheTitleAndVersionAndOkClosesIt()
        Dim main = Ui.ShowMain()
        Dim shown As String = Nothing
        Ui.Answering(AddressOf main.ToolStripMenuItem2.PerformClick,
                     Sub(dialog)
                         Dim about = DirectCast(dialog, frmAbout)
                         shown = about.lblTitle.Text & " " & about.lblVersion.Text
                         about.btnOK.PerformClick()
                     End Sub)
        Assert.Equal("GoogleCalenar CSV Sync Version " & GetType(frmAbout).Assembly.GetName().Version.ToString(), shown)
        Assert.False(Application.OpenForms.Cast(Of Form)().Any(Function(f) TypeOf f Is frmAbout))
        main.Close()
    End Sub
End Class
