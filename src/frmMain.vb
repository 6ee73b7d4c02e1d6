' Synchronizes a Google Calendar account with a CSV schedule file through the GData client
' library. A run reads calendar events and CSV rows from a chosen start date into two list boxes
' as comma-joined keys (date, time, date, time, title, location, content). CheckAction merges the
' two lists into lstAdd, lstDelete and the lvMerge grid. The run then either deletes the
' Google-only events or exports them to a CSV, and finally inserts the CSV-only events. Account,
' CSV path and proxy settings are shared variables that ReadIni loads, WriteIni saves, and the
' control handlers keep current; every method that talks to the server builds its own
' CalendarService with the same proxy setup.
Imports Microsoft
Imports Google.GData.Client
Imports Google.GData.Calendar
Imports Google.GData.Extensions

Public Class frmMain

    ''' <summary>
    ''' Saves the shared settings on a normal close. The menu and button exits call WriteIni
    ''' themselves because End stops the program without running this handler.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        WriteIni()
    End Sub

    ''' <summary>
    ''' ReadIni has to run before the control assignments below, which copy the shared values it
    ''' loads. Assigning a text box raises its TextChanged handler, which writes the same value back
    ''' into the shared variable, so loading leaves the settings unchanged.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = AppTitle
        Me.Height = 249

        'デフォルトの設定
        ReadIni()

        ToolStripStatusLabel1.Text = ""
        txtID.Text = GID
        txtPWD.Text = GPWD
        txtCSVPath.Text = CSVPathName

        ' Setting Checked raises the CheckedChanged handlers only when the value changes.
        ' ckUseAuthProxy's handler enables the auth boxes when isProxyAuth is True even if isProxy
        ' is False, so the disabling blocks that follow must stay after these assignments.
        ckUseProxy.Checked = isProxy
        ckUseAuthProxy.Checked = isProxyAuth
        txtProxyUri.Text = ProxyUri
        txtProxyPort.Text = ProxyPort
        txtProxyAuthId.Text = ProxyAuthId
        txtProxyAuthPwd.Text = ProxyAuthPwd

        ' With the proxy off, every proxy control is disabled whatever the auth setting is. The
        ' next block covers the case where the proxy is on but authentication is off.
        If isProxy = False Then
            Me.txtProxyUri.Enabled = False
            Me.txtProxyPort.Enabled = False
            Me.ckUseAuthProxy.Enabled = False
            Me.txtProxyAuthId.Enabled = False
            Me.txtProxyAuthPwd.Enabled = False
        End If
        If isProxyAuth = False Then
            Me.txtProxyAuthId.Enabled = False
            Me.txtProxyAuthPwd.Enabled = False
        End If

        '処理対象期間の初期値として、4か月前を設定
        Me.DateTimePicker1.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Month, -4, Today)

        'ListbView:Mergeの設定
        lvMerge.View = View.Details
        lvMerge.MultiSelect = True      '複数選択を許可
        lvMerge.FullRowSelect = True
        lvMerge.GridLines = True        '罫線表示を設定

        ' Ten columns: a presence mark for Google and one for the CSV, the seven key fields in key
        ' order (location before content), and the action. CheckAction fills each row with the
        ' item text plus nine subitems to match this layout.
        lvMerge.Columns.Add("Google")
        lvMerge.Columns.Add("CSV")
        lvMerge.Columns.Add("開始日付")
        lvMerge.Columns.Add("開始時刻")
        lvMerge.Columns.Add("終了日付")
        lvMerge.Columns.Add("終了時刻")
        lvMerge.Columns.Add("件名")
        lvMerge.Columns.Add("場所")
        lvMerge.Columns.Add("内容")
        lvMerge.Columns.Add("処理")

        lvMerge.Columns(0).Width = 26
        lvMerge.Columns(0).TextAlign = HorizontalAlignment.Center
        lvMerge.Columns(1).Width = 26
        lvMerge.Columns(1).TextAlign = HorizontalAlignment.Center
        lvMerge.Columns(2).Width = 75
        lvMerge.Columns(3).Width = 40
        lvMerge.Columns(4).Width = 75
        lvMerge.Columns(5).Width = 40
        lvMerge.Columns(6).Width = 150
        lvMerge.Columns(7).Width = 150
        lvMerge.Columns(8).Width = 150
        lvMerge.Columns(9).Width = 150
    End Sub

    ''' <summary>
    ''' Runs one full synchronization. The steps must stay in this order because each one reads the
    ''' lists the previous one fills: ReadGoogle fills lstGoogle, ReadCSV fills lstCSV, CheckAction
    ''' derives lstAdd and lstDelete, and the delete or export and the add then use those lists.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Button1.Click, 同期実行GToolStripMenuItem.Click
        Dim OmitName As String
        Dim StartDate As Date

        StartDate = DateTimePicker1.Value
        ' The first ten characters of the date's string form are the start date. In a yyyy/MM/dd
        ' culture this gives the text shown. The same text becomes the feed's start-min after the
        ' slashes turn into hyphens, and is converted back to a Date for ReadCSV.
        OmitName = StartDate.Date.ToString.Substring(0, 10)    '2011/10/29
        ToolStripStatusLabel1.Text = "GoogleCalendar：読込み開始(" & Now & ")"
        ' DoEvents lets the status label repaint before the blocking network call. Apart from
        ' that, the window does not respond until the run finishes.
        Application.DoEvents()
        ' Reads at most 10000 events, starting at the chosen date.
        ReadGoogle(GID, GPWD, OmitName, 10000)

        ToolStripStatusLabel1.Text = "CSVファイル：読込み開始(" & Now & ")"
        ReadCSV(CType(OmitName, Date))

        ToolStripStatusLabel1.Text = "イベント確認開始(" & Now & ")"
        Application.DoEvents()
        CheckAction()
        ' DeleteGoogleCalendars removes the lines it deletes, so the summary takes the count here.
        Dim DeleteCount As Integer = lstDelete.Items.Count

        ' The radio button decides what happens to Google-only events: they are either deleted
        ' from the calendar, or written to Google2Csv.csv while staying on the calendar. CSV-only
        ' events are added in both modes.
        If rdoGoogleDel.Checked = True Then
            ToolStripStatusLabel1.Text = "GoogleCalendar：イベント削除開始(" & Now & ")"
            Application.DoEvents()
            DeleteGoogleCalendars(GID, GPWD, OmitName)
        Else
            ToolStripStatusLabel1.Text = "CSVファイル：出力開始(" & Now & ")"
            Application.DoEvents()
            WriteCSV()
        End If

        ToolStripStatusLabel1.Text = "GoogleCalendar：イベント追加開始(" & Now & ")"
        Application.DoEvents()
        AddGoogleCalendars(GID, GPWD)

        ToolStripStatusLabel1.Text = "同期処理完了(" & Now & ")"
        Application.DoEvents()

        Dim MSG As String
        MSG = "■確認したGoogleCalendarの数:" & lstGoogle.Items.Count & "件" & vbNewLine
        MSG = MSG & "■確認したCSVファイル内の数:" & lstCSV.Items.Count & "件" & vbNewLine
        MSG = MSG & "　(CSVの読込エラー数:" & lstError.Items.Count & "件)" & vbNewLine
        MSG = MSG & "-----処理結果-----" & vbNewLine
        ' Every lvMerge row is a match, an add or a delete, so the matches are what is left. For
        ' example, 10 rows with 3 adds and 2 deletes give 5 identical events.
        MSG = MSG & "○同一のイベント:" & lvMerge.Items.Count - lstAdd.Items.Count - DeleteCount & "件" & vbNewLine
        MSG = MSG & "○GoogleCalendarに追加した数:" & lstAdd.Items.Count & "件" & vbNewLine
        If rdoGoogleDel.Checked = True Then
            MSG = MSG & "○GoogleCalendarから削除した数:" & DeleteCount & "件" & vbNewLine
        Else
            MSG = MSG & "○GoogleCalendarから削除した数:" & "0件" & vbNewLine
            ' In export mode lstDelete is left untouched, so its count is the number of rows
            ' WriteCSV wrote.
            MSG = MSG & "○CSVファイルに出力した数:" & lstDelete.Items.Count & "件" & vbNewLine & vbNewLine
            If lstDelete.Items.Count > 0 Then
                ' The output folder is the CSV path with its file name, as returned by Dir, cut
                ' off the end. For example, "C:\work\plan.csv" minus "plan.csv" leaves "C:\work\".
                MSG = MSG & "(出力先:" & CSVPathName.Substring(0, CSVPathName.Length - Dir(CSVPathName).Length) & "Google2Csv.csv)"
            End If
        End If
        MSG = MSG & "-----留意事項-----" & vbNewLine
        MSG = MSG & "GoogleCalendarへの反映は多少時間差があります。" & vbNewLine
        MSG = MSG & "少ししてからご確認ください。"

        MessageBox.Show(MSG, AppTitle, MessageBoxButtons.OK)
        '==============================================================
    End Sub

    ''' <summary>
    ''' Imports every row of a fixed CSV file straight into the calendar, with no comparison against
    ''' existing events.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Button3.Click
        'CSVファイルを登録
        ImFile2Google()
    End Sub

    ''' <summary>
    ''' Inserts one fixed test event through AddGoogleCalendar.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Button4.Click
        'イベントを登録テスト
        AddGoogleCalendar("quanoro.edmx", "YOUR_PASSWORD", Date.Parse("2012/03/18 15:30:00"), Date.Parse("2012/03/18 16:30:00"), "テスト", "ないよう", "ばしょ")
    End Sub

    ''' <summary>
    ''' Posts one new calendar event for each line of lstAdd, which CheckAction filled with CSV
    ''' keys. A single service, with one login and one proxy setup, serves all the inserts.
    ''' </summary>
    Private Sub AddGoogleCalendars(ByVal ID As String, _
                                   ByVal PWD As String)
        Dim dtEndTime As Date
        Dim stLocation As String
        Dim dtStartTime As Date
        Dim stTITLE As String
        Dim stContent As String
        Dim arAdd() As String
        Dim i As Integer

        ' The string is the application name the client reports to the service. setUserCredentials
        ' supplies the account used for every request made through this service.
        Dim Service As New CalendarService("GoogleCalemdarUpdate")
        Service.setUserCredentials(ID, PWD)

        'Proxy設定///////////////////////////////
        If isProxy = True Then
            Dim Request As GDataRequestFactory = CType(Service.RequestFactory, GDataRequestFactory)
            ' The proxy URL is built from the host and port text. The True argument makes local
            ' addresses bypass the proxy.
            Dim proxy As New System.Net.WebProxy("http://" & ProxyUri & ":" & ProxyPort & "/", True)

            If isProxyAuth = True Then
                proxy.Credentials = New System.Net.NetworkCredential(ProxyAuthId, ProxyAuthPwd)
            Else
                ' Without proxy authentication, the current Windows user's default credentials are
                ' offered to the proxy.
                proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                proxy.UseDefaultCredentials = True
            End If

            ' Setting the proxy on the request factory routes every later query, insert and delete
            ' of this service through it.
            Request.Proxy = proxy
        End If
        '/////////////////////////////////////////

        For i = 0 To lstAdd.Items.Count - 1
            ' A key has seven comma-separated fields, which are read here by position, 0 to 6.
            arAdd = Split(CStr(lstAdd.Items(i)), ",")
            ' Date and time are joined and then parsed in the current culture. For example,
            ' "2012/03/18" and "15:30" give "2012/03/18 15:30:00".
            dtStartTime = Date.Parse(arAdd(0) & " " & arAdd(1) & ":00")
            dtEndTime = Date.Parse(arAdd(2) & " " & arAdd(3) & ":00")
            stTITLE = arAdd(4)
            ' In the key, field 5 is the location and field 6 is the content.
            stLocation = arAdd(5)
            stContent = arAdd(6)

            Dim entry As New EventEntry()
            entry.Title.Text = stTITLE
            ' Each event gets one When that holds both its start and its end.
            entry.Times.Add(New Google.GData.Extensions.When(dtStartTime, dtEndTime))

            Dim where As New Where()
            where.ValueString = stLocation
            entry.Locations.Add(where)

            entry.Content.Content = stContent

            ' To send the entry to the server, make an HTTP POST
            ' request to Google Calendar's POST url.  The response
            ' from the server is a new entry  The entry was saved
            ' to the server.
            Dim postUri As New Uri("https://www.google.com/calendar/feeds/default/private/full")
            ' Insert posts the entry to the account's default private feed. The returned entry is
            ' not used further.
            Dim insertedEntry As AtomEntry = Service.Insert(postUri, entry)
            '=========================================================
        Next
    End Sub

    ''' <summary>
    ''' Queries the feed again from StartDate, because lstDelete holds only key text and not the
    ''' entries themselves. For each timed entry it rebuilds the key and deletes the entry when the
    ''' key equals a lstDelete line. Each matched line is removed, so duplicate keys delete one
    ''' entry per line. Lines left over at the end had no matching entry.
    ''' </summary>
    Private Sub DeleteGoogleCalendars(ByVal ID As String, _
                                         ByVal PWD As String, _
                                         ByVal StartDate As String)
        Dim i As Integer
        Dim memSum As Integer

        Dim Eob As IEnumerable(Of EventEntry)

        ' Upper limit on the number of entries the query asks for.
        Dim maxCount As Integer = 100000

        Dim myService As New CalendarService("GoogleCalemdarUpdate")
        myService.setUserCredentials(ID, PWD)

        'Proxy設定///////////////////////////////
        If isProxy = True Then
            Dim Request As GDataRequestFactory = CType(myService.RequestFactory, GDataRequestFactory)
            Dim proxy As New System.Net.WebProxy("http://" & ProxyUri & ":" & ProxyPort & "/", True)

            If isProxyAuth = True Then
                proxy.Credentials = New System.Net.NetworkCredential(ProxyAuthId, ProxyAuthPwd)
            Else
                proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                proxy.UseDefaultCredentials = True
            End If

            Request.Proxy = proxy
        End If
        '/////////////////////////////////////////

        Dim strUrl As String
        ' Str puts a leading space before positive numbers, so Trim is needed and 100000 becomes
        ' "100000". With StartDate "2011/10/29" the query ends in
        ' "&start-min=2011-10-29T00:00:00-00:00", which is midnight UTC of that date.
        strUrl = "https://www.google.com/calendar/feeds/default/private/full?max-results=" & Trim(Str(maxCount)) & "&start-min=" & Replace(StartDate, "/", "-") & "T00:00:00-00:00"
        Dim myQuery As New EventQuery(strUrl)
        Dim myFeed As EventFeed = myService.Query(myQuery)
        ' Treats every feed entry as an EventEntry for the loop below.
        Eob = myFeed.Entries.Cast(Of EventEntry)()
        memSum = 0

        Dim stW As String = ""
        ' An entry with no When, as a recurring event is, was left out of lstGoogle by ReadGoogle
        ' and is passed over here too. No Where gives an empty location.
        For Each entry As EventEntry In Eob
            memSum += 1
            If entry.Times.Count = 0 Then Continue For

            stW = ""
            ' Builds the same text as the Google key from ReadGoogle and CheckAction, in the order
            ' date, time, date, time, title, location, content. An entry is deleted only when this
            ' text equals a lstDelete line character for character.
            stW = stW & CType(entry.Times.First().StartTime.Date, String) & ","
            ' .Date sets the time to midnight, so the date converts to text without a time part,
            ' in the current culture's short date form, which has to match the CSV's padded
            ' yyyy/MM/dd. Right("0" & n, 2) pads hours and minutes to two digits: 9 becomes "09"
            ' and 15 stays "15", matching the "HH:mm" cut from the CSV.
            stW = stW & Microsoft.VisualBasic.Right("0" & CType(entry.Times.First().StartTime.Hour, String), 2) & ":"
            stW = stW & Microsoft.VisualBasic.Right("0" & CType(entry.Times.First().StartTime.Minute, String), 2)
            stW = stW & "," & CType(entry.Times.First().EndTime.Date, String) & ","
            stW = stW & Microsoft.VisualBasic.Right("0" & CType(entry.Times.First().EndTime.Hour, String), 2) & ":"
            stW = stW & Microsoft.VisualBasic.Right("0" & CType(entry.Times.First().EndTime.Minute, String), 2)
            stW = stW & "," & entry.Title.Text
            stW = stW & "," & entry.Locations.FirstOrDefault()?.ValueString
            stW = stW & "," & entry.Content.Content

            'CSVファイルに存在しないデータの場合、削除(エントリデータ、削除データから)
            For i = 0 To lstDelete.Items.Count - 1
                ' The entry is deleted only when the rebuilt key and the lstDelete line are the
                ' same text.
                If stW = CType(lstDelete.Items(i), String) Then
                    ' Delete sends the removal of this entry to the server.
                    entry.Delete()
                    ' Removing the line stops it from matching a second entry with the same key.
                    ' Exit For is needed because the indexes after i have shifted.
                    lstDelete.Items.RemoveAt(i)
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Queries up to MaxCount events from StartDate and rebuilds lstGoogle with one key per timed
    ''' entry. The key has the same format DeleteGoogleCalendars rebuilds for matching.
    ''' </summary>
    Private Sub ReadGoogle(ByVal ID As String, _
                           ByVal PWD As String, _
                           ByVal StartDate As String, _
                           ByVal MaxCount As Integer)
        Dim EventCount As Integer
        Dim Eob As IEnumerable(Of EventEntry)


        Dim myService As New CalendarService("GoogleCalemdarUpdate")
        myService.setUserCredentials(ID, PWD)

        'Proxy設定///////////////////////////////
        If isProxy = True Then
            Dim Request As GDataRequestFactory = CType(myService.RequestFactory, GDataRequestFactory)
            Dim proxy As New System.Net.WebProxy("http://" & ProxyUri & ":" & ProxyPort & "/", True)

            If isProxyAuth = True Then
                proxy.Credentials = New System.Net.NetworkCredential(ProxyAuthId, ProxyAuthPwd)
            Else
                proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                proxy.UseDefaultCredentials = True
            End If

            Request.Proxy = proxy
        End If
        '/////////////////////////////////////////

        Dim strUrl As String
        strUrl = "https://www.google.com/calendar/feeds/default/private/full?max-results=" & Trim(Str(MaxCount)) & "&start-min=" & Replace(StartDate, "/", "-") & "T00:00:00-00:00"
        Dim myQuery As New EventQuery(strUrl)
        Dim myFeed As EventFeed = myService.Query(myQuery)
        Eob = myFeed.Entries.Cast(Of EventEntry)()
        EventCount = 0

        Dim stW As String = ""

        ' Cleared first, so a second run does not keep keys from the first.
        lstGoogle.Items.Clear()

        ' An entry with no When, as a recurring event is, has no times to compare with the CSV and
        ' is left out. No Where gives an empty location.
        For Each entry As EventEntry In Eob
            EventCount = EventCount + 1
            If entry.Times.Count = 0 Then Continue For

            stW = ""
            stW = stW & CType(entry.Times.First().StartTime.Date, String) & ","
            stW = stW & Microsoft.VisualBasic.Right("0" & CType(entry.Times.First().StartTime.Hour, String), 2) & ":"
            stW = stW & Microsoft.VisualBasic.Right("0" & CType(entry.Times.First().StartTime.Minute, String), 2)
            stW = stW & "," & CType(entry.Times.First().EndTime.Date, String) & ","
            stW = stW & Microsoft.VisualBasic.Right("0" & CType(entry.Times.First().EndTime.Hour, String), 2) & ":"
            stW = stW & Microsoft.VisualBasic.Right("0" & CType(entry.Times.First().EndTime.Minute, String), 2)
            stW = stW & "," & entry.Title.Text
            ' Location comes before content, as in the key CheckAction compares, so that the
            ' sorted list is in the key's order.
            stW = stW & "," & entry.Locations.FirstOrDefault()?.ValueString

            stW = stW & "," & entry.Content.Content

            lstGoogle.Items.Add(stW)
        Next
    End Sub

    ''' <summary>
    ''' Reads the CSV at CSVPathName as UTF-8 and rebuilds lstCSV with one key per valid row whose
    ''' start date is on or after StartTime. Rows without exactly 17 fields go to lstError and, at
    ''' the end, to GCSyncCSVError.txt beside the CSV.
    ''' </summary>
    Private Sub ReadCSV(ByVal StartTime As Date)
        Dim EventCount As Integer
        Dim stErrFile As String
        Dim stR As String
        ' The UBound of a 17-field row is 16, so c is the highest index a valid row has.
        Dim c As Integer = 16
        Dim stFILE As String
        Dim StringFolder As String
        Dim arLine() As String
        Dim FnError As Boolean
        Dim nFile As Integer

        Using st As New System.IO.StreamReader(CSVPathName, _
                                               System.Text.Encoding.GetEncoding("utf-8"))

            FnError = False
            ' Dir returns the file name of the path, so cutting its length off the end leaves the
            ' folder, including the trailing separator.
            stFILE = Dir(CSVPathName)
            StringFolder = CSVPathName.Substring(0, CSVPathName.Length - stFILE.Length)
            stErrFile = StringFolder & "GCSyncCSVError.txt"

            lstCSV.Items.Clear()
            lstError.Items.Clear()

            Do While (Not (st.EndOfStream))
                stR = st.ReadLine()
                EventCount = EventCount + 1

                arLine = Split(stR, ",")
                ' Split counts every comma, so a comma inside any field changes the count and
                ' sends the row to lstError.
                If UBound(arLine) = c Then
                    stR = ""
                    Dim arWork() As String
                    arWork = Split(arLine(1), "/")
                    ' Month and day are padded to two digits, so "2012/3/8" becomes "2012/03/08".
                    ' This keeps CSV keys sorting and comparing like the Google keys.
                    arLine(1) = arWork(0) & "/" & Microsoft.VisualBasic.Right("00" & arWork(1), 2) & _
                                "/" & Microsoft.VisualBasic.Right("00" & arWork(2), 2)              '左端に0を追加してから、Rightで右2桁を取る

                    stR = stR & arLine(1)
                    ' Keeps "HH:mm" from a time such as "09:30:00". The time text needs a
                    ' two-digit hour and at least five characters; a value such as "9:30" throws
                    ' here.
                    stR = stR & "," & arLine(2).Substring(0, 5)

                    arWork = Split(arLine(3), "/")
                    arLine(3) = arWork(0) & "/" & Microsoft.VisualBasic.Right("00" & arWork(1), 2) & _
                                "/" & Microsoft.VisualBasic.Right("00" & arWork(2), 2)              '左端に0を追加してから、Rightで右2桁を取る

                    stR = stR & "," & arLine(3)
                    stR = stR & "," & arLine(4).Substring(0, 5)
                    ' Field 0 of the row is the title.
                    stR = stR & "," & arLine(0)
                    ' The location, field 8, comes before the content, field 7, as in the key
                    ' CheckAction compares, so that the sorted list is in the key's order.
                    stR = stR & "," & arLine(8)
                    ' When field 6 is present and differs from the location, it is appended in
                    ' brackets. For example, location "Room A" with field 6 "HQ" gives "Room
                    ' A[HQ]". The Google event must carry the same text for the two to match.
                    If arLine(6).Length > 0 AndAlso arLine(6) <> arLine(8) Then
                        stR = stR & "[" & arLine(6) & "]"
                    End If
                    stR = stR & "," & arLine(7)


                    ' Rows that start before StartTime are skipped. With StartTime 2011/10/29, a
                    ' row dated 2011/10/28 gives -1 and is dropped, while a row dated 2011/10/29
                    ' gives 0 and is kept.
                    If DateDiff(Microsoft.VisualBasic.DateInterval.Day, _
                                Date.Parse(CStr(StartTime)), Date.Parse(arLine(1))) >= 0 _
                    Then
                        lstCSV.Items.Add(stR)
                    End If
                Else
                    ' The error line records the 1-based row number and the raw row, for example
                    ' "[5行]" for the fifth line.
                    stR = "[" & Trim(CStr(EventCount)) & "行]項目数が異なります。→" & stR
                    lstError.Items.Add(stR)
                    FnError = True
                End If
            Loop

        End Using


        '}///////////////////////////////////////////////////////////////////////
        If FnError = True Then
            'エラーがあれば、エラーファイルを出力
            nFile = FreeFile()
            ' Output mode replaces any earlier error file.
            FileOpen(nFile, stErrFile, OpenMode.Output)
            For EventCount = 0 To lstError.Items.Count - 1
                PrintLine(nFile, lstError.Items(EventCount))

            Next
            FileClose(nFile)
            stR = "CSVファイルに取り込めないデータがありました。" & vbNewLine
            stR = stR & "「" & stErrFile & "」を確認願います。"

            MessageBox.Show(stR, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Writes each lstDelete key as one row of Google2Csv.csv in the CSV's folder. Each row holds
    ''' the title first, then the dates and times, then content and location in the columns the
    ''' comments name, with the other columns left empty.
    ''' </summary>
    Private Sub WriteCSV()
        Dim stFILE As String
        Dim StringFolder As String
        Dim arLine() As String
        Dim ST As System.IO.StreamWriter
        Dim stW As String
        Dim i As Integer

        '保存するファイルパスを準備///////////////////////////////
        stFILE = Dir(CSVPathName)
        StringFolder = CSVPathName.Substring(0, CSVPathName.Length - stFILE.Length)
        ' False overwrites any earlier export, and the file is written as UTF-8.
        ST = New System.IO.StreamWriter(StringFolder & "Google2Csv.csv", False, System.Text.Encoding.GetEncoding("utf-8"))
        '///////////////////////////////////////////////////////////////////////////////

        For i = 0 To lstDelete.Items.Count - 1
            arLine = Split(CStr(lstDelete.Items(i)), ",")
            ' Rows in lstDelete are in key order: title is field 4, location field 5, content
            ' field 6. Those three are quoted where they need it.
            stW = CsvField(arLine(4))           'Column 1：件名
            stW = stW & "," & arLine(0)         'Column 2：開始日付
            ' Times gain seconds, so "15:30" is written as "15:30:00".
            stW = stW & "," & arLine(1) & ":00" 'Column 3：開始時刻
            stW = stW & "," & arLine(2)         'Column 4：終了日付
            stW = stW & "," & arLine(3) & ":00" 'Column 5：終了時刻
            stW = stW & "," & ""
            stW = stW & "," & ""
            stW = stW & "," & CsvField(arLine(6)) 'Column 8：内容
            stW = stW & "," & CsvField(arLine(5)) 'Column 9：場所
            stW = stW & "," & ""
            stW = stW & "," & ""
            stW = stW & "," & ""
            stW = stW & "," & ""
            stW = stW & "," & ""
            stW = stW & "," & ""
            stW = stW & "," & ""
            ST.WriteLine(stW)
        Next

        ' Close flushes the buffered rows to the file and releases it.
        ST.Close()
    End Sub

    ''' <summary>
    ''' Merges two sorted lists, lstGoogle and lstCSV (both have Sorted = True), one item at a time,
    ''' the way a merge join works. An equal pair is an event on both sides. A smaller Google key is
    ''' an event only on Google and goes to lstDelete. A smaller CSV key is an event only in the CSV
    ''' and goes to lstAdd. The lists sort their items with String.Compare in the current culture,
    ''' so the keys are ordered with the same comparison here, and any change to the key format
    ''' must keep both lists in the key's order.
    ''' </summary>
    Private Sub CheckAction()
        Dim StatusRowCount As Integer
        Dim stGoogle As String
        Dim stCheck As String

        Dim G As Boolean
        Dim C As Boolean
        Dim GCnt As Integer
        Dim CCnt As Integer

        Dim GEventInfo As String
        Dim CEventInfo As String
        Dim stWork As String
        Dim i As Integer
        Dim arWork() As String

        '////////////////////////////////////////////////////////////////////////////////////
        'GoogleカレンダーのデータとCSVのデータを比較し、
        '両方にある場合は○
        'Googleカレンダーのみにある場合はlstDeleteに積む
        'CSVのみにある場合はGoogleカレンダーに追加(lstAddに積む)
        '

        lvMerge.Items.Clear()
        lstDelete.Items.Clear()
        lstAdd.Items.Clear()

        ' Both cursors start at the same "0000/00/00" marker. The first pass therefore takes the
        ' equal branch, adds no row, and loads the first key from each list.
        stGoogle = "0000/00/00"
        stCheck = "0000/00/00"
        GCnt = 0
        CCnt = 0
        StatusRowCount = 0

        ' "9999/99/99" marks an exhausted list. It sorts after real keys that begin with a year,
        ' so the other list drains through its branch until both lists reach the marker. For
        ' example, with one Google key and an empty CSV, pass 1 loads the Google key and gives
        ' stCheck the end marker. Pass 2 finds the Google key smaller, marks it DELETE and gives
        ' stGoogle the end marker, and the loop stops.
        Do Until stGoogle = "9999/99/99" And stCheck = "9999/99/99"
            If stGoogle = stCheck Then
                G = True
                C = True
                ' Skips the start marker so that it never becomes a row.
                If stGoogle <> "0000/00/00" Then
                    stWork = stCheck
                    '////////////////////////////////////////////////////////////////////////////////////////////
                    arWork = Split(stWork, ",")
                    ' Matching keys get ○ in both presence columns and the action NONE. Nothing
                    ' goes to lstAdd or lstDelete.
                    lvMerge.Items.Add("○")
                    lvMerge.Items(StatusRowCount).SubItems.Add("○")
                    For i = 0 To 6
                        lvMerge.Items(StatusRowCount).SubItems.Add(arWork(i))
                    Next
                    lvMerge.Items(StatusRowCount).SubItems.Add("NONE")

                    StatusRowCount = StatusRowCount + 1
                    '////////////////////////////////////////////////////////////////////////////////////////////
                End If
            ElseIf String.Compare(stGoogle, stCheck) < 0 Then
                ' The Google key is smaller, so no remaining CSV key can equal it, and the event
                ' exists only on the calendar.
                G = True
                C = False
                stWork = stGoogle

                '////////////////////////////////////////////////////////////////////////////////////////////
                arWork = Split(stWork, ",")
                lvMerge.Items.Add("○")
                lvMerge.Items(StatusRowCount).SubItems.Add("")
                For i = 0 To 6
                    lvMerge.Items(StatusRowCount).SubItems.Add(arWork(i))
                Next
                lvMerge.Items(StatusRowCount).SubItems.Add("DELETE")
                ' Stores the Google key exactly as it was built, so DeleteGoogleCalendars can
                ' match it text for text.
                lstDelete.Items.Add(stGoogle)
                StatusRowCount = StatusRowCount + 1
                '////////////////////////////////////////////////////////////////////////////////////////////
            ElseIf String.Compare(stGoogle, stCheck) > 0 Then
                ' The CSV key is smaller, so the event exists only in the CSV.
                G = False
                C = True
                stWork = stCheck
                '////////////////////////////////////////////////////////////////////////////////////////////
                arWork = Split(stWork, ",")
                lvMerge.Items.Add("")
                lvMerge.Items(StatusRowCount).SubItems.Add("○")
                For i = 0 To 6
                    lvMerge.Items(StatusRowCount).SubItems.Add(arWork(i))
                Next
                lvMerge.Items(StatusRowCount).SubItems.Add("ADD")
                ' lstAdd receives the CSV key after the title adjustment below, so the event is
                ' inserted with that adjusted title.
                lstAdd.Items.Add(stCheck)
                StatusRowCount = StatusRowCount + 1
                '////////////////////////////////////////////////////////////////////////////////////////////
            Else
                ' Reached only if the keys differ but the culture comparison finds them equal, and
                ' it ends the merge.
                Exit Do
            End If

            ' Only the side or sides just consumed move forward. After a mismatch, the other key
            ' stays where it is and is compared again on the next pass.
            If G = True Then
                ' Past its last item a side gets the end marker. Its counter still advances but is
                ' no longer read.
                If GCnt > lstGoogle.Items.Count - 1 Then
                    stGoogle = "9999/99/99"
                Else
                    GEventInfo = lstGoogle.Items(GCnt)
                    arWork = Split(GEventInfo, ",")
                    ' The key reads date, time, date, time, title, location, content, the order
                    ' lstGoogle items are stored in. DeleteGoogleCalendars builds its text in this
                    ' order and has to match it exactly.
                    stGoogle = arWork(0) & "," & arWork(1) & "," & arWork(2) & "," & arWork(3) & "," & arWork(4) & "," & arWork(5) & "," & arWork(6)
                End If
                GCnt = GCnt + 1
            End If

            If C = True Then
                If CCnt > lstCSV.Items.Count - 1 Then
                    stCheck = "9999/99/99"
                Else
                    CEventInfo = lstCSV.Items(CCnt)
                    ' CSV items end in title, location, content, as the Google key does.
                    arWork = Split(CEventInfo, ",")
                    '++++++++++++++++++++++++++
                    If arWork(4).Length > 0 AndAlso Microsoft.VisualBasic.Asc(arWork(4).Substring(0, 1)) = 63 Then
                        ' A title whose first character has code 63 loses that character before
                        ' the comparison. Such a CSV title then matches a Google title without it.
                        arWork(4) = arWork(4).Substring(1, arWork(4).Length - 1)
                    End If
                    '++++++++++++++++++++++++++
                    stCheck = arWork(0) & "," & arWork(1) & "," & arWork(2) & "," & arWork(3) & "," & arWork(4) & "," & arWork(5) & "," & arWork(6)
                End If
                CCnt = CCnt + 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Inserts one event built from the arguments, using its own service and proxy setup. The test
    ''' button calls it.
    ''' </summary>
    Private Sub AddGoogleCalendar(ByVal ID As String, _
                                  ByVal PWD As String, _
                                     ByVal EventStartTime As Date, _
                                     ByVal EventEndTime As Date, _
                                     ByVal EventTitle As String, _
                                     ByVal EventContent As String, _
                                     ByVal EventLocation As String)
        Dim myService As New CalendarService("GoogleCalemdarUpdate")
        myService.setUserCredentials(ID, PWD)

        'Proxy設定///////////////////////////////
        If isProxy = True Then
            Dim Request As GDataRequestFactory = CType(myService.RequestFactory, GDataRequestFactory)
            Dim proxy As New System.Net.WebProxy("http://" & ProxyUri & ":" & ProxyPort & "/", True)

            If isProxyAuth = True Then
                proxy.Credentials = New System.Net.NetworkCredential(ProxyAuthId, ProxyAuthPwd)
            Else
                proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                proxy.UseDefaultCredentials = True
            End If

            Request.Proxy = proxy
        End If
        '/////////////////////////////////////////

        Dim entry As New EventEntry()
        entry.Title.Text = EventTitle
        entry.Times.Add(New Google.GData.Extensions.When(EventStartTime, EventEndTime))

        Dim where As New Where()
        where.ValueString = EventLocation
        entry.Locations.Add(where)

        entry.Content.Content = EventContent

        ' To send the entry to the server, make an HTTP POST
        ' request to Google Calendar's POST url.  The response
        ' from the server is a new entry  The entry was saved
        ' to the server.
        Dim postUri As New Uri("https://www.google.com/calendar/feeds/default/private/full")
        Dim insertedEntry As AtomEntry = myService.Insert(postUri, entry)
    End Sub

    ''' <summary>
    ''' Reads a CSV at a fixed path and inserts one event for each 17-field row, with no comparison
    ''' against what the calendar already holds, so running it twice inserts each event twice. Rows
    ''' with any other field count go to lstError and to IM_Error.txt in that file's folder. No
    ''' exceptions are caught here, so a bad date or a failed insert stops the import with the
    ''' earlier rows already on the calendar.
    ''' </summary>
    Private Sub ImFile2Google()
        Dim dtEndTime As Date
        Dim dtStartTime As Date
        Dim stContent As String
        Dim stCSVBase As String
        Dim stL As String
        Dim arL() As String
        Dim arDate() As String
        Dim stC As String
        Dim i As Integer
        Dim c As Integer
        Dim stPath As String
        Dim stFile As String
        Dim stErrOutFile As String
        Dim boolError As Boolean
        Dim nFile As Integer
        Dim stTitle As String
        Dim stLocation As String

        Dim myService As New CalendarService("GoogleCalemdarUpdate")
        myService.setUserCredentials("quanoro.edmx", "YOUR_PASSWORD")

        'Proxy設定///////////////////////////////
        If isProxy = True Then
            Dim Request As GDataRequestFactory = CType(myService.RequestFactory, GDataRequestFactory)
            Dim proxy As New System.Net.WebProxy("http://" & ProxyUri & ":" & ProxyPort & "/", True)

            If isProxyAuth = True Then
                proxy.Credentials = New System.Net.NetworkCredential(ProxyAuthId, ProxyAuthPwd)
            Else
                proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                proxy.UseDefaultCredentials = True
            End If

            Request.Proxy = proxy
        End If
        '/////////////////////////////////////////

        stCSVBase = "D:\schedule.csv"

        ' 16 is the highest index of a 17-field row.
        c = 16
        Using st As New System.IO.StreamReader(stCSVBase, _
                                               System.Text.Encoding.GetEncoding("utf-8"))

            boolError = False
            stTitle = ""
            stContent = ""
            stLocation = ""

            stFile = Dir(stCSVBase)
            stPath = stCSVBase.Substring(0, stCSVBase.Length - stFile.Length)
            stErrOutFile = stPath & "IM_Error.txt"

            ' lstCSV and lstError are both cleared, but this import fills only lstError.
            lstCSV.Items.Clear()
            lstError.Items.Clear()

            Do While (Not (st.EndOfStream))
                stL = st.ReadLine()
                ' i starts at 0 as a VB local and counts lines for the error messages.
                i = i + 1

                arL = Split(stL, ",")
                If UBound(arL) = c Then
                    stTitle = arL(0)
                    arDate = Split(arL(1), "/")
                    ' Builds the start from its parts: the hour comes from characters 0-1 of the
                    ' time and the minute from characters 3-4. For example, "2012/3/8" and "09:30"
                    ' give 2012-03-08 09:30:00.
                    dtStartTime = New Date(CType(arDate(0), Integer), CType(arDate(1), Integer), CType(arDate(2), Integer), CType(arL(2).Substring(0, 2), Integer), CType(arL(2).Substring(3, 2), Integer), 0)
                    'EndTimeを取得//////////////////////////////////
                    arDate = Split(arL(3), "/")
                    ' Hour and minute are taken from "HH:mm", which needs a two-digit hour.
                    dtEndTime = New Date(CType(arDate(0), Integer), CType(arDate(1), Integer), CType(arDate(2), Integer), CType(arL(4).Substring(0, 2), Integer), CType(arL(4).Substring(3, 2), Integer), 0)

                    stContent = arL(7)
                    stLocation = arL(8)
                    ' Adds the same bracketed suffix as ReadCSV, so imported locations match the
                    ' keys a later sync compares.
                    If arL(6).Length > 0 AndAlso arL(6) <> arL(8) Then
                        stL = stL & "[" & arL(6) & "]"
                        stLocation = stLocation & "[" & arL(6) & "]"
                    End If

                    Dim entry As New EventEntry()
                    entry.Title.Text = stTitle
                    Dim [when] As New Google.GData.Extensions.When(dtStartTime, dtEndTime)
                    entry.Times.Add([when])

                    Dim where As New Where()
                    where.ValueString = stLocation
                    entry.Locations.Add(where)

                    entry.Content.Content = stContent


                    ' To send the entry to the server, make an HTTP POST
                    ' request to Google Calendar's POST url.  The response
                    ' from the server is a new entry  The entry was saved
                    ' to the server.
                    Dim postUri As New Uri("https://www.google.com/calendar/feeds/default/private/full")
                    ' One POST per row, in file order.
                    Dim insertedEntry As AtomEntry = myService.Insert(postUri, entry)


                Else
                    stC = "[" & Trim(CStr(i)) & "行]項目数が異なります。→" & stL
                    lstError.Items.Add(stC)
                    boolError = True
                End If
            Loop

        End Using


        '}///////////////////////////////////////////////////////////////////////
        If boolError = True Then
            'エラーがあれば、エラーファイルを出力
            nFile = FreeFile()
            ' Output mode replaces any earlier error file.
            FileOpen(nFile, stErrOutFile, OpenMode.Output)
            For i = 0 To lstError.Items.Count - 1
                PrintLine(nFile, lstError.Items(i))
            Next
            FileClose(nFile)
            stC = "IMのエクスポートファイルに取り込めないデータがありました。" & vbNewLine
            stC = stC & "「" & stErrOutFile & "」を確認願います。"

            MessageBox.Show(stC, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub txtID_TextChanged(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles txtID.TextChanged
        ' Keeps GID in step with the box, so the next sync and WriteIni use the latest text.
        GID = txtID.Text
    End Sub

    Private Sub txtPWD_TextChanged(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles txtPWD.TextChanged
        GPWD = txtPWD.Text
    End Sub

    Private Sub txtCSVPath_TextChanged(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles txtCSVPath.TextChanged
        ' Every later read of the CSV, and the export folder, use this path.
        CSVPathName = txtCSVPath.Text
    End Sub

    Private Sub txtID_Validated(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles txtID.Validated
        'Userに@を入れないように
        If InStr(txtID.Text, "@") > 0 Then
            ' Warns when the account text contains "@". The text is kept as typed, and focus
            ' returns to the box.
            MessageBox.Show("@以降は入力不要です。", AppTitle, MessageBoxButtons.OK)
            txtID.Focus()
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim Result As DialogResult
        ' Seeds the dialog with the current path. On OK, the new path reaches CSVPathName through
        ' txtCSVPath_TextChanged.
        OpenFileDialog1.FileName = CSVPathName
        OpenFileDialog1.Filter = "*.csv|*.csv|*.*|*.*"

        Result = OpenFileDialog1.ShowDialog()
        If Result = System.Windows.Forms.DialogResult.OK Then
            txtCSVPath.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub Google削除DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Google削除DToolStripMenuItem.Click
        ' Opens the delete form modally; this form waits until it closes.
        Dim fo As New frmGoogleDelete
        Dim r As System.Windows.Forms.DialogResult = fo.ShowDialog()
    End Sub

    Private Sub 終了XToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem1.Click
        ' WriteIni runs first because End stops the program without raising FormClosed.
        WriteIni()
        End
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        '●Google予定表→CSV●
        Dim fo As New frmGoogle2CSV
        Dim r As System.Windows.Forms.DialogResult = fo.ShowDialog()
    End Sub

    Private Sub txtProxyUri_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProxyUri.TextChanged
        ' The proxy values are read each time a service is built, so a change applies to the next
        ' request.
        ProxyUri = txtProxyUri.Text
    End Sub

    Private Sub txtProxyPort_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProxyPort.TextChanged
        ProxyPort = txtProxyPort.Text
    End Sub

    Private Sub txtProxyAuthId_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProxyAuthId.TextChanged
        ProxyAuthId = txtProxyAuthId.Text
    End Sub

    Private Sub txtProxyAuthPwd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProxyAuthPwd.TextChanged
        ProxyAuthPwd = txtProxyAuthPwd.Text
    End Sub

    Private Sub ckUseProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckUseProxy.CheckedChanged
        ' Turning the proxy back on restores the auth boxes according to isProxyAuth, so the auth
        ' choice survives switching the proxy off and on.
        isProxy = ckUseProxy.Checked
        If isProxy = True Then
            Me.txtProxyUri.Enabled = True
            Me.txtProxyPort.Enabled = True
            Me.ckUseAuthProxy.Enabled = True

            If isProxyAuth = True Then
                Me.txtProxyAuthId.Enabled = True
                Me.txtProxyAuthPwd.Enabled = True
            Else
                Me.txtProxyAuthId.Enabled = False
                Me.txtProxyAuthPwd.Enabled = False
            End If
        Else
            Me.txtProxyUri.Enabled = False
            Me.txtProxyPort.Enabled = False
            Me.ckUseAuthProxy.Enabled = False
            Me.txtProxyAuthId.Enabled = False
            Me.txtProxyAuthPwd.Enabled = False
        End If
    End Sub

    Private Sub ckUseAuthProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckUseAuthProxy.CheckedChanged
        ' Only the auth boxes change here. ckUseAuthProxy itself is disabled while the proxy is
        ' off.
        isProxyAuth = ckUseAuthProxy.Checked
        If isProxyAuth = True Then
            Me.txtProxyAuthId.Enabled = True
            Me.txtProxyAuthPwd.Enabled = True
        Else
            Me.txtProxyAuthId.Enabled = False
            Me.txtProxyAuthPwd.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Same exit path as the menu item: save the settings, then End.
        WriteIni()
        End
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim fo As New frmAbout
        Dim r As System.Windows.Forms.DialogResult = fo.ShowDialog()
    End Sub
End Class
