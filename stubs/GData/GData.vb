' Stand-in for the Google Calendar client library and the calendar feed service behind it, which
' can't be had here. It holds only the members the program calls. Each account, the user name given
' to setUserCredentials, has its own calendar, kept in a file under the user's local application
' data folder so that events stay between runs. Sign-in is not rebuilt, and the proxy is only kept.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Xml.Linq
Imports Google.GData.Calendar
Imports Google.GData.Extensions

Namespace Google.GData.Client

    Public Class GDataRequestFactory
        Public Property Proxy As IWebProxy
    End Class

    Public Class AtomText
        Public Property Text As String
    End Class

    Public Class AtomContent
        Public Property Content As String
    End Class

    Public Class AtomEntry
        Public ReadOnly Property Title As New AtomText
        Public ReadOnly Property Content As New AtomContent
        Friend Id As String
        Friend Account As String

        ''' <summary>Removes this entry from its account's calendar.</summary>
        Public Sub Delete()
            Dim entries = CalendarService.Load(Account)
            entries.RemoveAll(Function(e) e.Id = Id)
            CalendarService.Save(Account, entries)
        End Sub
    End Class

End Namespace

Namespace Google.GData.Extensions

    Public Class [When]
        Public Property StartTime As DateTime
        Public Property EndTime As DateTime

        Public Sub New(ByVal startTime As DateTime, ByVal endTime As DateTime)
            Me.StartTime = startTime
            Me.EndTime = endTime
        End Sub
    End Class

    Public Class Where
        Public Property ValueString As String
    End Class

End Namespace

Namespace Google.GData.Calendar

    Public Class EventEntry
        Inherits Google.GData.Client.AtomEntry
        Public ReadOnly Property Times As New List(Of [When])
        Public ReadOnly Property Locations As New List(Of Where)
    End Class

    Public Class EventFeed
        Public ReadOnly Property Entries As New List(Of EventEntry)
    End Class

    ''' <summary>A feed address whose query string may carry max-results, start-min and start-max.</summary>
    Public Class EventQuery
        Friend ReadOnly Uri As Uri

        Public Sub New(ByVal queryUri As String)
            Uri = New Uri(queryUri)
        End Sub
    End Class

    Public Class CalendarService
        Private Const TimeFormat As String = "yyyy-MM-ddTHH:mm:ss"
        Private user As String

        Public ReadOnly Property RequestFactory As New Google.GData.Client.GDataRequestFactory

        Public Sub New(ByVal applicationName As String)
        End Sub

        Public Sub setUserCredentials(ByVal userName As String, ByVal password As String)
            user = userName
        End Sub

        ''' <summary>Stores the event in the account's calendar with a new id and returns it.</summary>
        Public Function Insert(ByVal feedUri As Uri, ByVal entry As EventEntry) As Google.GData.Client.AtomEntry
            Dim entries = Load(user)
            entry.Id = Guid.NewGuid().ToString()
            entry.Account = user
            entries.Add(entry)
            Save(user, entries)
            Return entry
        End Function

        ''' <summary>
        ''' The account's events whose start lies between start-min and start-max (each bound only
        ''' where given), in order of start, at most max-results of them. Times are compared as the
        ''' clock times written, whatever offset the bounds carry. An event without times, as a
        ''' recurring one is, comes first in every answer.
        ''' </summary>
        Public Function Query(ByVal feedQuery As EventQuery) As EventFeed
            Dim startMin = DateTime.MinValue
            Dim startMax = DateTime.MaxValue
            Dim maxResults = Integer.MaxValue
            For Each pair In feedQuery.Uri.Query.TrimStart("?"c).Split("&"c)
                Dim parts = pair.Split(New Char() {"="c}, 2)
                If parts.Length < 2 Then Continue For
                Dim value = Uri.UnescapeDataString(parts(1))
                Select Case parts(0)
                    Case "max-results"
                        maxResults = Integer.Parse(value, CultureInfo.InvariantCulture)
                    Case "start-min"
                        startMin = DateTimeOffset.Parse(value, CultureInfo.InvariantCulture).DateTime
                    Case "start-max"
                        startMax = DateTimeOffset.Parse(value, CultureInfo.InvariantCulture).DateTime
                End Select
            Next

            Dim feed As New EventFeed
            feed.Entries.AddRange(Load(user).
                Where(Function(e) e.Times.Count = 0 OrElse (e.Times(0).StartTime >= startMin AndAlso e.Times(0).StartTime <= startMax)).
                OrderBy(Function(e) If(e.Times.Count = 0, DateTime.MinValue, e.Times(0).StartTime)).
                Take(maxResults))
            Return feed
        End Function

        Private Shared Function FilePath(ByVal account As String) As String
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "GDataCalendar", account & ".xml")
        End Function

        Friend Shared Function Load(ByVal account As String) As List(Of EventEntry)
            Dim entries As New List(Of EventEntry)
            If Not File.Exists(FilePath(account)) Then Return entries
            For Each x In XDocument.Load(FilePath(account)).Root.Elements("entry")
                Dim entry As New EventEntry With {.Id = x.@id, .Account = account}
                entry.Title.Text = x.@title
                entry.Content.Content = x.@content
                For Each w In x.Elements("when")
                    entry.Times.Add(New [When](DateTime.ParseExact(w.@start, TimeFormat, CultureInfo.InvariantCulture),
                                               DateTime.ParseExact(w.@end, TimeFormat, CultureInfo.InvariantCulture)))
                Next
                For Each w In x.Elements("where")
                    entry.Locations.Add(New Where With {.ValueString = w.@value})
                Next
                entries.Add(entry)
            Next
            Return entries
        End Function

        Friend Shared Sub Save(ByVal account As String, ByVal entries As List(Of EventEntry))
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath(account)))
            Dim root As New XElement("calendar")
            For Each entry In entries
                Dim x As New XElement("entry", New XAttribute("id", entry.Id),
                                      New XAttribute("title", If(entry.Title.Text, "")),
                                      New XAttribute("content", If(entry.Content.Content, "")))
                For Each w In entry.Times
                    x.Add(New XElement("when", New XAttribute("start", w.StartTime.ToString(TimeFormat, CultureInfo.InvariantCulture)),
                                       New XAttribute("end", w.EndTime.ToString(TimeFormat, CultureInfo.InvariantCulture))))
                Next
                For Each w In entry.Locations
                    x.Add(New XElement("where", New XAttribute("value", If(w.ValueString, ""))))
                Next
                root.Add(x)
            Next
            root.Save(FilePath(account))
        End Sub
    End Class

End Namespace
