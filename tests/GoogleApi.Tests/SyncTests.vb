''' <summary>
''' Runs a full sync from the main window against seeded calendar accounts and checks the events
''' left, the error and export files, the summary message and the merge and CSV lists. Sync prepares
''' the CSV and the window and presses the button, and GoogleAndCsv seeds an account with one event
''' also in the CSV, one only in the calendar and one without times.
''' </summary>
Public Class SyncTests

    ''' <summary>
    ''' Writes the CSV, points the main window at it and at the account, and presses 同期実行.
    ''' Returns the main window and the texts of the message boxes shown.
    ''' </summary>
    Private Function Sync(ByVal account As String, ByVal deleteGoogleOnly As Boolean, ByVal ParamArray csv() As String) As Tuple(Of frmMain, List(Of String))
        ' The CSV sits in a folder of its own per account, and the program writes its error and
        ' export files beside it, where the tests look for them.
        Dim csvPath = Path.Combine(Ui.Folder, account, "schedule.csv")
        Directory.CreateDirectory(Path.GetDirectoryName(csvPath))
        File.WriteAllLines(csvPath, csv)
        Dim main = Ui.ShowMain()
        main.txtID.Text = account
        main.txtCSVPath.Text = csvPath
        main.ckUseProxy.Checked = False
        ' This is the sync's start day, and CSV lines before it are skipped, as the last test
        ' shows.
        main.DateTimePicker1.Value = #3/1/2012#
        ' Both radios are set so the choice holds whichever one was checked before.
        main.rdoGoogleDel.Checked = deleteGoogleOnly
        main.rdoGoogleLeave.Checked = Not deleteGoogleOnly
        Dim messages = Ui.Answering(AddressOf main.Button1.PerformClick)
        Return Tuple.Create(main, messages)
    End Function

    Private Function GoogleAndCsv() As String
        Dim account = Ui.NewAccount()
        Ui.AddEvent(account, #3/10/2012 10:00:00 AM#, "定例会議", "議題", "会議室")
        Ui.AddEvent(account, #3/12/2012 9:00:00 AM#, "旧予定", """至急""", Nothing)
        Ui.AddEvent(account, Nothing, "毎週", "", "")
        Return account
    End Function

    Private ReadOnly csv As String() = {
        Ui.CsvLine("定例会議", "2012/3/10", "10:00:00", "11:00:00", "議題", "会議室"),
        Ui.CsvLine("出張", "2012/03/15", "08:30:00", "18:00:00", "大阪", "新大阪"),
        "壊れた行,2012/03/16,10:00:00",
        Ui.CsvLine("研修", "2012/03/20", "13:00:00", "14:00:00", "新人", "研修室")}

    <Fact>
    Public Sub SyncWithDeleteLeavesTheAccountHoldingTheCsvsEvents()
        Dim account = GoogleAndCsv()
        Dim run = Sync(account, True, csv)

        Assert.Equal({"毎週//", "2012/03/10 10:00-11:00 定例会議/議題/会議室",
                      "2012/03/15 08:30-18:00 出張/大阪/新大阪",
                      "2012/03/20 13:00-14:00 研修/新人/研修室"}, Ui.Events(account))
        Dim errorFile = Path.Combine(Ui.Folder, account, "GCSyncCSVError.txt")
        Assert.Equal({"[3行]項目数が異なります。→壊れた行,2012/03/16,10:00:00"}, File.ReadAllLines(errorFile))
        ' The first box names the error file and the second holds the summary, in which the event
        ' without times is neither counted among the two calendar events checked nor deleted.
        Assert.Equal(2, run.Item2.Count)
        Assert.Contains(errorFile, run.Item2(0))
        Assert.Contains("■確認したGoogleCalendarの数:2件" & vbNewLine &
                        "■確認したCSVファイル内の数:3件" & vbNewLine &
                        "　(CSVの読込エラー数:1件)" & vbNewLine &
                        "-----処理結果-----" & vbNewLine &
                        "○同一のイベント:1件" & vbNewLine &
                        "○GoogleCalendarに追加した数:2件" & vbNewLine &
                        "○GoogleCalendarから削除した数:1件" & vbNewLine, run.Item2(1))
        run.Item1.Close()
    End Sub

    <Fact>
    Public Sub SyncWithLeaveWritesTheGoogleOnlyEventToGoogle2Csv()
        Dim account = GoogleAndCsv()
        Dim run = Sync(account, False, csv)

        ' Leave mode deletes nothing, so this is the three seeded events plus the two added from
        ' the CSV.
        Assert.Equal(5, Ui.Events(account).Length)
        Assert.Contains("2012/03/12 09:00-10:00 旧予定/""至急""/", Ui.Events(account))
        Dim export = Path.Combine(Ui.Folder, account, "Google2Csv.csv")
        Assert.Equal({"旧予定,2012/03/12,09:00:00,2012/03/12,10:00:00,,,""""""至急"""""",,,,,,,,"}, File.ReadAllLines(export))
        Assert.Contains("○同一のイベント:1件" & vbNewLine &
                        "○GoogleCalendarに追加した数:2件" & vbNewLine &
                        "○GoogleCalendarから削除した数:0件" & vbNewLine &
                        "○CSVファイルに出力した数:1件" & vbNewLine & vbNewLine &
                        "(出力先:" & export & ")", run.Item2(1))
        run.Item1.Close()
    End Sub

    <Fact>
    Public Sub MergeMatchesEventsOnBothSidesAndAddsOrDeletesTheRest()
        Dim account = Ui.NewAccount()
        Ui.AddEvent(account, #4/2/2012 10:00:00 AM#, "二重", "", "")
        Ui.AddEvent(account, #4/2/2012 10:00:00 AM#, "二重", "", "")
        Ui.AddEvent(account, #4/3/2012 10:00:00 AM#, "会議", "", "")
        Ui.AddEvent(account, #4/4/2012 10:00:00 AM#, "Googleのみ", "", "")
        Ui.AddEvent(account, #4/6/2012 10:00:00 AM#, "打合せ", "a", "2")
        Ui.AddEvent(account, #4/6/2012 10:00:00 AM#, "打合せ", "b", "1")
        Ui.AddEvent(account, #4/7/2012 10:00:00 AM#, "abc", "", "")
        Ui.AddEvent(account, #4/7/2012 10:00:00 AM#, "Xyz", "", "")
        Dim run = Sync(account, True,
                       Ui.CsvLine("二重", "2012/04/02", "10:00:00", "11:00:00", "", ""),
                       Ui.CsvLine("?会議", "2012/04/03", "10:00:00", "11:00:00", "", ""),
                       Ui.CsvLine("CSVのみ", "2012/04/05", "10:00:00", "11:00:00", "", ""),
                       Ui.CsvLine("CSVのみ", "2012/04/05", "10:00:00", "11:00:00", "", ""),
                       Ui.CsvLine("打合せ", "2012/04/06", "10:00:00", "11:00:00", "b", "1"),
                       Ui.CsvLine("Xyz", "2012/04/07", "10:00:00", "11:00:00", "", ""))

        ' Each row shows the presence marks, two when both sides hold the event and one otherwise,
        ' then the title and the action.
        Dim rows = run.Item1.lvMerge.Items.Cast(Of ListViewItem)().
            Select(Function(r) r.SubItems(0).Text & r.SubItems(1).Text & " " & r.SubItems(6).Text & " " & r.SubItems(9).Text)
        ' One CSV line matches only one of two identical calendar events, a leading ? in a CSV
        ' title still matches, identical CSV lines are each added, and content and location decide
        ' which same-titled meeting matches.
        Assert.Equal({"○○ 二重 NONE", "○ 二重 DELETE", "○○ 会議 NONE", "○ Googleのみ DELETE", "○ CSVのみ ADD", "○ CSVのみ ADD",
                      "○○ 打合せ NONE", "○ 打合せ DELETE", "○ abc DELETE", "○○ Xyz NONE"}, rows)
        Assert.Equal({"2012/04/02 10:00-11:00 二重//", "2012/04/03 10:00-11:00 会議//",
                      "2012/04/05 10:00-11:00 CSVのみ//", "2012/04/05 10:00-11:00 CSVのみ//",
                      "2012/04/06 10:00-11:00 打合せ/b/1", "2012/04/07 10:00-11:00 Xyz//"}, Ui.Events(account))
        run.Item1.Close()
    End Sub

    <Fact>
    Public Sub ReadCsvPadsDatesAddsField6ToTheLocationAndSkipsEarlierDays()
        ' Field 6 is appended to the location in brackets unless it equals the location,
        ' single-digit months and days are padded, and the line before the start day is left out.
        Dim run = Sync(Ui.NewAccount(), False,
                       Ui.CsvLine("前日", "2012/2/29", "10:00:00", "11:00:00", "", ""),
                       Ui.CsvLine("一桁", "2012/3/5", "09:00:00", "10:00:00", "内容", "場所"),
                       Ui.CsvLine("補足", "2012/03/06", "09:00:00", "10:00:00", "内容", "会議室A", "東京"),
                       Ui.CsvLine("同じ", "2012/03/07", "09:00:00", "10:00:00", "内容", "会議室B", "会議室B"))

        Assert.Equal({"2012/03/05,09:00,2012/03/05,10:00,一桁,場所,内容",
                      "2012/03/06,09:00,2012/03/06,10:00,補足,会議室A[東京],内容",
                      "2012/03/07,09:00,2012/03/07,10:00,同じ,会議室B,内容"}, run.Item1.lstCSV.Items.Cast(Of String)())
        run.Item1.Close()
    End Sub
End Class
