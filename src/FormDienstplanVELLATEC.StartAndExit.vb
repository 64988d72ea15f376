' Runs the main form's start-up and shutdown, and reads back a temporary file of pending duty
' entries. Load builds every setup path under the user's Documents folder and creates missing
' folders and a default credentials file. It then reads the setup, optionally restores the
' temporary file, restores the report weekday, and authorizes against Google Calendar before
' filling the info text. On closing, CloseProg first asks about unsaved staff or link changes,
' then FormClosing offers to save the pending entries or deletes the old file. In that file the
' first line starts with the selected date before a "#", and each later line holds one grid row of
' seven "#"-separated fields. Option Strict is off because the Scripting.Dictionary objects,
' untyped fields such as RapportDay and CloseProg's untyped result are all late-bound.
Option Strict Off

Imports System.IO
Imports Google.Apis.Auth.OAuth2
Imports System.Threading
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data
Imports Google.Apis.Services
Imports System.Reflection

Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled once during Load with the Calendar scope just before authorization, so the token
    ''' requested covers read and write access to calendars.
    ''' </summary>
    Dim scopes As IList(Of String) = New List(Of String)()

    'GoogleKeyToken for Calendar befindet sich im File: credentials.json, zu holen unter https://console.developers.google.com/apis/credentials
    Dim GoogleKeyToken = "{""installed"":{""client_id"":""YOUR_CLIENT_ID.apps.googleusercontent.com"",""project_id"":""YOUR_PROJECT_ID"",""auth_uri"":""https://accounts.google.com/o/oauth2/auth"",""token_uri"":""https://oauth2.googleapis.com/token"",""auth_provider_x509_cert_url"":""https://www.googleapis.com/oauth2/v1/certs"",""client_secret"":""YOUR_CLIENT_SECRET"",""redirect_uris"":[""urn:ietf:wg:oauth:2.0:oob"",""http://localhost""]}}"

    ''' <summary>
    ''' COM dictionary created by late binding, so members such as Exists are resolved only at run
    ''' time.
    ''' </summary>
    Public newDictGoogleCalID = CreateObject("Scripting.Dictionary")

    ''' <summary>
    ''' A row whose name equals this value is accepted by ReadDiensteFile even though it is not a
    ''' key of newDictNamenPreviewColumn.
    ''' </summary>
    Public AllMPA = "Alle MPA"

    ''' <summary>Name in Google für den ganzen Kalender : GroupCalendar</summary>
    Public GoogleCalendarAll = "VELLATEC MPA"


    Public EditMANameOld = "###"

    ''' <summary>für Auflistung der Fehler bei Google-Status-Strip</summary>
    Public GoogleError = ""

    ''' <summary>Tagescounter zählen</summary>
    Public RapportDayCnt = 0

    ''' <summary>am welchem Wochentag der Rapport geschrieben wird.</summary>
    Public RapportDay = FirstDayOfWeek.Friday

    ''' <summary>
    ''' Its keys are the names that ReadDiensteFile accepts, so it must already be filled when the
    ''' temporary file is restored during Load.
    ''' </summary>
    Public newDictNamenPreviewColumn = CreateObject("Scripting.Dictionary")
#Region "Dicts für SalzMarsch"
    Public newDictNameFileNames = CreateObject("Scripting.Dictionary")
    Public newDictNameMailTo = CreateObject("Scripting.Dictionary")
    Public newDictNameNotAvailable = CreateObject("Scripting.Dictionary")
#End Region
    ''' <summary>Dictionary mit allen Spezialdienst-Zeichen.</summary>
    Public newDictSpecialICAL = CreateObject("Scripting.Dictionary")

    ''' <summary>Dict mit allen Diensten, die NICHT in den ICS-File aufgenommen werden.</summary>
    Public newDictPreviewFixeDiensteColumn = CreateObject("Scripting.Dictionary")

    ''' <summary>Dictionary mit allen Mitarbeitern und den Diensten, die immer angezeigt werden (welche in der 2. Spalte angezeigt werden).</summary>
    Public newDictSpecialDienste = CreateObject("Scripting.Dictionary")

    Public newDictDiensteNamen = CreateObject("Scripting.Dictionary")
    Public newDictDiensteColor = CreateObject("Scripting.Dictionary")
    Public SetDateInDGVPreview = False


    ''' <summary>
    ''' Load resets this and the following change flags as its last steps, so nothing done while
    ''' starting counts as an unsaved change.
    ''' </summary>
    Public ExportToExcel = False

    ''' <summary>
    ''' CloseProg asks about this first; Cancel there clears it, OK leaves it set while the form
    ''' closes.
    ''' </summary>
    Public ChangeMATable = False

    ''' <summary>Geändert in der Setup-Datei</summary>
    Public ChangeDiensteTable = False

    ''' <summary>Geänderte Daten oder Text zu Google Kalender Link</summary>
    Public ChangeGoogleLink = False

    ''' <summary>
    ''' FormClosing offers to save the pending entries only while this is False and
    ''' ChangeDiensteTable is True.
    ''' </summary>
    Public AllDiensteWritten = False

    ''' <summary>Flag für Router der Fortschrittsanzeige.</summary>
    Public IsCanceled = False

    Public ButtonCancelPressed = False
    Public AskOnlyOnced = False


    ''' <summary>
    ''' Load sets this to False when the user chooses to restore the temporary file; that value goes
    ''' to SetDGVPreView and also triggers ReadDiensteFile. It is set back to True near the end of
    ''' Load.
    ''' </summary>
    Public DoAddRapportToICS = True
    ''' <summary>
    ''' Ends up as the Documents folder plus "VELLATEC\Setup\", with a trailing backslash, and every
    ''' setup file path below is built from it.
    ''' </summary>
    Public sAppPath = ""
    Public ExcelAppPath = ""
    Public ExcelAppFile = ""
    Public GoogleJsonPath = ""

    'Setup-Files:
    Public MAFile = ""
    ''' <summary>
    ''' Like MAFile and GoogleFile, these are only path strings set in Load; the files are read
    ''' elsewhere.
    ''' </summary>
    Public DienstFile = ""

    Public GoogleFile = ""

    'Diverse Speicherorte:
    Public IniFile = ""
    ''' <summary>
    ''' The same base as IniFile but without the ".ini" extension.
    ''' </summary>
    Public IniFileToSave = ""
    Public FoundGoogleEntries = False
    Public FoundedGoogleEntries = ""

    Public DGVAlreadySetted = False

    ''' <summary>
    ''' Shown in RichTextBoxGoogleLink when the form loads.
    ''' </summary>
    Public GoogleCalMIDEZOLink = "https://calendar.google.com/calendar/b/1/r?tab=wc"


#Region "Start-Up App"
    ''' <summary>
    ''' Stays True during the whole of Load and becomes False only in its last assignments.
    ''' </summary>
    Public Startup = True
    ''' <summary>
    ''' The order of steps matters: paths come before folder creation, and the setup is read before
    ''' any saved rows are restored. The saved date is applied before the preview grid is built, and
    ''' the rows are added after it. The Google service exists before the calendar is read.
    ''' </summary>
    Private Sub FormDienstplanVELLATEC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The caption takes the assembly version as Major.Minor.Build, so version 2.1.5 shows as
        ' "V2.1.5".
        Me.Text = "Dienstplan VELLATEC V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build

        AddToDebugWindow(Me.Text)
        AddToDebugWindow(Date.Now.ToString)
        AddToDebugWindow("#########################################################################" & vbNewLine)

        ' From here to the end of Load, a failing statement is skipped and execution continues
        ' with the next one. A failure inside a called procedure without its own handler also
        ' returns here and resumes after that call. Err.Clear before a step lets Err.Number
        ' afterwards describe only that step.
        On Error Resume Next
        sAppPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments 'MyDocument

        ' Starts the recursive walk from the form itself, so grids placed directly on the form or
        ' inside tabs are double buffered.
        SetDblBufferedDGV(Me)
        ProgressBar1.Visible = False

        ' Ensures exactly one separator. For example "...\Documents" becomes
        ' "...\Documents\VELLATEC\Setup\" after the next lines.
        If Not Strings.Right(sAppPath, 1) = "\" Then sAppPath += "\"
        ' Must be taken before sAppPath gets "VELLATEC\Setup\" appended, so both folders sit side
        ' by side under Documents.
        ExcelAppPath = sAppPath & "VELLATEC\ExcelAusgabe\"
        sAppPath += "VELLATEC\Setup\"

        ' The credentials file is kept in the Setup folder next to the .ini files.
        GoogleJsonPath = sAppPath & "credentials.json"
        AddToDebugWindow("Path to JSON-File : " & GoogleJsonPath)

        RichTextBoxGoogleLink.Text = GoogleCalMIDEZOLink
        GoogleFile = sAppPath & "GoogleKalender.ini"

        MAFile = sAppPath & "Mitarbeiter.ini"
        DienstFile = sAppPath & "Dienste.ini"

        IniFile = sAppPath & "SavedDienste.ini"
        IniFileToSave = sAppPath & "SavedDienste"

        ' Shows the setup folder in green; the block below turns it Bisque with the error text if
        ' that folder cannot be created.
        ToolStripStatusLabel1.Text = sAppPath
        ToolStripStatusLabel1.BackColor = Color.LightGreen

        With My.Computer.FileSystem
            ' CreateDirectory also creates missing parent folders, so "VELLATEC\Setup" is made in
            ' one call. If it fails, the setup grids and their save button are disabled because
            ' nothing could be written.
            If Not .DirectoryExists(sAppPath) Then
                Err.Clear()
                .CreateDirectory(sAppPath)
                If Err.Number Then
                    ButtonSaveSetup.Enabled = False
                    DGVSetupDienst.Enabled = False
                    DGVSetupMA.Enabled = False
                    ToolStripStatusLabel1.Text = "Error " & Err.Number.ToString & ": " & Err.Description
                    ToolStripStatusLabel1.BackColor = Color.Bisque
                End If
            End If

            'Save GoogleJson
            If Not .FileExists(GoogleJsonPath) Then
                ' Writes the built-in client JSON only when no file exists yet, so a credentials
                ' file placed in the folder beforehand is never replaced.
                .WriteAllText(GoogleJsonPath, GoogleKeyToken, False)
            End If

            ' The Excel output folder sits beside Setup; a failure here only leaves Err set and
            ' does not change the status bar.
            If Not .DirectoryExists(ExcelAppPath) Then
                Err.Clear()
                .CreateDirectory(ExcelAppPath)
            End If
            ' Ensures c:\Temp exists whatever the user's Documents path is.
            If Not .DirectoryExists("c:\Temp") Then
                .CreateDirectory("c:\Temp")
            End If
        End With


        Colours = GetColors.ToArray


        'Read Setups:
        ReadSetup(True)

        'ADded Add vs Remove row:
        DoAddRapportToICS = True

        'Read Temp-File wenn Setup fertig ->DGVZuSchreibendeDienste.Rows.Add nur wenn nicht bestehende entfernt sind.
        If My.Computer.FileSystem.FileExists(IniFile) Then
            ' Used only to show the file's last write time in the question below.
            Dim info As New System.IO.FileInfo(IniFile)
            If MsgBox("Temporäres Dienste/MPA-File vom " & info.LastWriteTime.ToString &
                           " Lesen ?" &
                           vbNewLine & vbNewLine &
                           "Das bedeutet, dass Du beim letzten Verlassen des Programms" & vbNewLine &
                           "die Dienste und Daten nicht in den Google Kalender geschrieben hast." & vbNewLine & vbNewLine &
                           "Dieses File wird erst ersetzt, wenn Du beim Schliessen" & vbNewLine &
                           "ein neues erzeugst," & vbNewLine & vbNewLine &
                           "oder es wird gelöscht, wenn" & vbNewLine &
                           "Du alle Daten in den Google-Kalender schreibst.",
                          MsgBoxStyle.Question + vbYesNo,
                          "VELLATEC Lese temporäres Dienste/MPA-File") = vbYes Then
                ' Marks that saved rows will be restored. Only the date line is read now, so the
                ' calendar selection is set before SetDGVPreView runs; the rows themselves are
                ' added after it.
                DoAddRapportToICS = False
                ReadDiensteFileHeader(IniFile)
            End If
        End If

        ' The weekday of the weekly report as last chosen. Startup keeps the radio buttons from saving
        ' it again or asking.
        RapportDay = [Enum].Parse(GetType(FirstDayOfWeek), GetSetting(Me.ProductName, "Rapport", "Day", RapportDay.ToString))
        ' The registry value is read through GetSetting and defaults to the current Friday. The
        ' five radio buttons map Monday to Friday, and the index is the offset from Monday: Friday
        ' (6) minus Monday (2) gives 4, which is RadioButton5. A stored Saturday or Sunday gives 5
        ' or -1, and that statement is skipped under On Error Resume Next, so no button is
        ' checked.
        CType({RadioButton1, RadioButton2, RadioButton3, RadioButton4, RadioButton5}(RapportDay - FirstDayOfWeek.Monday), RadioButton).Checked = True

        'Set des Preview-DGV
        SetDGVPreView(True, DoAddRapportToICS)

        'Read Dienste-File in DGV
        If DoAddRapportToICS = False Then
            ' Adds the saved rows to DGVZuSchreibendeDienste, then rebuilds the preview from them.
            ReadDiensteFile(IniFile)
            ReReadDGVPreView()
        End If

        ResizeForm()

        Err.Clear()
        scopes.Add(CalendarService.Scope.Calendar)

        Dim credential As UserCredential
        Err.Clear()
        ' AuthorizeAsync(...).Result blocks the UI thread until the sign-in in the browser has
        ' finished. FileDataStore with False stores the token under the application data folder,
        ' so later starts reuse it without asking again.
        Using stream = New FileStream(GoogleJsonPath, FileMode.Open, FileAccess.Read)
            credential = GoogleWebAuthorizationBroker.AuthorizeAsync(GoogleClientSecrets.Load(stream).Secrets, scopes, "user", CancellationToken.None, New Google.Apis.Util.Store.FileDataStore("Calendar.VELLATEC.Sample", False)).Result

        End Using
        ' A green Google label is the only sign of a successful sign-in; the check at the calendar
        ' read below relies on that colour.
        If Err.Number = 0 Then
            ToolStripStatusLabelGoogle.BackColor = Color.LightGreen
        Else
            ToolStripStatusLabelGoogle.Text = "Google Not connected"
            ToolStripStatusLabelGoogle.BackColor = Color.Bisque
            ToolStripStatusLabelGoogle.ToolTipText = Err.Description
        End If
        ' The shared service object built here is used by the calendar calls elsewhere in the
        ' form.
        Dim BCS As New BaseClientService.Initializer()
        BCS.HttpClientInitializer = credential
        BCS.ApplicationName = "VB.NET Calendar VELLATEC"
        service = New CalendarService(BCS)


        ' Runs a synchronous Execute call for the signed-in account's calendar list.
        Dim calendarlistRequest As CalendarListResource.ListRequest = service.CalendarList.List()
        Dim calendarlist As CalendarList = calendarlistRequest.Execute()
        Dim items As IList(Of CalendarListEntry) = calendarlist.Items

        ' The calendar is read only when the label turned green after authorization.
        If ToolStripStatusLabelGoogle.BackColor = Color.LightGreen Then
            ToolStripStatusLabelGoogle.Text = "Google verbunden mit :  " & GoogleCalendarAll

            ReadGoogleCalendar(False)
        End If

        ToolStripStatusLabel2.Text = "" 'Reserve
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False

        Dim TextString = ""

        TextString &= "##################################################################" & vbNewLine
        TextString &= "Info zu Version " & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & vbNewLine
        TextString &= "##################################################################" & vbNewLine
        TextString &= vbNewLine
        TextString &= "Dieses Programm ist speziell auf das VELLATEC Talritro angepasst." & vbNewLine
        TextString &= "Änderungen und Wünsche bitte an: support@praxis-it.example" & vbNewLine
        TextString &= vbNewLine
        TextString &= "© Praxis-IT" & vbNewLine
        TextString &= vbNewLine
        TextString &= "**************************************************************************************************************" & vbNewLine
        TextString &= "Hinweis zum Dienst: ""Fortbildung""" & vbNewLine
        TextString &= "**************************************************************************************************************" & vbNewLine
        TextString &= vbNewLine
        TextString &= "Dieser Dienst wird immer bei allen MitarbeiterInnen eingetragen." & vbNewLine
        TextString &= "Egal, ab an diesem Tag arbeitsfrei ist, oder nicht." & vbNewLine
        TextString &= vbNewLine
        TextString &= "**************************************************************************************************************" & vbNewLine
        TextString &= "Hinweis zum Beenden ohne Eintragen von Diensten im VELLATEC-Google-Kalender" & vbNewLine
        TextString &= "**************************************************************************************************************" & vbNewLine
        ' Uses the button's current caption so the hint names the button as it is labelled on
        ' screen.
        TextString &= "Beendest Du das Programm ohne Drücken von """ & ButtonCreateICS.Text & """" & vbNewLine
        TextString &= "so kann eine temporäre Datei mit allen bisher eingetragenen Diensten angelegt werden." & vbNewLine
        TextString &= "Diese ist bei Neustart des Programmes wieder einlesbar." & vbNewLine
        TextString &= vbNewLine
        TextString &= "Wird der oben genannte Knopf gedrückt, so wird diese temporäre Datei GELÖSCHT." & vbNewLine
        TextString &= vbNewLine
        TextString &= "Solltest Du trotzdem mal Daten zurücklesen müssen," & vbNewLine
        TextString &= "so öffne das erzeugte Excel und kopiere aus dem Blatt ""ICS_Daten"" die entsprechenden Zeilen." & vbNewLine
        ' Uses Label1's caption for the same reason, so the hint matches the grid title shown on
        ' screen.
        TextString &= "Lösche Alle nicht benötigten Dienste und füge die kopierten Zeilen mit CTRL-V in """ & Label1.Text & """ wieder ein." & vbNewLine
        TextString &= vbNewLine
        TextString &= "Wähle dazu in diesem Programm die am meistens LINKE stehende Zelle im Tab ""Dienstplan"", """ & Label1.Text & """" & vbNewLine
        TextString &= vbNewLine
        TextString &= "=======================================================" & vbNewLine
        TextString &= "Direkt Eintrag in VELLATEC-Google-Kalender" & vbNewLine
        TextString &= "=======================================================" & vbNewLine
        TextString &= "Für jede MPA, die einen eigenen Kalender im Google (VELLATEC) hat," & vbNewLine
        TextString &= "werden automatisch die Dienste im eigenen VELLATEC-Google-Kalender eingetragen." & vbNewLine
        TextString &= vbNewLine
        TextString &= "Ebenso der Kalender für alle MPA's (Kalender VELLATEC MPA)" & vbNewLine
        TextString &= vbNewLine
        TextString &= "=======================================================" & vbNewLine
        TextString &= "pers. Google Kalender für Mitarbeiterin freigeben:" & vbNewLine
        TextString &= "=======================================================" & vbNewLine
        TextString &= "Wenn die Mitarbeiterin einen eigenen Google-Account hat:" & vbNewLine
        TextString &= "Unter Einstellungen, Für bestimmte Personen freigeben: die Google-Mail der Mitarbeiterin eintragen." & vbNewLine
        TextString &= vbNewLine
        TextString &= "Im eigenen Google-Account kann dieser Kalender abnoniert werden:" & vbNewLine
        TextString &= "Auf das ""+"" neben weitere Kalender, Kalender hinzufügen, Kalender abonieren." & vbNewLine
        TextString &= "VELLATEC Kalender (alle) : teamkalender@praxis.example" & vbNewLine
        TextString &= "Eigener Kalender     : GOOGLEADDKEY" & vbNewLine
        TextString &= vbNewLine
        TextString &= "Kein Google-Account: " & vbNewLine
        TextString &= "Unter Einstellungen: Privat-Adresse im ICAL-Format, an die betreffende Mitarbeiterin schicken." & vbNewLine
        TextString &= vbNewLine
        TextString &= "=======================================================" & vbNewLine
        TextString &= "Import in einen Kalender via *.ics-File" & vbNewLine
        TextString &= "=======================================================" & vbNewLine
        TextString &= "Das angehängte ICS(ICAL) File in den betreffenden Kalender importieren." & vbNewLine


        Me.RichTextBoxInfo.Text = TextString

        'Reset some vars

        DoAddRapportToICS = True 'Rapportaddon: True= ICS, False = via Kalender

        ' ChangeDiensteTable is reset as well, so closing right after starting without edits asks
        ' no save question.
        ExportToExcel = False
        ChangeMATable = False
        ChangeDiensteTable = False
        ChangeGoogleLink = False
        Startup = False

        'please execute other button events

        Application.DoEvents()

    End Sub
#End Region
    ''' <summary>
    ''' Text &amp;= rewrites the whole log each time before scrolling to its end. RichTextBox1 is
    ''' only scrolled here and not written.
    ''' </summary>
    Public Sub AddToDebugWindow(TextStr As String)
        RichTextBoxLog.Text &= TextStr & vbNewLine
        RichTextBoxLog.SelectionStart = RichTextBoxLog.Text.Length
        RichTextBoxLog.ScrollToCaret()
        RichTextBox1.SelectionStart = RichTextBox1.Text.Length
        RichTextBox1.ScrollToCaret()
    End Sub

#Region "ExitApp"
    ''' <summary>
    ''' Handles the window's close box and both exit buttons. CloseProg runs first, and cancelling
    ''' it stops before the save question. Yes writes the pending rows to IniFile. No deletes any
    ''' older IniFile, so the next start does not offer stale rows.
    ''' </summary>
    Private Sub FormDienstplanVELLATEC_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If CloseProg() = False Then
            e.Cancel = True
            Exit Sub
        End If
        If AllDiensteWritten = False And ChangeDiensteTable = True Then
            If MsgBox("Möchtest Du die Dienste und Daten Speichern," & vbNewLine &
                          "damit Du beim nächsten Programmstart an gleicher" & vbNewLine &
                          "Stelle weitermachen kannst?",
                        MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                SaveDiensteFile(IniFile)
            Else
                If My.Computer.FileSystem.FileExists(IniFile) Then
                    My.Computer.FileSystem.DeleteFile(IniFile)
                End If
            End If
        End If
    End Sub
#End Region

#Region "Read/Write Preview-DGV"
    ''' <summary>
    ''' Reads only the first line. The text before its first "#" is passed as the calendar date and
    ''' converted by late binding. An empty file gives one empty line without "#", so nothing
    ''' changes, and a date that cannot be converted is skipped by On Error Resume Next.
    ''' </summary>
    Private Sub ReadDiensteFileHeader(ReadFromFile As String)
        On Error Resume Next
        Dim fileText As String
        fileText = My.Computer.FileSystem.ReadAllText(ReadFromFile)

        Dim ReadLines() As String

        ReadLines = Split(fileText, vbNewLine)

        If ReadLines(0).Contains("#") Then
            Dim ReadValues() As String = Split(ReadLines(0), "#")
            Dim SavedDate = ReadValues(0)
            MonthCalendar1.SetSelectionRange(SavedDate, SavedDate)
        End If

    End Sub
    Private Sub ReadDiensteFile(ReadFromIniFile As String)
        Dim UnknownNames As String = ""
        Dim Values

        Dim fileText As String
        fileText = My.Computer.FileSystem.ReadAllText(ReadFromIniFile)

        Dim ReadLines
        ReadLines = Split(fileText, vbNewLine)


        For l As Integer = 1 To UBound(ReadLines)

            If Len(ReadLines(l)) > 0 Then

                Values = Split(ReadLines(l), "#")
                If Len(Values(0)) > 0 Then
                    If newDictNamenPreviewColumn.Exists(Values(0)) = True Or Values(0) = AllMPA Then
                        ' The seven fields fill the grid's columns in file order, and the third
                        ' field is what SetDGVRowColor receives.
                        DGVZuSchreibendeDienste.Rows.Add(Values(0), Values(1), Values(2), Values(3), Values(4), Values(5), Values(6))

                        ' Rows.Count - 2 is the row just added, because the grid keeps its new-row
                        ' entry last. After the first row is added, Count is 2 and the index is 0.
                        SetDGVRowColor(Values(2), DGVZuSchreibendeDienste, True, 0, DGVZuSchreibendeDienste.Rows.Count - 2)
                    Else
                        ' Each unknown name is listed once as "- name" on its own line, and the
                        ' Contains check on that full entry stops duplicates.
                        If Not UnknownNames.Contains("- " + Values(0) + vbNewLine) Then UnknownNames += "- " + Values(0) + vbNewLine
                    End If
                End If
            End If
        Next
        ' All rejected names are reported together in one message after the loop.
        If Len(UnknownNames) > 0 Then
            MsgBox("Achtung:" & vbNewLine & vbNewLine &
                   "in den Settings gibt es nicht exestierende MPA :" & vbNewLine &
                   "Die Settings für diese MPA(s) werden NICHT gelesen!" & vbNewLine & vbNewLine &
                   UnknownNames, vbCritical
                   )
        End If

    End Sub
#End Region

#Region "Exit-Button"
    ''' <summary>
    ''' Both exit buttons close the form, so they go through the same FormClosing checks as the
    ''' window's close box.
    ''' </summary>
    Private Sub ButtonExit_Click(sender As Object, e As EventArgs) Handles ButtonExit.Click, ButtonExitSetup.Click
        ' FormClosing asks CloseProg.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True when closing may go on. Because of ElseIf only one question is asked, and staff
    ''' changes take precedence. Cancel also clears that flag, so the next attempt closes without
    ''' asking again.
    ''' </summary>
    Private Function CloseProg()
        If ChangeMATable = True Then
            If MsgBox("Du hast die Änderungen an den Mitarbeitern nicht gespeichert." & vbNewLine & vbNewLine &
                      "Wirklich Beenden?",
                      vbOKCancel + vbCritical) = MsgBoxResult.Cancel Then
                CloseProg = False
                ChangeMATable = False
                Exit Function
            End If
        ElseIf ChangeGoogleLink = True Then
            If MsgBox("Du hast die Änderungen am Google Kalender Link nicht gespeichert." & vbNewLine & vbNewLine &
                      "Wirklich Beenden?",
                      vbOKCancel + vbCritical) = MsgBoxResult.Cancel Then
                CloseProg = False
                ChangeGoogleLink = False
                Exit Function
            End If
        End If

        ' Reached when neither flag was set or the user confirmed with OK.
        CloseProg = True
    End Function

#End Region


    ''' <summary>
    ''' Recursion enters only TabControl and TabPage children, so a grid inside another container
    ''' such as a Panel is not reached. DoubleBuffered is a protected property, so it is set through
    ''' reflection with NonPublic.
    ''' </summary>
    Private Sub SetDblBufferedDGV(CTRLsObj As Object)
        Dim ctrl As Control
        For Each ctrl In CTRLsObj.Controls

            If TypeOf ctrl Is TabControl Then SetDblBufferedDGV(ctrl)
            If TypeOf ctrl Is TabPage Then SetDblBufferedDGV(ctrl)

            If TypeOf ctrl Is DataGridView Then
                ctrl.GetType.InvokeMember("DoubleBuffered", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.SetProperty, Nothing, ctrl, New Object() {True})
            End If

        Next
    End Sub

End Class
