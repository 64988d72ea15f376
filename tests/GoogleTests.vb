Imports Dienstplan

''' <summary>Job 12 and the Google rules that jobs 1 and 10 rest on.</summary>
<Collection("UI")>
Public Class GoogleTests

    <Fact>
    Public Sub OldGoogleEntriesAreReadBackIntoTheList()
        Using App = Dienstplan.Tests.App.Start()
            Dim Wednesday = App.PreviewRowOn(4, 7)
            Dim Datum = App.Datum(Wednesday), Last = App.Datum(Wednesday + 2)
            App.AddDuty("Früh", Wednesday, App.Column("Lena K."))
            App.AddDuty("Ferien", Wednesday, App.Column("Petra M."), Wednesday + 2, App.Column("Petra M."))
            App.AddDuty("Ferien", Wednesday, App.Column("Sofia R."))
            App.Expect(DialogResult.OK, Sub(d) CType(d, FormAskForAdd).CheckBoxCreatExcel.Checked = False)
            App.Click(Function(f) f.ButtonCreateICS)
            App.Expect(DialogResult.OK)
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonAddGoogleToDGV)
            Assert.Contains("Wirklich alle Dienste löschen", App.ShownText)
            Assert.Contains("Lena K.|" & Datum & "|Früh|07:00|16:30||", App.Entries())
            ' A whole-day entry comes back with its own last day, a one-day one with none.
            Assert.Contains("Petra M.|" & Datum & "|Ferien|00:00|00:00|" & Last & "|", App.Entries())
            Assert.Contains("Sofia R.|" & Datum & "|Ferien|00:00|00:00||", App.Entries())
            ' The weekly Rapport that the rebuilt preview adds is not read in a second time.
            Assert.Equal(App.Entries().Distinct(), App.Entries())
            Assert.Equal("Lena K.", App.Get(Function(f) f.DGVPreView.Item(f.PreviewFrueh.Index, App.PreviewRow(Datum)).Value))
        End Using
    End Sub
End Class
