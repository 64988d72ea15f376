' Links the preview grid DGVPreView with the entry list DGVZuSchreibendeDienste, the service list
' DGVDienst, the name list DGVMPAName and MonthCalendar1, so that a selection in one is mirrored
' in the others. Clicking a preview cell sets the calendar date or range and uses
' GetNameDienstFromPreView to work out the name, service and date behind the cell. That triple is
' then used to find and select the matching rows in the other grids. Deleting from the preview or
' the entry list goes through DeleteEntry. Clicking an entry highlights its preview cell, and
' pasting tab-separated lines adds entries, colours them and checks them against the preview
' through CheckPreViewExist.
Option Explicit On
Imports System.IO
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Services
Imports Google.Apis.Calendar.v3.Data

Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles both CellClick and CellContentClick, so a click on cell content runs it twice. It
    ''' reads the grid's CurrentCell rather than the event arguments.
    ''' </summary>
    Private Sub DGVPreView_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVPreView.CellClick, DGVPreView.CellContentClick
        Dim currentRowIndex As Integer = DGVPreView.CurrentCell.RowIndex
        Dim currentColumnIndex As Integer = DGVPreView.CurrentCell.ColumnIndex

        ' The sentinels start at the latest and earliest possible dates so that any real date
        ' replaces them. For example, selected rows dated day 5 and day 2 of a month give a range
        ' from day 2 to day 5.
        Dim StartDateRange As String = "9999/12/31"
        Dim EndeDateRange As String = "0001/01/01"
        Dim StartDate As String = "0001/01/01"

        Dim colName = DGVPreView.Columns(currentColumnIndex).HeaderText

        ' From here on, a runtime error moves on to the next statement instead of leaving the
        ' handler.
        On Error Resume Next

        ' SetDateInDGVPreview stays False while MonthCalendar1 is being changed and is set True
        ' again afterwards.
        SetDateInDGVPreview = False

        Dim Dienst
        Dim SelectedName
        Dim name

        If DGVPreView.SelectedCells.Count > 1 Then
            For i = 0 To DGVPreView.SelectedCells.Count - 1
                StartDate = DGVPreView(PreviewDatum.Index, DGVPreView.SelectedCells(i).RowIndex).Value
                ' A failing If would run its body, so a row without a date is passed over here.
                If Not IsDate(StartDate) Then Continue For
                If CDate(StartDateRange) > CDate(StartDate) Then
                    StartDateRange = StartDate
                End If

                If CDate(EndeDateRange) < CDate(StartDate) Then
                    EndeDateRange = StartDate
                End If
            Next
            MonthCalendar1.SetSelectionRange(StartDateRange, EndeDateRange)

        Else
            ' With at most one cell selected, the calendar shows only the current row's date.
            MonthCalendar1.SetDate(DGVPreView(PreviewDatum.Index, currentRowIndex).Value)
        End If

        SetDateInDGVPreview = True

        ' StartDateRange is passed ByRef and overwritten with the current row's date. The entry
        ' search below therefore compares against the clicked row's date, not the earliest date of
        ' a multi-selection.
        GetNameDienstFromPreView(currentRowIndex, currentColumnIndex, StartDateRange, Dienst, SelectedName)

        For i = 0 To DGVDienst.Rows.Count - 1
            If DGVDienst(DienstDienst.Index, i).Value = Dienst Then
                DGVDienst.CurrentCell = DGVDienst(DienstDienst.Index, i)
                Exit For
            End If
        Next

        ' Only the part before the first "/" is checked against the preview name dictionary, but
        ' the name grid is searched with the full SelectedName.
        name = Split(SelectedName, "/")
        If newDictNamenPreviewColumn.Exists(Trim(name(0))) Then
            For i = 0 To DGVMPAName.Rows.Count - 1
                If DGVMPAName(MAName.Index, i).Value = SelectedName Then
                    DGVMPAName.CurrentCell = DGVMPAName(MAName.Index, i)
                    Exit For
                End If
            Next
        End If

        ' Count - 2 leaves out the grid's new-entry row. A row matches only when name, date and
        ' service are all equal.
        For i = 0 To DGVZuSchreibendeDienste.Rows.Count - 2
            If DGVZuSchreibendeDienste(DiensteName.Index, i).Value = SelectedName And
                DGVZuSchreibendeDienste(DiensteDatum.Index, i).Value = StartDateRange And
                DGVZuSchreibendeDienste(DiensteDienst.Index, i).Value = Dienst Then

                DGVZuSchreibendeDienste.CurrentCell = DGVZuSchreibendeDienste(DiensteName.Index, i)
                Exit For
            End If
        Next

        ' DGVAlreadySetted is set True after a preview click has synchronised the other grids.
        DGVAlreadySetted = True

    End Sub

    Private Sub DGVPreViewDeleteKey(sender As Object, e As KeyEventArgs) Handles DGVPreView.KeyDown
        If e.KeyCode = Keys.Delete Then
            Call Waiting(True)

            Dim RowIndex
            Dim ColIndex
            Dim StartDate
            Dim Dienst
            Dim Name

            RichTextBox1.Text = "Lösche Dienst ..." & vbCrLf
            ToolStripStatusLabel1.Text = "Lösche  " & DGVPreView.SelectedCells.Count.ToString & " Einträge..."
            ToolStripStatusLabel1.BackColor = Color.Yellow

            ' Runs through the selected cells from last to first. For each cell it rebuilds the
            ' name, service and date and removes at most the first matching entry.
            For j = DGVPreView.SelectedCells.Count - 1 To 0 Step -1
                RowIndex = DGVPreView.SelectedCells(j).RowIndex
                ColIndex = DGVPreView.SelectedCells(j).ColumnIndex

                StartDate = ""
                Dienst = ""
                Name = ""

                GetNameDienstFromPreView(RowIndex, ColIndex, StartDate, Dienst, Name)
                For i = 0 To DGVZuSchreibendeDienste.Rows.Count - 2

                    If DGVZuSchreibendeDienste(DiensteName.Index, i).Value = Name And
                    DGVZuSchreibendeDienste(DiensteDatum.Index, i).Value = StartDate And
                    DGVZuSchreibendeDienste(DiensteDienst.Index, i).Value = Dienst Then

                        ToolStripStatusLabel1.Text = "Lösche  " + Name + "..."
                        ToolStripStatusLabel1.BackColor = Color.Yellow
                        RichTextBox1.Text = RichTextBox1.Text + "- " + Name + " " + Dienst + vbCrLf

                        ' The matching entry is made the current cell, and DoEvents lets the grid
                        ' repaint before DeleteEntry runs with that row current.
                        DGVZuSchreibendeDienste.CurrentCell = DGVZuSchreibendeDienste(DiensteName.Index, i)
                        Application.DoEvents()

                        Call DeleteEntry()
                        Exit For
                    End If
                Next
            Next
            ToolStripStatusLabel1.Text = "Einträge gelöscht."
            ToolStripStatusLabel1.BackColor = Color.LightGreen

            Call Waiting(False)
        End If
    End Sub

    ''' <summary>
    ''' Derives which person, service and date a preview cell stands for, returning them through the
    ''' three ByRef arguments. Name and service default to the current rows of DGVMPAName and
    ''' DGVDienst, and each column range below overrides them.
    ''' </summary>
    Private Sub GetNameDienstFromPreView(SelectedRow, SelectedCol, ByRef StartDate, ByRef Dienst, ByRef SelectedName)

        Dim name

        StartDate = DGVPreView(PreviewDatum.Index, SelectedRow).Value

        SelectedName = DGVMPAName(MAName.Index, DGVMPAName.CurrentCell.RowIndex).Value

        Dienst = DGVDienst(DienstDienst.Index, DGVDienst.CurrentCell.RowIndex).Value


        ' Columns after the date up to the late-shift column are service columns: the header is
        ' the service and the cell holds names. A cell "A / B" gives the name "A".
        If SelectedCol > PreviewDatum.Index And SelectedCol <= PreviewSpaet.Index Then

            SelectedName = DGVPreView.Item(SelectedCol, SelectedRow).Value + ""

            name = Split(SelectedName, "/")
            SelectedName = Trim(name(0))

            Dienst = DGVPreView.Columns.Item(SelectedCol).HeaderText
        End If

        ' In the late-shift column, a cell coloured with the "Spät 2" colour stands for that
        ' service instead of the header's.
        If SelectedCol = PreviewSpaet.Index Then

            If DGVPreView.Item(SelectedCol, SelectedRow).Style.BackColor = Color.FromName(newDictDiensteColor("Spät 2")) Then
                Dienst = "Spät 2"
            End If


        End If

        ' Columns past the late-shift column are person columns: the header is the name and the
        ' cell text is the service. An empty cell is identified by matching its back colour to a
        ' colour name in newDictDiensteColor, and the first match wins.
        If SelectedCol > PreviewSpaet.Index Then
            SelectedName = DGVPreView.Columns.Item(SelectedCol).HeaderText


            If DGVPreView.Item(SelectedCol, SelectedRow).Value <> "" Then
                Dienst = DGVPreView.Item(SelectedCol, SelectedRow).Value
            Else
                For Each Dienstname In newDictDiensteColor
                    If DGVPreView.Item(SelectedCol, SelectedRow).Style.BackColor = Color.FromName(newDictDiensteColor(Dienstname)) Then
                        Dienst = Dienstname
                        Exit For
                    End If
                Next

            End If

        End If

        ' A cell in the "Rapport" colour overrides every column rule and is attributed to AllMPA.
        If DGVPreView.Item(SelectedCol, SelectedRow).Style.BackColor = Color.FromName(newDictDiensteColor("Rapport")) Then

            Dienst = "Rapport"
            SelectedName = AllMPA

        End If

    End Sub

    ''' <summary>
    ''' Reverses the preview click. It selects the preview cell that belongs to the current entry
    ''' and scrolls to it, and only the first preview row with the entry's date is used.
    ''' </summary>
    Private Sub DGVZuSchreibendeDienste_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVZuSchreibendeDienste.CellContentClick

        Dim currentRowIndex As Integer = DGVZuSchreibendeDienste.CurrentCell.RowIndex

        Dim DienstDatum = DGVZuSchreibendeDienste(DiensteDatum.Index, currentRowIndex).Value + ""
        Dim DienstName = DGVZuSchreibendeDienste(DiensteName.Index, currentRowIndex).Value + ""
        Dim Dienst = DGVZuSchreibendeDienste(DiensteDienst.Index, currentRowIndex).Value + ""
        Dim DienstBemerkung = DGVZuSchreibendeDienste(DiensteBemerkung.Index, currentRowIndex).Value + ""

        DGVPreView.ClearSelection()

        For i = 0 To DGVPreView.Rows.Count - 1

            If DienstDatum = DGVPreView(PreviewDatum.Index, i).Value Then

                ' Special services and entries for AllMPA are shown on the day cell rather than in
                ' a service or person column.
                If newDictSpecialDienste.Exists(Dienst) Or DienstName = AllMPA Then
                    DGVPreView(PreviewTag.Index, i).Selected = True
                Else
                    ' Scans from the early-shift column onward and selects the first column whose
                    ' header equals the service or the name. Failing that, it selects a cell whose
                    ' text equals a non-empty remark.
                    For j = PreviewFrueh.Index To DGVPreView.Columns.Count - 1
                        If Dienst = DGVPreView.Columns.Item(j).HeaderText Then
                            DGVPreView(j, i).Selected = True
                            Exit For
                        ElseIf DienstName = DGVPreView.Columns.Item(j).HeaderText Then
                            DGVPreView(j, i).Selected = True
                            Exit For
                        ElseIf Len(DienstBemerkung) > 0 And DienstBemerkung = DGVPreView.Item(j, i).Value + "" Then
                            DGVPreView(j, i).Selected = True
                            Exit For
                        End If
                    Next
                End If

                DGVPreView.FirstDisplayedScrollingRowIndex = i
                Exit For
            End If
        Next


    End Sub


    Private Sub DGVZuSchreibendeDienste_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DGVZuSchreibendeDienste.UserDeletingRow


        ' Before the user removes a row, its date, end date, service, name and remark go to
        ' CheckPreViewExist with True as the last argument, where pasting passes False.
        CheckPreViewExist(e.Row.Cells(DiensteDatum.Index).Value + "", e.Row.Cells(DiensteDatumEnde.Index).Value + "", e.Row.Cells(DiensteDienst.Index).Value + "", e.Row.Cells(DiensteName.Index).Value + "", e.Row.Cells(DiensteBemerkung.Index).Value + "", True)

    End Sub

    Private Sub DGVZuSchreibendeDienste_KeyDown(sender As Object, e As KeyEventArgs) Handles DGVZuSchreibendeDienste.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Here DeleteEntry runs without Waiting and without clearing RichTextBox1, unlike the
            ' button handler below.
            Call DeleteEntry()
            Exit Sub
        End If

        ' Modifiers must equal Control exactly, so Ctrl+Shift+V does not paste.
        If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then

            Dim iRow As Integer
            Dim item
            Dim lines() As String
            Dim LineIndex As Integer
            Dim Datum
            Dim Dienst
            Dim DienstName
            Dim DienstEnde
            Dim Bemerkung

            iRow = DGVZuSchreibendeDienste.Rows.Count - 1
            ' Count - 1 is the new-entry row, so the pasted lines follow the entries already there.
            If iRow < 0 Then
                iRow = 0
            End If

            DGVZuSchreibendeDienste.CurrentCell = DGVZuSchreibendeDienste(DiensteName.Index, iRow)

            Cursor.Current = Cursors.WaitCursor
            ProgressBar1.Visible = True
            ProgressBar1.Value = 0

            ' Lines are split on LF alone, and each field has its CR stripped below, so CRLF and
            ' LF clipboard text both work.
            lines = Clipboard.GetText.Split(vbLf)

            For LineIndex = 0 To lines.Length - 1
                If lines.Length > 1 Then
                    ' The bar runs from 0 to 100 over the lines: five lines give 0, 25, 50, 75 and
                    ' 100. With a single line the divisor would be zero, so the bar is left
                    ' untouched.
                    ProgressBar1.Value = 100 * LineIndex / (lines.Length - 1)
                End If
                item = Split(lines(LineIndex), vbTab)

                ' A row is added only when the line has at least as many fields as there are
                ' columns; a shorter line is passed over. Fields beyond the last column are dropped.
                If UBound(item) >= DGVZuSchreibendeDienste.Columns.Count - 1 Then
                    ' Rows.Add places the new row before the new-entry row, at index iRow, which
                    ' the fields below are written into.
                    DGVZuSchreibendeDienste.Rows.Add("")
                Else
                    Continue For
                End If

                ' Fields are written by position, so the clipboard's column order must match the
                ' grid's column order.
                For x = 0 To UBound(item)

                    If x > DGVZuSchreibendeDienste.Columns.Count - 1 Then
                        Exit For
                    End If
                    DGVZuSchreibendeDienste(x, iRow).Value = Replace(item(x), vbCr, "")

                Next

                DienstName = DGVZuSchreibendeDienste(DiensteName.Index, iRow).Value + ""
                Datum = DGVZuSchreibendeDienste(DiensteDatum.Index, iRow).Value + ""
                Dienst = DGVZuSchreibendeDienste(DiensteDienst.Index, iRow).Value + ""
                DienstEnde = DGVZuSchreibendeDienste(DiensteDatumEnde.Index, iRow).Value + ""
                Bemerkung = DGVZuSchreibendeDienste(DiensteBemerkung.Index, iRow).Value + ""

                Call AddToDebugWindow("- Insert from Clipboard : " + DienstName + " " + Dienst + " " + Datum + " " + Bemerkung)

                ' Colouring and the preview check happen only when name, date and service are all
                ' filled in.
                If Not (DienstName = "" Or Datum = "" Or Dienst = "") Then

                    ' For a service with a space, such as "Spät 2", the colour for the first word
                    ' "Spät" is applied first and then the colour for the full service.
                    If Dienst.Contains(" ") Then
                        Dim ss() As String
                        ss = Split(Dienst, " ")
                        SetDGVRowColor(ss(0), DGVZuSchreibendeDienste, True, 0, iRow)
                    End If

                    SetDGVRowColor(Dienst, DGVZuSchreibendeDienste, True, 0, iRow)
                    CheckPreViewExist(Datum, DienstEnde, Dienst, DienstName, Bemerkung, False)
                End If

                ' The row index advances for every added row.
                iRow = iRow + 1

            Next LineIndex

            Cursor.Current = Cursors.Default
            ProgressBar1.Visible = False
            ProgressBar1.Value = 0
            ' After a paste the button for deleting the selected service is enabled.
            ButtonDelSelDienst.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Clears the log in RichTextBox1 and deletes through DeleteEntry, with Waiting(True) and
    ''' Waiting(False) around the call.
    ''' </summary>
    Private Sub ButtonDelSelDienst_Click_1(sender As Object, e As EventArgs) Handles ButtonDelSelDienst.Click

        Call Waiting(True)

        RichTextBox1.Text = ""
        Call DeleteEntry()

        Call Waiting(False)

    End Sub

End Class
