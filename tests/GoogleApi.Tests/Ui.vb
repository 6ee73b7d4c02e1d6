Imports System.Reflection
Imports Google.GData.Calendar
Imports Google.GData.Extensions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's windows inside the test process. Its settings and the stand-in's calendars
''' go to a new temporary folder, and the modal windows that open while an action runs are answered
''' by a timer.
''' </summary>
Friend Module Ui
    Public Const FeedUri As String = "https://www.google.com/calendar/feeds/default/private/full"
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "GoogleApi.Tests." & Guid.NewGuid().ToString("N"))

    ' Runs before any other member of this module is used.
    Sub New()
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Folder)
    End Sub

    ''' <summary>Clears the settings the program holds in memory, so that only the settings file can bring them back.</summary>
    Public Sub ForgetSettings()
        GID = "" : GPWD = "" : CSVPathName = ""
        ProxyUri = "" : ProxyPort = "" : ProxyAuthId = "" : ProxyAuthPwd = ""
        isProxy = False : isProxyAuth = False
    End Sub

    Public Function ShowMain() As frmMain
        Dim main As New frmMain
        main.Show()
        Return main
    End Function

    ''' <summary>
    ''' Runs action. Meanwhile each message box is closed and its text kept, and any other modal
    ''' window is handed to answer. Returns the texts of the message boxes.
    ''' </summary>
    Public Function Answering(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        Dim boxType = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
        Dim boxText = boxType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each open In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                           If open.GetType() Is boxType Then
                                               messages.Add(CStr(boxText.GetValue(open)))
                                               open.Close()
                                           ElseIf answer IsNot Nothing Then
                                               answer(open)
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return messages
    End Function

    ''' <summary>A new account in the stand-in's calendar, holding no events.</summary>
    Public Function NewAccount() As String
        Return "user" & Guid.NewGuid().ToString("N")
    End Function

    Private Function SignIn(ByVal account As String) As CalendarService
        Dim service As New CalendarService("GoogleApi.Tests")
        service.setUserCredentials(account, "")
        Return service
    End Function

    ''' <summary>An event of an hour. Without start it has no times, as a recurring event has, and without location no place.</summary>
    Public Sub AddEvent(ByVal account As String, ByVal start As Date?, ByVal title As String, ByVal content As String, ByVal location As String)
        Dim entry As New EventEntry()
        entry.Title.Text = title
        entry.Content.Content = content
        If start.HasValue Then entry.Times.Add(New [When](start.Value, start.Value.AddHours(1)))
        If location IsNot Nothing Then entry.Locations.Add(New Where With {.ValueString = location})
        SignIn(account).Insert(New Uri(FeedUri), entry)
    End Sub

    ''' <summary>The account's events, in order of start, as "yyyy/MM/dd HH:mm-HH:mm title/content/location".</summary>
    Public Function Events(ByVal account As String) As String()
        Return SignIn(account).Query(New EventQuery(FeedUri)).Entries.
            Select(Function(e) e.Times.Select(Function(w) w.StartTime.ToString("yyyy/MM/dd HH:mm-") & w.EndTime.ToString("HH:mm ")).FirstOrDefault() &
                               e.Title.Text & "/" & e.Content.Content & "/" & e.Locations.Select(Function(w) w.ValueString).FirstOrDefault()).ToArray()
    End Function

    ''' <summary>A CSV line of 17 fields, in the layout of the schedule file.</summary>
    Public Function CsvLine(ByVal title As String, ByVal day As String, ByVal startTime As String, ByVal endTime As String,
                            ByVal content As String, ByVal location As String, Optional ByVal field6 As String = "") As String
        Return String.Join(",", {title, day, startTime, day, endTime, "", field6, content, location}.Concat(Enumerable.Repeat("", 8)))
    End Function
End Module
