' Keeps the program's settings in a per-user ini file and uses them to export or delete Google
' Calendar events through the GData client. ReadIni fills the shared module fields (account,
' password, proxy settings and CSV path) and WriteIni writes them back, with the passwords passing
' through ProtectIni and UnprotectIni. ReadGoogle2Csv and DeleteGoogleCalendarsAll each open their
' own CalendarService with the credentials they are given. Each queries the default calendar's
' private feed for a date range and walks its entries, either writing CSV rows or deleting each
' event. Only ReadGoogle2Csv applies the proxy fields, so settings should be loaded before it is
' called.
Imports System.Windows.Forms.MessageBox
Imports Google.GData.Client
Imports Google.GData.Extensions
Imports System.Net
Imports System.Text
Imports Google.GData.Calendar
Imports System.IO
Imports System.Security.Cryptography

Module Module1
    ''' <summary>
    ''' Used as the caption of every message box shown here.
    ''' </summary>
    Public AppTitle As String = "GoogleCalenar CSV Sync"

    Public CSVPathName As String

    ''' <summary>
    ''' Fixed once, when the module initialises, from the current user's application-data folder.
    ''' </summary>
    Public IniPathName As String = FileIO.SpecialDirectories.CurrentUserApplicationData & "\GCSync.ini"
    ''' <summary>
    ''' Reads lines of the form KEY:value, matching the key in any case; unknown keys and lines
    ''' without a colon are skipped. Boolean keys turn on only for "TRUE" in any case and otherwise
    ''' keep their current value. If opening or reading fails, for instance because the file does
    ''' not exist yet, WriteIni creates it from the current field values, and a failure there is
    ''' shown to the user.
    ''' </summary>
    Public Sub ReadIni()
        Dim ff As Integer
        Dim Line As String
        Dim words() As String
        Dim buff As String
        Dim ET, EV As Exception

        ff = FreeFile()

        Try
            FileOpen(ff, IniPathName, OpenMode.Input)
            While Not EOF(ff)
                Line = LineInput(ff)
                words = Split(Line, ":")
                If (UBound(words) > 0) Then
                    ' The value is everything after the first colon, so it may hold colons itself:
                    ' for "CSVPATH:C:\x.csv", words(0) has 7 characters and buff starts at index
                    ' 8, giving "C:\x.csv".
                    buff = Line.Substring(words(0).Length + 1, Line.Length - words(0).Length - 1)
                    Select Case UCase(words(0))
                        Case "CSVPATH"
                            CSVPathName = buff
                        Case "GOOGLEID"
                            GID = buff
                        Case "PWD"
                            GPWD = UnprotectIni(buff)
                        Case "PROXY"
                            If UCase(buff) = "TRUE" Then
                                isProxy = True
                            End If
                        Case "PROXYURI"
                            ProxyUri = buff
                        Case "PROXYPORT"
                            ProxyPort = buff
                        Case "PROXYAUTH"
                            If UCase(buff) = "TRUE" Then
                                isProxyAuth = True
                            End If
                        Case "PROXYID"
                            ProxyAuthId = buff
                        Case "PROXYPWD"
                            ProxyAuthPwd = UnprotectIni(buff)
                    End Select
                End If

            End While
            FileClose(ff)
        Catch ET
            Try
                WriteIni()
            Catch EV
                MessageBox.Show(EV.Message, AppTitle)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Booleans are written with ToString, giving "True" or "False", which ReadIni's
    ''' case-insensitive "TRUE" test reads back correctly.
    ''' </summary>
    Public Sub WriteIni()
        Dim ff As Integer
        Dim buff As String
        ff = FreeFile()
        ' Output mode truncates the file, so every key is rewritten each time. Keys must match the
        ' Case labels in ReadIni. The two passwords are written encrypted for the current user.
        FileOpen(ff, IniPathName, OpenMode.Output, , OpenShare.Shared)
        buff = "CSVPATH:" & CSVPathName
        PrintLine(ff, buff)

        buff = "GOOGLEID:" & GID
        PrintLine(ff, buff)

        buff = "PWD:" & ProtectIni(GPWD)
        PrintLine(ff, buff)

        buff = "PROXY:" & isProxy.ToString
        PrintLine(ff, buff)

        buff = "PROXYURI:" & ProxyUri
        PrintLine(ff, buff)

        buff = "PROXYPORT:" & ProxyPort
        PrintLine(ff, buff)

        buff = "PROXYAUTH:" & isProxyAuth.ToString
        PrintLine(ff, buff)

        buff = "PROXYID:" & ProxyAuthId
        PrintLine(ff, buff)

        buff = "PROXYPWD:" & ProtectIni(ProxyAuthPwd)
        PrintLine(ff, buff)

        FileClose(ff)

    End Sub

    ''' <summary>Encrypts a password for the current Windows user (DPAPI), as Base64 text for the ini file.</summary>
    Private Function ProtectIni(ByVal Text As String) As String
        ' No extra entropy is passed, so the current-user scope alone decides who can decrypt.
        ' Base64 keeps the encrypted bytes on one text line.
        Return Convert.ToBase64String(ProtectedData.Protect(Encoding.UTF8.GetBytes(If(Text, "")), Nothing, DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>Decrypts what ProtectIni wrote. A value that does not decrypt comes from a file written before the passwords were encrypted, and is taken as it stands.</summary>
    Private Function UnprotectIni(ByVal Text As String) As String
        Try
            Return Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(Text), Nothing, DataProtectionScope.CurrentUser))
        Catch ex As Exception
            Return Text
        End Try
    End Function

    ''' <summary>Puts a CSV field holding a comma, a double quote or a line break in double quotes, doubling its quotes.</summary>
    Public Function CsvField(ByVal Field As String) As String
        ' Nothing, and any field with none of these four characters, is returned unchanged.
        If Field Is Nothing OrElse Field.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then
            Return Field
        End If
        ' For the field He said "hi", the result is "He said ""hi""" including the added outer
        ' quotes.
        Return """" & Replace(Field, """", """""") & """"
    End Function

    ''' <summary>
    ''' Shared settings filled by ReadIni and saved by WriteIni. The passwords are plain text in
    ''' memory and encrypted only in the file.
    ''' </summary>
    Public GID, GPWD, ProxyUri, ProxyPort, ProxyAuthId, ProxyAuthPwd As String

    Public isProxy As Boolean = False
    Public isProxyAuth As Boolean = False
    ''' <summary>
    ''' Signs in with ID and PWD, routes requests through the proxy when isProxy is set, and fetches
    ''' at most MaxCount events between the two dates. Each event becomes one CSV row in CSVOUTPATH,
    ''' and the file is overwritten.
    ''' </summary>
    Public Sub ReadGoogle2Csv(ByVal ID As String, ByVal PWD As String, ByVal ReadStartDate As String, ByVal ReadEndDate As String, ByVal MaxCount As Integer, ByVal CSVOUTPATH As String)
        Dim service As CalendarService = New CalendarService("GoogleCalemdarUpdate")
        service.setUserCredentials(ID, PWD)
        Dim feed As EventFeed
        Dim EL As IEnumerable(Of EventEntry)
        Dim ET As EventEntry
        Dim i As Integer
        Dim buff, datebuf As String

        If isProxy = True Then
            Dim fact As GDataRequestFactory = DirectCast(service.RequestFactory, GDataRequestFactory)
            ' The second argument makes local addresses bypass the proxy.
            Dim WProx As New WebProxy("http://" & ProxyUri & ":" & ProxyPort & "/", True)
            If isProxyAuth = True Then
                WProx.Credentials = New NetworkCredential(ProxyAuthId, ProxyAuthPwd)
            Else
                ' Without proxy authentication, the logged-on user's own credentials are offered
                ' to the proxy.
                WProx.Credentials = CredentialCache.DefaultCredentials
                WProx.UseDefaultCredentials = True

            End If
            fact.Proxy = WProx
        End If

        ' Str puts a leading space before a non-negative number, so Trim turns MaxCount 50 into
        ' "50". Slashes in the dates become dashes, and the range runs from midnight of the start
        ' date to 23:59:59 of the end date, both at zero UTC offset.
        datebuf = "https://www.google.com/calendar/feeds/default/private/full?max-results=" & Trim(Str(MaxCount)) & "&start-min=" & Replace(ReadStartDate, "/", "-") & "T00:00:00-00:00&start-max=" & Replace(ReadEndDate, "/", "-") & "T23:59:59-00:00"
        Dim myUriQuery As EventQuery = New EventQuery(datebuf)
        feed = service.Query(myUriQuery)

        ' Cast expects every feed entry to be an EventEntry.
        EL = feed.Entries.Cast(Of EventEntry)
        i = 0
        buff = ""

        'CSV書き込み
        Using sw As New StreamWriter(CSVOUTPATH, False, System.Text.Encoding.GetEncoding("utf-8"))

            ' Each row has 16 fields: title, start date, start time, end date, end time, two empty
            ' fields, description, location and seven empty trailing fields. An event without times,
            ' as a recurring one is, gets empty date and time fields, and one without a location an
            ' empty location. Title, description and location are quoted where they need it.
            For Each ET In EL
                ' Counts the rows written, for the closing message.
                i += 1
                buff = CsvField(ET.Title.Text)
                If ET.Times.Count > 0 Then
                    ' Hours and minutes are padded to two digits and seconds fixed at 00, so 9:05
                    ' becomes "09:05:00".
                    buff = buff & "," & ET.Times.First.StartTime.Date & "," & Right("0" & ET.Times.First.StartTime.Hour.ToString, 2) & ":" & Right("0" & ET.Times.First.StartTime.Minute.ToString, 2) & ":00"
                    buff = buff & "," & ET.Times.First.EndTime.Date & "," & Right("0" & ET.Times.First.EndTime.Hour.ToString, 2) & ":" & Right("0" & ET.Times.First.EndTime.Minute.ToString, 2) & ":00"
                Else
                    ' Four commas leave the start date, start time, end date and end time fields
                    ' empty.
                    buff = buff & "," & "," & "," & ","
                End If
                buff = buff & "," & "," & "," & CsvField(ET.Content.Content)
                ' The null-conditional yields Nothing when there is no location; CsvField returns
                ' it unchanged and concatenation writes it as empty.
                buff = buff & "," & CsvField(ET.Locations.FirstOrDefault?.ValueString)
                buff = buff & "," & "," & "," & "," & "," & "," & ","

                sw.WriteLine(buff)
            Next

        End Using

        ' Reports how many rows were written and to which path.
        buff = i & "件のGoogleCalendarをCSVに出力しました。" & vbCrLf
        buff = buff & "=>" & CSVOUTPATH
        MessageBox.Show(buff, AppTitle)

    End Sub

    ''' <summary>
    ''' Signs in and deletes every event the date-range query returns, with one Delete request per
    ''' entry. The count shown is the number of entries visited.
    ''' </summary>
    Public Sub DeleteGoogleCalendarsAll(ByVal ID As String, ByVal PWD As String, ByVal DeleteStartDate As String, ByVal DeleteEndDate As String)


        Dim service As CalendarService = New CalendarService("GoogleCalemdarUpdate")
        service.setUserCredentials(ID, PWD)
        Dim feed As EventFeed
        Dim EL As IEnumerable(Of EventEntry)
        Dim ET As EventEntry
        Dim i, maxcnt As Integer
        Dim buff, deletewindow As String
        Dim datebuf As String

        ' The query asks for at most 100000 entries, so a range with more events than that is not
        ' fully covered in one call.
        maxcnt = 100000
        datebuf = "https://www.google.com/calendar/feeds/default/private/full?max-results=" & Trim(Str(maxcnt)) & "&start-min=" & Replace(DeleteStartDate, "/", "-") & "T00:00:00-00:00&start-max=" & Replace(DeleteEndDate, "/", "-") & "T23:59:59-00:00"
        Dim myUriQuery As EventQuery = New EventQuery(datebuf)
        feed = service.Query(myUriQuery)

        EL = feed.Entries.Cast(Of EventEntry)
        i = 0
        buff = ""

        For Each ET In EL
            i += 1
            buff = ""
            ' A recurring event has no times of its own, and an event may have no location. Both
            ' are deleted like the rest.
            If ET.Times.Count > 0 Then
                buff = buff & ET.Times.First.StartTime.Date & "," & Right("0" & ET.Times.First.StartTime.Hour.ToString, 2) & ":" & Right("0" & ET.Times.First.StartTime.Minute.ToString, 2)
                buff = buff & "," & ET.Times.First.EndTime.Date & "," & Right("0" & ET.Times.First.EndTime.Hour.ToString, 2) & ":" & Right("0" & ET.Times.First.EndTime.Minute.ToString, 2)
            End If
            buff = buff & "," & ET.Title.Text
            buff = buff & "," & ET.Locations.FirstOrDefault?.ValueString
            buff = buff & "," & ET.Content.Content

            ' An exception from a delete ends the loop, and the summary message is then not shown.
            ET.Delete()

        Next

        ' The message also warns that deletions may take a while to appear in Google Calendar.
        deletewindow = DeleteStartDate & "から" & DeleteEndDate & "までの予定を削除しました。" & vbCrLf
        deletewindow = deletewindow & "削除件数:" & i & vbCrLf & vbCrLf
        deletewindow = deletewindow & "GoogleCalendarへの反映は多少時間差があります。" & vbCrLf
        deletewindow = deletewindow & "少ししてからご確認ください。"
        MessageBox.Show(deletewindow, AppTitle)

    End Sub
End Module
