Imports Dienstplan

''' <summary>Jobs 2 to 7: adding, deleting and pasting entries, and the selection that follows clicks.</summary>
<Collection("UI")>
Public Class DutyTests

    ''' <summary>
    ''' Builds one entry in the pipe-separated form that App.Entries returns: name, date, duty,
    ''' start, end, last day, remark. Both optional fields default to empty, so Entry("Lena K.", d,
    ''' "Früh", "07:00", "16:30") gives "Lena K.|d|Früh|07:00|16:30||".
    ''' </summary>
    Private Shared Function Entry(name As String, datum As String, duty As String, start As String, ende As String, Optional datumEnde As String = "", Optional bemerkung As String = "") As String
        Return String.Join("|", name, datum, duty, start, ende, datumEnde, bemerkung)
    End Function

    ''' <summary>
    ''' DataGridView.Item takes the column before the row, so the arguments are swapped here against
    ''' this helper's own order.
    ''' </summary>
    Private Shared Function Cell(app As App, row As Integer, column As Integer) As Object
        Return app.Get(Function(f) f.DGVPreView.Item(column, row).Value)
    End Function

    ''' <summary>The list without the weekly Rapport rows.</summary>
    Private Shared Function Duties(app As App) As List(Of String)
        ' Each preview week brings its own Rapport row, so filtering on "|Rapport|" lets the
        ' asserts compare only the duties the test added, whatever the start date.
        Return app.Entries().Where(Function(e) Not e.Contains("|Rapport|")).ToList()
    End Function

    <Fact>
    Public Sub TimedDutyGoesToTheListAndThePreview()
        Using App = Dienstplan.Tests.App.Start()
            Dim Wednesday = App.PreviewRowOn(4)
            App.AddDuty("Früh", Wednesday, App.Column("Lena K."))
            ' A Früh duty is stored with 07:00 to 16:30, and with no last day and no remark.
            Assert.Equal({Entry("Lena K.", App.Datum(Wednesday), "Früh", "07:00", "16:30")}, Duties(App))
            ' Besides the person's own cell, the name is also written into the Früh column of that
            ' date's row.
            Assert.Equal("Lena K.", Cell(App, Wednesday, App.Get(Function(f) f.PreviewFrueh.Index)))
            Assert.Equal(Color.Green, App.CellColor(Wednesday, App.Column("Lena K.")))
            ' The green marks the duty both in the person's preview cell and on the person's row
            ' in the list.
            Assert.Equal(Color.Green, App.Get(Function(f) f.DGVZuSchreibendeDienste.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "Lena K.").DefaultCellStyle.BackColor))
        End Using
    End Sub

    <Fact>
    Public Sub SpaetBecomesSpaet2OnMondaysAndDayOffAndOverwriteAreAsked()
        Using App = Dienstplan.Tests.App.Start()
            Dim Monday = App.PreviewRowOn(2, 7)
            App.AddDuty("Spät", Monday, App.Column("Sofia R."))
            ' A Spät added on a Monday is stored as "Spät 2" from 08:30 to 18:00. The paste test
            ' shows a plain Spät from 08:00 to 17:30.
            Assert.Equal({Entry("Sofia R.", App.Datum(Monday), "Spät 2", "08:30", "18:00")}, Duties(App))
            ' Anna B. is off on Mondays: No adds nothing, Yes adds the duty.
            App.Expect(DialogResult.No)
            App.AddDuty("Normal", Monday, App.Column("Anna B."))
            Assert.Contains("Anna B. hat frei", App.ShownText)
            Assert.Single(Duties(App))
            App.Expect(DialogResult.Yes)
            App.AddDuty("Normal", Monday, App.Column("Anna B."))
            Assert.Equal(2, Duties(App).Count)
            ' The same person and date again: overwritten after the question.
            App.Expect(DialogResult.Yes)
            App.AddDuty("Früh", Monday, App.Column("Sofia R."))
            ' The question shows that the duplicate check matched on person and date alone, even
            ' though the duty differs.
            Assert.Contains("Der Eintrag exestiert schon", App.ShownText)
            ' Sofia's new Früh entry is still the first duty, ahead of Anna's, so the overwrite
            ' keeps her entry's place.
            Assert.Equal(Entry("Sofia R.", App.Datum(Monday), "Früh", "07:00", "16:30"), Duties(App)(0))
            Assert.Equal("Sofia R.", Cell(App, Monday, App.Get(Function(f) f.PreviewFrueh.Index)))
            ' The overwrite also clears her name from the Spät column that the old duty had
            ' filled.
            Assert.Equal("", Cell(App, Monday, App.Get(Function(f) f.PreviewSpaet.Index)))
        End Using
    End Sub

    <Fact>
    Public Sub WholeDayDutyCoversTheSelectedRangeOncePerPerson()
        Using App = Dienstplan.Tests.App.Start()
            Dim Monday = App.PreviewRowOn(2, 7)
            Dim Petra = App.Column("Petra M.")
            ' Three rows are selected for Petra and only Monday for Lena. Each person still gets a
            ' single entry for the whole range from the first to the last selected row, with 00:00
            ' to 00:00 and the last day filled in.
            App.AddDuty("Ferien", Monday, Petra, Monday + 1, Petra, Monday + 2, Petra, Monday, App.Column("Lena K."))
            Dim First = App.Datum(Monday), Last = App.Datum(Monday + 2)
            Assert.Equal({Entry("Petra M.", First, "Ferien", "00:00", "00:00", Last), Entry("Lena K.", First, "Ferien", "00:00", "00:00", Last)}, Duties(App))
            For Row = Monday To Monday + 2
                Assert.Equal(Color.HotPink, App.CellColor(Row, Petra))
            Next
            ' The colour stops after the last day of the range.
            Assert.Equal(Color.Empty, App.CellColor(Monday + 3, Petra))
        End Using
    End Sub

    <Fact>
    Public Sub SpecialDutiesForAllStaffAndBueroForOnePerson()
        Using App = Dienstplan.Tests.App.Start()
            Dim Tuesday = App.PreviewRowOn(3, 7)
            ' Clicking the weekday column instead of a person's column makes the entry for "Alle
            ' MPA" and repeats the duty name as the remark.
            App.AddDuty("Teamsitzung", Tuesday, App.Get(Function(f) f.PreviewTag.Index))
            Assert.Equal({Entry("Alle MPA", App.Datum(Tuesday), "Teamsitzung", "07:00", "07:30", "", "Teamsitzung")}, Duties(App))
            Assert.Equal(Color.DeepSkyBlue, App.CellColor(Tuesday, App.Get(Function(f) f.PreviewDatum.Index)))
            Assert.Equal(Color.DeepSkyBlue, App.CellColor(Tuesday, App.Get(Function(f) f.PreviewTag.Index)))
            ' A second one on that date replaces its all-staff row and no other.
            Dim Count = App.Entries().Count
            App.AddDuty("Teamsitzung", Tuesday, App.Get(Function(f) f.PreviewTag.Index))
            ' The count over all entries, Rapport rows included, stays the same. So the second
            ' Teamsitzung replaces only the all-staff row on that date, and nothing is appended.
            Assert.Equal(Count, App.Entries().Count)
            Assert.Single(Duties(App))
            App.Do(Sub(f) f.DGVMPAName.CurrentCell = f.DGVMPAName.Item(0, 3))
            App.AddDuty("Büro", Tuesday, App.Column("Sofia R."))
            App.AddDuty("Büro", Tuesday, App.Column("Sofia R."))
            ' Two Büro adds for the same person and date leave one Büro entry, from 07:30 to 17:00
            ' with the remark "Büro".
            Assert.Equal(Entry("Sofia R.", App.Datum(Tuesday), "Büro", "07:30", "17:00", "", "Büro"), Duties(App).Single(Function(e) e.Contains("Büro")))
            ' For Büro, the duty name goes into the person's cell, not the person's name into a
            ' duty column.
            Assert.Equal("Büro", Cell(App, Tuesday, App.Column("Sofia R.")))
            Assert.Equal(Color.LightGreen, App.CellColor(Tuesday, App.Column("Sofia R.")))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteByButtonByKeyAndUnderPreviewCells()
        Using App = Dienstplan.Tests.App.Start()
            Dim Wednesday = App.PreviewRowOn(4, 7)
            App.AddDuty("Früh", Wednesday, App.Column("Lena K."))
            App.AddDuty("Normal", Wednesday, App.Column("Petra M."))
            App.AddDuty("Spät", Wednesday, App.Column("Sofia R."))
            ' Count includes the Rapport rows. The three duties were added last, so Count - 3 is
            ' Lena's row.
            Dim Count = App.Entries().Count
            ' The selected list row, by the button.
            App.Do(Sub(f) f.DGVZuSchreibendeDienste.CurrentCell = f.DGVZuSchreibendeDienste.Item(0, Count - 3))
            App.Click(Function(f) f.ButtonDelSelDienst)
            Assert.DoesNotContain(App.Entries(), Function(e) e.StartsWith("Lena K."))
            Assert.Equal("", Cell(App, Wednesday, App.Get(Function(f) f.PreviewFrueh.Index)))
            ' The selected list row, by the Delete key.
            App.Do(Sub(f) f.DGVZuSchreibendeDienste.CurrentCell = f.DGVZuSchreibendeDienste.Item(0, Count - 3))
            App.Key(Function(f) f.DGVZuSchreibendeDienste, Keys.Delete)
            Assert.DoesNotContain(App.Entries(), Function(e) e.StartsWith("Petra M."))
            ' The entry under a selected preview cell, by the Delete key, while a Rapport row is current.
            App.SelectPreview(Wednesday, App.Column("Sofia R."))
            App.Do(Sub(f) f.DGVZuSchreibendeDienste.CurrentCell = f.DGVZuSchreibendeDienste.Item(0, 0))
            App.Key(Function(f) f.DGVPreView, Keys.Delete)
            Assert.Empty(Duties(App))
            ' Only Sofia's entry went. The Rapport row that was current survives, which shows the
            ' preview Delete acts on the entry under the cell and not on the current list row.
            Assert.Equal(Count - 3, App.Entries().Count)
            Assert.Equal(Color.Empty, App.CellColor(Wednesday, App.Column("Sofia R.")))
        End Using
    End Sub

    <Fact>
    Public Sub RowDeletedByTheUserLeavesThePreview()
        Using App = Dienstplan.Tests.App.Start()
            Dim Monday = App.PreviewRowOn(2, 7)
            Dim Petra = App.Column("Petra M.")
            App.AddDuty("Früh", Monday, Petra)
            ' Only the deleting event is raised, and the grid row stays. The row before the last
            ' one holds the Früh entry just added, so clearing the preview depends on the handler
            ' alone.
            App.Raise(Function(f) f.DGVZuSchreibendeDienste, "OnUserDeletingRow", App.Get(Function(f) New DataGridViewRowCancelEventArgs(f.DGVZuSchreibendeDienste.Rows(f.DGVZuSchreibendeDienste.Rows.Count - 2))))
            Assert.Equal("", App.Get(Function(f) f.DGVPreView.Item(f.PreviewFrueh.Index, Monday).Value))
            Assert.Equal(Color.Empty, App.CellColor(Monday, Petra))
        End Using
    End Sub

    <Fact>
    Public Sub PastedLinesAreAddedAfterTheEntries()
        Using App = Dienstplan.Tests.App.Start()
            ' Taken before the paste, so the Rapport rows are included and the expected list is
            ' this list followed by the pasted lines.
            Dim Before = App.Entries()
            Dim Thursday = App.PreviewRowOn(5, 7)
            Dim Lines = {Entry("Lena K.", App.Datum(Thursday), "Spät", "08:00", "17:30"), Entry("Petra M.", App.Datum(Thursday), "Früh", "07:00", "16:30")}
            ' A line with too few fields between them is passed over.
            App.Do(Sub(f) Clipboard.SetText(String.Join(vbCrLf, Lines(0), "Sofia R.|" & App.Datum(Thursday) & "|Früh", Lines(1)).Replace("|", vbTab) & vbCrLf))
            App.Key(Function(f) f.DGVZuSchreibendeDienste, Keys.Control Or Keys.V)
            ' Both valid lines appear in clipboard order after every existing entry. The short
            ' line in between leaves no trace.
            Assert.Equal(Before.Concat(Lines), App.Entries())
            Assert.Equal("Lena K.", Cell(App, Thursday, App.Get(Function(f) f.PreviewSpaet.Index)))
            ' A Spät duty colours the person's cell light sky blue.
            Assert.Equal(Color.LightSkyBlue, App.CellColor(Thursday, App.Column("Lena K.")))
        End Using
    End Sub

    <Fact>
    Public Sub SelectionFollowsClicks()
        Using App = Dienstplan.Tests.App.Start()
            Dim Wednesday = App.PreviewRowOn(4, 7)
            App.AddDuty("Normal", Wednesday, App.Column("Petra M."))
            ' A click on a preview cell selects its date range in the calendar, the duty, the person and the list row.
            App.Do(Sub(f)
                       f.DGVZuSchreibendeDienste.ClearSelection()
                       ' The list selection is cleared and the duty grid is set to row 0 first, so
                       ' the asserts below can only pass if the preview click moved them.
                       f.DGVDienst.CurrentCell = f.DGVDienst.Item(0, 0)
                   End Sub)
            ' Two cells over two days give the calendar a range instead of a single date.
            App.SelectPreview(Wednesday, App.Column("Petra M."), Wednesday + 1, App.Column("Petra M."))
            Assert.Equal(CDate(App.Datum(Wednesday)), App.Get(Function(f) f.MonthCalendar1.SelectionRange.Start))
            Assert.Equal(CDate(App.Datum(Wednesday + 1)), App.Get(Function(f) f.MonthCalendar1.SelectionRange.End))
            Assert.True(App.Get(Function(f) f.DGVDienst.Item(0, 1).Selected))
            Assert.True(App.Get(Function(f) f.DGVMPAName.Item(0, 1).Selected))
            Assert.Equal("Petra M.", App.Get(Function(f) f.DGVZuSchreibendeDienste.SelectedCells(0).Value))
            ' A click on a list row selects its preview cell.
            App.Do(Sub(f) f.DGVZuSchreibendeDienste.CurrentCell = f.DGVZuSchreibendeDienste.Item(0, f.DGVZuSchreibendeDienste.Rows.Count - 2))
            ' The event arguments point at cell (0, 0), but the preview selection ends on the
            ' current row's entry. This shows the handler follows the current cell, which was set
            ' to the last entry just before.
            App.Raise(Function(f) f.DGVZuSchreibendeDienste, "OnCellContentClick", New DataGridViewCellEventArgs(0, 0))
            Assert.Equal({Wednesday, App.Get(Function(f) f.PreviewNormal.Index)}, App.Get(Function(f) {f.DGVPreView.SelectedCells(0).RowIndex, f.DGVPreView.SelectedCells(0).ColumnIndex}))
            ' A change in the calendar selects the preview rows of its range.
            App.Do(Sub(f) f.MonthCalendar1.SetSelectionRange(CDate(App.Datum(Wednesday + 2)), CDate(App.Datum(Wednesday + 3))))
            ' The calendar range of two days selects exactly those two preview rows and no others.
            Assert.Equal({Wednesday + 2, Wednesday + 3}, App.Get(Function(f) f.DGVPreView.SelectedCells.Cast(Of DataGridViewCell).Select(Function(c) c.RowIndex).OrderBy(Function(r) r).ToArray()))
            ' The add takes the duty and the person that the preview click highlighted.
            App.SelectPreview(Wednesday + 1, App.Get(Function(f) f.PreviewTag.Index))
            App.Click(Function(f) f.ButtonAddDienst)
            Assert.Contains(Entry("Petra M.", App.Datum(Wednesday + 1), "Normal", "07:30", "17:00"), Duties(App))
        End Using
    End Sub
End Class
