Imports Dienstplan

''' <summary>The rules that the jobs rest on: setup files, the preview's months, the ICS text, Google and the saved entries.</summary>
<Collection("UI")>
Public Class RuleTests

    Private Shared Sub WriteSetup(name As String, ParamArray lines As String())
        Directory.CreateDirectory(App.SetupPath)
        File.WriteAllText(Path.Combine(App.SetupPath, name), String.Join(vbCrLf, lines) & vbCrLf)
    End Sub

    ''' <summary>
    ''' The second line of the staff file holds the grid's column names, each followed by '#'. A
    ''' data line fills the columns in this order, so a full row has 19 fields: index 0 is the name
    ''' and index 18 is the last column.
    ''' </summary>
    Private Const StaffColumns = "DGVColSetUpName#DGVColSetUpMailTo#DGVSetupMo#DGVSetupDi#DGVSetupMi#DGVSetupDo#DGVSetupFr#DGVSetupUpNameFile#DGVSetupUpNameFileSpecial#Column2#Column3#Column11#Column4#Column5#Column12#Column6#Column7#Column8#Column9#"

    <Fact>
    Public Sub SavedSetupFilesGiveStaffDaysOffSpecialColumnsAndDuties()
        App.Clean()
        ' The first row has Monday set to False, and the second has Friday set to False. These
        ' flags become day-off colours in the preview. Only the second row has a special file,
        ' times and a title.
        WriteSetup("Mitarbeiter.ini", "Header", StaffColumns,
                   "Lena K.#lena@praxis.example#False#True#True#True#True#C:\Temp\Lena.ics##",
                   "Tom B.##True#True#True#True#False#C:\Temp\Tom.ics#C:\Temp\Tom_Fix.ics#07:00#08:00#Bringen#######tom@firma.example#")
        ' The third duty has an empty colour field and its special flag set to True, which shows
        ' the colour an uncoloured duty gets.
        WriteSetup("Dienste.ini", "Header", "DGVSetupDiensteDienst#DGVSetupDiensteStart#DGVSetupDiensteEnde#DGVSetupDiensteFarbe#DGVSetupDiensteSpecial#",
                   "Früh#07:00#16:30#Green#False#", "Abwesend#00:00#00:00#Silver#False#", "Labor#09:00#12:00##True#")
        Using App As New App()
            Assert.Equal("Lena K.|Tom B.", App.Get(Function(f) String.Join("|", From r As DataGridViewRow In f.DGVMPAName.Rows Select CStr(r.Cells(0).Value))))
            ' The first person's Monday flag is False, so that day is Silver, while Tuesday,
            ' flagged True, has no colour.
            Assert.Equal(Color.Silver, App.CellColor(App.PreviewRowOn(2), App.Column("Lena K.")))
            Assert.Equal(Color.Empty, App.CellColor(App.PreviewRowOn(3), App.Column("Lena K.")))
            ' The second person's Friday flag is False, so Friday is Silver in that column.
            Assert.Equal(Color.Silver, App.CellColor(App.PreviewRowOn(6, 7), App.Column("Tom B.")))
            ' The special entry starts at field 8 of the row. Index 0 is field 8 (the special
            ' file), index 3 is field 11 (the title) and index 10 is field 18 (the mail address in
            ' the last column).
            Assert.Equal("C:\Temp\Tom_Fix.ics|Bringen|tom@firma.example", App.Get(Function(f) String.Join("|", {f.newDictSpecialICAL("Tom B.")(0), f.newDictSpecialICAL("Tom B.")(3), f.newDictSpecialICAL("Tom B.")(10)})))
            ' Column2 holds field 9, so Column2.Index + 2 is field 11, where the title sits in row
            ' 1.
            Assert.Equal("Bringen", App.Get(Function(f) f.DGVSetupMA.Item(f.Column2.Index + 2, 1).Value))
            ' A person whose special-file field is empty gets no special entry at all.
            Assert.False(App.Get(Function(f) f.newDictSpecialICAL.Exists("Lena K.")))
            ' An empty colour field is read as PaleVioletRed.
            Assert.Equal("PaleVioletRed", App.Get(Function(f) f.newDictDiensteColor("Labor")))
            Assert.True(App.Get(Function(f) f.newDictSpecialDienste("Labor")))
            ' Duties keep the order of the file, including the one that starts and ends at 00:00.
            Assert.Equal("Früh|Abwesend|Labor", App.Get(Function(f) String.Join("|", From r As DataGridViewRow In f.DGVDienst.Rows Select CStr(r.Cells(0).Value))))
        End Using
    End Sub

    <Fact>
    Public Sub NameThatBeginsAnotherIsAddedAndRemovedWhole()
        App.Clean()
        ' The second name is a prefix of the first, so any removal that matched on text could also
        ' hit the longer name.
        WriteSetup("Mitarbeiter.ini", "Header", StaffColumns, "Anna B.##True#True#True#True#True#C:\Temp\AnnaB.ics##", "Anna##True#True#True#True#True#C:\Temp\Anna.ics##")
        Using App As New App()
            Dim Wednesday = App.PreviewRowOn(4, 7)
            App.AddDuty("Früh", Wednesday, App.Column("Anna B."))
            App.AddDuty("Früh", Wednesday, App.Column("Anna"))
            ' This is a function, so each call reads the cell again after the grid has changed.
            Dim Frueh = Function() App.Get(Function(f) f.DGVPreView.Item(f.PreviewFrueh.Index, Wednesday).Value)
            ' Both names share one Früh cell, joined with " / " in the order they were added.
            Assert.Equal("Anna B. / Anna", Frueh())
            ' Rows.Count - 2 skips the grid's trailing new-entry row and picks the entry added
            ' last.
            App.Do(Sub(f) f.DGVZuSchreibendeDienste.CurrentCell = f.DGVZuSchreibendeDienste.Item(0, f.DGVZuSchreibendeDienste.Rows.Count - 2))
            App.Click(Function(f) f.ButtonDelSelDienst)
            ' Only the shorter name is taken out, and the longer name that begins with it stays
            ' whole.
            Assert.Equal("Anna B.", Frueh())
        End Using
    End Sub

    <Fact>
    Public Sub SetupFilesWithoutHeaderAreSetAsideForTheBuiltInSetup()
        App.Clean()
        ' Neither file starts with the "Header" line that the other tests write.
        WriteSetup("Mitarbeiter.ini", "Name#", "Max M.#")
        WriteSetup("Dienste.ini", "Früh#07:00#16:30#Green#False#")
        Using App As New App()
            ' These counts, 4 staff and 11 duties, match the built-in setup seen at a normal
            ' start.
            Assert.Equal(4, App.Get(Function(f) f.DGVMPAName.Rows.Count))
            Assert.Equal(11, App.Get(Function(f) f.DGVDienst.Rows.Count))
            ' Each rejected file is renamed with ".old" appended rather than deleted, so its
            ' content is still on disk.
            For Each Name In {"Mitarbeiter.ini", "Dienste.ini"}
                Assert.False(File.Exists(Path.Combine(App.SetupPath, Name)), Name)
                Assert.True(File.Exists(Path.Combine(App.SetupPath, Name & ".old")), Name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PreviewRunsToTheEndOfTheFollowingMonth()
        Using App = Dienstplan.Tests.App.Start()
            ' The delete-all button shows a dialog, and OK is the answer given to it.
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonDelAllDienste)
            App.Do(Sub(f) f.CheckBoxAddRapport.Checked = False)
            ' February of a common and of a leap year, a month of 30 days, and the turn of the year.
            For Each Test In {({"2027/02/10", "2027/03/31", "50"}), ({"2028/02/20", "2028/03/31", "41"}), ({"2027/04/15", "2027/05/31", "47"}), ({"2027/12/15", "2028/01/31", "48"})}
                ' The preview runs from the chosen day to the last day of the next month.
                ' 2027/02/10 gives 19 February days + 31 = 50. The leap year 2028/02/20 gives 10 +
                ' 31 = 41. 2027/04/15 gives 16 + 31 = 47. 2027/12/15 gives 17 + 31 = 48 across the
                ' year end.
                App.Do(Sub(f) f.MonthCalendar1.SetDate(CDate(Test(0))))
                ' Every reread shows a dialog, so an answer is set before each click.
                App.Expect(DialogResult.OK)
                App.Click(Function(f) f.ButtonReread)
                ' The first row is the chosen day itself, not the first of its month.
                Assert.Equal(Test(0), App.Datum(0))
                Dim Count = App.Get(Function(f) f.DGVPreView.Rows.Count)
                Assert.Equal(Test(1), App.Datum(Count - 1))
                Assert.Equal(CInt(Test(2)), Count)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub WholeDayRangeIsMarkedAndRemovedBackToTheDaysOff()
        Using App = Dienstplan.Tests.App.Start()
            Dim Monday = App.PreviewRowOn(2, 7)
            Dim Anna = App.Column("Anna B.")
            ' One entry spans four rows of one column, from the start cell to the end cell.
            App.AddDuty("Ferien", Monday, Anna, Monday + 3, Anna)
            ' A whole-day absence colours every day of its range HotPink, days off included.
            For Row = Monday To Monday + 3
                Assert.Equal(Color.HotPink, App.CellColor(Row, Anna))
            Next
            ' Removing that single entry undoes the whole range.
            App.Do(Sub(f) f.DGVZuSchreibendeDienste.CurrentCell = f.DGVZuSchreibendeDienste.Item(0, f.DGVZuSchreibendeDienste.Rows.Count - 2))
            App.Click(Function(f) f.ButtonDelSelDienst)
            ' The first three days go back to the Silver of the setup's days off, and the fourth
            ' goes back to no colour. Removal therefore restores the setup colouring instead of
            ' clearing every cell.
            For Row = Monday To Monday + 2
                Assert.Equal(Color.Silver, App.CellColor(Row, Anna))
            Next
            Assert.Equal(Color.Empty, App.CellColor(Monday + 3, Anna))
        End Using
    End Sub

    <Fact>
    Public Sub CreateWritesTheIcsTextAndFollowsTheGoogleRules()
        Using App = Dienstplan.Tests.App.Start()
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonDelAllDienste)
            ' NextMonday is one week after Monday, and Thursday falls in the same week as Monday.
            Dim Monday = App.PreviewRowOn(2, 7), NextMonday = App.PreviewRowOn(2, 14), Thursday = App.PreviewRowOn(5, 7)
            ' This turns yyyy/MM/dd into the yyyyMMdd form used in the ICS date lines.
            Dim Day = Function(row As Integer) App.Datum(row).Replace("/", "")
            ' The fields are name, date, duty, start, end, end date and title. The first line uses
            ' an unpadded date and the times 7.3 and 17 to exercise padding.
            Dim Lines = {"Lena K.|2027/1/5|Normal|7.3|17||",
                         "Petra M.|" & App.Datum(Monday) & "|Ferien|00:00|00:00|" & App.Datum(Monday + 2) & "|",
                         "Alle MPA|" & App.Datum(Monday) & "|Teamsitzung|07:00|07:30||Teamsitzung",
                         "Alle MPA|" & App.Datum(NextMonday) & "|Fortbildung|07:00|16:30||Fortbildung",
                         "Anna B.|" & App.Datum(Thursday) & "|Früh|07:00|16:30||"}
            ' Pasted columns are tab-separated, so each "|" becomes a tab.
            App.Do(Sub(f) Clipboard.SetText(String.Join(vbCrLf, Lines).Replace("|", vbTab)))
            App.Key(Function(f) f.DGVZuSchreibendeDienste, Keys.Control Or Keys.V)
            ' The Excel box in the dialog is unticked, so only ICS and Google output follow.
            App.Expect(DialogResult.OK, Sub(d) CType(d, FormAskForAdd).CheckBoxCreatExcel.Checked = False)
            App.Click(Function(f) f.ButtonCreateICS)
            ' Dates and times are padded to yyyyMMdd and HHmmss; a whole day runs from its date to its end date.
            Dim All = File.ReadAllText(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_VELLATEC.ics"))
            ' Worked padding: 2027/1/5 becomes 20270105, 7.3 becomes hour 07, minute 03, seconds
            ' 00 (070300), and 17 becomes 170000.
            Assert.Contains("DTSTART:20270105T070300" & vbCrLf & "DTEND:20270105T170000" & vbCrLf, All)
            ' In the ICS text, a whole day's DTEND is the entered end date itself, Monday + 2.
            Assert.Contains("DTSTART;VALUE=Date:" & Day(Monday) & vbCrLf & "DTEND;VALUE=Date:" & Day(Monday + 2) & vbCrLf, All)
            ' A person's file has the rows for all staff, and no one else's.
            Dim Lena = File.ReadAllText(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_Lena.ics"))
            Assert.Contains("SUMMARY:Alle MPA Teamsitzung", Lena)
            Assert.DoesNotContain("Petra M.", Lena)
            ' The fixed-shift file has Anna's Früh with the times and title of her settings.
            Dim Tom = File.ReadAllText(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_Tom.ics"))
            ' A Früh on Thursday yields an entry in the fixed-shift file with the setup's 07:00 to
            ' 08:00, not the duty's 07:00 to 16:30.
            Assert.Contains("SUMMARY:Tom Kinder Bringen" & vbCrLf & "DESCRIPTION:Tom Kinder Bringen" & vbCrLf & "DTSTART:" & Day(Thursday) & "T070000" & vbCrLf & "DTEND:" & Day(Thursday) & "T080000" & vbCrLf, Tom)
            ' Google: a whole day ends the day after; all-staff rows skip a day off, but for Fortbildung.
            Dim Iso = Function(row As Integer) App.Datum(row).Replace("/", "-")
            ' In Google, the three-day absence ends on the day after its last day, so the end is
            ' Monday + 2 plus one day.
            Assert.Contains("Petra M. Ferien |" & Iso(Monday) & "|" & CDate(App.Datum(Monday + 2)).AddDays(1).ToString("yyyy-MM-dd"), App.CalendarEvents("Petra M."))
            ' A person's copy of an all-staff entry is titled with that person's name, a slash and
            ' the all-staff name.
            Assert.Contains(App.CalendarEvents("Lena K."), Function(e) e.StartsWith("Lena K./Alle MPA Teamsitzung|"))
            ' In the built-in setup this person is off on Mondays, so the Monday team meeting is
            ' skipped, while the Fortbildung on the next Monday is still added.
            Assert.DoesNotContain(App.CalendarEvents("Anna B."), Function(e) e.Contains("Teamsitzung"))
            Assert.Contains(App.CalendarEvents("Anna B."), Function(e) e.StartsWith("Anna B./Alle MPA Fortbildung|"))
        End Using
    End Sub

    <Fact>
    Public Sub OnlyWholeDayHolidaysOutsideTheExceptionsAreColoured()
        App.Clean()
        ' First is the first of next month and the preview's first row, so row d holds
        ' First.AddDays(d), and rows 7 to 11 hold the five events below.
        Dim First = New Date(Today.Year, Today.Month, 1).AddMonths(1)
        Dim Holidays = "Feiertage in der Schweiz"
        ' Whole-day events run from one date to the next. This one carries the statutory-holiday
        ' description.
        App.AddCalendarEvent(Holidays, "Feiertag A", App.Day(First.AddDays(7)), App.Day(First.AddDays(8)), "Gesetzlicher Feiertag")
        App.AddCalendarEvent(Holidays, "Heiligabend", App.Day(First.AddDays(8)), App.Day(First.AddDays(9)))
        App.AddCalendarEvent(Holidays, "Feiertag B", App.Day(First.AddDays(9)), App.Day(First.AddDays(10)), "Feiertag oder Gedenktag in einigen Regionen (Luzern)")
        App.AddCalendarEvent(Holidays, "Feiertag C", App.Day(First.AddDays(10)), App.Day(First.AddDays(11)), "Feiertag oder Gedenktag in einigen Regionen (Thurgau)")
        ' This event has clock times, so it is not a whole day.
        App.AddCalendarEvent(Holidays, "Feiertag D", App.Time(First.AddDays(11).AddHours(9)), App.Time(First.AddDays(11).AddHours(10)))
        Using App As New App()
            Dim Colors = Enumerable.Range(7, 5).Select(Function(d) App.Get(Function(f) f.DGVPreView.Rows(d).DefaultCellStyle.BackColor)).ToArray()
            ' Weekend rows are LightGray, so that colour counts as none and the result does not
            ' depend on the weekday. The expected colours are NavajoWhite for the first and fourth
            ' events, and none for the named exception, the first region and the timed event.
            Assert.Equal({Color.NavajoWhite, Color.Empty, Color.Empty, Color.NavajoWhite, Color.Empty}, Colors.Select(Function(c) If(c = Color.LightGray, Color.Empty, c)))
            ' The coloured row carries the holiday's title as its tooltip.
            Assert.Equal("Feiertag A", App.Get(Function(f) f.DGVPreView.Item(0, 7).ToolTipText))
        End Using
    End Sub

    <Fact>
    Public Sub RestoredEntriesOfUnknownStaffAreReportedAndThePreviewStartsNextMonth()
        App.Clean()
        Directory.CreateDirectory(App.SetupPath)
        ' The first line holds a date. It is followed by one entry for a person of the built-in
        ' staff and one for a person who is not in it.
        File.WriteAllText(Path.Combine(App.SetupPath, "SavedDienste.ini"), "2030/03/01#" & vbCrLf & "Lena K.#2030/03/04#Früh#07:00#16:30###" & vbCrLf & "Max M.#2030/03/05#Früh#07:00#16:30###" & vbCrLf)
        Using App As New App(DialogResult.Yes, DialogResult.OK)
            ' Each unknown name is listed after a "- " prefix.
            Assert.Contains("- Max M.", App.ShownText)
            ' Only the known person's entry comes back, with empty end-date and title fields.
            Assert.Equal({"Lena K.|2030/03/04|Früh|07:00|16:30||"}, App.Entries())
            ' The preview starts next month even though the saved entries lie in 2030.
            Assert.Equal(New Date(Today.Year, Today.Month, 1).AddMonths(1), CDate(App.Datum(0)))
        End Using
    End Sub
End Class
