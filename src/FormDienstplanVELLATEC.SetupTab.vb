' Saves and resets the setup data behind the form's setup tab and keeps its two grids consistent
' while they are edited. Saving backs up and rewrites three files: the Google link text, the MA
' grid and the Dienst grid, each grid as '#'-separated lines. After a save or reset, ReadSetup
' reloads the data. Grid handlers snap chosen colours to named colours, flag duplicate Dienst
' names, and drop a row's name from the lookup dictionaries when its row is deleted. Most edits
' end in SetupChanged, and a save clears the three change flags.
Imports System

Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data
Imports Google.Apis.Requests
Imports Google.Apis.Services
Imports Google.Apis.Util.Store
Imports Google.Apis

Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the three files in a fixed order and stops at the first failed write, so the later
    ''' files keep their old content and the change flags stay set.
    ''' </summary>
    Private Sub ButtonSaveSetup_Click(sender As Object, e As EventArgs) Handles ButtonSaveSetup.Click
        Dim WriteVariable As String = ""
        ' From here on a failing statement is skipped and the next one runs; only the three writes
        ' are checked through Err.Number, so a failed backup copy or cell read passes silently.
        On Error Resume Next

        Cursor.Current = Cursors.WaitCursor
        ToolStripStatusLabel1.Text = "Schreibe " + GoogleFile + "..."
        ToolStripStatusLabel1.BackColor = Color.Yellow
        ' The backup name replaces every ".ini" in the path and appends the day, so "setup.ini"
        ' becomes "setup.bak_" plus yyyy-MM-dd; overwrite is on, so a second save on the same day
        ' replaces that day's backup.
        If My.Computer.FileSystem.FileExists(GoogleFile) Then
            My.Computer.FileSystem.CopyFile(GoogleFile, _
                                            Replace(GoogleFile, ".ini", ".bak") + "_" + _
                                            Date.Now.ToString("yyyy-MM-dd"), True)
        End If

        ' Clearing first makes the check below see only an error raised by this write.
        Err.Clear()
        My.Computer.FileSystem.WriteAllText( _
                GoogleFile, _
                RichTextBoxGoogleLink.Text, False)
        If Err.Number <> 0 Then
            MsgBox("Error " + Err.Number.ToString + vbCrLf + Err.Description, MsgBoxStyle.Exclamation)
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ToolStripStatusLabel1.Text = "Schreibe " + MAFile + "..."
        ToolStripStatusLabel1.BackColor = Color.Yellow
        If My.Computer.FileSystem.FileExists(MAFile) Then
            My.Computer.FileSystem.CopyFile(MAFile, _
                                            Replace(MAFile, ".ini", ".bak") + "_" + _
                                            Date.Now.ToString("yyyy-MM-dd"), True)
        End If


        ' File layout: the literal line "Header", then the column names each followed by '#', then
        ' one line per row with every cell followed by '#', so each line ends in a trailing '#'.
        WriteVariable = "Header" + vbCrLf
        For iColumn As Integer = 0 To DGVSetupMA.ColumnCount - 1
            WriteVariable = WriteVariable + DGVSetupMA.Columns(iColumn).Name + "#"
        Next
        WriteVariable = WriteVariable + vbCrLf
        ' Rows.Count - 2 stops before the grid's empty new-entry row.
        For iRow As Integer = 0 To DGVSetupMA.Rows.Count - 2
            For iColumn As Integer = 0 To DGVSetupMA.Columns.Count - 1
                If iColumn >= DGVSetupMo.Index And iColumn <= DGVSetupFr.Index Then
                    ' The day columns, Mo through Fr by index, are written as True or False;
                    ' EditedFormattedValue includes a checkbox change not yet committed. With name
                    ' at column 0, days at 1 to 5 and only Mo ticked, a row becomes
                    ' name#True#False#False#False#False#.
                    WriteVariable = WriteVariable + Convert.ToBoolean(DGVSetupMA(iColumn, iRow).EditedFormattedValue).ToString + "#"
                Else
                    ' Appending "" turns an empty cell into an empty field instead of failing the
                    ' concatenation.
                    WriteVariable = WriteVariable + DGVSetupMA(iColumn, iRow).Value + "" + "#"
                End If
            Next
            WriteVariable = WriteVariable + vbCrLf
        Next

        Err.Clear()
        My.Computer.FileSystem.WriteAllText( _
                MAFile, _
                WriteVariable, False)
        If Err.Number <> 0 Then
            MsgBox("Error " + Err.Number.ToString + vbCrLf + Err.Description, MsgBoxStyle.Exclamation)
            Cursor.Current = Cursors.Default
            Exit Sub
        End If


        ToolStripStatusLabel1.Text = "Schreibe " + DienstFile + "..."
        ToolStripStatusLabel1.BackColor = Color.Yellow
        If My.Computer.FileSystem.FileExists(DienstFile) Then
            My.Computer.FileSystem.CopyFile(DienstFile, _
                                            Replace(DienstFile, ".ini", ".bak") + "_" + _
                                            Date.Now.ToString("yyyy-MM-dd"), True)
        End If

        ' The buffer is reused, so it must be restarted before the Dienst grid is written.
        WriteVariable = ""
        WriteVariable = "Header" + vbCrLf

        For iColumn As Integer = 0 To DGVSetupDienst.ColumnCount - 1
            WriteVariable = WriteVariable + DGVSetupDienst.Columns(iColumn).Name + "#"
        Next
        WriteVariable = WriteVariable + vbCrLf
        For iRow As Integer = 0 To DGVSetupDienst.Rows.Count - 2
            For iColumn As Integer = 0 To DGVSetupDienst.Columns.Count - 1
                ' Only the special column holds a checkbox here, so only it is written as True or
                ' False.
                If iColumn = DGVSetupDiensteSpecial.Index Then
                    WriteVariable = WriteVariable + Convert.ToBoolean(DGVSetupDienst(iColumn, iRow).EditedFormattedValue).ToString + "#"
                Else
                    WriteVariable = WriteVariable + DGVSetupDienst(iColumn, iRow).Value + "" + "#"
                End If
            Next
            WriteVariable = WriteVariable + vbCrLf
        Next


        Err.Clear()
        My.Computer.FileSystem.WriteAllText( _
                DienstFile, _
                WriteVariable, False)

        If Err.Number <> 0 Then
            MsgBox("Error " + Err.Number.ToString + vbCrLf + Err.Description, MsgBoxStyle.Exclamation)
            Cursor.Current = Cursors.Default
        Else
            ToolStripStatusLabel1.Text = "Setup geschrieben: " + sAppPath
            ToolStripStatusLabel1.BackColor = Color.LightGreen

            ' The follow-up steps run only when the last write succeeded. Setup, preview and
            ' calendar are reloaded from the files just written.
            DGVDienst.Item(PreviewDatum.Index, 0).Selected = True
            ReadSetup(False)
            ReReadDGVPreView()
            ReadGoogleCalendar(False)
            TabControl1.SelectedTab = TabPageDienst
            Cursor.Current = Cursors.Default
            ' The flags are cleared only after the reload, so any earlier exit leaves the setup
            ' marked as changed.
            ChangeGoogleLink = False
            ChangeMATable = False
            ChangeDiensteTable = False
            ToolStripStatusLabel2.Visible = False
        End If
    End Sub

    Private Sub ButtonRefreshGoogleEntries_Click(sender As Object, e As EventArgs) Handles ButtonRefreshGoogleEntries.Click
        ReadGoogleCalendar(False)
    End Sub
    ''' <summary>
    ''' Lists the account's calendars and passes each one, with the ReadGoogleToDGV flag, to
    ''' DisplayFirstCalendarEvents, which fills the result state cleared below.
    ''' </summary>
    Private Sub ReadGoogleCalendar(ReadGoogleToDGV As Boolean)

        ' A light-green Google status label is the only condition for reading; any other colour
        ' just reports on the status bar.
        If ToolStripStatusLabelGoogle.BackColor = Color.LightGreen Then
            ' Execute is a blocking request, so the form waits until the calendar list arrives.
            Dim calendarList As IList(Of CalendarListEntry) = service.CalendarList.List().Execute().Items

            ' The found flag, the collected text and the text box are reset before the loop, so
            ' the results reflect this read alone.
            FoundGoogleEntries = False
            FoundedGoogleEntries = ""
            RichTextBoxReadedGoogleDates.Text = ""

            AddToDebugWindow(vbCrLf + "------------------------------------------------" + vbCrLf + _
            "Lese Google Kalender" + vbCrLf + "------------------------------------------------")

            DisplayList(calendarList)
            For Each calendarListEntry As CalendarListEntry In calendarList

                DisplayFirstCalendarEvents(calendarListEntry, ReadGoogleToDGV)

            Next

            ' Moving the caret to the end scrolls the box to the newest lines.
            RichTextBoxReadedGoogleDates.SelectionStart = RichTextBoxReadedGoogleDates.Text.Length
            RichTextBoxReadedGoogleDates.ScrollToCaret()

            ToolStripStatusLabel1.Text = "verfügbare Google Kalender gelesen."
            ToolStripStatusLabel1.BackColor = Color.LightGreen
        Else
            ToolStripStatusLabel1.Text = "kann Google Kalender nicht lesen."
            ToolStripStatusLabel1.BackColor = Color.Bisque
        End If
    End Sub
    ''' <summary>
    ''' Collects every KnownColor that is neither a system colour nor Transparent, so each entry has
    ''' a plain colour name.
    ''' </summary>
    Private Function GetColors() As List(Of Color)
        Dim returnList As New List(Of Color)
        Dim checkColor As Color = Color.Empty

        For Each colorValue In [Enum].GetValues(GetType(KnownColor))
            checkColor = Color.FromKnownColor(colorValue)
            If Not checkColor.IsSystemColor AndAlso checkColor <> Color.Transparent Then
                returnList.Add(checkColor)
            End If
        Next

        Return returnList
    End Function
    ''' <summary>
    ''' Picks the entry of Colours with the smallest squared RGB distance; alpha is ignored. For
    ''' input (10,20,30), a candidate (13,16,30) scores 9+16+0 = 25. With Colours empty the result
    ''' is Color.Empty.
    ''' </summary>
    Private Function GetClosestColor(clr As Color) As Color
        Dim colorDiffs As Integer = Integer.MaxValue
        Dim colorDiff As Integer
        Dim R As Integer = clr.R
        Dim G As Integer = clr.G
        Dim B As Integer = clr.B
        Dim closestColor As Color = Color.Empty

        For Each compareClr As Color In Colours
            Dim rDiff As Integer = compareClr.R - R
            Dim gDiff As Integer = compareClr.G - G
            Dim bDiff As Integer = compareClr.B - B

            colorDiff = rDiff * rDiff + gDiff * gDiff + bDiff * bDiff

            ' An exact match cannot be beaten, so the search stops there.
            If colorDiff = 0 Then
                Return compareClr
            End If

            ' The strict comparison keeps the earlier entry when two colours are equally close.
            If colorDiff < colorDiffs Then
                closestColor = compareClr
                colorDiffs = colorDiff
            End If
        Next

        Return closestColor
    End Function

    ''' <summary>
    ''' Clicking the colour cell opens the colour dialog and stores the chosen colour's name in the
    ''' cell and as the row background.
    ''' </summary>
    Private Sub DGVSetupDienst_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVSetupDienst.CellContentClick
        Dim iRow As Integer, iColumn As Integer, cFarbe As Object

        On Error Resume Next
        iRow = DGVSetupDienst.CurrentRow.Index
        iColumn = DGVSetupDienst.CurrentCell.ColumnIndex
        If iColumn = DGVSetupDiensteFarbe.Index Then
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                ' Snapping to a known colour gives a name that Color.FromName turns back into that
                ' colour, which a free dialog colour would not.
                cFarbe = GetClosestColor(ColorDialog1.Color).Name
                DGVSetupDienst(iColumn, iRow).Value = cFarbe
                DGVSetupDienst.Rows(iRow).DefaultCellStyle.BackColor = System.Drawing.Color.FromName(cFarbe)
                System.Windows.Forms.Application.DoEvents()
            End If
            ' The table is marked changed even when the dialog was cancelled.
            SetupChanged(ChangeDiensteTable, "Setup geändert. Bitte speichern.")
        End If

    End Sub


    ''' <summary>
    ''' Runs only for the last data row, the one just above the new-entry row: it gives that row a
    ''' colour and checks that its Dienst name is unique. Edits in earlier rows pass through
    ''' unchanged.
    ''' </summary>
    Private Sub DGVSetupDienst_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGVSetupDienst.CellEndEdit
        Dim cFarbe As Object, iRow As Integer
        '------------------------------------------------------------------------------------
        ' wissen wir, ob es jetzt zuende editiert ist, so kann man auch kontrolle übers editieren machen!

        On Error Resume Next
        iRow = DGVSetupDienst.CurrentRow.Index
        If iRow = DGVSetupDienst.Rows.Count - 2 Then


            If DGVSetupDienst(DGVSetupDiensteFarbe.Index, iRow).Value + "" = "" Then
                If ColorDialog1.ShowDialog() = DialogResult.OK Then
                    cFarbe = GetClosestColor(ColorDialog1.Color).Name
                    DGVSetupDienst(DGVSetupDiensteFarbe.Index, iRow).Value = cFarbe
                    DGVSetupDienst.Rows(iRow).DefaultCellStyle.BackColor = System.Drawing.Color.FromName(cFarbe)
                Else
                    ' Cancelling the dialog for an uncoloured row falls back to PaleVioletRed.
                    DGVSetupDienst(DGVSetupDiensteFarbe.Index, iRow).Value = "PaleVioletRed"
                    DGVSetupDienst.Rows(iRow).DefaultCellStyle.BackColor = System.Drawing.Color.PaleVioletRed
                End If
            Else
                ' A row that already has a colour name only gets its background refreshed from it.
                DGVSetupDienst.Rows(iRow).DefaultCellStyle.BackColor = System.Drawing.Color.FromName(DGVSetupDienst(DGVSetupDiensteFarbe.Index, iRow).Value)
            End If
            ' A name that another row holds marks the row red and disables saving until the name no
            ' longer collides. The row's own loaded name does not count.
            Dim Doppelt As Boolean = False
            ' The range stops before the new-entry row, and the row being edited is skipped inside
            ' the test.
            For r = 0 To DGVSetupDienst.Rows.Count - 2
                If r <> iRow And DGVSetupDienst(DGVSetupDiensteDienst.Index, r).Value + "" = DGVSetupDienst(DGVSetupDiensteDienst.Index, iRow).Value + "" Then Doppelt = True
            Next
            If Doppelt Then
                DGVSetupDienst.Rows(iRow).DefaultCellStyle.BackColor = System.Drawing.Color.Red
                DGVSetupDienst.Rows(iRow).DefaultCellStyle.ForeColor = System.Drawing.Color.White
                ' Saving stays disabled until an edit in this row removes the clash; the second
                ' status label keeps the message visible.
                ButtonSaveSetup.Enabled = False
                ToolStripStatusLabel1.Text = "Dienst exestiert schon!"
                ToolStripStatusLabel1.BackColor = Color.Bisque
                ToolStripStatusLabel3.Visible = True
                ToolStripStatusLabel3.Text = ToolStripStatusLabel1.Text
            Else
                ToolStripStatusLabel3.Visible = False
                DGVSetupDienst.Rows(iRow).DefaultCellStyle.ForeColor = System.Drawing.Color.Black
                ButtonSaveSetup.Enabled = True
                ToolStripStatusLabel1.Text = ""
                ToolStripStatusLabel1.BackColor = Color.LightGreen
            End If
            System.Windows.Forms.Application.DoEvents()
            SetupChanged(ChangeDiensteTable, "Setup geändert. Bitte speichern.")
        End If
    End Sub

    ''' <summary>
    ''' Stops the Delete key when the Dienst is listed as a fixed preview column or as a special
    ''' Dienst. Otherwise the name is dropped from the name and colour dictionaries, and the key
    ''' goes on to the grid.
    ''' </summary>
    Private Sub DGVSetupDienstDeleteKey(sender As Object, e As KeyEventArgs) Handles DGVSetupDienst.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Teste: muß ein exestierender Dienst sein (wg. "Direktmarkierungen der zeile
            Dim iRow = DGVSetupDienst.CurrentCell.RowIndex, _
                cDienst = DGVSetupDienst(DGVSetupDiensteDienst.Index, iRow).Value
            If newDictPreviewFixeDiensteColumn.Exists(cDienst) Or newDictSpecialDienste.Exists(cDienst) Then
                ToolStripStatusLabel1.Text = "Dienst " + cDienst + " kann nicht gelöscht werden."
                ToolStripStatusLabel1.BackColor = Color.Bisque
                ' Marking the key handled keeps the grid from deleting the row.
                e.Handled = True
            Else
                newDictDiensteNamen.Remove(cDienst)
                newDictDiensteColor.Remove(cDienst)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, backs up the Dienst file, deletes it and reloads the setup without it.
    ''' </summary>
    Private Sub ButtonResetDienste_Click(sender As Object, e As EventArgs) Handles ButtonResetDienst.Click
        Dim resp As MsgBoxResult = MsgBox("Möchtest Du Wirklich alle Dienste zurücksetzen?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.Critical)
        ' Closing the box also returns Cancel, so only OK goes on.
        If resp = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ' The copy uses ".old_resetted" in place of ".ini" plus the day, so it stays apart from
        ' the ".bak" copies made by saving.
        If My.Computer.FileSystem.FileExists(DienstFile) Then
            My.Computer.FileSystem.CopyFile(DienstFile, _
                                            Replace(DienstFile, ".ini", ".old_resetted") + "_" + _
                                            Date.Now.ToString("yyyy-MM-dd"), True)
            My.Computer.FileSystem.DeleteFile(DienstFile)
        End If

        Cursor.Current = Cursors.WaitCursor

        ReadSetup(False)

        TabControl1.SelectedTab = TabPageDienst
        Cursor.Current = Cursors.Default
        ToolStripStatusLabel1.Text = "Reset gemacht."
        ToolStripStatusLabel1.BackColor = Color.LightGreen
        ' The reloaded data is marked unsaved, so the reset reaches disk only through the save
        ' button.
        SetupChanged(ChangeDiensteTable, "Setup geändert. Bitte speichern.")
    End Sub

    ''' <summary>
    ''' Same reset as for the Dienst file, applied to the MA file, with the Google calendars read
    ''' again after the reload.
    ''' </summary>
    Private Sub ButtonResetMA_Click(sender As Object, e As EventArgs) Handles ButtonResetMA.Click
        Dim resp As MsgBoxResult = MsgBox("Möchtest Du Wirklich alle Mitarbeitereinstellungen zurücksetzen?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.Critical)
        If resp = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        If My.Computer.FileSystem.FileExists(MAFile) Then
            My.Computer.FileSystem.CopyFile(MAFile, _
                                            Replace(MAFile, ".ini", ".old_resetted") + "_" + _
                                            Date.Now.ToString("yyyy-MM-dd"), True)
            My.Computer.FileSystem.DeleteFile(MAFile)
        End If

        Cursor.Current = Cursors.WaitCursor

        ReadSetup(False)

        TabControl1.SelectedTab = TabPageDienst
        Cursor.Current = Cursors.Default
        ReadGoogleCalendar(False)
        SetupChanged(ChangeMATable, "Setup geändert. Bitte speichern.")

        ToolStripStatusLabel1.Text = "Reset gemacht."
        ToolStripStatusLabel1.BackColor = Color.LightGreen
    End Sub

    ''' <summary>
    ''' Recolours a day cell when its checkbox is clicked: the default background when ticked, the
    ''' "Abwesend" Dienst colour when not.
    ''' </summary>
    Private Sub DGVSetupMA_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVSetupMA.CellContentClick
        Dim iRow As Integer, iColumn As Integer
        iRow = DGVSetupMA.CurrentRow.Index
        iColumn = DGVSetupMA.CurrentCell.ColumnIndex

        ' wenn auf einer xBoxCheckTextCell angeklickt (checkBox angeklickt) wird muß umgefärbt werden:
        On Error Resume Next
        If iColumn >= DGVSetupMo.Index And iColumn <= DGVSetupFr.Index Then
            ' EditedFormattedValue already holds the state after the click, before the value is
            ' committed.
            If Convert.ToBoolean(DGVSetupMA(iColumn, iRow).EditedFormattedValue) Then
                DGVSetupMA(iColumn, iRow).Style.BackColor = System.Drawing.Color.Empty
            Else
                ' If "Abwesend" has no colour entry, the error is skipped and the cell keeps its
                ' old background.
                DGVSetupMA(iColumn, iRow).Style.BackColor =
                    System.Drawing.Color.FromName(newDictDiensteColor("Abwesend"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the row's name from the five per-name dictionaries when Delete is pressed. The key
    ''' is not marked handled, so the grid goes on with its own delete.
    ''' </summary>
    Private Sub DGVSetupMADeleteKey(sender As Object, e As KeyEventArgs) Handles DGVSetupMA.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim iRow = DGVSetupMA.CurrentCell.RowIndex, _
                cMeinName = DGVSetupMA(DGVColSetUpName.Index, iRow).Value

            ' alles was in den maDicts ist muß auch removed werden!
            On Error Resume Next
            ' Under Resume Next a name missing from one dictionary does not stop removal from the
            ' others.
            newDictNameMailTo.Remove(cMeinName)
            newDictNameFileNames.Remove(cMeinName)
            newDictNameNotAvailable.Remove(cMeinName)
            newDictSpecialICAL.Remove(cMeinName)
            newDictGoogleCalID.Remove(cMeinName)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the name as it was before editing in EditMANameOld, only when the name column is
    ''' edited; an empty cell is stored as "".
    ''' </summary>
    Private Sub DGVSetupMA_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGVSetupMA.CellBeginEdit

        Dim iRow As Integer, iColumn As Integer
        iRow = DGVSetupMA.CurrentRow.Index
        iColumn = DGVSetupMA.CurrentCell.ColumnIndex
        If iColumn = DGVColSetUpName.Index Then
            EditMANameOld = DGVSetupMA.CurrentCell.Value + ""
        End If
    End Sub

End Class
