' Handles the pending-duties grid (DGVZuSchreibendeDienste) and the day-by-day preview grid
' (DGVPreView): deleting entries, loading and saving them as '#'-separated files, and redrawing
' the preview. Loading runs ButtonDelAllDienste_Click to clear both grids, then
' ReadDiensteFileHeader, ReadDiensteFile, SetDGVPreView and finally ReReadDGVPreView, which paints
' the preview from the pending rows. The pending grid's last row never holds an entry, so row
' checks use Count > 1 and loops stop at Count - 2. Calendar selection changes highlight the
' matching date range in the preview.
Imports System.Globalization.CultureInfo
Imports System.ComponentModel

Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on the row of the current cell, so a cell must be selected. A "Teamsitzung" row only
    ''' resets the back colour of the date and day cells of the first preview row with the same
    ''' date. Any other duty is passed to CheckPreViewExist with True as the last argument, while
    ''' ReReadDGVPreView passes False. On Error Resume Next means a failing step is skipped
    ''' silently.
    ''' </summary>
    Private Sub DeleteEntry()
        'Löscht den Eintrag vom DGVZuSchreibendeDienste und vom DGVPreview
        'sofern Name und einerseits und Dinet andererseits übereinstimmen

        On Error Resume Next

        ' One row is always present, so more than one row means at least one real entry.
        If DGVZuSchreibendeDienste.Rows.Count > 1 Then
            Dim RowNumber As Integer = DGVZuSchreibendeDienste.CurrentCell.RowIndex


            ' prüfen, ob relevante zeilen vorhanden sind

            If DGVZuSchreibendeDienste.Item(DiensteDienst.Index, RowNumber).Value = "Teamsitzung" Then
                'Gewünschten DGVPreView Eintrag löschen
                For R As Integer = 0 To DGVPreView.Rows.Count - 1
                    ' Only the first preview row whose date equals the entry's start date is
                    ' reset.
                    If DGVPreView.Item(PreviewDatum.Index, R).Value = DGVZuSchreibendeDienste.Item(DiensteDatum.Index, RowNumber).Value Then
                        DGVPreView.Item(PreviewDatum.Index, R).Style.BackColor = Color.Empty
                        DGVPreView.Item(PreviewTag.Index, R).Style.BackColor = Color.Empty
                        Exit For
                    End If
                Next

            Else
                'Gewünschten DGVPreView Eintrag löschen (aber nur ab Column PreviewSpaet)
                CheckPreViewExist(DGVZuSchreibendeDienste.Item(DiensteDatum.Index, RowNumber).Value + "", DGVZuSchreibendeDienste.Item(DiensteDatumEnde.Index, RowNumber).Value + "", DGVZuSchreibendeDienste.Item(DiensteDienst.Index, RowNumber).Value + "", DGVZuSchreibendeDienste.Item(DiensteName.Index, RowNumber).Value + "", DGVZuSchreibendeDienste.Item(DiensteBemerkung.Index, RowNumber).Value + "", True)
            End If
            ' Logs and removes the row only after the preview has been updated, because that
            ' update reads this row's values.
            RichTextBox1.Text += "Lösche " + DGVZuSchreibendeDienste.Item(DiensteName.Index, RowNumber).Value + " " + DGVZuSchreibendeDienste.Item(DiensteDienst.Index, RowNumber).Value + vbNewLine
            DGVZuSchreibendeDienste.Rows.Remove(DGVZuSchreibendeDienste.Rows(RowNumber))

            ' Once only the last row is left, there is nothing to delete.
            If DGVZuSchreibendeDienste.Rows.Count <= 1 Then
                ButtonDelSelDienst.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' When ButtonReadDienste_Click calls this with its own sender, the sender's name skips the
    ''' confirmation prompt. Otherwise Cancel aborts and any other answer clears everything.
    ''' </summary>
    Private Sub ButtonDelAllDienste_Click(sender As Object, e As EventArgs) Handles ButtonDelAllDienste.Click
        'Löscht alle Zeilen von ZuSchreibendeDienste und den aktuelle Bereich von DGVPreview
        If sender.Name = "ButtonReadDienste" OrElse MsgBox("Wirklich alle Dienste löschen ?", vbQuestion + vbOKCancel) <> vbCancel Then


            ' Waiting(True) here is ended by Waiting(False) at the end of this block.
            Waiting(True)

            RichTextBox1.Text = "Lösche Dienste ..."
            ' Lets the status text repaint before the long loop runs.
            Application.DoEvents()

            ChangeDiensteTable = False
            ' Alle Zeilen von DGVZuSchreibendeDienste löschen

            DGVZuSchreibendeDienste.Rows.Clear()
            ButtonDelSelDienst.Enabled = False

            For Zeile As Integer = 0 To DGVPreView.Rows.Count - 1
                ' For example, with 31 rows row 15 gives 100 * 15 / 30 = 50, and the last row
                ' gives 100. A single row would divide by zero.
                If DGVPreView.Rows.Count > 1 Then ProgressBar1.Value = 100 * Zeile / (DGVPreView.Rows.Count - 1)
                ' Text is cleared only in columns after PreviewDatum, so the dates stay. Back
                ' colours are reset in every column, the date column included.
                For Spalte As Integer = 0 To DGVPreView.ColumnCount - 1
                    If Spalte > PreviewDatum.Index Then 'Löscht alles ab Spalte SpaltePreviewPoint Spalte von DGVPreView, also nur die Spalte die einen NAMEN enthält
                        DGVPreView.Item(Spalte, Zeile).Value = ""
                    End If

                    'Löscht die Hintergrundfarbe
                    If Not (DGVPreView.Item(Spalte, Zeile).Style.BackColor = Color.FromName(newDictDiensteColor("Abwesend")) Or DGVPreView.Item(Spalte, Zeile).Style.BackColor = Color.LightGray Or DGVPreView.Item(Spalte, Zeile).Style.BackColor = Color.NavajoWhite) Then
                        ' Absent colour, LightGray and NavajoWhite survive the clear; every other
                        ' back colour is reset.
                        DGVPreView.Item(Spalte, Zeile).Style.BackColor = Color.Empty
                    End If
                Next
            Next
            Waiting(False)
        End If
    End Sub

    ''' <summary>
    ''' Opens GoogleCalMIDEZOLink in Internet Explorer.
    ''' </summary>
    Private Sub ButtonOpenGoogle_Click(sender As Object, e As EventArgs) Handles ButtonOpenGoogle.Click
        'Öffnet den Google Kalendar in einem Browser
        Process.Start("IExplore.exe", GoogleCalMIDEZOLink)
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when entries exist, since loading replaces them all.
    ''' </summary>
    Private Sub ButtonReadDienste_Click(sender As Object, e As EventArgs) Handles ButtonReadDienste.Click

        If Not DGVZuSchreibendeDienste.Rows.Count > 1 OrElse MsgBox("Du hast Möglicherweise Daten geändert." + vbNewLine + "Alle alten Dienste werden gelöscht." + vbNewLine + vbNewLine + "Möchtest Du wirklich fortfahren?", vbOKCancel + vbCritical) <> vbCancel Then

            '___________________________________file dialog
            Dim OpenFileDialog01 = New OpenFileDialog()
            ' Starts in the folder of IniFile and lists only files named SavedDienste*.ini.
            OpenFileDialog01.InitialDirectory = IO.Path.GetDirectoryName(IniFile)
            OpenFileDialog01.Filter = "Saved Dienste Files|SavedDienste*.ini"
            OpenFileDialog01.Title = "Select Saved Dienste File"


            If OpenFileDialog01.ShowDialog() <> DialogResult.OK Then
                Exit Sub ' Benutzer hat abgebrochen.
            End If
            Dim Diensteplan_txt = OpenFileDialog01.FileName
            '_______________________________________________

            ButtonDelAllDienste_Click(sender, e)

            ' The header is read first, then the entries.
            ReadDiensteFileHeader(Diensteplan_txt) 'to read MPA

            ReadDiensteFile(Diensteplan_txt)


            ' The rapport checkbox decides the second argument of SetDGVPreView.
            If CheckBoxAddRapport.Checked Then
                SetDGVPreView(False, True)
            Else
                SetDGVPreView(False, False)
            End If

            ' Paints the freshly rebuilt preview from the loaded entries.
            ReReadDGVPreView()

            If DGVZuSchreibendeDienste.Rows.Count > 1 Then ButtonDelSelDienst.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Always saves to IniFile. The confirmation appears after SaveDiensteFile returns, and write
    ''' errors are reported inside that method.
    ''' </summary>
    Private Sub ButtonSaveDienste_Click(sender As Object, e As EventArgs) Handles ButtonSaveDienste.Click
        SaveDiensteFile(IniFile)
        MsgBox("Dienste gespeichert :" + vbCrLf + vbCrLf + IniFile, vbInformation)
    End Sub

    ''' <summary>
    ''' Writes a header line made of the first preview date followed by "#". Then comes one line per
    ''' pending row, including the last row, with every cell followed by "#". For example, cells A,
    ''' B and C give "A#B#C#".
    ''' </summary>
    Private Sub SaveDiensteFile(SaveToFile As String)
        'Saved den DGVZuSchreibendeDienste in ein .ini file auf disk
        'DGVZuSchreibendeDienste muss einen Header mit Datum haben.

        On Error Resume Next

        Dim SavedList As Object = DGVPreView.Item(PreviewDatum.Index, 0).Value + "#" + vbCrLf 'Kopfzeile

        'Grössere listen in File schreiben

        For Zeile As Integer = 0 To DGVZuSchreibendeDienste.RowCount - 1
            For Spalte As Integer = 0 To DGVZuSchreibendeDienste.ColumnCount - 1
                SavedList += DGVZuSchreibendeDienste.Item(Spalte, Zeile).Value + "#"
            Next
            SavedList += vbNewLine
        Next

        ' Errors raised while building the text are discarded here, so the check below reacts only
        ' to the file write.
        Err.Clear()

        AddToDebugWindow("Schreibe SavedDienste File : """ + SaveToFile + """")

        ' False overwrites the file instead of appending.
        My.Computer.FileSystem.WriteAllText(SaveToFile, SavedList, False)

        If Err.Number Then
            MsgBox("Konnte gespeicherte Dineste nicht Schreiben." + vbNewLine + vbNewLine + """" + SaveToFile + """" + vbNewLine + vbNewLine + Err.Description, vbExclamation)
        End If

    End Sub

    ''' <summary>
    ''' The prompt shows the file's last write time, and a confirmed delete sends the file to the
    ''' recycle bin.
    ''' </summary>
    Private Sub ButtonDelTempFile_Click(sender As Object, e As EventArgs) Handles ButtonDelTempFile.Click


        If My.Computer.FileSystem.FileExists(IniFile) Then
            Dim fi As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(IniFile)
            If MsgBox("Temporäres Dienste/MPA-File vom " + fi.LastWriteTime.ToString + " Löschen ?" + vbNewLine + vbNewLine +
                      "Das bedeutet, dass Du beim letzten Verlassen des Programms" + vbNewLine +
                      "die Dienste und Daten nicht in den Google Kalender geschrieben hast." + vbNewLine + vbNewLine, MsgBoxStyle.YesNo Or vbQuestion, "VELLATEC Lösche temporäres Dienste/MPA-File") = vbYes Then
                My.Computer.FileSystem.DeleteFile(IniFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
            End If
        End If
    End Sub


    Private Sub MonthCalendar1_DateChanged(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        ChangeMonthCalnderEntry()

    End Sub

    ''' <summary>
    ''' The selection bounds are turned into year/month/day strings built with NormalizeDayMonth.
    ''' They are compared by equality with the PreviewDatum cells, so both must use the same text
    ''' form.
    ''' </summary>
    Private Sub ChangeMonthCalnderEntry() ' Called by MonthCalendar1_DateChanged
        'Sobald der MonthCalendar geändert wird
        On Error Resume Next
        Dim Datum1, Datum2 As Object
        Dim StartPos As Boolean = False

        Datum1 = MonthCalendar1.SelectionRange.Start.Year.ToString + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.Start.Month.ToString) + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.Start.Day.ToString)
        Datum2 = MonthCalendar1.SelectionRange.End.Year.ToString + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.End.Month.ToString) + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.End.Day.ToString)

        ' Shows the range label when start and end differ, and the single-date label otherwise.
        If Datum1 <> Datum2 Then
            LabelBereichSelect.Visible = True
            LabelDateSelect.Visible = False
        Else
            LabelBereichSelect.Visible = False
            LabelDateSelect.Visible = True
        End If

        If DGVPreView.Rows.Count > 0 Then
            ' Rows are highlighted only while SetDateInDGVPreview is set.
            If SetDateInDGVPreview Then
                DGVPreView.ClearSelection()
                For Row As Integer = 0 To DGVPreView.Rows.Count - 1
                    ' Selection starts at the row equal to the start date and stops after the row
                    ' equal to the end date. For example, with rows for days 1 to 5 and a range
                    ' from day 2 to day 4, rows 1 to 3 are selected. If the start date is missing,
                    ' nothing is selected; if the end date is missing, selection runs to the last
                    ' row.
                    If Datum1 = DGVPreView.Item(PreviewDatum.Index, Row).Value Then StartPos = True
                    If StartPos = True Then DGVPreView.Item(PreviewTag.Index, Row).Selected = True
                    If Datum2 = DGVPreView.Item(PreviewDatum.Index, Row).Value Then Exit For
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' Works in two passes. First, weekly unavailability from newDictNameNotAvailable is painted as
    ''' absent. Then every pending entry with a name goes through CheckPreViewExist. The grid is
    ''' hidden during the update and sorted by date afterwards.
    ''' </summary>
    Private Sub ReReadDGVPreView()
        'Neues lesen von DGVZuSchreibendeDienste ins DGVPreView
        'Es können bis zu einem ganzen Monat gefüllt werden.

        'In DGVZuSchreibendeDienste muss EIN Kopf enthalten sein, in dem das Datum steht

        Dim Actu_Name, Datum, Dienst, Datum_End, Bemerkung As Object
        '_________________________________________________________________________


        '_________________________________________________________________________

        Cursor.Current = Cursors.WaitCursor

        DGVPreView.Visible = False
        PictureBoxSandUhr.Visible = True
        RichTextBox1.Visible = True


        RichTextBox1.Text = "Setze Abwesend..."
        Application.DoEvents()
        'Erstelle neue Dienste

        ' zuerst nur abwesend setzen

        For Row As Integer = 0 To DGVPreView.Rows.Count - 1
            ' Columns after PreviewSpaet are person columns whose header text is the person's
            ' name.
            For Spalte As Integer = PreviewSpaet.Index + 1 To DGVPreView.Columns.Count - 1


                Actu_Name = DGVPreView.Columns(Spalte).HeaderText
                Datum = DGVPreView.Item(PreviewDatum.Index, Row).Value

                'Letzte Neurung!!!
                If newDictNameNotAvailable.Exists(Actu_Name) Then
                    Dim NichtVerfuegbar As Object = newDictNameNotAvailable(Actu_Name)
                    ' The array holds weekday numbers with Sunday as 1. For example, {1, 7} paints
                    ' that person absent on every Sunday and Saturday.
                    For N As Integer = 0 To UBound(NichtVerfuegbar)

                        If Weekday(CDate(Datum), vbSunday) = NichtVerfuegbar(N) Then
                            DGVPreView.Item(Spalte, Row).Style.BackColor = Color.FromName(newDictDiensteColor("Abwesend"))
                            Exit For
                        End If
                    Next
                End If
            Next
        Next

        'Jetzt der Rest
        RichTextBox1.Text += "Setze Farbe aufgrund der Termine..." + vbNewLine
        ' Stops before the last row, which holds no entry.
        For Zeile As Integer = 0 To DGVZuSchreibendeDienste.Rows.Count - 2
            Actu_Name = DGVZuSchreibendeDienste.Item(DiensteName.Index, Zeile).Value + ""
            Datum = DGVZuSchreibendeDienste.Item(DiensteDatum.Index, Zeile).Value + ""
            Dienst = DGVZuSchreibendeDienste.Item(DiensteDienst.Index, Zeile).Value + ""
            Datum_End = DGVZuSchreibendeDienste.Item(DiensteDatumEnde.Index, Zeile).Value + ""
            Bemerkung = DGVZuSchreibendeDienste.Item(DiensteBemerkung.Index, Zeile).Value + ""
            ' Rows without a name are skipped.
            If Len(Actu_Name) Then
                CheckPreViewExist(Datum, Datum_End, Dienst, Actu_Name, Bemerkung, False)
                RichTextBox1.Text += Actu_Name + " " + Dienst + "..." + vbNewLine
            End If
        Next

        LabelDienstVorschau.ForeColor = SystemColors.HotTrack
        ' Sorts the preview rows by the date column, ascending.
        DGVPreView.Sort(DGVPreView.Columns(PreviewDatum.Index), ListSortDirection.Ascending)
        ' Waiting(False) ends the busy display set up at the start.
        Waiting(False)
    End Sub

    Private Sub ButtonReread_Click(sender As Object, e As EventArgs) Handles ButtonReread.Click
        ' Startdate is used only for the prompt text.
        Dim Startdate = MonthCalendar1.SelectionRange.Start.Year.ToString + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.Start.Month.ToString) + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.Start.Day.ToString)
        If MsgBox("Liste neu mit Daten füllen?" + vbNewLine + "(Dienste zum Addieren in Kalender)" + vbNewLine + "Startdatum : " + Startdate, vbOKCancel + vbQuestion) <> vbCancel Then

            If CheckBoxAddRapport.Checked Then
                SetDGVPreView(False, True)
            Else
                SetDGVPreView(False, False)
            End If

            ReReadDGVPreView()
            ' The calendar is read after the preview has been rebuilt from the pending entries.
            ReadGoogleCalendar(False)
        End If

    End Sub

    Private Sub ButtonExportToExcel_Click(sender As Object, e As EventArgs) Handles ButtonExportToExcel.Click
        ExportToExcelFile()
    End Sub


End Class
