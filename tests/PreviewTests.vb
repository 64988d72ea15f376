Imports Dienstplan

''' <summary>Jobs 4 and 9: the weekly Rapport and the rebuilt preview.</summary>
<Collection("UI")>
Public Class PreviewTests

    ''' <summary>The dates of the Rapport rows in the list, and the dates of the preview on the weekday (Sunday = 1).</summary>
    Private Shared Sub AssertRapportOn(app As App, weekday As Integer)
        Dim Rows = app.Entries().Where(Function(e) e.Contains("|Rapport|")).ToList()
        Dim Days = app.Get(Function(f) (From r As DataGridViewRow In f.DGVPreView.Rows
                                        Let d = CStr(r.Cells(f.PreviewDatum.Index).Value)
                                        Where Microsoft.VisualBasic.Weekday(CDate(d), FirstDayOfWeek.Sunday) = weekday Select d).ToList())
        Assert.NotEmpty(Days)
        Assert.Equal(Days.Select(Function(d) "Alle MPA|" & d & "|Rapport|07:30|08:00||Rapport"), Rows)
        Dim Row = app.PreviewRow(Days.Last())
        Assert.Equal(Color.Aquamarine, app.Get(Function(f) f.DGVPreView.Item(f.PreviewDatum.Index, Row).Style.BackColor))
    End Sub

    <Fact>
    Public Sub RapportDayMovesTheRapportRowsAndIsKeptForTheNextStart()
        Using App = Dienstplan.Tests.App.Start()
            AssertRapportOn(App, 6)
            App.Expect(DialogResult.OK)
            App.Do(Sub(f) f.RadioButton1.Checked = True)
            Assert.Contains("Wochentag für den wöchentlichen Rapport", App.ShownText)
            AssertRapportOn(App, 2)
        End Using
        Using App As New App()
            Assert.True(App.Get(Function(f) f.RadioButton1.Checked))
            AssertRapportOn(App, 2)
        End Using
    End Sub

    <Fact>
    Public Sub RebuildKeepsEntriesAndAddsRapportOnlyOnce()
        Using App = Dienstplan.Tests.App.Start()
            Dim Row = App.PreviewRowOn(3)
            Dim Datum = App.Datum(Row)
            App.AddDuty("Spät", Row, App.Column("Sofia R."))
            ' The preview is rebuilt from the date chosen in the calendar, here the clicked one.
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonReread)
            Assert.Contains("Startdatum : " & Datum, App.ShownText)
            AssertRapportOn(App, 6)
            Assert.Equal("Sofia R.", App.Get(Function(f) f.DGVPreView.Item(f.PreviewSpaet.Index, App.PreviewRow(Datum)).Value))
            ' Without "Addiere Rapport" the deleted Rapport rows stay away.
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonDelAllDienste)
            App.Do(Sub(f) f.CheckBoxAddRapport.Checked = False)
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonReread)
            Assert.Empty(App.Entries())
        End Using
    End Sub
End Class
