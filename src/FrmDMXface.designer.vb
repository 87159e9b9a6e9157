Partial Class FrmDMXFACE
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. 
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDMXFACE))
        Me.dCG = New System.Windows.Forms.RadioButton()
        Me.gpCHANNELGROUP = New System.Windows.Forms.GroupBox()
        Me.cmdDMXgroup3 = New System.Windows.Forms.Button()
        Me.cmdDMXgroup2 = New System.Windows.Forms.Button()
        Me.cmdDMXgroup1 = New System.Windows.Forms.Button()
        Me.cmdALLOFF = New System.Windows.Forms.Button()
        Me.chkALLOFFport = New System.Windows.Forms.CheckBox()
        Me.chkALLOFFdmx = New System.Windows.Forms.CheckBox()
        Me.cmdRELEASE = New System.Windows.Forms.Button()
        Me.cmdTEXT = New System.Windows.Forms.Button()
        Me.tmrABFRAGEN = New System.Windows.Forms.Timer(Me.components)
        Me.dCHBUTT = New System.Windows.Forms.Button()
        Me.mnuTEST = New System.Windows.Forms.MenuStrip()
        Me.mnuCOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDATE_TIME = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDMXfaceSETTINGS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBASICsetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNETWORKsetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPASSWORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSaveSetupfrom555 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSaveSetupbefore555 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuINPORTTrigger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditProgramms = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIRSequence = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPortnamesAndText = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTIMELINE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLCDpages = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTABLES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDMXtools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDMXpatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDMXinCAPTURE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDMXmaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.MyCONTROLConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMEMORY = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuObjectMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearEntireMemory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReadStatusRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowPropertys = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetWindowLocationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbCONNECTION = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ODLG = New System.Windows.Forms.OpenFileDialog()
        Me.SDLG = New System.Windows.Forms.SaveFileDialog()
        Me.dcmdOUT = New System.Windows.Forms.Button()
        Me.dcmdIN1 = New System.Windows.Forms.Button()
        Me.lbTIMERBOX = New System.Windows.Forms.Label()
        Me.dcmdTMR = New System.Windows.Forms.Button()
        Me.lbCURRINPORT = New System.Windows.Forms.Label()
        Me.dlbOUT = New System.Windows.Forms.Label()
        Me.tmrBLINKEN = New System.Windows.Forms.Timer(Me.components)
        Me.lbDMX_OUT = New System.Windows.Forms.Label()
        Me.pnlBUTTON = New System.Windows.Forms.Panel()
        Me.lbOUTPORT = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlTIMER = New System.Windows.Forms.Panel()
        Me.chkTIMERoverride = New System.Windows.Forms.CheckBox()
        Me.lstTIMERcalls = New System.Windows.Forms.ListBox()
        Me.txtTIMERruns = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkTIMERimmediate = New System.Windows.Forms.CheckBox()
        Me.txtTIMERtime = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dcmdTMRi = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmdCHASEclear = New System.Windows.Forms.Button()
        Me.chkTIMERaudio = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdSHOWtimers = New System.Windows.Forms.Button()
        Me.dcmdSOUT = New System.Windows.Forms.Button()
        Me.gpPROGRAM = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ChkSupressFade = New System.Windows.Forms.CheckBox()
        Me.cmdF25 = New System.Windows.Forms.Button()
        Me.cmdF20 = New System.Windows.Forms.Button()
        Me.cmdF05 = New System.Windows.Forms.Button()
        Me.cmdF15 = New System.Windows.Forms.Button()
        Me.cmdF10 = New System.Windows.Forms.Button()
        Me.txtFADEtime = New System.Windows.Forms.TextBox()
        Me.cmbSEQUENCE = New System.Windows.Forms.ComboBox()
        Me.dPNL = New System.Windows.Forms.Panel()
        Me.dFADER = New System.Windows.Forms.VScrollBar()
        Me.dCHANNEL = New System.Windows.Forms.Label()
        Me.dVAL = New System.Windows.Forms.Label()
        Me.lbSEQ = New System.Windows.Forms.Label()
        Me.dCHANNEL2 = New System.Windows.Forms.Label()
        Me.txtINFO = New System.Windows.Forms.Label()
        Me.lbCURROUTPORT = New System.Windows.Forms.Label()
        Me.cmdBLINDMODE = New System.Windows.Forms.Button()
        Me.cmdBUSINPORTanzeige = New System.Windows.Forms.Button()
        Me.cmdLOOPerror = New System.Windows.Forms.Button()
        Me.cmdSZlink = New System.Windows.Forms.Button()
        Me.cmdSHOWANALOG = New System.Windows.Forms.Button()
        Me.cmdDMXreadMODE = New System.Windows.Forms.Button()
        Me.cmdBLOCKNEXT = New System.Windows.Forms.Button()
        Me.cmdSAVEchanges = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tmrSHOWfaders = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.cmdADDszeneMODE = New System.Windows.Forms.Button()
        Me.cmdtoZERO = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdSHOWcharbuffers = New System.Windows.Forms.Button()
        Me.gpCHANNELGROUP.SuspendLayout()
        Me.mnuTEST.SuspendLayout()
        Me.pnlBUTTON.SuspendLayout()
        Me.pnlTIMER.SuspendLayout()
        Me.gpPROGRAM.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.dPNL.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dCG
        '
        Me.dCG.Checked = True
        Me.dCG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dCG.ForeColor = System.Drawing.Color.White
        Me.dCG.Location = New System.Drawing.Point(7, 15)
        Me.dCG.Name = "dCG"
        Me.dCG.Size = New System.Drawing.Size(101, 17)
        Me.dCG.TabIndex = 3
        Me.dCG.TabStop = True
        Me.dCG.Text = "CH 1 - 16 "
        Me.dCG.UseVisualStyleBackColor = True
        '
        'gpCHANNELGROUP
        '
        Me.gpCHANNELGROUP.BackColor = System.Drawing.Color.DarkSlateGray
        Me.gpCHANNELGROUP.Controls.Add(Me.cmdDMXgroup3)
        Me.gpCHANNELGROUP.Controls.Add(Me.cmdDMXgroup2)
        Me.gpCHANNELGROUP.Controls.Add(Me.cmdDMXgroup1)
        Me.gpCHANNELGROUP.Controls.Add(Me.cmdALLOFF)
        Me.gpCHANNELGROUP.Controls.Add(Me.chkALLOFFport)
        Me.gpCHANNELGROUP.Controls.Add(Me.chkALLOFFdmx)
        Me.gpCHANNELGROUP.Controls.Add(Me.cmdRELEASE)
        Me.gpCHANNELGROUP.Controls.Add(Me.dCG)
        Me.gpCHANNELGROUP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gpCHANNELGROUP.ForeColor = System.Drawing.Color.White
        Me.gpCHANNELGROUP.Location = New System.Drawing.Point(7, 80)
        Me.gpCHANNELGROUP.Name = "gpCHANNELGROUP"
        Me.gpCHANNELGROUP.Size = New System.Drawing.Size(115, 380)
        Me.gpCHANNELGROUP.TabIndex = 4
        Me.gpCHANNELGROUP.TabStop = False
        Me.gpCHANNELGROUP.Text = "DMX Control"
        '
        'cmdDMXgroup3
        '
        Me.cmdDMXgroup3.BackColor = System.Drawing.Color.DarkSlateGray
        Me.cmdDMXgroup3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDMXgroup3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDMXgroup3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDMXgroup3.ForeColor = System.Drawing.Color.White
        Me.cmdDMXgroup3.Location = New System.Drawing.Point(73, 281)
        Me.cmdDMXgroup3.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdDMXgroup3.Name = "cmdDMXgroup3"
        Me.cmdDMXgroup3.Size = New System.Drawing.Size(37, 21)
        Me.cmdDMXgroup3.TabIndex = 85
        Me.cmdDMXgroup3.Text = "C449"
        Me.cmdDMXgroup3.UseVisualStyleBackColor = False
        '
        'cmdDMXgroup2
        '
        Me.cmdDMXgroup2.BackColor = System.Drawing.Color.DarkSlateGray
        Me.cmdDMXgroup2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDMXgroup2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDMXgroup2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDMXgroup2.ForeColor = System.Drawing.Color.White
        Me.cmdDMXgroup2.Location = New System.Drawing.Point(36, 281)
        Me.cmdDMXgroup2.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdDMXgroup2.Name = "cmdDMXgroup2"
        Me.cmdDMXgroup2.Size = New System.Drawing.Size(37, 21)
        Me.cmdDMXgroup2.TabIndex = 84
        Me.cmdDMXgroup2.Text = "C225"
        Me.cmdDMXgroup2.UseVisualStyleBackColor = False
        '
        'cmdDMXgroup1
        '
        Me.cmdDMXgroup1.BackColor = System.Drawing.Color.DarkSlateGray
        Me.cmdDMXgroup1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDMXgroup1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDMXgroup1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDMXgroup1.ForeColor = System.Drawing.Color.White
        Me.cmdDMXgroup1.Location = New System.Drawing.Point(8, 281)
        Me.cmdDMXgroup1.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdDMXgroup1.Name = "cmdDMXgroup1"
        Me.cmdDMXgroup1.Size = New System.Drawing.Size(28, 21)
        Me.cmdDMXgroup1.TabIndex = 83
        Me.cmdDMXgroup1.Text = "C1"
        Me.cmdDMXgroup1.UseVisualStyleBackColor = False
        '
        'cmdALLOFF
        '
        Me.cmdALLOFF.BackColor = System.Drawing.Color.Gray
        Me.cmdALLOFF.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdALLOFF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdALLOFF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdALLOFF.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdALLOFF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdALLOFF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdALLOFF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdALLOFF.ForeColor = System.Drawing.Color.White
        Me.cmdALLOFF.Location = New System.Drawing.Point(8, 344)
        Me.cmdALLOFF.Name = "cmdALLOFF"
        Me.cmdALLOFF.Size = New System.Drawing.Size(65, 30)
        Me.cmdALLOFF.TabIndex = 7
        Me.cmdALLOFF.Text = "All Off"
        Me.cmdALLOFF.UseVisualStyleBackColor = False
        '
        'chkALLOFFport
        '
        Me.chkALLOFFport.AutoSize = True
        Me.chkALLOFFport.Checked = True
        Me.chkALLOFFport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkALLOFFport.Location = New System.Drawing.Point(77, 357)
        Me.chkALLOFFport.Name = "chkALLOFFport"
        Me.chkALLOFFport.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkALLOFFport.Size = New System.Drawing.Size(34, 19)
        Me.chkALLOFFport.TabIndex = 82
        Me.chkALLOFFport.Text = "P"
        Me.chkALLOFFport.UseVisualStyleBackColor = True
        '
        'chkALLOFFdmx
        '
        Me.chkALLOFFdmx.AutoSize = True
        Me.chkALLOFFdmx.Checked = True
        Me.chkALLOFFdmx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkALLOFFdmx.Location = New System.Drawing.Point(76, 341)
        Me.chkALLOFFdmx.Name = "chkALLOFFdmx"
        Me.chkALLOFFdmx.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkALLOFFdmx.Size = New System.Drawing.Size(35, 19)
        Me.chkALLOFFdmx.TabIndex = 81
        Me.chkALLOFFdmx.Text = "D"
        Me.chkALLOFFdmx.UseVisualStyleBackColor = True
        '
        'cmdRELEASE
        '
        Me.cmdRELEASE.BackColor = System.Drawing.Color.Gray
        Me.cmdRELEASE.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdRELEASE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRELEASE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRELEASE.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdRELEASE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdRELEASE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRELEASE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRELEASE.ForeColor = System.Drawing.Color.White
        Me.cmdRELEASE.Location = New System.Drawing.Point(7, 308)
        Me.cmdRELEASE.Name = "cmdRELEASE"
        Me.cmdRELEASE.Size = New System.Drawing.Size(103, 30)
        Me.cmdRELEASE.TabIndex = 12
        Me.cmdRELEASE.Text = "Release faders"
        Me.cmdRELEASE.UseVisualStyleBackColor = False
        '
        'cmdTEXT
        '
        Me.cmdTEXT.BackColor = System.Drawing.Color.Gray
        Me.cmdTEXT.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdTEXT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdTEXT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTEXT.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdTEXT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTEXT.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTEXT.ForeColor = System.Drawing.Color.White
        Me.cmdTEXT.Location = New System.Drawing.Point(129, 465)
        Me.cmdTEXT.Name = "cmdTEXT"
        Me.cmdTEXT.Size = New System.Drawing.Size(65, 30)
        Me.cmdTEXT.TabIndex = 39
        Me.cmdTEXT.Text = "Set text"
        Me.cmdTEXT.UseVisualStyleBackColor = False
        '
        'tmrABFRAGEN
        '
        Me.tmrABFRAGEN.Interval = 25
        '
        'dCHBUTT
        '
        Me.dCHBUTT.AutoSize = True
        Me.dCHBUTT.BackColor = System.Drawing.Color.White
        Me.dCHBUTT.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dCHBUTT.ForeColor = System.Drawing.Color.Gray
        Me.dCHBUTT.Location = New System.Drawing.Point(9, 3)
        Me.dCHBUTT.Name = "dCHBUTT"
        Me.dCHBUTT.Size = New System.Drawing.Size(49, 40)
        Me.dCHBUTT.TabIndex = 7
        Me.dCHBUTT.TabStop = False
        Me.dCHBUTT.Text = "S"
        Me.dCHBUTT.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.dCHBUTT.UseVisualStyleBackColor = False
        '
        'mnuTEST
        '
        Me.mnuTEST.BackColor = System.Drawing.Color.Black
        Me.mnuTEST.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuTEST.Dock = System.Windows.Forms.DockStyle.None
        Me.mnuTEST.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTEST.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCOM, Me.mnuDATE_TIME, Me.mnuDMXfaceSETTINGS, Me.mnuLoadSetup, Me.mnuSaveSetup, Me.mnuINPORTTrigger, Me.mnuEditProgramms, Me.mnuIRSequence, Me.mnuPortnamesAndText, Me.mnuTIMELINE, Me.mnuLCDpages, Me.mnuTABLES, Me.mnuDMXtools, Me.mnuMEMORY})
        Me.mnuTEST.Location = New System.Drawing.Point(0, 0)
        Me.mnuTEST.Name = "mnuTEST"
        Me.mnuTEST.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.mnuTEST.Size = New System.Drawing.Size(1237, 25)
        Me.mnuTEST.TabIndex = 10
        Me.mnuTEST.Text = "Menu"
        '
        'mnuCOM
        '
        Me.mnuCOM.ForeColor = System.Drawing.Color.White
        Me.mnuCOM.Name = "mnuCOM"
        Me.mnuCOM.Size = New System.Drawing.Size(110, 21)
        Me.mnuCOM.Text = "Communication"
        '
        'mnuDATE_TIME
        '
        Me.mnuDATE_TIME.ForeColor = System.Drawing.Color.White
        Me.mnuDATE_TIME.Name = "mnuDATE_TIME"
        Me.mnuDATE_TIME.Size = New System.Drawing.Size(105, 21)
        Me.mnuDATE_TIME.Text = "Date and Time"
        '
        'mnuDMXfaceSETTINGS
        '
        Me.mnuDMXfaceSETTINGS.BackColor = System.Drawing.Color.Black
        Me.mnuDMXfaceSETTINGS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuDMXfaceSETTINGS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBASICsetup, Me.mnuNETWORKsetup, Me.mnuPASSWORT})
        Me.mnuDMXfaceSETTINGS.ForeColor = System.Drawing.Color.White
        Me.mnuDMXfaceSETTINGS.Name = "mnuDMXfaceSETTINGS"
        Me.mnuDMXfaceSETTINGS.Size = New System.Drawing.Size(122, 21)
        Me.mnuDMXfaceSETTINGS.Text = "DMXface settings"
        '
        'mnuBASICsetup
        '
        Me.mnuBASICsetup.BackColor = System.Drawing.Color.Navy
        Me.mnuBASICsetup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuBASICsetup.ForeColor = System.Drawing.Color.White
        Me.mnuBASICsetup.Name = "mnuBASICsetup"
        Me.mnuBASICsetup.Size = New System.Drawing.Size(216, 22)
        Me.mnuBASICsetup.Text = "Basic setup"
        '
        'mnuNETWORKsetup
        '
        Me.mnuNETWORKsetup.BackColor = System.Drawing.Color.Navy
        Me.mnuNETWORKsetup.ForeColor = System.Drawing.Color.White
        Me.mnuNETWORKsetup.Name = "mnuNETWORKsetup"
        Me.mnuNETWORKsetup.Size = New System.Drawing.Size(216, 22)
        Me.mnuNETWORKsetup.Text = "Network setup"
        '
        'mnuPASSWORT
        '
        Me.mnuPASSWORT.BackColor = System.Drawing.Color.Navy
        Me.mnuPASSWORT.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuPASSWORT.Name = "mnuPASSWORT"
        Me.mnuPASSWORT.Size = New System.Drawing.Size(216, 22)
        Me.mnuPASSWORT.Text = "Set / remove password "
        '
        'mnuLoadSetup
        '
        Me.mnuLoadSetup.ForeColor = System.Drawing.Color.White
        Me.mnuLoadSetup.Name = "mnuLoadSetup"
        Me.mnuLoadSetup.Size = New System.Drawing.Size(86, 21)
        Me.mnuLoadSetup.Text = "Load Setup"
        '
        'mnuSaveSetup
        '
        Me.mnuSaveSetup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuSaveSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSaveSetupfrom555, Me.MnuSaveSetupbefore555})
        Me.mnuSaveSetup.ForeColor = System.Drawing.Color.White
        Me.mnuSaveSetup.Name = "mnuSaveSetup"
        Me.mnuSaveSetup.Size = New System.Drawing.Size(84, 21)
        Me.mnuSaveSetup.Text = "Save Setup"
        '
        'MnuSaveSetupfrom555
        '
        Me.MnuSaveSetupfrom555.BackColor = System.Drawing.Color.Navy
        Me.MnuSaveSetupfrom555.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MnuSaveSetupfrom555.ForeColor = System.Drawing.Color.White
        Me.MnuSaveSetupfrom555.Name = "MnuSaveSetupfrom555"
        Me.MnuSaveSetupfrom555.Size = New System.Drawing.Size(363, 22)
        Me.MnuSaveSetupfrom555.Text = "Setup, latest version"
        '
        'MnuSaveSetupbefore555
        '
        Me.MnuSaveSetupbefore555.BackColor = System.Drawing.Color.Navy
        Me.MnuSaveSetupbefore555.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MnuSaveSetupbefore555.ForeColor = System.Drawing.Color.White
        Me.MnuSaveSetupbefore555.Name = "MnuSaveSetupbefore555"
        Me.MnuSaveSetupbefore555.Size = New System.Drawing.Size(363, 22)
        Me.MnuSaveSetupbefore555.Text = "Compatible setup (readable with earlier versions)"
        '
        'mnuINPORTTrigger
        '
        Me.mnuINPORTTrigger.ForeColor = System.Drawing.Color.White
        Me.mnuINPORTTrigger.Name = "mnuINPORTTrigger"
        Me.mnuINPORTTrigger.Size = New System.Drawing.Size(101, 21)
        Me.mnuINPORTTrigger.Text = "Event triggers"
        '
        'mnuEditProgramms
        '
        Me.mnuEditProgramms.ForeColor = System.Drawing.Color.White
        Me.mnuEditProgramms.Name = "mnuEditProgramms"
        Me.mnuEditProgramms.Size = New System.Drawing.Size(77, 21)
        Me.mnuEditProgramms.Text = "Programs"
        '
        'mnuIRSequence
        '
        Me.mnuIRSequence.ForeColor = System.Drawing.Color.White
        Me.mnuIRSequence.Name = "mnuIRSequence"
        Me.mnuIRSequence.Size = New System.Drawing.Size(82, 21)
        Me.mnuIRSequence.Text = "Sequences"
        '
        'mnuPortnamesAndText
        '
        Me.mnuPortnamesAndText.ForeColor = System.Drawing.Color.White
        Me.mnuPortnamesAndText.Name = "mnuPortnamesAndText"
        Me.mnuPortnamesAndText.Size = New System.Drawing.Size(124, 21)
        Me.mnuPortnamesAndText.Text = "Overview and text"
        '
        'mnuTIMELINE
        '
        Me.mnuTIMELINE.ForeColor = System.Drawing.Color.White
        Me.mnuTIMELINE.Name = "mnuTIMELINE"
        Me.mnuTIMELINE.Size = New System.Drawing.Size(68, 21)
        Me.mnuTIMELINE.Text = "Timeline"
        '
        'mnuLCDpages
        '
        Me.mnuLCDpages.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuLCDpages.Name = "mnuLCDpages"
        Me.mnuLCDpages.Size = New System.Drawing.Size(86, 21)
        Me.mnuLCDpages.Text = " LCD Pages"
        '
        'mnuTABLES
        '
        Me.mnuTABLES.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuTABLES.Name = "mnuTABLES"
        Me.mnuTABLES.Size = New System.Drawing.Size(57, 21)
        Me.mnuTABLES.Text = "Tables"
        '
        'mnuDMXtools
        '
        Me.mnuDMXtools.BackColor = System.Drawing.Color.Black
        Me.mnuDMXtools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDMXpatch, Me.mnuDMXinCAPTURE, Me.mnuDMXmaster, Me.MyCONTROLConfigurationToolStripMenuItem})
        Me.mnuDMXtools.ForeColor = System.Drawing.Color.White
        Me.mnuDMXtools.Name = "mnuDMXtools"
        Me.mnuDMXtools.Size = New System.Drawing.Size(84, 21)
        Me.mnuDMXtools.Text = "DMX Tools"
        '
        'mnuDMXpatch
        '
        Me.mnuDMXpatch.BackColor = System.Drawing.Color.Navy
        Me.mnuDMXpatch.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuDMXpatch.Name = "mnuDMXpatch"
        Me.mnuDMXpatch.Size = New System.Drawing.Size(233, 22)
        Me.mnuDMXpatch.Text = "DMX PATCH"
        '
        'mnuDMXinCAPTURE
        '
        Me.mnuDMXinCAPTURE.BackColor = System.Drawing.Color.Navy
        Me.mnuDMXinCAPTURE.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuDMXinCAPTURE.Name = "mnuDMXinCAPTURE"
        Me.mnuDMXinCAPTURE.Size = New System.Drawing.Size(233, 22)
        Me.mnuDMXinCAPTURE.Text = "DMX IN capture tool"
        '
        'mnuDMXmaster
        '
        Me.mnuDMXmaster.BackColor = System.Drawing.Color.Navy
        Me.mnuDMXmaster.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuDMXmaster.Name = "mnuDMXmaster"
        Me.mnuDMXmaster.Size = New System.Drawing.Size(233, 22)
        Me.mnuDMXmaster.Text = "DMX Master Fader"
        '
        'MyCONTROLConfigurationToolStripMenuItem
        '
        Me.MyCONTROLConfigurationToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.MyCONTROLConfigurationToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MyCONTROLConfigurationToolStripMenuItem.Name = "MyCONTROLConfigurationToolStripMenuItem"
        Me.MyCONTROLConfigurationToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.MyCONTROLConfigurationToolStripMenuItem.Text = "myCONTROL configuration"
        '
        'mnuMEMORY
        '
        Me.mnuMEMORY.BackColor = System.Drawing.Color.Black
        Me.mnuMEMORY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuMEMORY.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.MnuObjectMove, Me.mnuClearEntireMemory, Me.mnuReadStatusRegister, Me.mnuShowPropertys, Me.ResetWindowLocationsToolStripMenuItem})
        Me.mnuMEMORY.ForeColor = System.Drawing.Color.White
        Me.mnuMEMORY.Name = "mnuMEMORY"
        Me.mnuMEMORY.Size = New System.Drawing.Size(42, 21)
        Me.mnuMEMORY.Text = "Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.UndoToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.UndoToolStripMenuItem.Text = "Undo"
        '
        'MnuObjectMove
        '
        Me.MnuObjectMove.BackColor = System.Drawing.Color.Navy
        Me.MnuObjectMove.ForeColor = System.Drawing.Color.White
        Me.MnuObjectMove.Name = "MnuObjectMove"
        Me.MnuObjectMove.Size = New System.Drawing.Size(254, 22)
        Me.MnuObjectMove.Text = "Object move"
        '
        'mnuClearEntireMemory
        '
        Me.mnuClearEntireMemory.BackColor = System.Drawing.Color.Navy
        Me.mnuClearEntireMemory.ForeColor = System.Drawing.Color.White
        Me.mnuClearEntireMemory.Name = "mnuClearEntireMemory"
        Me.mnuClearEntireMemory.Size = New System.Drawing.Size(254, 22)
        Me.mnuClearEntireMemory.Text = "Clear entire memory"
        '
        'mnuReadStatusRegister
        '
        Me.mnuReadStatusRegister.BackColor = System.Drawing.Color.Navy
        Me.mnuReadStatusRegister.ForeColor = System.Drawing.Color.White
        Me.mnuReadStatusRegister.Name = "mnuReadStatusRegister"
        Me.mnuReadStatusRegister.Size = New System.Drawing.Size(254, 22)
        Me.mnuReadStatusRegister.Text = "Read status register"
        '
        'mnuShowPropertys
        '
        Me.mnuShowPropertys.BackColor = System.Drawing.Color.Navy
        Me.mnuShowPropertys.ForeColor = System.Drawing.Color.White
        Me.mnuShowPropertys.Name = "mnuShowPropertys"
        Me.mnuShowPropertys.Size = New System.Drawing.Size(254, 22)
        Me.mnuShowPropertys.Text = "Show properties"
        '
        'ResetWindowLocationsToolStripMenuItem
        '
        Me.ResetWindowLocationsToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.ResetWindowLocationsToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.ResetWindowLocationsToolStripMenuItem.Name = "ResetWindowLocationsToolStripMenuItem"
        Me.ResetWindowLocationsToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.ResetWindowLocationsToolStripMenuItem.Text = "Reset stored window locations"
        '
        'lbCONNECTION
        '
        Me.lbCONNECTION.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCONNECTION.ForeColor = System.Drawing.Color.Yellow
        Me.lbCONNECTION.Location = New System.Drawing.Point(4, 25)
        Me.lbCONNECTION.Name = "lbCONNECTION"
        Me.lbCONNECTION.Size = New System.Drawing.Size(965, 22)
        Me.lbCONNECTION.TabIndex = 11
        Me.lbCONNECTION.Text = "Interface offline, DMXface required"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(1019, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 25)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "DMXface Console"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ODLG
        '
        Me.ODLG.FileName = "OpenFileDialog1"
        '
        'dcmdOUT
        '
        Me.dcmdOUT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.dcmdOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dcmdOUT.Location = New System.Drawing.Point(987, 728)
        Me.dcmdOUT.Name = "dcmdOUT"
        Me.dcmdOUT.Size = New System.Drawing.Size(25, 25)
        Me.dcmdOUT.TabIndex = 66
        Me.dcmdOUT.TabStop = False
        Me.dcmdOUT.Text = "88"
        Me.dcmdOUT.UseVisualStyleBackColor = True
        '
        'dcmdIN1
        '
        Me.dcmdIN1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.dcmdIN1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dcmdIN1.Location = New System.Drawing.Point(987, 623)
        Me.dcmdIN1.Name = "dcmdIN1"
        Me.dcmdIN1.Size = New System.Drawing.Size(25, 25)
        Me.dcmdIN1.TabIndex = 58
        Me.dcmdIN1.TabStop = False
        Me.dcmdIN1.Text = "19"
        Me.dcmdIN1.UseVisualStyleBackColor = True
        '
        'lbTIMERBOX
        '
        Me.lbTIMERBOX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTIMERBOX.ForeColor = System.Drawing.Color.White
        Me.lbTIMERBOX.Location = New System.Drawing.Point(987, 500)
        Me.lbTIMERBOX.Name = "lbTIMERBOX"
        Me.lbTIMERBOX.Size = New System.Drawing.Size(108, 15)
        Me.lbTIMERBOX.TabIndex = 57
        Me.lbTIMERBOX.Text = "Active timers"
        '
        'dcmdTMR
        '
        Me.dcmdTMR.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.dcmdTMR.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dcmdTMR.Location = New System.Drawing.Point(987, 520)
        Me.dcmdTMR.Name = "dcmdTMR"
        Me.dcmdTMR.Size = New System.Drawing.Size(25, 25)
        Me.dcmdTMR.TabIndex = 49
        Me.dcmdTMR.TabStop = False
        Me.dcmdTMR.Text = "18"
        Me.dcmdTMR.UseVisualStyleBackColor = True
        '
        'lbCURRINPORT
        '
        Me.lbCURRINPORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCURRINPORT.ForeColor = System.Drawing.Color.White
        Me.lbCURRINPORT.Location = New System.Drawing.Point(987, 603)
        Me.lbCURRINPORT.Name = "lbCURRINPORT"
        Me.lbCURRINPORT.Size = New System.Drawing.Size(108, 15)
        Me.lbCURRINPORT.TabIndex = 29
        Me.lbCURRINPORT.Text = "Inports"
        '
        'dlbOUT
        '
        Me.dlbOUT.BackColor = System.Drawing.Color.Black
        Me.dlbOUT.ForeColor = System.Drawing.Color.White
        Me.dlbOUT.Location = New System.Drawing.Point(141, 62)
        Me.dlbOUT.Name = "dlbOUT"
        Me.dlbOUT.Size = New System.Drawing.Size(37, 15)
        Me.dlbOUT.TabIndex = 34
        Me.dlbOUT.Text = "000"
        Me.dlbOUT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrBLINKEN
        '
        Me.tmrBLINKEN.Enabled = True
        Me.tmrBLINKEN.Interval = 350
        '
        'lbDMX_OUT
        '
        Me.lbDMX_OUT.ForeColor = System.Drawing.Color.White
        Me.lbDMX_OUT.Location = New System.Drawing.Point(14, 62)
        Me.lbDMX_OUT.Name = "lbDMX_OUT"
        Me.lbDMX_OUT.Size = New System.Drawing.Size(108, 15)
        Me.lbDMX_OUT.TabIndex = BUTTON_Y_OFFSET
        Me.lbDMX_OUT.Text = "OUTPUT LEVEL"
        '
        'pnlBUTTON
        '
        Me.pnlBUTTON.AutoScroll = True
        Me.pnlBUTTON.CausesValidation = False
        Me.pnlBUTTON.Controls.Add(Me.dCHBUTT)
        Me.pnlBUTTON.ForeColor = System.Drawing.Color.Coral
        Me.pnlBUTTON.Location = New System.Drawing.Point(7, 498)
        Me.pnlBUTTON.Name = "pnlBUTTON"
        Me.pnlBUTTON.Size = New System.Drawing.Size(968, 435)
        Me.pnlBUTTON.TabIndex = 47
        '
        'lbOUTPORT
        '
        Me.lbOUTPORT.ForeColor = System.Drawing.Color.White
        Me.lbOUTPORT.Location = New System.Drawing.Point(6, 331)
        Me.lbOUTPORT.Name = "lbOUTPORT"
        Me.lbOUTPORT.Size = New System.Drawing.Size(MAXbutton, 15)
        Me.lbOUTPORT.TabIndex = 27
        Me.lbOUTPORT.Text = "Outport changes"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(3, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 15)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "DMX fade time (sec)"
        '
        'pnlTIMER
        '
        Me.pnlTIMER.BackColor = System.Drawing.Color.DarkSlateGray
        Me.pnlTIMER.Controls.Add(Me.chkTIMERoverride)
        Me.pnlTIMER.Controls.Add(Me.lstTIMERcalls)
        Me.pnlTIMER.Controls.Add(Me.txtTIMERruns)
        Me.pnlTIMER.Controls.Add(Me.Label2)
        Me.pnlTIMER.Controls.Add(Me.chkTIMERimmediate)
        Me.pnlTIMER.Controls.Add(Me.txtTIMERtime)
        Me.pnlTIMER.Controls.Add(Me.Label3)
        Me.pnlTIMER.Controls.Add(Me.dcmdTMRi)
        Me.pnlTIMER.Controls.Add(Me.Label9)
        Me.pnlTIMER.Controls.Add(Me.cmdCHASEclear)
        Me.pnlTIMER.Controls.Add(Me.chkTIMERaudio)
        Me.pnlTIMER.Controls.Add(Me.Label4)
        Me.pnlTIMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlTIMER.Location = New System.Drawing.Point(851, 65)
        Me.pnlTIMER.Name = "pnlTIMER"
        Me.pnlTIMER.Size = New System.Drawing.Size(321, 309)
        Me.pnlTIMER.TabIndex = 47
        '
        'chkTIMERoverride
        '
        Me.chkTIMERoverride.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTIMERoverride.ForeColor = System.Drawing.Color.White
        Me.chkTIMERoverride.Location = New System.Drawing.Point(10, 201)
        Me.chkTIMERoverride.Name = "chkTIMERoverride"
        Me.chkTIMERoverride.Size = New System.Drawing.Size(107, 23)
        Me.chkTIMERoverride.TabIndex = 80
        Me.chkTIMERoverride.Text = "Override fade"
        Me.chkTIMERoverride.UseVisualStyleBackColor = True
        '
        'lstTIMERcalls
        '
        Me.lstTIMERcalls.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTIMERcalls.FormattingEnabled = True
        Me.lstTIMERcalls.ItemHeight = 15
        Me.lstTIMERcalls.Location = New System.Drawing.Point(123, 61)
        Me.lstTIMERcalls.Name = "lstTIMERcalls"
        Me.lstTIMERcalls.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstTIMERcalls.Size = New System.Drawing.Size(195, 244)
        Me.lstTIMERcalls.TabIndex = 79
        '
        'txtTIMERruns
        '
        Me.txtTIMERruns.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTIMERruns.Location = New System.Drawing.Point(10, 107)
        Me.txtTIMERruns.Name = "txtTIMERruns"
        Me.txtTIMERruns.Size = New System.Drawing.Size(107, 23)
        Me.txtTIMERruns.TabIndex = 78
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(2, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 15)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "Repetition"
        '
        'chkTIMERimmediate
        '
        Me.chkTIMERimmediate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTIMERimmediate.ForeColor = System.Drawing.Color.White
        Me.chkTIMERimmediate.Location = New System.Drawing.Point(10, 171)
        Me.chkTIMERimmediate.Name = "chkTIMERimmediate"
        Me.chkTIMERimmediate.Size = New System.Drawing.Size(112, 23)
        Me.chkTIMERimmediate.TabIndex = 76
        Me.chkTIMERimmediate.Text = "Immediate start"
        Me.chkTIMERimmediate.UseVisualStyleBackColor = True
        '
        'txtTIMERtime
        '
        Me.txtTIMERtime.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTIMERtime.Location = New System.Drawing.Point(10, 61)
        Me.txtTIMERtime.Name = "txtTIMERtime"
        Me.txtTIMERtime.Size = New System.Drawing.Size(107, 23)
        Me.txtTIMERtime.TabIndex = 75
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(2, BUTTON_Y_OFFSET)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 15)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Time (Sec.)"
        '
        'dcmdTMRi
        '
        Me.dcmdTMRi.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.dcmdTMRi.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dcmdTMRi.ForeColor = System.Drawing.Color.White
        Me.dcmdTMRi.Location = New System.Drawing.Point(10, 21)
        Me.dcmdTMRi.Name = "dcmdTMRi"
        Me.dcmdTMRi.Size = New System.Drawing.Size(20, 20)
        Me.dcmdTMRi.TabIndex = 67
        Me.dcmdTMRi.TabStop = False
        Me.dcmdTMRi.Text = "1"
        Me.dcmdTMRi.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(3, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(269, 16)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Set or reset timer by scene"
        '
        'cmdCHASEclear
        '
        Me.cmdCHASEclear.BackColor = System.Drawing.Color.Gray
        Me.cmdCHASEclear.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdCHASEclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCHASEclear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCHASEclear.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdCHASEclear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCHASEclear.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCHASEclear.ForeColor = System.Drawing.Color.White
        Me.cmdCHASEclear.Location = New System.Drawing.Point(10, 275)
        Me.cmdCHASEclear.Name = "cmdCHASEclear"
        Me.cmdCHASEclear.Size = New System.Drawing.Size(109, 30)
        Me.cmdCHASEclear.TabIndex = 47
        Me.cmdCHASEclear.Text = "Clear settings"
        Me.cmdCHASEclear.UseVisualStyleBackColor = False
        '
        'chkTIMERaudio
        '
        Me.chkTIMERaudio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTIMERaudio.ForeColor = System.Drawing.Color.White
        Me.chkTIMERaudio.Location = New System.Drawing.Point(10, 141)
        Me.chkTIMERaudio.Name = "chkTIMERaudio"
        Me.chkTIMERaudio.Size = New System.Drawing.Size(112, 25)
        Me.chkTIMERaudio.TabIndex = 38
        Me.chkTIMERaudio.Text = "Music triggered"
        Me.chkTIMERaudio.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(120, BUTTON_Y_OFFSET)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(146, 15)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Calls to be done"
        '
        'cmdSHOWtimers
        '
        Me.cmdSHOWtimers.BackColor = System.Drawing.Color.Gray
        Me.cmdSHOWtimers.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSHOWtimers.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSHOWtimers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSHOWtimers.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdSHOWtimers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSHOWtimers.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSHOWtimers.ForeColor = System.Drawing.Color.White
        Me.cmdSHOWtimers.Location = New System.Drawing.Point(1228, 520)
        Me.cmdSHOWtimers.Name = "cmdSHOWtimers"
        Me.cmdSHOWtimers.Size = New System.Drawing.Size(79, 40)
        Me.cmdSHOWtimers.TabIndex = 74
        Me.cmdSHOWtimers.Text = "Timers"
        Me.cmdSHOWtimers.UseVisualStyleBackColor = False
        '
        'dcmdSOUT
        '
        Me.dcmdSOUT.BackColor = System.Drawing.Color.RoyalBlue
        Me.dcmdSOUT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.dcmdSOUT.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dcmdSOUT.ForeColor = System.Drawing.Color.White
        Me.dcmdSOUT.Location = New System.Drawing.Point(7, 349)
        Me.dcmdSOUT.Name = "dcmdSOUT"
        Me.dcmdSOUT.Size = New System.Drawing.Size(27, 25)
        Me.dcmdSOUT.TabIndex = 57
        Me.dcmdSOUT.TabStop = False
        Me.dcmdSOUT.Text = "88"
        Me.dcmdSOUT.UseVisualStyleBackColor = False
        '
        'gpPROGRAM
        '
        Me.gpPROGRAM.Controls.Add(Me.Panel1)
        Me.gpPROGRAM.Controls.Add(Me.cmbSEQUENCE)
        Me.gpPROGRAM.Controls.Add(Me.dPNL)
        Me.gpPROGRAM.Controls.Add(Me.dcmdSOUT)
        Me.gpPROGRAM.Controls.Add(Me.pnlTIMER)
        Me.gpPROGRAM.Controls.Add(Me.lbOUTPORT)
        Me.gpPROGRAM.Controls.Add(Me.lbSEQ)
        Me.gpPROGRAM.ForeColor = System.Drawing.Color.White
        Me.gpPROGRAM.Location = New System.Drawing.Point(129, 80)
        Me.gpPROGRAM.Name = "gpPROGRAM"
        Me.gpPROGRAM.Size = New System.Drawing.Size(1178, 380)
        Me.gpPROGRAM.TabIndex = 30
        Me.gpPROGRAM.TabStop = False
        Me.gpPROGRAM.Text = "SCENE Setup"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DarkSlateGray
        Me.Panel1.Controls.Add(Me.ChkSupressFade)
        Me.Panel1.Controls.Add(Me.cmdF25)
        Me.Panel1.Controls.Add(Me.cmdF20)
        Me.Panel1.Controls.Add(Me.cmdF05)
        Me.Panel1.Controls.Add(Me.cmdF15)
        Me.Panel1.Controls.Add(Me.cmdF10)
        Me.Panel1.Controls.Add(Me.txtFADEtime)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Location = New System.Drawing.Point(851, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(321, 51)
        Me.Panel1.TabIndex = 72
        '
        'ChkSupressFade
        '
        Me.ChkSupressFade.AutoSize = True
        Me.ChkSupressFade.ForeColor = System.Drawing.Color.Silver
        Me.ChkSupressFade.Location = New System.Drawing.Point(125, 2)
        Me.ChkSupressFade.Name = "ChkSupressFade"
        Me.ChkSupressFade.Size = New System.Drawing.Size(181, 19)
        Me.ChkSupressFade.TabIndex = 79
        Me.ChkSupressFade.Text = "Suppress fade at scene click"
        Me.ChkSupressFade.UseVisualStyleBackColor = True
        '
        'cmdF25
        '
        Me.cmdF25.BackColor = System.Drawing.Color.RoyalBlue
        Me.cmdF25.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdF25.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdF25.ForeColor = System.Drawing.Color.White
        Me.cmdF25.Location = New System.Drawing.Point(245, 20)
        Me.cmdF25.Name = "cmdF25"
        Me.cmdF25.Size = New System.Drawing.Size(27, 24)
        Me.cmdF25.TabIndex = 78
        Me.cmdF25.TabStop = False
        Me.cmdF25.Text = "2.5"
        Me.cmdF25.UseVisualStyleBackColor = False
        '
        'cmdF20
        '
        Me.cmdF20.BackColor = System.Drawing.Color.RoyalBlue
        Me.cmdF20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdF20.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdF20.ForeColor = System.Drawing.Color.White
        Me.cmdF20.Location = New System.Drawing.Point(215, 20)
        Me.cmdF20.Name = "cmdF20"
        Me.cmdF20.Size = New System.Drawing.Size(27, 24)
        Me.cmdF20.TabIndex = 77
        Me.cmdF20.TabStop = False
        Me.cmdF20.Text = "2.0"
        Me.cmdF20.UseVisualStyleBackColor = False
        '
        'cmdF05
        '
        Me.cmdF05.BackColor = System.Drawing.Color.RoyalBlue
        Me.cmdF05.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdF05.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdF05.ForeColor = System.Drawing.Color.White
        Me.cmdF05.Location = New System.Drawing.Point(125, 20)
        Me.cmdF05.Name = "cmdF05"
        Me.cmdF05.Size = New System.Drawing.Size(27, 24)
        Me.cmdF05.TabIndex = 76
        Me.cmdF05.TabStop = False
        Me.cmdF05.Text = "0.5"
        Me.cmdF05.UseVisualStyleBackColor = False
        '
        'cmdF15
        '
        Me.cmdF15.BackColor = System.Drawing.Color.RoyalBlue
        Me.cmdF15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdF15.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdF15.ForeColor = System.Drawing.Color.White
        Me.cmdF15.Location = New System.Drawing.Point(185, 20)
        Me.cmdF15.Name = "cmdF15"
        Me.cmdF15.Size = New System.Drawing.Size(27, 24)
        Me.cmdF15.TabIndex = 75
        Me.cmdF15.TabStop = False
        Me.cmdF15.Text = "1.5"
        Me.cmdF15.UseVisualStyleBackColor = False
        '
        'cmdF10
        '
        Me.cmdF10.BackColor = System.Drawing.Color.RoyalBlue
        Me.cmdF10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdF10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdF10.ForeColor = System.Drawing.Color.White
        Me.cmdF10.Location = New System.Drawing.Point(155, 20)
        Me.cmdF10.Name = "cmdF10"
        Me.cmdF10.Size = New System.Drawing.Size(27, 24)
        Me.cmdF10.TabIndex = 72
        Me.cmdF10.TabStop = False
        Me.cmdF10.Text = "1.0"
        Me.cmdF10.UseVisualStyleBackColor = False
        '
        'txtFADEtime
        '
        Me.txtFADEtime.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFADEtime.Location = New System.Drawing.Point(8, 20)
        Me.txtFADEtime.Name = "txtFADEtime"
        Me.txtFADEtime.Size = New System.Drawing.Size(114, 23)
        Me.txtFADEtime.TabIndex = 71
        '
        'cmbSEQUENCE
        '
        Me.cmbSEQUENCE.BackColor = System.Drawing.Color.Black
        Me.cmbSEQUENCE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbSEQUENCE.ForeColor = System.Drawing.Color.Yellow
        Me.cmbSEQUENCE.FormattingEnabled = True
        Me.cmbSEQUENCE.Location = New System.Drawing.Point(480, 351)
        Me.cmbSEQUENCE.Name = "cmbSEQUENCE"
        Me.cmbSEQUENCE.Size = New System.Drawing.Size(366, 23)
        Me.cmbSEQUENCE.TabIndex = 70
        Me.cmbSEQUENCE.Text = "No sequence to play"
        '
        'dPNL
        '
        Me.dPNL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.dPNL.BackgroundImage = My.Resources.Resources.FADER_ON7
        Me.dPNL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.dPNL.Controls.Add(Me.dFADER)
        Me.dPNL.Controls.Add(Me.dCHANNEL)
        Me.dPNL.Controls.Add(Me.dVAL)
        Me.dPNL.Location = New System.Drawing.Point(7, 15)
        Me.dPNL.Name = "dPNL"
        Me.dPNL.Size = New System.Drawing.Size(47, 316)
        Me.dPNL.TabIndex = 65
        '
        'dFADER
        '
        Me.dFADER.Location = New System.Drawing.Point(0, 15)
        Me.dFADER.Name = "dFADER"
        Me.dFADER.Size = New System.Drawing.Size(47, 284)
        Me.dFADER.TabIndex = 73
        '
        'dCHANNEL
        '
        Me.dCHANNEL.BackColor = System.Drawing.Color.Transparent
        Me.dCHANNEL.ForeColor = System.Drawing.Color.Yellow
        Me.dCHANNEL.Location = New System.Drawing.Point(0, 301)
        Me.dCHANNEL.Name = "dCHANNEL"
        Me.dCHANNEL.Size = New System.Drawing.Size(47, 15)
        Me.dCHANNEL.TabIndex = 1
        Me.dCHANNEL.Text = "lbCH"
        Me.dCHANNEL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dVAL
        '
        Me.dVAL.BackColor = System.Drawing.Color.Transparent
        Me.dVAL.ForeColor = System.Drawing.Color.White
        Me.dVAL.Location = New System.Drawing.Point(0, 0)
        Me.dVAL.Name = "dVAL"
        Me.dVAL.Size = New System.Drawing.Size(47, 15)
        Me.dVAL.TabIndex = 2
        Me.dVAL.Text = "VAL"
        Me.dVAL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbSEQ
        '
        Me.lbSEQ.ForeColor = System.Drawing.Color.White
        Me.lbSEQ.Location = New System.Drawing.Point(477, 333)
        Me.lbSEQ.Name = "lbSEQ"
        Me.lbSEQ.Size = New System.Drawing.Size(129, 15)
        Me.lbSEQ.TabIndex = 69
        Me.lbSEQ.Text = "Play sequence"
        '
        'dCHANNEL2
        '
        Me.dCHANNEL2.BackColor = System.Drawing.Color.Transparent
        Me.dCHANNEL2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.dCHANNEL2.ForeColor = System.Drawing.Color.White
        Me.dCHANNEL2.Location = New System.Drawing.Point(141, 47)
        Me.dCHANNEL2.Name = "dCHANNEL2"
        Me.dCHANNEL2.Size = New System.Drawing.Size(37, 15)
        Me.dCHANNEL2.TabIndex = 48
        Me.dCHANNEL2.Text = "lbCH2"
        Me.dCHANNEL2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtINFO
        '
        Me.txtINFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtINFO.ForeColor = System.Drawing.Color.Cornsilk
        Me.txtINFO.Location = New System.Drawing.Point(200, 463)
        Me.txtINFO.Name = "txtINFO"
        Me.txtINFO.Size = New System.Drawing.Size(487, 32)
        Me.txtINFO.TabIndex = 49
        Me.txtINFO.Text = "INFO Text"
        Me.txtINFO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbCURROUTPORT
        '
        Me.lbCURROUTPORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCURROUTPORT.ForeColor = System.Drawing.Color.White
        Me.lbCURROUTPORT.Location = New System.Drawing.Point(987, 708)
        Me.lbCURROUTPORT.Name = "lbCURROUTPORT"
        Me.lbCURROUTPORT.Size = New System.Drawing.Size(192, 17)
        Me.lbCURROUTPORT.TabIndex = 28
        Me.lbCURROUTPORT.Text = "Outports"
        '
        'cmdBLINDMODE
        '
        Me.cmdBLINDMODE.BackColor = System.Drawing.Color.Gray
        Me.cmdBLINDMODE.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdBLINDMODE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBLINDMODE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBLINDMODE.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdBLINDMODE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBLINDMODE.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBLINDMODE.ForeColor = System.Drawing.Color.White
        Me.cmdBLINDMODE.Location = New System.Drawing.Point(973, 465)
        Me.cmdBLINDMODE.Name = "cmdBLINDMODE"
        Me.cmdBLINDMODE.Size = New System.Drawing.Size(111, 30)
        Me.cmdBLINDMODE.TabIndex = 80
        Me.cmdBLINDMODE.Text = "Disable output"
        Me.cmdBLINDMODE.UseVisualStyleBackColor = False
        '
        'cmdBUSINPORTanzeige
        '
        Me.cmdBUSINPORTanzeige.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBUSINPORTanzeige.BackColor = System.Drawing.Color.Gray
        Me.cmdBUSINPORTanzeige.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdBUSINPORTanzeige.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBUSINPORTanzeige.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBUSINPORTanzeige.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdBUSINPORTanzeige.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBUSINPORTanzeige.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBUSINPORTanzeige.ForeColor = System.Drawing.Color.White
        Me.cmdBUSINPORTanzeige.Location = New System.Drawing.Point(1228, 654)
        Me.cmdBUSINPORTanzeige.Name = "cmdBUSINPORTanzeige"
        Me.cmdBUSINPORTanzeige.Size = New System.Drawing.Size(79, 40)
        Me.cmdBUSINPORTanzeige.TabIndex = 79
        Me.cmdBUSINPORTanzeige.Text = "Logic changes"
        Me.cmdBUSINPORTanzeige.UseVisualStyleBackColor = False
        '
        'cmdLOOPerror
        '
        Me.cmdLOOPerror.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdLOOPerror.BackColor = System.Drawing.Color.Gray
        Me.cmdLOOPerror.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdLOOPerror.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdLOOPerror.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdLOOPerror.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdLOOPerror.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLOOPerror.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLOOPerror.ForeColor = System.Drawing.Color.White
        Me.cmdLOOPerror.Location = New System.Drawing.Point(994, 893)
        Me.cmdLOOPerror.Name = "cmdLOOPerror"
        Me.cmdLOOPerror.Size = New System.Drawing.Size(313, 37)
        Me.cmdLOOPerror.TabIndex = 75
        Me.cmdLOOPerror.Text = "Endless Loop Error"
        Me.cmdLOOPerror.UseVisualStyleBackColor = False
        '
        'cmdSZlink
        '
        Me.cmdSZlink.BackColor = System.Drawing.Color.Gray
        Me.cmdSZlink.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSZlink.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSZlink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSZlink.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdSZlink.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSZlink.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSZlink.ForeColor = System.Drawing.Color.White
        Me.cmdSZlink.Location = New System.Drawing.Point(856, 465)
        Me.cmdSZlink.Name = "cmdSZlink"
        Me.cmdSZlink.Size = New System.Drawing.Size(111, 30)
        Me.cmdSZlink.TabIndex = 46
        Me.cmdSZlink.Text = "Link  / Copy"
        Me.cmdSZlink.UseVisualStyleBackColor = False
        '
        'cmdSHOWANALOG
        '
        Me.cmdSHOWANALOG.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSHOWANALOG.BackColor = System.Drawing.Color.Gray
        Me.cmdSHOWANALOG.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSHOWANALOG.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSHOWANALOG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSHOWANALOG.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdSHOWANALOG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSHOWANALOG.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSHOWANALOG.ForeColor = System.Drawing.Color.White
        Me.cmdSHOWANALOG.Location = New System.Drawing.Point(1228, 608)
        Me.cmdSHOWANALOG.Name = "cmdSHOWANALOG"
        Me.cmdSHOWANALOG.Size = New System.Drawing.Size(79, 40)
        Me.cmdSHOWANALOG.TabIndex = 47
        Me.cmdSHOWANALOG.Text = "Inport analog"
        Me.cmdSHOWANALOG.UseVisualStyleBackColor = False
        '
        'cmdDMXreadMODE
        '
        Me.cmdDMXreadMODE.BackColor = System.Drawing.Color.Gray
        Me.cmdDMXreadMODE.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdDMXreadMODE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDMXreadMODE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDMXreadMODE.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdDMXreadMODE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDMXreadMODE.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDMXreadMODE.ForeColor = System.Drawing.Color.White
        Me.cmdDMXreadMODE.Location = New System.Drawing.Point(1198, 465)
        Me.cmdDMXreadMODE.Name = "cmdDMXreadMODE"
        Me.cmdDMXreadMODE.Size = New System.Drawing.Size(109, 30)
        Me.cmdDMXreadMODE.TabIndex = 41
        Me.cmdDMXreadMODE.Text = "DMX IN to fader"
        Me.cmdDMXreadMODE.UseVisualStyleBackColor = False
        '
        'cmdBLOCKNEXT
        '
        Me.cmdBLOCKNEXT.BackColor = System.Drawing.Color.Gray
        Me.cmdBLOCKNEXT.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdBLOCKNEXT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBLOCKNEXT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBLOCKNEXT.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdBLOCKNEXT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBLOCKNEXT.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBLOCKNEXT.ForeColor = System.Drawing.Color.White
        Me.cmdBLOCKNEXT.Location = New System.Drawing.Point(1090, 465)
        Me.cmdBLOCKNEXT.Name = "cmdBLOCKNEXT"
        Me.cmdBLOCKNEXT.Size = New System.Drawing.Size(102, 30)
        Me.cmdBLOCKNEXT.TabIndex = 40
        Me.cmdBLOCKNEXT.Text = "Disable timers"
        Me.cmdBLOCKNEXT.UseMnemonic = False
        Me.cmdBLOCKNEXT.UseVisualStyleBackColor = False
        '
        'cmdSAVEchanges
        '
        Me.cmdSAVEchanges.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVEchanges.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSAVEchanges.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVEchanges.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSAVEchanges.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdSAVEchanges.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVEchanges.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVEchanges.ForeColor = System.Drawing.Color.White
        Me.cmdSAVEchanges.Location = New System.Drawing.Point(10, 465)
        Me.cmdSAVEchanges.Name = "cmdSAVEchanges"
        Me.cmdSAVEchanges.Size = New System.Drawing.Size(108, 30)
        Me.cmdSAVEchanges.TabIndex = 35
        Me.cmdSAVEchanges.Text = "SAVE SCENE"
        Me.cmdSAVEchanges.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.LorlaVia_WE_TRANSP
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(1219, 31)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 31)
        Me.PictureBox1.TabIndex = 81
        Me.PictureBox1.TabStop = False
        '
        'tmrSHOWfaders
        '
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 1000
        '
        'cmdADDszeneMODE
        '
        Me.cmdADDszeneMODE.BackColor = System.Drawing.Color.Gray
        Me.cmdADDszeneMODE.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdADDszeneMODE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdADDszeneMODE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdADDszeneMODE.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdADDszeneMODE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdADDszeneMODE.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdADDszeneMODE.ForeColor = System.Drawing.Color.White
        Me.cmdADDszeneMODE.Location = New System.Drawing.Point(705, 465)
        Me.cmdADDszeneMODE.Name = "cmdADDszeneMODE"
        Me.cmdADDszeneMODE.Size = New System.Drawing.Size(85, 30)
        Me.cmdADDszeneMODE.TabIndex = 82
        Me.cmdADDszeneMODE.Text = "Add szene"
        Me.cmdADDszeneMODE.UseVisualStyleBackColor = False
        '
        'cmdtoZERO
        '
        Me.cmdtoZERO.BackColor = System.Drawing.Color.Gray
        Me.cmdtoZERO.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdtoZERO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdtoZERO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdtoZERO.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdtoZERO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdtoZERO.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdtoZERO.ForeColor = System.Drawing.Color.White
        Me.cmdtoZERO.Location = New System.Drawing.Point(796, 465)
        Me.cmdtoZERO.Name = "cmdtoZERO"
        Me.cmdtoZERO.Size = New System.Drawing.Size(54, 30)
        Me.cmdtoZERO.TabIndex = 83
        Me.cmdtoZERO.Text = "Zero"
        Me.cmdtoZERO.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1313, 24)
        Me.MenuStrip1.TabIndex = 84
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(1225, 501)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 16)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "Show details"
        '
        'cmdSHOWcharbuffers
        '
        Me.cmdSHOWcharbuffers.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSHOWcharbuffers.BackColor = System.Drawing.Color.Gray
        Me.cmdSHOWcharbuffers.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSHOWcharbuffers.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSHOWcharbuffers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSHOWcharbuffers.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdSHOWcharbuffers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSHOWcharbuffers.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSHOWcharbuffers.ForeColor = System.Drawing.Color.White
        Me.cmdSHOWcharbuffers.Location = New System.Drawing.Point(1228, 784)
        Me.cmdSHOWcharbuffers.Name = "cmdSHOWcharbuffers"
        Me.cmdSHOWcharbuffers.Size = New System.Drawing.Size(79, 40)
        Me.cmdSHOWcharbuffers.TabIndex = 86
        Me.cmdSHOWcharbuffers.Text = "Char Buffers"
        Me.cmdSHOWcharbuffers.UseVisualStyleBackColor = False
        '
        'FrmDMXFACE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1313, 936)
        Me.Controls.Add(Me.cmdSHOWcharbuffers)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdtoZERO)
        Me.Controls.Add(Me.cmdADDszeneMODE)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lbCURRINPORT)
        Me.Controls.Add(Me.lbTIMERBOX)
        Me.Controls.Add(Me.cmdBLINDMODE)
        Me.Controls.Add(Me.cmdTEXT)
        Me.Controls.Add(Me.cmdBUSINPORTanzeige)
        Me.Controls.Add(Me.cmdLOOPerror)
        Me.Controls.Add(Me.txtINFO)
        Me.Controls.Add(Me.cmdSHOWtimers)
        Me.Controls.Add(Me.cmdSZlink)
        Me.Controls.Add(Me.dCHANNEL2)
        Me.Controls.Add(Me.pnlBUTTON)
        Me.Controls.Add(Me.cmdSHOWANALOG)
        Me.Controls.Add(Me.lbDMX_OUT)
        Me.Controls.Add(Me.cmdDMXreadMODE)
        Me.Controls.Add(Me.cmdBLOCKNEXT)
        Me.Controls.Add(Me.cmdSAVEchanges)
        Me.Controls.Add(Me.dlbOUT)
        Me.Controls.Add(Me.gpPROGRAM)
        Me.Controls.Add(Me.lbCONNECTION)
        Me.Controls.Add(Me.gpCHANNELGROUP)
        Me.Controls.Add(Me.mnuTEST)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.lbCURROUTPORT)
        Me.Controls.Add(Me.dcmdOUT)
        Me.Controls.Add(Me.dcmdIN1)
        Me.Controls.Add(Me.dcmdTMR)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuTEST
        Me.Name = "FrmDMXFACE"
        Me.Text = "Form1"
        Me.gpCHANNELGROUP.ResumeLayout(False)
        Me.gpCHANNELGROUP.PerformLayout()
        Me.mnuTEST.ResumeLayout(False)
        Me.mnuTEST.PerformLayout()
        Me.pnlBUTTON.ResumeLayout(False)
        Me.pnlBUTTON.PerformLayout()
        Me.pnlTIMER.ResumeLayout(False)
        Me.pnlTIMER.PerformLayout()
        Me.gpPROGRAM.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.dPNL.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
