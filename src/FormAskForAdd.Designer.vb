<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAskForAdd
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAskForAdd))
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.CheckBoxAskForDelete = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAskForAddToGoogle = New System.Windows.Forms.CheckBox()
        Me.CheckBoxNoGoogleAdd = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadioAskForAddToICAL = New System.Windows.Forms.RadioButton()
        Me.CheckBoxCreatExcel = New System.Windows.Forms.CheckBox()
        Me.GroupBoxGoogle = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioStandardSettings = New System.Windows.Forms.RadioButton()
        Me.GroupBoxGoogle.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Location = New System.Drawing.Point(13, 19)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(513, 142)
        Me.RichTextBox1.TabIndex = 4
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(108, 268)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Location = New System.Drawing.Point(13, 268)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 0
        Me.ButtonOk.Text = "Ok"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'CheckBoxAskForDelete
        '
        Me.CheckBoxAskForDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxAskForDelete.AutoSize = True
        Me.CheckBoxAskForDelete.Location = New System.Drawing.Point(6, 66)
        Me.CheckBoxAskForDelete.Name = "CheckBoxAskForDelete"
        Me.CheckBoxAskForDelete.Size = New System.Drawing.Size(226, 17)
        Me.CheckBoxAskForDelete.TabIndex = 6
        Me.CheckBoxAskForDelete.Text = "Löschen: Frage für jeden Google Kalender"
        Me.CheckBoxAskForDelete.UseVisualStyleBackColor = True
        '
        'CheckBoxAskForAddToGoogle
        '
        Me.CheckBoxAskForAddToGoogle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxAskForAddToGoogle.AutoSize = True
        Me.CheckBoxAskForAddToGoogle.Location = New System.Drawing.Point(6, 43)
        Me.CheckBoxAskForAddToGoogle.Name = "CheckBoxAskForAddToGoogle"
        Me.CheckBoxAskForAddToGoogle.Size = New System.Drawing.Size(239, 17)
        Me.CheckBoxAskForAddToGoogle.TabIndex = 5
        Me.CheckBoxAskForAddToGoogle.Text = "Hinzufügen: Frage für jeden Google Kalender"
        Me.CheckBoxAskForAddToGoogle.UseVisualStyleBackColor = True
        '
        'CheckBoxNoGoogleAdd
        '
        Me.CheckBoxNoGoogleAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxNoGoogleAdd.AutoSize = True
        Me.CheckBoxNoGoogleAdd.Location = New System.Drawing.Point(6, 20)
        Me.CheckBoxNoGoogleAdd.Name = "CheckBoxNoGoogleAdd"
        Me.CheckBoxNoGoogleAdd.Size = New System.Drawing.Size(133, 17)
        Me.CheckBoxNoGoogleAdd.TabIndex = 4
        Me.CheckBoxNoGoogleAdd.Text = "Kein Google, Nur ICAL"
        Me.ToolTip1.SetToolTip(Me.CheckBoxNoGoogleAdd, "Es werden keine Einträge im Google-Kalender gemacht, oder gelöscht")
        Me.CheckBoxNoGoogleAdd.UseVisualStyleBackColor = True
        '
        'RadioAskForAddToICAL
        '
        Me.RadioAskForAddToICAL.AutoSize = True
        Me.RadioAskForAddToICAL.Location = New System.Drawing.Point(6, 42)
        Me.RadioAskForAddToICAL.Name = "RadioAskForAddToICAL"
        Me.RadioAskForAddToICAL.Size = New System.Drawing.Size(190, 17)
        Me.RadioAskForAddToICAL.TabIndex = 5
        Me.RadioAskForAddToICAL.Text = "Frage für jede MPA / Einstellungen"
        Me.ToolTip1.SetToolTip(Me.RadioAskForAddToICAL, "Es wird für jede MPA gefragt,")
        Me.RadioAskForAddToICAL.UseVisualStyleBackColor = True
        '
        'CheckBoxCreatExcel
        '
        Me.CheckBoxCreatExcel.AutoSize = True
        Me.CheckBoxCreatExcel.Checked = True
        Me.CheckBoxCreatExcel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxCreatExcel.Location = New System.Drawing.Point(6, 66)
        Me.CheckBoxCreatExcel.Name = "CheckBoxCreatExcel"
        Me.CheckBoxCreatExcel.Size = New System.Drawing.Size(94, 17)
        Me.CheckBoxCreatExcel.TabIndex = 6
        Me.CheckBoxCreatExcel.Text = "Erzeuge Excel"
        Me.ToolTip1.SetToolTip(Me.CheckBoxCreatExcel, "Erzeugt ein Excel des Dienstplans")
        Me.CheckBoxCreatExcel.UseVisualStyleBackColor = True
        '
        'GroupBoxGoogle
        '
        Me.GroupBoxGoogle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxGoogle.Controls.Add(Me.CheckBoxNoGoogleAdd)
        Me.GroupBoxGoogle.Controls.Add(Me.CheckBoxAskForAddToGoogle)
        Me.GroupBoxGoogle.Controls.Add(Me.CheckBoxAskForDelete)
        Me.GroupBoxGoogle.Location = New System.Drawing.Point(274, 167)
        Me.GroupBoxGoogle.Name = "GroupBoxGoogle"
        Me.GroupBoxGoogle.Size = New System.Drawing.Size(252, 92)
        Me.GroupBoxGoogle.TabIndex = 7
        Me.GroupBoxGoogle.TabStop = False
        Me.GroupBoxGoogle.Text = "Google"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.CheckBoxCreatExcel)
        Me.GroupBox2.Controls.Add(Me.RadioAskForAddToICAL)
        Me.GroupBox2.Controls.Add(Me.RadioStandardSettings)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 167)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(255, 92)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Allgemein"
        '
        'RadioStandardSettings
        '
        Me.RadioStandardSettings.AutoSize = True
        Me.RadioStandardSettings.Checked = True
        Me.RadioStandardSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioStandardSettings.Location = New System.Drawing.Point(6, 19)
        Me.RadioStandardSettings.Name = "RadioStandardSettings"
        Me.RadioStandardSettings.Size = New System.Drawing.Size(210, 17)
        Me.RadioStandardSettings.TabIndex = 4
        Me.RadioStandardSettings.TabStop = True
        Me.RadioStandardSettings.Text = "Das ist die Standard-Einstellung."
        Me.RadioStandardSettings.UseVisualStyleBackColor = True
        '
        'FormAskForAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 303)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBoxGoogle)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormAskForAdd"
        Me.Text = "Termine Hinzufügen"
        Me.GroupBoxGoogle.ResumeLayout(False)
        Me.GroupBoxGoogle.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents CheckBoxAskForDelete As CheckBox
    Friend WithEvents CheckBoxAskForAddToGoogle As CheckBox
    Friend WithEvents CheckBoxNoGoogleAdd As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents GroupBoxGoogle As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents CheckBoxCreatExcel As CheckBox
    Friend WithEvents RadioAskForAddToICAL As RadioButton
    Friend WithEvents RadioStandardSettings As RadioButton
End Class
