' Event handlers for the setup and options tab: they check edits in the staff grid, mark the setup
' as changed, keep the option checkboxes consistent with one another, and react when the weekly
' report day changes. Each change goes through SetupChanged, which raises a Boolean flag passed by
' reference and shows a status message. Long operations are bracketed by Waiting, and
' IsCancelPressed pumps the message queue so that a click on the cancel button can set
' ButtonCancelPressed while a loop is running. Importing Google data runs a fixed sequence: clear,
' reread, read the calendar, rebuild the preview.
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data


Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name-column edits are compared with EditMANameOld and checked for duplicates; edits in any
    ''' other column only mark the table as changed.
    ''' </summary>
    Private Sub DGVSetupMA_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGVSetupMA.CellEndEdit 'Daten in End-Campletiondaten übernehmen

        Dim currow As Integer = DGVSetupMA.CurrentRow.Index
        Dim curCol As Integer = DGVSetupMA.CurrentCell.ColumnIndex
        Dim newNameToPrüfen As String = ""
        ' From here on, a failing statement is skipped and execution continues with the next one.
        On Error Resume Next
        ' An edit in any data row up to Rows.Count - 2 is checked and marked as a change. With the
        ' grid's new-row line shown, that is the last data row.
        If currow <= DGVSetupMA.Rows.Count - 2 Then
            If curCol = DGVColSetUpName.Index Then
                ' Appending "" turns the cell value into a string for the comparisons below.
                newNameToPrüfen = DGVSetupMA.Item(DGVColSetUpName.Index, currow).Value + ""
                ' Nothing is checked or marked when the name is the same as before the edit.
                If EditMANameOld <> newNameToPrüfen Then
                    ' A name already present in newDictNamenPreviewColumn turns the row red and
                    ' disables saving until the name is edited again.
                    If newDictNamenPreviewColumn.Exists(newNameToPrüfen) Then
                        DGVSetupMA.Rows.Item(currow).DefaultCellStyle.BackColor = Color.Red
                        DGVSetupMA.Rows.Item(currow).DefaultCellStyle.ForeColor = Color.White
                        ButtonSaveSetup.Enabled = False
                        ToolStripStatusLabel1.Text = "Name exestiert schon!"
                        ToolStripStatusLabel1.BackColor = Color.Bisque
                        ToolStripStatusLabel3.Visible = True
                        ToolStripStatusLabel3.Text = ToolStripStatusLabel1.Text
                    Else
                        SetupChanged(ChangeMATable, "Setup geändert. Bitte speichern.")
                        DGVSetupMA.Rows.Item(currow).DefaultCellStyle.BackColor = Color.Empty
                        DGVSetupMA.Rows.Item(currow).DefaultCellStyle.ForeColor = Color.Black
                        ButtonSaveSetup.Enabled = True
                        ToolStripStatusLabel1.Text = ""
                        ToolStripStatusLabel1.BackColor = Color.LightGreen
                        ToolStripStatusLabel3.Visible = False
                        ' An empty file cell gets a default path built from the name, e.g. "Anna"
                        ' gives C:\Temp\ImportToGoogleCalendar_Anna.ics; an existing path is kept.
                        If Len(DGVSetupMA.Item(DGVSetupUpNameFile.Index, currow).Value + "") = 0 Then
                            DGVSetupMA.Item(DGVSetupUpNameFile.Index, currow).Value = "C:\Temp\ImportToGoogleCalendar_" + DGVSetupMA.Item(DGVColSetUpName.Index, currow).Value + ".ics"
                        End If

                    End If
                End If
                ' After this, the next comparison differs for any name except "###", unless
                ' EditMANameOld is set again first.
                EditMANameOld = "###"
            Else
                SetupChanged(ChangeMATable, "Setup geändert. Bitte speichern.")
            End If


        End If

    End Sub

    Private Sub ButtonResetGoogleLink_Click(sender As Object, e As EventArgs) Handles ButtonResetGoogleLink.Click ' Google Link wieder herstellen
        ' Any answer other than Cancel goes ahead.
        If MsgBox("Möchtest Du Wirklich den Link zum Google-Kalender zurücksetzen?", vbOKCancel + vbCritical) <> vbCancel Then
            If RichTextBoxGoogleLink.Text <> GoogleCalMIDEZOLink Then
                ' Setting Text also raises RichTextBoxGoogleLink_TextChanged, so the change flag
                ' is set there as well.
                RichTextBoxGoogleLink.Text = GoogleCalMIDEZOLink
                SetupChanged(ChangeGoogleLink, "Setup geändert. Bitte speichern.")
            End If
        End If
    End Sub

    Private Sub RichTextBoxGoogleLink_TextChanged(sender As Object, e As EventArgs) Handles RichTextBoxGoogleLink.TextChanged
        ' Every change marks the link as changed, including changes made by code.
        SetupChanged(ChangeGoogleLink, "Setup geändert. Bitte speichern.")
    End Sub

    ''' <summary>
    ''' Takes Object fields in a Boolean ByRef parameter, and the value is written back after the
    ''' call.
    ''' </summary>
    Private Sub SetupChanged(ByRef ChangedPos As Boolean, TextToDisplay As String) ' Setup Rot KPosition bereitstellen und Label anzeigen lassen '
        ' The caller's flag, e.g. ChangeMATable, becomes True; it is never reset to False here.
        ChangedPos = True
        ToolStripStatusLabel2.Visible = True
        ToolStripStatusLabel2.Text = TextToDisplay
    End Sub

    Private Sub DGVGoogleCal_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVGoogleCal.CellContentClick
    End Sub

    Private Sub ToolStripStatusLabelAllMPA_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabelAllMPA.Click
        TabControl1.SelectedTab = TabPageSetup
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Opens Explorer with ExcelAppPath as its argument.
        Process.Start("Explorer.exe", ExcelAppPath)
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged
        Dim tmpValue As String = ""
        ' Changes made while Startup is True are ignored, so loading saved settings neither
        ' prompts nor saves.
        If Startup = False Then
            ' Select Case True takes the first radio button that is checked.
            Select Case True
                Case RadioButton1.Checked
                    RapportDay = FirstDayOfWeek.Monday
                Case RadioButton2.Checked
                    RapportDay = FirstDayOfWeek.Tuesday
                Case RadioButton3.Checked
                    RapportDay = FirstDayOfWeek.Wednesday
                Case RadioButton4.Checked
                    RapportDay = FirstDayOfWeek.Thursday
                Case RadioButton5.Checked
                    RapportDay = FirstDayOfWeek.Friday
            End Select

            ' A switch between radio buttons can raise CheckedChanged on both buttons; the counter
            ' lets only the first event ask the question and resets to 0 after the second.
            RapportDayCnt += 1
            ' The day is saved on every event, not only on the one that prompts.
            SaveSetting(Me.ProductName, "Rapport", "Day", RapportDay.ToString)

            If RapportDayCnt = 1 Then
                If MsgBox("Du hast den Wochentag für den wöchentlichen Rapport geändert." + vbNewLine + vbNewLine + "Möchtest Du die Daten neu schreiben ?", vbQuestion + vbOKCancel) = vbOK Then

                    ' The loop runs backwards so removing a row does not shift rows still to be
                    ' visited; starting at Count - 2 skips the grid's new-row line.
                    For i = DGVZuSchreibendeDienste.Rows.Count - 2 To 0 Step -1
                        tmpValue = DGVZuSchreibendeDienste.Item(DiensteDienst.Index, i).Value + ""
                        If Len(tmpValue) > 0 Then
                            If tmpValue = "Rapport" Then
                                DGVZuSchreibendeDienste.Rows(i).Selected = True
                                DGVZuSchreibendeDienste.Rows.Remove(DGVZuSchreibendeDienste.Rows(i))
                            End If
                        End If
                    Next

                    SetDGVPreView(False, DoAddRapportToICS)
                End If
            End If

            If RapportDayCnt = 2 Then
                RapportDayCnt = 0
            End If

        End If

    End Sub


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The handler is also called directly, because CheckedChanged does not fire when the box
        ' is already checked; this way the four options are cleared in either case.
        CheckBoxStandardSettings.Checked = True
        RadioButtonStandard_CheckedChanged(sender, e)
    End Sub


    Private Sub RadioButtonStandard_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxStandardSettings.CheckedChanged ' Checkboxen Standardierung setzen

        ' Clearing these boxes fires their own handlers, whose IsStandardChecked calls leave
        ' Standard checked.
        If CheckBoxStandardSettings.Checked Then
            CheckBoxNoGoogleAdd.Checked = False
            CheckBoxAskForAddToGoogle.Checked = False
            CheckBoxAskForDelete.Checked = False
            CheckBoxAskForAddToICAL.Checked = False
        End If
    End Sub

    Private Sub CheckBoxAskForAddToICAL_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAskForAddToICAL.CheckedChanged ' Checkboxen Standardierung setzen
        ' This handler does not call IsStandardChecked, and IsStandardChecked does not look at
        ' this box.
        If CheckBoxAskForAddToICAL.Checked Then
            CheckBoxStandardSettings.Checked = False
        End If
    End Sub

    Private Sub RadioButtonNoGoogle_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxNoGoogleAdd.CheckedChanged ' Checkboxen Standardierung setzen
        ' Not adding to Google excludes both the add and the delete prompts.
        If CheckBoxNoGoogleAdd.Checked Then
            CheckBoxStandardSettings.Checked = False
            CheckBoxAskForAddToGoogle.Checked = False
            CheckBoxAskForDelete.Checked = False
        End If
        IsStandardChecked()
    End Sub


    Private Sub RadioButtonNoRSZFMPA_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAskForAddToGoogle.CheckedChanged ' Checkboxen Standardierung setzen

        ' Asking before adding to Google excludes NoGoogleAdd.
        If CheckBoxAskForAddToGoogle.Checked Then
            CheckBoxStandardSettings.Checked = False
            CheckBoxNoGoogleAdd.Checked = False
        End If
        IsStandardChecked()
    End Sub

    Private Sub CheckBoxAskForDelete_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAskForDelete.CheckedChanged
        If CheckBoxAskForDelete.Checked Then CheckBoxStandardSettings.Checked = False
        IsStandardChecked()
    End Sub

    Private Sub IsStandardChecked() ' Ist Standard Checked oder nicht ? DAnn Checken !
        ' When the last of the three boxes is unchecked, Standard becomes checked, and its handler
        ' then also unchecks AskForAddToICAL.
        If CheckBoxNoGoogleAdd.Checked = False And CheckBoxAskForAddToGoogle.Checked = False And CheckBoxAskForDelete.Checked = False Then
            CheckBoxStandardSettings.Checked = True
        End If
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' Only sets the flag; running loops see it when they call IsCancelPressed.
        ButtonCancelPressed = True
    End Sub

    ''' <summary>
    ''' Declared without a type, so it returns Object; it gives True once cancel has been pressed,
    ''' and ButtonCancelPressed is not reset here.
    ''' </summary>
    Private Function IsCancelPressed()
        IsCancelPressed = False

        ' DoEvents lets a pending click on the cancel button run before the flag is read.
        System.Windows.Forms.Application.DoEvents()
        If ButtonCancelPressed Then
            IsCanceled = True
            Waiting(False)
            IsCancelPressed = True
        End If
    End Function

    Private Sub ButtonAddGoogleToDGV_Click(sender As Object, e As EventArgs) Handles ButtonAddGoogleToDGV.Click ' Google Daten übernehmen
        TabControl1.SelectedTab = TabPageDienst
        Waiting(True)

        ' The order matters: existing entries are cleared and reread before calendar events are
        ' added and the preview is rebuilt.
        ButtonDelAllDienste_Click(sender, e)
        ButtonReread_Click(sender, e)
        ReadGoogleCalendar(True)
        ReReadDGVPreView()
        Waiting(False)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose sits in Finally, so it still runs if disposing components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
