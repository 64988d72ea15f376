Partial Class FormDienstplanVELLATEC
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDienstplanVELLATEC))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGVDienst = New System.Windows.Forms.DataGridView()
        Me.DienstDienst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DienstStart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DienstEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.ButtonAddDienst = New System.Windows.Forms.Button()
        Me.DGVZuSchreibendeDienste = New System.Windows.Forms.DataGridView()
        Me.DiensteName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiensteDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiensteDienst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiensteStart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiensteEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiensteDatumEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiensteBemerkung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonCreateICS = New System.Windows.Forms.Button()
        Me.ButtonDelAllDienste = New System.Windows.Forms.Button()
        Me.ButtonOpenGoogle = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonReread = New System.Windows.Forms.Button()
        Me.LabelDienstVorschau = New System.Windows.Forms.Label()
        Me.DGVMPAName = New System.Windows.Forms.DataGridView()
        Me.MAName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonResetDienst = New System.Windows.Forms.Button()
        Me.ButtonResetMA = New System.Windows.Forms.Button()
        Me.ButtonRefreshGoogleEntries = New System.Windows.Forms.Button()
        Me.ButtonGoogleDelete = New System.Windows.Forms.Button()
        Me.CheckBoxNoGoogleAdd = New System.Windows.Forms.CheckBox()
        Me.ButtonDelTempFile = New System.Windows.Forms.Button()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ButtonReadDienste = New System.Windows.Forms.Button()
        Me.ButtonSaveDienste = New System.Windows.Forms.Button()
        Me.CheckBoxAddRapport = New System.Windows.Forms.CheckBox()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonAddGoogleToDGV = New System.Windows.Forms.Button()
        Me.DGVSetupDienst = New System.Windows.Forms.DataGridView()
        Me.DGVSetupDiensteDienst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVSetupDiensteStart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVSetupDiensteEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVSetupDiensteFarbe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVSetupDiensteSpecial = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGVPreView = New System.Windows.Forms.DataGridView()
        Me.PreviewTag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PreviewDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PreviewFrueh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PreviewNormal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PreviewSpaet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelBereichSelect = New System.Windows.Forms.Label()
        Me.ButtonDelSelDienst = New System.Windows.Forms.Button()
        Me.ButtonExportToExcel = New System.Windows.Forms.Button()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.LabelDateSelect = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageDienst = New System.Windows.Forms.TabPage()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.PictureBoxSandUhr = New System.Windows.Forms.PictureBox()
        Me.TabPageSetup = New System.Windows.Forms.TabPage()
        Me.CheckBoxFortBildung = New System.Windows.Forms.CheckBox()
        Me.DGVGoogleCal = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvSetupGoogleID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ButtonResetGoogleLink = New System.Windows.Forms.Button()
        Me.RichTextBoxGoogleLink = New System.Windows.Forms.RichTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ButtonSaveSetup = New System.Windows.Forms.Button()
        Me.ButtonExitSetup = New System.Windows.Forms.Button()
        Me.DGVSetupMA = New System.Windows.Forms.DataGridView()
        Me.DGVColSetUpName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVColSetUpMailTo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVSetupMo = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGVSetupDi = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGVSetupMi = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGVSetupDo = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGVSetupFr = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGVSetupUpNameFile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVSetupUpNameFileSpecial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPageInformation = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.RichTextBoxInfo = New System.Windows.Forms.RichTextBox()
        Me.TabPageDebug = New System.Windows.Forms.TabPage()
        Me.CheckBoxAskForAddToICAL = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAskForDelete = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAskForAddToGoogle = New System.Windows.Forms.CheckBox()
        Me.CheckBoxStandardSettings = New System.Windows.Forms.CheckBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.RichTextBoxReadedGoogleDates = New System.Windows.Forms.RichTextBox()
        Me.RichTextBoxLog = New System.Windows.Forms.RichTextBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelGoogle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelAllMPA = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.DGVDienst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVZuSchreibendeDienste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVMPAName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVSetupDienst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVPreView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPageDienst.SuspendLayout()
        CType(Me.PictureBoxSandUhr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSetup.SuspendLayout()
        CType(Me.DGVGoogleCal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVSetupMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageInformation.SuspendLayout()
        Me.TabPageDebug.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGVDienst
        '
        Me.DGVDienst.AllowUserToAddRows = False
        Me.DGVDienst.AllowUserToDeleteRows = False
        Me.DGVDienst.AllowUserToResizeColumns = False
        Me.DGVDienst.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGVDienst.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVDienst.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DienstDienst, Me.DienstStart, Me.DienstEnde})
        Me.DGVDienst.Location = New System.Drawing.Point(373, 25)
        Me.DGVDienst.MultiSelect = False
        Me.DGVDienst.Name = "DGVDienst"
        Me.DGVDienst.ReadOnly = True
        Me.DGVDienst.RowHeadersWidth = 25
        Me.DGVDienst.Size = New System.Drawing.Size(224, 273)
        Me.DGVDienst.TabIndex = 0
        '
        'DienstDienst
        '
        Me.DienstDienst.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DienstDienst.HeaderText = "Dienst"
        Me.DienstDienst.Name = "DienstDienst"
        Me.DienstDienst.ReadOnly = True
        Me.DienstDienst.Width = 62
        '
        'DienstStart
        '
        Me.DienstStart.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DienstStart.HeaderText = "Start"
        Me.DienstStart.Name = "DienstStart"
        Me.DienstStart.ReadOnly = True
        Me.DienstStart.Width = 54
        '
        'DienstEnde
        '
        Me.DienstEnde.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DienstEnde.HeaderText = "Ende"
        Me.DienstEnde.Name = "DienstEnde"
        Me.DienstEnde.ReadOnly = True
        Me.DienstEnde.Width = 57
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(9, 25)
        Me.MonthCalendar1.MaxSelectionCount = 30
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.ShowWeekNumbers = True
        Me.MonthCalendar1.TabIndex = 1
        '
        'ButtonAddDienst
        '
        Me.ButtonAddDienst.AllowDrop = True
        Me.ButtonAddDienst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAddDienst.Location = New System.Drawing.Point(234, 221)
        Me.ButtonAddDienst.Name = "ButtonAddDienst"
        Me.ButtonAddDienst.Size = New System.Drawing.Size(133, 77)
        Me.ButtonAddDienst.TabIndex = 2
        Me.ButtonAddDienst.Text = "Füge Dienst hinzu"
        Me.ButtonAddDienst.UseVisualStyleBackColor = True
        '
        'DGVZuSchreibendeDienste
        '
        Me.DGVZuSchreibendeDienste.AllowDrop = True
        Me.DGVZuSchreibendeDienste.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGVZuSchreibendeDienste.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGVZuSchreibendeDienste.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVZuSchreibendeDienste.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DiensteName, Me.DiensteDatum, Me.DiensteDienst, Me.DiensteStart, Me.DiensteEnde, Me.DiensteDatumEnde, Me.DiensteBemerkung})
        Me.DGVZuSchreibendeDienste.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGVZuSchreibendeDienste.Location = New System.Drawing.Point(12, 304)
        Me.DGVZuSchreibendeDienste.MultiSelect = False
        Me.DGVZuSchreibendeDienste.Name = "DGVZuSchreibendeDienste"
        Me.DGVZuSchreibendeDienste.RowHeadersWidth = 25
        Me.DGVZuSchreibendeDienste.Size = New System.Drawing.Size(585, 216)
        Me.DGVZuSchreibendeDienste.TabIndex = 3
        '
        'DiensteName
        '
        Me.DiensteName.HeaderText = "Name"
        Me.DiensteName.Name = "DiensteName"
        Me.DiensteName.Width = 60
        '
        'DiensteDatum
        '
        Me.DiensteDatum.HeaderText = "Datum"
        Me.DiensteDatum.Name = "DiensteDatum"
        Me.DiensteDatum.Width = 63
        '
        'DiensteDienst
        '
        Me.DiensteDienst.HeaderText = "Dienst"
        Me.DiensteDienst.Name = "DiensteDienst"
        Me.DiensteDienst.Width = 62
        '
        'DiensteStart
        '
        Me.DiensteStart.HeaderText = "Start"
        Me.DiensteStart.Name = "DiensteStart"
        Me.DiensteStart.Width = 54
        '
        'DiensteEnde
        '
        Me.DiensteEnde.HeaderText = "Ende"
        Me.DiensteEnde.Name = "DiensteEnde"
        Me.DiensteEnde.Width = 57
        '
        'DiensteDatumEnde
        '
        Me.DiensteDatumEnde.HeaderText = "Ende Datum"
        Me.DiensteDatumEnde.Name = "DiensteDatumEnde"
        Me.DiensteDatumEnde.Width = 91
        '
        'DiensteBemerkung
        '
        Me.DiensteBemerkung.HeaderText = "Bemerkung"
        Me.DiensteBemerkung.Name = "DiensteBemerkung"
        Me.DiensteBemerkung.Width = 86
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Location = New System.Drawing.Point(9, 287)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Dienste zum Addieren in Kalender"
        '
        'ButtonCreateICS
        '
        Me.ButtonCreateICS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCreateICS.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ButtonCreateICS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCreateICS.Location = New System.Drawing.Point(10, 526)
        Me.ButtonCreateICS.Name = "ButtonCreateICS"
        Me.ButtonCreateICS.Size = New System.Drawing.Size(280, 32)
        Me.ButtonCreateICS.TabIndex = 5
        Me.ButtonCreateICS.Text = "Create Google Kalender Einträge (+ICS File)"
        Me.ToolTip1.SetToolTip(Me.ButtonCreateICS, resources.GetString("ButtonCreateICS.ToolTip"))
        Me.ButtonCreateICS.UseVisualStyleBackColor = False
        '
        'ButtonDelAllDienste
        '
        Me.ButtonDelAllDienste.Location = New System.Drawing.Point(12, 260)
        Me.ButtonDelAllDienste.Name = "ButtonDelAllDienste"
        Me.ButtonDelAllDienste.Size = New System.Drawing.Size(200, 20)
        Me.ButtonDelAllDienste.TabIndex = 6
        Me.ButtonDelAllDienste.Text = "Lösche Alle Dienste"
        Me.ButtonDelAllDienste.UseVisualStyleBackColor = True
        '
        'ButtonOpenGoogle
        '
        Me.ButtonOpenGoogle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonOpenGoogle.Location = New System.Drawing.Point(396, 526)
        Me.ButtonOpenGoogle.Name = "ButtonOpenGoogle"
        Me.ButtonOpenGoogle.Size = New System.Drawing.Size(90, 32)
        Me.ButtonOpenGoogle.TabIndex = 8
        Me.ButtonOpenGoogle.Text = "Open Google"
        Me.ButtonOpenGoogle.UseVisualStyleBackColor = True
        '
        'ButtonReread
        '
        Me.ButtonReread.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonReread.Location = New System.Drawing.Point(1007, 3)
        Me.ButtonReread.Name = "ButtonReread"
        Me.ButtonReread.Size = New System.Drawing.Size(75, 20)
        Me.ButtonReread.TabIndex = 12
        Me.ButtonReread.Text = "Lese Neu"
        Me.ToolTip1.SetToolTip(Me.ButtonReread, "Liest die Tabelle neu ein." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dabei wird das selektie" &
        "rte Datum als Start gewählt.")
        Me.ButtonReread.UseVisualStyleBackColor = True
        '
        'LabelDienstVorschau
        '
        Me.LabelDienstVorschau.AutoSize = True
        Me.LabelDienstVorschau.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDienstVorschau.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelDienstVorschau.Location = New System.Drawing.Point(603, 9)
        Me.LabelDienstVorschau.Name = "LabelDienstVorschau"
        Me.LabelDienstVorschau.Size = New System.Drawing.Size(216, 13)
        Me.LabelDienstVorschau.TabIndex = 11
        Me.LabelDienstVorschau.Text = "Dienstvorschau (2 Monate ab Heute)"
        Me.ToolTip1.SetToolTip(Me.LabelDienstVorschau, "Ist ein gewähltes Datum nicht in der Vorschau," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "so wird dieses trotzde" &
        "m addiert.")
        '
        'DGVMPAName
        '
        Me.DGVMPAName.AllowUserToAddRows = False
        Me.DGVMPAName.AllowUserToDeleteRows = False
        Me.DGVMPAName.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVMPAName.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MAName})
        Me.DGVMPAName.Location = New System.Drawing.Point(234, 26)
        Me.DGVMPAName.MultiSelect = False
        Me.DGVMPAName.Name = "DGVMPAName"
        Me.DGVMPAName.ReadOnly = True
        Me.DGVMPAName.RowHeadersWidth = 25
        Me.DGVMPAName.Size = New System.Drawing.Size(133, 189)
        Me.DGVMPAName.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.DGVMPAName, "Wird hier ein Name ausgewählt," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "werden in der Dinestvorschau all" &
        "e " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "gewählten Felder zurück gesetzt!")
        '
        'MAName
        '
        Me.MAName.HeaderText = "Name"
        Me.MAName.Name = "MAName"
        Me.MAName.ReadOnly = True
        Me.MAName.Width = 105
        '
        'ButtonResetDienst
        '
        Me.ButtonResetDienst.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonResetDienst.Location = New System.Drawing.Point(236, 394)
        Me.ButtonResetDienst.Name = "ButtonResetDienst"
        Me.ButtonResetDienst.Size = New System.Drawing.Size(128, 31)
        Me.ButtonResetDienst.TabIndex = 17
        Me.ButtonResetDienst.Text = "Reset Dienste"
        Me.ToolTip1.SetToolTip(Me.ButtonResetDienst, "Setzt alle Dienste zurück")
        Me.ButtonResetDienst.UseVisualStyleBackColor = True
        '
        'ButtonResetMA
        '
        Me.ButtonResetMA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonResetMA.Location = New System.Drawing.Point(959, 397)
        Me.ButtonResetMA.Name = "ButtonResetMA"
        Me.ButtonResetMA.Size = New System.Drawing.Size(123, 31)
        Me.ButtonResetMA.TabIndex = 17
        Me.ButtonResetMA.Text = "Reset Mitarbeiter"
        Me.ToolTip1.SetToolTip(Me.ButtonResetMA, "Setzt alle Mitarbeiter zurück")
        Me.ButtonResetMA.UseVisualStyleBackColor = True
        '
        'ButtonRefreshGoogleEntries
        '
        Me.ButtonRefreshGoogleEntries.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRefreshGoogleEntries.Image = CType(resources.GetObject("ButtonRefreshGoogleEntries.Image"), System.Drawing.Image)
        Me.ButtonRefreshGoogleEntries.Location = New System.Drawing.Point(851, 394)
        Me.ButtonRefreshGoogleEntries.Name = "ButtonRefreshGoogleEntries"
        Me.ButtonRefreshGoogleEntries.Size = New System.Drawing.Size(32, 32)
        Me.ButtonRefreshGoogleEntries.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.ButtonRefreshGoogleEntries, "Lese verfügbare Google Kalender neu")
        Me.ButtonRefreshGoogleEntries.UseVisualStyleBackColor = True
        '
        'ButtonGoogleDelete
        '
        Me.ButtonGoogleDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonGoogleDelete.Location = New System.Drawing.Point(507, 526)
        Me.ButtonGoogleDelete.Name = "ButtonGoogleDelete"
        Me.ButtonGoogleDelete.Size = New System.Drawing.Size(90, 32)
        Me.ButtonGoogleDelete.TabIndex = 8
        Me.ButtonGoogleDelete.Text = "Lösche Google"
        Me.ToolTip1.SetToolTip(Me.ButtonGoogleDelete, "Löscht Alle Google-Kalender Einträge im angegebenen Zeitraum")
        Me.ButtonGoogleDelete.UseVisualStyleBackColor = True
        '
        'CheckBoxNoGoogleAdd
        '
        Me.CheckBoxNoGoogleAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxNoGoogleAdd.AutoSize = True
        Me.CheckBoxNoGoogleAdd.Location = New System.Drawing.Point(366, 536)
        Me.CheckBoxNoGoogleAdd.Name = "CheckBoxNoGoogleAdd"
        Me.CheckBoxNoGoogleAdd.Size = New System.Drawing.Size(144, 17)
        Me.CheckBoxNoGoogleAdd.TabIndex = 13
        Me.CheckBoxNoGoogleAdd.Text = "No Google Add, only ICS"
        Me.ToolTip1.SetToolTip(Me.CheckBoxNoGoogleAdd, "Did NOT add any entries to Google")
        Me.CheckBoxNoGoogleAdd.UseVisualStyleBackColor = True
        '
        'ButtonDelTempFile
        '
        Me.ButtonDelTempFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonDelTempFile.Location = New System.Drawing.Point(848, 526)
        Me.ButtonDelTempFile.Name = "ButtonDelTempFile"
        Me.ButtonDelTempFile.Size = New System.Drawing.Size(153, 32)
        Me.ButtonDelTempFile.TabIndex = 8
        Me.ButtonDelTempFile.Text = "Lösche temporäre Dienste"
        Me.ToolTip1.SetToolTip(Me.ButtonDelTempFile, "Löscht  temporär gemerkte Dienste," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "die noch nicht in die Kalen" &
        "der geschrieben wurden.")
        Me.ButtonDelTempFile.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Enabled = False
        Me.RadioButton5.Location = New System.Drawing.Point(159, 411)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(34, 17)
        Me.RadioButton5.TabIndex = 25
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Fr"
        Me.ToolTip1.SetToolTip(Me.RadioButton5, "Für wiederkehrende Fixe Rapports." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IM MOMEN" &
        "T NICHT BENUTZT.")
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Enabled = False
        Me.RadioButton4.Location = New System.Drawing.Point(120, 411)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(39, 17)
        Me.RadioButton4.TabIndex = 25
        Me.RadioButton4.Text = "Do"
        Me.ToolTip1.SetToolTip(Me.RadioButton4, "Für wiederkehrende Fixe Rapports." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IM MOMEN" &
        "T NICHT BENUTZT.")
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Enabled = False
        Me.RadioButton3.Location = New System.Drawing.Point(84, 411)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(36, 17)
        Me.RadioButton3.TabIndex = 25
        Me.RadioButton3.Text = "Mi"
        Me.ToolTip1.SetToolTip(Me.RadioButton3, "Für wiederkehrende Fixe Rapports." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IM MOMEN" &
        "T NICHT BENUTZT.")
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Enabled = False
        Me.RadioButton2.Location = New System.Drawing.Point(49, 411)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(35, 17)
        Me.RadioButton2.TabIndex = 25
        Me.RadioButton2.Text = "Di"
        Me.ToolTip1.SetToolTip(Me.RadioButton2, "Für wiederkehrende Fixe Rapports." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IM MOMEN" &
        "T NICHT BENUTZT.")
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Enabled = False
        Me.RadioButton1.Location = New System.Drawing.Point(9, 411)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(40, 17)
        Me.RadioButton1.TabIndex = 25
        Me.RadioButton1.Text = "Mo"
        Me.ToolTip1.SetToolTip(Me.RadioButton1, "Für wiederkehrende Fixe Rapports." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IM MOMEN" &
        "T NICHT BENUTZT.")
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Enabled = False
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label8.Location = New System.Drawing.Point(6, 394)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(226, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Wochentag für wöchentlichen Rapport"
        Me.ToolTip1.SetToolTip(Me.Label8, "Für wiederkehrende Fixe Rapports." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IM MOMEN" &
        "T NICHT BENUTZT.")
        '
        'ButtonReadDienste
        '
        Me.ButtonReadDienste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonReadDienste.Location = New System.Drawing.Point(606, 527)
        Me.ButtonReadDienste.Name = "ButtonReadDienste"
        Me.ButtonReadDienste.Size = New System.Drawing.Size(130, 31)
        Me.ButtonReadDienste.TabIndex = 20
        Me.ButtonReadDienste.Text = "Lade alte Dienste"
        Me.ToolTip1.SetToolTip(Me.ButtonReadDienste, "Lädt ein altes DiensteFile")
        Me.ButtonReadDienste.UseVisualStyleBackColor = True
        '
        'ButtonSaveDienste
        '
        Me.ButtonSaveDienste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonSaveDienste.Location = New System.Drawing.Point(743, 527)
        Me.ButtonSaveDienste.Name = "ButtonSaveDienste"
        Me.ButtonSaveDienste.Size = New System.Drawing.Size(99, 31)
        Me.ButtonSaveDienste.TabIndex = 21
        Me.ButtonSaveDienste.Text = "Speicher Dienste"
        Me.ToolTip1.SetToolTip(Me.ButtonSaveDienste, "Speichert ein temporäres Dienste File zum Weidereinlesen.")
        Me.ButtonSaveDienste.UseVisualStyleBackColor = True
        '
        'CheckBoxAddRapport
        '
        Me.CheckBoxAddRapport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxAddRapport.AutoSize = True
        Me.CheckBoxAddRapport.Checked = True
        Me.CheckBoxAddRapport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxAddRapport.Enabled = False
        Me.CheckBoxAddRapport.Location = New System.Drawing.Point(9, 430)
        Me.CheckBoxAddRapport.Name = "CheckBoxAddRapport"
        Me.CheckBoxAddRapport.Size = New System.Drawing.Size(103, 17)
        Me.CheckBoxAddRapport.TabIndex = 27
        Me.CheckBoxAddRapport.Text = "Addiere Rapport"
        Me.ToolTip1.SetToolTip(Me.CheckBoxAddRapport, "Fügt für einen Monat jeden Woche einen Rapport hinzu")
        Me.CheckBoxAddRapport.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(638, 397)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(161, 61)
        Me.ButtonCancel.TabIndex = 22
        Me.ButtonCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.ButtonCancel, "Stoppt den laufenden Prozess." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Es kann sein, dass dann teilweise" &
        " Einträge in Google etc gemacht worden sind." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lösche diese eventuell, bevor Du erneut T" &
        "ermine Schreiben willst.")
        Me.ButtonCancel.UseVisualStyleBackColor = True
        Me.ButtonCancel.Visible = False
        '
        'ButtonAddGoogleToDGV
        '
        Me.ButtonAddGoogleToDGV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAddGoogleToDGV.Location = New System.Drawing.Point(928, 532)
        Me.ButtonAddGoogleToDGV.Name = "ButtonAddGoogleToDGV"
        Me.ButtonAddGoogleToDGV.Size = New System.Drawing.Size(157, 23)
        Me.ButtonAddGoogleToDGV.TabIndex = 17
        Me.ButtonAddGoogleToDGV.Text = "Lese von Google alte Termine"
        Me.ToolTip1.SetToolTip(Me.ButtonAddGoogleToDGV, "Liest alte Google Termine ab den angeklickten Zeitraum für 2 Monate")
        Me.ButtonAddGoogleToDGV.UseVisualStyleBackColor = True
        '
        'DGVSetupDienst
        '
        Me.DGVSetupDienst.AllowUserToResizeColumns = False
        Me.DGVSetupDienst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGVSetupDienst.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGVSetupDienst.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVSetupDienst.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGVSetupDiensteDienst, Me.DGVSetupDiensteStart, Me.DGVSetupDiensteEnde, Me.DGVSetupDiensteFarbe, Me.DGVSetupDiensteSpecial})
        Me.DGVSetupDienst.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGVSetupDienst.Location = New System.Drawing.Point(6, 22)
        Me.DGVSetupDienst.MultiSelect = False
        Me.DGVSetupDienst.Name = "DGVSetupDienst"
        Me.DGVSetupDienst.RowHeadersWidth = 25
        Me.DGVSetupDienst.Size = New System.Drawing.Size(358, 366)
        Me.DGVSetupDienst.TabIndex = 1
        '
        'DGVSetupDiensteDienst
        '
        Me.DGVSetupDiensteDienst.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGVSetupDiensteDienst.HeaderText = "Dienst"
        Me.DGVSetupDiensteDienst.Name = "DGVSetupDiensteDienst"
        Me.DGVSetupDiensteDienst.Width = 62
        '
        'DGVSetupDiensteStart
        '
        Me.DGVSetupDiensteStart.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGVSetupDiensteStart.HeaderText = "Start"
        Me.DGVSetupDiensteStart.Name = "DGVSetupDiensteStart"
        Me.DGVSetupDiensteStart.Width = 54
        '
        'DGVSetupDiensteEnde
        '
        Me.DGVSetupDiensteEnde.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGVSetupDiensteEnde.HeaderText = "Ende"
        Me.DGVSetupDiensteEnde.Name = "DGVSetupDiensteEnde"
        Me.DGVSetupDiensteEnde.Width = 57
        '
        'DGVSetupDiensteFarbe
        '
        Me.DGVSetupDiensteFarbe.HeaderText = "Farbe"
        Me.DGVSetupDiensteFarbe.Name = "DGVSetupDiensteFarbe"
        Me.DGVSetupDiensteFarbe.Width = 59
        '
        'DGVSetupDiensteSpecial
        '
        Me.DGVSetupDiensteSpecial.HeaderText = "Speziell (Alle)"
        Me.DGVSetupDiensteSpecial.Name = "DGVSetupDiensteSpecial"
        Me.DGVSetupDiensteSpecial.ToolTipText = "Spezielle Dienste, die für alle Mitarbeiter gelten"
        Me.DGVSetupDiensteSpecial.Width = 75
        '
        'DGVPreView
        '
        Me.DGVPreView.AllowUserToAddRows = False
        Me.DGVPreView.AllowUserToDeleteRows = False
        Me.DGVPreView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVPreView.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGVPreView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVPreView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PreviewTag, Me.PreviewDatum, Me.PreviewFrueh, Me.PreviewNormal, Me.PreviewSpaet})
        Me.DGVPreView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGVPreView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVPreView.Location = New System.Drawing.Point(606, 25)
        Me.DGVPreView.Name = "DGVPreView"
        Me.DGVPreView.RowHeadersWidth = 25
        Me.DGVPreView.Size = New System.Drawing.Size(476, 495)
        Me.DGVPreView.TabIndex = 10
        '
        'PreviewTag
        '
        Me.PreviewTag.HeaderText = "Tag"
        Me.PreviewTag.Name = "PreviewTag"
        Me.PreviewTag.Width = 51
        '
        'PreviewDatum
        '
        Me.PreviewDatum.DividerWidth = 2
        Me.PreviewDatum.HeaderText = "Datum"
        Me.PreviewDatum.Name = "PreviewDatum"
        Me.PreviewDatum.Width = 65
        '
        'PreviewFrueh
        '
        Me.PreviewFrueh.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PreviewFrueh.HeaderText = "Früh"
        Me.PreviewFrueh.Name = "PreviewFrueh"
        Me.PreviewFrueh.Width = 53
        '
        'PreviewNormal
        '
        Me.PreviewNormal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PreviewNormal.HeaderText = "Normal"
        Me.PreviewNormal.Name = "PreviewNormal"
        Me.PreviewNormal.Width = 65
        '
        'PreviewSpaet
        '
        Me.PreviewSpaet.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PreviewSpaet.DividerWidth = 2
        Me.PreviewSpaet.HeaderText = "Spät"
        Me.PreviewSpaet.Name = "PreviewSpaet"
        Me.PreviewSpaet.Width = 56
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Location = New System.Drawing.Point(234, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Mitarbeiterin"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Location = New System.Drawing.Point(373, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "wähle Dienst"
        '
        'LabelBereichSelect
        '
        Me.LabelBereichSelect.AutoSize = True
        Me.LabelBereichSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelBereichSelect.ForeColor = System.Drawing.Color.Red
        Me.LabelBereichSelect.Location = New System.Drawing.Point(9, 9)
        Me.LabelBereichSelect.Name = "LabelBereichSelect"
        Me.LabelBereichSelect.Size = New System.Drawing.Size(112, 13)
        Me.LabelBereichSelect.TabIndex = 13
        Me.LabelBereichSelect.Text = "Bereich Selektiert!"
        Me.LabelBereichSelect.Visible = False
        '
        'ButtonDelSelDienst
        '
        Me.ButtonDelSelDienst.Location = New System.Drawing.Point(12, 238)
        Me.ButtonDelSelDienst.Name = "ButtonDelSelDienst"
        Me.ButtonDelSelDienst.Size = New System.Drawing.Size(200, 20)
        Me.ButtonDelSelDienst.TabIndex = 6
        Me.ButtonDelSelDienst.Text = "Lösche Selektierten Dienst"
        Me.ButtonDelSelDienst.UseVisualStyleBackColor = True
        '
        'ButtonExportToExcel
        '
        Me.ButtonExportToExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonExportToExcel.Location = New System.Drawing.Point(296, 526)
        Me.ButtonExportToExcel.Name = "ButtonExportToExcel"
        Me.ButtonExportToExcel.Size = New System.Drawing.Size(94, 32)
        Me.ButtonExportToExcel.TabIndex = 14
        Me.ButtonExportToExcel.Text = "Export To Excel"
        Me.ButtonExportToExcel.UseVisualStyleBackColor = True
        '
        'ButtonExit
        '
        Me.ButtonExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonExit.Location = New System.Drawing.Point(1007, 526)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(75, 32)
        Me.ButtonExit.TabIndex = 15
        Me.ButtonExit.Text = "Exit"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'LabelDateSelect
        '
        Me.LabelDateSelect.AutoSize = True
        Me.LabelDateSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateSelect.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelDateSelect.Location = New System.Drawing.Point(9, 9)
        Me.LabelDateSelect.Name = "LabelDateSelect"
        Me.LabelDateSelect.Size = New System.Drawing.Size(108, 13)
        Me.LabelDateSelect.TabIndex = 11
        Me.LabelDateSelect.Text = "Datum Auswählen"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPageDienst)
        Me.TabControl1.Controls.Add(Me.TabPageSetup)
        Me.TabControl1.Controls.Add(Me.TabPageInformation)
        Me.TabControl1.Controls.Add(Me.TabPageDebug)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1096, 589)
        Me.TabControl1.TabIndex = 18
        '
        'TabPageDienst
        '
        Me.TabPageDienst.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPageDienst.Controls.Add(Me.ButtonCancel)
        Me.TabPageDienst.Controls.Add(Me.ButtonSaveDienste)
        Me.TabPageDienst.Controls.Add(Me.ButtonReadDienste)
        Me.TabPageDienst.Controls.Add(Me.RichTextBox1)
        Me.TabPageDienst.Controls.Add(Me.MonthCalendar1)
        Me.TabPageDienst.Controls.Add(Me.ButtonExit)
        Me.TabPageDienst.Controls.Add(Me.DGVMPAName)
        Me.TabPageDienst.Controls.Add(Me.ButtonReread)
        Me.TabPageDienst.Controls.Add(Me.ButtonExportToExcel)
        Me.TabPageDienst.Controls.Add(Me.DGVDienst)
        Me.TabPageDienst.Controls.Add(Me.ButtonAddDienst)
        Me.TabPageDienst.Controls.Add(Me.LabelDienstVorschau)
        Me.TabPageDienst.Controls.Add(Me.ButtonDelTempFile)
        Me.TabPageDienst.Controls.Add(Me.ButtonGoogleDelete)
        Me.TabPageDienst.Controls.Add(Me.ButtonOpenGoogle)
        Me.TabPageDienst.Controls.Add(Me.Label2)
        Me.TabPageDienst.Controls.Add(Me.ButtonCreateICS)
        Me.TabPageDienst.Controls.Add(Me.LabelDateSelect)
        Me.TabPageDienst.Controls.Add(Me.Label3)
        Me.TabPageDienst.Controls.Add(Me.LabelBereichSelect)
        Me.TabPageDienst.Controls.Add(Me.ButtonDelSelDienst)
        Me.TabPageDienst.Controls.Add(Me.Label1)
        Me.TabPageDienst.Controls.Add(Me.DGVZuSchreibendeDienste)
        Me.TabPageDienst.Controls.Add(Me.ButtonDelAllDienste)
        Me.TabPageDienst.Controls.Add(Me.PictureBoxSandUhr)
        Me.TabPageDienst.Controls.Add(Me.DGVPreView)
        Me.TabPageDienst.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDienst.Name = "TabPageDienst"
        Me.TabPageDienst.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDienst.Size = New System.Drawing.Size(1088, 563)
        Me.TabPageDienst.TabIndex = 0
        Me.TabPageDienst.Text = "Dienstplan"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Location = New System.Drawing.Point(806, 96)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(209, 294)
        Me.RichTextBox1.TabIndex = 18
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'PictureBoxSandUhr
        '
        Me.PictureBoxSandUhr.Image = My.Resources.Resources._100x60_sanduhr_comic
        Me.PictureBoxSandUhr.Location = New System.Drawing.Point(638, 96)
        Me.PictureBoxSandUhr.Name = "PictureBoxSandUhr"
        Me.PictureBoxSandUhr.Size = New System.Drawing.Size(161, 294)
        Me.PictureBoxSandUhr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxSandUhr.TabIndex = 17
        Me.PictureBoxSandUhr.TabStop = False
        Me.PictureBoxSandUhr.Visible = False
        '
        'TabPageSetup
        '
        Me.TabPageSetup.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPageSetup.Controls.Add(Me.CheckBoxAddRapport)
        Me.TabPageSetup.Controls.Add(Me.CheckBoxFortBildung)
        Me.TabPageSetup.Controls.Add(Me.RadioButton5)
        Me.TabPageSetup.Controls.Add(Me.RadioButton4)
        Me.TabPageSetup.Controls.Add(Me.RadioButton3)
        Me.TabPageSetup.Controls.Add(Me.RadioButton2)
        Me.TabPageSetup.Controls.Add(Me.RadioButton1)
        Me.TabPageSetup.Controls.Add(Me.ButtonRefreshGoogleEntries)
        Me.TabPageSetup.Controls.Add(Me.DGVGoogleCal)
        Me.TabPageSetup.Controls.Add(Me.Label7)
        Me.TabPageSetup.Controls.Add(Me.ButtonResetGoogleLink)
        Me.TabPageSetup.Controls.Add(Me.RichTextBoxGoogleLink)
        Me.TabPageSetup.Controls.Add(Me.Label6)
        Me.TabPageSetup.Controls.Add(Me.ButtonResetMA)
        Me.TabPageSetup.Controls.Add(Me.ButtonResetDienst)
        Me.TabPageSetup.Controls.Add(Me.ButtonSaveSetup)
        Me.TabPageSetup.Controls.Add(Me.ButtonExitSetup)
        Me.TabPageSetup.Controls.Add(Me.DGVSetupMA)
        Me.TabPageSetup.Controls.Add(Me.Label5)
        Me.TabPageSetup.Controls.Add(Me.Label8)
        Me.TabPageSetup.Controls.Add(Me.Label4)
        Me.TabPageSetup.Controls.Add(Me.DGVSetupDienst)
        Me.TabPageSetup.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSetup.Name = "TabPageSetup"
        Me.TabPageSetup.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSetup.Size = New System.Drawing.Size(1088, 563)
        Me.TabPageSetup.TabIndex = 1
        Me.TabPageSetup.Text = "Setup"
        '
        'CheckBoxFortBildung
        '
        Me.CheckBoxFortBildung.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxFortBildung.AutoSize = True
        Me.CheckBoxFortBildung.Checked = True
        Me.CheckBoxFortBildung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxFortBildung.Enabled = False
        Me.CheckBoxFortBildung.Location = New System.Drawing.Point(9, 448)
        Me.CheckBoxFortBildung.Name = "CheckBoxFortBildung"
        Me.CheckBoxFortBildung.Size = New System.Drawing.Size(240, 17)
        Me.CheckBoxFortBildung.TabIndex = 26
        Me.CheckBoxFortBildung.Text = """Fortbildung"" auch an freien Tagen eintragen"
        Me.CheckBoxFortBildung.UseVisualStyleBackColor = True
        '
        'DGVGoogleCal
        '
        Me.DGVGoogleCal.AllowUserToAddRows = False
        Me.DGVGoogleCal.AllowUserToDeleteRows = False
        Me.DGVGoogleCal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVGoogleCal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVGoogleCal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.dgvSetupGoogleID})
        Me.DGVGoogleCal.Location = New System.Drawing.Point(373, 394)
        Me.DGVGoogleCal.Name = "DGVGoogleCal"
        Me.DGVGoogleCal.ReadOnly = True
        Me.DGVGoogleCal.Size = New System.Drawing.Size(472, 163)
        Me.DGVGoogleCal.TabIndex = 23
        '
        'Column1
        '
        Me.Column1.HeaderText = "verfügbare VELLATEC Google Kalender"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 200
        '
        'dgvSetupGoogleID
        '
        Me.dgvSetupGoogleID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvSetupGoogleID.HeaderText = "Google ID"
        Me.dgvSetupGoogleID.Name = "dgvSetupGoogleID"
        Me.dgvSetupGoogleID.ReadOnly = True
        Me.dgvSetupGoogleID.Width = 74
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(899, 456)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(183, 52)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Wenn Du Mitarbeiter hinzu fügst, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "so erstelle im VELLATEC-Google Kalender " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "einen neuen, der EXAKT gleich" &
    " " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "wie der Name heisst."
        '
        'ButtonResetGoogleLink
        '
        Me.ButtonResetGoogleLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonResetGoogleLink.Location = New System.Drawing.Point(236, 521)
        Me.ButtonResetGoogleLink.Name = "ButtonResetGoogleLink"
        Me.ButtonResetGoogleLink.Size = New System.Drawing.Size(128, 31)
        Me.ButtonResetGoogleLink.TabIndex = 20
        Me.ButtonResetGoogleLink.Text = "Reset Google Kalender"
        Me.ButtonResetGoogleLink.UseVisualStyleBackColor = True
        '
        'RichTextBoxGoogleLink
        '
        Me.RichTextBoxGoogleLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxGoogleLink.Location = New System.Drawing.Point(6, 484)
        Me.RichTextBoxGoogleLink.Name = "RichTextBoxGoogleLink"
        Me.RichTextBoxGoogleLink.Size = New System.Drawing.Size(358, 34)
        Me.RichTextBoxGoogleLink.TabIndex = 19
        Me.RichTextBoxGoogleLink.Text = ""
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label6.Location = New System.Drawing.Point(4, 468)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(191, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Link zum VELLATEC Google Kalender"
        '
        'ButtonSaveSetup
        '
        Me.ButtonSaveSetup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSaveSetup.BackColor = System.Drawing.Color.Transparent
        Me.ButtonSaveSetup.Location = New System.Drawing.Point(902, 526)
        Me.ButtonSaveSetup.Name = "ButtonSaveSetup"
        Me.ButtonSaveSetup.Size = New System.Drawing.Size(89, 31)
        Me.ButtonSaveSetup.TabIndex = 16
        Me.ButtonSaveSetup.Text = "Speichern"
        Me.ButtonSaveSetup.UseVisualStyleBackColor = False
        '
        'ButtonExitSetup
        '
        Me.ButtonExitSetup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExitSetup.Location = New System.Drawing.Point(1007, 525)
        Me.ButtonExitSetup.Name = "ButtonExitSetup"
        Me.ButtonExitSetup.Size = New System.Drawing.Size(75, 32)
        Me.ButtonExitSetup.TabIndex = 15
        Me.ButtonExitSetup.Text = "Exit"
        Me.ButtonExitSetup.UseVisualStyleBackColor = True
        '
        'DGVSetupMA
        '
        Me.DGVSetupMA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVSetupMA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVSetupMA.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGVColSetUpName, Me.DGVColSetUpMailTo, Me.DGVSetupMo, Me.DGVSetupDi, Me.DGVSetupMi, Me.DGVSetupDo, Me.DGVSetupFr, Me.DGVSetupUpNameFile, Me.DGVSetupUpNameFileSpecial, Me.Column2, Me.Column3, Me.Column11, Me.Column4, Me.Column5, Me.Column12, Me.Column6, Me.Column7, Me.Column8, Me.Column9})
        Me.DGVSetupMA.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVSetupMA.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGVSetupMA.Location = New System.Drawing.Point(373, 22)
        Me.DGVSetupMA.Name = "DGVSetupMA"
        Me.DGVSetupMA.Size = New System.Drawing.Size(709, 366)
        Me.DGVSetupMA.TabIndex = 14
        '
        'DGVColSetUpName
        '
        Me.DGVColSetUpName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DGVColSetUpName.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGVColSetUpName.DividerWidth = 1
        Me.DGVColSetUpName.HeaderText = "Name"
        Me.DGVColSetUpName.Name = "DGVColSetUpName"
        Me.DGVColSetUpName.ToolTipText = "Der Name der MPA. Dieser MUSS identisch zu dem im Google-Kalender sein"
        Me.DGVColSetUpName.Width = 61
        '
        'DGVColSetUpMailTo
        '
        Me.DGVColSetUpMailTo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGVColSetUpMailTo.HeaderText = "Mail To"
        Me.DGVColSetUpMailTo.Name = "DGVColSetUpMailTo"
        Me.DGVColSetUpMailTo.ToolTipText = "Sende ein Mail mit den Kalenderdaten an.... Ist der Eintrag leer, so wird kein m" &
    "ail mit der ICAL-Datei und dem Dienstplan-Excel versendet."
        Me.DGVColSetUpMailTo.Width = 51
        '
        'DGVSetupMo
        '
        Me.DGVSetupMo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGVSetupMo.HeaderText = "Mo"
        Me.DGVSetupMo.Name = "DGVSetupMo"
        Me.DGVSetupMo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVSetupMo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DGVSetupMo.ToolTipText = "Arbeitstage"
        Me.DGVSetupMo.Width = 47
        '
        'DGVSetupDi
        '
        Me.DGVSetupDi.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGVSetupDi.HeaderText = "Di"
        Me.DGVSetupDi.Name = "DGVSetupDi"
        Me.DGVSetupDi.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVSetupDi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DGVSetupDi.ToolTipText = "Arbeitstage"
        Me.DGVSetupDi.Width = 42
        '
        'DGVSetupMi
        '
        Me.DGVSetupMi.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGVSetupMi.HeaderText = "Mi"
        Me.DGVSetupMi.Name = "DGVSetupMi"
        Me.DGVSetupMi.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVSetupMi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DGVSetupMi.ToolTipText = "Arbeitstage"
        Me.DGVSetupMi.Width = 43
        '
        'DGVSetupDo
        '
        Me.DGVSetupDo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGVSetupDo.HeaderText = "Do"
        Me.DGVSetupDo.Name = "DGVSetupDo"
        Me.DGVSetupDo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVSetupDo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DGVSetupDo.ToolTipText = "Arbeitstage"
        Me.DGVSetupDo.Width = 46
        '
        'DGVSetupFr
        '
        Me.DGVSetupFr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGVSetupFr.DividerWidth = 1
        Me.DGVSetupFr.HeaderText = "Fr"
        Me.DGVSetupFr.Name = "DGVSetupFr"
        Me.DGVSetupFr.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVSetupFr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DGVSetupFr.ToolTipText = "Arbeitstage"
        Me.DGVSetupFr.Width = 42
        '
        'DGVSetupUpNameFile
        '
        Me.DGVSetupUpNameFile.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DGVSetupUpNameFile.DefaultCellStyle = DataGridViewCellStyle3
        Me.DGVSetupUpNameFile.DividerWidth = 1
        Me.DGVSetupUpNameFile.HeaderText = "FileName"
        Me.DGVSetupUpNameFile.Name = "DGVSetupUpNameFile"
        Me.DGVSetupUpNameFile.ToolTipText = "lokaler ICAL FileName. Dieses File wird beim versenden von Mails an die Mail mit" &
    " angehängt."
        Me.DGVSetupUpNameFile.Width = 77
        '
        'DGVSetupUpNameFileSpecial
        '
        Me.DGVSetupUpNameFileSpecial.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DGVSetupUpNameFileSpecial.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGVSetupUpNameFileSpecial.DividerWidth = 1
        Me.DGVSetupUpNameFileSpecial.HeaderText = "FileSpecial"
        Me.DGVSetupUpNameFileSpecial.Name = "DGVSetupUpNameFileSpecial"
        Me.DGVSetupUpNameFileSpecial.ToolTipText = "Filename für ein spezielles zusätzliches File, dass an einen zweiten, der MPA zu" &
    "geordnetem PartnerIn zugesendet werden kann."
        Me.DGVSetupUpNameFileSpecial.Width = 84
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column2.HeaderText = "Früh Start"
        Me.Column2.Name = "Column2"
        Me.Column2.ToolTipText = "Der Zeitpunkt, der für ein zusätzlichen (z.B. gegensätzlichen Kalendereintrag) fü" &
    "r einer der MPA zugehörigen Person erzeut wird."
        Me.Column2.Width = 72
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column3.HeaderText = "Früh Ende"
        Me.Column3.Name = "Column3"
        Me.Column3.ToolTipText = "Der Zeitpunkt, der für ein zusätzlichen (z.B. gegensätzlichen Kalendereintrag) fü" &
    "r einer der MPA zugehörigen Person erzeut wird."
        Me.Column3.Width = 75
        '
        'Column11
        '
        Me.Column11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column11.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column11.DividerWidth = 1
        Me.Column11.HeaderText = "Früh Bemerkung"
        Me.Column11.Name = "Column11"
        Me.Column11.ToolTipText = "Die Beschreibung zu dem zugehörigen Zeitpunkt, der für ein zusätzlichen (z.B. ge" &
    "gensätzlichen Kalendereintrag) für einer der MPA zugehörigen Person erzeut wird." &
    ""
        Me.Column11.Width = 102
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column4.HeaderText = "Normal Start"
        Me.Column4.Name = "Column4"
        Me.Column4.ToolTipText = "Der Zeitpunkt, der für ein zusätzlichen (z.B. gegensätzlichen Kalendereintrag) fü" &
    "r einer der MPA zugehörigen Person erzeut wird."
        Me.Column4.Width = 83
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column5.HeaderText = "Normal Ende"
        Me.Column5.Name = "Column5"
        Me.Column5.ToolTipText = "Der Zeitpunkt, der für ein zusätzlichen (z.B. gegensätzlichen Kalendereintrag) fü" &
    "r einer der MPA zugehörigen Person erzeut wird."
        Me.Column5.Width = 86
        '
        'Column12
        '
        Me.Column12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column12.DividerWidth = 1
        Me.Column12.HeaderText = "Normal Bemerkung"
        Me.Column12.Name = "Column12"
        Me.Column12.ToolTipText = "Die Beschreibung zu dem zugehörigen Zeitpunkt, der für ein zusätzlichen (z.B. ge" &
    "gensätzlichen Kalendereintrag) für einer der MPA zugehörigen Person erzeut wird." &
    ""
        Me.Column12.Width = 113
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column6.HeaderText = "Spät Start"
        Me.Column6.Name = "Column6"
        Me.Column6.ToolTipText = "Der Zeitpunkt, der für ein zusätzlichen (z.B. gegensätzlichen Kalendereintrag) fü" &
    "r einer der MPA zugehörigen Person erzeut wird."
        Me.Column6.Width = 73
        '
        'Column7
        '
        Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle12
        Me.Column7.HeaderText = "Spät Ende"
        Me.Column7.Name = "Column7"
        Me.Column7.ToolTipText = "Der Zeitpunkt, der für ein zusätzlichen (z.B. gegensätzlichen Kalendereintrag) fü" &
    "r einer der MPA zugehörigen Person erzeut wird."
        Me.Column7.Width = 76
        '
        'Column8
        '
        Me.Column8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column8.DividerWidth = 1
        Me.Column8.HeaderText = "Spät Bemerkung"
        Me.Column8.Name = "Column8"
        Me.Column8.ToolTipText = "Die Beschreibung zu dem zugehörigen Zeitpunkt, der für ein zusätzlichen (z.B. ge" &
    "gensätzlichen Kalendereintrag) für einer der MPA zugehörigen Person erzeut wird." &
    ""
        Me.Column8.Width = 103
        '
        'Column9
        '
        Me.Column9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle14
        Me.Column9.HeaderText = "email to"
        Me.Column9.Name = "Column9"
        Me.Column9.ToolTipText = "Die e-mail-Adresse, die ein Mail an einen speziellen Empfänger an den PartnerIn d" &
    "er zugehörigen MPA sendet."
        Me.Column9.Width = 63
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Location = New System.Drawing.Point(370, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Mitarbeiter"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label4.Location = New System.Drawing.Point(6, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Dienste"
        '
        'TabPageInformation
        '
        Me.TabPageInformation.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPageInformation.Controls.Add(Me.Button2)
        Me.TabPageInformation.Controls.Add(Me.RichTextBoxInfo)
        Me.TabPageInformation.Location = New System.Drawing.Point(4, 22)
        Me.TabPageInformation.Name = "TabPageInformation"
        Me.TabPageInformation.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageInformation.Size = New System.Drawing.Size(1088, 563)
        Me.TabPageInformation.TabIndex = 2
        Me.TabPageInformation.Text = "Info"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(6, 534)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(144, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Öffne Dokumente/VELLATEC"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RichTextBoxInfo
        '
        Me.RichTextBoxInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxInfo.Location = New System.Drawing.Point(6, 6)
        Me.RichTextBoxInfo.Name = "RichTextBoxInfo"
        Me.RichTextBoxInfo.Size = New System.Drawing.Size(1056, 524)
        Me.RichTextBoxInfo.TabIndex = 1
        Me.RichTextBoxInfo.Text = ""
        '
        'TabPageDebug
        '
        Me.TabPageDebug.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPageDebug.Controls.Add(Me.ButtonAddGoogleToDGV)
        Me.TabPageDebug.Controls.Add(Me.CheckBoxAskForAddToICAL)
        Me.TabPageDebug.Controls.Add(Me.CheckBoxAskForDelete)
        Me.TabPageDebug.Controls.Add(Me.CheckBoxAskForAddToGoogle)
        Me.TabPageDebug.Controls.Add(Me.CheckBoxNoGoogleAdd)
        Me.TabPageDebug.Controls.Add(Me.CheckBoxStandardSettings)
        Me.TabPageDebug.Controls.Add(Me.Button3)
        Me.TabPageDebug.Controls.Add(Me.Label11)
        Me.TabPageDebug.Controls.Add(Me.Label10)
        Me.TabPageDebug.Controls.Add(Me.Label9)
        Me.TabPageDebug.Controls.Add(Me.RichTextBoxReadedGoogleDates)
        Me.TabPageDebug.Controls.Add(Me.RichTextBoxLog)
        Me.TabPageDebug.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDebug.Name = "TabPageDebug"
        Me.TabPageDebug.Size = New System.Drawing.Size(1088, 563)
        Me.TabPageDebug.TabIndex = 3
        Me.TabPageDebug.Text = "Debug"
        '
        'CheckBoxAskForAddToICAL
        '
        Me.CheckBoxAskForAddToICAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxAskForAddToICAL.AutoSize = True
        Me.CheckBoxAskForAddToICAL.Location = New System.Drawing.Point(221, 536)
        Me.CheckBoxAskForAddToICAL.Name = "CheckBoxAskForAddToICAL"
        Me.CheckBoxAskForAddToICAL.Size = New System.Drawing.Size(139, 17)
        Me.CheckBoxAskForAddToICAL.TabIndex = 16
        Me.CheckBoxAskForAddToICAL.Text = "Ask For Add every ICAL"
        Me.CheckBoxAskForAddToICAL.UseVisualStyleBackColor = True
        '
        'CheckBoxAskForDelete
        '
        Me.CheckBoxAskForDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxAskForDelete.AutoSize = True
        Me.CheckBoxAskForDelete.Location = New System.Drawing.Point(517, 536)
        Me.CheckBoxAskForDelete.Name = "CheckBoxAskForDelete"
        Me.CheckBoxAskForDelete.Size = New System.Drawing.Size(204, 17)
        Me.CheckBoxAskForDelete.TabIndex = 15
        Me.CheckBoxAskForDelete.Text = "Ask for Delete every Google Calendar"
        Me.CheckBoxAskForDelete.UseVisualStyleBackColor = True
        '
        'CheckBoxAskForAddToGoogle
        '
        Me.CheckBoxAskForAddToGoogle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxAskForAddToGoogle.AutoSize = True
        Me.CheckBoxAskForAddToGoogle.Location = New System.Drawing.Point(727, 535)
        Me.CheckBoxAskForAddToGoogle.Name = "CheckBoxAskForAddToGoogle"
        Me.CheckBoxAskForAddToGoogle.Size = New System.Drawing.Size(195, 17)
        Me.CheckBoxAskForAddToGoogle.TabIndex = 14
        Me.CheckBoxAskForAddToGoogle.Text = "Ask for  Add every Google Calendar"
        Me.CheckBoxAskForAddToGoogle.UseVisualStyleBackColor = True
        '
        'CheckBoxStandardSettings
        '
        Me.CheckBoxStandardSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxStandardSettings.AutoSize = True
        Me.CheckBoxStandardSettings.Checked = True
        Me.CheckBoxStandardSettings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxStandardSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxStandardSettings.Location = New System.Drawing.Point(88, 536)
        Me.CheckBoxStandardSettings.Name = "CheckBoxStandardSettings"
        Me.CheckBoxStandardSettings.Size = New System.Drawing.Size(127, 17)
        Me.CheckBoxStandardSettings.TabIndex = 12
        Me.CheckBoxStandardSettings.Text = "Standard Settings"
        Me.CheckBoxStandardSettings.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(3, 528)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 32)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "Reset"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 511)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(297, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Diese Einstellungen sind nur zu Debuggingzwecken gedacht!"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(567, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Gelesene Termine"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Log"
        '
        'RichTextBoxReadedGoogleDates
        '
        Me.RichTextBoxReadedGoogleDates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxReadedGoogleDates.Location = New System.Drawing.Point(360, 21)
        Me.RichTextBoxReadedGoogleDates.Name = "RichTextBoxReadedGoogleDates"
        Me.RichTextBoxReadedGoogleDates.Size = New System.Drawing.Size(725, 483)
        Me.RichTextBoxReadedGoogleDates.TabIndex = 4
        Me.RichTextBoxReadedGoogleDates.Text = ""
        '
        'RichTextBoxLog
        '
        Me.RichTextBoxLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxLog.Location = New System.Drawing.Point(3, 21)
        Me.RichTextBoxLog.Name = "RichTextBoxLog"
        Me.RichTextBoxLog.Size = New System.Drawing.Size(351, 483)
        Me.RichTextBoxLog.TabIndex = 3
        Me.RichTextBoxLog.Text = ""
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        Me.ColorDialog1.FullOpen = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabelGoogle, Me.ToolStripStatusLabelAllMPA, Me.ProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 602)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1120, 24)
        Me.StatusStrip1.TabIndex = 19
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(43, 19)
        Me.ToolStripStatusLabel1.Text = "Status"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.Bisque
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(41, 19)
        Me.ToolStripStatusLabel2.Text = "Setup"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.BackColor = System.Drawing.Color.Red
        Me.ToolStripStatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(39, 19)
        Me.ToolStripStatusLabel3.Text = "Error:"
        Me.ToolStripStatusLabel3.Visible = False
        '
        'ToolStripStatusLabelGoogle
        '
        Me.ToolStripStatusLabelGoogle.BackColor = System.Drawing.Color.LightGreen
        Me.ToolStripStatusLabelGoogle.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabelGoogle.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabelGoogle.Name = "ToolStripStatusLabelGoogle"
        Me.ToolStripStatusLabelGoogle.Size = New System.Drawing.Size(110, 19)
        Me.ToolStripStatusLabelGoogle.Text = "Google Connected"
        '
        'ToolStripStatusLabelAllMPA
        '
        Me.ToolStripStatusLabelAllMPA.BackColor = System.Drawing.Color.PapayaWhip
        Me.ToolStripStatusLabelAllMPA.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabelAllMPA.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabelAllMPA.Name = "ToolStripStatusLabelAllMPA"
        Me.ToolStripStatusLabelAllMPA.Size = New System.Drawing.Size(189, 19)
        Me.ToolStripStatusLabelAllMPA.Text = "All MPAs have a Google Calendar."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(300, 18)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FormDienstplanVELLATEC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1120, 626)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(830, 560)
        Me.Name = "FormDienstplanVELLATEC"
        Me.Text = "Dienstplan"
        Me.ToolTip1.SetToolTip(Me, "Es werden nur Google-VELLATEC Kalender angezeigt, deren Namen gleich dem Namen der Mi" &
        "tarbeiter sind")
        CType(Me.DGVDienst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVZuSchreibendeDienste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVMPAName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVSetupDienst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVPreView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageDienst.ResumeLayout(False)
        Me.TabPageDienst.PerformLayout()
        CType(Me.PictureBoxSandUhr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSetup.ResumeLayout(False)
        Me.TabPageSetup.PerformLayout()
        CType(Me.DGVGoogleCal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVSetupMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageInformation.ResumeLayout(False)
        Me.TabPageDebug.ResumeLayout(False)
        Me.TabPageDebug.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
