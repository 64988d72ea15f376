Imports Dienstplan

''' <summary>Job 8: saving and loading the entries, the temporary file.</summary>
<Collection("UI")>
Public Class FileTests

    ''' <summary>
    ''' The save writes to this fixed file under SetupPath. The tests below read it back, delete it,
    ''' or expect it to be gone.
    ''' </summary>
    Private Shared ReadOnly SavedFile As String = Path.Combine(App.SetupPath, "SavedDienste.ini")

    <Fact>
    Public Sub SavedEntriesLoadBackAfterDeletingAll()
        Using App = Dienstplan.Tests.App.Start()
            Dim Row = App.PreviewRowOn(3)
            App.AddDuty("Normal", Row, App.Column("Lena K."))
            Dim Saved = App.Entries()
            ' The answer is queued before the click because the confirmation "Dienste gespeichert"
            ' appears during the save.
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonSaveDienste)
            Assert.Contains("Dienste gespeichert", App.ShownText)
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonDelAllDienste)
            Assert.Empty(App.Entries())
            Assert.Equal("", App.Get(Function(f) f.DGVPreView.Item(f.PreviewNormal.Index, Row).Value))
            ' The load first shows a file dialog, which this answers with OK and the saved file.
            App.Expect(DialogResult.OK, App.ChooseFile(SavedFile))
            App.Click(Function(f) f.ButtonReadDienste)
            ' The loaded list matches the saved one exactly, in the same order and with its
            ' Rapport rows.
            Assert.Equal(Saved, App.Entries())
            Assert.Equal("Lena K.", App.Get(Function(f) f.DGVPreView.Item(f.PreviewNormal.Index, Row).Value))
        End Using
    End Sub

    <Fact>
    Public Sub DeletedTemporaryFileGoesToTheTrash()
        Using App = Dienstplan.Tests.App.Start()
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonSaveDienste)
            App.Expect(DialogResult.Yes)
            App.Click(Function(f) f.ButtonDelTempFile)
            Assert.False(File.Exists(SavedFile))
            ' The deleted file is moved to the desktop trash folder under the home directory, not
            ' removed outright.
            Assert.True(File.Exists(Path.Combine(App.Home, ".local", "share", "Trash", "files", "SavedDienste.ini")))
        End Using
    End Sub

    <Fact>
    Public Sub TemporaryFileKeptOnClosingIsOfferedAtTheNextStart()
        Dim Saved As List(Of String)
        Using App = Dienstplan.Tests.App.Start()
            App.AddDuty("Früh", App.PreviewRowOn(4), App.Column("Petra M."))
            Saved = App.Entries()
            App.Expect(DialogResult.Yes)
            ' Answering Yes to the question on closing keeps the temporary file of entries for the
            ' next start.
            App.CloseWindow()
            Assert.Contains("Möchtest Du die Dienste und Daten Speichern", App.ShownText)
        End Using
        ' This start is made with a Yes answer ready, which accepts the offer of the temporary
        ' file. Its entries then match those from before closing.
        Using App As New App(DialogResult.Yes)
            Assert.Contains("Temporäres Dienste/MPA-File", App.ShownText)
            Assert.Equal(Saved, App.Entries())
        End Using
    End Sub
End Class
