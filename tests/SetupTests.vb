Imports Dienstplan

''' <summary>Jobs 13, 15 and 16: the setup, the debug options and the exit.</summary>
<Collection("UI")>
Public Class SetupTests

    ''' <summary>
    ''' This yyyy-MM-dd date is the suffix of the backup and reset file names.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Today.ToString("yyyy-MM-dd")

    Private Shared Function Names(app As App) As String
        ' The first-column values are joined with "|" so order and content can be compared as one
        ' string.
        Return app.Get(Function(f) String.Join("|", From r As DataGridViewRow In f.DGVMPAName.Rows Select CStr(r.Cells(0).Value)))
    End Function

    <Fact>
    Public Sub StaffEditsAreCheckedSavedWithBackupsAndReloaded()
        Using App = Dienstplan.Tests.App.Start()
            ' The grid's last row is its new row, where a fresh person is typed.
            Dim NewRow = App.Get(Function(f) f.DGVSetupMA.Rows.Count - 1)
            ' A name that is there already is refused.
            App.EditCell(Function(f) f.DGVSetupMA, 0, NewRow, "Lena K.")
            Assert.Equal(Color.Red, App.Get(Function(f) f.DGVSetupMA.Rows(NewRow).DefaultCellStyle.BackColor))
            Assert.False(App.Get(Function(f) f.ButtonSaveSetup.Enabled))
            App.EditCell(Function(f) f.DGVSetupMA, 0, NewRow, "Nina S.")
            Assert.True(App.Get(Function(f) f.ButtonSaveSetup.Enabled))
            ' The default file name appends ".ics" to the name as it stands, so a name that ends
            ' in a period gives "..ics".
            Assert.Equal("C:\Temp\ImportToGoogleCalendar_Nina S..ics", App.Get(Function(f) f.DGVSetupMA.Item(f.DGVSetupUpNameFile.Index, NewRow).Value))
            ' Lena K. gets Tuesdays off: the unticked day is coloured.
            App.Do(Sub(f) f.DGVSetupMA.CurrentCell = f.DGVSetupMA.Item(f.DGVSetupDi.Index, 0))
            ' With the Tuesday cell of row 0 current, raising the content-click event toggles that
            ' checkbox the way a mouse click does.
            App.Raise(Function(f) f.DGVSetupMA, "OnCellContentClick", New DataGridViewCellEventArgs(App.Get(Function(f) f.DGVSetupDi.Index), 0))
            ' The unticked day turns Silver in the setup grid, and the table is marked as changed.
            Assert.Equal(Color.Silver, App.Get(Function(f) f.DGVSetupMA.Item(f.DGVSetupDi.Index, 0).Style.BackColor))
            Assert.True(App.Get(Function(f) f.ChangeMATable))
            App.Click(Function(f) f.ButtonSaveSetup)
            App.Click(Function(f) f.ButtonSaveSetup)
            ' After saving and reloading, the new person comes last.
            Assert.Equal("Lena K.|Petra M.|Anna B.|Sofia R.|Nina S.", Names(App))
            Dim Saved = File.ReadAllText(Path.Combine(App.SetupPath, "Mitarbeiter.ini"))
            ' Tuesday is now False in the saved line, with the fields in the StaffColumns order.
            Assert.Contains("Lena K.##True#False#True#True#True#C:\Temp\ImportToGoogleCalendar_Lena.ics#", Saved)
            Assert.Contains("Nina S.#", Saved)
            ' The preview takes the new day off at once: Tuesday is Silver in that person's
            ' column.
            Assert.Equal(Color.Silver, App.Get(Function(f) f.DGVPreView.Item(App.Column("Lena K."), App.PreviewRowOn(3)).Style.BackColor))
            ' Saving leaves a dated backup of each of the three setup files, named with ".bak_"
            ' and the date.
            For Each Name In {"Mitarbeiter", "Dienste", "GoogleKalender"}
                Assert.True(File.Exists(Path.Combine(App.SetupPath, Name & ".bak_" & Today)), Name)
            Next
            ' Saving clears the changed flag.
            Assert.False(App.Get(Function(f) f.ChangeMATable))
            ' An edit in a row above the last is marked and checked too.
            App.EditCell(Function(f) f.DGVSetupMA, 1, 1, "petra@praxis.example")
            Assert.True(App.Get(Function(f) f.ChangeMATable))
            ' The duplicate check runs for every row, not only for the new one.
            App.EditCell(Function(f) f.DGVSetupMA, 0, 1, "Lena K.")
            Assert.Equal(Color.Red, App.Get(Function(f) f.DGVSetupMA.Rows(1).DefaultCellStyle.BackColor))
            ' The Delete key takes a person out of the lists before the grid removes the row.
            App.Do(Sub(f) f.DGVSetupMA.CurrentCell = f.DGVSetupMA.Item(0, 4))
            App.Key(Function(f) f.DGVSetupMA, Keys.Delete)
            ' The name leaves the file-name list as soon as the key is pressed.
            Assert.False(App.Get(Function(f) f.newDictNameFileNames.Exists("Nina S.")))
            ' Reset staff: back to the built-in staff, the file kept aside.
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonResetMA)
            ' Only the four built-in people remain, and the added one is gone.
            Assert.Equal("Lena K.|Petra M.|Anna B.|Sofia R.", Names(App))
            ' The old staff file is renamed with ".old_resetted_" and the date, not deleted.
            Assert.True(File.Exists(Path.Combine(App.SetupPath, "Mitarbeiter.old_resetted_" & Today)))
        End Using
    End Sub

    <Fact>
    Public Sub DutyEditsSnapTheColourRefuseDuplicatesAndProtectFixedDuties()
        Using App = Dienstplan.Tests.App.Start()
            Dim NewRow = App.Get(Function(f) f.DGVSetupDienst.Rows.Count - 1)
            ' An edit of the last loaded duty is no duplicate of itself.
            App.EditCell(Function(f) f.DGVSetupDienst, 1, NewRow - 1, "07:45")
            Assert.True(App.Get(Function(f) f.ButtonSaveSetup.Enabled))
            ' A new duty name opens the colour dialog, which here returns 250,130,115.
            App.Expect(DialogResult.OK, Sub(d) App.Form.ColorDialog1.Color = Color.FromArgb(250, 130, 115))
            App.EditCell(Function(f) f.DGVSetupDienst, 0, NewRow, "Labor")
            ' The pick is replaced by the nearest named colour. Salmon is 250,128,114, two and one
            ' away from the pick, and its name is stored in the colour column.
            Assert.Equal("Salmon", App.Get(Function(f) f.DGVSetupDienst.Item(f.DGVSetupDiensteFarbe.Index, NewRow).Value))
            Assert.Equal(Color.Salmon, App.Get(Function(f) f.DGVSetupDienst.Rows(NewRow).DefaultCellStyle.BackColor))
            ' This dialog answer is for the row typed next, which gets White.
            App.Expect(DialogResult.OK, Sub(d) App.Form.ColorDialog1.Color = Color.White)
            ' Früh already exists, so this row is a duplicate.
            App.EditCell(Function(f) f.DGVSetupDienst, 0, NewRow + 1, "Früh")
            Assert.Equal(Color.Red, App.Get(Function(f) f.DGVSetupDienst.Rows(NewRow + 1).DefaultCellStyle.BackColor))
            Assert.False(App.Get(Function(f) f.ButtonSaveSetup.Enabled))
            ' Fixed and special duties can't be deleted.
            App.Do(Sub(f) f.DGVSetupDienst.CurrentCell = f.DGVSetupDienst.Item(0, 0))
            App.Key(Function(f) f.DGVSetupDienst, Keys.Delete)
            ' The refusal is shown in the status bar, and the duty stays in the dictionary.
            Assert.Equal("Dienst Früh kann nicht gelöscht werden.", App.Get(Function(f) f.ToolStripStatusLabel1.Text))
            Assert.True(App.Get(Function(f) f.newDictDiensteNamen.Exists("Früh")))
            ' Without the duplicate, the new duty is saved and read back.
            App.Do(Sub(f) f.DGVSetupDienst.Rows.RemoveAt(NewRow + 1))
            App.Do(Sub(f) f.ButtonSaveSetup.Enabled = True)
            App.Click(Function(f) f.ButtonSaveSetup)
            Assert.Contains("Labor#", File.ReadAllText(Path.Combine(App.SetupPath, "Dienste.ini")))
            Assert.Equal("Salmon", App.Get(Function(f) f.newDictDiensteColor("Labor")))
            ' After the reload, Früh still runs 07:00 to 16:30 and Ferien still starts at 00:00.
            Assert.Equal({"07:00", "16:30", "00:00"}, App.Get(Function(f) {f.newDictDiensteNamen("Früh")(0), f.newDictDiensteNamen("Früh")(1), f.newDictDiensteNamen("Ferien")(0)}))
            ' Reset duties: back to the built-in duties.
            App.Expect(DialogResult.OK)
            App.Click(Function(f) f.ButtonResetDienst)
            Assert.False(App.Get(Function(f) f.newDictDiensteNamen.Exists("Labor")))
            Assert.True(File.Exists(Path.Combine(App.SetupPath, "Dienste.old_resetted_" & Today)))
            ' After the reset the duty table counts as changed, so the built-in duties still have
            ' to be saved.
            Assert.True(App.Get(Function(f) f.ChangeDiensteTable))
        End Using
    End Sub

    <Fact>
    Public Sub GoogleLinkChangeIsAskedAtExitAndCanBeReset()
        Using App = Dienstplan.Tests.App.Start()
            ' Any change to the link text sets the changed flag.
            App.Do(Sub(f) f.RichTextBoxGoogleLink.Text = "https://calendar.google.com/calendar/r")
            Assert.True(App.Get(Function(f) f.ChangeGoogleLink))
            ' Cancel at the exit question keeps the form open with the unsaved link.
            App.Expect(DialogResult.Cancel)
            App.Click(Function(f) f.ButtonExitSetup)
            Assert.Contains("Google Kalender Link nicht gespeichert", App.ShownText)
            Assert.True(App.Get(Function(f) f.Visible))
            App.Expect(DialogResult.OK)
            ' Reset asks first, and OK brings back the built-in link.
            App.Click(Function(f) f.ButtonResetGoogleLink)
            Assert.Equal("https://calendar.google.com/calendar/b/1/r?tab=wc", App.Get(Function(f) f.RichTextBoxGoogleLink.Text))
        End Using
    End Sub
End Class

''' <summary>Job 15: the options on the Debug tab decide what the main button asks and writes.</summary>
<Collection("UI")>
Public Class OptionTests

    <Fact>
    Public Sub NoGoogleAndAskPerIcsFileThenReset()
        Using App = Dienstplan.Tests.App.Start()
            ' One entry is added so that creating has something to write.
            App.AddDuty("Früh", App.PreviewRowOn(4, 7), App.Column("Lena K."))
            App.Do(Sub(f)
                       f.CheckBoxAskForAddToGoogle.Checked = True
                       f.CheckBoxNoGoogleAdd.Checked = True
                   End Sub)
            ' Ticking no-Google clears both the standard box and the ask-per-Google box, even
            ' though the ask box was ticked just before.
            Assert.False(App.Get(Function(f) f.CheckBoxStandardSettings.Checked Or f.CheckBoxAskForAddToGoogle.Checked))
            ' The dialog takes no-Google over and its Ok keeps it: the ICS files are written, Google is left alone.
            App.Expect(DialogResult.OK, Sub(d)
                                            CType(d, FormAskForAdd).CheckBoxCreatExcel.Checked = False
                                            CType(d, FormAskForAdd).ButtonOk.PerformClick()
                                        End Sub)
            App.Click(Function(f) f.ButtonCreateICS)
            Assert.True(File.Exists(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_Lena.ics")))
            ' No Google event appears, although the ICS file was written.
            Assert.Empty(App.CalendarEvents("Lena K."))
            ' The file is deleted so the next run shows whether it is written again.
            File.Delete(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_Lena.ics"))
            ' Then one question per ICS file: only "All" is written.
            App.Do(Sub(f) f.CheckBoxAskForAddToICAL.Checked = True)
            ' The dialog now opens with both no-Google and ask-per-ICS ticked.
            App.Expect(DialogResult.OK, Sub(d)
                                            Dim Ask = CType(d, FormAskForAdd)
                                            Assert.True(Ask.CheckBoxNoGoogleAdd.Checked And Ask.RadioAskForAddToICAL.Checked)
                                            Ask.CheckBoxCreatExcel.Checked = False
                                        End Sub)
            ' Five answers follow, one per ICS file. Yes goes to the first file, the all-staff
            ' one, and No goes to each of the four built-in people.
            App.Expect(DialogResult.Yes)
            For i = 1 To 4
                App.Expect(DialogResult.No)
            Next
            App.Click(Function(f) f.ButtonCreateICS)
            ' The per-file question names the person in quotes.
            Assert.Contains("Add to ICAL ""Lena K.""?", App.ShownText)
            Assert.True(File.Exists(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_VELLATEC.ics")))
            Assert.False(File.Exists(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_Lena.ics")))
            ' With no-Google still set, the team calendar gets nothing.
            Assert.Empty(App.CalendarEvents("VELLATEC MPA"))
            ' Button3 restores the standard options: standard is ticked, and no-Google and
            ' ask-per-ICS are cleared.
            App.Click(Function(f) f.Button3)
            Assert.True(App.Get(Function(f) f.CheckBoxStandardSettings.Checked And Not f.CheckBoxNoGoogleAdd.Checked And Not f.CheckBoxAskForAddToICAL.Checked))
        End Using
    End Sub

    <Fact>
    Public Sub AskPerGoogleCalendarBeforeAddingAndDeleting()
        Using App = Dienstplan.Tests.App.Start()
            App.AddDuty("Früh", App.PreviewRowOn(4, 7), App.Column("Lena K."))
            ' A first run without questions fills the calendars and gives the counts to compare
            ' against.
            App.Expect(DialogResult.OK, Sub(d) CType(d, FormAskForAdd).CheckBoxCreatExcel.Checked = False)
            App.Click(Function(f) f.ButtonCreateICS)
            Dim Team = App.CalendarEvents("VELLATEC MPA").Count, Petra = App.CalendarEvents("Petra M.").Count
            ' Ask before deleting: only Lena's calendar is cleared; ask before adding: only "All" is written again.
            App.Do(Sub(f)
                       f.CheckBoxAskForAddToGoogle.Checked = True
                       f.CheckBoxAskForDelete.Checked = True
                   End Sub)
            App.Expect(DialogResult.OK, Sub(d) CType(d, FormAskForAdd).CheckBoxCreatExcel.Checked = False)
            App.Expect(DialogResult.Yes)
            ' After the first Yes, the ten answers form two rounds over five calendars: the team
            ' calendar, then the four people. The delete round says Yes only to the second
            ' calendar, and the add round says Yes only to the first.
            For Each Answer In {DialogResult.No, DialogResult.Yes, DialogResult.No, DialogResult.No, DialogResult.No,
                                DialogResult.Yes, DialogResult.No, DialogResult.No, DialogResult.No, DialogResult.No}
                App.Expect(Answer)
            Next
            App.Click(Function(f) f.ButtonCreateICS)
            Assert.Contains("Alle Einträge in Folgenden Google-Kalender löschen ""Lena K.""?", App.ShownText)
            Assert.Contains("Einträge in Google-Kalender einfügen für ""Lena K.""?", App.ShownText)
            ' The second calendar was cleared and not filled again, so it is empty.
            Assert.Empty(App.CalendarEvents("Lena K."))
            ' The team calendar was kept and filled a second time, so its count doubles.
            Assert.Equal(2 * Team, App.CalendarEvents("VELLATEC MPA").Count)
            ' A calendar answered No in both rounds keeps its count.
            Assert.Equal(Petra, App.CalendarEvents("Petra M.").Count)
        End Using
    End Sub
End Class

''' <summary>Job 16: leaving the program.</summary>
<Collection("UI")>
Public Class ExitTests

    <Fact>
    Public Sub ExitAsksOnceForUnsavedStaffAndACancelledCloseAsksNothingMore()
        Using App = Dienstplan.Tests.App.Start()
            App.Expect(DialogResult.OK)
            ' Saving the duties shows a dialog, answered OK, and leaves the saved-entries file on
            ' disk.
            App.Click(Function(f) f.ButtonSaveDienste)
            App.Do(Sub(f)
                       ' Both flags are set by hand so that both exit questions are due.
                       f.ChangeMATable = True
                       f.ChangeDiensteTable = True
                   End Sub)
            ' Cancel keeps the window and the temporary file, with no question about the duties.
            App.Expect(DialogResult.Cancel)
            ' A close from code goes through the same exit check as the button.
            App.Do(Sub(f) f.Close())
            Assert.True(App.Get(Function(f) f.Visible))
            Assert.True(File.Exists(Path.Combine(App.SetupPath, "SavedDienste.ini")))
            ' The button asks once, then the duties question, then the window closes.
            App.Do(Sub(f) f.ChangeMATable = True)
            ' OK answers the staff question and Yes answers the duties question.
            App.Expect(DialogResult.OK)
            App.Expect(DialogResult.Yes)
            App.Click(Function(f) f.ButtonExit)
            Assert.True(App.Ended())
            ' The staff question appears twice in all: once for the cancelled close and once for
            ' the button.
            Assert.Equal(2, App.Shown.FindAll(Function(s) s.Contains("Änderungen an den Mitarbeitern nicht gespeichert")).Count)
        End Using
    End Sub
End Class
