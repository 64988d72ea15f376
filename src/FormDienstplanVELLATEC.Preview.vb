' Fills the preview grid with one row per day from the calendar selection through the end of the
' following month, colours absence cells and weekends, and can add a weekly report entry for all
' staff. The report entries go to the list of services to write, and each is then passed to
' CheckPreViewExist. Waiting switches the form between its busy view and its normal view and pumps
' messages so the change is painted before the caller continues. A double-click on a service cell
' reuses the add-service handler.
Imports Google.Apis
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data
Imports Google.Apis.Services


Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    Private Sub SetDGVPreView(ResetStartDateToNextMonth As Boolean, AddRapportToICS As Boolean) 'Max 90 Tage anzeigen !
        Dim PreviewBeginTag As Integer = MonthCalendar1.SelectionRange.Start.Day
        Dim PreviewMonat As Integer = MonthCalendar1.SelectionRange.Start.Month
        Dim PreviewJahr As Integer = MonthCalendar1.SelectionRange.Start.Year
        Dim PreviewDate As Object
        Dim Zaehler As Integer = 0
        Dim AusgabeString As String = ""
        Dim AuszugHeight As Integer = 2

        DGVPreView.Rows.Clear()
        ' From here on, any statement that raises an error is skipped silently and the next one
        ' runs, including inside the day loop.
        On Error Resume Next
        ' Moves the start to the 1st of next month; December becomes January of the following
        ' year, and the calendar is moved to match.
        If ResetStartDateToNextMonth Then
            PreviewBeginTag = 1
            PreviewMonat = System.DateTime.Now.Month + 1
            PreviewJahr = System.DateTime.Now.Year
            If PreviewMonat > 12 Then
                PreviewMonat = 1
                PreviewJahr += 1
            End If
            PreviewDate = PreviewJahr.ToString + "/" + NormalizeDayMonth(PreviewMonat.ToString) + "/" + NormalizeDayMonth(PreviewBeginTag.ToString)
            MonthCalendar1.SetDate(CDate(PreviewDate))

        End If
        ' Month ends set i back to 0 so that Next continues at day 1 of the next month. Zaehler
        ' counts month ends, and the loop exits at the second one. Example: a start of 15 April
        ' gives rows for 15 to 30 April, then 1 to 31 May, then the loop stops.
        For i As Integer = PreviewBeginTag To 90
            PreviewDate = PreviewJahr.ToString + "/" + NormalizeDayMonth(PreviewMonat.ToString) + "/" + NormalizeDayMonth(i.ToString)
            ' The weekday name follows the system's first day of the week and is cut to its first
            ' two letters.
            AusgabeString = WeekdayName(Weekday(PreviewDate, FirstDayOfWeek.System), False, FirstDayOfWeek.System)
            AusgabeString = Microsoft.VisualBasic.Left(AusgabeString, 2)
            DGVPreView.Rows.Add(AusgabeString, PreviewDate)

            '---------Eintragen der verwendeten Farben
            Dim c As Object
            Dim n As Object
            ' Each key maps to an array of weekday numbers counted from Sunday = 1. The cell in
            ' that key's preview column is painted with the colour named for "Abwesend".
            For Each c In newDictNameNotAvailable
                n = newDictNameNotAvailable(c)
                For j As Integer = 0 To UBound(n)

                    If Weekday(PreviewDate, FirstDayOfWeek.Sunday) = n(j) Then
                        DGVPreView(newDictNamenPreviewColumn(c), DGVPreView.Rows.Count - 1).Style.BackColor =
                            Drawing.Color.FromName(newDictDiensteColor("Abwesend"))
                    End If
                Next

            Next

            ' With Sunday as the first day, Weekday gives 1 for Sunday and 7 for Saturday, the
            ' same values as FirstDayOfWeek.Sunday and FirstDayOfWeek.Saturday.
            If Weekday(PreviewDate, FirstDayOfWeek.Sunday) = FirstDayOfWeek.Saturday Or Weekday(PreviewDate, FirstDayOfWeek.Sunday) = FirstDayOfWeek.Sunday Then
                DGVPreView.Rows(DGVPreView.Rows.Count - 1).DefaultCellStyle.BackColor = Drawing.Color.LightGray
            End If

            ' The weekly report: a row for all staff on each RapportDay, unless that date has one.
            If AddRapportToICS And Weekday(PreviewDate, FirstDayOfWeek.Sunday) = RapportDay Then
                Dim RapportExists As Boolean = False
                ' The loop leaves out the last grid row. The added row is likewise addressed as
                ' Count - 2, so the grid keeps one row after the data.
                For r As Integer = 0 To DGVZuSchreibendeDienste.Rows.Count - 2
                    If DGVZuSchreibendeDienste(DiensteDatum.Index, r).Value = PreviewDate And DGVZuSchreibendeDienste(DiensteDienst.Index, r).Value = "Rapport" Then RapportExists = True
                Next
                If Not RapportExists Then
                    ' The row takes the first two entries stored for "Rapport" and is coloured
                    ' like other report rows.
                    DGVZuSchreibendeDienste.Rows.Add(AllMPA, PreviewDate, "Rapport", newDictDiensteNamen("Rapport")(0), newDictDiensteNamen("Rapport")(1), "", "Rapport")
                    SetDGVRowColor("Rapport", DGVZuSchreibendeDienste, True, 0, DGVZuSchreibendeDienste.Rows.Count - 2)
                End If
                CheckPreViewExist(PreviewDate, "", "Rapport", AllMPA, "Rapport", False)
            End If

            If PreviewMonat = 2 Then
                If i = 28 And PreviewJahr Mod 4 <> 0 Then
                    i = 0
                    PreviewMonat += 1
                    Zaehler += 1
                    ' A thicker divider under the last day of a month separates the two months
                    ' visually.
                    DGVPreView.Rows(DGVPreView.Rows.Count - 1).DividerHeight = AuszugHeight
                    If Zaehler = 2 Then
                        Exit For
                    End If
                ElseIf i = 29 And PreviewJahr Mod 4 = 0 Then
                    i = 0
                    PreviewMonat += 1
                    Zaehler += 1
                    DGVPreView.Rows(DGVPreView.Rows.Count - 1).DividerHeight = AuszugHeight
                    If Zaehler = 2 Then
                        Exit For
                    End If
                End If
            End If
            If PreviewMonat = 4 Or PreviewMonat = 6 Or PreviewMonat = 9 Or PreviewMonat = 11 Then
                If i = 30 Then
                    i = 0
                    PreviewMonat += 1
                    Zaehler += 1
                    DGVPreView.Rows(DGVPreView.Rows.Count - 1).DividerHeight = AuszugHeight
                    If Zaehler = 2 Then
                        Exit For
                    End If
                End If
            End If
            If PreviewMonat = 1 Or PreviewMonat = 3 Or PreviewMonat = 5 Or PreviewMonat = 7 Or PreviewMonat = 8 Or PreviewMonat = 10 Or PreviewMonat = 12 Then
                If i = 31 Then
                    i = 0
                    PreviewMonat += 1
                    Zaehler += 1
                    DGVPreView.Rows(DGVPreView.Rows.Count - 1).DividerHeight = AuszugHeight
                    If Zaehler = 2 Then
                        Exit For
                    End If
                End If
            End If
            ' After December 31 the month becomes 13; it rolls over to January of the next year.
            If PreviewMonat > 12 Then
                PreviewMonat = 1
                PreviewJahr += 1
            End If

        Next

        ' Clears the selection so that no preview row starts out highlighted.
        DGVPreView.ClearSelection()

    End Sub

    Private Sub DGVMA_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVMPAName.CellContentClick

    End Sub

    Private Sub DGVMA_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVMPAName.CellClick

    End Sub

    Private Sub DGVDienst_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVDienst.CellContentClick

    End Sub

    ''' <summary>
    ''' Forwards the double-click, with its cell event arguments, to the add-service button handler.
    ''' </summary>
    Private Sub DGVDienst_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVDienst.CellContentDoubleClick
        ButtonAddDienst_Click(sender, e)
    End Sub

    ''' <summary>
    ''' True hides the preview, resets the progress bar to 0 and shows the hourglass, cancel button,
    ''' text box and progress bar; False reverses the visibility but leaves the progress value as it
    ''' is.
    ''' </summary>
    Private Sub Waiting(WaitFor As Boolean)
        If WaitFor = True Then
            Cursor.Current = Cursors.WaitCursor
            DGVPreView.Visible = False
            ProgressBar1.Value = 0
        Else
            Cursor.Current = Cursors.Default
            DGVPreView.Visible = True
        End If
        PictureBoxSandUhr.Visible = WaitFor
        ButtonCancel.Visible = WaitFor
        RichTextBox1.Visible = WaitFor
        ProgressBar1.Visible = WaitFor
        Application.DoEvents()
    End Sub

End Class
