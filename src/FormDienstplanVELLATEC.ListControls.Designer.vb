Partial Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBoxAddRapport As CheckBox
    Friend WithEvents CheckBoxAskForAddToICAL As CheckBox
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ButtonAddGoogleToDGV As Button

    Friend WithEvents DiensteName As DataGridViewTextBoxColumn
    Friend WithEvents DiensteDatum As DataGridViewTextBoxColumn
    Friend WithEvents DiensteDienst As DataGridViewTextBoxColumn
    Friend WithEvents DiensteStart As DataGridViewTextBoxColumn
    Friend WithEvents DiensteEnde As DataGridViewTextBoxColumn
    Friend WithEvents DiensteDatumEnde As DataGridViewTextBoxColumn
    Friend WithEvents DiensteBemerkung As DataGridViewTextBoxColumn
End Class
