Imports Dienstplan

''' <summary>Jobs 10, 11 and 14: writing the entries out, and opening Google and the output folder.</summary>
<Collection("UI")>
Public Class WriteTests

    ''' <summary>
    ''' This yyyy-MM-dd date is part of the output and saved-file names.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Today.ToString("yyyy-MM-dd")

    <Fact>
    Public Sub ExportWritesBothMonthsIcsAndSetupSheets()
        Using App = Dienstplan.Tests.App.Start()
            Dim Thursday = App.PreviewRowOn(5)
            App.AddDuty("Früh", Thursday, App.Column("Anna B."))
            App.Click(Function(f) f.ButtonExportToExcel)
            ' Read as lines, the sheet names, the period and the data rows can be checked as plain
            ' text.
            Dim Book = File.ReadAllLines(Path.Combine(App.Home, "VELLATEC", "ExcelAusgabe", "Dienstplan_VELLATEC_" & Today & ".xlsx"))
            Dim First = App.Get(Function(f) CDate(f.DGVPreView.Item(f.PreviewDatum.Index, 0).Value))
            Dim Names = Book.Where(Function(l) l.StartsWith("Dienstplan_VELLATEC_") Or l = "ICS_Daten" Or l = "Setup_Daten").ToArray()
            ' The two month sheets use unpadded month numbers, for example 2027-3, and are
            ' followed by the data sheet and the setup sheet.
            Assert.Equal({"Dienstplan_VELLATEC_" & First.Year & "-" & First.Month, "Dienstplan_VELLATEC_" & First.AddMonths(1).Year & "-" & First.AddMonths(1).Month, "ICS_Daten", "Setup_Daten"}, Names)
            Dim Datum = App.Datum(Thursday)
            ' The period of the entries: start beside "Zeitraum:", end beside the start.
            Dim Dates = App.Entries().Select(Function(e) e.Split("|"c)(1)).OrderBy(Function(d) d).ToList()
            Assert.Equal("Zeitraum:" & vbTab & Dates.First() & vbTab & Dates.Last(), Book(1))
            ' In the data sheet the entry ends with empty end-date and title fields.
            Assert.Contains("Anna B." & vbTab & Datum & vbTab & "Früh" & vbTab & "07:00" & vbTab & "16:30" & vbTab & vbTab, Book.Skip(Array.IndexOf(Book, "ICS_Daten")))
            Assert.Contains("Sofia R.", String.Join(vbLf, Book.Skip(Array.IndexOf(Book, "Setup_Daten"))))
        End Using
    End Sub

    <Fact>
    Public Sub CreateWritesIcsFilesGoogleEntriesMailDraftsAndSavedFile()
        Using App = Dienstplan.Tests.App.Start()
            Dim Thursday = App.PreviewRowOn(5)
            App.AddDuty("Früh", Thursday, App.Column("Anna B."))
            App.Expect(DialogResult.OK, Sub(d) CType(d, FormAskForAdd).CheckBoxCreatExcel.Checked = False)
            App.Click(Function(f) f.ButtonCreateICS)
            Assert.StartsWith("Termine Hinzufügen", App.ShownText)
            ' The person's ICS file name uses an underscore form of the name.
            Dim Anna = File.ReadAllText(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_Anna_B.ics"))
            Assert.Contains("SUMMARY:Anna B. Früh", Anna)
            Assert.Contains("SUMMARY:Anna B. Früh", File.ReadAllText(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_VELLATEC.ics")))
            Assert.Contains("SUMMARY:Tom Kinder Bringen", File.ReadAllText(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_Tom.ics")))
            Assert.DoesNotContain("Anna B.", File.ReadAllText(Path.Combine(App.TempFolder, "ImportToGoogleCalendar_Lena.ics")))
            ' Exactly one matching event lands in the person's calendar and exactly one in the
            ' team calendar.
            Assert.Single(App.CalendarEvents("Anna B."), Function(e) e.StartsWith("Anna B. Früh"))
            Assert.Single(App.CalendarEvents("VELLATEC MPA"), Function(e) e.StartsWith("Anna B. Früh"))
            ' Mail drafts are written to the working folder and named by the address.
            Dim Draft = File.ReadAllText("Mailentwurf_anna.b@praxis.example.txt")
            Assert.Contains("Attachment: C:\Temp\ImportToGoogleCalendar_Anna_B.ics", Draft)
            ' The fixed-shift file is attached to the draft for its own address.
            Assert.Contains("Attachment: C:\Temp\ImportToGoogleCalendar_Tom.ics", File.ReadAllText("Mailentwurf_tom.b@firma.example.txt"))
            ' The entries are also saved to a copy whose name carries the date.
            Assert.True(File.Exists(Path.Combine(App.SetupPath, "SavedDienste_" & Today & ".ini")))
            Assert.True(App.Get(Function(f) f.AllDiensteWritten))
        End Using
    End Sub

    <Fact>
    Public Sub OpenGoogleAndOutputFolderStartTheirPrograms()
        Using App = Dienstplan.Tests.App.Start()
            App.Click(Function(f) f.ButtonOpenGoogle)
            App.Click(Function(f) f.Button2)
            Assert.Equal("https://calendar.google.com/calendar/b/1/r?tab=wc", WaitForLine("IExplore.exe.log"))
            Assert.Equal(App.Home & "\VELLATEC\ExcelAusgabe\", WaitForLine("Explorer.exe.log"))
        End Using
    End Sub

    Private Shared Function WaitForLine(logFile As String) As String
        ' This polls up to 100 times, 100 ms apart, for about ten seconds. A file is read only
        ' once its text ends with a line feed, so the last line is complete.
        For i = 1 To 100
            If File.Exists(logFile) AndAlso File.ReadAllText(logFile).EndsWith(vbLf) Then Return File.ReadAllLines(logFile).Last()
            Threading.Thread.Sleep(100)
        Next
        ' Nothing comes back when no full line appeared, which makes the caller's equality check
        ' fail.
        Return Nothing
    End Function
End Class
