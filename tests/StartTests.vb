Imports Dienstplan

''' <summary>Job 1: the start.</summary>
<Collection("UI")>
Public Class StartTests

    Private Shared Function NextMonth() As Date
        ' This is the first day of next month, where the preview starts.
        Return New Date(Today.Year, Today.Month, 1).AddMonths(1)
    End Function

    <Fact>
    Public Sub StartShowsBuiltInSetupPreviewAndConnectedGoogle()
        Using App = Dienstplan.Tests.App.Start()
            ' A start leaves the credentials file in the setup folder.
            Assert.True(File.Exists(Path.Combine(App.SetupPath, "credentials.json")))
            Assert.Equal("Lena K.|Petra M.|Anna B.|Sofia R.", App.Get(Function(f) String.Join("|", From r As DataGridViewRow In f.DGVMPAName.Rows Select CStr(r.Cells(0).Value))))
            Assert.Equal(11, App.Get(Function(f) f.DGVDienst.Rows.Count))
            Dim First = NextMonth()
            ' The quoted slashes keep "/" literal whatever the culture's date separator is.
            Assert.Equal(First.ToString("yyyy'/'MM'/'dd"), App.Get(Function(f) f.DGVPreView.Item(f.PreviewDatum.Index, 0).Value))
            ' The rows cover two whole months. For example, from the first of June to the first of
            ' August is 61 days.
            Assert.Equal((First.AddMonths(2) - First).Days, App.Get(Function(f) f.DGVPreView.Rows.Count))
            Dim Saturday = App.PreviewRowOn(7, 7)
            ' Weekend rows are LightGray.
            Assert.Equal(Color.LightGray, App.Get(Function(f) f.DGVPreView.Rows(Saturday).DefaultCellStyle.BackColor))
            ' Anna B. is off on Mondays.
            Dim Monday = App.PreviewRowOn(2)
            ' The person's preview column is looked up by name, and a Monday cell in it is Silver
            ' as a day off.
            Assert.Equal(Color.Silver, App.Get(Function(f) f.DGVPreView.Item(f.newDictNamenPreviewColumn("Anna B."), Monday).Style.BackColor))
            Assert.Equal("Google verbunden mit :  VELLATEC MPA", App.Get(Function(f) f.ToolStripStatusLabelGoogle.Text))
            ' The calendar list starts with the team calendar and then the four people, with the
            ' grid's new row left out.
            Assert.Equal("VELLATEC MPA|Lena K.|Petra M.|Anna B.|Sofia R.", App.Get(Function(f) String.Join("|", From r As DataGridViewRow In f.DGVGoogleCal.Rows Where Not r.IsNewRow Select CStr(r.Cells(0).Value))))
            Assert.Contains("Info zu Version", App.Get(Function(f) f.RichTextBoxInfo.Text))
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutStoredTokenIsNotConnected()
        ' signedIn False leaves no stored token for the start to use.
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
            ' The yyyy/MM/dd date becomes yyyy-MM-dd joined with a time, the form
            ' AddToGoogleCalendar is given here.
            App.Do(Sub(f) f.AddToGoogleCalendar("Lena K.", Replace(Datum, "/", "-") & "T07:00", Replace(Datum, "/", "-") & "T16:30", "Lena K. Früh", "Früh", False))
            Assert.Single(App.CalendarEvents("Lena K."))
            App.Click(Function(f) f.ButtonRefreshGoogleEntries)
            ' Each found entry is the name, a tab and the title with a leading space.
            Assert.Contains("Lena K." & vbTab & " Früh", App.Get(Function(f) f.FoundedGoogleEntries))
            ' Asked per calendar, Cancel keeps the entries and leaves the window ready.
            App.Do(Sub(f) f.CheckBoxAskForDelete.Checked = True)
            ' Yes starts the delete, and Cancel at the per-calendar question keeps the entry.
            App.Expect(DialogResult.Yes)
            App.Expect(DialogResult.Cancel)
            App.Click(Function(f) f.ButtonGoogleDelete)
            Assert.Single(App.CalendarEvents("Lena K."))
            Assert.True(App.Get(Function(f) f.DGVPreView.Visible))
            App.Do(Sub(f) f.CheckBoxAskForDelete.Checked = False)
            App.Expect(DialogResult.Yes)
            App.Click(Function(f) f.ButtonGoogleDelete)
            ' The shown text lists the deleted entry.
            Assert.Contains("Lena K." & vbTab & " Früh", App.ShownText)
            Assert.Empty(App.CalendarEvents("Lena K."))
            Assert.Equal(False, App.Get(Function(f) f.FoundGoogleEntries))
            ' A pasted date in another form ends the preview: without its window nothing is deleted.
            Dim Later = CDate(Datum).AddMonths(3).AddHours(7)
            App.AddCalendarEvent("Lena K.", "Lena K. Früh", App.Time(Later), App.Time(Later.AddHours(9)))
            ' d.M.yyyy differs from the preview's yyyy/MM/dd form.
            App.Do(Sub(f) Clipboard.SetText(String.Join(vbTab, "Lena K.", CDate(Datum).ToString("d.M.yyyy"), "Früh", "07:00", "16:30", "", "")))
            App.Key(Function(f) f.DGVZuSchreibendeDienste, Keys.Control Or Keys.V)
            App.Expect(DialogResult.Yes)
            App.Click(Function(f) f.ButtonGoogleDelete)
            Assert.Single(App.CalendarEvents("Lena K."))
        End Using
    End Sub
End Class
