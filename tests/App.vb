Imports System.Reflection
Imports System.Threading
Imports Dienstplan
Imports Newtonsoft.Json.Linq

''' <summary>
''' Starts Dienstplan as its Main does, on a UI thread of its own, in a clean setup folder and with
''' a fresh copy of the calendar stand-in's file. Each message box or dialog that opens is answered
''' with the next answer given, and its text is kept in Shown.
''' </summary>
Public NotInheritable Class App
    Implements IDisposable

    Public Shared ReadOnly Home As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
    Public Shared ReadOnly SetupPath As String = Path.Combine(Home, "VELLATEC", "Setup")
    Public Shared ReadOnly Top As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public Shared ReadOnly TokenFile As String = Path.Combine(Home, ".local", "share", "google-filedatastore", "Calendar.VELLATEC.Sample", "Google.Apis.Auth.OAuth2.Responses.TokenResponse-user")
    ''' <summary>The working folder: the program's C:\Temp paths land here, as the start command sets it up.</summary>
    Public Shared ReadOnly Work As String = Path.Combine(Home, "work")
    Public Shared ReadOnly CalendarFile As String = Path.Combine(Work, "GoogleCalendar.json")
    Public Shared ReadOnly TempFolder As String = Path.Combine(Work, "C:", "Temp")

    Public Form As FormDienstplanVELLATEC
    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Reply)
    Private ReadOnly Ready As New ManualResetEventSlim()
    Private ReadOnly UiThread As Thread

    Private Class Reply
        Public Result As DialogResult
        Public Prepare As Action(Of Form)
    End Class

    ''' <summary>Clears what an earlier run left, then prepares the files that the start needs.</summary>
    Public Shared Sub Clean(Optional signedIn As Boolean = True)
        For Each Folder In {Path.Combine(Home, "VELLATEC"), Work, Path.Combine(Home, ".mono", "registry")}
            If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Next
        Directory.CreateDirectory(TempFolder)
        Environment.CurrentDirectory = Work
        File.Copy(Path.Combine(Top, "stubs", "GoogleCalendar.json"), CalendarFile, True)
        Environment.SetEnvironmentVariable("DIENSTPLAN_GOOGLE_CALENDAR", CalendarFile)
        Directory.CreateDirectory(Path.GetDirectoryName(TokenFile))
        If signedIn Then File.Copy(Path.Combine(Top, "stubs", "GoogleToken.json"), TokenFile, True) Else File.Delete(TokenFile)
    End Sub

    ''' <summary>Starts the program in a clean state; the answers are for the dialogs of its start.</summary>
    Public Shared Function Start(ParamArray answers As DialogResult()) As App
        Clean()
        Return New App(answers)
    End Function

    ''' <summary>Starts the program on what is there now (setup files, saved entries).</summary>
    Public Sub New(ParamArray answers As DialogResult())
        For Each Result In answers
            Expect(Result)
        Next
        UiThread = New Thread(Sub()
                                  Dim Timer As New Windows.Forms.Timer With {.Interval = 50}
                                  AddHandler Timer.Tick, AddressOf OnTick
                                  Timer.Start()
                                  Global.Dienstplan.My.MyProject.Application.Run(New String() {})
                                  Timer.Dispose()
                              End Sub)
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
        If Not Ready.Wait(60000) Then Throw New TimeoutException("the main window did not open")
    End Sub

    ''' <summary>The next message box or dialog is answered with result, after prepare has run on it.</summary>
    Public Sub Expect(result As DialogResult, Optional prepare As Action(Of Form) = Nothing)
        SyncLock Answers
            Answers.Enqueue(New Reply With {.Result = result, .Prepare = prepare})
        End SyncLock
    End Sub

    ''' <summary>Runs the action on the UI thread, as a click of the user would.</summary>
    Public Sub [Do](action As Action(Of FormDienstplanVELLATEC))
        Form.Invoke(Sub() action(Form))
    End Sub

    Public Function [Get](Of T)(read As Func(Of FormDienstplanVELLATEC, T)) As T
        Return CType(Form.Invoke(Function() read(Form)), T)
    End Function

    ''' <summary>Clicks the button as the user does: on its tab page, which is shown first.</summary>
    Public Sub Click(find As Func(Of FormDienstplanVELLATEC, Button))
        [Do](Sub(f)
                 Dim Button = find(f)
                 Dim Parent = Button.Parent
                 While Parent IsNot Nothing
                     If TypeOf Parent Is TabPage Then f.TabControl1.SelectedTab = CType(Parent, TabPage)
                     Parent = Parent.Parent
                 End While
                 Button.PerformClick()
             End Sub)
    End Sub

    ''' <summary>Selects the preview cells given as (row, column) pairs, as a click and a Ctrl+click each would: the first becomes the current cell.</summary>
    Public Sub SelectPreview(ParamArray cells As Integer())
        [Do](Sub(f)
                 f.DGVPreView.CurrentCell = f.DGVPreView.Item(cells(1), cells(0))
                 f.DGVPreView.ClearSelection()
                 For i = 0 To cells.Length - 1 Step 2
                     f.DGVPreView.Item(cells(i + 1), cells(i)).Selected = True
                 Next
             End Sub)
        Raise(Function(f) f.DGVPreView, "OnCellClick", New DataGridViewCellEventArgs(cells(1), cells(0)))
        Raise(Function(f) f.DGVPreView, "OnMouseCaptureChanged", EventArgs.Empty)
    End Sub

    ''' <summary>Raises an event of a control through its On... method, as the control does on the user's input.</summary>
    Public Sub Raise(find As Func(Of FormDienstplanVELLATEC, Control), method As String, args As EventArgs)
        [Do](Sub(f)
                 Dim Target = find(f)
                 Target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(Target, {args})
             End Sub)
    End Sub

    ''' <summary>
    ''' Types the text into a cell of a grid, as the user does: begin the edit, type, leave the cell.
    ''' Mono's grid raises CellEndEdit before the value is in the cell and a new row is added, then
    ''' moves to the new row; the cell is made current again and CellEndEdit raised once more, as the
    ''' Windows grid that the program was written for does.
    ''' </summary>
    Public Sub EditCell(find As Func(Of FormDienstplanVELLATEC, DataGridView), column As Integer, row As Integer, text As String)
        [Do](Sub(f)
                 Dim Grid = find(f)
                 Grid.CurrentCell = Grid.Item(column, row)
                 Grid.BeginEdit(True)
                 Grid.EditingControl.Text = text
                 Grid.NotifyCurrentCellDirty(True)
                 Grid.EndEdit()
                 Grid.CurrentCell = Grid.Item(column, row)
             End Sub)
        Raise(find, "OnCellEndEdit", New DataGridViewCellEventArgs(column, row))
    End Sub

    ''' <summary>A key pressed in a control.</summary>
    Public Sub Key(find As Func(Of FormDienstplanVELLATEC, Control), keyData As Keys)
        Raise(find, "OnKeyDown", New KeyEventArgs(keyData))
    End Sub

    ''' <summary>Selects the preview cells given as (row, column) pairs, picks the duty in its grid, and clicks "Füge Dienst hinzu".</summary>
    Public Sub AddDuty(duty As String, ParamArray cells As Integer())
        If cells.Length > 0 Then SelectPreview(cells) Else [Do](Sub(f) f.DGVPreView.ClearSelection())
        [Do](Sub(f)
                 For Each Row As DataGridViewRow In f.DGVDienst.Rows
                     If CStr(Row.Cells(0).Value) = duty Then f.DGVDienst.CurrentCell = Row.Cells(0)
                 Next
             End Sub)
        Click(Function(f) f.ButtonAddDienst)
    End Sub

    ''' <summary>The preview column of a person.</summary>
    Public Function Column(name As String) As Integer
        Return [Get](Function(f) CInt(f.newDictNamenPreviewColumn(name)))
    End Function

    ''' <summary>The rows of the list of entries to write, each as its seven cells joined by "|".</summary>
    Public Function Entries() As List(Of String)
        Return [Get](Function(f)
                         Dim Rows As New List(Of String)
                         For i = 0 To f.DGVZuSchreibendeDienste.Rows.Count - 2
                             Dim Cells As New List(Of String)
                             For c = 0 To 6
                                 Cells.Add(CStr(f.DGVZuSchreibendeDienste.Item(c, i).Value))
                             Next
                             Rows.Add(String.Join("|", Cells))
                         Next
                         Return Rows
                     End Function)
    End Function

    ''' <summary>The date (yyyy/MM/dd) of a preview row.</summary>
    Public Function Datum(row As Integer) As String
        Return [Get](Function(f) CStr(f.DGVPreView.Item(f.PreviewDatum.Index, row).Value))
    End Function

    ''' <summary>The colour of a preview cell.</summary>
    Public Function CellColor(row As Integer, column As Integer) As Color
        Return [Get](Function(f) f.DGVPreView.Item(column, row).Style.BackColor)
    End Function

    ''' <summary>The row of the preview grid that holds the date (yyyy/MM/dd).</summary>
    Public Function PreviewRow(datum As String) As Integer
        Return [Get](Function(f)
                         For i = 0 To f.DGVPreView.Rows.Count - 1
                             If CStr(f.DGVPreView.Item(f.PreviewDatum.Index, i).Value) = datum Then Return i
                         Next
                         Return -1
                     End Function)
    End Function

    ''' <summary>The first preview row, from the given row on, whose weekday (Sunday = 1) is the given one.</summary>
    Public Function PreviewRowOn(weekday As Integer, Optional from As Integer = 0) As Integer
        Return [Get](Function(f)
                         For i = from To f.DGVPreView.Rows.Count - 1
                             If Microsoft.VisualBasic.Weekday(CDate(f.DGVPreView.Item(f.PreviewDatum.Index, i).Value), FirstDayOfWeek.Sunday) = weekday Then Return i
                         Next
                         Return -1
                     End Function)
    End Function

    ''' <summary>The events of one calendar of the stand-in's file, as "summary|start|end".</summary>
    Public Shared Function CalendarEvents(summary As String) As List(Of String)
        Dim Found As New List(Of String)
        For Each Calendar In LoadCalendar()("Calendars")
            If CStr(Calendar("Summary")) = summary Then
                For Each Item In Calendar("Events")
                    Found.Add(CStr(Item("Summary")) & "|" & PointInTime(Item("Start")) & "|" & PointInTime(Item("End")))
                Next
            End If
        Next
        Return Found
    End Function

    Private Shared Function LoadCalendar() As JObject
        Using Reader As New Newtonsoft.Json.JsonTextReader(New StringReader(File.ReadAllText(CalendarFile))) With {.DateParseHandling = Newtonsoft.Json.DateParseHandling.None}
            Return JObject.Load(Reader)
        End Using
    End Function

    Private Shared Function PointInTime(value As JToken) As String
        If value("DateTime") IsNot Nothing Then Return CStr(value("DateTime"))
        Return CStr(value("Date"))
    End Function

    ''' <summary>Adds an event to one calendar of the stand-in's file, as the user would in Google.</summary>
    Public Shared Sub AddCalendarEvent(summary As String, title As String, start As JObject, [end] As JObject, Optional description As String = Nothing)
        Dim Content = LoadCalendar()
        For Each Calendar In Content("Calendars")
            If CStr(Calendar("Summary")) = summary Then
                CType(Calendar("Events"), JArray).Add(New JObject(New JProperty("Id", Guid.NewGuid.ToString("N")), New JProperty("Summary", title),
                    New JProperty("Description", description), New JProperty("Start", start), New JProperty("End", [end])))
            End If
        Next
        File.WriteAllText(CalendarFile, Content.ToString())
    End Sub

    Public Shared Function Day(datum As Date) As JObject
        Return New JObject(New JProperty("Date", datum.ToString("yyyy-MM-dd")))
    End Function

    Public Shared Function Time(moment As Date) As JObject
        Return New JObject(New JProperty("DateTime", moment.ToString("yyyy-MM-ddTHH:mm:ss")))
    End Function

    Private Sub OnTick(sender As Object, e As EventArgs)
        Dim Open As New List(Of Form)
        For Each Item As Form In Application.OpenForms
            Open.Add(Item)
        Next
        For Each Item In Open
            If TypeOf Item Is FormDienstplanVELLATEC Then
                If Form Is Nothing AndAlso Item.Visible AndAlso Not CType(Item, FormDienstplanVELLATEC).Startup Then
                    Form = CType(Item, FormDienstplanVELLATEC)
                    Ready.Set()
                End If
            ElseIf Item.Modal AndAlso Item.Visible Then
                Answer(Item)
            End If
        Next
    End Sub

    Private Sub Answer(dialog As Form)
        Dim Text = dialog.Text
        Dim Message = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If Message IsNot Nothing Then
            Text &= ": " & CStr(Message.GetValue(dialog))
        Else
            For Each Item As Control In dialog.Controls
                If TypeOf Item Is Label Or TypeOf Item Is RichTextBox Then Text &= ": " & Item.Text
            Next
        End If
        Dim Given As Reply = Nothing
        SyncLock Answers
            If Answers.Count > 0 Then Given = Answers.Dequeue()
        End SyncLock
        SyncLock Shown
            Shown.Add(If(Given Is Nothing, "UNEXPECTED ", "") & Text)
        End SyncLock
        If Given Is Nothing Then
            dialog.DialogResult = DialogResult.Cancel
        Else
            If Given.Prepare IsNot Nothing Then Given.Prepare(dialog)
            If dialog.Visible Then dialog.DialogResult = Given.Result
        End If
    End Sub

    ''' <summary>The texts of the message boxes and dialogs so far, for an assertion.</summary>
    Public ReadOnly Property ShownText As String
        Get
            SyncLock Shown
                Return String.Join(vbLf, Shown)
            End SyncLock
        End Get
    End Property

    ''' <summary>Prepares a file dialog: types the path into its file name box and clicks its Open button.</summary>
    Public Shared Function ChooseFile(fileName As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim Controls As New List(Of Control)(dialog.Controls.Cast(Of Control))
                   Controls.First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = fileName
                   CType(Controls.First(Function(c) TypeOf c Is Button AndAlso c.Text = "Open"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Waits until the program has ended; False when it still runs after ten seconds.</summary>
    Public Function Ended() As Boolean
        Return UiThread.Join(10000)
    End Function

    ''' <summary>Closes the window as the user does, with its prompts, and waits until the program has ended.</summary>
    Public Sub CloseWindow()
        [Do](Sub(f) f.Close())
        UiThread.Join(30000)
    End Sub

    ''' <summary>Closes the window without its closing prompts; every answer given must have been used.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If UiThread.IsAlive Then
            [Do](Sub(f)
                     f.ChangeMATable = False
                     f.ChangeGoogleLink = False
                     f.ChangeDiensteTable = False
                     f.Close()
                 End Sub)
        End If
        UiThread.Join(30000)
        Assert.False(ShownText.Contains("UNEXPECTED"), ShownText)
        Assert.Equal(0, Answers.Count)
    End Sub
End Class
