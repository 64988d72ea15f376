Option Strict On
Option Explicit On

Public Class FormAskForAdd

    Private Sub FormAskForAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Give the Values from the Main Form
        ' First, as the Standard radio clears the Google boxes when it is set.
        RadioStandardSettings.Checked = FormDienstplanVELLATEC.CheckBoxStandardSettings.Checked
        CheckBoxAskForAddToGoogle.Checked = FormDienstplanVELLATEC.CheckBoxAskForAddToGoogle.Checked
        CheckBoxAskForDelete.Checked = FormDienstplanVELLATEC.CheckBoxAskForDelete.Checked
        ' Must follow the two lines above: when no-Google is set, it clears both ask boxes again.
        CheckBoxNoGoogleAdd.Checked = FormDienstplanVELLATEC.CheckBoxNoGoogleAdd.Checked
        RadioAskForAddToICAL.Checked = FormDienstplanVELLATEC.CheckBoxAskForAddToICAL.Checked
        ' Setting Checked raises no event when the radio is already set, so the direct call still
        ' clears and locks the Google boxes for Standard.
        RadioStandardSettings_CheckedChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Cancel closes the dialog without writing anything back.
    ''' </summary>
    Private Sub ButtonOk_Click(sender As Object, e As EventArgs) Handles ButtonOk.Click

        ' Set Values in the Main form
        FormDienstplanVELLATEC.CheckBoxAskForAddToGoogle.Checked = CheckBoxAskForAddToGoogle.Checked
        FormDienstplanVELLATEC.CheckBoxAskForDelete.Checked = CheckBoxAskForDelete.Checked
        FormDienstplanVELLATEC.CheckBoxAskForAddToICAL.Checked = RadioAskForAddToICAL.Checked
        FormDienstplanVELLATEC.CheckBoxNoGoogleAdd.Checked = CheckBoxNoGoogleAdd.Checked
        FormDienstplanVELLATEC.CheckBoxStandardSettings.Checked = RadioStandardSettings.Checked

    End Sub

    ''' <summary>
    ''' Runs for all three Google boxes. Clearing the two ask boxes inside re-enters this handler,
    ''' but no-Google is still checked, so the same branch runs and it stops.
    ''' </summary>
    Private Sub RadioButtonNoGoogle_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxNoGoogleAdd.CheckedChanged, CheckBoxAskForAddToGoogle.CheckedChanged, CheckBoxAskForDelete.CheckedChanged

        If CheckBoxNoGoogleAdd.Checked = True Then
            CheckBoxAskForAddToGoogle.Checked = False
            CheckBoxAskForDelete.Checked = False
            CheckBoxAskForAddToGoogle.Enabled = False
            CheckBoxAskForDelete.Enabled = False
        Else
            CheckBoxAskForAddToGoogle.Enabled = True
            CheckBoxAskForDelete.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Runs twice on each switch, once per radio, and both runs read the same final state.
    ''' </summary>
    Private Sub RadioStandardSettings_CheckedChanged(sender As Object, e As EventArgs) Handles RadioAskForAddToICAL.CheckedChanged, RadioStandardSettings.CheckedChanged

        If RadioStandardSettings.Checked = True Then
            CheckBoxNoGoogleAdd.Checked = False
            CheckBoxAskForAddToGoogle.Checked = False
            CheckBoxAskForDelete.Checked = False
            GroupBoxGoogle.Enabled = False
        Else
            GroupBoxGoogle.Enabled = True
        End If

    End Sub
End Class
