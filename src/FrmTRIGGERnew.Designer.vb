Partial Class FrmTRIGGERnew
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTRIGGERnew))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdRELOAD = New System.Windows.Forms.Button()
        Me.lstTRIGGER = New System.Windows.Forms.ListBox()
        Me.cmdSAVEall = New System.Windows.Forms.Button()
        Me.pnlINPORT = New System.Windows.Forms.GroupBox()
        Me.chkINPORToff = New System.Windows.Forms.CheckBox()
        Me.chkINPORTon = New System.Windows.Forms.CheckBox()
        Me.rbMODEwaitANDrepeat = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbMODErepeat = New System.Windows.Forms.RadioButton()
        Me.rbMODErelease = New System.Windows.Forms.RadioButton()
        Me.cmbINPORTS = New System.Windows.Forms.ComboBox()
        Me.rbMODEnormal = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtINPORTtime = New System.Windows.Forms.TextBox()
        Me.cmdCLEARinport = New System.Windows.Forms.Button()
        Me.lbHOLD = New System.Windows.Forms.Label()
        Me.lbTITEL = New System.Windows.Forms.Label()
        Me.pnlINFRARED = New System.Windows.Forms.GroupBox()
        Me.chkIRrepitition = New System.Windows.Forms.CheckBox()
        Me.txtIRCODE = New System.Windows.Forms.TextBox()
        Me.cmdIRlearn = New System.Windows.Forms.Button()
        Me.cmdIRclear = New System.Windows.Forms.Button()
        Me.pnlRTC = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkTIMERenabled = New System.Windows.Forms.CheckBox()
        Me.chkSO = New System.Windows.Forms.CheckBox()
        Me.txtTIME = New System.Windows.Forms.TextBox()
        Me.chkSA = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkFR = New System.Windows.Forms.CheckBox()
        Me.chkDO = New System.Windows.Forms.CheckBox()
        Me.txtDATE = New System.Windows.Forms.TextBox()
        Me.chkMI = New System.Windows.Forms.CheckBox()
        Me.cmdRTCclear = New System.Windows.Forms.Button()
        Me.chkDI = New System.Windows.Forms.CheckBox()
        Me.chkMO = New System.Windows.Forms.CheckBox()
        Me.pnlMIDI = New System.Windows.Forms.GroupBox()
        Me.cmbMIDIvalueA = New System.Windows.Forms.ComboBox()
        Me.lbMIDIvalueA = New System.Windows.Forms.Label()
        Me.cmbMIDIchannel = New System.Windows.Forms.ComboBox()
        Me.cmdMIDIlastRECEIVED = New System.Windows.Forms.Button()
        Me.cmbMIDIaktion = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmdMIDIclear = New System.Windows.Forms.Button()
        Me.pnlRS232 = New System.Windows.Forms.GroupBox()
        Me.chkSOCKET7 = New System.Windows.Forms.CheckBox()
        Me.chkSOCKET6 = New System.Windows.Forms.CheckBox()
        Me.chkSOCKET5 = New System.Windows.Forms.CheckBox()
        Me.chkSOCKET4 = New System.Windows.Forms.CheckBox()
        Me.chkSOCKET3 = New System.Windows.Forms.CheckBox()
        Me.chkLONGER_RX = New System.Windows.Forms.CheckBox()
        Me.cmdHEXMODEonoff = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkWILDCARD = New System.Windows.Forms.CheckBox()
        Me.chkSOCKET2 = New System.Windows.Forms.CheckBox()
        Me.chkSERIALPORT2 = New System.Windows.Forms.CheckBox()
        Me.chkSERIALPORT1 = New System.Windows.Forms.CheckBox()
        Me.dtxtRS232 = New System.Windows.Forms.TextBox()
        Me.cmdRS232INPUTbySTRING = New System.Windows.Forms.Button()
        Me.dlbRS232byte = New System.Windows.Forms.Label()
        Me.cmdRS232lastRECEIVED = New System.Windows.Forms.Button()
        Me.cmdRS232CLEAR = New System.Windows.Forms.Button()
        Me.pnlDALI = New System.Windows.Forms.GroupBox()
        Me.cmdRXVIEW = New System.Windows.Forms.Button()
        Me.rbDATENHÖHER = New System.Windows.Forms.RadioButton()
        Me.rbDATAGLEICH = New System.Windows.Forms.RadioButton()
        Me.txtDALIbyte = New System.Windows.Forms.TextBox()
        Me.txtDALIadr = New System.Windows.Forms.TextBox()
        Me.cmdDALIlastRX = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmdDALIclear = New System.Windows.Forms.Button()
        Me.pnlTRIGGERNAME = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmdSAVE = New System.Windows.Forms.Button()
        Me.txtTRGname = New System.Windows.Forms.TextBox()
        Me.pnlMAIN = New System.Windows.Forms.Panel()
        Me.cmdPASTE = New System.Windows.Forms.Button()
        Me.cmdCOPY = New System.Windows.Forms.Button()
        Me.grpOVERIEW = New System.Windows.Forms.GroupBox()
        Me.lstOVERVIEW = New System.Windows.Forms.ListBox()
        Me.pnlCALLS = New System.Windows.Forms.GroupBox()
        Me.txtCALL4 = New System.Windows.Forms.TextBox()
        Me.txtCALL3 = New System.Windows.Forms.TextBox()
        Me.txtCALL2 = New System.Windows.Forms.TextBox()
        Me.txtCALL1 = New System.Windows.Forms.TextBox()
        Me.cmdTEST = New System.Windows.Forms.Button()
        Me.cmdCLEARszenes = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdCLEARall = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.pnlINPORT.SuspendLayout()
        Me.pnlINFRARED.SuspendLayout()
        Me.pnlRTC.SuspendLayout()
        Me.pnlMIDI.SuspendLayout()
        Me.pnlRS232.SuspendLayout()
        Me.pnlDALI.SuspendLayout()
        Me.pnlTRIGGERNAME.SuspendLayout()
        Me.pnlMAIN.SuspendLayout()
        Me.grpOVERIEW.SuspendLayout()
        Me.pnlCALLS.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.DarkSlateGray
        Me.GroupBox1.Controls.Add(Me.cmdRELOAD)
        Me.GroupBox1.Controls.Add(Me.lstTRIGGER)
        Me.GroupBox1.Controls.Add(Me.cmdSAVEall)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(297, 914)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select trigger"
        '
        'cmdRELOAD
        '
        Me.cmdRELOAD.BackColor = System.Drawing.Color.Gray
        Me.cmdRELOAD.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdRELOAD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRELOAD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRELOAD.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdRELOAD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRELOAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRELOAD.ForeColor = System.Drawing.Color.White
        Me.cmdRELOAD.Location = New System.Drawing.Point(176, 20)
        Me.cmdRELOAD.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRELOAD.Name = "cmdRELOAD"
        Me.cmdRELOAD.Size = New System.Drawing.Size(113, 27)
        Me.cmdRELOAD.TabIndex = 42
        Me.cmdRELOAD.Text = "Reload data"
        Me.cmdRELOAD.UseVisualStyleBackColor = False
        '
        'lstTRIGGER
        '
        Me.lstTRIGGER.AllowDrop = True
        Me.lstTRIGGER.BackColor = System.Drawing.Color.DarkSlateGray
        Me.lstTRIGGER.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstTRIGGER.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstTRIGGER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTRIGGER.ForeColor = System.Drawing.Color.White
        Me.lstTRIGGER.FormattingEnabled = True
        Me.lstTRIGGER.Location = New System.Drawing.Point(8, 55)
        Me.lstTRIGGER.Margin = New System.Windows.Forms.Padding(4)
        Me.lstTRIGGER.Name = "lstTRIGGER"
        Me.lstTRIGGER.Size = New System.Drawing.Size(281, 806)
        Me.lstTRIGGER.TabIndex = 41
        '
        'cmdSAVEall
        '
        Me.cmdSAVEall.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVEall.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSAVEall.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVEall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSAVEall.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdSAVEall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVEall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVEall.ForeColor = System.Drawing.Color.White
        Me.cmdSAVEall.Location = New System.Drawing.Point(8, 20)
        Me.cmdSAVEall.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSAVEall.Name = "cmdSAVEall"
        Me.cmdSAVEall.Size = New System.Drawing.Size(113, 27)
        Me.cmdSAVEall.TabIndex = 40
        Me.cmdSAVEall.Text = "Save all changes"
        Me.cmdSAVEall.UseVisualStyleBackColor = False
        '
        'pnlINPORT
        '
        Me.pnlINPORT.BackColor = System.Drawing.Color.DarkSlateGray
        Me.pnlINPORT.Controls.Add(Me.chkINPORToff)
        Me.pnlINPORT.Controls.Add(Me.chkINPORTon)
        Me.pnlINPORT.Controls.Add(Me.rbMODEwaitANDrepeat)
        Me.pnlINPORT.Controls.Add(Me.Label3)
        Me.pnlINPORT.Controls.Add(Me.rbMODErepeat)
        Me.pnlINPORT.Controls.Add(Me.rbMODErelease)
        Me.pnlINPORT.Controls.Add(Me.cmbINPORTS)
        Me.pnlINPORT.Controls.Add(Me.rbMODEnormal)
        Me.pnlINPORT.Controls.Add(Me.Label2)
        Me.pnlINPORT.Controls.Add(Me.txtINPORTtime)
        Me.pnlINPORT.Controls.Add(Me.cmdCLEARinport)
        Me.pnlINPORT.Controls.Add(Me.lbHOLD)
        Me.pnlINPORT.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlINPORT.Location = New System.Drawing.Point(309, 138)
        Me.pnlINPORT.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlINPORT.Name = "pnlINPORT"
        Me.pnlINPORT.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlINPORT.Size = New System.Drawing.Size(452, 156)
        Me.pnlINPORT.TabIndex = 1
        Me.pnlINPORT.TabStop = False
        Me.pnlINPORT.Text = "Inport trigger"
        '
        'chkINPORToff
        '
        Me.chkINPORToff.AutoSize = True
        Me.chkINPORToff.ForeColor = System.Drawing.Color.White
        Me.chkINPORToff.Location = New System.Drawing.Point(17, 90)
        Me.chkINPORToff.Margin = New System.Windows.Forms.Padding(4)
        Me.chkINPORToff.Name = "chkINPORToff"
        Me.chkINPORToff.Size = New System.Drawing.Size(53, 20)
        Me.chkINPORToff.TabIndex = 67
        Me.chkINPORToff.Text = "OFF"
        Me.chkINPORToff.UseVisualStyleBackColor = True
        '
        'chkINPORTon
        '
        Me.chkINPORTon.AutoSize = True
        Me.chkINPORTon.ForeColor = System.Drawing.Color.White
        Me.chkINPORTon.Location = New System.Drawing.Point(17, 67)
        Me.chkINPORTon.Margin = New System.Windows.Forms.Padding(4)
        Me.chkINPORTon.Name = "chkINPORTon"
        Me.chkINPORTon.Size = New System.Drawing.Size(47, 20)
        Me.chkINPORTon.TabIndex = 66
        Me.chkINPORTon.Text = "ON"
        Me.chkINPORTon.UseVisualStyleBackColor = True
        '
        'rbMODEwaitANDrepeat
        '
        Me.rbMODEwaitANDrepeat.AutoSize = True
        Me.rbMODEwaitANDrepeat.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.rbMODEwaitANDrepeat.Location = New System.Drawing.Point(249, 90)
        Me.rbMODEwaitANDrepeat.Margin = New System.Windows.Forms.Padding(4)
        Me.rbMODEwaitANDrepeat.Name = "rbMODEwaitANDrepeat"
        Me.rbMODEwaitANDrepeat.Size = New System.Drawing.Size(121, 20)
        Me.rbMODEwaitANDrepeat.TabIndex = 3
        Me.rbMODEwaitANDrepeat.TabStop = True
        Me.rbMODEwaitANDrepeat.Text = "Wait and repeat"
        Me.rbMODEwaitANDrepeat.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(140, 48)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 15)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Trigger mode"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbMODErepeat
        '
        Me.rbMODErepeat.AutoSize = True
        Me.rbMODErepeat.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.rbMODErepeat.Location = New System.Drawing.Point(249, 67)
        Me.rbMODErepeat.Margin = New System.Windows.Forms.Padding(4)
        Me.rbMODErepeat.Name = "rbMODErepeat"
        Me.rbMODErepeat.Size = New System.Drawing.Size(167, 20)
        Me.rbMODErepeat.TabIndex = 2
        Me.rbMODErepeat.TabStop = True
        Me.rbMODErepeat.Text = "Immediately and repeat"
        Me.rbMODErepeat.UseVisualStyleBackColor = True
        '
        'rbMODErelease
        '
        Me.rbMODErelease.AutoSize = True
        Me.rbMODErelease.BackColor = System.Drawing.Color.DarkSlateGray
        Me.rbMODErelease.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.rbMODErelease.Location = New System.Drawing.Point(143, 90)
        Me.rbMODErelease.Margin = New System.Windows.Forms.Padding(4)
        Me.rbMODErelease.Name = "rbMODErelease"
        Me.rbMODErelease.Size = New System.Drawing.Size(87, 20)
        Me.rbMODErelease.TabIndex = 1
        Me.rbMODErelease.TabStop = True
        Me.rbMODErelease.Text = "At release"
        Me.rbMODErelease.UseVisualStyleBackColor = False
        '
        'cmbINPORTS
        '
        Me.cmbINPORTS.BackColor = System.Drawing.Color.DarkGray
        Me.cmbINPORTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbINPORTS.FormattingEnabled = True
        Me.cmbINPORTS.Location = New System.Drawing.Point(8, 23)
        Me.cmbINPORTS.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbINPORTS.Name = "cmbINPORTS"
        Me.cmbINPORTS.Size = New System.Drawing.Size(435, 21)
        Me.cmbINPORTS.TabIndex = 50
        '
        'rbMODEnormal
        '
        Me.rbMODEnormal.AutoSize = True
        Me.rbMODEnormal.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.rbMODEnormal.Location = New System.Drawing.Point(143, 67)
        Me.rbMODEnormal.Margin = New System.Windows.Forms.Padding(4)
        Me.rbMODEnormal.Name = "rbMODEnormal"
        Me.rbMODEnormal.Size = New System.Drawing.Size(70, 20)
        Me.rbMODEnormal.TabIndex = 0
        Me.rbMODEnormal.TabStop = True
        Me.rbMODEnormal.Text = "Normal"
        Me.rbMODEnormal.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(5, 48)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 15)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Trigger at state"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtINPORTtime
        '
        Me.txtINPORTtime.BackColor = System.Drawing.Color.DarkGray
        Me.txtINPORTtime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtINPORTtime.Location = New System.Drawing.Point(113, 124)
        Me.txtINPORTtime.Margin = New System.Windows.Forms.Padding(4)
        Me.txtINPORTtime.MaxLength = 4
        Me.txtINPORTtime.Name = "txtINPORTtime"
        Me.txtINPORTtime.Size = New System.Drawing.Size(64, 20)
        Me.txtINPORTtime.TabIndex = 51
        Me.txtINPORTtime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdCLEARinport
        '
        Me.cmdCLEARinport.BackColor = System.Drawing.Color.Gray
        Me.cmdCLEARinport.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.cmdCLEARinport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLEARinport.FlatAppearance.BorderColor = System.Drawing.Color.Orange
        Me.cmdCLEARinport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLEARinport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLEARinport.ForeColor = System.Drawing.Color.Black
        Me.cmdCLEARinport.Location = New System.Drawing.Point(320, 118)
        Me.cmdCLEARinport.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLEARinport.Name = "cmdCLEARinport"
        Me.cmdCLEARinport.Size = New System.Drawing.Size(124, 30)
        Me.cmdCLEARinport.TabIndex = 54
        Me.cmdCLEARinport.Text = "Remove port"
        Me.cmdCLEARinport.UseVisualStyleBackColor = False
        '
        'lbHOLD
        '
        Me.lbHOLD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHOLD.ForeColor = System.Drawing.Color.White
        Me.lbHOLD.Location = New System.Drawing.Point(14, 121)
        Me.lbHOLD.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbHOLD.Name = "lbHOLD"
        Me.lbHOLD.Size = New System.Drawing.Size(107, 22)
        Me.lbHOLD.TabIndex = 55
        Me.lbHOLD.Text = "Hold time sec."
        Me.lbHOLD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTITEL
        '
        Me.lbTITEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTITEL.ForeColor = System.Drawing.Color.White
        Me.lbTITEL.Location = New System.Drawing.Point(309, 4)
        Me.lbTITEL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbTITEL.Name = "lbTITEL"
        Me.lbTITEL.Size = New System.Drawing.Size(452, 30)
        Me.lbTITEL.TabIndex = 16
        Me.lbTITEL.Text = "Edit DMXface trigger, no trigger selected"
        Me.lbTITEL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlINFRARED
        '
        Me.pnlINFRARED.BackColor = System.Drawing.Color.DarkSlateGray
        Me.pnlINFRARED.Controls.Add(Me.chkIRrepitition)
        Me.pnlINFRARED.Controls.Add(Me.txtIRCODE)
        Me.pnlINFRARED.Controls.Add(Me.cmdIRlearn)
        Me.pnlINFRARED.Controls.Add(Me.cmdIRclear)
        Me.pnlINFRARED.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlINFRARED.Location = New System.Drawing.Point(309, 38)
        Me.pnlINFRARED.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlINFRARED.Name = "pnlINFRARED"
        Me.pnlINFRARED.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlINFRARED.Size = New System.Drawing.Size(452, 92)
        Me.pnlINFRARED.TabIndex = 17
        Me.pnlINFRARED.TabStop = False
        Me.pnlINFRARED.Text = "Infrared receive"
        '
        'chkIRrepitition
        '
        Me.chkIRrepitition.AutoSize = True
        Me.chkIRrepitition.ForeColor = System.Drawing.Color.White
        Me.chkIRrepitition.Location = New System.Drawing.Point(12, 61)
        Me.chkIRrepitition.Margin = New System.Windows.Forms.Padding(4)
        Me.chkIRrepitition.Name = "chkIRrepitition"
        Me.chkIRrepitition.Size = New System.Drawing.Size(165, 20)
        Me.chkIRrepitition.TabIndex = 67
        Me.chkIRrepitition.Text = "Prevent rapid repetition"
        Me.chkIRrepitition.UseVisualStyleBackColor = True
        '
        'txtIRCODE
        '
        Me.txtIRCODE.BackColor = System.Drawing.Color.DarkGray
        Me.txtIRCODE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIRCODE.Location = New System.Drawing.Point(8, 23)
        Me.txtIRCODE.Margin = New System.Windows.Forms.Padding(4)
        Me.txtIRCODE.Name = "txtIRCODE"
        Me.txtIRCODE.Size = New System.Drawing.Size(260, 20)
        Me.txtIRCODE.TabIndex = 63
        '
        'cmdIRlearn
        '
        Me.cmdIRlearn.BackColor = System.Drawing.Color.Gray
        Me.cmdIRlearn.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdIRlearn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdIRlearn.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdIRlearn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIRlearn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIRlearn.ForeColor = System.Drawing.Color.White
        Me.cmdIRlearn.Location = New System.Drawing.Point(320, 13)
        Me.cmdIRlearn.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdIRlearn.Name = "cmdIRlearn"
        Me.cmdIRlearn.Size = New System.Drawing.Size(124, 30)
        Me.cmdIRlearn.TabIndex = 62
        Me.cmdIRlearn.Text = "Learn"
        Me.cmdIRlearn.UseVisualStyleBackColor = False
        '
        'cmdIRclear
        '
        Me.cmdIRclear.BackColor = System.Drawing.Color.Gray
        Me.cmdIRclear.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.cmdIRclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdIRclear.FlatAppearance.BorderColor = System.Drawing.Color.Orange
        Me.cmdIRclear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIRclear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIRclear.ForeColor = System.Drawing.Color.Black
        Me.cmdIRclear.Location = New System.Drawing.Point(320, 51)
        Me.cmdIRclear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdIRclear.Name = "cmdIRclear"
        Me.cmdIRclear.Size = New System.Drawing.Size(124, 30)
        Me.cmdIRclear.TabIndex = 54
        Me.cmdIRclear.Text = "Remove IR"
        Me.cmdIRclear.UseVisualStyleBackColor = False
        '
        'pnlRTC
        '
        Me.pnlRTC.BackColor = System.Drawing.Color.DarkSlateGray
        Me.pnlRTC.Controls.Add(Me.Label4)
        Me.pnlRTC.Controls.Add(Me.chkTIMERenabled)
        Me.pnlRTC.Controls.Add(Me.chkSO)
        Me.pnlRTC.Controls.Add(Me.txtTIME)
        Me.pnlRTC.Controls.Add(Me.chkSA)
        Me.pnlRTC.Controls.Add(Me.Label5)
        Me.pnlRTC.Controls.Add(Me.chkFR)
        Me.pnlRTC.Controls.Add(Me.chkDO)
        Me.pnlRTC.Controls.Add(Me.txtDATE)
        Me.pnlRTC.Controls.Add(Me.chkMI)
        Me.pnlRTC.Controls.Add(Me.cmdRTCclear)
        Me.pnlRTC.Controls.Add(Me.chkDI)
        Me.pnlRTC.Controls.Add(Me.chkMO)
        Me.pnlRTC.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlRTC.Location = New System.Drawing.Point(309, 302)
        Me.pnlRTC.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlRTC.Name = "pnlRTC"
        Me.pnlRTC.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlRTC.Size = New System.Drawing.Size(452, 120)
        Me.pnlRTC.TabIndex = 64
        Me.pnlRTC.TabStop = False
        Me.pnlRTC.Text = "Real time clock event"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(13, 74)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 15)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "Date (dd.mm.yy)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkTIMERenabled
        '
        Me.chkTIMERenabled.AutoSize = True
        Me.chkTIMERenabled.ForeColor = System.Drawing.Color.White
        Me.chkTIMERenabled.Location = New System.Drawing.Point(13, 20)
        Me.chkTIMERenabled.Margin = New System.Windows.Forms.Padding(4)
        Me.chkTIMERenabled.Name = "chkTIMERenabled"
        Me.chkTIMERenabled.Size = New System.Drawing.Size(138, 20)
        Me.chkTIMERenabled.TabIndex = 72
        Me.chkTIMERenabled.Text = "Enable timer event"
        Me.chkTIMERenabled.UseVisualStyleBackColor = True
        '
        'chkSO
        '
        Me.chkSO.AutoSize = True
        Me.chkSO.ForeColor = System.Drawing.Color.White
        Me.chkSO.Location = New System.Drawing.Point(384, 48)
        Me.chkSO.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSO.Name = "chkSO"
        Me.chkSO.Size = New System.Drawing.Size(50, 20)
        Me.chkSO.TabIndex = 71
        Me.chkSO.Text = "Sun"
        Me.chkSO.UseVisualStyleBackColor = True
        '
        'txtTIME
        '
        Me.txtTIME.BackColor = System.Drawing.Color.DarkGray
        Me.txtTIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTIME.Location = New System.Drawing.Point(150, 93)
        Me.txtTIME.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTIME.Name = "txtTIME"
        Me.txtTIME.Size = New System.Drawing.Size(132, 20)
        Me.txtTIME.TabIndex = 66
        '
        'chkSA
        '
        Me.chkSA.AutoSize = True
        Me.chkSA.ForeColor = System.Drawing.Color.White
        Me.chkSA.Location = New System.Drawing.Point(320, 48)
        Me.chkSA.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSA.Name = "chkSA"
        Me.chkSA.Size = New System.Drawing.Size(47, 20)
        Me.chkSA.TabIndex = 70
        Me.chkSA.Text = "Sat"
        Me.chkSA.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(152, 74)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 15)
        Me.Label5.TabIndex = 65
        Me.Label5.Text = "Time (hh.mm.ss)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkFR
        '
        Me.chkFR.AutoSize = True
        Me.chkFR.ForeColor = System.Drawing.Color.White
        Me.chkFR.Location = New System.Drawing.Point(265, 48)
        Me.chkFR.Margin = New System.Windows.Forms.Padding(4)
        Me.chkFR.Name = "chkFR"
        Me.chkFR.Size = New System.Drawing.Size(42, 20)
        Me.chkFR.TabIndex = 69
        Me.chkFR.Text = "Fri"
        Me.chkFR.UseVisualStyleBackColor = True
        '
        'chkDO
        '
        Me.chkDO.AutoSize = True
        Me.chkDO.ForeColor = System.Drawing.Color.White
        Me.chkDO.Location = New System.Drawing.Point(197, 48)
        Me.chkDO.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDO.Name = "chkDO"
        Me.chkDO.Size = New System.Drawing.Size(50, 20)
        Me.chkDO.TabIndex = 68
        Me.chkDO.Text = "Thu"
        Me.chkDO.UseVisualStyleBackColor = True
        '
        'txtDATE
        '
        Me.txtDATE.BackColor = System.Drawing.Color.DarkGray
        Me.txtDATE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDATE.Location = New System.Drawing.Point(12, 93)
        Me.txtDATE.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDATE.Name = "txtDATE"
        Me.txtDATE.Size = New System.Drawing.Size(132, 20)
        Me.txtDATE.TabIndex = 61
        '
        'chkMI
        '
        Me.chkMI.AutoSize = True
        Me.chkMI.ForeColor = System.Drawing.Color.White
        Me.chkMI.Location = New System.Drawing.Point(131, 48)
        Me.chkMI.Margin = New System.Windows.Forms.Padding(4)
        Me.chkMI.Name = "chkMI"
        Me.chkMI.Size = New System.Drawing.Size(48, 20)
        Me.chkMI.TabIndex = 67
        Me.chkMI.Text = "We"
        Me.chkMI.UseVisualStyleBackColor = True
        '
        'cmdRTCclear
        '
        Me.cmdRTCclear.BackColor = System.Drawing.Color.Gray
        Me.cmdRTCclear.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.cmdRTCclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRTCclear.FlatAppearance.BorderColor = System.Drawing.Color.Orange
        Me.cmdRTCclear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRTCclear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRTCclear.ForeColor = System.Drawing.Color.Black
        Me.cmdRTCclear.Location = New System.Drawing.Point(320, 83)
        Me.cmdRTCclear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRTCclear.Name = "cmdRTCclear"
        Me.cmdRTCclear.Size = New System.Drawing.Size(124, 30)
        Me.cmdRTCclear.TabIndex = 54
        Me.cmdRTCclear.Text = "Remove RTC"
        Me.cmdRTCclear.UseVisualStyleBackColor = False
        '
        'chkDI
        '
        Me.chkDI.AutoSize = True
        Me.chkDI.ForeColor = System.Drawing.Color.White
        Me.chkDI.Location = New System.Drawing.Point(71, 48)
        Me.chkDI.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDI.Name = "chkDI"
        Me.chkDI.Size = New System.Drawing.Size(43, 20)
        Me.chkDI.TabIndex = 66
        Me.chkDI.Text = "Tu"
        Me.chkDI.UseVisualStyleBackColor = True
        '
        'chkMO
        '
        Me.chkMO.AutoSize = True
        Me.chkMO.ForeColor = System.Drawing.Color.White
        Me.chkMO.Location = New System.Drawing.Point(13, 48)
        Me.chkMO.Margin = New System.Windows.Forms.Padding(4)
        Me.chkMO.Name = "chkMO"
        Me.chkMO.Size = New System.Drawing.Size(46, 20)
        Me.chkMO.TabIndex = 65
        Me.chkMO.Text = "Mo"
        Me.chkMO.UseVisualStyleBackColor = True
        '
        'pnlMIDI
        '
        Me.pnlMIDI.BackColor = System.Drawing.Color.DarkSlateGray
        Me.pnlMIDI.Controls.Add(Me.cmbMIDIvalueA)
        Me.pnlMIDI.Controls.Add(Me.lbMIDIvalueA)
        Me.pnlMIDI.Controls.Add(Me.cmbMIDIchannel)
        Me.pnlMIDI.Controls.Add(Me.cmdMIDIlastRECEIVED)
        Me.pnlMIDI.Controls.Add(Me.cmbMIDIaktion)
        Me.pnlMIDI.Controls.Add(Me.Label11)
        Me.pnlMIDI.Controls.Add(Me.Label12)
        Me.pnlMIDI.Controls.Add(Me.cmdMIDIclear)
        Me.pnlMIDI.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlMIDI.Location = New System.Drawing.Point(309, 784)
        Me.pnlMIDI.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMIDI.Name = "pnlMIDI"
        Me.pnlMIDI.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlMIDI.Size = New System.Drawing.Size(452, 134)
        Me.pnlMIDI.TabIndex = 66
        Me.pnlMIDI.TabStop = False
        Me.pnlMIDI.Text = "MIDI receive"
        '
        'cmbMIDIvalueA
        '
        Me.cmbMIDIvalueA.BackColor = System.Drawing.Color.DarkGray
        Me.cmbMIDIvalueA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMIDIvalueA.FormattingEnabled = True
        Me.cmbMIDIvalueA.Location = New System.Drawing.Point(13, 96)
        Me.cmbMIDIvalueA.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbMIDIvalueA.Name = "cmbMIDIvalueA"
        Me.cmbMIDIvalueA.Size = New System.Drawing.Size(297, 21)
        Me.cmbMIDIvalueA.TabIndex = 72
        '
        'lbMIDIvalueA
        '
        Me.lbMIDIvalueA.AutoSize = True
        Me.lbMIDIvalueA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMIDIvalueA.ForeColor = System.Drawing.Color.White
        Me.lbMIDIvalueA.Location = New System.Drawing.Point(9, 76)
        Me.lbMIDIvalueA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbMIDIvalueA.Name = "lbMIDIvalueA"
        Me.lbMIDIvalueA.Size = New System.Drawing.Size(38, 15)
        Me.lbMIDIvalueA.TabIndex = 70
        Me.lbMIDIvalueA.Text = "Value"
        Me.lbMIDIvalueA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMIDIchannel
        '
        Me.cmbMIDIchannel.BackColor = System.Drawing.Color.DarkGray
        Me.cmbMIDIchannel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMIDIchannel.FormattingEnabled = True
        Me.cmbMIDIchannel.Location = New System.Drawing.Point(181, 39)
        Me.cmbMIDIchannel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbMIDIchannel.Name = "cmbMIDIchannel"
        Me.cmbMIDIchannel.Size = New System.Drawing.Size(132, 21)
        Me.cmbMIDIchannel.TabIndex = 69
        '
        'cmdMIDIlastRECEIVED
        '
        Me.cmdMIDIlastRECEIVED.BackColor = System.Drawing.Color.Gray
        Me.cmdMIDIlastRECEIVED.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdMIDIlastRECEIVED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMIDIlastRECEIVED.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdMIDIlastRECEIVED.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMIDIlastRECEIVED.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMIDIlastRECEIVED.ForeColor = System.Drawing.Color.White
        Me.cmdMIDIlastRECEIVED.Location = New System.Drawing.Point(320, 30)
        Me.cmdMIDIlastRECEIVED.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdMIDIlastRECEIVED.Name = "cmdMIDIlastRECEIVED"
        Me.cmdMIDIlastRECEIVED.Size = New System.Drawing.Size(124, 30)
        Me.cmdMIDIlastRECEIVED.TabIndex = 68
        Me.cmdMIDIlastRECEIVED.Text = "Last received"
        Me.cmdMIDIlastRECEIVED.UseVisualStyleBackColor = False
        '
        'cmbMIDIaktion
        '
        Me.cmbMIDIaktion.BackColor = System.Drawing.Color.DarkGray
        Me.cmbMIDIaktion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMIDIaktion.FormattingEnabled = True
        Me.cmbMIDIaktion.Location = New System.Drawing.Point(13, 39)
        Me.cmbMIDIaktion.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbMIDIaktion.Name = "cmbMIDIaktion"
        Me.cmbMIDIaktion.Size = New System.Drawing.Size(159, 21)
        Me.cmbMIDIaktion.TabIndex = 67
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(177, 20)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 15)
        Me.Label11.TabIndex = 65
        Me.Label11.Text = "Channel"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(9, 20)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 15)
        Me.Label12.TabIndex = 64
        Me.Label12.Text = "Midi event"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdMIDIclear
        '
        Me.cmdMIDIclear.BackColor = System.Drawing.Color.Gray
        Me.cmdMIDIclear.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdMIDIclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMIDIclear.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdMIDIclear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMIDIclear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMIDIclear.ForeColor = System.Drawing.Color.White
        Me.cmdMIDIclear.Location = New System.Drawing.Point(320, 87)
        Me.cmdMIDIclear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdMIDIclear.Name = "cmdMIDIclear"
        Me.cmdMIDIclear.Size = New System.Drawing.Size(124, 30)
        Me.cmdMIDIclear.TabIndex = 54
        Me.cmdMIDIclear.Text = "Remove MIDI"
        Me.cmdMIDIclear.UseVisualStyleBackColor = False
        '
        'pnlRS232
        '
        Me.pnlRS232.BackColor = System.Drawing.Color.DarkSlateGray
        Me.pnlRS232.Controls.Add(Me.chkSOCKET7)
        Me.pnlRS232.Controls.Add(Me.chkSOCKET6)
        Me.pnlRS232.Controls.Add(Me.chkSOCKET5)
        Me.pnlRS232.Controls.Add(Me.chkSOCKET4)
        Me.pnlRS232.Controls.Add(Me.chkSOCKET3)
        Me.pnlRS232.Controls.Add(Me.chkLONGER_RX)
        Me.pnlRS232.Controls.Add(Me.cmdHEXMODEonoff)
        Me.pnlRS232.Controls.Add(Me.Label1)
        Me.pnlRS232.Controls.Add(Me.chkWILDCARD)
        Me.pnlRS232.Controls.Add(Me.chkSOCKET2)
        Me.pnlRS232.Controls.Add(Me.chkSERIALPORT2)
        Me.pnlRS232.Controls.Add(Me.chkSERIALPORT1)
        Me.pnlRS232.Controls.Add(Me.dtxtRS232)
        Me.pnlRS232.Controls.Add(Me.cmdRS232INPUTbySTRING)
        Me.pnlRS232.Controls.Add(Me.dlbRS232byte)
        Me.pnlRS232.Controls.Add(Me.cmdRS232lastRECEIVED)
        Me.pnlRS232.Controls.Add(Me.cmdRS232CLEAR)
        Me.pnlRS232.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlRS232.Location = New System.Drawing.Point(309, 430)
        Me.pnlRS232.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlRS232.Name = "pnlRS232"
        Me.pnlRS232.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlRS232.Size = New System.Drawing.Size(452, 346)
        Me.pnlRS232.TabIndex = 67
        Me.pnlRS232.TabStop = False
        Me.pnlRS232.Text = "Data receive trigger"
        '
        'chkSOCKET7
        '
        Me.chkSOCKET7.ForeColor = System.Drawing.Color.White
        Me.chkSOCKET7.Location = New System.Drawing.Point(318, 158)
        Me.chkSOCKET7.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSOCKET7.Name = "chkSOCKET7"
        Me.chkSOCKET7.Size = New System.Drawing.Size(123, 22)
        Me.chkSOCKET7.TabIndex = 103
        Me.chkSOCKET7.Text = "LAN Socket 7"
        Me.chkSOCKET7.UseVisualStyleBackColor = True
        '
        'chkSOCKET6
        '
        Me.chkSOCKET6.ForeColor = System.Drawing.Color.White
        Me.chkSOCKET6.Location = New System.Drawing.Point(318, 140)
        Me.chkSOCKET6.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSOCKET6.Name = "chkSOCKET6"
        Me.chkSOCKET6.Size = New System.Drawing.Size(123, 22)
        Me.chkSOCKET6.TabIndex = 102
        Me.chkSOCKET6.Text = "LAN Socket 6"
        Me.chkSOCKET6.UseVisualStyleBackColor = True
        '
        'chkSOCKET5
        '
        Me.chkSOCKET5.ForeColor = System.Drawing.Color.White
        Me.chkSOCKET5.Location = New System.Drawing.Point(318, 122)
        Me.chkSOCKET5.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSOCKET5.Name = "chkSOCKET5"
        Me.chkSOCKET5.Size = New System.Drawing.Size(123, 22)
        Me.chkSOCKET5.TabIndex = 101
        Me.chkSOCKET5.Text = "LAN Socket 5"
        Me.chkSOCKET5.UseVisualStyleBackColor = True
        '
        'chkSOCKET4
        '
        Me.chkSOCKET4.ForeColor = System.Drawing.Color.White
        Me.chkSOCKET4.Location = New System.Drawing.Point(318, 104)
        Me.chkSOCKET4.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSOCKET4.Name = "chkSOCKET4"
        Me.chkSOCKET4.Size = New System.Drawing.Size(123, 22)
        Me.chkSOCKET4.TabIndex = 100
        Me.chkSOCKET4.Text = "LAN Socket 4"
        Me.chkSOCKET4.UseVisualStyleBackColor = True
        '
        'chkSOCKET3
        '
        Me.chkSOCKET3.ForeColor = System.Drawing.Color.White
        Me.chkSOCKET3.Location = New System.Drawing.Point(318, 86)
        Me.chkSOCKET3.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSOCKET3.Name = "chkSOCKET3"
        Me.chkSOCKET3.Size = New System.Drawing.Size(123, 22)
        Me.chkSOCKET3.TabIndex = 99
        Me.chkSOCKET3.Text = "LAN Socket 3"
        Me.chkSOCKET3.UseVisualStyleBackColor = True
        '
        'chkLONGER_RX
        '
        Me.chkLONGER_RX.ForeColor = System.Drawing.Color.White
        Me.chkLONGER_RX.Location = New System.Drawing.Point(201, 88)
        Me.chkLONGER_RX.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLONGER_RX.Name = "chkLONGER_RX"
        Me.chkLONGER_RX.Size = New System.Drawing.Size(112, 76)
        Me.chkLONGER_RX.TabIndex = 98
        Me.chkLONGER_RX.Text = "Allow RX length > trigger  length"
        Me.chkLONGER_RX.UseVisualStyleBackColor = True
        '
        'cmdHEXMODEonoff
        '
        Me.cmdHEXMODEonoff.BackColor = System.Drawing.Color.Gray
        Me.cmdHEXMODEonoff.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdHEXMODEonoff.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdHEXMODEonoff.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdHEXMODEonoff.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHEXMODEonoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHEXMODEonoff.ForeColor = System.Drawing.Color.White
        Me.cmdHEXMODEonoff.Location = New System.Drawing.Point(319, 261)
        Me.cmdHEXMODEonoff.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHEXMODEonoff.Name = "cmdHEXMODEonoff"
        Me.cmdHEXMODEonoff.Size = New System.Drawing.Size(124, 30)
        Me.cmdHEXMODEonoff.TabIndex = 97
        Me.cmdHEXMODEonoff.Text = "Show HEX/DEC"
        Me.cmdHEXMODEonoff.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(317, 11)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 22)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "Data source"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkWILDCARD
        '
        Me.chkWILDCARD.ForeColor = System.Drawing.Color.White
        Me.chkWILDCARD.Location = New System.Drawing.Point(201, 17)
        Me.chkWILDCARD.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWILDCARD.Name = "chkWILDCARD"
        Me.chkWILDCARD.Size = New System.Drawing.Size(112, 63)
        Me.chkWILDCARD.TabIndex = 95
        Me.chkWILDCARD.Text = "Allow wildcard  = CHAR 255"
        Me.chkWILDCARD.UseVisualStyleBackColor = True
        '
        'chkSOCKET2
        '
        Me.chkSOCKET2.ForeColor = System.Drawing.Color.White
        Me.chkSOCKET2.Location = New System.Drawing.Point(318, 68)
        Me.chkSOCKET2.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSOCKET2.Name = "chkSOCKET2"
        Me.chkSOCKET2.Size = New System.Drawing.Size(123, 22)
        Me.chkSOCKET2.TabIndex = 94
        Me.chkSOCKET2.Text = "LAN Socket 2"
        Me.chkSOCKET2.UseVisualStyleBackColor = True
        '
        'chkSERIALPORT2
        '
        Me.chkSERIALPORT2.AutoSize = True
        Me.chkSERIALPORT2.ForeColor = System.Drawing.Color.White
        Me.chkSERIALPORT2.Location = New System.Drawing.Point(318, 50)
        Me.chkSERIALPORT2.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSERIALPORT2.Name = "chkSERIALPORT2"
        Me.chkSERIALPORT2.Size = New System.Drawing.Size(98, 20)
        Me.chkSERIALPORT2.TabIndex = 93
        Me.chkSERIALPORT2.Text = "Serial port 2"
        Me.chkSERIALPORT2.UseVisualStyleBackColor = True
        '
        'chkSERIALPORT1
        '
        Me.chkSERIALPORT1.AutoSize = True
        Me.chkSERIALPORT1.ForeColor = System.Drawing.Color.White
        Me.chkSERIALPORT1.Location = New System.Drawing.Point(318, 32)
        Me.chkSERIALPORT1.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSERIALPORT1.Name = "chkSERIALPORT1"
        Me.chkSERIALPORT1.Size = New System.Drawing.Size(98, 20)
        Me.chkSERIALPORT1.TabIndex = 92
        Me.chkSERIALPORT1.Text = "Serial port 1"
        Me.chkSERIALPORT1.UseVisualStyleBackColor = True
        '
        'dtxtRS232
        '
        Me.dtxtRS232.BackColor = System.Drawing.Color.DarkGray
        Me.dtxtRS232.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtRS232.Location = New System.Drawing.Point(61, 18)
        Me.dtxtRS232.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtRS232.Name = "dtxtRS232"
        Me.dtxtRS232.Size = New System.Drawing.Size(132, 20)
        Me.dtxtRS232.TabIndex = 73
        '
        'cmdRS232INPUTbySTRING
        '
        Me.cmdRS232INPUTbySTRING.BackColor = System.Drawing.Color.Gray
        Me.cmdRS232INPUTbySTRING.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdRS232INPUTbySTRING.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRS232INPUTbySTRING.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdRS232INPUTbySTRING.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRS232INPUTbySTRING.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRS232INPUTbySTRING.ForeColor = System.Drawing.Color.White
        Me.cmdRS232INPUTbySTRING.Location = New System.Drawing.Point(318, 185)
        Me.cmdRS232INPUTbySTRING.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRS232INPUTbySTRING.Name = "cmdRS232INPUTbySTRING"
        Me.cmdRS232INPUTbySTRING.Size = New System.Drawing.Size(124, 30)
        Me.cmdRS232INPUTbySTRING.TabIndex = 72
        Me.cmdRS232INPUTbySTRING.Text = "Input by string"
        Me.cmdRS232INPUTbySTRING.UseVisualStyleBackColor = False
        '
        'dlbRS232byte
        '
        Me.dlbRS232byte.AutoSize = True
        Me.dlbRS232byte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbRS232byte.ForeColor = System.Drawing.Color.White
        Me.dlbRS232byte.Location = New System.Drawing.Point(13, 18)
        Me.dlbRS232byte.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.dlbRS232byte.Name = "dlbRS232byte"
        Me.dlbRS232byte.Size = New System.Drawing.Size(40, 15)
        Me.dlbRS232byte.TabIndex = 71
        Me.dlbRS232byte.Text = "Byte 1"
        Me.dlbRS232byte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdRS232lastRECEIVED
        '
        Me.cmdRS232lastRECEIVED.BackColor = System.Drawing.Color.Gray
        Me.cmdRS232lastRECEIVED.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdRS232lastRECEIVED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRS232lastRECEIVED.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdRS232lastRECEIVED.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRS232lastRECEIVED.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRS232lastRECEIVED.ForeColor = System.Drawing.Color.White
        Me.cmdRS232lastRECEIVED.Location = New System.Drawing.Point(318, 223)
        Me.cmdRS232lastRECEIVED.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRS232lastRECEIVED.Name = "cmdRS232lastRECEIVED"
        Me.cmdRS232lastRECEIVED.Size = New System.Drawing.Size(124, 30)
        Me.cmdRS232lastRECEIVED.TabIndex = 68
        Me.cmdRS232lastRECEIVED.Text = "Last RX of RS232"
        Me.cmdRS232lastRECEIVED.UseVisualStyleBackColor = False
        '
        'cmdRS232CLEAR
        '
        Me.cmdRS232CLEAR.BackColor = System.Drawing.Color.Gray
        Me.cmdRS232CLEAR.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.cmdRS232CLEAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRS232CLEAR.FlatAppearance.BorderColor = System.Drawing.Color.Orange
        Me.cmdRS232CLEAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRS232CLEAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRS232CLEAR.ForeColor = System.Drawing.Color.Black
        Me.cmdRS232CLEAR.Location = New System.Drawing.Point(319, 299)
        Me.cmdRS232CLEAR.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRS232CLEAR.Name = "cmdRS232CLEAR"
        Me.cmdRS232CLEAR.Size = New System.Drawing.Size(124, 30)
        Me.cmdRS232CLEAR.TabIndex = 54
        Me.cmdRS232CLEAR.Text = "Clear all"
        Me.cmdRS232CLEAR.UseVisualStyleBackColor = False
        '
        'pnlDALI
        '
        Me.pnlDALI.BackColor = System.Drawing.Color.DarkSlateGray
        Me.pnlDALI.Controls.Add(Me.cmdRXVIEW)
        Me.pnlDALI.Controls.Add(Me.rbDATENHÖHER)
        Me.pnlDALI.Controls.Add(Me.rbDATAGLEICH)
        Me.pnlDALI.Controls.Add(Me.txtDALIbyte)
        Me.pnlDALI.Controls.Add(Me.txtDALIadr)
        Me.pnlDALI.Controls.Add(Me.cmdDALIlastRX)
        Me.pnlDALI.Controls.Add(Me.Label18)
        Me.pnlDALI.Controls.Add(Me.Label19)
        Me.pnlDALI.Controls.Add(Me.cmdDALIclear)
        Me.pnlDALI.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlDALI.Location = New System.Drawing.Point(769, 784)
        Me.pnlDALI.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlDALI.Name = "pnlDALI"
        Me.pnlDALI.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlDALI.Size = New System.Drawing.Size(452, 134)
        Me.pnlDALI.TabIndex = 68
        Me.pnlDALI.TabStop = False
        Me.pnlDALI.Text = "Dali receive"
        '
        'cmdRXVIEW
        '
        Me.cmdRXVIEW.BackColor = System.Drawing.Color.Gray
        Me.cmdRXVIEW.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdRXVIEW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRXVIEW.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdRXVIEW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRXVIEW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRXVIEW.ForeColor = System.Drawing.Color.White
        Me.cmdRXVIEW.Location = New System.Drawing.Point(323, 20)
        Me.cmdRXVIEW.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRXVIEW.Name = "cmdRXVIEW"
        Me.cmdRXVIEW.Size = New System.Drawing.Size(121, 32)
        Me.cmdRXVIEW.TabIndex = 78
        Me.cmdRXVIEW.Text = "Dali RXview"
        Me.cmdRXVIEW.UseVisualStyleBackColor = False
        '
        'rbDATENHÖHER
        '
        Me.rbDATENHÖHER.AutoSize = True
        Me.rbDATENHÖHER.ForeColor = System.Drawing.Color.White
        Me.rbDATENHÖHER.Location = New System.Drawing.Point(13, 96)
        Me.rbDATENHÖHER.Margin = New System.Windows.Forms.Padding(4)
        Me.rbDATENHÖHER.Name = "rbDATENHÖHER"
        Me.rbDATENHÖHER.Size = New System.Drawing.Size(235, 20)
        Me.rbDATENHÖHER.TabIndex = 77
        Me.rbDATENHÖHER.TabStop = True
        Me.rbDATENHÖHER.Text = "Databyte must be higher than value"
        Me.rbDATENHÖHER.UseVisualStyleBackColor = True
        '
        'rbDATAGLEICH
        '
        Me.rbDATAGLEICH.AutoSize = True
        Me.rbDATAGLEICH.ForeColor = System.Drawing.Color.White
        Me.rbDATAGLEICH.Location = New System.Drawing.Point(13, 71)
        Me.rbDATAGLEICH.Margin = New System.Windows.Forms.Padding(4)
        Me.rbDATAGLEICH.Name = "rbDATAGLEICH"
        Me.rbDATAGLEICH.Size = New System.Drawing.Size(151, 20)
        Me.rbDATAGLEICH.TabIndex = 76
        Me.rbDATAGLEICH.TabStop = True
        Me.rbDATAGLEICH.Text = "Databyte must match"
        Me.rbDATAGLEICH.UseVisualStyleBackColor = True
        '
        'txtDALIbyte
        '
        Me.txtDALIbyte.BackColor = System.Drawing.Color.DarkGray
        Me.txtDALIbyte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDALIbyte.Location = New System.Drawing.Point(167, 39)
        Me.txtDALIbyte.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDALIbyte.Name = "txtDALIbyte"
        Me.txtDALIbyte.Size = New System.Drawing.Size(132, 20)
        Me.txtDALIbyte.TabIndex = 75
        '
        'txtDALIadr
        '
        Me.txtDALIadr.BackColor = System.Drawing.Color.DarkGray
        Me.txtDALIadr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDALIadr.Location = New System.Drawing.Point(13, 39)
        Me.txtDALIadr.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDALIadr.Name = "txtDALIadr"
        Me.txtDALIadr.Size = New System.Drawing.Size(132, 20)
        Me.txtDALIadr.TabIndex = 74
        '
        'cmdDALIlastRX
        '
        Me.cmdDALIlastRX.BackColor = System.Drawing.Color.Gray
        Me.cmdDALIlastRX.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdDALIlastRX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDALIlastRX.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdDALIlastRX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDALIlastRX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDALIlastRX.ForeColor = System.Drawing.Color.White
        Me.cmdDALIlastRX.Location = New System.Drawing.Point(323, 59)
        Me.cmdDALIlastRX.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDALIlastRX.Name = "cmdDALIlastRX"
        Me.cmdDALIlastRX.Size = New System.Drawing.Size(121, 30)
        Me.cmdDALIlastRX.TabIndex = 68
        Me.cmdDALIlastRX.Text = "Last received"
        Me.cmdDALIlastRX.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(175, 20)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(84, 15)
        Me.Label18.TabIndex = 65
        Me.Label18.Text = "DALI Databyte"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(9, 20)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 15)
        Me.Label19.TabIndex = 64
        Me.Label19.Text = "DALI Adressbyte"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDALIclear
        '
        Me.cmdDALIclear.BackColor = System.Drawing.Color.Gray
        Me.cmdDALIclear.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdDALIclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDALIclear.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdDALIclear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDALIclear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDALIclear.ForeColor = System.Drawing.Color.White
        Me.cmdDALIclear.Location = New System.Drawing.Point(323, 96)
        Me.cmdDALIclear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDALIclear.Name = "cmdDALIclear"
        Me.cmdDALIclear.Size = New System.Drawing.Size(121, 30)
        Me.cmdDALIclear.TabIndex = 54
        Me.cmdDALIclear.Text = "Remove DALI"
        Me.cmdDALIclear.UseVisualStyleBackColor = False
        '
        'pnlTRIGGERNAME
        '
        Me.pnlTRIGGERNAME.BackColor = System.Drawing.Color.DarkSlateGray
        Me.pnlTRIGGERNAME.Controls.Add(Me.Label21)
        Me.pnlTRIGGERNAME.Controls.Add(Me.cmdSAVE)
        Me.pnlTRIGGERNAME.Controls.Add(Me.txtTRGname)
        Me.pnlTRIGGERNAME.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlTRIGGERNAME.Location = New System.Drawing.Point(769, 38)
        Me.pnlTRIGGERNAME.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTRIGGERNAME.Name = "pnlTRIGGERNAME"
        Me.pnlTRIGGERNAME.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlTRIGGERNAME.Size = New System.Drawing.Size(452, 92)
        Me.pnlTRIGGERNAME.TabIndex = 71
        Me.pnlTRIGGERNAME.TabStop = False
        Me.pnlTRIGGERNAME.Text = "Trigger name / Save this trigger"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(10, 28)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(41, 15)
        Me.Label21.TabIndex = 65
        Me.Label21.Text = "Name"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdSAVE
        '
        Me.cmdSAVE.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVE.BackgroundImage = My.Resources.Resources.Button_Grün_Blau
        Me.cmdSAVE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.cmdSAVE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVE.ForeColor = System.Drawing.Color.White
        Me.cmdSAVE.Location = New System.Drawing.Point(323, 37)
        Me.cmdSAVE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSAVE.Name = "cmdSAVE"
        Me.cmdSAVE.Size = New System.Drawing.Size(121, 44)
        Me.cmdSAVE.TabIndex = 70
        Me.cmdSAVE.Text = "Save trigger"
        Me.cmdSAVE.UseVisualStyleBackColor = False
        '
        'txtTRGname
        '
        Me.txtTRGname.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTRGname.Location = New System.Drawing.Point(16, 46)
        Me.txtTRGname.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTRGname.MaxLength = 32
        Me.txtTRGname.Name = "txtTRGname"
        Me.txtTRGname.Size = New System.Drawing.Size(260, 24)
        Me.txtTRGname.TabIndex = 61
        '
        'pnlMAIN
        '
        Me.pnlMAIN.AutoScroll = True
        Me.pnlMAIN.Controls.Add(Me.cmdPASTE)
        Me.pnlMAIN.Controls.Add(Me.cmdCOPY)
        Me.pnlMAIN.Controls.Add(Me.pnlDALI)
        Me.pnlMAIN.Controls.Add(Me.pnlINFRARED)
        Me.pnlMAIN.Controls.Add(Me.pnlTRIGGERNAME)
        Me.pnlMAIN.Controls.Add(Me.grpOVERIEW)
        Me.pnlMAIN.Controls.Add(Me.GroupBox1)
        Me.pnlMAIN.Controls.Add(Me.lbTITEL)
        Me.pnlMAIN.Controls.Add(Me.pnlCALLS)
        Me.pnlMAIN.Controls.Add(Me.cmdCLEARall)
        Me.pnlMAIN.Controls.Add(Me.pnlINPORT)
        Me.pnlMAIN.Controls.Add(Me.pnlRS232)
        Me.pnlMAIN.Controls.Add(Me.pnlRTC)
        Me.pnlMAIN.Controls.Add(Me.pnlMIDI)
        Me.pnlMAIN.Location = New System.Drawing.Point(0, 0)
        Me.pnlMAIN.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMAIN.Name = "pnlMAIN"
        Me.pnlMAIN.Size = New System.Drawing.Size(1230, 922)
        Me.pnlMAIN.TabIndex = 73
        '
        'cmdPASTE
        '
        Me.cmdPASTE.BackColor = System.Drawing.Color.Gray
        Me.cmdPASTE.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdPASTE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPASTE.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdPASTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPASTE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPASTE.ForeColor = System.Drawing.Color.White
        Me.cmdPASTE.Location = New System.Drawing.Point(928, 4)
        Me.cmdPASTE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPASTE.Name = "cmdPASTE"
        Me.cmdPASTE.Size = New System.Drawing.Size(129, 30)
        Me.cmdPASTE.TabIndex = 74
        Me.cmdPASTE.Text = "Paste settings"
        Me.cmdPASTE.UseVisualStyleBackColor = False
        '
        'cmdCOPY
        '
        Me.cmdCOPY.BackColor = System.Drawing.Color.Gray
        Me.cmdCOPY.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdCOPY.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCOPY.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdCOPY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCOPY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCOPY.ForeColor = System.Drawing.Color.White
        Me.cmdCOPY.Location = New System.Drawing.Point(769, 5)
        Me.cmdCOPY.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCOPY.Name = "cmdCOPY"
        Me.cmdCOPY.Size = New System.Drawing.Size(129, 30)
        Me.cmdCOPY.TabIndex = 73
        Me.cmdCOPY.Text = "Copy settings"
        Me.cmdCOPY.UseVisualStyleBackColor = False
        '
        'grpOVERIEW
        '
        Me.grpOVERIEW.BackColor = System.Drawing.Color.MidnightBlue
        Me.grpOVERIEW.Controls.Add(Me.lstOVERVIEW)
        Me.grpOVERIEW.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.grpOVERIEW.Location = New System.Drawing.Point(769, 275)
        Me.grpOVERIEW.Margin = New System.Windows.Forms.Padding(4)
        Me.grpOVERIEW.Name = "grpOVERIEW"
        Me.grpOVERIEW.Padding = New System.Windows.Forms.Padding(4)
        Me.grpOVERIEW.Size = New System.Drawing.Size(452, 501)
        Me.grpOVERIEW.TabIndex = 72
        Me.grpOVERIEW.TabStop = False
        Me.grpOVERIEW.Text = "Overview"
        '
        'lstOVERVIEW
        '
        Me.lstOVERVIEW.BackColor = System.Drawing.Color.MidnightBlue
        Me.lstOVERVIEW.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstOVERVIEW.ForeColor = System.Drawing.Color.White
        Me.lstOVERVIEW.FormattingEnabled = True
        Me.lstOVERVIEW.ItemHeight = 16
        Me.lstOVERVIEW.Location = New System.Drawing.Point(8, 15)
        Me.lstOVERVIEW.Margin = New System.Windows.Forms.Padding(4)
        Me.lstOVERVIEW.Name = "lstOVERVIEW"
        Me.lstOVERVIEW.Size = New System.Drawing.Size(440, 480)
        Me.lstOVERVIEW.TabIndex = 42
        '
        'pnlCALLS
        '
        Me.pnlCALLS.BackColor = System.Drawing.Color.DarkSlateGray
        Me.pnlCALLS.Controls.Add(Me.txtCALL4)
        Me.pnlCALLS.Controls.Add(Me.txtCALL3)
        Me.pnlCALLS.Controls.Add(Me.txtCALL2)
        Me.pnlCALLS.Controls.Add(Me.txtCALL1)
        Me.pnlCALLS.Controls.Add(Me.cmdTEST)
        Me.pnlCALLS.Controls.Add(Me.cmdCLEARszenes)
        Me.pnlCALLS.Controls.Add(Me.Label10)
        Me.pnlCALLS.Controls.Add(Me.Label9)
        Me.pnlCALLS.Controls.Add(Me.Label8)
        Me.pnlCALLS.Controls.Add(Me.Label7)
        Me.pnlCALLS.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlCALLS.Location = New System.Drawing.Point(769, 138)
        Me.pnlCALLS.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlCALLS.Name = "pnlCALLS"
        Me.pnlCALLS.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlCALLS.Size = New System.Drawing.Size(452, 129)
        Me.pnlCALLS.TabIndex = 65
        Me.pnlCALLS.TabStop = False
        Me.pnlCALLS.Text = "Scene and program calls"
        '
        'txtCALL4
        '
        Me.txtCALL4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCALL4.Location = New System.Drawing.Point(16, 98)
        Me.txtCALL4.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCALL4.Name = "txtCALL4"
        Me.txtCALL4.Size = New System.Drawing.Size(300, 24)
        Me.txtCALL4.TabIndex = 67
        '
        'txtCALL3
        '
        Me.txtCALL3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCALL3.Location = New System.Drawing.Point(16, 73)
        Me.txtCALL3.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCALL3.Name = "txtCALL3"
        Me.txtCALL3.Size = New System.Drawing.Size(300, 24)
        Me.txtCALL3.TabIndex = 65
        '
        'txtCALL2
        '
        Me.txtCALL2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCALL2.Location = New System.Drawing.Point(16, 48)
        Me.txtCALL2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCALL2.Name = "txtCALL2"
        Me.txtCALL2.Size = New System.Drawing.Size(300, 24)
        Me.txtCALL2.TabIndex = 63
        '
        'txtCALL1
        '
        Me.txtCALL1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCALL1.Location = New System.Drawing.Point(16, 23)
        Me.txtCALL1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCALL1.Name = "txtCALL1"
        Me.txtCALL1.Size = New System.Drawing.Size(300, 24)
        Me.txtCALL1.TabIndex = 61
        '
        'cmdTEST
        '
        Me.cmdTEST.BackColor = System.Drawing.Color.Gray
        Me.cmdTEST.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdTEST.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdTEST.FlatAppearance.BorderColor = System.Drawing.Color.RoyalBlue
        Me.cmdTEST.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTEST.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTEST.ForeColor = System.Drawing.Color.White
        Me.cmdTEST.Location = New System.Drawing.Point(323, 23)
        Me.cmdTEST.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTEST.Name = "cmdTEST"
        Me.cmdTEST.Size = New System.Drawing.Size(121, 30)
        Me.cmdTEST.TabIndex = 70
        Me.cmdTEST.Text = "Test trigger"
        Me.cmdTEST.UseVisualStyleBackColor = False
        '
        'cmdCLEARszenes
        '
        Me.cmdCLEARszenes.BackColor = System.Drawing.Color.Gray
        Me.cmdCLEARszenes.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.cmdCLEARszenes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLEARszenes.FlatAppearance.BorderColor = System.Drawing.Color.Orange
        Me.cmdCLEARszenes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLEARszenes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLEARszenes.ForeColor = System.Drawing.Color.Black
        Me.cmdCLEARszenes.Location = New System.Drawing.Point(324, 73)
        Me.cmdCLEARszenes.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLEARszenes.Name = "cmdCLEARszenes"
        Me.cmdCLEARszenes.Size = New System.Drawing.Size(121, 30)
        Me.cmdCLEARszenes.TabIndex = 69
        Me.cmdCLEARszenes.Text = "Remove calls"
        Me.cmdCLEARszenes.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(4, 100)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 15)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "4"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(4, 76)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(14, 15)
        Me.Label9.TabIndex = 66
        Me.Label9.Text = "3"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(4, 52)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(14, 15)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "2"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(4, 27)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 15)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "1"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCLEARall
        '
        Me.cmdCLEARall.BackColor = System.Drawing.Color.Gray
        Me.cmdCLEARall.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.cmdCLEARall.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLEARall.FlatAppearance.BorderColor = System.Drawing.Color.Orange
        Me.cmdCLEARall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLEARall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLEARall.ForeColor = System.Drawing.Color.Black
        Me.cmdCLEARall.Location = New System.Drawing.Point(1092, 4)
        Me.cmdCLEARall.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLEARall.Name = "cmdCLEARall"
        Me.cmdCLEARall.Size = New System.Drawing.Size(129, 30)
        Me.cmdCLEARall.TabIndex = 69
        Me.cmdCLEARall.Text = "Clear all fields"
        Me.cmdCLEARall.UseVisualStyleBackColor = False
        '
        'FrmTRIGGERnew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlText
        Me.ClientSize = New System.Drawing.Size(1237, 925)
        Me.Controls.Add(Me.pnlMAIN)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FrmTRIGGERnew"
        Me.Text = "Trigger Edit"
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlINPORT.ResumeLayout(False)
        Me.pnlINPORT.PerformLayout()
        Me.pnlINFRARED.ResumeLayout(False)
        Me.pnlINFRARED.PerformLayout()
        Me.pnlRTC.ResumeLayout(False)
        Me.pnlRTC.PerformLayout()
        Me.pnlMIDI.ResumeLayout(False)
        Me.pnlMIDI.PerformLayout()
        Me.pnlRS232.ResumeLayout(False)
        Me.pnlRS232.PerformLayout()
        Me.pnlDALI.ResumeLayout(False)
        Me.pnlDALI.PerformLayout()
        Me.pnlTRIGGERNAME.ResumeLayout(False)
        Me.pnlTRIGGERNAME.PerformLayout()
        Me.pnlMAIN.ResumeLayout(False)
        Me.grpOVERIEW.ResumeLayout(False)
        Me.pnlCALLS.ResumeLayout(False)
        Me.pnlCALLS.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
