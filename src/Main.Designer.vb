Partial Class Main
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.Tabs = New System.Windows.Forms.TabControl()
        Me.HauptTab = New System.Windows.Forms.TabPage()
        Me.WbcmDetailsBtn = New System.Windows.Forms.Button()
        Me.ReiheCheckBox = New System.Windows.Forms.CheckBox()
        Me.AddURL2Reihe = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Cauth = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Tname = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Tpw = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Tsek = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Bstop = New System.Windows.Forms.Button()
        Me.Bstart = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Turl = New System.Windows.Forms.TextBox()
        Me.ReiheTab = New System.Windows.Forms.TabPage()
        Me.SeriesExportBtn = New System.Windows.Forms.Button()
        Me.SeriesImportBtn = New System.Windows.Forms.Button()
        Me.WbCmReiheZufall = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ReiheDEL = New System.Windows.Forms.Button()
        Me.ReiheUP = New System.Windows.Forms.Button()
        Me.ReiheDWN = New System.Windows.Forms.Button()
        Me.WbCaReihe = New System.Windows.Forms.ListBox()
        Me.SettingsTab = New System.Windows.Forms.TabPage()
        Me.SettingsPanel = New System.Windows.Forms.Panel()
        Me.chkErrThreshold = New System.Windows.Forms.CheckBox()
        Me.BtnDwlFolder = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtDwlFolder = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtBetrCode = New System.Windows.Forms.TextBox()
        Me.ServerAVcheck = New System.Windows.Forms.CheckBox()
        Me.ClosQuest = New System.Windows.Forms.CheckBox()
        Me.ErrorTolleranz = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.AnonymProxy = New System.Windows.Forms.CheckBox()
        Me.ProxyAdresseText = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ProxyPwText = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ProxyUserText = New System.Windows.Forms.TextBox()
        Me.ProxySystem = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Autostart = New System.Windows.Forms.CheckBox()
        Me.WebCamSammlungTab = New System.Windows.Forms.TabPage()
        Me.WbCmProb = New System.Windows.Forms.LinkLabel()
        Me.WbcmSamDetailsBtn = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Preview = New System.Windows.Forms.PictureBox()
        Me.WbcmSamSearch = New System.Windows.Forms.Button()
        Me.Cams = New System.Windows.Forms.ListBox()
        Me.WbCmSammlungCT = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZurReiheHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MehrInfosZurWebcamAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LiveAnsichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoTab = New System.Windows.Forms.TabPage()
        Me.btnUninstall = New System.Windows.Forms.Button()
        Me.btnShortCut = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ProgName = New System.Windows.Forms.Label()
        Me.DispCpRight = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.VorschlagenLink = New System.Windows.Forms.LinkLabel()
        Me.AktTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TaskIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextTaskIcon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OeffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NaechsteWebcamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateMeldung = New System.ComponentModel.BackgroundWorker()
        Me.FileSaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ChBg = New System.ComponentModel.BackgroundWorker()
        Me.StatusText = New System.Windows.Forms.Label()
        Me.StatTxtTimer = New System.Windows.Forms.Timer(Me.components)
        Me.UpdateLnk = New System.Windows.Forms.LinkLabel()
        Me.Pinger = New System.ComponentModel.BackgroundWorker()
        Me.PingerTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FileOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDwl = New System.Windows.Forms.FolderBrowserDialog()
        Me.ttErrThreshold = New System.Windows.Forms.ToolTip(Me.components)
        Me.ttErrThresholdCount = New System.Windows.Forms.ToolTip(Me.components)
        Me.Tabs.SuspendLayout()
        Me.HauptTab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ReiheTab.SuspendLayout()
        Me.SettingsTab.SuspendLayout()
        Me.SettingsPanel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.WebCamSammlungTab.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.Preview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WbCmSammlungCT.SuspendLayout()
        Me.InfoTab.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextTaskIcon.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tabs
        '
        Me.Tabs.Controls.Add(Me.HauptTab)
        Me.Tabs.Controls.Add(Me.ReiheTab)
        Me.Tabs.Controls.Add(Me.SettingsTab)
        Me.Tabs.Controls.Add(Me.WebCamSammlungTab)
        Me.Tabs.Controls.Add(Me.InfoTab)
        Me.Tabs.Location = New System.Drawing.Point(3, 12)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedIndex = 0
        Me.Tabs.Size = New System.Drawing.Size(534, 252)
        Me.Tabs.TabIndex = 0
        '
        'HauptTab
        '
        Me.HauptTab.BackColor = System.Drawing.Color.Transparent
        Me.HauptTab.Controls.Add(Me.WbcmDetailsBtn)
        Me.HauptTab.Controls.Add(Me.ReiheCheckBox)
        Me.HauptTab.Controls.Add(Me.AddURL2Reihe)
        Me.HauptTab.Controls.Add(Me.GroupBox1)
        Me.HauptTab.Controls.Add(Me.Label5)
        Me.HauptTab.Controls.Add(Me.Button2)
        Me.HauptTab.Controls.Add(Me.Tsek)
        Me.HauptTab.Controls.Add(Me.Button1)
        Me.HauptTab.Controls.Add(Me.Bstop)
        Me.HauptTab.Controls.Add(Me.Bstart)
        Me.HauptTab.Controls.Add(Me.Label2)
        Me.HauptTab.Controls.Add(Me.Label1)
        Me.HauptTab.Controls.Add(Me.Turl)
        Me.HauptTab.Location = New System.Drawing.Point(4, 22)
        Me.HauptTab.Name = "HauptTab"
        Me.HauptTab.Padding = New System.Windows.Forms.Padding(3)
        Me.HauptTab.Size = New System.Drawing.Size(526, 226)
        Me.HauptTab.TabIndex = 0
        Me.HauptTab.Text = "Webcam"
        Me.HauptTab.UseVisualStyleBackColor = True
        '
        'WbcmDetailsBtn
        '
        Me.WbcmDetailsBtn.Location = New System.Drawing.Point(468, 47)
        Me.WbcmDetailsBtn.Name = "WbcmDetailsBtn"
        Me.WbcmDetailsBtn.Size = New System.Drawing.Size(51, 23)
        Me.WbcmDetailsBtn.TabIndex = 33
        Me.WbcmDetailsBtn.Text = "Details"
        Me.WbcmDetailsBtn.UseVisualStyleBackColor = True
        '
        'ReiheCheckBox
        '
        Me.ReiheCheckBox.AutoSize = True
        Me.ReiheCheckBox.Location = New System.Drawing.Point(205, 51)
        Me.ReiheCheckBox.Name = "ReiheCheckBox"
        Me.ReiheCheckBox.Size = New System.Drawing.Size(103, 17)
        Me.ReiheCheckBox.TabIndex = 31
        Me.ReiheCheckBox.Text = "Reihe aktivieren"
        Me.ReiheCheckBox.UseVisualStyleBackColor = True
        '
        'AddURL2Reihe
        '
        Me.AddURL2Reihe.Location = New System.Drawing.Point(337, 47)
        Me.AddURL2Reihe.Name = "AddURL2Reihe"
        Me.AddURL2Reihe.Size = New System.Drawing.Size(125, 23)
        Me.AddURL2Reihe.TabIndex = 30
        Me.AddURL2Reihe.Text = "Zur Reihe hinzufügen"
        Me.AddURL2Reihe.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Cauth)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Tname)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Tpw)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 94)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(297, 100)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Webcam Login für alle definierten Webcams"
        '
        'Cauth
        '
        Me.Cauth.AutoSize = True
        Me.Cauth.Location = New System.Drawing.Point(87, 19)
        Me.Cauth.Name = "Cauth"
        Me.Cauth.Size = New System.Drawing.Size(73, 17)
        Me.Cauth.TabIndex = 14
        Me.Cauth.Text = "Aktivieren"
        Me.Cauth.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(6, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Benutzername:"
        '
        'Tname
        '
        Me.Tname.Enabled = False
        Me.Tname.Location = New System.Drawing.Point(87, 42)
        Me.Tname.Name = "Tname"
        Me.Tname.Size = New System.Drawing.Size(204, 20)
        Me.Tname.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(31, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Passwort:"
        '
        'Tpw
        '
        Me.Tpw.Enabled = False
        Me.Tpw.Location = New System.Drawing.Point(87, 71)
        Me.Tpw.Name = "Tpw"
        Me.Tpw.Size = New System.Drawing.Size(204, 20)
        Me.Tpw.TabIndex = 13
        Me.Tpw.UseSystemPasswordChar = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(129, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Sekunden"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = My.Resources.Resources.dialog_information_4
        Me.Button2.Location = New System.Drawing.Point(354, 102)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(51, 43)
        Me.Button2.TabIndex = 26
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Tsek
        '
        Me.Tsek.Location = New System.Drawing.Point(89, 49)
        Me.Tsek.Name = "Tsek"
        Me.Tsek.Size = New System.Drawing.Size(34, 20)
        Me.Tsek.TabIndex = 25
        Me.Tsek.Text = "60"
        Me.Tsek.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.Resources.arrow_down_3
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(354, 151)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(165, 43)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "Ausblenden"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Bstop
        '
        Me.Bstop.Enabled = False
        Me.Bstop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bstop.Image = My.Resources.Resources.media_playback_stop_7
        Me.Bstop.Location = New System.Drawing.Point(468, 102)
        Me.Bstop.Name = "Bstop"
        Me.Bstop.Size = New System.Drawing.Size(51, 43)
        Me.Bstop.TabIndex = 23
        Me.Bstop.UseVisualStyleBackColor = True
        '
        'Bstart
        '
        Me.Bstart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bstart.Image = My.Resources.Resources.arrow_right_3
        Me.Bstart.Location = New System.Drawing.Point(411, 102)
        Me.Bstart.Name = "Bstart"
        Me.Bstart.Size = New System.Drawing.Size(51, 43)
        Me.Bstart.TabIndex = 22
        Me.Bstart.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(39, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Intervall:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Webcam-URL:"
        '
        'Turl
        '
        Me.Turl.Location = New System.Drawing.Point(89, 10)
        Me.Turl.Name = "Turl"
        Me.Turl.Size = New System.Drawing.Size(430, 20)
        Me.Turl.TabIndex = 19
        '
        'ReiheTab
        '
        Me.ReiheTab.Controls.Add(Me.SeriesExportBtn)
        Me.ReiheTab.Controls.Add(Me.SeriesImportBtn)
        Me.ReiheTab.Controls.Add(Me.WbCmReiheZufall)
        Me.ReiheTab.Controls.Add(Me.Label14)
        Me.ReiheTab.Controls.Add(Me.ReiheDEL)
        Me.ReiheTab.Controls.Add(Me.ReiheUP)
        Me.ReiheTab.Controls.Add(Me.ReiheDWN)
        Me.ReiheTab.Controls.Add(Me.WbCaReihe)
        Me.ReiheTab.Location = New System.Drawing.Point(4, 22)
        Me.ReiheTab.Name = "ReiheTab"
        Me.ReiheTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ReiheTab.Size = New System.Drawing.Size(526, 226)
        Me.ReiheTab.TabIndex = 4
        Me.ReiheTab.Text = "Reihe"
        Me.ReiheTab.UseVisualStyleBackColor = True
        '
        'SeriesExportBtn
        '
        Me.SeriesExportBtn.Location = New System.Drawing.Point(398, 12)
        Me.SeriesExportBtn.Name = "SeriesExportBtn"
        Me.SeriesExportBtn.Size = New System.Drawing.Size(75, 23)
        Me.SeriesExportBtn.TabIndex = 7
        Me.SeriesExportBtn.Text = "Exportieren"
        Me.SeriesExportBtn.UseVisualStyleBackColor = True
        '
        'SeriesImportBtn
        '
        Me.SeriesImportBtn.Location = New System.Drawing.Point(317, 12)
        Me.SeriesImportBtn.Name = "SeriesImportBtn"
        Me.SeriesImportBtn.Size = New System.Drawing.Size(75, 23)
        Me.SeriesImportBtn.TabIndex = 6
        Me.SeriesImportBtn.Text = "Importieren"
        Me.SeriesImportBtn.UseVisualStyleBackColor = True
        '
        'WbCmReiheZufall
        '
        Me.WbCmReiheZufall.AutoSize = True
        Me.WbCmReiheZufall.Location = New System.Drawing.Point(259, 16)
        Me.WbCmReiheZufall.Name = "WbCmReiheZufall"
        Me.WbCmReiheZufall.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.WbCmReiheZufall.Size = New System.Drawing.Size(52, 17)
        Me.WbCmReiheZufall.TabIndex = 5
        Me.WbCmReiheZufall.Text = "Zufall"
        Me.WbCmReiheZufall.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(3, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(223, 17)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Webcams in der Wiedergabereihe"
        '
        'ReiheDEL
        '
        Me.ReiheDEL.Image = My.Resources.Resources.dialog_cancel_4
        Me.ReiheDEL.Location = New System.Drawing.Point(479, 86)
        Me.ReiheDEL.Name = "ReiheDEL"
        Me.ReiheDEL.Size = New System.Drawing.Size(40, 84)
        Me.ReiheDEL.TabIndex = 3
        Me.ReiheDEL.UseVisualStyleBackColor = True
        '
        'ReiheUP
        '
        Me.ReiheUP.Image = My.Resources.Resources.arrow_up_3
        Me.ReiheUP.Location = New System.Drawing.Point(479, 38)
        Me.ReiheUP.Name = "ReiheUP"
        Me.ReiheUP.Size = New System.Drawing.Size(40, 42)
        Me.ReiheUP.TabIndex = 2
        Me.ReiheUP.UseVisualStyleBackColor = True
        '
        'ReiheDWN
        '
        Me.ReiheDWN.Image = My.Resources.Resources.arrow_down_3
        Me.ReiheDWN.Location = New System.Drawing.Point(479, 176)
        Me.ReiheDWN.Name = "ReiheDWN"
        Me.ReiheDWN.Size = New System.Drawing.Size(40, 42)
        Me.ReiheDWN.TabIndex = 1
        Me.ReiheDWN.UseVisualStyleBackColor = True
        '
        'WbCaReihe
        '
        Me.WbCaReihe.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WbCaReihe.FormattingEnabled = True
        Me.WbCaReihe.ItemHeight = 16
        Me.WbCaReihe.Location = New System.Drawing.Point(6, 38)
        Me.WbCaReihe.Name = "WbCaReihe"
        Me.WbCaReihe.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.WbCaReihe.Size = New System.Drawing.Size(467, 180)
        Me.WbCaReihe.TabIndex = 0
        '
        'SettingsTab
        '
        Me.SettingsTab.BackColor = System.Drawing.Color.Transparent
        Me.SettingsTab.Controls.Add(Me.SettingsPanel)
        Me.SettingsTab.Location = New System.Drawing.Point(4, 22)
        Me.SettingsTab.Name = "SettingsTab"
        Me.SettingsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SettingsTab.Size = New System.Drawing.Size(526, 226)
        Me.SettingsTab.TabIndex = 1
        Me.SettingsTab.Text = "Einstellungen"
        Me.SettingsTab.UseVisualStyleBackColor = True
        '
        'SettingsPanel
        '
        Me.SettingsPanel.Controls.Add(Me.chkErrThreshold)
        Me.SettingsPanel.Controls.Add(Me.BtnDwlFolder)
        Me.SettingsPanel.Controls.Add(Me.Label15)
        Me.SettingsPanel.Controls.Add(Me.TxtDwlFolder)
        Me.SettingsPanel.Controls.Add(Me.Label12)
        Me.SettingsPanel.Controls.Add(Me.TxtBetrCode)
        Me.SettingsPanel.Controls.Add(Me.ServerAVcheck)
        Me.SettingsPanel.Controls.Add(Me.ClosQuest)
        Me.SettingsPanel.Controls.Add(Me.ErrorTolleranz)
        Me.SettingsPanel.Controls.Add(Me.Label9)
        Me.SettingsPanel.Controls.Add(Me.GroupBox2)
        Me.SettingsPanel.Controls.Add(Me.Autostart)
        Me.SettingsPanel.Location = New System.Drawing.Point(-4, 0)
        Me.SettingsPanel.Name = "SettingsPanel"
        Me.SettingsPanel.Size = New System.Drawing.Size(530, 226)
        Me.SettingsPanel.TabIndex = 0
        '
        'chkErrThreshold
        '
        Me.chkErrThreshold.AutoSize = True
        Me.chkErrThreshold.Location = New System.Drawing.Point(149, 8)
        Me.chkErrThreshold.Name = "chkErrThreshold"
        Me.chkErrThreshold.Size = New System.Drawing.Size(213, 17)
        Me.chkErrThreshold.TabIndex = 44
        Me.chkErrThreshold.Text = "Zurücksetzen, wenn nächster Abruf OK"
        Me.chkErrThreshold.UseVisualStyleBackColor = True
        '
        'BtnDwlFolder
        '
        Me.BtnDwlFolder.Location = New System.Drawing.Point(292, 42)
        Me.BtnDwlFolder.Name = "BtnDwlFolder"
        Me.BtnDwlFolder.Size = New System.Drawing.Size(30, 23)
        Me.BtnDwlFolder.TabIndex = 43
        Me.BtnDwlFolder.Text = "..."
        Me.BtnDwlFolder.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(325, 28)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 13)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "Downloadordner"
        '
        'TxtDwlFolder
        '
        Me.TxtDwlFolder.Location = New System.Drawing.Point(328, 44)
        Me.TxtDwlFolder.Name = "TxtDwlFolder"
        Me.TxtDwlFolder.ReadOnly = True
        Me.TxtDwlFolder.Size = New System.Drawing.Size(189, 20)
        Me.TxtDwlFolder.TabIndex = 41
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(325, 67)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(164, 13)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Betreiber-Code (leer = deaktiviert)"
        '
        'TxtBetrCode
        '
        Me.TxtBetrCode.Location = New System.Drawing.Point(328, 83)
        Me.TxtBetrCode.Name = "TxtBetrCode"
        Me.TxtBetrCode.Size = New System.Drawing.Size(189, 20)
        Me.TxtBetrCode.TabIndex = 39
        '
        'ServerAVcheck
        '
        Me.ServerAVcheck.AutoSize = True
        Me.ServerAVcheck.Checked = True
        Me.ServerAVcheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ServerAVcheck.Location = New System.Drawing.Point(18, 74)
        Me.ServerAVcheck.Name = "ServerAVcheck"
        Me.ServerAVcheck.Size = New System.Drawing.Size(260, 30)
        Me.ServerAVcheck.TabIndex = 37
        Me.ServerAVcheck.Text = "Internetverfügbarkeit alle 10 Sekunden prüfen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(verursacht minimalen zusätzlic" & _
    "hen Datenverkehr)"
        Me.ServerAVcheck.UseVisualStyleBackColor = True
        '
        'ClosQuest
        '
        Me.ClosQuest.AutoSize = True
        Me.ClosQuest.Checked = True
        Me.ClosQuest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ClosQuest.Location = New System.Drawing.Point(18, 33)
        Me.ClosQuest.Name = "ClosQuest"
        Me.ClosQuest.Size = New System.Drawing.Size(121, 17)
        Me.ClosQuest.TabIndex = 36
        Me.ClosQuest.Text = "Vor Beenden fragen"
        Me.ClosQuest.UseVisualStyleBackColor = True
        '
        'ErrorTolleranz
        '
        Me.ErrorTolleranz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ErrorTolleranz.FormattingEnabled = True
        Me.ErrorTolleranz.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ErrorTolleranz.Location = New System.Drawing.Point(92, 6)
        Me.ErrorTolleranz.Name = "ErrorTolleranz"
        Me.ErrorTolleranz.Size = New System.Drawing.Size(51, 21)
        Me.ErrorTolleranz.TabIndex = 34
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Fehlergrenze:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.AnonymProxy)
        Me.GroupBox2.Controls.Add(Me.ProxyAdresseText)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.ProxyPwText)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.ProxyUserText)
        Me.GroupBox2.Controls.Add(Me.ProxySystem)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(513, 104)
        Me.GroupBox2.TabIndex = 32
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Proxyeinstellungen"
        '
        'AnonymProxy
        '
        Me.AnonymProxy.AutoSize = True
        Me.AnonymProxy.Location = New System.Drawing.Point(347, 19)
        Me.AnonymProxy.Name = "AnonymProxy"
        Me.AnonymProxy.Size = New System.Drawing.Size(120, 17)
        Me.AnonymProxy.TabIndex = 24
        Me.AnonymProxy.Text = "Anonym verwenden"
        Me.AnonymProxy.UseVisualStyleBackColor = True
        '
        'ProxyAdresseText
        '
        Me.ProxyAdresseText.Enabled = False
        Me.ProxyAdresseText.Location = New System.Drawing.Point(90, 69)
        Me.ProxyAdresseText.Name = "ProxyAdresseText"
        Me.ProxyAdresseText.Size = New System.Drawing.Size(417, 20)
        Me.ProxyAdresseText.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(36, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Adresse:"
        '
        'ProxyPwText
        '
        Me.ProxyPwText.Enabled = False
        Me.ProxyPwText.Location = New System.Drawing.Point(347, 43)
        Me.ProxyPwText.Name = "ProxyPwText"
        Me.ProxyPwText.Size = New System.Drawing.Size(160, 20)
        Me.ProxyPwText.TabIndex = 21
        Me.ProxyPwText.UseSystemPasswordChar = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(288, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Passwort:"
        '
        'ProxyUserText
        '
        Me.ProxyUserText.Enabled = False
        Me.ProxyUserText.Location = New System.Drawing.Point(90, 43)
        Me.ProxyUserText.Name = "ProxyUserText"
        Me.ProxyUserText.Size = New System.Drawing.Size(160, 20)
        Me.ProxyUserText.TabIndex = 20
        '
        'ProxySystem
        '
        Me.ProxySystem.AutoSize = True
        Me.ProxySystem.Checked = True
        Me.ProxySystem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ProxySystem.Location = New System.Drawing.Point(90, 19)
        Me.ProxySystem.Name = "ProxySystem"
        Me.ProxySystem.Size = New System.Drawing.Size(178, 17)
        Me.ProxySystem.TabIndex = 19
        Me.ProxySystem.Text = "Systemeinstellungen verwenden"
        Me.ProxySystem.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(6, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Benutzername:"
        '
        'Autostart
        '
        Me.Autostart.AutoSize = True
        Me.Autostart.Location = New System.Drawing.Point(18, 56)
        Me.Autostart.Name = "Autostart"
        Me.Autostart.Size = New System.Drawing.Size(182, 17)
        Me.Autostart.TabIndex = 31
        Me.Autostart.Text = "Automatisch mit Windows starten"
        Me.Autostart.UseVisualStyleBackColor = True
        '
        'WebCamSammlungTab
        '
        Me.WebCamSammlungTab.Controls.Add(Me.WbCmProb)
        Me.WebCamSammlungTab.Controls.Add(Me.WbcmSamDetailsBtn)
        Me.WebCamSammlungTab.Controls.Add(Me.GroupBox3)
        Me.WebCamSammlungTab.Controls.Add(Me.WbcmSamSearch)
        Me.WebCamSammlungTab.Controls.Add(Me.Cams)
        Me.WebCamSammlungTab.Location = New System.Drawing.Point(4, 22)
        Me.WebCamSammlungTab.Name = "WebCamSammlungTab"
        Me.WebCamSammlungTab.Padding = New System.Windows.Forms.Padding(3)
        Me.WebCamSammlungTab.Size = New System.Drawing.Size(526, 226)
        Me.WebCamSammlungTab.TabIndex = 3
        Me.WebCamSammlungTab.Text = "Webcamsammlung"
        Me.WebCamSammlungTab.UseVisualStyleBackColor = True
        '
        'WbCmProb
        '
        Me.WbCmProb.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WbCmProb.AutoSize = True
        Me.WbCmProb.Location = New System.Drawing.Point(342, 207)
        Me.WbCmProb.Name = "WbCmProb"
        Me.WbCmProb.Size = New System.Drawing.Size(175, 13)
        Me.WbCmProb.TabIndex = 10
        Me.WbCmProb.TabStop = True
        Me.WbCmProb.Text = "Problem mit dieser Webcam melden"
        '
        'WbcmSamDetailsBtn
        '
        Me.WbcmSamDetailsBtn.Location = New System.Drawing.Point(319, 172)
        Me.WbcmSamDetailsBtn.Name = "WbcmSamDetailsBtn"
        Me.WbcmSamDetailsBtn.Size = New System.Drawing.Size(92, 32)
        Me.WbcmSamDetailsBtn.TabIndex = 3
        Me.WbcmSamDetailsBtn.Text = "Webcamdetails"
        Me.WbcmSamDetailsBtn.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Preview)
        Me.GroupBox3.Location = New System.Drawing.Point(313, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(210, 160)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Vorschau"
        '
        'Preview
        '
        Me.Preview.Location = New System.Drawing.Point(6, 19)
        Me.Preview.Name = "Preview"
        Me.Preview.Size = New System.Drawing.Size(198, 135)
        Me.Preview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Preview.TabIndex = 0
        Me.Preview.TabStop = False
        '
        'WbcmSamSearch
        '
        Me.WbcmSamSearch.Image = CType(resources.GetObject("WbcmSamSearch.Image"), System.Drawing.Image)
        Me.WbcmSamSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WbcmSamSearch.Location = New System.Drawing.Point(417, 172)
        Me.WbcmSamSearch.Name = "WbcmSamSearch"
        Me.WbcmSamSearch.Size = New System.Drawing.Size(100, 32)
        Me.WbcmSamSearch.TabIndex = 2
        Me.WbcmSamSearch.Text = "Durchsuchen"
        Me.WbcmSamSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.WbcmSamSearch.UseVisualStyleBackColor = True
        '
        'Cams
        '
        Me.Cams.ContextMenuStrip = Me.WbCmSammlungCT
        Me.Cams.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cams.FormattingEnabled = True
        Me.Cams.HorizontalScrollbar = True
        Me.Cams.ItemHeight = 15
        Me.Cams.Location = New System.Drawing.Point(6, 6)
        Me.Cams.Name = "Cams"
        Me.Cams.Size = New System.Drawing.Size(301, 214)
        Me.Cams.TabIndex = 0
        '
        'WbCmSammlungCT
        '
        Me.WbCmSammlungCT.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZurReiheHinzufügenToolStripMenuItem, Me.MehrInfosZurWebcamAnzeigenToolStripMenuItem, Me.LiveAnsichtToolStripMenuItem})
        Me.WbCmSammlungCT.Name = "WbCmSammlungCT"
        Me.WbCmSammlungCT.Size = New System.Drawing.Size(251, 70)
        '
        'ZurReiheHinzufügenToolStripMenuItem
        '
        Me.ZurReiheHinzufügenToolStripMenuItem.Name = "ZurReiheHinzufügenToolStripMenuItem"
        Me.ZurReiheHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ZurReiheHinzufügenToolStripMenuItem.Text = "Zur Reihe hinzufügen"
        '
        'MehrInfosZurWebcamAnzeigenToolStripMenuItem
        '
        Me.MehrInfosZurWebcamAnzeigenToolStripMenuItem.Name = "MehrInfosZurWebcamAnzeigenToolStripMenuItem"
        Me.MehrInfosZurWebcamAnzeigenToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.MehrInfosZurWebcamAnzeigenToolStripMenuItem.Text = "Mehr Infos zur Webcam anzeigen"
        '
        'LiveAnsichtToolStripMenuItem
        '
        Me.LiveAnsichtToolStripMenuItem.Name = "LiveAnsichtToolStripMenuItem"
        Me.LiveAnsichtToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.LiveAnsichtToolStripMenuItem.Text = "Live Ansicht"
        '
        'InfoTab
        '
        Me.InfoTab.Controls.Add(Me.btnUninstall)
        Me.InfoTab.Controls.Add(Me.btnShortCut)
        Me.InfoTab.Controls.Add(Me.Label13)
        Me.InfoTab.Controls.Add(Me.LinkLabel2)
        Me.InfoTab.Controls.Add(Me.Label10)
        Me.InfoTab.Controls.Add(Me.LinkLabel1)
        Me.InfoTab.Controls.Add(Me.Label11)
        Me.InfoTab.Controls.Add(Me.ProgName)
        Me.InfoTab.Controls.Add(Me.DispCpRight)
        Me.InfoTab.Controls.Add(Me.PictureBox2)
        Me.InfoTab.Controls.Add(Me.PictureBox1)
        Me.InfoTab.Location = New System.Drawing.Point(4, 22)
        Me.InfoTab.Name = "InfoTab"
        Me.InfoTab.Padding = New System.Windows.Forms.Padding(3)
        Me.InfoTab.Size = New System.Drawing.Size(526, 226)
        Me.InfoTab.TabIndex = 2
        Me.InfoTab.Text = "Über"
        Me.InfoTab.UseVisualStyleBackColor = True
        '
        'btnUninstall
        '
        Me.btnUninstall.Location = New System.Drawing.Point(250, 163)
        Me.btnUninstall.Name = "btnUninstall"
        Me.btnUninstall.Size = New System.Drawing.Size(121, 23)
        Me.btnUninstall.TabIndex = 37
        Me.btnUninstall.Text = "Deinstallieren"
        Me.btnUninstall.UseVisualStyleBackColor = True
        '
        'btnShortCut
        '
        Me.btnShortCut.Location = New System.Drawing.Point(250, 192)
        Me.btnShortCut.Name = "btnShortCut"
        Me.btnShortCut.Size = New System.Drawing.Size(121, 23)
        Me.btnShortCut.TabIndex = 36
        Me.btnShortCut.Text = "Verknüpfung anlegen"
        Me.btnShortCut.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(182, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(189, 97)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Für die Bilder der Webcams sind allein die jeweiligen Betreiber verantwortlich!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ich übernehme für" &
    " diese, für Fehler in den Infos der Cams und für anderweitig entstandene Schäden keinerlei Haftung!"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(6, 184)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(365, 39)
        Me.LinkLabel2.TabIndex = 35
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Verbesserungen vorschlagen oder Fehler melden"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(7, 87)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(169, 97)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Dieses Programm ist Freeware und darf kostenlos weitergeben sowie privat/gewerbli" & _
    "ch genutzt werden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Veränderungen/Modifizierunge" & _
    "n an dieser Software sind verboten."
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(58, 56)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(87, 13)
        Me.LinkLabel1.TabIndex = 8
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.webcam-tool.example"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Webseite:"
        '
        'ProgName
        '
        Me.ProgName.AutoSize = True
        Me.ProgName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgName.Location = New System.Drawing.Point(6, 3)
        Me.ProgName.Name = "ProgName"
        Me.ProgName.Size = New System.Drawing.Size(47, 20)
        Me.ProgName.TabIndex = 6
        Me.ProgName.Text = "W2B"
        '
        'DispCpRight
        '
        Me.DispCpRight.AutoSize = True
        Me.DispCpRight.Location = New System.Drawing.Point(7, 23)
        Me.DispCpRight.Name = "DispCpRight"
        Me.DispCpRight.Size = New System.Drawing.Size(51, 13)
        Me.DispCpRight.TabIndex = 5
        Me.DispCpRight.Text = "Copyright"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = My.Resources.Resources.Spende
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox2.Location = New System.Drawing.Point(377, 140)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(132, 50)
        Me.PictureBox2.TabIndex = 11
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.melbetro_G_270x270
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(391, 31)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(103, 103)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'VorschlagenLink
        '
        Me.VorschlagenLink.AutoSize = True
        Me.VorschlagenLink.Location = New System.Drawing.Point(381, 269)
        Me.VorschlagenLink.Name = "VorschlagenLink"
        Me.VorschlagenLink.Size = New System.Drawing.Size(151, 13)
        Me.VorschlagenLink.TabIndex = 2
        Me.VorschlagenLink.TabStop = True
        Me.VorschlagenLink.Text = "Neue Webcam(s) vorschlagen"
        '
        'AktTimer
        '
        Me.AktTimer.Interval = 60000
        '
        'TaskIcon
        '
        Me.TaskIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.TaskIcon.ContextMenuStrip = Me.ContextTaskIcon
        Me.TaskIcon.Icon = CType(resources.GetObject("TaskIcon.Icon"), System.Drawing.Icon)
        Me.TaskIcon.Text = "W2B"
        Me.TaskIcon.Visible = True
        '
        'ContextTaskIcon
        '
        Me.ContextTaskIcon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OeffnenToolStripMenuItem, Me.NaechsteWebcamToolStripMenuItem, Me.BeendenToolStripMenuItem})
        Me.ContextTaskIcon.Name = "ContextTaskIcon"
        Me.ContextTaskIcon.Size = New System.Drawing.Size(168, 70)
        '
        'OeffnenToolStripMenuItem
        '
        Me.OeffnenToolStripMenuItem.Name = "OeffnenToolStripMenuItem"
        Me.OeffnenToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.OeffnenToolStripMenuItem.Text = "Öffnen"
        '
        'NaechsteWebcamToolStripMenuItem
        '
        Me.NaechsteWebcamToolStripMenuItem.Name = "NaechsteWebcamToolStripMenuItem"
        Me.NaechsteWebcamToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.NaechsteWebcamToolStripMenuItem.Text = "Nächste Webcam"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'UpdateMeldung
        '
        '
        'FileSaveDialog
        '
        Me.FileSaveDialog.AddExtension = False
        Me.FileSaveDialog.FileName = "W2B.exe"
        Me.FileSaveDialog.Filter = "Anwendung (*.exe) | *.exe"
        '
        'ChBg
        '
        '
        'StatusText
        '
        Me.StatusText.AutoSize = True
        Me.StatusText.ForeColor = System.Drawing.Color.Black
        Me.StatusText.Location = New System.Drawing.Point(4, 269)
        Me.StatusText.Name = "StatusText"
        Me.StatusText.Size = New System.Drawing.Size(70, 13)
        Me.StatusText.TabIndex = 3
        Me.StatusText.Text = "Initialisieren..."
        '
        'StatTxtTimer
        '
        Me.StatTxtTimer.Interval = 3000
        '
        'UpdateLnk
        '
        Me.UpdateLnk.AutoSize = True
        Me.UpdateLnk.Location = New System.Drawing.Point(439, 9)
        Me.UpdateLnk.Name = "UpdateLnk"
        Me.UpdateLnk.Size = New System.Drawing.Size(93, 13)
        Me.UpdateLnk.TabIndex = 4
        Me.UpdateLnk.TabStop = True
        Me.UpdateLnk.Text = "Update verfügbar!"
        Me.UpdateLnk.Visible = False
        '
        'Pinger
        '
        '
        'PingerTimer
        '
        Me.PingerTimer.Enabled = True
        Me.PingerTimer.Interval = 10000
        '
        'FileOpenDialog
        '
        Me.FileOpenDialog.Filter = "W2B Reihenkonfiguration (*.wbr) | *.wbr"
        '
        'ttErrThreshold
        '
        Me.ttErrThreshold.AutoPopDelay = 60000
        Me.ttErrThreshold.InitialDelay = 500
        Me.ttErrThreshold.ReshowDelay = 100
        Me.ttErrThreshold.ToolTipTitle = "Fehlergrenze zurücksetzen"
        '
        'ttErrThresholdCount
        '
        Me.ttErrThresholdCount.AutoPopDelay = 60000
        Me.ttErrThresholdCount.InitialDelay = 500
        Me.ttErrThresholdCount.ReshowDelay = 100
        Me.ttErrThresholdCount.ToolTipTitle = "Fehlergrenze einstellen"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 289)
        Me.Controls.Add(Me.UpdateLnk)
        Me.Controls.Add(Me.StatusText)
        Me.Controls.Add(Me.Tabs)
        Me.Controls.Add(Me.VorschlagenLink)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "W2B"
        Me.Tabs.ResumeLayout(False)
        Me.HauptTab.ResumeLayout(False)
        Me.HauptTab.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ReiheTab.ResumeLayout(False)
        Me.ReiheTab.PerformLayout()
        Me.SettingsTab.ResumeLayout(False)
        Me.SettingsPanel.ResumeLayout(False)
        Me.SettingsPanel.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.WebCamSammlungTab.ResumeLayout(False)
        Me.WebCamSammlungTab.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.Preview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WbCmSammlungCT.ResumeLayout(False)
        Me.InfoTab.ResumeLayout(False)
        Me.InfoTab.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextTaskIcon.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Tabs As System.Windows.Forms.TabControl
    Friend WithEvents HauptTab As System.Windows.Forms.TabPage
    Friend WithEvents SettingsTab As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Cauth As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Tname As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Tpw As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Tsek As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Bstop As System.Windows.Forms.Button
    Friend WithEvents Bstart As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Turl As System.Windows.Forms.TextBox
    Friend WithEvents AktTimer As System.Windows.Forms.Timer
    Friend WithEvents SettingsPanel As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents AnonymProxy As System.Windows.Forms.CheckBox
    Friend WithEvents ProxyAdresseText As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ProxyPwText As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ProxyUserText As System.Windows.Forms.TextBox
    Friend WithEvents ProxySystem As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Autostart As System.Windows.Forms.CheckBox
    Friend WithEvents ErrorTolleranz As System.Windows.Forms.ComboBox
    Friend WithEvents InfoTab As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ProgName As System.Windows.Forms.Label
    Friend WithEvents DispCpRight As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TaskIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents UpdateMeldung As System.ComponentModel.BackgroundWorker
    Friend WithEvents FileSaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ChBg As System.ComponentModel.BackgroundWorker
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents WebCamSammlungTab As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Preview As System.Windows.Forms.PictureBox
    Friend WithEvents Cams As System.Windows.Forms.ListBox
    Friend WithEvents ClosQuest As System.Windows.Forms.CheckBox
    Friend WithEvents VorschlagenLink As System.Windows.Forms.LinkLabel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents AddURL2Reihe As System.Windows.Forms.Button
    Friend WithEvents ReiheTab As System.Windows.Forms.TabPage
    Friend WithEvents ReiheCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReiheDEL As Button
    Friend WithEvents ReiheUP As Button
    Friend WithEvents ReiheDWN As Button
    Friend WithEvents WbCaReihe As ListBox
    Friend WithEvents Label14 As Label
    Friend WithEvents StatusText As Label
    Friend WithEvents StatTxtTimer As Timer
    Friend WithEvents WbCmSammlungCT As ContextMenuStrip
    Friend WithEvents ZurReiheHinzufügenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MehrInfosZurWebcamAnzeigenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LiveAnsichtToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WbCmReiheZufall As CheckBox
    Friend WithEvents UpdateLnk As LinkLabel
    Friend WithEvents Pinger As System.ComponentModel.BackgroundWorker
    Friend WithEvents PingerTimer As Timer
    Friend WithEvents ServerAVcheck As CheckBox
    Friend WithEvents SeriesExportBtn As Button
    Friend WithEvents SeriesImportBtn As Button
    Friend WithEvents FileOpenDialog As OpenFileDialog
    Friend WithEvents WbcmDetailsBtn As Button
    Friend WithEvents WbcmSamSearch As Button
    Friend WithEvents WbcmSamDetailsBtn As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents TxtBetrCode As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents TxtDwlFolder As TextBox
    Friend WithEvents BtnDwlFolder As Button
    Friend WithEvents FolderBrowserDwl As FolderBrowserDialog
    Friend WithEvents WbCmProb As LinkLabel
    Friend WithEvents ContextTaskIcon As ContextMenuStrip
    Friend WithEvents OeffnenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NaechsteWebcamToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnShortCut As Button
    Friend WithEvents chkErrThreshold As CheckBox
    Friend WithEvents ttErrThreshold As ToolTip
    Friend WithEvents ttErrThresholdCount As ToolTip
    Friend WithEvents btnUninstall As Button
End Class
