<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDATAtranslation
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDATAtranslation))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdSHOW = New System.Windows.Forms.Button()
        Me.cmbADDchannels = New System.Windows.Forms.ComboBox()
        Me.cmdADDchannel = New System.Windows.Forms.Button()
        Me.lstCHANNELS = New System.Windows.Forms.ListBox()
        Me.cmdSAVE = New System.Windows.Forms.Button()
        Me.pnlBASEsettings = New System.Windows.Forms.GroupBox()
        Me.txtUPPEROUT = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtLOWEROUT = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEINHEIT = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKOMMASTELLEN = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbTEXT = New System.Windows.Forms.RadioButton()
        Me.rbINTERPOLATE = New System.Windows.Forms.RadioButton()
        Me.rbNOTused = New System.Windows.Forms.RadioButton()
        Me.txtNAME = New System.Windows.Forms.TextBox()
        Me.lbHOLD = New System.Windows.Forms.Label()
        Me.cmdSAVEtable = New System.Windows.Forms.Button()
        Me.cmdLOADtable = New System.Windows.Forms.Button()
        Me.cmdCLEARsettings = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbIGNORED = New System.Windows.Forms.Label()
        Me.dtxtVALUE4 = New System.Windows.Forms.TextBox()
        Me.dtxtOUT4 = New System.Windows.Forms.TextBox()
        Me.dtxtVALUE3 = New System.Windows.Forms.TextBox()
        Me.dtxtOUT3 = New System.Windows.Forms.TextBox()
        Me.dtxtVALUE2 = New System.Windows.Forms.TextBox()
        Me.dtxtOUT2 = New System.Windows.Forms.TextBox()
        Me.dtxtVALUE1 = New System.Windows.Forms.TextBox()
        Me.dtxtOUT1 = New System.Windows.Forms.TextBox()
        Me.dtxtVALUE0 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dtxtOUT0 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.grpTABELLEN = New System.Windows.Forms.GroupBox()
        Me.rbTABLE15 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE14 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE13 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE12 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE11 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE10 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE9 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE8 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE7 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE6 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE5 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE4 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE3 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE2 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE1 = New System.Windows.Forms.RadioButton()
        Me.rbTABLE0 = New System.Windows.Forms.RadioButton()
        Me.dlgSAVE = New System.Windows.Forms.SaveFileDialog()
        Me.dlgLOAD = New System.Windows.Forms.OpenFileDialog()
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.cmdCOPY = New System.Windows.Forms.Button()
        Me.cmdPASTE = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.pnlBASEsettings.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpTABELLEN.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Controls.Add(Me.cmdSHOW)
        Me.GroupBox1.Controls.Add(Me.cmbADDchannels)
        Me.GroupBox1.Controls.Add(Me.cmdADDchannel)
        Me.GroupBox1.Controls.Add(Me.lstCHANNELS)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox1.Location = New System.Drawing.Point(607, 126)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(353, 320)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Channels added"
        '
        'cmdSHOW
        '
        Me.cmdSHOW.BackColor = System.Drawing.Color.Gray
        Me.cmdSHOW.BackgroundImage = My.Resources.Button_Blau1
        Me.cmdSHOW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSHOW.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSHOW.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdSHOW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSHOW.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSHOW.ForeColor = System.Drawing.Color.White
        Me.cmdSHOW.Location = New System.Drawing.Point(288, 22)
        Me.cmdSHOW.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSHOW.Name = "cmdSHOW"
        Me.cmdSHOW.Size = New System.Drawing.Size(51, 23)
        Me.cmdSHOW.TabIndex = 81
        Me.cmdSHOW.Text = "Show"
        Me.cmdSHOW.UseVisualStyleBackColor = False
        '
        'cmbADDchannels
        '
        Me.cmbADDchannels.FormattingEnabled = True
        Me.cmbADDchannels.Location = New System.Drawing.Point(7, 22)
        Me.cmbADDchannels.Name = "cmbADDchannels"
        Me.cmbADDchannels.Size = New System.Drawing.Size(198, 24)
        Me.cmbADDchannels.TabIndex = 80
        '
        'cmdADDchannel
        '
        Me.cmdADDchannel.BackColor = System.Drawing.Color.Gray
        Me.cmdADDchannel.BackgroundImage = My.Resources.Button_Blau1
        Me.cmdADDchannel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdADDchannel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdADDchannel.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdADDchannel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdADDchannel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdADDchannel.ForeColor = System.Drawing.Color.White
        Me.cmdADDchannel.Location = New System.Drawing.Point(212, 22)
        Me.cmdADDchannel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdADDchannel.Name = "cmdADDchannel"
        Me.cmdADDchannel.Size = New System.Drawing.Size(68, 23)
        Me.cmdADDchannel.TabIndex = 45
        Me.cmdADDchannel.Text = "Add"
        Me.cmdADDchannel.UseVisualStyleBackColor = False
        '
        'lstCHANNELS
        '
        Me.lstCHANNELS.BackColor = System.Drawing.Color.White
        Me.lstCHANNELS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCHANNELS.ForeColor = System.Drawing.Color.Black
        Me.lstCHANNELS.FormattingEnabled = True
        Me.lstCHANNELS.ItemHeight = 16
        Me.lstCHANNELS.Location = New System.Drawing.Point(8, 53)
        Me.lstCHANNELS.Margin = New System.Windows.Forms.Padding(4)
        Me.lstCHANNELS.Name = "lstCHANNELS"
        Me.lstCHANNELS.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstCHANNELS.Size = New System.Drawing.Size(338, 260)
        Me.lstCHANNELS.TabIndex = 0
        '
        'cmdSAVE
        '
        Me.cmdSAVE.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVE.BackgroundImage = My.Resources.Button_Grün
        Me.cmdSAVE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdSAVE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVE.ForeColor = System.Drawing.Color.White
        Me.cmdSAVE.Location = New System.Drawing.Point(809, 460)
        Me.cmdSAVE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSAVE.Name = "cmdSAVE"
        Me.cmdSAVE.Size = New System.Drawing.Size(151, 30)
        Me.cmdSAVE.TabIndex = 77
        Me.cmdSAVE.Text = "Save table"
        Me.cmdSAVE.UseVisualStyleBackColor = False
        '
        'pnlBASEsettings
        '
        Me.pnlBASEsettings.BackColor = System.Drawing.Color.RoyalBlue
        Me.pnlBASEsettings.Controls.Add(Me.txtUPPEROUT)
        Me.pnlBASEsettings.Controls.Add(Me.Label5)
        Me.pnlBASEsettings.Controls.Add(Me.txtLOWEROUT)
        Me.pnlBASEsettings.Controls.Add(Me.Label2)
        Me.pnlBASEsettings.Controls.Add(Me.txtEINHEIT)
        Me.pnlBASEsettings.Controls.Add(Me.Label4)
        Me.pnlBASEsettings.Controls.Add(Me.txtKOMMASTELLEN)
        Me.pnlBASEsettings.Controls.Add(Me.Label1)
        Me.pnlBASEsettings.Controls.Add(Me.rbTEXT)
        Me.pnlBASEsettings.Controls.Add(Me.rbINTERPOLATE)
        Me.pnlBASEsettings.Controls.Add(Me.rbNOTused)
        Me.pnlBASEsettings.Controls.Add(Me.txtNAME)
        Me.pnlBASEsettings.Controls.Add(Me.lbHOLD)
        Me.pnlBASEsettings.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlBASEsettings.Location = New System.Drawing.Point(2, 126)
        Me.pnlBASEsettings.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBASEsettings.Name = "pnlBASEsettings"
        Me.pnlBASEsettings.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlBASEsettings.Size = New System.Drawing.Size(377, 218)
        Me.pnlBASEsettings.TabIndex = 3
        Me.pnlBASEsettings.TabStop = False
        Me.pnlBASEsettings.Text = "Base settings"
        '
        'txtUPPEROUT
        '
        Me.txtUPPEROUT.BackColor = System.Drawing.Color.White
        Me.txtUPPEROUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUPPEROUT.Location = New System.Drawing.Point(141, 184)
        Me.txtUPPEROUT.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUPPEROUT.MaxLength = 8
        Me.txtUPPEROUT.Name = "txtUPPEROUT"
        Me.txtUPPEROUT.Size = New System.Drawing.Size(179, 22)
        Me.txtUPPEROUT.TabIndex = 75
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(8, 184)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 22)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "Out of range (high)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLOWEROUT
        '
        Me.txtLOWEROUT.BackColor = System.Drawing.Color.White
        Me.txtLOWEROUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLOWEROUT.Location = New System.Drawing.Point(141, 152)
        Me.txtLOWEROUT.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLOWEROUT.MaxLength = 8
        Me.txtLOWEROUT.Name = "txtLOWEROUT"
        Me.txtLOWEROUT.Size = New System.Drawing.Size(179, 22)
        Me.txtLOWEROUT.TabIndex = 73
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(8, 152)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 22)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "Out of range (low)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEINHEIT
        '
        Me.txtEINHEIT.BackColor = System.Drawing.Color.White
        Me.txtEINHEIT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEINHEIT.Location = New System.Drawing.Point(141, 120)
        Me.txtEINHEIT.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEINHEIT.MaxLength = 8
        Me.txtEINHEIT.Name = "txtEINHEIT"
        Me.txtEINHEIT.Size = New System.Drawing.Size(179, 22)
        Me.txtEINHEIT.TabIndex = 71
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(8, 120)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 22)
        Me.Label4.TabIndex = 72
        Me.Label4.Text = "Display unit"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKOMMASTELLEN
        '
        Me.txtKOMMASTELLEN.BackColor = System.Drawing.Color.White
        Me.txtKOMMASTELLEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKOMMASTELLEN.Location = New System.Drawing.Point(141, 90)
        Me.txtKOMMASTELLEN.Margin = New System.Windows.Forms.Padding(4)
        Me.txtKOMMASTELLEN.MaxLength = 1
        Me.txtKOMMASTELLEN.Name = "txtKOMMASTELLEN"
        Me.txtKOMMASTELLEN.Size = New System.Drawing.Size(49, 22)
        Me.txtKOMMASTELLEN.TabIndex = 68
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(8, 90)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 22)
        Me.Label1.TabIndex = 69
        Me.Label1.Text = "Dezimal places"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbTEXT
        '
        Me.rbTEXT.AutoSize = True
        Me.rbTEXT.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.rbTEXT.Location = New System.Drawing.Point(272, 30)
        Me.rbTEXT.Margin = New System.Windows.Forms.Padding(4)
        Me.rbTEXT.Name = "rbTEXT"
        Me.rbTEXT.Size = New System.Drawing.Size(90, 20)
        Me.rbTEXT.TabIndex = 2
        Me.rbTEXT.Text = "Text mode"
        Me.rbTEXT.UseVisualStyleBackColor = True
        '
        'rbINTERPOLATE
        '
        Me.rbINTERPOLATE.AutoSize = True
        Me.rbINTERPOLATE.BackColor = System.Drawing.Color.Transparent
        Me.rbINTERPOLATE.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.rbINTERPOLATE.Location = New System.Drawing.Point(141, 30)
        Me.rbINTERPOLATE.Margin = New System.Windows.Forms.Padding(4)
        Me.rbINTERPOLATE.Name = "rbINTERPOLATE"
        Me.rbINTERPOLATE.Size = New System.Drawing.Size(89, 20)
        Me.rbINTERPOLATE.TabIndex = 1
        Me.rbINTERPOLATE.Text = "Interpolate"
        Me.rbINTERPOLATE.UseVisualStyleBackColor = False
        '
        'rbNOTused
        '
        Me.rbNOTused.AutoSize = True
        Me.rbNOTused.Checked = True
        Me.rbNOTused.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.rbNOTused.Location = New System.Drawing.Point(11, 30)
        Me.rbNOTused.Margin = New System.Windows.Forms.Padding(4)
        Me.rbNOTused.Name = "rbNOTused"
        Me.rbNOTused.Size = New System.Drawing.Size(83, 20)
        Me.rbNOTused.TabIndex = 0
        Me.rbNOTused.TabStop = True
        Me.rbNOTused.Text = "Not Used"
        Me.rbNOTused.UseVisualStyleBackColor = True
        '
        'txtNAME
        '
        Me.txtNAME.BackColor = System.Drawing.Color.White
        Me.txtNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNAME.Location = New System.Drawing.Point(141, 61)
        Me.txtNAME.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNAME.MaxLength = 20
        Me.txtNAME.Name = "txtNAME"
        Me.txtNAME.Size = New System.Drawing.Size(179, 22)
        Me.txtNAME.TabIndex = 51
        '
        'lbHOLD
        '
        Me.lbHOLD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHOLD.ForeColor = System.Drawing.Color.White
        Me.lbHOLD.Location = New System.Drawing.Point(8, 61)
        Me.lbHOLD.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbHOLD.Name = "lbHOLD"
        Me.lbHOLD.Size = New System.Drawing.Size(107, 22)
        Me.lbHOLD.TabIndex = 55
        Me.lbHOLD.Text = "Name of table"
        Me.lbHOLD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdSAVEtable
        '
        Me.cmdSAVEtable.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVEtable.BackgroundImage = My.Resources.Button_Blau1
        Me.cmdSAVEtable.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVEtable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSAVEtable.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdSAVEtable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVEtable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVEtable.ForeColor = System.Drawing.Color.White
        Me.cmdSAVEtable.Location = New System.Drawing.Point(10, 460)
        Me.cmdSAVEtable.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSAVEtable.Name = "cmdSAVEtable"
        Me.cmdSAVEtable.Size = New System.Drawing.Size(151, 30)
        Me.cmdSAVEtable.TabIndex = 79
        Me.cmdSAVEtable.Text = "Save table to file"
        Me.cmdSAVEtable.UseVisualStyleBackColor = False
        '
        'cmdLOADtable
        '
        Me.cmdLOADtable.BackColor = System.Drawing.Color.Gray
        Me.cmdLOADtable.BackgroundImage = My.Resources.Button_Blau1
        Me.cmdLOADtable.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdLOADtable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdLOADtable.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdLOADtable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLOADtable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLOADtable.ForeColor = System.Drawing.Color.White
        Me.cmdLOADtable.Location = New System.Drawing.Point(169, 460)
        Me.cmdLOADtable.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdLOADtable.Name = "cmdLOADtable"
        Me.cmdLOADtable.Size = New System.Drawing.Size(151, 30)
        Me.cmdLOADtable.TabIndex = 78
        Me.cmdLOADtable.Text = "Load table from file"
        Me.cmdLOADtable.UseVisualStyleBackColor = False
        '
        'cmdCLEARsettings
        '
        Me.cmdCLEARsettings.BackColor = System.Drawing.Color.Gray
        Me.cmdCLEARsettings.BackgroundImage = My.Resources.Button_Blau1
        Me.cmdCLEARsettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLEARsettings.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdCLEARsettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLEARsettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLEARsettings.ForeColor = System.Drawing.Color.White
        Me.cmdCLEARsettings.Location = New System.Drawing.Point(376, 460)
        Me.cmdCLEARsettings.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLEARsettings.Name = "cmdCLEARsettings"
        Me.cmdCLEARsettings.Size = New System.Drawing.Size(162, 30)
        Me.cmdCLEARsettings.TabIndex = 54
        Me.cmdCLEARsettings.Text = "Clear table"
        Me.cmdCLEARsettings.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox2.Controls.Add(Me.lbIGNORED)
        Me.GroupBox2.Controls.Add(Me.dtxtVALUE4)
        Me.GroupBox2.Controls.Add(Me.dtxtOUT4)
        Me.GroupBox2.Controls.Add(Me.dtxtVALUE3)
        Me.GroupBox2.Controls.Add(Me.dtxtOUT3)
        Me.GroupBox2.Controls.Add(Me.dtxtVALUE2)
        Me.GroupBox2.Controls.Add(Me.dtxtOUT2)
        Me.GroupBox2.Controls.Add(Me.dtxtVALUE1)
        Me.GroupBox2.Controls.Add(Me.dtxtOUT1)
        Me.GroupBox2.Controls.Add(Me.dtxtVALUE0)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.dtxtOUT0)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox2.Location = New System.Drawing.Point(392, 126)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(207, 218)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Table values"
        '
        'lbIGNORED
        '
        Me.lbIGNORED.BackColor = System.Drawing.Color.RoyalBlue
        Me.lbIGNORED.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIGNORED.ForeColor = System.Drawing.Color.Yellow
        Me.lbIGNORED.Location = New System.Drawing.Point(100, 8)
        Me.lbIGNORED.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbIGNORED.Name = "lbIGNORED"
        Me.lbIGNORED.Size = New System.Drawing.Size(99, 22)
        Me.lbIGNORED.TabIndex = 78
        Me.lbIGNORED.Text = "Ignored values"
        Me.lbIGNORED.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtxtVALUE4
        '
        Me.dtxtVALUE4.BackColor = System.Drawing.Color.White
        Me.dtxtVALUE4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtVALUE4.Location = New System.Drawing.Point(12, 184)
        Me.dtxtVALUE4.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtVALUE4.MaxLength = 3
        Me.dtxtVALUE4.Name = "dtxtVALUE4"
        Me.dtxtVALUE4.Size = New System.Drawing.Size(63, 22)
        Me.dtxtVALUE4.TabIndex = 77
        '
        'dtxtOUT4
        '
        Me.dtxtOUT4.BackColor = System.Drawing.Color.White
        Me.dtxtOUT4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtOUT4.Location = New System.Drawing.Point(83, 184)
        Me.dtxtOUT4.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtOUT4.MaxLength = 8
        Me.dtxtOUT4.Name = "dtxtOUT4"
        Me.dtxtOUT4.Size = New System.Drawing.Size(116, 22)
        Me.dtxtOUT4.TabIndex = 76
        '
        'dtxtVALUE3
        '
        Me.dtxtVALUE3.BackColor = System.Drawing.Color.White
        Me.dtxtVALUE3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtVALUE3.Location = New System.Drawing.Point(12, 152)
        Me.dtxtVALUE3.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtVALUE3.MaxLength = 3
        Me.dtxtVALUE3.Name = "dtxtVALUE3"
        Me.dtxtVALUE3.Size = New System.Drawing.Size(63, 22)
        Me.dtxtVALUE3.TabIndex = 75
        '
        'dtxtOUT3
        '
        Me.dtxtOUT3.BackColor = System.Drawing.Color.White
        Me.dtxtOUT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtOUT3.Location = New System.Drawing.Point(83, 152)
        Me.dtxtOUT3.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtOUT3.MaxLength = 8
        Me.dtxtOUT3.Name = "dtxtOUT3"
        Me.dtxtOUT3.Size = New System.Drawing.Size(116, 22)
        Me.dtxtOUT3.TabIndex = 74
        '
        'dtxtVALUE2
        '
        Me.dtxtVALUE2.BackColor = System.Drawing.Color.White
        Me.dtxtVALUE2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtVALUE2.Location = New System.Drawing.Point(12, 120)
        Me.dtxtVALUE2.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtVALUE2.MaxLength = 3
        Me.dtxtVALUE2.Name = "dtxtVALUE2"
        Me.dtxtVALUE2.Size = New System.Drawing.Size(63, 22)
        Me.dtxtVALUE2.TabIndex = 73
        '
        'dtxtOUT2
        '
        Me.dtxtOUT2.BackColor = System.Drawing.Color.White
        Me.dtxtOUT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtOUT2.Location = New System.Drawing.Point(83, 120)
        Me.dtxtOUT2.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtOUT2.MaxLength = 8
        Me.dtxtOUT2.Name = "dtxtOUT2"
        Me.dtxtOUT2.Size = New System.Drawing.Size(116, 22)
        Me.dtxtOUT2.TabIndex = 72
        '
        'dtxtVALUE1
        '
        Me.dtxtVALUE1.BackColor = System.Drawing.Color.White
        Me.dtxtVALUE1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtVALUE1.Location = New System.Drawing.Point(12, 90)
        Me.dtxtVALUE1.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtVALUE1.MaxLength = 3
        Me.dtxtVALUE1.Name = "dtxtVALUE1"
        Me.dtxtVALUE1.Size = New System.Drawing.Size(63, 22)
        Me.dtxtVALUE1.TabIndex = 71
        '
        'dtxtOUT1
        '
        Me.dtxtOUT1.BackColor = System.Drawing.Color.White
        Me.dtxtOUT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtOUT1.Location = New System.Drawing.Point(83, 90)
        Me.dtxtOUT1.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtOUT1.MaxLength = 8
        Me.dtxtOUT1.Name = "dtxtOUT1"
        Me.dtxtOUT1.Size = New System.Drawing.Size(116, 22)
        Me.dtxtOUT1.TabIndex = 70
        '
        'dtxtVALUE0
        '
        Me.dtxtVALUE0.BackColor = System.Drawing.Color.White
        Me.dtxtVALUE0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtVALUE0.Location = New System.Drawing.Point(12, 61)
        Me.dtxtVALUE0.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtVALUE0.MaxLength = 3
        Me.dtxtVALUE0.Name = "dtxtVALUE0"
        Me.dtxtVALUE0.Size = New System.Drawing.Size(63, 22)
        Me.dtxtVALUE0.TabIndex = 68
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(80, 30)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(117, 22)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "Translation output"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtxtOUT0
        '
        Me.dtxtOUT0.BackColor = System.Drawing.Color.White
        Me.dtxtOUT0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtOUT0.Location = New System.Drawing.Point(83, 61)
        Me.dtxtOUT0.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtOUT0.MaxLength = 8
        Me.dtxtOUT0.Name = "dtxtOUT0"
        Me.dtxtOUT0.Size = New System.Drawing.Size(116, 22)
        Me.dtxtOUT0.TabIndex = 51
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(9, 29)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 22)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "Port Value"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpTABELLEN
        '
        Me.grpTABELLEN.BackColor = System.Drawing.Color.RoyalBlue
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE15)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE14)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE13)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE12)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE11)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE10)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE9)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE8)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE7)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE6)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE5)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE4)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE3)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE2)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE1)
        Me.grpTABELLEN.Controls.Add(Me.rbTABLE0)
        Me.grpTABELLEN.ForeColor = System.Drawing.Color.White
        Me.grpTABELLEN.Location = New System.Drawing.Point(2, 2)
        Me.grpTABELLEN.Margin = New System.Windows.Forms.Padding(4)
        Me.grpTABELLEN.Name = "grpTABELLEN"
        Me.grpTABELLEN.Padding = New System.Windows.Forms.Padding(4)
        Me.grpTABELLEN.Size = New System.Drawing.Size(958, 116)
        Me.grpTABELLEN.TabIndex = 5
        Me.grpTABELLEN.TabStop = False
        Me.grpTABELLEN.Text = "Select table"
        '
        'rbTABLE15
        '
        Me.rbTABLE15.AutoSize = True
        Me.rbTABLE15.Location = New System.Drawing.Point(683, 92)
        Me.rbTABLE15.Name = "rbTABLE15"
        Me.rbTABLE15.Size = New System.Drawing.Size(76, 20)
        Me.rbTABLE15.TabIndex = 15
        Me.rbTABLE15.Text = "Table16"
        Me.rbTABLE15.UseVisualStyleBackColor = True
        '
        'rbTABLE14
        '
        Me.rbTABLE14.AutoSize = True
        Me.rbTABLE14.Location = New System.Drawing.Point(467, 89)
        Me.rbTABLE14.Name = "rbTABLE14"
        Me.rbTABLE14.Size = New System.Drawing.Size(76, 20)
        Me.rbTABLE14.TabIndex = 14
        Me.rbTABLE14.Text = "Table15"
        Me.rbTABLE14.UseVisualStyleBackColor = True
        '
        'rbTABLE13
        '
        Me.rbTABLE13.AutoSize = True
        Me.rbTABLE13.Location = New System.Drawing.Point(249, 92)
        Me.rbTABLE13.Name = "rbTABLE13"
        Me.rbTABLE13.Size = New System.Drawing.Size(76, 20)
        Me.rbTABLE13.TabIndex = 13
        Me.rbTABLE13.Text = "Table14"
        Me.rbTABLE13.UseVisualStyleBackColor = True
        '
        'rbTABLE12
        '
        Me.rbTABLE12.AutoSize = True
        Me.rbTABLE12.Location = New System.Drawing.Point(8, 89)
        Me.rbTABLE12.Name = "rbTABLE12"
        Me.rbTABLE12.Size = New System.Drawing.Size(76, 20)
        Me.rbTABLE12.TabIndex = 12
        Me.rbTABLE12.Text = "Table13"
        Me.rbTABLE12.UseVisualStyleBackColor = True
        '
        'rbTABLE11
        '
        Me.rbTABLE11.AutoSize = True
        Me.rbTABLE11.Location = New System.Drawing.Point(683, 68)
        Me.rbTABLE11.Name = "rbTABLE11"
        Me.rbTABLE11.Size = New System.Drawing.Size(76, 20)
        Me.rbTABLE11.TabIndex = 11
        Me.rbTABLE11.Text = "Table12"
        Me.rbTABLE11.UseVisualStyleBackColor = True
        '
        'rbTABLE10
        '
        Me.rbTABLE10.AutoSize = True
        Me.rbTABLE10.Location = New System.Drawing.Point(467, 65)
        Me.rbTABLE10.Name = "rbTABLE10"
        Me.rbTABLE10.Size = New System.Drawing.Size(76, 20)
        Me.rbTABLE10.TabIndex = 10
        Me.rbTABLE10.Text = "Table11"
        Me.rbTABLE10.UseVisualStyleBackColor = True
        '
        'rbTABLE9
        '
        Me.rbTABLE9.AutoSize = True
        Me.rbTABLE9.Location = New System.Drawing.Point(249, 68)
        Me.rbTABLE9.Name = "rbTABLE9"
        Me.rbTABLE9.Size = New System.Drawing.Size(76, 20)
        Me.rbTABLE9.TabIndex = 9
        Me.rbTABLE9.Text = "Table10"
        Me.rbTABLE9.UseVisualStyleBackColor = True
        '
        'rbTABLE8
        '
        Me.rbTABLE8.AutoSize = True
        Me.rbTABLE8.Location = New System.Drawing.Point(8, 65)
        Me.rbTABLE8.Name = "rbTABLE8"
        Me.rbTABLE8.Size = New System.Drawing.Size(69, 20)
        Me.rbTABLE8.TabIndex = 8
        Me.rbTABLE8.Text = "Table9"
        Me.rbTABLE8.UseVisualStyleBackColor = True
        '
        'rbTABLE7
        '
        Me.rbTABLE7.AutoSize = True
        Me.rbTABLE7.Location = New System.Drawing.Point(683, 42)
        Me.rbTABLE7.Name = "rbTABLE7"
        Me.rbTABLE7.Size = New System.Drawing.Size(69, 20)
        Me.rbTABLE7.TabIndex = 7
        Me.rbTABLE7.Text = "Table8"
        Me.rbTABLE7.UseVisualStyleBackColor = True
        '
        'rbTABLE6
        '
        Me.rbTABLE6.AutoSize = True
        Me.rbTABLE6.Location = New System.Drawing.Point(467, 39)
        Me.rbTABLE6.Name = "rbTABLE6"
        Me.rbTABLE6.Size = New System.Drawing.Size(69, 20)
        Me.rbTABLE6.TabIndex = 6
        Me.rbTABLE6.Text = "Table7"
        Me.rbTABLE6.UseVisualStyleBackColor = True
        '
        'rbTABLE5
        '
        Me.rbTABLE5.AutoSize = True
        Me.rbTABLE5.Location = New System.Drawing.Point(249, 42)
        Me.rbTABLE5.Name = "rbTABLE5"
        Me.rbTABLE5.Size = New System.Drawing.Size(69, 20)
        Me.rbTABLE5.TabIndex = 5
        Me.rbTABLE5.Text = "Table6"
        Me.rbTABLE5.UseVisualStyleBackColor = True
        '
        'rbTABLE4
        '
        Me.rbTABLE4.AutoSize = True
        Me.rbTABLE4.Location = New System.Drawing.Point(8, 39)
        Me.rbTABLE4.Name = "rbTABLE4"
        Me.rbTABLE4.Size = New System.Drawing.Size(69, 20)
        Me.rbTABLE4.TabIndex = 4
        Me.rbTABLE4.Text = "Table5"
        Me.rbTABLE4.UseVisualStyleBackColor = True
        '
        'rbTABLE3
        '
        Me.rbTABLE3.AutoSize = True
        Me.rbTABLE3.Location = New System.Drawing.Point(683, 16)
        Me.rbTABLE3.Name = "rbTABLE3"
        Me.rbTABLE3.Size = New System.Drawing.Size(69, 20)
        Me.rbTABLE3.TabIndex = 3
        Me.rbTABLE3.Text = "Table4"
        Me.rbTABLE3.UseVisualStyleBackColor = True
        '
        'rbTABLE2
        '
        Me.rbTABLE2.AutoSize = True
        Me.rbTABLE2.Location = New System.Drawing.Point(467, 16)
        Me.rbTABLE2.Name = "rbTABLE2"
        Me.rbTABLE2.Size = New System.Drawing.Size(69, 20)
        Me.rbTABLE2.TabIndex = 2
        Me.rbTABLE2.Text = "Table3"
        Me.rbTABLE2.UseVisualStyleBackColor = True
        '
        'rbTABLE1
        '
        Me.rbTABLE1.AutoSize = True
        Me.rbTABLE1.Location = New System.Drawing.Point(249, 16)
        Me.rbTABLE1.Name = "rbTABLE1"
        Me.rbTABLE1.Size = New System.Drawing.Size(69, 20)
        Me.rbTABLE1.TabIndex = 1
        Me.rbTABLE1.Text = "Table2"
        Me.rbTABLE1.UseVisualStyleBackColor = True
        '
        'rbTABLE0
        '
        Me.rbTABLE0.AutoSize = True
        Me.rbTABLE0.Location = New System.Drawing.Point(8, 16)
        Me.rbTABLE0.Name = "rbTABLE0"
        Me.rbTABLE0.Size = New System.Drawing.Size(69, 20)
        Me.rbTABLE0.TabIndex = 0
        Me.rbTABLE0.Text = "Table1"
        Me.rbTABLE0.UseVisualStyleBackColor = True
        '
        'dlgLOAD
        '
        Me.dlgLOAD.FileName = "OpenFileDialog1"
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
        Me.cmdCANCEL.BackgroundImage = My.Resources.Button_Rot
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
        Me.cmdCANCEL.Location = New System.Drawing.Point(607, 460)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(162, 30)
        Me.cmdCANCEL.TabIndex = 80
        Me.cmdCANCEL.Text = "Cancel"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'cmdCOPY
        '
        Me.cmdCOPY.BackColor = System.Drawing.Color.Gray
        Me.cmdCOPY.BackgroundImage = My.Resources.Button_Blau1
        Me.cmdCOPY.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCOPY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCOPY.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdCOPY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCOPY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCOPY.ForeColor = System.Drawing.Color.White
        Me.cmdCOPY.Location = New System.Drawing.Point(10, 409)
        Me.cmdCOPY.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCOPY.Name = "cmdCOPY"
        Me.cmdCOPY.Size = New System.Drawing.Size(151, 30)
        Me.cmdCOPY.TabIndex = 81
        Me.cmdCOPY.Text = "Copy datatable"
        Me.cmdCOPY.UseVisualStyleBackColor = False
        '
        'cmdPASTE
        '
        Me.cmdPASTE.BackColor = System.Drawing.Color.Gray
        Me.cmdPASTE.BackgroundImage = My.Resources.Button_Blau1
        Me.cmdPASTE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPASTE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPASTE.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdPASTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPASTE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPASTE.ForeColor = System.Drawing.Color.White
        Me.cmdPASTE.Location = New System.Drawing.Point(169, 409)
        Me.cmdPASTE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPASTE.Name = "cmdPASTE"
        Me.cmdPASTE.Size = New System.Drawing.Size(151, 30)
        Me.cmdPASTE.TabIndex = 82
        Me.cmdPASTE.Text = "Paste datatable"
        Me.cmdPASTE.UseVisualStyleBackColor = False
        '
        'FrmDATAtranslation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(969, 494)
        Me.Controls.Add(Me.cmdPASTE)
        Me.Controls.Add(Me.cmdCOPY)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.cmdSAVEtable)
        Me.Controls.Add(Me.cmdCLEARsettings)
        Me.Controls.Add(Me.cmdSAVE)
        Me.Controls.Add(Me.pnlBASEsettings)
        Me.Controls.Add(Me.cmdLOADtable)
        Me.Controls.Add(Me.grpTABELLEN)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDATAtranslation"
        Me.Text = "Data translation tables"
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlBASEsettings.ResumeLayout(False)
        Me.pnlBASEsettings.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpTABELLEN.ResumeLayout(False)
        Me.grpTABELLEN.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents pnlBASEsettings As GroupBox
    Friend WithEvents rbTEXT As RadioButton
    Friend WithEvents rbINTERPOLATE As RadioButton
    Friend WithEvents rbNOTused As RadioButton
    Friend WithEvents txtNAME As TextBox
    Friend WithEvents cmdCLEARsettings As Button
    Friend WithEvents txtKOMMASTELLEN As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtEINHEIT As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtUPPEROUT As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtLOWEROUT As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents dtxtVALUE4 As TextBox
    Friend WithEvents dtxtOUT4 As TextBox
    Friend WithEvents dtxtVALUE3 As TextBox
    Friend WithEvents dtxtOUT3 As TextBox
    Friend WithEvents dtxtVALUE2 As TextBox
    Friend WithEvents dtxtOUT2 As TextBox
    Friend WithEvents dtxtVALUE1 As TextBox
    Friend WithEvents dtxtOUT1 As TextBox
    Friend WithEvents dtxtVALUE0 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents dtxtOUT0 As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cmdSAVE As Button
    Friend WithEvents cmdSAVEtable As Button
    Friend WithEvents cmdLOADtable As Button
    Friend WithEvents grpTABELLEN As GroupBox
    Friend WithEvents dlgSAVE As SaveFileDialog
    Friend WithEvents dlgLOAD As OpenFileDialog
    Friend WithEvents cmbADDchannels As ComboBox
    Friend WithEvents cmdADDchannel As Button
    Friend WithEvents lstCHANNELS As ListBox
    Friend WithEvents lbHOLD As Label
    Friend WithEvents rbTABLE3 As RadioButton
    Friend WithEvents rbTABLE2 As RadioButton
    Friend WithEvents rbTABLE1 As RadioButton
    Friend WithEvents rbTABLE0 As RadioButton
    Friend WithEvents cmdCANCEL As Button
    Friend WithEvents rbTABLE7 As RadioButton
    Friend WithEvents rbTABLE6 As RadioButton
    Friend WithEvents rbTABLE5 As RadioButton
    Friend WithEvents rbTABLE4 As RadioButton
    Friend WithEvents lbIGNORED As Label
    Friend WithEvents cmdSHOW As Button
    Friend WithEvents rbTABLE15 As RadioButton
    Friend WithEvents rbTABLE14 As RadioButton
    Friend WithEvents rbTABLE13 As RadioButton
    Friend WithEvents rbTABLE12 As RadioButton
    Friend WithEvents rbTABLE11 As RadioButton
    Friend WithEvents rbTABLE10 As RadioButton
    Friend WithEvents rbTABLE9 As RadioButton
    Friend WithEvents rbTABLE8 As RadioButton
    Friend WithEvents cmdCOPY As Button
    Friend WithEvents cmdPASTE As Button
End Class
