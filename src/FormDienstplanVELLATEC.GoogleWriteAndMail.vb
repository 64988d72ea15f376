' Handles the Google Calendar and Outlook side of the duty-plan form: deleting events in the
' preview's date window, inserting single events with retries, drafting an ICS mail, and mirroring
' the grid selection in the month calendar. Both Google routines use the shared `service` client
' and `newDictGoogleCalID`, which maps a calendar's name (its Summary) to the calendar ID used in
' API calls. Failures are caught with `On Error Resume Next` and checked through `Err.Number`.
' They are gathered in `GoogleError`, which the mail body later includes. `ButtonCancelPressed` is
' reset at the start of each Google routine, and `IsCancelPressed()` is polled inside their loops
' so the user can stop a long run.
Imports System.IO
Imports System.Threading
Imports Google.Apis.Calendar.v3


Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    '########################################################################################
    '########################################################################################    Google Kalender
    '########################################################################################
    '########################################################################################    Google Kalender      'ButtonGoogleDelete.Click
    '########################################################################################
    Private Sub ButtonGoogleDelete_Click(sender As Object, e As EventArgs) Handles ButtonGoogleDelete.Click      'delete calendar
        DeleteGoogleEvents()
    End Sub
    ''' <summary>
    ''' Asks once for the whole run, then asks per calendar if either checkbox is set, deletes every
    ''' event in each mapped calendar within the preview window, and finally rereads the calendars
    ''' so the display matches what is left.
    ''' </summary>
    Private Sub DeleteGoogleEvents()
        ' Untyped, because it holds both a DialogResult and a MsgBoxResult. The later DialogResult
        ' comparisons still work because No (7) and Cancel (2) have the same numeric values in
        ' both enums.
        Dim Ergebnis

        ' Used as a "delete still pending" flag for each event: set True before the retries,
        ' cleared on success, so True after the retry loop means all attempts failed.
        Dim GotEvents As Boolean = False

        ButtonCancelPressed = False          '06.04.2018

        ' Reads the date of the first and last preview rows, so the grid must have at least one
        ' row.
        FormAskDeleteGoogle.Label1.Text = "Gefundene Google-Termin im Zeitraum " + DGVPreView.Item(PreviewDatum.Index, 0).Value + " bis " + DGVPreView.Item(PreviewDatum.Index, DGVPreView.Rows.Count - 1).Value
        FormAskDeleteGoogle.RichTextBox1.Text = FoundedGoogleEntries
        Ergebnis = FormAskDeleteGoogle.ShowDialog()
        ' No returns with IsCanceled False, Cancel returns with IsCanceled True, and any other
        ' answer continues to the deletion.
        Select Case Ergebnis
            Case System.Windows.Forms.DialogResult.No
                ToolStripStatusLabel1.Text = "Kein Löschen von Google Kalender Terminen."
                ToolStripStatusLabel1.BackColor = Color.Yellow
                AddToDebugWindow(ToolStripStatusLabel1.Text)
                IsCanceled = False
                Exit Sub
            Case System.Windows.Forms.DialogResult.Cancel
                IsCanceled = True
                Exit Sub
            Case Else
                'Nix
        End Select

        Waiting(True)
        RichTextBox1.Text = "Lösche Google Events..." & vbCrLf
        ' The listed entries are about to be removed, so the found-entries text and flag are
        ' cleared before deleting.
        FoundedGoogleEntries = ""
        FoundGoogleEntries = False

        ' Lets the form repaint the waiting state before the blocking network calls start.
        Application.DoEvents()
        ' From here on, errors do not throw; each API call is followed by an Err.Number check
        ' instead.
        On Error Resume Next
        Dim calendars As IList(Of Data.CalendarListEntry) = service.CalendarList.List().Execute().Items
        If Err.Number <> 0 Then
            Waiting(False)
            ToolStripStatusLabel1.Text = "Google Kalender nicht gelesen: " + Err.Description
            ToolStripStatusLabel1.BackColor = Color.Bisque
            Exit Sub
        End If

        ' Calendars are matched by display name, and only those present in newDictGoogleCalID are
        ' touched; all other calendars in the account are left alone.
        For Each calendar As Data.CalendarListEntry In calendars     'Google FindEvent
            If newDictGoogleCalID.Exists(calendar.Summary) Then           'exists
                ' Reset for each calendar, so answering No for one calendar skips only that
                ' calendar.
                IsCanceled = False
                ' When either checkbox is ticked, this question is asked again for every matching
                ' calendar.
                If CheckBoxAskForDelete.Checked Or CheckBoxAskForAddToICAL.Checked Then        'only ask once
                    Ergebnis = MsgBox("Alle Einträge in Folgenden Google-Kalender löschen """ + calendar.Summary + """?" + vbCrLf + vbCrLf + "Von: " + vbTab + DGVPreView.Item(PreviewDatum.Index, 0).Value + vbCrLf + "Bis: " + vbTab + DGVPreView.Item(PreviewDatum.Index, DGVPreView.Rows.Count - 1).Value, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel)

                    Select Case Ergebnis
                        Case System.Windows.Forms.DialogResult.No
                            ToolStripStatusLabel1.Text = "Kein Löschen von Google Kalender Terminen."
                            ToolStripStatusLabel1.BackColor = Color.Yellow
                            AddToDebugWindow(ToolStripStatusLabel1.Text)
                            ' Unlike Cancel, No only skips this calendar, and the loop goes on to
                            ' the next one.
                            IsCanceled = True
                        ' Cancel leaves at once, so ReadGoogleCalendar below is not run.
                        Case System.Windows.Forms.DialogResult.Cancel
                            IsCanceled = True
                            Waiting(False)
                            Exit Sub
                        Case Else
                            'Nix
                    End Select
                End If
                If IsCanceled = False Then
                    AddToDebugWindow("Delete events from :" & calendar.Summary & vbCrLf & "--------------------------------")

                    Dim request As EventsResource.ListRequest = service.Events.List(calendar.Id)

                    Err.Clear()
                    ' The preview date is split on "/" as year/month/day, e.g. "2018/04/06" gives
                    ' New DateTime(2018, 4, 6, 1, 0, 0). The window runs from 01:00 on the first
                    ' date to 23:00 on the last.
                    Dim MyStr() As String = Split(DGVPreView.Item(PreviewDatum.Index, 0).Value, "/")
                    request.TimeMin = New DateTime(MyStr(0), MyStr(1), MyStr(2), 1, 0, 0)
                    MyStr = Split(DGVPreView.Item(PreviewDatum.Index, DGVPreView.Rows.Count - 1).Value, "/")
                    request.TimeMax = New DateTime(MyStr(0), MyStr(1), MyStr(2), 23, 0, 0)
                    ' Without the whole window the request would list events outside the preview, so
                    ' nothing is deleted from this calendar.
                    If Err.Number <> 0 Then
                        AddToDebugWindow("ERROR: Zeitraum der Vorschau nicht lesbar, nichts gelöscht: " & calendar.Summary & " " & Err.Description)
                        Continue For
                    End If
                    ProgressBar1.Value = 0
                    Dim aktiv As Integer = 0
                    ' The total comes from its own Execute call, and the loop below runs a second
                    ' one.
                    Dim total As Integer = request.Execute.Items.Count
                    For Each myCalEvent As Data.Event In request.Execute.Items
                        ' Leaves the whole sub, so the reread and the final status update are
                        ' skipped.
                        If IsCancelPressed() = True Then Exit Sub
                        ' Computed before the increment, so with 4 events the bar shows 0, 25, 50,
                        ' 75. A total of 0 never enters the loop, so there is no division by zero.
                        ProgressBar1.Value = CInt(100 * aktiv / total)
                        aktiv += 1
                        Dim StartTime As String = "Unspecified"
                        ' Events without a Start are not deleted at all.
                        If myCalEvent.Start IsNot Nothing Then
                            ' Only all-day events have Start.Date, so timed events are logged as
                            ' "Unspecified".
                            If myCalEvent.Start.Date IsNot Nothing Then StartTime = myCalEvent.Start.Date.ToString

                            GotEvents = True
                            ' Up to four delete attempts. After each failure it pauses for
                            ' Int(1001 * Rnd() + 500), which is 500 to 1500 ms.
                            For t = 0 To 3       'Retry
                                On Error Resume Next
                                Err.Clear()          'Google Kalender löschen 
                                service.Events.Delete(calendar.Id, myCalEvent.Id).Execute()
                                If Err.Number = 0 Then
                                    RichTextBox1.Text &= "Delete : " & StartTime & vbTab & myCalEvent.Summary & vbCrLf
                                    AddToDebugWindow("Delete : " & StartTime & vbTab & myCalEvent.Summary)
                                    GotEvents = False
                                    Exit For
                                End If
                                Thread.Sleep(Int(1001 * Rnd() + 500))       'Random 0.5 - 1.5s
                            Next
                            If GotEvents = True Then
                                ' Err still holds the error from the last failed attempt, so that
                                ' is the one reported.
                                GoogleError += "ERROR " & Err.Number.ToString & " Deleting Google-Cal " & calendar.Summary & " " & myCalEvent.Summary & " " & Err.Description & vbCrLf
                                RichTextBox1.Text &= "Delete Error: " & StartTime & vbTab & myCalEvent.Summary & vbTab & Err.Number.ToString & " " & Err.Description & vbCrLf
                                AddToDebugWindow("ERROR: Delete Event: " & StartTime & vbTab & myCalEvent.Summary & vbTab & Err.Number.ToString & " " & Err.Description)
                            End If
                        End If
                    Next
                End If
            End If
        Next


        ReadGoogleCalendar(False)

        Waiting(False)
        ToolStripStatusLabel1.Text = "Google Kalender gelöscht"
        ToolStripStatusLabel1.BackColor = Color.LightGreen
    End Sub

    ''' <summary>
    ''' Builds one event from untyped arguments and inserts it into the calendar named CalendarName,
    ''' retrying up to six times. Timed events get DateTime values; all-day events get date strings
    ''' with an exclusive end day.
    ''' </summary>
    Public Sub AddToGoogleCalendar(CalendarName, StartDatumZeit, EndDatumZeit, HeaderText, DescText, AllDay)           'Google Kalender
        Dim myNewCalEvent As New Data.Event

        ButtonCancelPressed = False

        On Error Resume Next
        Dim StartDat, EndDate

        ' A parse failure here is only logged; the start or end stays Nothing and the insert is
        ' still attempted.
        If AllDay = False Then      'Ganzer Tag nur Datum Logik in Code sonst Endtag + 1
            Err.Clear()
            StartDat = New Data.EventDateTime() With {.DateTime = DateTime.Parse(StartDatumZeit)}
            If Err.Number <> 0 Then
                TabControl1.SelectedTab = TabPageDebug
                AddToDebugWindow("Error in Line " + Erl().ToString + ": """ + StartDatumZeit + """" + vbTab + Err.Number.ToString + " Desc: " + Err.Description + vbTab + "Source:" + Err.Source)
                Err.Clear()
            End If
            Err.Clear()
            EndDate = New Data.EventDateTime() With {.DateTime = DateTime.Parse(EndDatumZeit)}
            If Err.Number <> 0 Then
                TabControl1.SelectedTab = TabPageDebug
                AddToDebugWindow("Error in Line " + Erl().ToString + ": """ + EndDatumZeit + """" + vbTab + Err.Number.ToString + " " + Err.Description + vbTab + "Source:" + Err.Source)
                Err.Clear()
            End If
        Else
            Err.Clear()
            ' The all-day start string is passed through unchanged, so it must already be a date
            ' in the yyyy-MM-dd form the API expects.
            StartDat = New Data.EventDateTime() With {.Date = (StartDatumZeit)}
            If Err.Number <> 0 Then
                TabControl1.SelectedTab = TabPageDebug
                AddToDebugWindow("Error in Line " & Erl().ToString & ": """ & StartDatumZeit.ToString & """" & vbTab & Err.Number.ToString & " " & Err.Description & vbTab & "Source:" & Err.Source)
                Err.Clear()
            End If
            ' Keeps the original end value for the error message, because EndDatumZeit is
            ' overwritten on the next line.
            Dim SuchEndDat = EndDatumZeit
            Err.Clear()
            ' The all-day end is exclusive, e.g. an end of "2018-04-06" becomes "2018-04-07". A
            ' one-day event with start equal to end therefore covers exactly that day.
            EndDatumZeit = DateAdd(DateInterval.Day, 1, DateTime.Parse(EndDatumZeit)).ToString("yyyy-MM-dd")     'Google Kalender Format ist Endtag+1
            EndDate = New Data.EventDateTime() With {.Date = (EndDatumZeit)}
            If Err.Number <> 0 Then
                TabControl1.SelectedTab = TabPageDebug
                AddToDebugWindow("Error in Line " + Erl().ToString + ": """ + SuchEndDat + """" + vbTab + Err.Number.ToString + " " + Err.Description + vbTab + "Source:" + Err.Source)
                Err.Clear()
            End If
        End If
        Err.Clear()
        myNewCalEvent.Start = StartDat
        myNewCalEvent.End = EndDate


        ' A GUID without hyphens is 32 lowercase hex characters, which fits the API's rules for
        ' client-chosen event IDs. Every call gets a new ID, so each call creates a separate
        ' event.
        myNewCalEvent.Id = Guid.NewGuid.ToString.Replace("-", "")       'make Unique - generate Unique Key 
        ' Appending "" turns a Nothing argument into an empty string.
        myNewCalEvent.Summary = HeaderText + ""             'Add Header Text
        myNewCalEvent.Description = DescText + ""           'Add Details

        'new write

        If newDictGoogleCalID.Exists(CalendarName) Then
            Dim i As Integer = 0
            Dim retryBack As Boolean = True
            ' Up to six insert attempts with the same random pause, and DoEvents keeps the form
            ' responsive between tries.
            For i = 0 To 5
                ' Cancelling leaves without logging anything for this event.
                If IsCancelPressed() = True Then Exit Sub
                Err.Clear()
                service.Events.Insert(myNewCalEvent, newDictGoogleCalID(CalendarName)).Execute()
                If Err.Number = 0 Then
                    retryBack = False
                    Exit For
                End If
                Thread.Sleep(Int(1001 * Rnd() + 500))       'Random 0.5 - 1.5s
                Application.DoEvents()
            Next
            ' Still True only if all six attempts failed.
            If retryBack = True Then
                Dim InsertError As String = "ERROR: " + Err.Number.ToString + " " + Err.Description + " Error Add Google Event for """ + CalendarName + """" + " Start: """ + StartDat.ToString + """" + " Ende: """ + EndDate.ToString + """" + " Header """ + HeaderText + """" + " Desc """ + DescText + """" + vbCrLf
                GoogleError += InsertError
                AddToDebugWindow(InsertError)

                ' Choosing OK in the follow-up question sets AskOnlyOnced and silences later
                ' message boxes. Errors are still added to GoogleError and the debug window.
                If AskOnlyOnced = False Then
                    MsgBox("Konnte nicht in Google Kalender """ + CalendarName + """ Schreiben." + vbCrLf + vbCrLf + Err.Description, MsgBoxStyle.Exclamation)
                    Err.Clear()
                    If MsgBox("Keine weiteren Fehler anzeigen?" & vbCrLf & vbCrLf & "(checke Debugging-Tab!)", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then AskOnlyOnced = True
                End If
            End If
        Else
            ' Here the event is not written, and nothing is added to GoogleError, so this case
            ' appears only in the debug window.
            AddToDebugWindow("ERROR: Google Calendar not found : """ + CalendarName + """")
        End If

    End Sub

    '########################################################################################    Outlook 
    Private Sub CreateMailCorrespondingPartner(email As String, FIleAttachement As String, SelectedName As String)
        ' Drafts an Outlook mail with the ICS file, any Google errors and the info text, and shows
        ' it for the user to send.
        On Error Resume Next
        Dim Text As String = RichTextBoxInfo.Text

        Dim olApp As Object
        ' Late-bound COM automation: if Outlook cannot be created, olApp stays Nothing, and the
        ' CreateItem check below catches it.
        olApp = CreateObject("Outlook.Application")

        'https://support.microsoft.com/en-us/help/303809/how-to-use-automation-to-send-an-email-message-by-using-visual-basic-6

        Err.Clear()          'Only if Outlook is installed
        ' Item type 0 is an Outlook mail item.
        Dim olMail As Object = olApp.CreateItem(0)
        If Err.Number <> 0 Then
            MsgBox("Outlook ist nicht installiert." & vbCrLf & "Kann keine Mail erstllen." & vbCrLf & vbCrLf & "Error : " & Err.Number.ToString & vbCrLf & Err.Description, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        If newDictGoogleCalID.Exists(SelectedName) Then
            ' The placeholder GOOGLEADDKEY in the info text is replaced by the selected person's
            ' calendar ID, but only if that name is mapped.
            Text = Replace(Text, "GOOGLEADDKEY", newDictGoogleCalID(SelectedName))
        End If

        With olMail
            .To = email
            .Subject = "ICS File für Kalenderimport"
            ' Includes every Google error collected so far in this session.
            .Body = "ICS File für Kalenderimport" + vbCrLf + vbCrLf + GoogleError + vbCrLf + vbCrLf + "Du kannst den Kalender im Google auch abonieren" + vbCrLf + vbCrLf + Text
            .Attachments.Add(FIleAttachement)
            If My.Computer.FileSystem.FileExists(ExcelAppFile) = True Then           'Add Liste de Noms
                .Attachments.Add(ExcelAppFile)
            End If
            ' Display opens the draft for review rather than sending it.
            .Display()
        End With
        Cursor.Current = Cursors.Default
    End Sub
    '########################################################################################

    Private Sub DGVPreView_MouseCaptureChanged(sender As Object, e As EventArgs) Handles DGVPreView.MouseCaptureChanged      ' zeige Markiert im Kalender
        ' DGVAlreadySetted suppresses exactly one pass; it is reset at the end either way, so only
        ' the next event is skipped.
        If DGVAlreadySetted = False Then
            Dim CurrentRowDat As Integer = DGVPreView.CurrentCell.RowIndex

            ' Sentinels set to the highest and lowest dates, so the first selected date replaces
            ' both.
            Dim DatStart As String = "9999/12/31"
            Dim DatEnd As String = "0001/01/01"
            Dim DatAktuell As String = "0001/01/01"
            ' Several selected cells give the range from the earliest to the latest date of their
            ' rows. For example, rows with 2018/04/03 and 2018/04/01 select 04/01 to 04/03. Cells
            ' that share a row simply repeat a date.
            If DGVPreView.SelectedCells.Count > 1 Then        'select Caleneder Dates
                For i As Integer = 0 To DGVPreView.SelectedCells.Count - 1
                    DatAktuell = DGVPreView.Item(PreviewDatum.Index, DGVPreView.SelectedCells.Item(i).RowIndex).Value
                    If CDate(DatStart) > CDate(DatAktuell) Then DatStart = DatAktuell
                    If CDate(DatEnd) < CDate(DatAktuell) Then DatEnd = DatAktuell
                Next
                MonthCalendar1.SetSelectionRange(CDate(DatStart), CDate(DatEnd))
            Else
                ' A single selected cell marks just the current row's date.
                MonthCalendar1.SetDate(CDate(DGVPreView.Item(PreviewDatum.Index, CurrentRowDat).Value))
            End If
        End If
        DGVAlreadySetted = False
    End Sub
End Class
