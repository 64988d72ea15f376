' Records employees' shift entries in a grid of entries to write and mirrors them into a preview
' grid. AddDienst is the entry point: for special services it annotates the preview, and otherwise
' it looks for a row with the same name and date, asks before overwriting it, or appends a new
' row. The overwrite and append paths colour the row through SetDGVRowColor and then call
' CheckPreViewExist. Colours and special-service names come from shared dictionaries keyed by
' service, and preview columns from a dictionary keyed by person. RemoveNameFromPreviev strips one
' name from a " / "-separated list.
Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

#Region "              Dienstdurchführung              "

    ''' <summary>
    ''' YesNoCancel is passed ByRef so the caller sees "Yes", "No" or "Cancel" after a duplicate
    ''' prompt, and it stays unchanged when no prompt appears.
    ''' </summary>
    Private Sub AddDienst(SelectedName, DateSelect, Dienst, Start, Ende, DateSelectEnd, Description, ByRef YesNoCancel)
        AddToDebugWindow("- Add Dienst for " + SelectedName + " " + Dienst + " " + DateSelect + " " + Start + "/" + Ende + " " + DateSelectEnd)
        ' Special services skip the duplicate search, but after the preview is annotated they
        ' still fall through to the row add below.
        If newDictSpecialDienste.Exists(Dienst) Then
            AddAdditionalInfoToPreview(DateSelect, Dienst, SelectedName)
        Else
            ' The final grid row is skipped, and after Rows.Add the code uses Count - 2 as the new
            ' row's index, so that final row is treated as holding no entry.
            For i = 0 To DGVZuSchreibendeDienste.Rows.Count - 2

                If SelectedName = DGVZuSchreibendeDienste.Item(DiensteName.Index, i).Value And DateSelect = DGVZuSchreibendeDienste.Item(DiensteDatum.Index, i).Value Then
                    DGVZuSchreibendeDienste.Rows(i).Selected = True
                    DGVZuSchreibendeDienste.FirstDisplayedScrollingRowIndex = i
                    ' When either side is "Büro", no prompt appears and the search goes on, so a
                    ' Büro entry and another service can share a date; the row is still selected
                    ' and scrolled to.
                    If DGVZuSchreibendeDienste.Item(DiensteDienst.Index, i).Value = "Büro" Or Dienst = "Büro" Then Continue For
                    Dim result = MsgBox("Der Eintrag exestiert schon :" + vbNewLine + vbNewLine + DateSelect + " " + SelectedName + " " + DGVZuSchreibendeDienste.Item(DiensteDienst.Index, i).Value + vbNewLine + vbNewLine + "überschreiben?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information)
                    Select Case result
                        Case MsgBoxResult.Yes
                            YesNoCancel = "Yes"
                        Case MsgBoxResult.No
                            YesNoCancel = "No"
                        Case MsgBoxResult.Cancel
                            YesNoCancel = "Cancel"
                    End Select

                    ' On No or Cancel the existing row is left as it was and no new row is added.
                    If YesNoCancel <> "Yes" Then Exit Sub
                    DGVZuSchreibendeDienste.Item(DiensteDienst.Index, i).Value = Dienst
                    DGVZuSchreibendeDienste.Item(DiensteStart.Index, i).Value = Start
                    DGVZuSchreibendeDienste.Item(DiensteEnde.Index, i).Value = Ende
                    DGVZuSchreibendeDienste.Item(DiensteDatumEnde.Index, i).Value = DateSelectEnd
                    DGVZuSchreibendeDienste.Item(DiensteBemerkung.Index, i).Value = Description
                    SetDGVRowColor(Dienst, DGVZuSchreibendeDienste, True, 0, i)
                    CheckPreViewExist(DateSelect, DateSelectEnd, Dienst, SelectedName, Description, False)
                    Exit Sub
                End If
            Next
        End If
        ' Values must follow the grid's column order: name, date, service, start, end, end date,
        ' remark.
        DGVZuSchreibendeDienste.Rows.Add(New Object() {SelectedName, DateSelect, Dienst, Start, Ende, DateSelectEnd, Description})
        RichTextBox1.Text = RichTextBox1.Text + "- " + SelectedName + vbTab + Dienst + vbTab + DateSelect + vbNewLine
        SetDGVRowColor(Dienst, DGVZuSchreibendeDienste, True, 0, DGVZuSchreibendeDienste.Rows.Count - 2)
        DGVZuSchreibendeDienste.FirstDisplayedScrollingRowIndex = DGVZuSchreibendeDienste.RowCount - 2
        CheckPreViewExist(DateSelect, DateSelectEnd, Dienst, SelectedName, Description, False)

        ' Lets the form repaint between calls when many entries are added in a row.
        Application.DoEvents()
    End Sub

    Private Sub SetDGVRowColor(ByVal Dienst As String, ByVal dgv As DataGridView, ByVal FullRow As Boolean, ByVal DGVCol As Integer, ByVal DGVRow As Integer)
        ' Services without a configured colour leave the row's styling unchanged.
        If newDictDiensteColor.Exists(Dienst) = False Then Exit Sub
        If DGVRow < dgv.Rows.Count Then
            If FullRow = True Then
                dgv.Rows(DGVRow).DefaultCellStyle.BackColor = Color.FromName(newDictDiensteColor(Dienst))
            ElseIf dgv.Rows(DGVRow).DefaultCellStyle.BackColor <> Color.LightGray And dgv.Rows(DGVRow).DefaultCellStyle.BackColor <> Color.NavajoWhite Then
                dgv.Item(DGVCol, DGVRow).Style.BackColor = Color.FromName(newDictDiensteColor(Dienst))
            End If
        End If

        Application.DoEvents()
    End Sub

    Private Sub AddAdditionalInfoToPreview(ByVal DateSelect, ByVal Dienst, ByVal SelectedName)
        For i = 0 To DGVPreView.Rows.Count - 1
            If DateSelect = DGVPreView.Item(PreviewDatum.Index, i).Value Then
                ' Only the first preview row with a matching date is changed. An empty cell takes
                ' the service, and a filled one gets it appended, e.g. "Urlaub" then "Schulung"
                ' gives "Urlaub / Schulung".
                If Len(DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value) = 0 Then
                    DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value = Dienst
                ElseIf DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value.Contains(Dienst) = False Then
                    DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value = DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value + " / " + Dienst
                End If

                ' Only an uncoloured cell is coloured, so the first service written to it sets the
                ' colour.
                If DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Style.BackColor = Color.Empty Then
                    DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Style.BackColor = Color.FromName(newDictDiensteColor(Dienst))
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Order matters: "Name / " goes first, then " / Name", then the bare name. Example: removing B
    ''' from "A / B / C" gives "A / C". A name counts only as a whole item, between the start or
    ''' end and " / " or ",", so removing "Anna" leaves "Anna B.".
    ''' </summary>
    Private Sub RemoveNameFromPreviev(ByRef UsedNames As String, ByVal SelectedName As String)
        ' The lookarounds match no characters, so the separator in front of the name stays unless
        ' a pattern below includes it.
        Dim Name As String = "(?<=^| / |,)" + Regex.Escape(SelectedName) + "(?=$| / |,)"

        If Regex.IsMatch(UsedNames, Name + " / ") = True Then
            UsedNames = Regex.Replace(UsedNames, Name + " / ", "")
        End If

        ' Handles a last item, e.g. removing B from "A / B" gives "A".
        If Regex.IsMatch(UsedNames, " / " + Name) = True Then
            UsedNames = Regex.Replace(UsedNames, " / " + Name, "")
        End If

        ' Handles a lone item, e.g. "B" becomes an empty string.
        If Regex.IsMatch(UsedNames, Name) = True Then
            UsedNames = Regex.Replace(UsedNames, Name, "")
        End If

    End Sub

#End Region

End Class
