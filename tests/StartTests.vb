Imports Dienstplan

''' <summary>Job 1: the start.</summary>
<Collection("UI")>
Public Class StartTests

    Private Shared Function NextMonth() As Date
        Return New Date(Today.Year, Today.Month, 1).AddMonths(1)
    End Function

    <Fact>
    Public Sub StartShowsBuiltInSetupPreviewAndConnectedGoogle()
        Using App = Dienstplan.Tests.App.Start()
            Assert.True(File.Exists(Path.Combine(App.SetupPath, "credentials.json")))
            Assert.Equal("Lena K.|Petra M.|Anna B.|Sofia R.", App.Get(Function(f) String.Join("|", From r As DataGridViewRow In f.DGVMPAName.Rows Select CStr(r.Cells(0).Value))))
            Assert.Equal(11, App.Get(Function(f) f.DGVDienst.Rows.Count))
            Dim First = NextMonth()
            Assert.Equal(First.ToString("yyyy'/'MM'/'dd"), App.Get(Function(f) f.DGVPreView.Item(f.PreviewDatum.Index, 0).Value))
            Assert.Equal((First.AddMonths(2) - First).Days, App.Get(Function(f) f.DGVPreView.Rows.Count))
            Dim Saturday = App.PreviewRowOn(7, 7)
            Assert.Equal(Color.LightGray, App.Get(Function(f) f.DGVPreView.Rows(Saturday).DefaultCellStyle.BackColor))
            ' Anna B. is off on Mondays.
            Dim Monday = App.PreviewRowOn(2)
            Assert.Equal(Color.Silver, App.Get(Function(f) f.DGVPreView.Item(f.newDictNamenPreviewColumn("Anna B."), Monday).Style.BackColor))
            Assert.Equal("Google verbunden mit :  VELLATEC MPA", App.Get(Function(f) f.ToolStripStatusLabelGoogle.Text))
            Assert.Equal("VELLATEC MPA|Lena K.|Petra M.|Anna B.|Sofia R.", App.Get(Function(f) String.Join("|", From r As DataGridViewRow In f.DGVGoogleCal.Rows Where Not r.IsNewRow Select CStr(r.Cells(0).Value))))
            Assert.Contains("Info zu Version", App.Get(Function(f) f.RichTextBoxInfo.Text))
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutStoredTokenIsNotConnected()
        Dienstplan.Tests.App.Clean(signedIn:=False)
        Using App As New App()
            Assert.Equal("Google Not connected", App.Get(Function(f) f.ToolStripStatusLabelGoogle.Text))
            Assert.Equal(0, App.Get(Function(f) f.DGVGoogleCal.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)))
        End Using
    End Sub

    <Fact>
    Public Sub InsertedEventIsReadBackAndGoneAfterDeleteGoogleEvents()
        Using App = Dienstplan.Tests.App.Start()
            Dim Row = App.PreviewRowOn(3)
            Dim Datum = App.Datum(Row)
            App.Do(Sub(f) f.AddToGoogleCalendar("Lena K.", Replace(Datum, "/", "-") & "T07:00", Replace(Datum, "/", "-") & "T16:30", "Lena K. Früh", "Früh", False))
            Assert.Single(App.CalendarEvents("Lena K."))
            App.Click(Function(f) f.ButtonRefreshGoogleEntries)
            Assert.Contains("Lena K." & vbTab & " Früh", App.Get(Function(f) f.FoundedGoogleEntries))
            App.Expect(DialogResult.Yes)
            App.Click(Function(f) f.ButtonGoogleDelete)
            Assert.Contains("Lena K." & vbTab & " Früh", App.ShownText)
            Assert.Empty(App.CalendarEvents("Lena K."))
            Assert.Equal(False, App.Get(Function(f) f.FoundGoogleEntries))
        End Using
    End Sub
End Class
