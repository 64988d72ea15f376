' Reads Google Calendar data into the duty-plan form. DisplayList takes the account's calendar
' list, stores each calendar's name and ID in newDictGoogleCalID, and cross-checks those names
' against the preview column names in both directions, colouring DGVGoogleCal rows and the status
' label. DisplayFirstCalendarEvents lists one calendar's events within the date range of
' DGVPreView. For calendars found in newDictGoogleCalID, it can turn events into rows of
' DGVZuSchreibendeDienste and collects them for a later delete prompt. It writes every event to a
' text box and marks holiday dates in the preview.
Option Strict Off

Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data

Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills newDictGoogleCalID and DGVGoogleCal from the calendar list, then sets one overall
    ''' status. Red means a calendar has no MPA, bisque means an MPA has no calendar, and green
    ''' means neither.
    ''' </summary>
    Private Sub DisplayList(list As IList(Of CalendarListEntry))
        Dim MismatchFound As Boolean = False
        ' The dictionary is rebuilt on each call, so a calendar that is gone from the list is gone
        ' from the dictionary too.
        Call newDictGoogleCalID.RemoveAll
        DGVGoogleCal.Rows.Clear()
        ' The red status of an earlier run must not hide this run's result.
        ToolStripStatusLabelAllMPA.BackColor = Color.Empty

        AddToDebugWindow("Lists of calendars:")
        For Each calendarListEntry In list
            ' The summary is the key, so of two calendars with the same name only the first is
            ' kept. Holiday, contacts and week-number calendars are left out of the dictionary
            ' altogether.
            If newDictGoogleCalID.Exists(calendarListEntry.Summary) = False AndAlso Not calendarListEntry.Summary.Contains("Feiertage") And Not calendarListEntry.Summary.Contains("Contacts") And Not calendarListEntry.Summary.Contains("Week Numbers") Then
                Call newDictGoogleCalID.Add(calendarListEntry.Summary, calendarListEntry.Id)
            End If
        Next
        For Each newDictKey In newDictGoogleCalID
            AddToDebugWindow("Check Google Calendar " & newDictKey & ", ID: " & newDictGoogleCalID(newDictKey))
            DGVGoogleCal.Rows.Add(newDictKey, newDictGoogleCalID(newDictKey))
            ' The calendar named by GoogleCalendarAll has no preview column of its own, so it
            ' skips the MPA check and gets its own colour.
            If newDictKey <> GoogleCalendarAll Then
                If newDictNamenPreviewColumn.Exists(newDictKey) = False Then
                    ToolStripStatusLabelAllMPA.Text = "Google Kalender Ohne MPA gefunden!"
                    ToolStripStatusLabelAllMPA.BackColor = Color.PaleVioletRed
                    AddToDebugWindow("--> " & ToolStripStatusLabelAllMPA.Text)
                    ' Rows.Count - 1 is the row just added. Its ID cell is overwritten with the
                    ' instruction text, so the ID is not shown for such rows.
                    DGVGoogleCal.Item(dgvSetupGoogleID.Index, DGVGoogleCal.Rows.Count - 1).Value = ToolStripStatusLabelAllMPA.Text & " Lösche den Kalender im VELLATEC-Google, oder füge die MPA wieder hinzu."
                    DGVGoogleCal.Item(0, DGVGoogleCal.Rows.Count - 1).ToolTipText = "Beim Hinzufügen von MPA: Achte darauf, dass der Name gleich dem VELLATEC-Google-Kalender Namen ist"
                    DGVGoogleCal.Rows(DGVGoogleCal.Rows.Count - 1).DefaultCellStyle.BackColor = ToolStripStatusLabelAllMPA.BackColor
                    MismatchFound = True
                Else
                    DGVGoogleCal.Item(0, DGVGoogleCal.Rows.Count - 1).ToolTipText = ""
                    DGVGoogleCal.Rows(DGVGoogleCal.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGreen
                End If
            Else
                DGVGoogleCal.Item(0, DGVGoogleCal.Rows.Count - 1).ToolTipText = "Das ist der Kalender für ALLE MPA."
                DGVGoogleCal.Rows(DGVGoogleCal.Rows.Count - 1).DefaultCellStyle.BackColor = Color.YellowGreen
            End If
        Next
        ' Reverse check: every preview column except the all-MPA column needs a calendar of the
        ' same name.
        For Each columnMPA In newDictNamenPreviewColumn
            AddToDebugWindow("Check MPA owns Google Calendar " & columnMPA)
            If columnMPA <> "Alle MPA" Then
                If newDictGoogleCalID.Exists(columnMPA) = False Then
                    AddToDebugWindow("--> Google Kalender in VELLATEC exestiert nicht")
                    DGVGoogleCal.Rows.Add(columnMPA, "Google Kalender in VELLATEC exestiert nicht: Addiere ihn im Google VELLATEC Kalender. Achte darauf, dass der VELLATEC-Google-Kalender-Name gleich wie die MPA heisst.")
                    DGVGoogleCal.Rows(DGVGoogleCal.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Bisque
                    DGVGoogleCal.Item(0, DGVGoogleCal.Rows.Count - 1).ToolTipText = "Zu dieser MPA gibt es keinen Kalender: Addiere ihn im Google VELLATEC Kalender! Achte darauf, dass der VELLATEC-Google-Kalender-Name gleich wie die MPA heisst."
                    ' Red takes priority over bisque. If the first loop already found a calendar
                    ' without an MPA, a missing calendar leaves the label red and its text
                    ' unchanged.
                    If ToolStripStatusLabelAllMPA.BackColor <> Color.PaleVioletRed Then
                        ToolStripStatusLabelAllMPA.BackColor = Color.Bisque
                        ToolStripStatusLabelAllMPA.Text = "Nicht alle MPA's haben einen Google Kalender!"
                    End If
                    MismatchFound = True
                End If
            End If
        Next
        ' MismatchFound is set by either check, so green is shown only when both loops found nothing.
        If MismatchFound = False Then
            ToolStripStatusLabelAllMPA.Text = "Alle MPA's haben einen Google Kalender."
            ToolStripStatusLabelAllMPA.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub DisplayFirstCalendarEvents(calendar As CalendarListEntry, ReadGoogleIntoDGV As Boolean)
        Call Waiting(True)
        ' List events.
        Dim request As EventsResource.ListRequest = service.Events.List(calendar.Id)

        'Get first and last date of preview
        Dim dateMinPreview As String = "9999/12/31"
        Dim dateMaxPreview As String = "0001/01/01"
        RichTextBoxReadedGoogleDates.Text = RichTextBoxReadedGoogleDates.Text & vbCrLf
        For rowzaehler = 0 To DGVPreView.Rows.Count - 1
            If CDate(DGVPreView.Item(PreviewDatum.Index, rowzaehler).Value) < CDate(dateMinPreview) Then
                dateMinPreview = DGVPreView.Item(PreviewDatum.Index, rowzaehler).Value
            End If
            If CDate(DGVPreView.Item(PreviewDatum.Index, rowzaehler).Value) > CDate(dateMaxPreview) Then
                dateMaxPreview = DGVPreView.Item(PreviewDatum.Index, rowzaehler).Value
            End If
        Next

        Dim Values1 As String() = Split(dateMinPreview, "/")
        ' The query runs from 01:00 of the earliest preview date to 23:00 of the latest one.
        request.TimeMin = New DateTime(Values1(0), Values1(1), Values1(2), 1, 0, 0)
        Values1 = Split(dateMaxPreview, "/")
        request.TimeMax = New DateTime(Values1(0), Values1(1), Values1(2), 23, 0, 0)

        ' Both dictionaries are late-bound COM objects, and calls such as Exists on them need
        ' Option Strict Off. ReadGoogleDict is new on each call, so its de-duplication holds
        ' within one calendar only.
        Dim DateSpanDict = CreateObject("Scripting.Dictionary")
        Dim ReadGoogleDict = CreateObject("Scripting.Dictionary")

        For Each eventItem In request.Execute().Items
            Dim ZeitVonAlt As String = "Unspecified"
            Dim ZeitBisAlt As String = "Unspecified"
            ' Date is set for whole-day events and DateTime for timed ones. DateTime is checked
            ' second, so it wins if both are present. If neither is set, the value stays
            ' "Unspecified".
            If Not eventItem.Start Is Nothing Then
                If Not eventItem.Start.Date Is Nothing Then
                    ZeitVonAlt = eventItem.Start.Date.ToString
                End If
                If eventItem.Start.DateTime.HasValue Then
                    ZeitVonAlt = eventItem.Start.DateTime.Value.ToString("yyyy-MM-dd HH:mm:ss")
                End If
            End If
            If Not eventItem.End Is Nothing Then
                If Not eventItem.End.Date Is Nothing Then
                    ' Google's whole-day end is the day after the last day (AddToGoogleCalendar adds it).
                    ZeitBisAlt = DateAdd(DateInterval.Day, -1, DateTime.Parse(eventItem.End.Date)).ToString("yyyy-MM-dd")
                End If
                If eventItem.End.DateTime.HasValue Then
                    ZeitBisAlt = eventItem.End.DateTime.Value.ToString("yyyy-MM-dd HH:mm:ss")
                End If
            End If

            ' Only calendars registered by DisplayList pass here. Holiday calendars were filtered
            ' out there, so they never reach this block.
            If newDictGoogleCalID.Exists(calendar.Summary) = True Then
                If ReadGoogleIntoDGV = True Then

                    'Find empty Spaces at the end of eventItem.Summary
                    Dim SummaryText1 As String = RTrim(eventItem.Summary)
                    Dim GoogleDescription As String
                    GoogleDescription = eventItem.Description

                    Dim SpecialDienste As String 'als letztes wort Text finden
                    ' The last word of the summary is taken as the service. For "X Früh" that is
                    ' "Früh". When there is no space, InStrRev returns 0 and the whole summary is
                    ' used.
                    SpecialDienste = Strings.Right(SummaryText1, Len(SummaryText1) - InStrRev(SummaryText1, " "))
                    ' "Spät 2" would otherwise be cut to "2".
                    If SummaryText1.Contains("Spät 2") Then
                        SpecialDienste = "Spät 2"
                    End If
                    Dim MPAName1 As String = calendar.Summary

                    Dim startTimeString1 As String = "00:00"
                    Dim endTimeString1 As String = "00:00"

                    Dim addSpecial As Boolean = True

                    Dim ZeitVon1 = ZeitVonAlt
                    Dim ZeitBis1 = ZeitBisAlt

                    If ZeitVon1.Contains(" ") Then
                        Values1 = Split(ZeitVon1, " ")
                        ZeitVon1 = Values1(0)
                        ' Dropping the last three characters removes the seconds, so "08:30:00"
                        ' becomes "08:30". Whole-day events keep "00:00".
                        startTimeString1 = Strings.Left(Values1(1), Len(Values1(1)) - 3)
                    End If
                    If ZeitBis1.Contains(" ") Then
                        Values1 = Split(ZeitBis1, " ")
                        ZeitBis1 = Values1(0)
                        endTimeString1 = Strings.Left(Values1(1), Len(Values1(1)) - 3)
                    End If

                    ZeitVon1 = Replace(ZeitVon1, "-", "/")
                    ZeitBis1 = Replace(ZeitBis1, "-", "/")

                    ' A one-day entry gets an empty end date.
                    If ZeitVon1 = ZeitBis1 Then
                        ZeitBis1 = ""
                    End If

                    '"Blockiert ALLES"
                    If newDictSpecialDienste.Exists(SpecialDienste) Or SpecialDienste = "MPA-Sitzung" Then
                        addSpecial = False
                    End If
                    '"Blockiert MORGENS UND NACHMITTAGS"

                    If SpecialDienste = "Büro" Then
                        addSpecial = True
                    End If

                    ' From the all-MPA calendar, only known special services other than "Büro" are
                    ' added. Each date, service and time combination is added once per call.
                    If MPAName1 = GoogleCalendarAll Then
                        MPAName1 = AllMPA
                        addSpecial = False
                        For Each MPAName_dict In newDictSpecialDienste
                            If Trim(SpecialDienste) = Trim(MPAName_dict) And Trim(SpecialDienste) <> "Büro" Then
                                If ReadGoogleDict.Exists(ZeitVon1 & SpecialDienste & startTimeString1 & endTimeString1 & ZeitBis1) = False Then
                                    ReadGoogleDict.Add(ZeitVon1 & SpecialDienste & startTimeString1 & endTimeString1 & ZeitBis1, "Added")
                                    addSpecial = True
                                End If
                            End If
                        Next
                    End If
                    ' An entry that the list holds already, such as the weekly Rapport of the
                    ' rebuilt preview, is not added a second time.
                    For r As Integer = 0 To DGVZuSchreibendeDienste.Rows.Count - 2
                        ' Matching uses name, date and service only, so the same service at other
                        ' times counts as present. Rows.Count - 2 stops before the grid's last
                        ' row, which is not treated as data.
                        If DGVZuSchreibendeDienste(DiensteName.Index, r).Value = MPAName1 And DGVZuSchreibendeDienste(DiensteDatum.Index, r).Value = ZeitVon1 And DGVZuSchreibendeDienste(DiensteDienst.Index, r).Value = SpecialDienste Then addSpecial = False
                    Next
                    If addSpecial = True Then
                        DGVZuSchreibendeDienste.Rows.Add(MPAName1, ZeitVon1, SpecialDienste, startTimeString1, endTimeString1, ZeitBis1, GoogleDescription)
                        ' After Rows.Add, the new data row is at Rows.Count - 2, consistent with
                        ' the loop above.
                        SetDGVRowColor(SpecialDienste, DGVZuSchreibendeDienste, True, 0, DGVZuSchreibendeDienste.Rows.Count - 2)
                    End If
                End If
                ' The banner is written once for as long as the log holds it. The event that
                ' triggers it is not itself written to the log, though it still goes into
                ' FoundedGoogleEntries.
                If Not RichTextBoxLog.Text.Contains("--> Deletable Google Entries found") Then
                    AddToDebugWindow("-----------------------------------------------------------------")
                    AddToDebugWindow("--> Deletable Google Entries found. Will be asking for Deleting.")
                    AddToDebugWindow("-----------------------------------------------------------------")
                Else
                    AddToDebugWindow("- " & calendar.Summary & vbTab & Replace(eventItem.Summary, calendar.Summary, "") & vbTab & ZeitVonAlt & vbTab & eventItem.Description)
                End If

                ' The flag and the accumulated text are not reset here, so they grow across calls
                ' and calendars until cleared elsewhere.
                FoundGoogleEntries = True
                FoundedGoogleEntries += calendar.Summary & vbTab & Replace(eventItem.Summary, calendar.Summary, "") & vbTab & ZeitVonAlt & vbTab & eventItem.Description & vbCrLf

            End If

            ' This part runs for every event of every calendar, including holiday calendars. It
            ' feeds the text box and the holiday marking.
            Dim startTimeString As String = "00:00"
            Dim endTimeString As String = ""
            Dim SummaryText As String

            SummaryText = eventItem.Summary
            SummaryText = Replace(SummaryText, calendar.Summary, "")
            SummaryText = Replace(SummaryText, "/Alle MPA", "")
            SummaryText = Trim(SummaryText)

            ' CDate parses the string and Replace turns the Date back into text in the current
            ' culture's format. A Date at midnight converts without a time part, so whole-day
            ' events keep start "00:00" and an empty end time.
            Dim ZeitVon = Replace(CDate(ZeitVonAlt), "-", "/")

            Dim ZeitBis = Replace(CDate(ZeitBisAlt), "-", "/")


            If ZeitVon.Contains(" ") Then
                Values1 = Split(ZeitVon, " ")
                ZeitVon = Values1(0)
                ' The first five characters of the time are kept, for example "08:30".
                startTimeString = Strings.Left(Values1(1), 5)
            End If
            If ZeitBis.Contains(" ") Then
                Values1 = Split(ZeitBis, " ")
                ZeitBis = Values1(0)
                endTimeString = Strings.Left(Values1(1), 5)
            End If

            If ZeitVon = ZeitBis Then
                ZeitBis = ""
            End If

            RichTextBoxReadedGoogleDates.Text += vbCrLf & calendar.Summary & vbTab & ZeitVon & vbTab & startTimeString & vbTab & endTimeString & vbTab & ZeitBis & vbTab & SummaryText & vbTab & eventItem.Description
            'Find all public holidays
            'Gefunden Feiertage aktivieren
            If calendar.Summary.Contains("Feiertage") Then
                ' Events whose summary contains any of these words are never marked as holidays.
                Dim exceptedPHList() As String = {"Heiligabend", "Silvester", "Sommerzeit", "Valentinstag"}
                Dim exceptedPH As Boolean = True
                If Not eventItem.Description Is Nothing Then
                    ' By default a holiday-calendar event is marked. A description naming
                    ' "Feiertag oder Gedenktag" without "Thurgau" unmarks it.
                    If eventItem.Description.Contains("Feiertag oder Gedenktag") And Not eventItem.Description.Contains("Thurgau") Then
                        exceptedPH = False
                    End If
                End If
                For Each exclusions In exceptedPHList
                    If eventItem.Summary.Contains(exclusions) Then
                        exceptedPH = False
                        Exit For
                    End If
                Next
                If exceptedPH = True Then
                    ' The key is the event's start as a Date. For two holidays on the same date,
                    ' the first summary is kept.
                    If DateSpanDict.Exists(CDate(ZeitVonAlt)) = False Then
                        Call DateSpanDict.Add(CDate(ZeitVonAlt), eventItem.Summary)
                    End If
                End If
            End If

        Next
        'Color selced Preview rows
        If DateSpanDict.Count > 0 Then
            For rowzaehler = 0 To DGVPreView.Rows.Count - 1
                ' Preview dates are looked up as Dates, so only keys at midnight, from whole-day
                ' events, can match.
                If DateSpanDict.Exists(CDate(DGVPreView.Item(PreviewDatum.Index, rowzaehler).Value)) Then
                    DGVPreView.Rows(rowzaehler).DefaultCellStyle.BackColor = Color.NavajoWhite
                    For colzaehler = 0 To DGVPreView.Columns.Count - 1
                        ' Each cell's own style is set as well, because a cell colour set earlier
                        ' would override the row default. The holiday name becomes the tooltip.
                        DGVPreView.Item(colzaehler, rowzaehler).Style.BackColor = Color.NavajoWhite
                        DGVPreView.Item(colzaehler, rowzaehler).ToolTipText = DateSpanDict(CDate(DGVPreView.Item(PreviewDatum.Index, rowzaehler).Value))
                    Next
                End If
            Next
        End If

        ' Ends the waiting state begun by Waiting(True) at the top.
        Waiting(False)
    End Sub

End Class
