' Exports the roster grids into a new Excel workbook via late-bound COM automation, then makes
' Excel visible and saves the file. It sorts the preview and to-write grids by date, then writes
' the preview rows to two month sheets, switching sheets when the month changes. A block from
' DGVDienst with name, start, end and colour goes to the right of the preview columns on both
' sheets. The to-write rows go to "ICS_Daten" and DGVSetupMA to "Setup_Daten", and the sheets are
' then reordered. Each loop polls IsCancelPressed, which quits Excel without saving, and
' ExportToExcel is set only when SaveAs raised no error.
Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

#Region "Export to Excel"

    ' EXPORT Excel
    Private Sub ExportToExcelFile()
        ' Builds the roster workbook: two month sheets, then "ICS_Daten" and "Setup_Daten". It
        ' shows Excel and saves the file. Sets ExportToExcel only when the file is saved.
        Dim szNewBookName As String = ""
        Dim NewSheet As String = ""
        Dim AppExcel = Nothing

        ' Reset before the loops below start polling IsCancelPressed, so an earlier cancel does
        ' not abort this export at once.
        ButtonCancelPressed = False

        ' From here on every runtime error is skipped silently, so Err.Number at the next check
        ' reflects CreateObject or Workbooks.add failing.
        On Error Resume Next
        AppExcel = CreateObject("Excel.Application")
        Dim wa = AppExcel.Workbooks.add
        Dim objSheetICS, objSheetSetup

        If Err.Number <> 0 Then
            MsgBox(Err.Description & vbNewLine & vbNewLine & "Excel application Not installed.", MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
            IsCanceled = True
            Exit Sub
        End If

        ' Paired with Waiting(False) at the end of a successful run.
        Waiting(True)

        RichTextBox1.Text = "Export to Excel..." & vbNewLine
        ' Lets the form repaint the status text before the long COM calls block the UI thread.
        Application.DoEvents()

        Dim monNew As Object
        Dim monAkt As Object

        ' ==============================================================================
        ' Month view nebeneinander 
        ' ==============================================================================

        ' DGVPreView nach Datum sortieren
        DGVPreView.Sort(DGVPreView.Columns(PreviewDatum.Index), System.ComponentModel.ListSortDirection.Ascending)
        ' DGVZuSchreibendeDienste nach Datum sortieren
        DGVZuSchreibendeDienste.Sort(DGVZuSchreibendeDienste.Columns(DiensteDatum.Index), System.ComponentModel.ListSortDirection.Ascending)

        ' Add a sheet to the workbook
        If (wa.Worksheets.Count) < 1 Then
            ' A new workbook can start with fewer sheets than the two month views need, so sheets
            ' are added until at least two exist.
            wa.Sheets.Add()
        End If
        ' Add a sheet to the workbook
        If (wa.Worksheets.Count) < 2 Then
            wa.Sheets.Add()
        End If

        ' 2 Sheets im Workbook = 2 Monatsansichten
        Dim objSheet1 = wa.Worksheets(1)
        Dim objSheet2 = wa.Worksheets(2)

        ' Name die Arbeitsmappe nach Start und Enddatum
        Dim BookNamePrefix As String = "Dienstplan_VELLATEC_"
        ' Relies on the date sort above: row 0 holds the earliest date, so this name carries the
        ' first month. The 20-character prefix plus a four-digit year, a dash and an unpadded
        ' month gives at most 27 characters, so the 30-character cut only matters for unusual
        ' values.
        szNewBookName = BookNamePrefix & Year(CDate(DGVPreView.Item(PreviewDatum.Index, 0).Value)).ToString & "-" & Month(CDate(DGVPreView.Item(PreviewDatum.Index, 0).Value)).ToString
        NewSheet = szNewBookName
        If Len(szNewBookName) > 30 Then
            NewSheet = Strings.Left(szNewBookName, 30)
        End If
        objSheet1.Name = NewSheet

        BookNamePrefix = "Dienstplan_VELLATEC_"
        ' The last preview row holds the latest date after sorting, so sheet 2 is named after the
        ' final month.
        szNewBookName = BookNamePrefix & Year(CDate(DGVPreView.Item(PreviewDatum.Index, DGVPreView.Rows.Count - 1).Value)).ToString & "-" & Month(CDate(DGVPreView.Item(PreviewDatum.Index, DGVPreView.Rows.Count - 1).Value)).ToString
        NewSheet = szNewBookName
        If Len(szNewBookName) > 30 Then
            NewSheet = Strings.Left(szNewBookName, 30)
        End If
        objSheet2.Name = NewSheet

        RichTextBox1.Text = RichTextBox1.Text & "- Dienste..." & vbNewLine

        objSheet1.Cells(1, 1).Value = "Zeitraum:"
        ' Both sheets show the same period: the first to-write date in column B and, when there
        ' are at least two rows, the date of the row before the last in column C.
        objSheet1.Cells(1, 2).Value = (DGVZuSchreibendeDienste.Item(DiensteDatum.Index, 0).Value) + ""
        objSheet2.Cells(1, 1).Value = "Zeitraum:"
        objSheet2.Cells(1, 2).Value = (DGVZuSchreibendeDienste.Item(DiensteDatum.Index, 0).Value) + ""
        If DGVZuSchreibendeDienste.Rows.Count - 1 > 0 Then
            objSheet1.Cells(1, 3).Value = (DGVZuSchreibendeDienste.Item(DiensteDatum.Index, DGVZuSchreibendeDienste.Rows.Count - 2).Value) + ""
            objSheet2.Cells(1, 3).Value = (DGVZuSchreibendeDienste.Item(DiensteDatum.Index, DGVZuSchreibendeDienste.Rows.Count - 2).Value) + ""
        End If

        'write the header from Preview-List
        For col = 0 To DGVPreView.ColumnCount - 1
            objSheet1.Cells(2, col + 1).Value = DGVPreView.Columns(col).HeaderText
            objSheet2.Cells(2, col + 1).Value = DGVPreView.Columns(col).HeaderText
        Next

        ' für alle Zeilen in DGVPreView - Datagridview list
        ProgressBar1.Value = 0
        Dim ccount As Object = DGVPreView.ColumnCount
        ' Row 1 holds the period and row 2 the headers, so data rows start at 3.
        Dim rcount As Object = 3
        Dim objSheetActual As Object = objSheet1

        For i = 0 To DGVPreView.RowCount - 1
            If IsCancelPressed() = True Then AppExcel.DisplayAlerts = False : AppExcel.Quit() : Exit Sub

            ' Scales the loop index to 0..100, e.g. i = 5 of 11 rows gives 100*5/10 = 50.
            ProgressBar1.Value = CInt((100 * i) / (DGVPreView.RowCount - 1))

            ' Neue Zeile, neues Datum -  neuer Monat
            If i = 0 Then
                ' The first row fixes the starting month; a later row with a different month moves
                ' output to sheet 2 and restarts at row 3.
                monAkt = Month(CDate(DGVPreView.Item(PreviewDatum.Index, i).Value))
            Else
                monNew = Month(CDate(DGVPreView.Item(PreviewDatum.Index, i).Value))
                ' Wechsel in einen neuen Monat?
                If monAkt <> monNew Then
                    monAkt = monNew
                    objSheetActual = objSheet2  ' Zum Arbeitsblatt 2 wechseln
                    rcount = 3  ' wieder nach 3 Zeilen weiter schreiben
                End If
            End If

            Dim HasTeamsitzung As Object = False
            Dim HasRapport As Object = False

            ccount = 1
            For col = 0 To DGVPreView.ColumnCount - 1

                If IsCancelPressed() = True Then AppExcel.DisplayAlerts = False : AppExcel.Quit() : Exit Sub

                ' Columns are copied one to one, so sheet column n matches preview column n-1.
                objSheetActual.Cells(rcount, ccount).Value = DGVPreView.Item(col, i).Value + ""

                ' Hintergrundfarbe aus dem Eintrag der Zelle nehmen
                If DGVPreView.Item(col, i).Style.BackColor <> Color.Empty Then
                    ' The cell's own colour is applied first; the row checks below run afterwards,
                    ' so a gray or NavajoWhite row colour overrides it.
                    objSheetActual.Cells(rcount, ccount).Interior.Color = ColorTranslator.ToOle(DGVPreView.Item(col, i).Style.BackColor)
                End If

                ' Hintergrundfarbe der Zeile -> Feiertag oder Wochenende
                If DGVPreView.Rows(i).DefaultCellStyle.BackColor = Color.LightGray Then
                    objSheetActual.Cells(rcount, ccount).Interior.Color = ColorTranslator.ToOle(Color.LightGray)   ' Feiertag
                End If
                If DGVPreView.Rows(i).DefaultCellStyle.BackColor = Color.NavajoWhite Then
                    objSheetActual.Cells(rcount, ccount).Interior.Color = ColorTranslator.ToOle(Color.NavajoWhite)  ' Wochenende
                End If

                ' Detects the special entries by comparing the cell colour with the colour name
                ' stored for that key in newDictDiensteColor.
                If DGVPreView.Item(col, i).Style.BackColor = Color.FromName(newDictDiensteColor("Teamsitzung")) Then
                    HasTeamsitzung = True
                End If
                If DGVPreView.Item(col, i).Style.BackColor = Color.FromName(newDictDiensteColor("Rapport")) Then
                    HasRapport = True
                End If

                ccount = ccount + 1
            Next

            ' The marker goes in the first column after the preview data, e.g. with 5 preview
            ' columns the data fills 1 to 5 and the marker lands in column 6.
            ccount = DGVPreView.ColumnCount

            ' Für Teamsitzung/ Rapport noch eine extra Spalte einfügen
            If HasTeamsitzung Then
                objSheetActual.Cells(rcount, ccount + 1).Value = "Teamsitzung"
                objSheetActual.Cells(rcount, ccount + 1).Interior.Color = ColorTranslator.ToOle(Color.FromName(newDictDiensteColor("Teamsitzung")))
            End If
            If HasRapport Then
                ' Uses the same cell as the Teamsitzung marker, so when a row has both, this later
                ' write is the one that remains.
                objSheetActual.Cells(rcount, ccount + 1).Value = "Rapport"
                objSheetActual.Cells(rcount, ccount + 1).Interior.Color = ColorTranslator.ToOle(Color.FromName(newDictDiensteColor("Rapport")))
            End If
            rcount = rcount + 1

        Next

        ' write the header from Diensteplan-DatagridView
        ccount = DGVPreView.ColumnCount + 2
        ' Leaves the marker column free: with 5 preview columns the DGVDienst block starts at
        ' column 7.
        Dim newActCol As Object = ccount
        For col = 0 To DGVDienst.ColumnCount - 1
            objSheet1.Cells(2, newActCol).Value = DGVDienst.Columns(col).HeaderText
            objSheet2.Cells(2, newActCol).Value = DGVDienst.Columns(col).HeaderText
            newActCol = newActCol + 1
        Next

        For row = 0 To DGVDienst.Rows.Count - 1

            objSheet1.Cells(row + 3, ccount).Value = DGVDienst.Item(DienstDienst.Index, row).Value + ""   ' Vollname
            ' The background comes from looking up the service name in newDictDiensteColor, so
            ' every service name written here needs a colour entry.
            objSheet1.Cells(row + 3, ccount).Interior.Color = ColorTranslator.ToOle(Color.FromName(newDictDiensteColor(DGVDienst.Item(DienstDienst.Index, row).Value + "")))
            objSheet1.Cells(row + 3, ccount + 1).Value = DGVDienst.Item(DienstStart.Index, row).Value + ""
            objSheet1.Cells(row + 3, ccount + 2).Value = DGVDienst.Item(DienstEnde.Index, row).Value + ""
            ' Both month sheets receive the same DGVDienst block starting at row 3, independent of
            ' which sheet got the preview rows.
            objSheet2.Cells(row + 3, ccount).Value = DGVDienst.Item(DienstDienst.Index, row).Value + ""   ' Vollname
            objSheet2.Cells(row + 3, ccount).Interior.Color = ColorTranslator.ToOle(Color.FromName(newDictDiensteColor(DGVDienst.Item(DienstDienst.Index, row).Value + "")))
            objSheet2.Cells(row + 3, ccount + 1).Value = DGVDienst.Item(DienstStart.Index, row).Value + ""
            objSheet2.Cells(row + 3, ccount + 2).Value = DGVDienst.Item(DienstEnde.Index, row).Value + ""
        Next

        If IsCancelPressed() = True Then AppExcel.DisplayAlerts = False : AppExcel.Quit() : Exit Sub

        objSheet1.AutoFilterMode = False
        ' The filter starts at the header row 2 and covers columns A to Z, down to RowCount + 2,
        ' the last data row when all preview rows sit on one sheet.
        objSheet1.Range("A2:Z" & DGVPreView.RowCount + 2).AutoFilter()
        objSheet1.Range("A1:Z" & DGVPreView.RowCount + 2).HorizontalAlignment = 2
        objSheet1.Range("A1:Z" & DGVPreView.RowCount + 2).VerticalAlignment = 2
        ' Spalten auf auto fit setzen
        objSheet1.Range("A1:Z" & DGVPreView.RowCount + 2).EntireColumn.AutoFit()

        objSheet2.AutoFilterMode = False
        objSheet2.Range("A2:Z" & DGVPreView.RowCount + 2).AutoFilter()
        objSheet2.Range("A1:Z" & DGVPreView.RowCount + 2).HorizontalAlignment = 2
        objSheet2.Range("A1:Z" & DGVPreView.RowCount + 2).VerticalAlignment = 2
        ' Spalten auf auto fit setzen
        objSheet2.Range("A1:Z" & DGVPreView.RowCount + 2).EntireColumn.AutoFit()

        ' ==============================================================================
        ' ICS - Der Reihe nach schreiben
        ' ==============================================================================

        RichTextBox1.Text = RichTextBox1.Text & "- ICAL Daten..." & vbNewLine

        ' Reuses an existing third sheet if the new workbook already has one, otherwise adds one;
        ' Sheets.Add inserts before the active sheet, which is why the sheets are reordered at the
        ' end.
        If AppExcel.ActiveWorkbook.Worksheets.Count < 3 Then
            AppExcel.ActiveWorkbook.Sheets.Add.Name = "ICS_Daten"
            objSheetICS = AppExcel.ActiveWorkbook.Worksheets("ICS_Daten")
        Else
            objSheetICS = AppExcel.ActiveWorkbook.Worksheets(3)
            objSheetICS.Name = "ICS_Daten"
        End If

        ccount = 0
        For col = 0 To DGVZuSchreibendeDienste.ColumnCount - 1
            ccount = ccount + 1
            objSheetICS.Cells(1, ccount).Value = DGVZuSchreibendeDienste.Columns(col).HeaderText
        Next

        ' A note to the right of the header row, so the header is left out when data is pasted
        ' back from this sheet.
        objSheetICS.Cells(1, ccount + 1).Value = "<-- Diese Zeile NICHT mit kopieren, beim wieder Einfügen"

        For row = 0 To DGVZuSchreibendeDienste.RowCount - 1
            rcount = 0
            For col = 0 To DGVZuSchreibendeDienste.ColumnCount - 1

                If IsCancelPressed() = True Then AppExcel.DisplayAlerts = False : AppExcel.Quit() : Exit Sub

                rcount = rcount + 1

                ' The text format is set before the value, so Excel stores the value as typed
                ' instead of converting dates or numbers.
                objSheetICS.Cells(row + 2, rcount).NumberFormat = "@"
                objSheetICS.Cells(row + 2, rcount).Value = DGVZuSchreibendeDienste.Item(col, row).Value + ""

                ' Colours the cell only when the source row has a default back colour set.
                If Not DGVZuSchreibendeDienste.Rows(row).DefaultCellStyle.BackColor = Nothing Then
                    objSheetICS.Cells(row + 2, rcount).Interior.Color = ColorTranslator.ToOle(DGVZuSchreibendeDienste.Rows(row).DefaultCellStyle.BackColor)
                End If
            Next
        Next

        objSheetICS.Range("A1:Z" & DGVZuSchreibendeDienste.RowCount + 2).HorizontalAlignment = 2
        objSheetICS.Range("A1:Z" & DGVZuSchreibendeDienste.RowCount + 2).VerticalAlignment = 2
        ' Spalten auf auto fit setzen
        objSheetICS.Range("A1:Z" & DGVZuSchreibendeDienste.RowCount + 2).EntireColumn.AutoFit()

        ' ==============================================================================
        ' SetupDaten - Der Reihe nach schreiben
        ' ==============================================================================
        RichTextBox1.Text = RichTextBox1.Text & "- Setup..." & vbNewLine

        ' Same reuse-or-add rule as for the ICS sheet, this time for the fourth sheet.
        If AppExcel.ActiveWorkbook.Worksheets.Count < 4 Then
            AppExcel.ActiveWorkbook.Sheets.Add.Name = "Setup_Daten"
            objSheetSetup = AppExcel.ActiveWorkbook.Worksheets("Setup_Daten")
        Else
            objSheetSetup = AppExcel.ActiveWorkbook.Worksheets(4)
            objSheetSetup.Name = "Setup_Daten"
        End If
        ccount = 0

        For col = 0 To DGVSetupMA.ColumnCount - 1
            ccount = ccount + 1
            objSheetSetup.Cells(1, ccount).Value = DGVSetupMA.Columns(col).HeaderText
        Next

        For row = 0 To DGVSetupMA.RowCount - 1
            rcount = 0
            For col = 0 To DGVSetupMA.ColumnCount - 1

                If IsCancelPressed() = True Then AppExcel.DisplayAlerts = False : AppExcel.Quit() : Exit Sub
                rcount = rcount + 1

                ' Columns from DGVSetupMo.Index to DGVSetupFr.Index are written as the text "True"
                ' or "False"; EditedFormattedValue reads the checkbox state shown in the grid,
                ' including an edit not yet committed.
                If (col >= DGVSetupMo.Index And col <= DGVSetupFr.Index) Then
                    ' boolean value for checkbox
                    objSheetSetup.Cells(row + 2, rcount).Value = Convert.ToBoolean(DGVSetupMA.Item(col, row).EditedFormattedValue).ToString
                Else
                    ' other Strings
                    objSheetSetup.Cells(row + 2, rcount).Value = DGVSetupMA.Item(col, row).Value + ""
                End If
            Next
        Next

        If IsCancelPressed() = True Then AppExcel.DisplayAlerts = False : AppExcel.Quit() : Exit Sub

        objSheetSetup.Range("A1:Z" & DGVSetupMA.RowCount + 2).HorizontalAlignment = 2
        objSheetSetup.Range("A1:Z" & DGVSetupMA.RowCount + 2).VerticalAlignment = 2
        ' Spalten auf auto fit setzen
        objSheetSetup.Range("A1:Z" & DGVSetupMA.RowCount + 2).EntireColumn.AutoFit()

        ' move sheet
        AppExcel.ActiveWorkbook.Worksheets("Setup_Daten").Move(After:=AppExcel.ActiveWorkbook.Worksheets("ICS_Daten"))

        ' move sheet 1
        AppExcel.ActiveWorkbook.Worksheets(objSheet1.Name).Move(Before:=AppExcel.ActiveWorkbook.Worksheets("ICS_Daten"))

        ' move sheet 2
        AppExcel.ActiveWorkbook.Worksheets(objSheet2.Name).Move(Before:=AppExcel.ActiveWorkbook.Worksheets("ICS_Daten"))

        ' The first month sheet is the one shown when Excel becomes visible.
        AppExcel.ActiveWorkbook.Worksheets(objSheet1.Name).Activate()

        ' Executing On Error again clears Err, so the check after SaveAs only sees errors from
        ' showing Excel and saving.
        On Error Resume Next
        AppExcel.Visible = True
        AppExcel.DisplayAlerts = True

        ' ExcelAppPath is joined without a separator, so it has to end with one; the name carries
        ' today's date as yyyy-MM-dd.
        ExcelAppFile = ExcelAppPath + "Dienstplan_VELLATEC_" + Date.Now.ToString("yyyy-MM-dd") + ".xlsx"
        AppExcel.ActiveWorkbook.SaveAs(ExcelAppFile)

        ' A save that fails, for example when the user declines to overwrite, leaves ExportToExcel
        ' unchanged.
        If Err.Number = 0 Then ExportToExcel = True
        Waiting(False)

    End Sub

#End Region

End Class
