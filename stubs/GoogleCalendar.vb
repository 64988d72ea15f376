' Stand-in for Google's calendar client library (Google.Apis.Calendar.v3), which NuGet does not
' serve here, and for Google's calendar server, which can't be reached. Only the members that the
' program calls. The calendars and their events are kept in one JSON file, whose path the
' environment variable DIENSTPLAN_GOOGLE_CALENDAR gives; the user makes the calendars there.
Imports System.IO
Imports System.Net
Imports Google.Apis.Services
Imports Newtonsoft.Json

Namespace Global.Google.Apis.Calendar.v3

    Public Class CalendarService
        Public Class Scope
            Public Const Calendar As String = "https://www.googleapis.com/auth/calendar"
        End Class

        Public ReadOnly CalendarList As CalendarListResource
        Public ReadOnly Events As EventsResource

        Public Sub New(initializer As BaseClientService.Initializer)
            ' Any HttpClientInitializer counts as signed in, even one whose token is expired or
            ' revoked, whereas Google would refuse the request.
            Dim Store As New CalendarStore(initializer.HttpClientInitializer IsNot Nothing)
            CalendarList = New CalendarListResource(Store)
            Events = New EventsResource(Store)
        End Sub
    End Class

    ''' <summary>The JSON file: a comment and the calendars, each with its events.</summary>
    Friend Class CalendarStore
        Public Class StoredFile
            <JsonProperty("_comment")> Public Comment As String
            Public Calendars As New List(Of StoredCalendar)
        End Class

        Public Class StoredCalendar
            Public Id As String
            Public Summary As String
            Public Events As New List(Of Data.Event)
        End Class

        Private ReadOnly SignedIn As Boolean
        Private Shared ReadOnly Settings As New JsonSerializerSettings With {.DateParseHandling = DateParseHandling.None, .NullValueHandling = NullValueHandling.Ignore}

        Public Sub New(signedIn As Boolean)
            Me.SignedIn = signedIn
        End Sub

        Public Shared Function Fail(status As HttpStatusCode, message As String) As GoogleApiException
            Return New GoogleApiException("calendar", message) With {.HttpStatusCode = status}
        End Function

        Private ReadOnly Property FilePath As String
            Get
                Return Environment.GetEnvironmentVariable("DIENSTPLAN_GOOGLE_CALENDAR")
            End Get
        End Property

        Public Function Load() As StoredFile
            If Not SignedIn Then Throw Fail(HttpStatusCode.Unauthorized, "Login Required.")
            If String.IsNullOrEmpty(FilePath) OrElse Not File.Exists(FilePath) Then Return New StoredFile
            Return JsonConvert.DeserializeObject(Of StoredFile)(File.ReadAllText(FilePath), Settings)
        End Function

        Public Sub Save(stored As StoredFile)
            File.WriteAllText(FilePath, JsonConvert.SerializeObject(stored, Formatting.Indented, Settings))
        End Sub

        Public Function Find(stored As StoredFile, calendarId As String) As StoredCalendar
            ' Only an exact Id matches, so the alias "primary", which Google accepts for the
            ' user's main calendar, gives 404 here.
            Dim Found = stored.Calendars.Find(Function(c) c.Id = calendarId)
            If Found Is Nothing Then Throw Fail(HttpStatusCode.NotFound, "Not Found: calendar " & calendarId)
            Return Found
        End Function
    End Class

    Public Class CalendarListResource
        Private ReadOnly Store As CalendarStore

        Friend Sub New(store As CalendarStore)
            Me.Store = store
        End Sub

        Public Function List() As ListRequest
            Return New ListRequest(Store)
        End Function

        Public Class ListRequest
            Private ReadOnly Store As CalendarStore

            Friend Sub New(store As CalendarStore)
                Me.Store = store
            End Sub

            Public Function Execute() As Data.CalendarList
                ' All calendars come back in one response with no page token, whereas Google pages
                ' its list results.
                Dim Result As New Data.CalendarList With {.Items = New List(Of Data.CalendarListEntry)}
                For Each Stored In Store.Load().Calendars
                    Result.Items.Add(New Data.CalendarListEntry With {.Id = Stored.Id, .Summary = Stored.Summary})
                Next
                Return Result
            End Function
        End Class
    End Class

    Public Class EventsResource
        Private ReadOnly Store As CalendarStore

        Friend Sub New(store As CalendarStore)
            Me.Store = store
        End Sub

        Public Function List(calendarId As String) As ListRequest
            Return New ListRequest(Store, calendarId)
        End Function

        Public Function Insert(body As Data.Event, calendarId As String) As InsertRequest
            Return New InsertRequest(Store, body, calendarId)
        End Function

        Public Function Delete(calendarId As String, eventId As String) As DeleteRequest
            Return New DeleteRequest(Store, calendarId, eventId)
        End Function

        ''' <summary>The events that end after TimeMin and start before TimeMax.</summary>
        Public Class ListRequest
            Private ReadOnly Store As CalendarStore
            Private ReadOnly CalendarId As String
            Public Property TimeMin As DateTime?
            Public Property TimeMax As DateTime?

            Friend Sub New(store As CalendarStore, calendarId As String)
                Me.Store = store
                Me.CalendarId = calendarId
            End Sub

            Public Function Execute() As Data.Events
                Dim Result As New Data.Events With {.Items = New List(Of Data.Event)}
                For Each Item In Store.Find(Store.Load(), CalendarId).Events
                    If (TimeMin Is Nothing OrElse PointInTime(Item.End) > TimeMin) AndAlso (TimeMax Is Nothing OrElse PointInTime(Item.Start) < TimeMax) Then Result.Items.Add(Item)
                Next
                Return Result
            End Function

            ''' <summary>A whole-day entry's Date counts from midnight.</summary>
            Private Shared Function PointInTime(value As Data.EventDateTime) As DateTime
                If value.DateTime.HasValue Then Return value.DateTime.Value
                Return DateTime.Parse(value.Date)
            End Function
        End Class

        Public Class InsertRequest
            Private ReadOnly Store As CalendarStore
            Private ReadOnly Body As Data.Event
            Private ReadOnly CalendarId As String

            Friend Sub New(store As CalendarStore, body As Data.Event, calendarId As String)
                Me.Store = store
                Me.Body = body
                Me.CalendarId = calendarId
            End Sub

            Public Function Execute() As Data.Event
                Dim Content = Store.Load()
                Dim Stored = Store.Find(Content, CalendarId)
                ' Unlike Google, which returns a new Event and leaves the body untouched, this
                ' writes the generated Id into the caller's object and returns that same object; a
                ' caller's own Id is not checked against Google's base32hex rule.
                If Body.Id Is Nothing Then Body.Id = Guid.NewGuid.ToString("N")
                If Stored.Events.Exists(Function(e) e.Id = Body.Id) Then Throw CalendarStore.Fail(HttpStatusCode.Conflict, "The requested identifier already exists.")
                Stored.Events.Add(Body)
                Store.Save(Content)
                Return Body
            End Function
        End Class

        Public Class DeleteRequest
            Private ReadOnly Store As CalendarStore
            Private ReadOnly CalendarId As String
            Private ReadOnly EventId As String

            Friend Sub New(store As CalendarStore, calendarId As String, eventId As String)
                Me.Store = store
                Me.CalendarId = calendarId
                Me.EventId = eventId
            End Sub

            Public Function Execute() As String
                Dim Content = Store.Load()
                ' Google answers 410 Gone for an event that was already deleted; here a deleted
                ' event leaves no trace, so a second delete gives 404.
                If Store.Find(Content, CalendarId).Events.RemoveAll(Function(e) e.Id = EventId) = 0 Then Throw CalendarStore.Fail(HttpStatusCode.NotFound, "Not Found: event " & EventId)
                Store.Save(Content)
                Return ""
            End Function
        End Class
    End Class

End Namespace

Namespace Global.Google.Apis.Calendar.v3.Data

    Public Class CalendarList
        Public Property Items As IList(Of CalendarListEntry)
    End Class

    Public Class CalendarListEntry
        Public Property Id As String
        Public Property Summary As String
    End Class

    Public Class Events
        Public Property Items As IList(Of [Event])
    End Class

    Public Class [Event]
        Public Property Id As String
        Public Property Summary As String
        Public Property Description As String
        Public Property Start As EventDateTime
        Public Property [End] As EventDateTime
    End Class

    ''' <summary>Date ("yyyy-MM-dd") for a whole-day entry, DateTime for a timed one.</summary>
    Public Class EventDateTime
        Public Property [Date] As String
        Public Property DateTime As DateTime?
    End Class

End Namespace
