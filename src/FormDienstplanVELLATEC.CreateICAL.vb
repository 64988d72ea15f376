' Builds an iCalendar text for one person's shifts, or for everyone when the name is "All", from
' the rows of DGVZuSchreibendeDienste, and writes it to a file. While it walks the rows it can
' also add each shift to Google Calendar and fill a second "special" calendar from the per-person
' settings in newDictSpecialICAL. Progress and each written shift are shown in ProgressBar1,
' RichTextBox1 and the debug window. After the loop each finished file is written and may be
' mailed with CreateMailCorrespondingPartner. Cancelling stops the loop at once, and no file is
' written.
Imports System.ComponentModel

Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data
Imports Google.Apis.Services

Partial Public Class FormDienstplanVELLATEC
    Inherits Form

    Private Sub CreateICAL(ByVal ICAL_MPA_Name)
        Dim MPAName As String = ""
        Dim iCAL As String = ""
        Dim iCALSpecial As String = ""

        Dim IcalDatumTemp
        Dim DienstGruppe
        Dim IcalDatumZeitStart
        Dim IcalDatumZeitEnde
        Dim IcalDatumEnde
        Dim IcalDatumGoogle
        Dim Bemerkung
        Dim StartZeit
        Dim EndZeit

        Dim WriteSpecial As Boolean = False

        Dim ICAL_MPA_DateiName As String = ""
        Dim ICAL_MPA_DateiNameSpecial As String = ""

        Dim VariablenSpecial
        Dim NameNichtVerfuegbar, CheckDay

        Dim WriteToGoogleCalendar As Boolean = True

        Dim weghiermit As Boolean = False

        ' "All" always writes to a fixed file; a person uses the file name mapped in
        ' newDictNameFileNames, or else a name built from their own name.
        If ICAL_MPA_Name = "All" Then
            ICAL_MPA_DateiName = "C:\Temp\ImportToGoogleCalendar_VELLATEC.ics"
        Else
            If newDictNameFileNames.Exists(ICAL_MPA_Name) Then
                ICAL_MPA_DateiName = newDictNameFileNames.Item(ICAL_MPA_Name)
            Else
                ICAL_MPA_DateiName = "C:\Temp\ImportToGoogleCalendar_" + ICAL_MPA_Name + ".ics"
            End If
        End If

        ' Declining here only stops the Google entries; the .ics file is still built and written.
        If CheckBoxAskForAddToGoogle.Checked Then
            If MsgBox("Einträge in Google-Kalender einfügen für """ + ICAL_MPA_Name + """?", vbQuestion + vbYesNo) = vbNo Then WriteToGoogleCalendar = False
        End If


        ' The special settings array is read by slot: 0 is the file name, 1 to 3 are start, end
        ' and summary for "Früh", 4 to 6 for "Normal", 7 to 9 for "Spät", and 10 is the mail
        ' address.
        If newDictSpecialICAL.Exists(ICAL_MPA_Name) Then
            VariablenSpecial = newDictSpecialICAL.Item(ICAL_MPA_Name)
            ICAL_MPA_DateiNameSpecial = VariablenSpecial(0)
        End If

        If My.Computer.FileSystem.FileExists(ICAL_MPA_DateiName) Then My.Computer.FileSystem.DeleteFile(ICAL_MPA_DateiName)

        iCAL += "BEGIN:VCALENDAR" + vbCrLf
        iCAL += "VERSION:2.0" + vbCrLf
        iCAL += "PRODID:TALDELOR_ICAL_Create" + vbCrLf
        iCAL += "METHOD:PUBLISH" + vbCrLf

        RichTextBox1.Text += vbCrLf + "--------------------" + vbCrLf + "Schreibe " + ICAL_MPA_Name + "..." + vbCrLf + "--------------------" + vbCrLf

        ' Copying the header now gives both calendars the same VCALENDAR header before any events
        ' are added.
        iCALSpecial = iCAL

        ProgressBar1.Value = 0

        ' The last grid row is not read. With 12 rows, i runs from 0 to 10 and the bar shows 0,
        ' 10, ... 100.
        For i As Integer = 0 To DGVZuSchreibendeDienste.Rows.Count - 2
            ' The guard avoids a division by zero when Count - 2 is 0, where the loop still runs
            ' once for i = 0.
            If DGVZuSchreibendeDienste.Rows.Count - 2 > 0 Then
                ProgressBar1.Value = 100 * i / (DGVZuSchreibendeDienste.Rows.Count - 2)
            End If

            ' Concatenating with "" turns an empty cell into "", so that row fails the length test
            ' below and is skipped.
            MPAName = Trim(DGVZuSchreibendeDienste(DiensteName.Index, i).Value + "")

            ' Leaving here throws away everything built so far; neither file is written and
            ' nothing is mailed.
            If IsCancelPressed() = True Then
                Exit Sub
            End If

            If Len(MPAName) > 0 Then
                ' A row is taken when exporting everyone, when it names this person, or when it is
                ' addressed to AllMPA.
                If (ICAL_MPA_Name = "All") Or (MPAName = ICAL_MPA_Name) Or (MPAName = AllMPA) Then
                    IcalDatumTemp = DGVZuSchreibendeDienste(DiensteDatum.Index, i).Value
                    IcalDatumGoogle = CheckSetDateTime(IcalDatumTemp, "/")
                    DienstGruppe = DGVZuSchreibendeDienste(DiensteDienst.Index, i).Value

                    StartZeit = CheckSetDateTime(DGVZuSchreibendeDienste(DiensteStart.Index, i).Value, ":")
                    EndZeit = CheckSetDateTime(DGVZuSchreibendeDienste(DiensteEnde.Index, i).Value, ":")
                    IcalDatumEnde = CheckSetDateTime(DGVZuSchreibendeDienste(DiensteDatumEnde.Index, i).Value, "/")

                    Bemerkung = DGVZuSchreibendeDienste(DiensteBemerkung.Index, i).Value

                    RichTextBox1.Text += ICAL_MPA_Name + vbTab + IcalDatumGoogle + ":" + DienstGruppe + ":" + StartZeit + "..." + vbCrLf
                    RichTextBox1.SelectionStart = RichTextBox1.Text.Length
                    RichTextBox1.ScrollToCaret()

                    AddToDebugWindow(ICAL_MPA_Name + " " + IcalDatumGoogle + ":" + DienstGruppe + ":" + StartZeit + "...")

                    iCAL += "BEGIN:VEVENT" + vbCrLf
                    ' The UID joins the current time text with the row index.
                    iCAL += "UID:" + DateTime.Now.ToString + i.ToString + vbCrLf
                    iCAL += "CLASS:PRIVATE" + vbCrLf

                    iCAL += "SUMMARY:" + MPAName + " " + DienstGruppe + vbCrLf
                    iCAL += "DESCRIPTION:" + Bemerkung + vbCrLf

                    ' Google dates come from the raw cell text with "/" replaced by "-", not from
                    ' the formatted file dates.
                    Dim GooDatum = Replace(DGVZuSchreibendeDienste(DiensteDatum.Index, i).Value + "", "/", "-")
                    Dim GooDatumEnde = Replace(DGVZuSchreibendeDienste(DiensteDatumEnde.Index, i).Value + "", "/", "-")

                    Dim WholeDay As Object

                    ' A row with no end date gets a Google end date equal to its start date.
                    If Len(GooDatumEnde) = 0 Then GooDatumEnde = GooDatum

                    ' A start time that converts to 0 makes the shift a whole-day event, with
                    ' date-only DTSTART and DTEND taken from the date and end-date columns.
                    If CInt(StartZeit) = 0 Then
                        iCAL += "DTSTART;VALUE=Date:" + IcalDatumGoogle + vbCrLf
                        iCAL += "DTEND;VALUE=Date:" + IcalDatumEnde + vbCrLf

                        WholeDay = True
                    Else
                        iCAL += "DTSTART:" + IcalDatumGoogle + "T" + StartZeit + vbCrLf
                        ' Timed entries end on the start date in the file, or on the next day when
                        ' the end time is earlier, but Google still gets the end-date column.
                        iCAL += "DTEND:" + If(EndZeit < StartZeit, Format(DateAdd(DateInterval.Day, 1, CDate(IcalDatumTemp)), "yyyyMMdd"), IcalDatumGoogle) + "T" + EndZeit + vbCrLf

                        Dim StartTimeTemp = DGVZuSchreibendeDienste(DiensteStart.Index, i).Value
                        Dim endTimeTemp = DGVZuSchreibendeDienste(DiensteEnde.Index, i).Value

                        ' Google times come from a second CheckSetDateTime call with different
                        ' arguments from the file times above.
                        StartTimeTemp = CheckSetDateTime(StartTimeTemp, ":", True, 2)
                        endTimeTemp = CheckSetDateTime(endTimeTemp, ":", True, 2)

                        ' Like the file's DTEND, an end time earlier than the start time, for
                        ' example start 22 and end 06, moves the Google end date to the next day.
                        ' This happens only when the end-date column gave no later date.
                        If EndZeit < StartZeit And GooDatumEnde = GooDatum Then GooDatumEnde = Format(DateAdd(DateInterval.Day, 1, CDate(IcalDatumTemp)), "yyyy-MM-dd")
                        GooDatum += "T" + StartTimeTemp
                        GooDatumEnde += "T" + endTimeTemp

                        WholeDay = False
                    End If


                    ' Add Google Calendar Entry
                    If ToolStripStatusLabelGoogle.BackColor = Color.LightGreen And Not CheckBoxNoGoogleAdd.Checked And WriteToGoogleCalendar = True Then

                        ' Set for any row that is sent to Google, so code outside this method can
                        ' tell that entries were added.
                        FoundGoogleEntries = True

                        Dim GoogleDienst = " " + DienstGruppe

                        ' The remark is added to the Google title only when it differs from the
                        ' service group, so the same text is not shown twice.
                        If DienstGruppe <> Bemerkung Then
                            GoogleDienst += " " + Bemerkung
                        End If

                        ' In "All" mode every row goes to the shared calendar. Otherwise the entry
                        ' goes to the person's own calendar.
                        Select Case ICAL_MPA_Name
                            Case "All"
                                AddToGoogleCalendar(GoogleCalendarAll, GooDatum, GooDatumEnde, MPAName + GoogleDienst, Bemerkung, WholeDay)
                            Case Else

                                weghiermit = False

                                Select Case MPAName
                                    Case AllMPA
                                        ' Weekday with Sunday as the first day gives 1 for Sunday
                                        ' through 7 for Saturday. A shared row whose day is in the
                                        ' person's not-available list is left out of their
                                        ' calendar.
                                        If newDictNameNotAvailable.Exists(ICAL_MPA_Name) Then
                                            NameNichtVerfuegbar = newDictNameNotAvailable.Item(ICAL_MPA_Name)
                                            For NameNichtVerfuegbarId As Integer = 0 To UBound(NameNichtVerfuegbar)
                                                If Weekday(IcalDatumTemp, Microsoft.VisualBasic.FirstDayOfWeek.Sunday) = NameNichtVerfuegbar(NameNichtVerfuegbarId) Then
                                                    weghiermit = True
                                                End If
                                            Next
                                        End If
                                        ' With the checkbox ticked, a "Fortbildung" row is added
                                        ' even on a not-available day.
                                        If CheckBoxFortBildung.Checked And DienstGruppe = "Fortbildung" Then weghiermit = False
                                        ' Shared rows are titled "Person/AllMPA" followed by the
                                        ' group and remark.
                                        If Not weghiermit Then AddToGoogleCalendar(ICAL_MPA_Name, GooDatum, GooDatumEnde, ICAL_MPA_Name + "/" + AllMPA + GoogleDienst, Bemerkung, WholeDay)
                                    Case Else
                                        ' The filter above makes MPAName equal ICAL_MPA_Name here.
                                        AddToGoogleCalendar(MPAName, GooDatum, GooDatumEnde, MPAName + GoogleDienst, Bemerkung, WholeDay)
                                End Select

                        End Select

                    End If


                    ' A special event is written only for people with special settings and only
                    ' for service groups listed in newDictPreviewFixeDiensteColumn.
                    If newDictSpecialICAL.Exists(ICAL_MPA_Name) Then
                        If newDictPreviewFixeDiensteColumn.Exists(DienstGruppe) Then

                            WriteSpecial = True
                            iCALSpecial += "BEGIN:VEVENT" + vbCrLf
                            iCALSpecial += "UID:" + DateTime.Now.ToString + i.ToString + vbCrLf
                            iCALSpecial += "CLASS:PRIVATE" + vbCrLf
                            Select Case DienstGruppe
                                Case "Früh"
                                    IcalDatumZeitStart = "T" + CheckSetDateTime(VariablenSpecial(1), ":", False, 3)
                                    IcalDatumZeitEnde = "T" + CheckSetDateTime(VariablenSpecial(2), ":", False, 3)

                                    iCALSpecial += "SUMMARY:" + VariablenSpecial(3) + vbCrLf
                                    iCALSpecial += "DESCRIPTION:" + VariablenSpecial(3) + vbCrLf
                                Case "Normal"
                                    IcalDatumZeitStart = "T" + CheckSetDateTime(VariablenSpecial(4), ":", False, 3)
                                    IcalDatumZeitEnde = "T" + CheckSetDateTime(VariablenSpecial(5), ":", False, 3)

                                    iCALSpecial += "SUMMARY:" + VariablenSpecial(6) + vbCrLf
                                    iCALSpecial += "DESCRIPTION:" + VariablenSpecial(6) + vbCrLf
                                Case "Spät"
                                    IcalDatumZeitStart = "T" + CheckSetDateTime(VariablenSpecial(7), ":", False, 3)
                                    IcalDatumZeitEnde = "T" + CheckSetDateTime(VariablenSpecial(8), ":", False, 3)

                                    iCALSpecial += "SUMMARY:" + VariablenSpecial(9) + vbCrLf
                                    iCALSpecial += "DESCRIPTION:" + VariablenSpecial(9) + vbCrLf
                                ' "Spät 2" uses the same slots 7 to 9 as "Spät".
                                Case "Spät 2"
                                    IcalDatumZeitStart = "T" + CheckSetDateTime(VariablenSpecial(7), ":", False, 3)
                                    IcalDatumZeitEnde = "T" + CheckSetDateTime(VariablenSpecial(8), ":", False, 3)

                                    iCALSpecial += "SUMMARY:" + VariablenSpecial(9) + vbCrLf
                                    iCALSpecial += "DESCRIPTION:" + VariablenSpecial(9) + vbCrLf
                            End Select

                            ' A special event starts and ends on the shift's start date and uses
                            ' the times set in the person's settings.
                            iCALSpecial += "DTSTART:" + IcalDatumGoogle + IcalDatumZeitStart + vbCrLf
                            iCALSpecial += "DTEND:" + IcalDatumGoogle + IcalDatumZeitEnde + vbCrLf

                            iCALSpecial += "DTSTAMP:" + Format(Now.ToUniversalTime(), "yyyyMMdd") + "T" + Format(Now.ToUniversalTime(), "HHmmss") + "Z" + vbCrLf
                            iCALSpecial += "LAST-MODIFIED:" + Format(Now.ToUniversalTime(), "yyyyMMdd") + "T" + Format(Now.ToUniversalTime(), "HHmmss") + "Z" + vbCrLf

                            iCALSpecial += "END:VEVENT" + vbCrLf
                        End If
                    End If
                    ' DTSTAMP and LAST-MODIFIED are written in UTC, which the trailing "Z" marks.
                    iCAL += "DTSTAMP:" + Format(Now.ToUniversalTime(), "yyyyMMdd") + "T" + Format(Now.ToUniversalTime(), "HHmmss") + "Z" + vbCrLf
                    iCAL += "LAST-MODIFIED:" + Format(Now.ToUniversalTime(), "yyyyMMdd") + "T" + Format(Now.ToUniversalTime(), "HHmmss") + "Z" + vbCrLf

                    iCAL += "END:VEVENT" + vbCrLf
                End If

            End If

        Next

        ' Both calendars are closed, but the special one is written only if at least one special
        ' event was added.
        iCALSpecial += "END:VCALENDAR" + vbCrLf
        iCAL += "END:VCALENDAR" + vbCrLf

        ' This stays in effect to the end of the sub, so failures while mailing raise no error, and
        ' a failed write is reported below.
        On Error Resume Next
        My.Computer.FileSystem.WriteAllText(ICAL_MPA_DateiName, iCAL, False)
        ' A file that could not be written is reported and not mailed.
        If Err.Number <> 0 Then
            MsgBox("Konnte Datei nicht Schreiben." + vbNewLine + vbNewLine + Err.Description, vbExclamation)
            ' Mail to
        ElseIf newDictNameMailTo.Exists(ICAL_MPA_Name) Then
            ' Mail is sent only when the mapped address is not empty.
            If Len(newDictNameMailTo.Item(ICAL_MPA_Name)) > 0 Then
                CreateMailCorrespondingPartner(newDictNameMailTo.Item(ICAL_MPA_Name), ICAL_MPA_DateiName, ICAL_MPA_Name)
            End If
        End If

        ' Clearing the error here keeps a failure from the first write from being reported again
        ' for the special file.
        Err.Clear()

        If WriteSpecial Then
            My.Computer.FileSystem.WriteAllText(ICAL_MPA_DateiNameSpecial, iCALSpecial, False)

            If Err.Number <> 0 Then
                MsgBox("Konnte Datei nicht Schreiben." + vbNewLine + vbNewLine + Err.Description, vbExclamation)
            ElseIf VariablenSpecial(10) IsNot Nothing Then
                If Len(VariablenSpecial(10)) > 0 Then
                    CreateMailCorrespondingPartner(VariablenSpecial(10), ICAL_MPA_DateiNameSpecial, "nothing")
                End If
            End If
        End If

    End Sub

End Class
