<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBASEsettings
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBASEsettings))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSCENE = New System.Windows.Forms.TextBox
        Me.grpSTARTszene = New System.Windows.Forms.GroupBox
        Me.grpPORTtiming = New System.Windows.Forms.GroupBox
        Me.rbTRIGTIMEon = New System.Windows.Forms.RadioButton
        Me.rbTRIGTIMEoff = New System.Windows.Forms.RadioButton
        Me.grpXPWM = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtXDMX8 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtXDMX7 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtXDMX6 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtXDMX5 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtXDMX4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtXDMX3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtXDMX2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtXDMX1 = New System.Windows.Forms.TextBox
        Me.grpRGB = New System.Windows.Forms.GroupBox
        Me.txtRGBfrequenz = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtRGBCHANNEL = New System.Windows.Forms.TextBox
        Me.cmbLEDGREEN = New System.Windows.Forms.ComboBox
        Me.grpLEDRED = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.cmbLEDBLUE = New System.Windows.Forms.ComboBox
        Me.cmbLEDRED = New System.Windows.Forms.ComboBox
        Me.txtSYSNAME = New System.Windows.Forms.TextBox
        Me.grpADRESS = New System.Windows.Forms.GroupBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtADRESS = New System.Windows.Forms.TextBox
        Me.grpSP2 = New System.Windows.Forms.GroupBox
        Me.txtSP2dmxWINDOW = New System.Windows.Forms.TextBox
        Me.txtSP2dmxSTART = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.cmbSP2mode = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbSP2protokoll = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbSP2baud = New System.Windows.Forms.ComboBox
        Me.cmdCLEAR = New System.Windows.Forms.Button
        Me.cmdCANCEL = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.grpACTIVESEND = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtACTIVE_HOSTADR = New System.Windows.Forms.TextBox
        Me.chkACTIVE_SZENE = New System.Windows.Forms.CheckBox
        Me.chkACTIVE_DALI = New System.Windows.Forms.CheckBox
        Me.chkACTIVE_MIDI = New System.Windows.Forms.CheckBox
        Me.chkACTIVE_RS232 = New System.Windows.Forms.CheckBox
        Me.chkACTIVE_TRIGGER = New System.Windows.Forms.CheckBox
        Me.chkACTIVE_OUTPORT = New System.Windows.Forms.CheckBox
        Me.chkACTIVE_INPORT = New System.Windows.Forms.CheckBox
        Me.chkACTIVE_IR = New System.Windows.Forms.CheckBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.cmbACTIVEsendMODE = New System.Windows.Forms.ComboBox
        Me.grpSP1 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmbSP1protokoll = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmbSP1baud = New System.Windows.Forms.ComboBox
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.grpSTARTszene.SuspendLayout()
        Me.grpPORTtiming.SuspendLayout()
        Me.grpXPWM.SuspendLayout()
        Me.grpRGB.SuspendLayout()
        Me.grpLEDRED.SuspendLayout()
        Me.grpADRESS.SuspendLayout()
        Me.grpSP2.SuspendLayout()
        Me.grpACTIVESEND.SuspendLayout()
        Me.grpSP1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(13, 27)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Start with"
        '
        'txtSCENE
        '
        Me.txtSCENE.Location = New System.Drawing.Point(101, 25)
        Me.txtSCENE.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSCENE.Name = "txtSCENE"
        Me.txtSCENE.Size = New System.Drawing.Size(130, 22)
        Me.txtSCENE.TabIndex = 2
        '
        'grpSTARTszene
        '
        Me.grpSTARTszene.Controls.Add(Me.Label1)
        Me.grpSTARTszene.Controls.Add(Me.txtSCENE)
        Me.grpSTARTszene.ForeColor = System.Drawing.Color.White
        Me.grpSTARTszene.Location = New System.Drawing.Point(3, 2)
        Me.grpSTARTszene.Margin = New System.Windows.Forms.Padding(4)
        Me.grpSTARTszene.Name = "grpSTARTszene"
        Me.grpSTARTszene.Padding = New System.Windows.Forms.Padding(4)
        Me.grpSTARTszene.Size = New System.Drawing.Size(239, 64)
        Me.grpSTARTszene.TabIndex = 16
        Me.grpSTARTszene.TabStop = False
        Me.grpSTARTszene.Text = "Start with scene or program"
        '
        'grpPORTtiming
        '
        Me.grpPORTtiming.Controls.Add(Me.rbTRIGTIMEon)
        Me.grpPORTtiming.Controls.Add(Me.rbTRIGTIMEoff)
        Me.grpPORTtiming.ForeColor = System.Drawing.Color.White
        Me.grpPORTtiming.Location = New System.Drawing.Point(4, 318)
        Me.grpPORTtiming.Margin = New System.Windows.Forms.Padding(4)
        Me.grpPORTtiming.Name = "grpPORTtiming"
        Me.grpPORTtiming.Padding = New System.Windows.Forms.Padding(4)
        Me.grpPORTtiming.Size = New System.Drawing.Size(238, 84)
        Me.grpPORTtiming.TabIndex = 19
        Me.grpPORTtiming.TabStop = False
        Me.grpPORTtiming.Text = "Inport, time measurement, start"
        '
        'rbTRIGTIMEon
        '
        Me.rbTRIGTIMEon.AutoSize = True
        Me.rbTRIGTIMEon.Location = New System.Drawing.Point(8, 52)
        Me.rbTRIGTIMEon.Margin = New System.Windows.Forms.Padding(4)
        Me.rbTRIGTIMEon.Name = "rbTRIGTIMEon"
        Me.rbTRIGTIMEon.Size = New System.Drawing.Size(184, 20)
        Me.rbTRIGTIMEon.TabIndex = 1
        Me.rbTRIGTIMEon.Text = "Starts with first signal slope"
        Me.rbTRIGTIMEon.UseVisualStyleBackColor = True
        '
        'rbTRIGTIMEoff
        '
        Me.rbTRIGTIMEoff.AutoSize = True
        Me.rbTRIGTIMEoff.Checked = True
        Me.rbTRIGTIMEoff.Location = New System.Drawing.Point(8, 23)
        Me.rbTRIGTIMEoff.Margin = New System.Windows.Forms.Padding(4)
        Me.rbTRIGTIMEoff.Name = "rbTRIGTIMEoff"
        Me.rbTRIGTIMEoff.Size = New System.Drawing.Size(159, 20)
        Me.rbTRIGTIMEoff.TabIndex = 0
        Me.rbTRIGTIMEoff.TabStop = True
        Me.rbTRIGTIMEoff.Text = "Starts with system start"
        Me.rbTRIGTIMEoff.UseVisualStyleBackColor = True
        '
        'grpXPWM
        '
        Me.grpXPWM.Controls.Add(Me.Label10)
        Me.grpXPWM.Controls.Add(Me.txtXDMX8)
        Me.grpXPWM.Controls.Add(Me.Label9)
        Me.grpXPWM.Controls.Add(Me.txtXDMX7)
        Me.grpXPWM.Controls.Add(Me.Label8)
        Me.grpXPWM.Controls.Add(Me.txtXDMX6)
        Me.grpXPWM.Controls.Add(Me.Label7)
        Me.grpXPWM.Controls.Add(Me.txtXDMX5)
        Me.grpXPWM.Controls.Add(Me.Label6)
        Me.grpXPWM.Controls.Add(Me.txtXDMX4)
        Me.grpXPWM.Controls.Add(Me.Label5)
        Me.grpXPWM.Controls.Add(Me.txtXDMX3)
        Me.grpXPWM.Controls.Add(Me.Label4)
        Me.grpXPWM.Controls.Add(Me.txtXDMX2)
        Me.grpXPWM.Controls.Add(Me.Label2)
        Me.grpXPWM.Controls.Add(Me.txtXDMX1)
        Me.grpXPWM.ForeColor = System.Drawing.Color.White
        Me.grpXPWM.Location = New System.Drawing.Point(250, 160)
        Me.grpXPWM.Margin = New System.Windows.Forms.Padding(4)
        Me.grpXPWM.Name = "grpXPWM"
        Me.grpXPWM.Padding = New System.Windows.Forms.Padding(4)
        Me.grpXPWM.Size = New System.Drawing.Size(250, 242)
        Me.grpXPWM.TabIndex = 20
        Me.grpXPWM.TabStop = False
        Me.grpXPWM.Text = "Outport with PWM by DMX control"
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(11, 218)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 21)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Outport 8 "
        '
        'txtXDMX8
        '
        Me.txtXDMX8.Location = New System.Drawing.Point(116, 215)
        Me.txtXDMX8.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXDMX8.Name = "txtXDMX8"
        Me.txtXDMX8.Size = New System.Drawing.Size(125, 22)
        Me.txtXDMX8.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(11, 191)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 21)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Outport 7"
        '
        'txtXDMX7
        '
        Me.txtXDMX7.Location = New System.Drawing.Point(116, 188)
        Me.txtXDMX7.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXDMX7.Name = "txtXDMX7"
        Me.txtXDMX7.Size = New System.Drawing.Size(126, 22)
        Me.txtXDMX7.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(11, 164)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 21)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Outport 6 "
        '
        'txtXDMX6
        '
        Me.txtXDMX6.Location = New System.Drawing.Point(116, 161)
        Me.txtXDMX6.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXDMX6.Name = "txtXDMX6"
        Me.txtXDMX6.Size = New System.Drawing.Size(125, 22)
        Me.txtXDMX6.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(11, 137)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 21)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Outport 5 "
        '
        'txtXDMX5
        '
        Me.txtXDMX5.Location = New System.Drawing.Point(116, 134)
        Me.txtXDMX5.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXDMX5.Name = "txtXDMX5"
        Me.txtXDMX5.Size = New System.Drawing.Size(125, 22)
        Me.txtXDMX5.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(11, 110)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(97, 21)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Outport 4 "
        '
        'txtXDMX4
        '
        Me.txtXDMX4.Location = New System.Drawing.Point(116, 107)
        Me.txtXDMX4.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXDMX4.Name = "txtXDMX4"
        Me.txtXDMX4.Size = New System.Drawing.Size(125, 22)
        Me.txtXDMX4.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(11, 82)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 21)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Outport 3 "
        '
        'txtXDMX3
        '
        Me.txtXDMX3.Location = New System.Drawing.Point(116, 79)
        Me.txtXDMX3.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXDMX3.Name = "txtXDMX3"
        Me.txtXDMX3.Size = New System.Drawing.Size(125, 22)
        Me.txtXDMX3.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(11, 55)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 21)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Outport 2 "
        '
        'txtXDMX2
        '
        Me.txtXDMX2.Location = New System.Drawing.Point(116, 52)
        Me.txtXDMX2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXDMX2.Name = "txtXDMX2"
        Me.txtXDMX2.Size = New System.Drawing.Size(125, 22)
        Me.txtXDMX2.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(11, 28)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 21)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Outport 1 "
        '
        'txtXDMX1
        '
        Me.txtXDMX1.Location = New System.Drawing.Point(116, 25)
        Me.txtXDMX1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXDMX1.Name = "txtXDMX1"
        Me.txtXDMX1.Size = New System.Drawing.Size(125, 22)
        Me.txtXDMX1.TabIndex = 2
        '
        'grpRGB
        '
        Me.grpRGB.Controls.Add(Me.txtRGBfrequenz)
        Me.grpRGB.Controls.Add(Me.Label18)
        Me.grpRGB.Controls.Add(Me.Label3)
        Me.grpRGB.Controls.Add(Me.txtRGBCHANNEL)
        Me.grpRGB.ForeColor = System.Drawing.Color.White
        Me.grpRGB.Location = New System.Drawing.Point(250, 2)
        Me.grpRGB.Margin = New System.Windows.Forms.Padding(4)
        Me.grpRGB.Name = "grpRGB"
        Me.grpRGB.Padding = New System.Windows.Forms.Padding(4)
        Me.grpRGB.Size = New System.Drawing.Size(250, 89)
        Me.grpRGB.TabIndex = 19
        Me.grpRGB.TabStop = False
        Me.grpRGB.Text = "Onboard RGB LED output setup"
        '
        'txtRGBfrequenz
        '
        Me.txtRGBfrequenz.Location = New System.Drawing.Point(116, 52)
        Me.txtRGBfrequenz.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRGBfrequenz.Name = "txtRGBfrequenz"
        Me.txtRGBfrequenz.Size = New System.Drawing.Size(125, 22)
        Me.txtRGBfrequenz.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(8, 55)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(193, 21)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "PWM frequency"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(8, 27)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 21)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "DMX Adr."
        '
        'txtRGBCHANNEL
        '
        Me.txtRGBCHANNEL.Location = New System.Drawing.Point(116, 24)
        Me.txtRGBCHANNEL.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRGBCHANNEL.Name = "txtRGBCHANNEL"
        Me.txtRGBCHANNEL.Size = New System.Drawing.Size(125, 22)
        Me.txtRGBCHANNEL.TabIndex = 2
        '
        'cmbLEDGREEN
        '
        Me.cmbLEDGREEN.FormattingEnabled = True
        Me.cmbLEDGREEN.Items.AddRange(New Object() {"OFF", "OUTPORT 1", "OUTPORT 2", "OUTPORT 3", "OUTPORT 4", "OUTPORT 5", "OUTPORT 6", "OUTPORT 7", "OUTPORT 8", "TRIGGER", "ON"})
        Me.cmbLEDGREEN.Location = New System.Drawing.Point(101, 57)
        Me.cmbLEDGREEN.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbLEDGREEN.Name = "cmbLEDGREEN"
        Me.cmbLEDGREEN.Size = New System.Drawing.Size(133, 24)
        Me.cmbLEDGREEN.TabIndex = 2
        '
        'grpLEDRED
        '
        Me.grpLEDRED.Controls.Add(Me.Label29)
        Me.grpLEDRED.Controls.Add(Me.Label28)
        Me.grpLEDRED.Controls.Add(Me.Label27)
        Me.grpLEDRED.Controls.Add(Me.cmbLEDBLUE)
        Me.grpLEDRED.Controls.Add(Me.cmbLEDGREEN)
        Me.grpLEDRED.Controls.Add(Me.cmbLEDRED)
        Me.grpLEDRED.ForeColor = System.Drawing.Color.White
        Me.grpLEDRED.Location = New System.Drawing.Point(3, 74)
        Me.grpLEDRED.Margin = New System.Windows.Forms.Padding(4)
        Me.grpLEDRED.Name = "grpLEDRED"
        Me.grpLEDRED.Padding = New System.Windows.Forms.Padding(4)
        Me.grpLEDRED.Size = New System.Drawing.Size(239, 126)
        Me.grpLEDRED.TabIndex = 41
        Me.grpLEDRED.TabStop = False
        Me.grpLEDRED.Text = "Onboard LED mode"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(8, 97)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(64, 16)
        Me.Label29.TabIndex = 12
        Me.Label29.Text = "Blue LED"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(5, 60)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(74, 16)
        Me.Label28.TabIndex = 11
        Me.Label28.Text = "Green LED"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(5, 25)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(82, 16)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "Orange LED"
        '
        'cmbLEDBLUE
        '
        Me.cmbLEDBLUE.FormattingEnabled = True
        Me.cmbLEDBLUE.Items.AddRange(New Object() {"OFF", "OUTPORT 1", "OUTPORT 2", "OUTPORT 3", "OUTPORT 4", "OUTPORT 5", "OUTPORT 6", "OUTPORT 7", "OUTPORT 8", "TRIGGER", "ON"})
        Me.cmbLEDBLUE.Location = New System.Drawing.Point(101, 92)
        Me.cmbLEDBLUE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbLEDBLUE.Name = "cmbLEDBLUE"
        Me.cmbLEDBLUE.Size = New System.Drawing.Size(133, 24)
        Me.cmbLEDBLUE.TabIndex = 3
        '
        'cmbLEDRED
        '
        Me.cmbLEDRED.FormattingEnabled = True
        Me.cmbLEDRED.Items.AddRange(New Object() {"OFF", "OUTPORT 1", "OUTPORT 2", "OUTPORT 3", "OUTPORT 4", "OUTPORT 5", "OUTPORT 6", "OUTPORT 7", "OUTPORT 8", "TRIGGER", "ON"})
        Me.cmbLEDRED.Location = New System.Drawing.Point(101, 20)
        Me.cmbLEDRED.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbLEDRED.Name = "cmbLEDRED"
        Me.cmbLEDRED.Size = New System.Drawing.Size(133, 24)
        Me.cmbLEDRED.TabIndex = 2
        '
        'txtSYSNAME
        '
        Me.txtSYSNAME.Location = New System.Drawing.Point(8, 66)
        Me.txtSYSNAME.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSYSNAME.MaxLength = 32
        Me.txtSYSNAME.Name = "txtSYSNAME"
        Me.txtSYSNAME.Size = New System.Drawing.Size(226, 22)
        Me.txtSYSNAME.TabIndex = 3
        '
        'grpADRESS
        '
        Me.grpADRESS.Controls.Add(Me.Label23)
        Me.grpADRESS.Controls.Add(Me.txtSYSNAME)
        Me.grpADRESS.Controls.Add(Me.Label11)
        Me.grpADRESS.Controls.Add(Me.txtADRESS)
        Me.grpADRESS.ForeColor = System.Drawing.Color.White
        Me.grpADRESS.Location = New System.Drawing.Point(3, 210)
        Me.grpADRESS.Margin = New System.Windows.Forms.Padding(4)
        Me.grpADRESS.Name = "grpADRESS"
        Me.grpADRESS.Padding = New System.Windows.Forms.Padding(4)
        Me.grpADRESS.Size = New System.Drawing.Size(239, 100)
        Me.grpADRESS.TabIndex = 43
        Me.grpADRESS.TabStop = False
        Me.grpADRESS.Text = "Bus address / System name "
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(8, 46)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 16)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "DMXface name"
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(8, 25)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 20)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "RS485 Bus address"
        '
        'txtADRESS
        '
        Me.txtADRESS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADRESS.Location = New System.Drawing.Point(190, 22)
        Me.txtADRESS.Margin = New System.Windows.Forms.Padding(4)
        Me.txtADRESS.Name = "txtADRESS"
        Me.txtADRESS.Size = New System.Drawing.Size(44, 22)
        Me.txtADRESS.TabIndex = 3
        Me.txtADRESS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpSP2
        '
        Me.grpSP2.Controls.Add(Me.txtSP2dmxWINDOW)
        Me.grpSP2.Controls.Add(Me.txtSP2dmxSTART)
        Me.grpSP2.Controls.Add(Me.Label20)
        Me.grpSP2.Controls.Add(Me.cmbSP2mode)
        Me.grpSP2.Controls.Add(Me.Label22)
        Me.grpSP2.Controls.Add(Me.Label19)
        Me.grpSP2.Controls.Add(Me.Label13)
        Me.grpSP2.Controls.Add(Me.cmbSP2protokoll)
        Me.grpSP2.Controls.Add(Me.Label12)
        Me.grpSP2.Controls.Add(Me.cmbSP2baud)
        Me.grpSP2.ForeColor = System.Drawing.Color.White
        Me.grpSP2.Location = New System.Drawing.Point(506, 131)
        Me.grpSP2.Margin = New System.Windows.Forms.Padding(4)
        Me.grpSP2.Name = "grpSP2"
        Me.grpSP2.Padding = New System.Windows.Forms.Padding(4)
        Me.grpSP2.Size = New System.Drawing.Size(235, 271)
        Me.grpSP2.TabIndex = 44
        Me.grpSP2.TabStop = False
        Me.grpSP2.Text = "Serial PORT 2 setup"
        '
        'txtSP2dmxWINDOW
        '
        Me.txtSP2dmxWINDOW.Location = New System.Drawing.Point(12, 234)
        Me.txtSP2dmxWINDOW.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSP2dmxWINDOW.Name = "txtSP2dmxWINDOW"
        Me.txtSP2dmxWINDOW.Size = New System.Drawing.Size(73, 22)
        Me.txtSP2dmxWINDOW.TabIndex = 16
        '
        'txtSP2dmxSTART
        '
        Me.txtSP2dmxSTART.Location = New System.Drawing.Point(12, 187)
        Me.txtSP2dmxSTART.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSP2dmxSTART.Name = "txtSP2dmxSTART"
        Me.txtSP2dmxSTART.Size = New System.Drawing.Size(73, 22)
        Me.txtSP2dmxSTART.TabIndex = 15
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(5, 19)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 16)
        Me.Label20.TabIndex = 14
        Me.Label20.Text = "PORT mode"
        '
        'cmbSP2mode
        '
        Me.cmbSP2mode.FormattingEnabled = True
        Me.cmbSP2mode.Location = New System.Drawing.Point(12, 37)
        Me.cmbSP2mode.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbSP2mode.Name = "cmbSP2mode"
        Me.cmbSP2mode.Size = New System.Drawing.Size(213, 24)
        Me.cmbSP2mode.TabIndex = 13
        '
        'Label22
        '
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(5, 214)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(206, 22)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "DMX window size to output"
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(4, 166)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(221, 21)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "DMX start channel to output"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(5, 111)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 16)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Protokoll"
        '
        'cmbSP2protokoll
        '
        Me.cmbSP2protokoll.FormattingEnabled = True
        Me.cmbSP2protokoll.Location = New System.Drawing.Point(12, 130)
        Me.cmbSP2protokoll.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbSP2protokoll.Name = "cmbSP2protokoll"
        Me.cmbSP2protokoll.Size = New System.Drawing.Size(213, 24)
        Me.cmbSP2protokoll.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(4, 65)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 16)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Baud rate"
        '
        'cmbSP2baud
        '
        Me.cmbSP2baud.FormattingEnabled = True
        Me.cmbSP2baud.Location = New System.Drawing.Point(11, 84)
        Me.cmbSP2baud.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbSP2baud.Name = "cmbSP2baud"
        Me.cmbSP2baud.Size = New System.Drawing.Size(214, 24)
        Me.cmbSP2baud.TabIndex = 2
        '
        'cmdCLEAR
        '
        Me.cmdCLEAR.BackColor = System.Drawing.Color.Gray
        Me.cmdCLEAR.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdCLEAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLEAR.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdCLEAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLEAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLEAR.ForeColor = System.Drawing.Color.White
        Me.cmdCLEAR.Location = New System.Drawing.Point(530, 410)
        Me.cmdCLEAR.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLEAR.Name = "cmdCLEAR"
        Me.cmdCLEAR.Size = New System.Drawing.Size(156, 32)
        Me.cmdCLEAR.TabIndex = 39
        Me.cmdCLEAR.Text = "Set to defaults"
        Me.cmdCLEAR.UseVisualStyleBackColor = False
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
        Me.cmdCANCEL.BackgroundImage = CType(resources.GetObject("cmdCANCEL.BackgroundImage"), System.Drawing.Image)
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
        Me.cmdCANCEL.Location = New System.Drawing.Point(770, 410)
        Me.cmdCANCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(68, 32)
        Me.cmdCANCEL.TabIndex = 15
        Me.cmdCANCEL.Text = "Cancel"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Gray
        Me.cmdOK.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(884, 410)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(116, 32)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "Save"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'grpACTIVESEND
        '
        Me.grpACTIVESEND.Controls.Add(Me.Label14)
        Me.grpACTIVESEND.Controls.Add(Me.txtACTIVE_HOSTADR)
        Me.grpACTIVESEND.Controls.Add(Me.chkACTIVE_SZENE)
        Me.grpACTIVESEND.Controls.Add(Me.chkACTIVE_DALI)
        Me.grpACTIVESEND.Controls.Add(Me.chkACTIVE_MIDI)
        Me.grpACTIVESEND.Controls.Add(Me.chkACTIVE_RS232)
        Me.grpACTIVESEND.Controls.Add(Me.chkACTIVE_TRIGGER)
        Me.grpACTIVESEND.Controls.Add(Me.chkACTIVE_OUTPORT)
        Me.grpACTIVESEND.Controls.Add(Me.chkACTIVE_INPORT)
        Me.grpACTIVESEND.Controls.Add(Me.chkACTIVE_IR)
        Me.grpACTIVESEND.Controls.Add(Me.Label24)
        Me.grpACTIVESEND.Controls.Add(Me.Label25)
        Me.grpACTIVESEND.Controls.Add(Me.Label26)
        Me.grpACTIVESEND.Controls.Add(Me.cmbACTIVEsendMODE)
        Me.grpACTIVESEND.ForeColor = System.Drawing.Color.White
        Me.grpACTIVESEND.Location = New System.Drawing.Point(749, 2)
        Me.grpACTIVESEND.Margin = New System.Windows.Forms.Padding(4)
        Me.grpACTIVESEND.Name = "grpACTIVESEND"
        Me.grpACTIVESEND.Padding = New System.Windows.Forms.Padding(4)
        Me.grpACTIVESEND.Size = New System.Drawing.Size(251, 400)
        Me.grpACTIVESEND.TabIndex = 45
        Me.grpACTIVESEND.TabStop = False
        Me.grpACTIVESEND.Text = "Active send RS485 / RS232"
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(71, 343)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(121, 18)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Range: 225 to 254"
        '
        'txtACTIVE_HOSTADR
        '
        Me.txtACTIVE_HOSTADR.Location = New System.Drawing.Point(8, 340)
        Me.txtACTIVE_HOSTADR.Margin = New System.Windows.Forms.Padding(4)
        Me.txtACTIVE_HOSTADR.Name = "txtACTIVE_HOSTADR"
        Me.txtACTIVE_HOSTADR.Size = New System.Drawing.Size(64, 22)
        Me.txtACTIVE_HOSTADR.TabIndex = 22
        '
        'chkACTIVE_SZENE
        '
        Me.chkACTIVE_SZENE.AutoSize = True
        Me.chkACTIVE_SZENE.Location = New System.Drawing.Point(8, 289)
        Me.chkACTIVE_SZENE.Margin = New System.Windows.Forms.Padding(4)
        Me.chkACTIVE_SZENE.Name = "chkACTIVE_SZENE"
        Me.chkACTIVE_SZENE.Size = New System.Drawing.Size(90, 20)
        Me.chkACTIVE_SZENE.TabIndex = 21
        Me.chkACTIVE_SZENE.Text = "Scene call"
        Me.chkACTIVE_SZENE.UseVisualStyleBackColor = True
        '
        'chkACTIVE_DALI
        '
        Me.chkACTIVE_DALI.AutoSize = True
        Me.chkACTIVE_DALI.Location = New System.Drawing.Point(8, 261)
        Me.chkACTIVE_DALI.Margin = New System.Windows.Forms.Padding(4)
        Me.chkACTIVE_DALI.Name = "chkACTIVE_DALI"
        Me.chkACTIVE_DALI.Size = New System.Drawing.Size(112, 20)
        Me.chkACTIVE_DALI.TabIndex = 20
        Me.chkACTIVE_DALI.Text = "DALI received"
        Me.chkACTIVE_DALI.UseVisualStyleBackColor = True
        '
        'chkACTIVE_MIDI
        '
        Me.chkACTIVE_MIDI.AutoSize = True
        Me.chkACTIVE_MIDI.Location = New System.Drawing.Point(8, 233)
        Me.chkACTIVE_MIDI.Margin = New System.Windows.Forms.Padding(4)
        Me.chkACTIVE_MIDI.Name = "chkACTIVE_MIDI"
        Me.chkACTIVE_MIDI.Size = New System.Drawing.Size(110, 20)
        Me.chkACTIVE_MIDI.TabIndex = 19
        Me.chkACTIVE_MIDI.Text = "MIDI received"
        Me.chkACTIVE_MIDI.UseVisualStyleBackColor = True
        '
        'chkACTIVE_RS232
        '
        Me.chkACTIVE_RS232.AutoSize = True
        Me.chkACTIVE_RS232.Location = New System.Drawing.Point(8, 204)
        Me.chkACTIVE_RS232.Margin = New System.Windows.Forms.Padding(4)
        Me.chkACTIVE_RS232.Name = "chkACTIVE_RS232"
        Me.chkACTIVE_RS232.Size = New System.Drawing.Size(153, 20)
        Me.chkACTIVE_RS232.TabIndex = 18
        Me.chkACTIVE_RS232.Text = "RS232 received data"
        Me.chkACTIVE_RS232.UseVisualStyleBackColor = True
        '
        'chkACTIVE_TRIGGER
        '
        Me.chkACTIVE_TRIGGER.AutoSize = True
        Me.chkACTIVE_TRIGGER.Location = New System.Drawing.Point(8, 176)
        Me.chkACTIVE_TRIGGER.Margin = New System.Windows.Forms.Padding(4)
        Me.chkACTIVE_TRIGGER.Name = "chkACTIVE_TRIGGER"
        Me.chkACTIVE_TRIGGER.Size = New System.Drawing.Size(74, 20)
        Me.chkACTIVE_TRIGGER.TabIndex = 17
        Me.chkACTIVE_TRIGGER.Text = "Trigger "
        Me.chkACTIVE_TRIGGER.UseVisualStyleBackColor = True
        '
        'chkACTIVE_OUTPORT
        '
        Me.chkACTIVE_OUTPORT.AutoSize = True
        Me.chkACTIVE_OUTPORT.Location = New System.Drawing.Point(8, 148)
        Me.chkACTIVE_OUTPORT.Margin = New System.Windows.Forms.Padding(4)
        Me.chkACTIVE_OUTPORT.Name = "chkACTIVE_OUTPORT"
        Me.chkACTIVE_OUTPORT.Size = New System.Drawing.Size(118, 20)
        Me.chkACTIVE_OUTPORT.TabIndex = 16
        Me.chkACTIVE_OUTPORT.Text = "Outport change"
        Me.chkACTIVE_OUTPORT.UseVisualStyleBackColor = True
        '
        'chkACTIVE_INPORT
        '
        Me.chkACTIVE_INPORT.AutoSize = True
        Me.chkACTIVE_INPORT.Location = New System.Drawing.Point(8, 121)
        Me.chkACTIVE_INPORT.Margin = New System.Windows.Forms.Padding(4)
        Me.chkACTIVE_INPORT.Name = "chkACTIVE_INPORT"
        Me.chkACTIVE_INPORT.Size = New System.Drawing.Size(108, 20)
        Me.chkACTIVE_INPORT.TabIndex = 15
        Me.chkACTIVE_INPORT.Text = "Inport change"
        Me.chkACTIVE_INPORT.UseVisualStyleBackColor = True
        '
        'chkACTIVE_IR
        '
        Me.chkACTIVE_IR.AutoSize = True
        Me.chkACTIVE_IR.Location = New System.Drawing.Point(9, 95)
        Me.chkACTIVE_IR.Margin = New System.Windows.Forms.Padding(4)
        Me.chkACTIVE_IR.Name = "chkACTIVE_IR"
        Me.chkACTIVE_IR.Size = New System.Drawing.Size(120, 20)
        Me.chkACTIVE_IR.TabIndex = 14
        Me.chkACTIVE_IR.Text = "Infrared receive"
        Me.chkACTIVE_IR.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(8, 320)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(212, 18)
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "Send to HOST BUS address"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(8, 73)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 16)
        Me.Label25.TabIndex = 7
        Me.Label25.Text = "Events to be sent"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(8, 23)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(116, 16)
        Me.Label26.TabIndex = 5
        Me.Label26.Text = "Active send mode"
        '
        'cmbACTIVEsendMODE
        '
        Me.cmbACTIVEsendMODE.FormattingEnabled = True
        Me.cmbACTIVEsendMODE.Items.AddRange(New Object() {"00-Active send is off", "01-RS485 Send event when requested by HOST", "02-RS485 Send event after any BUS access", "03-RS485 Send event immediately", "16-RS232(P1) no DMX data", "17-RS232(P1) 32CH DMX (1000msek)", "18-RS232(P1) 64CH DMX (1000msek)", "19-RS232(P1) 128CH DMX (1000msek)", "20-RS232(P1) ALL CH DMX (1000msek)"})
        Me.cmbACTIVEsendMODE.Location = New System.Drawing.Point(9, 39)
        Me.cmbACTIVEsendMODE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbACTIVEsendMODE.Name = "cmbACTIVEsendMODE"
        Me.cmbACTIVEsendMODE.Size = New System.Drawing.Size(237, 24)
        Me.cmbACTIVEsendMODE.TabIndex = 2
        '
        'grpSP1
        '
        Me.grpSP1.Controls.Add(Me.Label16)
        Me.grpSP1.Controls.Add(Me.cmbSP1protokoll)
        Me.grpSP1.Controls.Add(Me.Label17)
        Me.grpSP1.Controls.Add(Me.cmbSP1baud)
        Me.grpSP1.ForeColor = System.Drawing.Color.White
        Me.grpSP1.Location = New System.Drawing.Point(506, 2)
        Me.grpSP1.Margin = New System.Windows.Forms.Padding(4)
        Me.grpSP1.Name = "grpSP1"
        Me.grpSP1.Padding = New System.Windows.Forms.Padding(4)
        Me.grpSP1.Size = New System.Drawing.Size(235, 116)
        Me.grpSP1.TabIndex = 46
        Me.grpSP1.TabStop = False
        Me.grpSP1.Text = "Serial PORT 1 setup"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(12, 59)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(61, 16)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Protokoll"
        '
        'cmbSP1protokoll
        '
        Me.cmbSP1protokoll.FormattingEnabled = True
        Me.cmbSP1protokoll.Location = New System.Drawing.Point(12, 79)
        Me.cmbSP1protokoll.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbSP1protokoll.Name = "cmbSP1protokoll"
        Me.cmbSP1protokoll.Size = New System.Drawing.Size(213, 24)
        Me.cmbSP1protokoll.TabIndex = 10
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(9, 14)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 16)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Baud rate"
        '
        'cmbSP1baud
        '
        Me.cmbSP1baud.FormattingEnabled = True
        Me.cmbSP1baud.Location = New System.Drawing.Point(12, 33)
        Me.cmbSP1baud.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbSP1baud.Name = "cmbSP1baud"
        Me.cmbSP1baud.Size = New System.Drawing.Size(213, 24)
        Me.cmbSP1baud.TabIndex = 8
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 1000
        '
        'FrmBASEsettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(1008, 449)
        Me.Controls.Add(Me.grpSP1)
        Me.Controls.Add(Me.grpACTIVESEND)
        Me.Controls.Add(Me.grpSP2)
        Me.Controls.Add(Me.grpADRESS)
        Me.Controls.Add(Me.grpLEDRED)
        Me.Controls.Add(Me.grpRGB)
        Me.Controls.Add(Me.cmdCLEAR)
        Me.Controls.Add(Me.grpXPWM)
        Me.Controls.Add(Me.grpPORTtiming)
        Me.Controls.Add(Me.grpSTARTszene)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBASEsettings"
        Me.Text = "System setup"
        Me.grpSTARTszene.ResumeLayout(False)
        Me.grpSTARTszene.PerformLayout()
        Me.grpPORTtiming.ResumeLayout(False)
        Me.grpPORTtiming.PerformLayout()
        Me.grpXPWM.ResumeLayout(False)
        Me.grpXPWM.PerformLayout()
        Me.grpRGB.ResumeLayout(False)
        Me.grpRGB.PerformLayout()
        Me.grpLEDRED.ResumeLayout(False)
        Me.grpLEDRED.PerformLayout()
        Me.grpADRESS.ResumeLayout(False)
        Me.grpADRESS.PerformLayout()
        Me.grpSP2.ResumeLayout(False)
        Me.grpSP2.PerformLayout()
        Me.grpACTIVESEND.ResumeLayout(False)
        Me.grpACTIVESEND.PerformLayout()
        Me.grpSP1.ResumeLayout(False)
        Me.grpSP1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSCENE As System.Windows.Forms.TextBox
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents grpSTARTszene As System.Windows.Forms.GroupBox
    Friend WithEvents grpPORTtiming As System.Windows.Forms.GroupBox
    Friend WithEvents rbTRIGTIMEon As System.Windows.Forms.RadioButton
    Friend WithEvents rbTRIGTIMEoff As System.Windows.Forms.RadioButton
    Friend WithEvents grpXPWM As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtXDMX8 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtXDMX7 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtXDMX6 As System.Windows.Forms.TextBox
    Friend WithEvents txtXDMX5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtXDMX4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtXDMX3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtXDMX2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtXDMX1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdCLEAR As System.Windows.Forms.Button
    Friend WithEvents grpRGB As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRGBCHANNEL As System.Windows.Forms.TextBox
    Friend WithEvents cmbLEDGREEN As System.Windows.Forms.ComboBox
    Friend WithEvents grpLEDRED As System.Windows.Forms.GroupBox
    Friend WithEvents cmbLEDRED As System.Windows.Forms.ComboBox
    Friend WithEvents txtSYSNAME As System.Windows.Forms.TextBox
    Friend WithEvents grpADRESS As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtADRESS As System.Windows.Forms.TextBox
    Friend WithEvents grpSP2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbSP2protokoll As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbSP2baud As System.Windows.Forms.ComboBox
    Friend WithEvents txtRGBfrequenz As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents grpACTIVESEND As System.Windows.Forms.GroupBox
    Friend WithEvents txtACTIVE_HOSTADR As System.Windows.Forms.TextBox
    Friend WithEvents chkACTIVE_SZENE As System.Windows.Forms.CheckBox
    Friend WithEvents chkACTIVE_DALI As System.Windows.Forms.CheckBox
    Friend WithEvents chkACTIVE_MIDI As System.Windows.Forms.CheckBox
    Friend WithEvents chkACTIVE_RS232 As System.Windows.Forms.CheckBox
    Friend WithEvents chkACTIVE_TRIGGER As System.Windows.Forms.CheckBox
    Friend WithEvents chkACTIVE_OUTPORT As System.Windows.Forms.CheckBox
    Friend WithEvents chkACTIVE_INPORT As System.Windows.Forms.CheckBox
    Friend WithEvents chkACTIVE_IR As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmbACTIVEsendMODE As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cmbLEDBLUE As System.Windows.Forms.ComboBox
    Friend WithEvents grpSP1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbSP1protokoll As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbSP1baud As System.Windows.Forms.ComboBox
    Friend WithEvents txtSP2dmxWINDOW As System.Windows.Forms.TextBox
    Friend WithEvents txtSP2dmxSTART As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbSP2mode As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
End Class
