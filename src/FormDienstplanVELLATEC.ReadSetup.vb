' Loads the form's setup from three text files: an optional calendar link file, an employee file
' and a shift file. It fills the shared newDict… dictionaries from them, or from built-in defaults
' when a file is missing. The employee and shift files are '#'-separated, with a literal "Header"
' marker line and a column-name line, and their fields are looked up by column name. A file
' without the marker is renamed to .old and the whole method runs again, and that run takes the
' default branch for it. The filled dictionaries then drive the shift grids, the per-employee
' preview columns and the employee setup grid.
Option Strict Off
Option Explicit On

Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' reads all files
    ''' </summary>
    ''' <param name="ClearDGVPreView">Clear Preview if file read again</param>
    Private Sub ReadSetup(ClearDGVPreView As Boolean)
        ' s holds the raw file text and later each dictionary key in the For Each loops.
        ' ArrayLines holds the lines and ArraySplitSek the '#' fields of one line. All are
        ' late-bound Objects, which Option Strict Off permits.
        Dim s, ArrayLines, ArraySplitSek As Object 'used while reading file section
        Dim WeekDay() As FirstDayOfWeek = {FirstDayOfWeek.Monday, FirstDayOfWeek.Tuesday, FirstDayOfWeek.Wednesday, FirstDayOfWeek.Thursday, FirstDayOfWeek.Friday}
        Dim FieldValues(10) As Object
        Dim intColNr As Integer = 0
        Dim bolSpecialDienst As Boolean = False
        Dim Counter As Object
        Dim DictValue As Object
        ' Maps each column name from the header line to its field index, e.g. header "Name#Mail#"
        ' gives Name→0 and Mail→1. It is reused for the shift file after RemoveAll.
        Dim DictHeader As Object = CreateObject("Scripting.Dictionary")
        Dim bolWriteNot As Boolean
        Dim bolSpecial As Boolean

        ' From here on, any statement that raises an error is skipped. For example, an Add with a
        ' key already present leaves the first value in place.
        On Error Resume Next

        ' The dictionaries are emptied first because this method runs again on reload and after an
        ' old-file reset, and Add with a key still present would fail.
        newDictNamenPreviewColumn.RemoveAll
        newDictNameFileNames.RemoveAll
        newDictNameMailTo.RemoveAll
        newDictNameNotAvailable.RemoveAll
        newDictSpecialICAL.RemoveAll
        newDictPreviewFixeDiensteColumn.RemoveAll
        newDictDiensteNamen.RemoveAll
        newDictDiensteColor.RemoveAll
        newDictSpecialDienste.RemoveAll

        'VISUELLES SETUP-------------------------------------------------------------------------------
        DGVMPAName.Rows.Clear()
        DGVDienst.Rows.Clear()
        ' Preview rows survive a plain re-read; the old-file reset calls pass True to clear them.
        If ClearDGVPreView = True Then
            DGVPreView.Rows.Clear()
        End If
        DGVSetupMA.Rows.Clear()
        DGVSetupDienst.Rows.Clear()

        'GoogleCal--------------------------------------------------------------------------------------
        If My.Computer.FileSystem.FileExists(GoogleFile) Then
            s = My.Computer.FileSystem.ReadAllText(GoogleFile)
            If s.Contains(".ics") = False Then
                GoogleCalMIDEZOLink = Replace(s, vbCrLf, "")
                GoogleCalMIDEZOLink = Replace(GoogleCalMIDEZOLink, vbCr, "")
                GoogleCalMIDEZOLink = Replace(GoogleCalMIDEZOLink, vbLf, "")

                RichTextBoxGoogleLink.Text = GoogleCalMIDEZOLink
            End If
        End If

        'MA---------------------------------------------------------------------------------------------
        If My.Computer.FileSystem.FileExists(MAFile) Then
            s = My.Computer.FileSystem.ReadAllText(MAFile)
            ArrayLines = Split(CStr(s), vbCrLf)
            ' The first line must be the literal "Header", otherwise the file counts as an older
            ' format. It is renamed to .old, overwriting an earlier .old, and ReadSetup(True)
            ' starts over. Since MAFile no longer exists, that run loads the defaults, and Exit
            ' Sub stops this run.
            If ArrayLines(0) <> "Header" Then
                'File Old-->reset
                'delete Setup and ReadSetup
                My.Computer.FileSystem.MoveFile(MAFile, MAFile + ".old", True)
                ToolStripStatusLabel1.Text = "Altes Ini-File...setze zurück..."
                ToolStripStatusLabel1.BackColor = Color.Yellow
                ReadSetup(True)
                Exit Sub
            End If
            'Header: Spaltennamen
            ArraySplitSek = Split(CStr(ArrayLines(1)), "#")
            For i As Integer = 0 To UBound(ArraySplitSek) - 1
                If Len(ArraySplitSek(i)) > 0 Then
                    'Spaltennamen mit Spaltennummer
                    If DictHeader.Exists(ArraySplitSek(i)) = False Then
                        DictHeader.Add(ArraySplitSek(i), i)
                    End If
                End If
            Next

            ' Data rows start at index 2, after the marker and the header line. As with the
            ' fields, the last element of ArrayLines is never read.
            For i As Integer = 2 To UBound(ArrayLines) - 1
                If Len(ArrayLines(i)) > 0 Then
                    ArraySplitSek = Split(CStr(ArrayLines(i)), "#")

                    'MailTo
                    If DictHeader.Exists(DGVColSetUpMailTo.Name) = True Then
                        ' For a name that appears twice, the first row's mail value is kept.
                        If newDictNameMailTo.Exists(ArraySplitSek(DictHeader(DGVColSetUpName.Name))) = False Then
                            newDictNameMailTo.Add(ArraySplitSek(DictHeader(DGVColSetUpName.Name)), ArraySplitSek(DictHeader(DGVColSetUpMailTo.Name)))
                        End If
                    End If

                    'FileNames
                    If DictHeader.Exists(DGVColSetUpName.Name) = True Then
                        If newDictNameFileNames.Exists(ArraySplitSek(DictHeader(DGVColSetUpName.Name))) = False Then
                            'Filterung für leere zeilen-->leere Ini-Datei
                            If Len(ArraySplitSek(DictHeader(DGVColSetUpName.Name))) > 2 Then
                                newDictNameFileNames.Add(ArraySplitSek(DictHeader(DGVColSetUpName.Name)), ArraySplitSek(DictHeader(DGVSetupUpNameFile.Name)))
                            End If
                        End If
                    End If

                    'NotAbbilities
                    If DictHeader.Exists(DGVColSetUpName.Name) And DictHeader.Exists(DGVSetupFr.Name) Then
                        bolWriteNot = False
                        intColNr = 0
                        'Reset Array
                        WeekDay = Nothing
                        ' The first pass counts unchecked days so that WeekDay can be sized
                        ' exactly; a field reading "False" counts.
                        For col As Object = DictHeader(DGVSetupMo.Name) To DictHeader(DGVSetupFr.Name)
                            If Not CBool(ArraySplitSek(col)) Then
                                intColNr += 1
                            End If
                        Next
                        ' With zero unchecked days this becomes ReDim WeekDay(-1), an empty array,
                        ' and bolWriteNot stays False, so nothing is stored.
                        ReDim WeekDay(intColNr - 1)

                        If intColNr > 0 Then
                            intColNr = 0
                            ' The second pass fills the array in column order. Example: Mo
                            ' "False", Di "True", Mi "False", Do "True", Fr "True" gives a count
                            ' of 2 and WeekDay {Monday, Wednesday}.
                            For col As Object = DictHeader(DGVSetupMo.Name) To DictHeader(DGVSetupFr.Name)
                                If Not CBool(ArraySplitSek(col)) Then
                                    ' The field index is compared with each day's header index, so
                                    ' a day is identified by its column, not by its position in
                                    ' WeekDay.
                                    Select Case col
                                        Case DictHeader(DGVSetupMo.Name)
                                            WeekDay(intColNr) = FirstDayOfWeek.Monday
                                            intColNr += 1
                                        Case DictHeader(DGVSetupDi.Name)
                                            WeekDay(intColNr) = FirstDayOfWeek.Tuesday
                                            intColNr += 1
                                        Case DictHeader(DGVSetupMi.Name)
                                            WeekDay(intColNr) = FirstDayOfWeek.Wednesday
                                            intColNr += 1
                                        Case DictHeader(DGVSetupDo.Name)
                                            WeekDay(intColNr) = FirstDayOfWeek.Thursday
                                            intColNr += 1
                                        Case DictHeader(DGVSetupFr.Name)
                                            WeekDay(intColNr) = FirstDayOfWeek.Friday
                                            intColNr += 1
                                    End Select
                                    bolWriteNot = True
                                End If
                            Next
                        End If

                        If bolWriteNot Then
                            If newDictNameNotAvailable.Exists(ArraySplitSek(DictHeader(DGVColSetUpName.Name))) = False Then
                                newDictNameNotAvailable.Add(ArraySplitSek(DictHeader(DGVColSetUpName.Name)), WeekDay)
                            End If
                        End If
                    End If

                    'Specials ICAL
                    bolSpecial = False
                    ' The fields from the special column up to the last one before the trailing
                    ' '#' form the extra calendar entry. They are stored only if at least one of
                    ' them is non-empty.
                    If DictHeader.Exists(DGVSetupUpNameFileSpecial.Name) Then
                        'prüfe ob Werte befüllt sind
                        For col As Object = DictHeader(DGVSetupUpNameFileSpecial.Name) To UBound(ArraySplitSek) - 1
                            If Len(ArraySplitSek(col)) > 0 Then
                                bolSpecial = True
                                Exit For
                            End If
                        Next

                        If bolSpecial Then
                            'leerstring für dic add
                            FieldValues = Nothing
                            ' The array size is the number of fields from the special column to
                            ' UBound-1. Example: special column 8 and UBound 19 give ReDim
                            ' FieldValues(10), eleven slots for fields 8 to 18.
                            ReDim FieldValues(UBound(ArraySplitSek) - DictHeader(DGVSetupUpNameFileSpecial.Name) - 1)
                            intColNr = 0
                            For col As Object = DictHeader(DGVSetupUpNameFileSpecial.Name) To UBound(ArraySplitSek) - 1
                                FieldValues(intColNr) = ArraySplitSek(col) + ""

                                intColNr += 1
                            Next
                            ' There is no Exists check here. For a repeated name, Add raises an
                            ' error that On Error Resume Next skips, so the first entry stays.
                            newDictSpecialICAL.Add(ArraySplitSek(DictHeader(DGVColSetUpName.Name)), FieldValues)
                        End If
                    End If
                End If
            Next

            ToolStripStatusLabel1.Text = "MA Ini-File gelesen."
            ToolStripStatusLabel1.BackColor = Color.LightGreen
        Else
            'Ansonsten fixe Werte setzen
            newDictNameMailTo.Add("Anna B.", "anna.b@praxis.example")
            newDictNameFileNames.Add("Lena K.", "C:\Temp\ImportToGoogleCalendar_Lena.ics")
            newDictNameFileNames.Add("Petra M.", "C:\Temp\ImportToGoogleCalendar_Petra_M.ics")
            newDictNameFileNames.Add("Anna B.", "C:\Temp\ImportToGoogleCalendar_Anna_B.ics")
            newDictNameFileNames.Add("Sofia R.", "C:\Temp\ImportToGoogleCalendar_Sofia.ics")
            newDictNameNotAvailable.Add("Anna B.", New FirstDayOfWeek() {FirstDayOfWeek.Monday, FirstDayOfWeek.Tuesday, FirstDayOfWeek.Wednesday})
            newDictNameNotAvailable.Add("Sofia R.", New FirstDayOfWeek() {FirstDayOfWeek.Thursday})
            newDictSpecialICAL.Add("Anna B.", New String() {"C:\Temp\ImportToGoogleCalendar_Tom.ics", "07:00", "08:00", "Tom Kinder Bringen", "07:00", "08:00", "Tom Kinder Bringen", "16:30", "17:30", "Tom Kinder Holen", "tom.b@firma.example"})
            ToolStripStatusLabel1.Text = "Interne Mitarbeiter Daten gelesen."
            ToolStripStatusLabel1.BackColor = Color.LightGreen
        End If

        ' Maps the fixed shift names to their preview column index; "Spät 2" shares the column of
        ' "Spät".
        newDictPreviewFixeDiensteColumn.Add("Früh", PreviewFrueh.Index)
        newDictPreviewFixeDiensteColumn.Add("Normal", PreviewNormal.Index)
        newDictPreviewFixeDiensteColumn.Add("Spät", PreviewSpaet.Index)
        newDictPreviewFixeDiensteColumn.Add("Spät 2", PreviewSpaet.Index)

        'DIENSTE--------------------------------------------------------------------------------------------
        If My.Computer.FileSystem.FileExists(DienstFile) Then
            s = My.Computer.FileSystem.ReadAllText(DienstFile)
            ArrayLines = Split(CStr(s), vbCrLf)

            'Header DIC
            DictHeader.RemoveAll

            ' This is the same old-format check as for the employee file, and the new run rereads
            ' the employee file too.
            If ArrayLines(0) <> "Header" Then
                'File Old-->reset
                'delete Setup and ReadSetup
                My.Computer.FileSystem.MoveFile(DienstFile, DienstFile + ".old", True)
                ToolStripStatusLabel1.Text = "Altes Ini-File...setze zurück..."
                ToolStripStatusLabel1.BackColor = Color.Yellow
                ReadSetup(True)
                Exit Sub
            End If

            ArraySplitSek = Split(CStr(ArrayLines(1)), "#")
            For i As Integer = 0 To UBound(ArraySplitSek) - 1
                If Len(ArraySplitSek(i)) > 0 Then
                    'Spaltennamen mit Spaltennummer
                    If DictHeader.Exists(ArraySplitSek(i)) = False Then
                        DictHeader.Add(ArraySplitSek(i), i)
                    End If
                End If
            Next

            ' Two slots per shift: start time and end time.
            FieldValues = Nothing
            ReDim FieldValues(1)
            For i As Integer = 2 To UBound(ArrayLines) - 1
                If Len(ArrayLines(i)) > 0 Then
                    ' Only lines with at least one '#' are parsed. The first occurrence of a shift
                    ' name wins, and its color and special flag are stored only along with it.
                    If ArrayLines(i).Contains("#") Then
                        ArraySplitSek = Split(CStr(ArrayLines(i)), "#")
                        If newDictDiensteNamen.Exists(ArraySplitSek(DictHeader(DGVSetupDiensteDienst.Name))) = False Then
                            FieldValues(0) = ArraySplitSek(DictHeader(DGVSetupDiensteStart.Name))
                            FieldValues(1) = ArraySplitSek(DictHeader(DGVSetupDiensteEnde.Name))
                            newDictDiensteNamen.Add(ArraySplitSek(DictHeader(DGVSetupDiensteDienst.Name)), FieldValues)
                            'Farbe
                            If Len(ArraySplitSek(DictHeader(DGVSetupDiensteFarbe.Name))) = 0 Then
                                newDictDiensteColor.Add(ArraySplitSek(DictHeader(DGVSetupDiensteDienst.Name)), "PaleVioletRed")
                            Else
                                newDictDiensteColor.Add(ArraySplitSek(DictHeader(DGVSetupDiensteDienst.Name)), ArraySplitSek(DictHeader(DGVSetupDiensteFarbe.Name)))
                            End If

                            ' The special field is converted to Boolean implicitly. Only shifts
                            ' flagged true get an entry, so a missing entry means not special.
                            If ArraySplitSek(DictHeader(DGVSetupDiensteSpecial.Name)) Then
                                newDictSpecialDienste.Add(ArraySplitSek(DictHeader(DGVSetupDiensteDienst.Name)), CBool(ArraySplitSek(DictHeader(DGVSetupDiensteSpecial.Name))))
                            End If
                        End If
                    End If
                End If
            Next

            ToolStripStatusLabel1.Text = "Dienste Ini-File gelesen."
            ToolStripStatusLabel1.BackColor = Color.LightGreen
        Else
            ' These are the defaults used when no shift file exists. Colors are stored as known
            ' color names, the form Color.FromName reads below.
            newDictDiensteNamen.Add("Früh", New String() {"07:00", "16:30"})
            newDictDiensteColor.Add("Früh", "Green")
            newDictDiensteNamen.Add("Normal", New String() {"07:30", "17:00"})
            newDictDiensteColor.Add("Normal", "Yellow")
            newDictDiensteNamen.Add("Spät", New String() {"08:00", "17:30"})
            newDictDiensteColor.Add("Spät", "LightSkyBlue")
            newDictDiensteNamen.Add("Spät 2", New String() {"08:30", "18:00"})
            newDictDiensteColor.Add("Spät 2", "DarkCyan")
            newDictDiensteNamen.Add("Abwesend", New String() {"00:00", "00:00"})
            newDictDiensteColor.Add("Abwesend", "Silver")
            newDictDiensteNamen.Add("Ferien", New String() {"00:00", "00:00"})
            newDictDiensteColor.Add("Ferien", "HotPink")
            newDictDiensteNamen.Add("Kompensation", New String() {"00:00", "00:00"})
            newDictDiensteColor.Add("Kompensation", "Red")
            newDictDiensteNamen.Add("Fortbildung", New String() {"07:00", "16:30"})
            newDictDiensteColor.Add("Fortbildung", "Orange")
            newDictDiensteNamen.Add("Teamsitzung", New String() {"07:00", "07:30"})
            newDictDiensteColor.Add("Teamsitzung", "DeepSkyBlue")
            newDictDiensteNamen.Add("Büro", New String() {"07:30", "17:00"})
            newDictDiensteColor.Add("Büro", "LightGreen")
            newDictDiensteNamen.Add("Rapport", New String() {"07:30", "08:00"})
            newDictDiensteColor.Add("Rapport", "Aquamarine")

            ToolStripStatusLabel1.Text = "Interne Dienste Daten gelesen."
            ToolStripStatusLabel1.BackColor = Color.LightGreen
        End If
        ' Büro, Rapport and Teamsitzung get a fixed special flag whatever either source said:
        ' False for Büro, True for the other two. Because they are always keys here, their names
        ' become read-only below.
        If newDictSpecialDienste.Exists("Büro") = False Then
            newDictSpecialDienste.Add("Büro", False)
        Else
            newDictSpecialDienste("Büro") = False
        End If
        If newDictSpecialDienste.Exists("Rapport") = False Then
            newDictSpecialDienste.Add("Rapport", True)
        Else
            newDictSpecialDienste("Rapport") = True
        End If
        If newDictSpecialDienste.Exists("Teamsitzung") = False Then
            newDictSpecialDienste.Add("Teamsitzung", True)
        Else
            newDictSpecialDienste("Teamsitzung") = True
        End If

        ' Counter is the index of the row just added. It matches because both grids were cleared
        ' at the start and rows are added in dictionary order.
        Counter = 0
        For Each s In newDictDiensteNamen
            DictValue = newDictDiensteNamen(s)

            'fill visuell
            DGVDienst.Rows.Add(s, DictValue(0), DictValue(1))
            SetDGVRowColor(s, DGVDienst, True, 0, Counter)

            ' Shifts with no entry in newDictSpecialDienste show the special box unchecked.
            bolSpecialDienst = False
            If newDictSpecialDienste.Exists(s) Then
                bolSpecialDienst = newDictSpecialDienste(s)
            End If
            DGVSetupDienst.Rows.Add(s, DictValue(0), DictValue(1), newDictDiensteColor(s), bolSpecialDienst)
            SetDGVRowColor(s, DGVSetupDienst, True, 0, Counter)

            ' Names used as fixed preview columns or listed as special are locked against
            ' renaming. For the three forced-special shifts the special checkbox is locked too.
            If newDictPreviewFixeDiensteColumn.Exists(s) Or newDictSpecialDienste.Exists(s) Then
                DGVSetupDienst.Item(DGVSetupDiensteDienst.Index, Counter).ReadOnly = True
                DGVSetupDienst.Item(DGVSetupDiensteDienst.Index, Counter).ToolTipText = "Dieser Dienstname kann nicht geändert werden."
                Select Case s
                    Case "Büro"
                        DGVSetupDienst.Item(DGVSetupDiensteSpecial.Index, Counter).ReadOnly = True
                    Case "Rapport"
                        DGVSetupDienst.Item(DGVSetupDiensteSpecial.Index, Counter).ReadOnly = True
                    Case "Teamsitzung"
                        DGVSetupDienst.Item(DGVSetupDiensteSpecial.Index, Counter).ReadOnly = True
                    Case "Spät 2"
                        DGVDienst.Item(DienstDienst.Index, Counter).ToolTipText = "Dieser Dienst gilt nur für Montag!"
                        DGVSetupDienst.Item(DGVSetupDiensteDienst.Index, Counter).ToolTipText = "Dieser Dienstname kann nicht geändert werden." & vbNewLine & "Dieser Dienst gilt nur für Montag!"
                End Select
                Application.DoEvents()
            End If
            ' For Büro, the setup-grid tooltip combines the lock note with the text just set on
            ' DGVDienst, replacing the tooltip set above.
            If s = "Büro" Then
                DGVDienst.Item(DienstDienst.Index, Counter).ToolTipText = "Spezielle Zusätzliche Aufgaben von Chef MPA"
                DGVSetupDienst.Item(DGVSetupDiensteDienst.Index, Counter).ToolTipText = "Dieser Dienstname kann nicht geändert werden." & vbNewLine & DGVDienst.Item(DienstDienst.Index, Counter).ToolTipText
            End If
            Counter += 1
        Next

        'MA für PreviewDGV-----------------------------------------------------------------
        'Dynamische Spalten entfernen
        For i As Integer = DGVPreView.Columns.Count - 1 To PreviewSpaet.Index + 1 Step -1
            DGVPreView.Columns.Remove(DGVPreView.Columns(i).Name)
        Next

        ' After the removal, the column count is the index the next added column gets. Example:
        ' with PreviewSpaet at index 3, Counter starts at 4 and an employee "A B" gets the column
        ' "AB_4".
        Counter = DGVPreView.Columns.Count
        ' Only employees with a stored file name get a preview column and a setup row, in the
        ' insertion order of newDictNameFileNames.
        For Each s In newDictNameFileNames
            'Visuell DGV.RowHeader
            DGVMPAName.Rows.Add(s)

            newDictNamenPreviewColumn.Add(s, Counter)

            'add Visuell DGV.Columns
            Dim loCol As New DataGridViewTextBoxColumn
            loCol.HeaderText = s
            loCol.Name = Replace(s, " ", "") & "_" & Counter.ToString
            DGVPreView.Columns.Add(loCol)

            Counter += 1

            'add SetupDGV
            'Switches Notabbilities
            Dim Mo, Di, Mi, Do_, Fr As Boolean
            ' Every day starts as available (checked), and each day listed in
            ' newDictNameNotAvailable is then unchecked.
            Mo = True : Di = True : Mi = True : Do_ = True : Fr = True
            If newDictNameNotAvailable.Exists(s) Then
                DictValue = newDictNameNotAvailable(s)
                For i As Integer = 0 To UBound(DictValue)
                    Select Case DictValue(i)
                        Case FirstDayOfWeek.Monday
                            Mo = False
                        Case FirstDayOfWeek.Tuesday
                            Di = False
                        Case FirstDayOfWeek.Wednesday
                            Mi = False
                        Case FirstDayOfWeek.Thursday
                            Do_ = False
                        Case FirstDayOfWeek.Friday
                            Fr = False
                    End Select
                Next
            End If
            ' Cell values are given by position: name, mail, the five weekday switches, then the
            ' file name.
            DGVSetupMA.Rows.Add(s, newDictNameMailTo(s), Mo, Di, Mi, Do_, Fr, newDictNameFileNames(s))
            If newDictSpecialICAL.Exists(s) Then
                DictValue = newDictSpecialICAL(s)
                For i As Integer = 0 To UBound(DictValue)
                    ' The special calendar fields go into the columns right after the file-name
                    ' column, one per array element. Rows.Count - 2 is taken as the row just
                    ' added.
                    DGVSetupMA.Item(DGVSetupUpNameFile.Index + i + 1, DGVSetupMA.Rows.Count - 2).Value = DictValue(i)
                Next
            End If

            ' Each weekday cell's displayed checkbox state is read. An unchecked day is shaded
            ' with the color of the "Abwesend" shift, and a checked one returns to the default
            ' color.
            For i As Integer = DGVSetupMo.Index To DGVSetupFr.Index
                If Convert.ToBoolean(DGVSetupMA.Item(i, DGVSetupMA.Rows.Count - 2).EditedFormattedValue) = True Then
                    DGVSetupMA.Item(i, DGVSetupMA.Rows.Count - 2).Style.BackColor = Color.Empty
                Else
                    DGVSetupMA.Item(i, DGVSetupMA.Rows.Count - 2).Style.BackColor = Color.FromName(newDictDiensteColor("Abwesend"))
                End If
            Next
        Next
    End Sub

End Class
