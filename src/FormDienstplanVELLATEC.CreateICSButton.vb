' Writes the calendar entries for every duty in the grids, plus helpers for resizing the form and
' normalizing date and time text. The click handler requires at least two rows in
' DGVZuSchreibendeDienste and a confirmed FormAskForAdd dialog. It may then export to Excel, and
' it deletes Google events only when the Google status label is green and Google adding is not
' turned off. It calls CreateICAL for "All" first, then once for each name in DGVMPAName. It
' checks IsCancelPressed before that work and before each name, shares IsCanceled,
' AllDiensteWritten and AskOnlyOnced with other members, and finally re-reads Google and saves a
' dated ini file.
Partial Public Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    Private Sub ResizeForm()

        ' Pending window messages are handled first, so the column widths read below are current.
        Application.DoEvents()
        Dim MinWidth As Integer = 440
        Dim NeededWidth As Integer = 0
        Dim ActWidth As Integer = Me.Width

        For Each column In DGVPreView.Columns
            NeededWidth = NeededWidth + column.width
        Next

        ' Example: columns summing to 600 grow the form by 600 - 440 + 20 = 180; a sum of 440 or
        ' less leaves it unchanged. The growth is added to the current width on every call.
        If NeededWidth > MinWidth Then
            Me.Width = Me.Width + (NeededWidth - MinWidth) + 20
        End If

        ' Switching the scroll bars off and back on, with messages handled in between, makes the
        ' grid lay out its scroll bars again for the new size.
        DGVPreView.ScrollBars = ScrollBars.None
        Application.DoEvents()
        DGVPreView.ScrollBars = ScrollBars.Both
        Application.DoEvents()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Only one-character values are padded: "3" becomes "03", while "12" and "" come back
    ''' unchanged.
    ''' </summary>
    Private Function NormalizeDayMonth(DayOrMonth As String)
        If Len(DayOrMonth) = 1 Then
            DayOrMonth = "0" + DayOrMonth
        End If
        Return DayOrMonth
    End Function

    ''' <summary>
    ''' Example: "8,5" with ":" and AddSplitChar True is rewritten as "8:5", filled to "8:5:00", and
    ''' each part is padded to give "08:05:00". Without AddSplitChar the result is "080500".
    ''' </summary>
    Private Function CheckSetDateTime(InputStr As String, SplitChar As String, Optional AddSplitChar As Boolean = False, Optional ArrLen As Integer = 3)
        Dim TheDateTime As Object = ""

        ' ArrLen now holds the highest array index wanted, so the default of 3 means three parts.
        ArrLen = ArrLen - 1
        If SplitChar <> "." Then
            InputStr = Replace(InputStr, ".", SplitChar)
        End If
        If SplitChar <> "," Then
            InputStr = Replace(InputStr, ",", SplitChar)
        End If
        ' Parts is the number of separators, which is one less than the number of pieces.
        Dim Parts As Integer = UBound(Split(InputStr, SplitChar))
        If Parts < ArrLen Then
            For count = 1 To ArrLen - Parts
                InputStr = InputStr + SplitChar + "00"
            Next
        End If
        Dim ArrDate As Object = Split(InputStr, SplitChar)
        For Count = 0 To UBound(ArrDate)
            If Len(ArrDate(Count)) = 1 Then
                ArrDate(Count) = "0" + ArrDate(Count)
            End If
            If AddSplitChar Then
                TheDateTime += ArrDate(Count) + ":"
            Else
                TheDateTime += ArrDate(Count)
            End If
        Next
        ' The last part also received a ":", so it is cut off here.
        If AddSplitChar Then
            TheDateTime = Strings.Left(TheDateTime, Len(TheDateTime) - 1)
        End If
        CheckSetDateTime = TheDateTime
        Exit Function

    End Function

    Private Sub ButtonCreateICS_Click(sender As Object, e As EventArgs) Handles ButtonCreateICS.Click

        Dim CurrentMAName = ""
        ButtonCancelPressed = False
        ' At least two rows are required before anything is written.
        If DGVZuSchreibendeDienste.Rows.Count - 2 < 0 Then
            MsgBox("Keine Dienste/Termine angegeben.", vbExclamation)
            Exit Sub
        End If

        Dim Result = FormAskForAdd.ShowDialog()
        If Result = DialogResult.Cancel Then
            Exit Sub
        End If
        AllDiensteWritten = False
        IsCanceled = False

        If FormAskForAdd.CheckBoxCreatExcel.Checked Then
            If ExportToExcel = False Then
                ExportToExcelFile()
            End If
        End If

        ' A cancel during the Excel export is only reported here; the handler actually stops at
        ' the IsCancelPressed check.
        If IsCanceled = True Then
            ToolStripStatusLabel1.Text = "Nach Export Excel Abbruch."
            ToolStripStatusLabel1.BackColor = Color.Bisque
            AddToDebugWindow(ToolStripStatusLabel1.Text)
        End If

        GoogleError = ""
        If ToolStripStatusLabelGoogle.BackColor = Color.LightGreen And Not CheckBoxNoGoogleAdd.Checked Then
            ' Existing Google events are deleted only when earlier reading set FoundGoogleEntries.
            If FoundGoogleEntries = True Then
                DeleteGoogleEvents()
            End If
        Else
            ToolStripStatusLabel1.Text = "Kein Google Kalender verfügbar."
            ToolStripStatusLabel1.BackColor = Color.Bisque
            AddToDebugWindow(ToolStripStatusLabel1.Text)

        End If

        If IsCanceled = True Then
            ToolStripStatusLabel1.Text = "Abbruch bei Google-Kalender Einträge löschen."
            ToolStripStatusLabel1.BackColor = Color.Bisque
            AddToDebugWindow(ToolStripStatusLabel1.Text)
        End If


        If IsCancelPressed() = True Then Exit Sub
        Waiting(True)
        RichTextBox1.Text = "Trage Dienste ein:" + vbCrLf
        AddToDebugWindow("#################################" + vbCrLf + RichTextBox1.Text + vbCrLf + "#################################")
        Application.DoEvents()


        AskOnlyOnced = False

        ' When asking is enabled, answering No skips only that one target, and the loop goes on.
        If CheckBoxAskForAddToICAL.Checked Then
            If Microsoft.VisualBasic.MsgBoxResult.Yes = MsgBox("Add to ICAL ""All""?", vbYesNo + vbQuestion) Then
                AddToDebugWindow(vbCrLf + "**************************" + vbCrLf + "Schreibe ICAL All" + vbCrLf + "**************************")
                CreateICAL("All")
            End If
        Else
            AddToDebugWindow(vbCrLf + "**************************" + vbCrLf + "Schreibe ICAL All" + vbCrLf + "**************************")
            CreateICAL("All")
        End If

        For MA = 0 To DGVMPAName.Rows.Count - 1
            ' Leaving here skips Waiting(False), and AllDiensteWritten stays False.
            If IsCancelPressed() = True Then
                Exit Sub
            End If
            ' Adding "" turns a Nothing cell value into an empty string before trimming.
            CurrentMAName = Trim(DGVMPAName(MAName.Index, MA).Value + "")
            If CheckBoxAskForAddToICAL.Checked Then
                If Microsoft.VisualBasic.MsgBoxResult.Yes = MsgBox("Add to ICAL """ & CurrentMAName & """?", vbYesNo + vbQuestion) Then
                    RichTextBox1.Text += "Trage Dienste ein: " & CurrentMAName & vbCrLf
                    AddToDebugWindow(vbCrLf + "**************************" + vbCrLf + "Schreibe ICAL """ & CurrentMAName & """" + vbCrLf + "**************************")
                    CreateICAL(CurrentMAName)
                End If
            Else
                RichTextBox1.Text += "Trage Dienste ein: " & CurrentMAName & vbCrLf
                AddToDebugWindow(vbCrLf + "**************************" + vbCrLf + "Schreibe ICAL """ & CurrentMAName & """" + vbCrLf + "**************************")
                CreateICAL(CurrentMAName)
            End If
        Next
        AddToDebugWindow(vbCrLf + "##########################################" + vbCrLf + "Alle Dienste geschrieben" + vbCrLf + "##########################################")

        ToolStripStatusLabel1.Text = "Alle Dienste geschrieben."
        ToolStripStatusLabel1.BackColor = Color.LightGreen
        ReadGoogleCalendar(False)
        Waiting(False)
        AllDiensteWritten = True
        ' The current date in yyyy-MM-dd form is added to IniFileToSave, so a run on another day
        ' writes a separate file.
        SaveDiensteFile(IniFileToSave + "_" + Date.Now.ToString("yyyy-MM-dd") + ".ini")
    End Sub
End Class
