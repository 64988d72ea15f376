Option Explicit On
Option Infer On

Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

#Region "Ereignisse"

    Private Sub ButtonAddDienst_Click(sender As Object, e As EventArgs) Handles ButtonAddDienst.Click
        Dim ZeilenIndex As Integer = DGVDienst.CurrentCell.RowIndex
        Dim SpaltenIndex, Dienst, Start, Ende, MA, DatumString, Tag
        Dim Bemerkung As String = ""
        Dim EndDatumString As String = ""
        Dim ErsatzDienst As String = "Yes"

        ' The first calendar day as year/month/day text. Rows are matched by comparing this text,
        ' so it must use the same form as the PreviewDatum and DiensteDatum cells.
        DatumString = MonthCalendar1.SelectionRange.Start.Year.ToString + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.Start.Month.ToString) + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.Start.Day.ToString)

        ExportToExcel = False
        ButtonDelSelDienst.Enabled = True
        ChangeDiensteTable = True 'Eigentlich nicht mehr nötig

        Dienst = DGVDienst(DienstDienst.Index, ZeilenIndex).Value
        Start = DGVDienst(DienstStart.Index, ZeilenIndex).Value
        Ende = DGVDienst(DienstEnde.Index, ZeilenIndex).Value
        MA = DGVMPAName(MAName.Index, DGVMPAName.CurrentCell.RowIndex).Value

        'Check for Special Dienste, which assign all MAs to the selected Cells
        If newDictSpecialDienste.Exists(Dienst) Then
            ' For "Büro", MA stays the name picked in DGVMPAName, so the entry goes to that one
            ' person and is marked in that person's preview column.
            If Dienst <> "Büro" Then 'So wenn Büro => ohne einzulesen ersuchen zuerst zu löschen => darum brauchen wir hier keine Abfrage

                'Wenn es der Büroersatz ist dann werden zuerst alle bereits vorhandenen Einträge aus der Tabelle gelöscht, da sonst ein Verletzung der "Key" Integrität kommt, wenn wir speichern (Im Grunde deshalb weil ja nicht nur geänderte sondern ALLE = also ...zuSchreibenden Dienste hier gespeichert werden (auch bereits gespeicherte Dienste werden in die Speicherliste hinzugelegt)
                'Wir löschen daher einfach alle zuschreibenden Dienste mit Mitarbeiter = AllMPA.
                MA = AllMPA
                For i = 0 To DGVZuSchreibendeDienste.Rows.Count - 2
                    If DGVZuSchreibendeDienste(DiensteName.Index, i).Value = AllMPA And DGVZuSchreibendeDienste(DiensteDatum.Index, i).Value = DatumString Then
                        DGVZuSchreibendeDienste.CurrentCell = DGVZuSchreibendeDienste(DiensteName.Index, i)
                        DeleteEntry()
                    End If
                Next
            End If
            'Liste alle/n selektierten zellen nochmals durch und füge die Dienste hinzu
            For j = DGVPreView.SelectedCells.Count - 1 To 0 Step -1
                DatumString = DGVPreView(PreviewDatum.Index, DGVPreView.SelectedCells(j).RowIndex).Value
                Dim Exists As Boolean = False
                For i = 0 To DGVZuSchreibendeDienste.Rows.Count - 2
                    'nun wird überprüft ob dieser special Dienst an diesem Datum schon eingetragen ist
                    If DGVZuSchreibendeDienste(DiensteDienst.Index, i).Value = Dienst And DGVZuSchreibendeDienste(DiensteDatum.Index, i).Value = DatumString Then
                        Exists = True
                        AddToDebugWindow("Dienst exestiert schon: " + Dienst + " " + DatumString)
                        Exit For
                    End If
                Next
                If Not Exists Then
                    'Wenn dieser Spezielle Dienst einmal vorhanden ist, gibt es keinen anderen mehr und wir können hier alle selektierten verfügbaren Zeilen als neue Dienste in das Grid einfügen
                    DGVZuSchreibendeDienste.Rows.Add(New Object() {MA, DatumString, Dienst, Start, Ende, EndDatumString, Dienst})
                    ' The new row is taken to be the one at Rows.Count - 2, which matches the
                    ' scans above that leave out the last grid row.
                    SetDGVRowColor(Dienst, DGVZuSchreibendeDienste, True, 0, DGVZuSchreibendeDienste.Rows.Count - 2)
                End If

                'und am Vorschau "Markieren"
                For i = 0 To DGVPreView.Rows.Count - 1
                    If DGVPreView(PreviewDatum.Index, i).Value = DatumString Then
                        If Dienst = "Büro" Then
                            ' Only an uncoloured cell gets the "Büro" colour, so an existing
                            ' colour such as an absence stays visible. The text is replaced either
                            ' way.
                            If DGVPreView.Item(newDictNamenPreviewColumn.Item(MA), i).Style.BackColor = Color.Empty Then
                                DGVPreView.Item(newDictNamenPreviewColumn.Item(MA), i).Style.BackColor = Color.FromName(newDictDiensteColor.Item(Dienst))
                            End If
                            DGVPreView.Item(newDictNamenPreviewColumn.Item(MA), i).Value = Dienst
                        Else
                            ' Other special shifts apply to all staff, so they colour the day and
                            ' date cells rather than a person column.
                            DGVPreView(PreviewDatum.Index, i).Style.BackColor = Color.FromName(newDictDiensteColor.Item(Dienst))
                            DGVPreView(PreviewTag.Index, i).Style.BackColor = Color.FromName(newDictDiensteColor.Item(Dienst))
                        End If
                        ' Only the first preview row with this date is marked.
                        Exit For
                    End If
                Next
            Next
            ' Special shifts never reach the time-based handling below.
            Exit Sub
        End If

        ' A start of "00:00" means a whole-day entry that runs up to the last day of the calendar
        ' selection.
        If Start = "00:00" Then
            EndDatumString = MonthCalendar1.SelectionRange.End.Year.ToString + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.End.Month.ToString) + "/" + NormalizeDayMonth(MonthCalendar1.SelectionRange.End.Day.ToString)

            'We may be in "special dienste" Mode => if so we loop Through the selected cells and Add the Dienst
            Dim dictErsatzSpalten = CreateObject("Scripting.Dictionary")

            ' With no preview cell selected, no whole-day entry is added.
            If DGVPreView.SelectedCells.Count > 0 Then
                For j = DGVPreView.SelectedCells.Count - 1 To 0 Step -1 ' von unten nach oben durchgehen

                    ' Columns after PreviewSpaet are per-person columns whose header is the name.
                    ' For other columns, MA keeps its previous value.
                    If DGVPreView.SelectedCells(j).ColumnIndex > PreviewSpaet.Index Then
                        MA = DGVPreView.Columns(DGVPreView.SelectedCells(j).ColumnIndex).HeaderText
                    End If

                    ' One entry covers the whole range, so each person is booked once however many
                    ' of their days are selected.
                    If dictErsatzSpalten.Exists(MA) = False Then
                        AddDienst(MA, DatumString, Dienst, Start, Ende, EndDatumString, Bemerkung, ErsatzDienst)
                        ' A Cancel in ErsatzDienst after the call stops the remaining people.
                        If ErsatzDienst = "Cancel" Then
                            Waiting(False)
                            Exit Sub
                        End If
                        dictErsatzSpalten.Add(MA, MA)
                    End If
                Next
                Exit Sub
            End If

        Else

            Waiting(True)
            RichTextBox1.Text = "Addiere Dienst..." & vbNewLine

            'We may be in "special dienste" Mode => if so we loop Through the selected cells and Add the Dienst

            If DGVPreView.SelectedCells.Count > 0 Then
                ToolStripStatusLabel1.Text = "Füge " & DGVPreView.SelectedCells.Count.ToString & " Dienste ein..."
                ToolStripStatusLabel1.BackColor = Color.Yellow
                For j = DGVPreView.SelectedCells.Count - 1 To 0 Step -1 ' von unten nach oben durchgehen

                    ZeilenIndex = DGVPreView.SelectedCells(j).RowIndex
                    SpaltenIndex = DGVPreView.SelectedCells(j).ColumnIndex

                    Tag = DGVPreView(PreviewTag.Index, DGVPreView.SelectedCells(j).RowIndex).Value
                    DatumString = DGVPreView(PreviewDatum.Index, DGVPreView.SelectedCells(j).RowIndex).Value

                    ' The column decides the shift only when several cells are selected. A single
                    ' cell uses the row chosen in DGVDienst.
                    If DGVPreView.SelectedCells.Count > 1 Then
                        Select Case SpaltenIndex
                            Case PreviewFrueh.Index
                                Dienst = DGVPreView.Columns(PreviewFrueh.Index).HeaderText
                            Case PreviewNormal.Index
                                Dienst = DGVPreView.Columns(PreviewNormal.Index).HeaderText
                            Case PreviewSpaet.Index
                                Dienst = DGVPreView.Columns(PreviewSpaet.Index).HeaderText
                            Case Else
                                Dienst = DGVDienst(DienstDienst.Index, DGVDienst.CurrentCell.RowIndex).Value
                        End Select

                    End If

                    'Spät 2 prüfen
                    If Dienst = "Spät" And Tag = "Mo" Then Dienst = "Spät 2"
                    ' Together with the line above, "Spät" becomes "Spät 2" on "Mo" and goes back
                    ' to "Spät" on any other day, so either choice fits the day.
                    If Dienst = "Spät 2" And Tag <> "Mo" Then Dienst = "Spät"
                    ' The times follow the duty that the column or the weekday chose.
                    Start = newDictDiensteNamen(Dienst)(0) : Ende = newDictDiensteNamen(Dienst)(1)

                    If DGVPreView.SelectedCells(j).ColumnIndex > PreviewSpaet.Index Then
                        MA = DGVPreView.Columns(DGVPreView.SelectedCells(j).ColumnIndex).HeaderText
                    End If

                    ' Reset for each cell, so a No for one day does not skip the next.
                    ErsatzDienst = "Yes"

                    If newDictNamenPreviewColumn.Exists(MA) Then
                        ' Absence is recognised only by the cell having the "Abwesend" colour.
                        ' "Ferien" and "Kompensation" are booked without asking.
                        If DGVPreView.Item(newDictNamenPreviewColumn.Item(MA), ZeilenIndex).Style.BackColor = Color.FromName(newDictDiensteColor.Item("Abwesend")) AndAlso (Dienst <> "Ferien" And Dienst <> "Kompensation") Then
                            DialogResult = MsgBox(MA + " hat frei: " + DatumString + vbNewLine + vbNewLine + "Trotzdem Dienst """ + Dienst + """ einfügen?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.Critical)
                            If DialogResult = DialogResult.Yes Then
                                ErsatzDienst = "Yes"
                            ElseIf DialogResult = DialogResult.No Then
                                ErsatzDienst = "No"
                            ElseIf DialogResult = DialogResult.Cancel Then
                                ErsatzDienst = "Cancel"
                            End If
                        End If
                    End If

                    If ErsatzDienst = "Yes" Then
                        ToolStripStatusLabel1.Text = "Füge " + MA + " ein..."
                        ToolStripStatusLabel1.BackColor = Color.Yellow

                        ' Rows whose day text contains "S" are never booked here.
                        If DGVPreView(PreviewTag.Index, ZeilenIndex).Value.Contains("S") = False Then
                            AddDienst(MA, DatumString, Dienst, Start, Ende, EndDatumString, Bemerkung, ErsatzDienst)
                        End If
                    End If
                    ' Cancel stops the remaining cells, and entries already added stay.
                    If ErsatzDienst = "Cancel" Then
                        Waiting(False)
                        Exit Sub
                    End If
                Next
            Else
                ' With no preview selection, one entry is added for the DGVMPAName person on the
                ' first calendar day.
                AddDienst(MA, DatumString, Dienst, Start, Ende, EndDatumString, Bemerkung, ErsatzDienst)
            End If
            ToolStripStatusLabel1.Text = "Dienst(e) Eingefügt."
            ToolStripStatusLabel1.BackColor = Color.LightGreen
            Waiting(False)
        End If
    End Sub
#End Region

End Class
