<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTIMELINE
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTIMELINE))
        Me.rbSCENES = New System.Windows.Forms.RadioButton()
        Me.rbPROGRAMS = New System.Windows.Forms.RadioButton()
        Me.lstCHANNELS = New System.Windows.Forms.ListBox()
        Me.DG = New System.Windows.Forms.DataGridView()
        Me.cmdLOAD = New System.Windows.Forms.Button()
        Me.cmdSTOP = New System.Windows.Forms.Button()
        Me.cmdRESET = New System.Windows.Forms.Button()
        Me.cmdSTART = New System.Windows.Forms.Button()
        Me.cmdSAVE = New System.Windows.Forms.Button()
        Me.cmbLISTE = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbTIME = New System.Windows.Forms.Label()
        Me.lbSTATUS = New System.Windows.Forms.Label()
        Me.tmrREQUEST = New System.Windows.Forms.Timer(Me.components)
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.lbTIMELINEdata = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFILTER = New System.Windows.Forms.TextBox()
        Me.cmdOFFSET = New System.Windows.Forms.Button()
        Me.cmdSELECTall = New System.Windows.Forms.Button()
        Me.cmdDESELECTall = New System.Windows.Forms.Button()
        Me.cmdPLUS50 = New System.Windows.Forms.Button()
        Me.cmdPLUS100 = New System.Windows.Forms.Button()
        Me.cmdMINUS50 = New System.Windows.Forms.Button()
        Me.cmdMINUS100 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtcOFFSET = New System.Windows.Forms.TextBox()
        Me.cmdSHOWdelay = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkEXTERNALcalls = New System.Windows.Forms.CheckBox()
        Me.cmdOPENMEDIA = New System.Windows.Forms.Button()
        Me.DlgFILEOPEN = New System.Windows.Forms.OpenFileDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.cmdFIND = New System.Windows.Forms.Button()
        Me.chkCALL = New System.Windows.Forms.CheckBox()
        Me.CmdCopy = New System.Windows.Forms.Button()
        Me.cmdPASTE = New System.Windows.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbSCENES
        '
        Me.rbSCENES.AutoSize = True
        Me.rbSCENES.Checked = True
        Me.rbSCENES.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSCENES.ForeColor = System.Drawing.Color.Yellow
        Me.rbSCENES.Location = New System.Drawing.Point(763, 155)
        Me.rbSCENES.Name = "rbSCENES"
        Me.rbSCENES.Size = New System.Drawing.Size(66, 19)
        Me.rbSCENES.TabIndex = 83
        Me.rbSCENES.TabStop = True
        Me.rbSCENES.Text = "Scenes"
        Me.rbSCENES.UseVisualStyleBackColor = True
        '
        'rbPROGRAMS
        '
        Me.rbPROGRAMS.AutoSize = True
        Me.rbPROGRAMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPROGRAMS.ForeColor = System.Drawing.Color.Yellow
        Me.rbPROGRAMS.Location = New System.Drawing.Point(835, 155)
        Me.rbPROGRAMS.Name = "rbPROGRAMS"
        Me.rbPROGRAMS.Size = New System.Drawing.Size(79, 19)
        Me.rbPROGRAMS.TabIndex = 79
        Me.rbPROGRAMS.Text = "Programs"
        Me.rbPROGRAMS.UseVisualStyleBackColor = True
        '
        'lstCHANNELS
        '
        Me.lstCHANNELS.FormattingEnabled = True
        Me.lstCHANNELS.Location = New System.Drawing.Point(763, 184)
        Me.lstCHANNELS.Name = "lstCHANNELS"
        Me.lstCHANNELS.Size = New System.Drawing.Size(287, 602)
        Me.lstCHANNELS.TabIndex = 73
        '
        'DG
        '
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.Location = New System.Drawing.Point(106, 12)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(651, 776)
        Me.DG.TabIndex = 69
        '
        'cmdLOAD
        '
        Me.cmdLOAD.BackColor = System.Drawing.Color.Gray
        Me.cmdLOAD.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdLOAD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdLOAD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdLOAD.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdLOAD.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdLOAD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLOAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLOAD.ForeColor = System.Drawing.Color.White
        Me.cmdLOAD.Location = New System.Drawing.Point(960, 24)
        Me.cmdLOAD.Name = "cmdLOAD"
        Me.cmdLOAD.Size = New System.Drawing.Size(90, 35)
        Me.cmdLOAD.TabIndex = 87
        Me.cmdLOAD.Text = "Load"
        Me.cmdLOAD.UseVisualStyleBackColor = False
        '
        'cmdSTOP
        '
        Me.cmdSTOP.BackColor = System.Drawing.Color.Gray
        Me.cmdSTOP.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSTOP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSTOP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSTOP.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdSTOP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSTOP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSTOP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSTOP.ForeColor = System.Drawing.Color.White
        Me.cmdSTOP.Location = New System.Drawing.Point(866, 118)
        Me.cmdSTOP.Name = "cmdSTOP"
        Me.cmdSTOP.Size = New System.Drawing.Size(90, 25)
        Me.cmdSTOP.TabIndex = 86
        Me.cmdSTOP.Text = "STOP"
        Me.cmdSTOP.UseVisualStyleBackColor = False
        '
        'cmdRESET
        '
        Me.cmdRESET.BackColor = System.Drawing.Color.Gray
        Me.cmdRESET.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdRESET.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRESET.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRESET.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdRESET.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdRESET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRESET.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRESET.ForeColor = System.Drawing.Color.White
        Me.cmdRESET.Location = New System.Drawing.Point(962, 118)
        Me.cmdRESET.Name = "cmdRESET"
        Me.cmdRESET.Size = New System.Drawing.Size(90, 25)
        Me.cmdRESET.TabIndex = 85
        Me.cmdRESET.Text = "RESET"
        Me.cmdRESET.UseVisualStyleBackColor = False
        '
        'cmdSTART
        '
        Me.cmdSTART.BackColor = System.Drawing.Color.Gray
        Me.cmdSTART.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSTART.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSTART.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSTART.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdSTART.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSTART.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSTART.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSTART.ForeColor = System.Drawing.Color.White
        Me.cmdSTART.Location = New System.Drawing.Point(770, 118)
        Me.cmdSTART.Name = "cmdSTART"
        Me.cmdSTART.Size = New System.Drawing.Size(90, 25)
        Me.cmdSTART.TabIndex = 72
        Me.cmdSTART.Text = "START"
        Me.cmdSTART.UseVisualStyleBackColor = False
        '
        'cmdSAVE
        '
        Me.cmdSAVE.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVE.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdSAVE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.cmdSAVE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSAVE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVE.ForeColor = System.Drawing.Color.White
        Me.cmdSAVE.Location = New System.Drawing.Point(960, 72)
        Me.cmdSAVE.Name = "cmdSAVE"
        Me.cmdSAVE.Size = New System.Drawing.Size(90, 35)
        Me.cmdSAVE.TabIndex = 70
        Me.cmdSAVE.Text = "Save data"
        Me.cmdSAVE.UseVisualStyleBackColor = False
        '
        'cmbLISTE
        '
        Me.cmbLISTE.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLISTE.FormattingEnabled = True
        Me.cmbLISTE.Items.AddRange(New Object() {"Timeline 1", "Timeline 2", "Timeline 3", "Timeline 4"})
        Me.cmbLISTE.Location = New System.Drawing.Point(763, 28)
        Me.cmbLISTE.Name = "cmbLISTE"
        Me.cmbLISTE.Size = New System.Drawing.Size(193, 26)
        Me.cmbLISTE.TabIndex = 88
        Me.cmbLISTE.Text = "Timeline 1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.Location = New System.Drawing.Point(760, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 15)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "Timeline to edit"
        '
        'lbTIME
        '
        Me.lbTIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTIME.ForeColor = System.Drawing.Color.Yellow
        Me.lbTIME.Location = New System.Drawing.Point(763, 72)
        Me.lbTIME.Name = "lbTIME"
        Me.lbTIME.Size = New System.Drawing.Size(191, 38)
        Me.lbTIME.TabIndex = 90
        Me.lbTIME.Text = "00:00:00"
        '
        'lbSTATUS
        '
        Me.lbSTATUS.AutoSize = True
        Me.lbSTATUS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSTATUS.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbSTATUS.Location = New System.Drawing.Point(760, 57)
        Me.lbSTATUS.Name = "lbSTATUS"
        Me.lbSTATUS.Size = New System.Drawing.Size(101, 15)
        Me.lbSTATUS.TabIndex = 91
        Me.lbSTATUS.Text = "Timeline position"
        '
        'tmrREQUEST
        '
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
        Me.cmdCANCEL.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
        Me.cmdCANCEL.Location = New System.Drawing.Point(3, 741)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(97, 45)
        Me.cmdCANCEL.TabIndex = 92
        Me.cmdCANCEL.Text = "Clear list"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'lbTIMELINEdata
        '
        Me.lbTIMELINEdata.AutoSize = True
        Me.lbTIMELINEdata.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTIMELINEdata.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbTIMELINEdata.Location = New System.Drawing.Point(1, -2)
        Me.lbTIMELINEdata.Name = "lbTIMELINEdata"
        Me.lbTIMELINEdata.Size = New System.Drawing.Size(119, 15)
        Me.lbTIMELINEdata.TabIndex = 93
        Me.lbTIMELINEdata.Text = "Editors timeline data"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label2.Location = New System.Drawing.Point(920, 157)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 15)
        Me.Label2.TabIndex = 94
        Me.Label2.Text = "Filter"
        '
        'txtFILTER
        '
        Me.txtFILTER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFILTER.Location = New System.Drawing.Point(960, 157)
        Me.txtFILTER.Name = "txtFILTER"
        Me.txtFILTER.Size = New System.Drawing.Size(90, 21)
        Me.txtFILTER.TabIndex = 95
        '
        'cmdOFFSET
        '
        Me.cmdOFFSET.BackColor = System.Drawing.Color.Gray
        Me.cmdOFFSET.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdOFFSET.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOFFSET.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOFFSET.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdOFFSET.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdOFFSET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOFFSET.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOFFSET.ForeColor = System.Drawing.Color.White
        Me.cmdOFFSET.Location = New System.Drawing.Point(4, 216)
        Me.cmdOFFSET.Name = "cmdOFFSET"
        Me.cmdOFFSET.Size = New System.Drawing.Size(96, 32)
        Me.cmdOFFSET.TabIndex = 97
        Me.cmdOFFSET.Text = "Enter Offset"
        Me.cmdOFFSET.UseVisualStyleBackColor = False
        '
        'cmdSELECTall
        '
        Me.cmdSELECTall.BackColor = System.Drawing.Color.Gray
        Me.cmdSELECTall.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSELECTall.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSELECTall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSELECTall.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdSELECTall.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSELECTall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSELECTall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSELECTall.ForeColor = System.Drawing.Color.White
        Me.cmdSELECTall.Location = New System.Drawing.Point(4, 72)
        Me.cmdSELECTall.Name = "cmdSELECTall"
        Me.cmdSELECTall.Size = New System.Drawing.Size(97, 22)
        Me.cmdSELECTall.TabIndex = 99
        Me.cmdSELECTall.Text = "Select all"
        Me.cmdSELECTall.UseVisualStyleBackColor = False
        '
        'cmdDESELECTall
        '
        Me.cmdDESELECTall.BackColor = System.Drawing.Color.Gray
        Me.cmdDESELECTall.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdDESELECTall.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDESELECTall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDESELECTall.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdDESELECTall.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdDESELECTall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDESELECTall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDESELECTall.ForeColor = System.Drawing.Color.White
        Me.cmdDESELECTall.Location = New System.Drawing.Point(4, 100)
        Me.cmdDESELECTall.Name = "cmdDESELECTall"
        Me.cmdDESELECTall.Size = New System.Drawing.Size(97, 22)
        Me.cmdDESELECTall.TabIndex = 100
        Me.cmdDESELECTall.Text = "Deselect"
        Me.cmdDESELECTall.UseVisualStyleBackColor = False
        '
        'cmdPLUS50
        '
        Me.cmdPLUS50.BackColor = System.Drawing.Color.Gray
        Me.cmdPLUS50.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdPLUS50.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPLUS50.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPLUS50.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdPLUS50.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPLUS50.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPLUS50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPLUS50.ForeColor = System.Drawing.Color.White
        Me.cmdPLUS50.Location = New System.Drawing.Point(4, 324)
        Me.cmdPLUS50.Name = "cmdPLUS50"
        Me.cmdPLUS50.Size = New System.Drawing.Size(96, 24)
        Me.cmdPLUS50.TabIndex = 102
        Me.cmdPLUS50.Text = "+50ms"
        Me.cmdPLUS50.UseVisualStyleBackColor = False
        '
        'cmdPLUS100
        '
        Me.cmdPLUS100.BackColor = System.Drawing.Color.Gray
        Me.cmdPLUS100.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdPLUS100.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPLUS100.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPLUS100.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdPLUS100.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPLUS100.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPLUS100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPLUS100.ForeColor = System.Drawing.Color.White
        Me.cmdPLUS100.Location = New System.Drawing.Point(4, 354)
        Me.cmdPLUS100.Name = "cmdPLUS100"
        Me.cmdPLUS100.Size = New System.Drawing.Size(97, 24)
        Me.cmdPLUS100.TabIndex = 103
        Me.cmdPLUS100.Text = "+100ms"
        Me.cmdPLUS100.UseVisualStyleBackColor = False
        '
        'cmdMINUS50
        '
        Me.cmdMINUS50.BackColor = System.Drawing.Color.Gray
        Me.cmdMINUS50.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdMINUS50.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMINUS50.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMINUS50.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdMINUS50.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdMINUS50.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMINUS50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMINUS50.ForeColor = System.Drawing.Color.White
        Me.cmdMINUS50.Location = New System.Drawing.Point(4, 294)
        Me.cmdMINUS50.Name = "cmdMINUS50"
        Me.cmdMINUS50.Size = New System.Drawing.Size(96, 24)
        Me.cmdMINUS50.TabIndex = 104
        Me.cmdMINUS50.Text = "-50ms"
        Me.cmdMINUS50.UseVisualStyleBackColor = False
        '
        'cmdMINUS100
        '
        Me.cmdMINUS100.BackColor = System.Drawing.Color.Gray
        Me.cmdMINUS100.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdMINUS100.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMINUS100.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMINUS100.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdMINUS100.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdMINUS100.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMINUS100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMINUS100.ForeColor = System.Drawing.Color.White
        Me.cmdMINUS100.Location = New System.Drawing.Point(4, 264)
        Me.cmdMINUS100.Name = "cmdMINUS100"
        Me.cmdMINUS100.Size = New System.Drawing.Size(96, 24)
        Me.cmdMINUS100.TabIndex = 105
        Me.cmdMINUS100.Text = "-100ms"
        Me.cmdMINUS100.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label5.Location = New System.Drawing.Point(5, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 15)
        Me.Label5.TabIndex = 109
        Me.Label5.Text = "Click offset"
        '
        'txtcOFFSET
        '
        Me.txtcOFFSET.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcOFFSET.Location = New System.Drawing.Point(4, 146)
        Me.txtcOFFSET.Name = "txtcOFFSET"
        Me.txtcOFFSET.Size = New System.Drawing.Size(48, 21)
        Me.txtcOFFSET.TabIndex = 108
        Me.txtcOFFSET.Text = "0"
        Me.txtcOFFSET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdSHOWdelay
        '
        Me.cmdSHOWdelay.BackColor = System.Drawing.Color.Gray
        Me.cmdSHOWdelay.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSHOWdelay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSHOWdelay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSHOWdelay.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdSHOWdelay.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSHOWdelay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSHOWdelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSHOWdelay.ForeColor = System.Drawing.Color.White
        Me.cmdSHOWdelay.Location = New System.Drawing.Point(4, 173)
        Me.cmdSHOWdelay.Name = "cmdSHOWdelay"
        Me.cmdSHOWdelay.Size = New System.Drawing.Size(96, 37)
        Me.cmdSHOWdelay.TabIndex = 110
        Me.cmdSHOWdelay.Text = "Show delay"
        Me.cmdSHOWdelay.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label7.Location = New System.Drawing.Point(57, 146)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 15)
        Me.Label7.TabIndex = 113
        Me.Label7.Text = "ms"
        '
        'chkEXTERNALcalls
        '
        Me.chkEXTERNALcalls.ForeColor = System.Drawing.Color.White
        Me.chkEXTERNALcalls.Location = New System.Drawing.Point(4, 384)
        Me.chkEXTERNALcalls.Name = "chkEXTERNALcalls"
        Me.chkEXTERNALcalls.Size = New System.Drawing.Size(96, 49)
        Me.chkEXTERNALcalls.TabIndex = 114
        Me.chkEXTERNALcalls.Text = "Add szene clicks from editor"
        Me.chkEXTERNALcalls.UseVisualStyleBackColor = True
        '
        'cmdOPENMEDIA
        '
        Me.cmdOPENMEDIA.BackColor = System.Drawing.Color.Gray
        Me.cmdOPENMEDIA.BackgroundImage = My.Resources.Resources.Button_Grün_Blau
        Me.cmdOPENMEDIA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOPENMEDIA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOPENMEDIA.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdOPENMEDIA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdOPENMEDIA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOPENMEDIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOPENMEDIA.ForeColor = System.Drawing.Color.White
        Me.cmdOPENMEDIA.Location = New System.Drawing.Point(4, 16)
        Me.cmdOPENMEDIA.Name = "cmdOPENMEDIA"
        Me.cmdOPENMEDIA.Size = New System.Drawing.Size(97, 43)
        Me.cmdOPENMEDIA.TabIndex = 116
        Me.cmdOPENMEDIA.Text = "Media Player"
        Me.cmdOPENMEDIA.UseVisualStyleBackColor = False
        '
        'DlgFILEOPEN
        '
        Me.DlgFILEOPEN.FileName = "OpenFileDialog1"
        '
        'cmdFIND
        '
        Me.cmdFIND.BackColor = System.Drawing.Color.Gray
        Me.cmdFIND.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdFIND.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFIND.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFIND.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdFIND.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdFIND.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFIND.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFIND.ForeColor = System.Drawing.Color.White
        Me.cmdFIND.Location = New System.Drawing.Point(3, 479)
        Me.cmdFIND.Name = "cmdFIND"
        Me.cmdFIND.Size = New System.Drawing.Size(97, 24)
        Me.cmdFIND.TabIndex = 120
        Me.cmdFIND.Text = "Find"
        Me.cmdFIND.UseVisualStyleBackColor = False
        '
        'chkCALL
        '
        Me.chkCALL.ForeColor = System.Drawing.Color.White
        Me.chkCALL.Location = New System.Drawing.Point(3, 430)
        Me.chkCALL.Name = "chkCALL"
        Me.chkCALL.Size = New System.Drawing.Size(102, 52)
        Me.chkCALL.TabIndex = 119
        Me.chkCALL.Text = "Call scene by click while stopped"
        Me.chkCALL.UseVisualStyleBackColor = True
        '
        'CmdCopy
        '
        Me.CmdCopy.BackColor = System.Drawing.Color.Gray
        Me.CmdCopy.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdCopy.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCopy.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.CmdCopy.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CmdCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCopy.ForeColor = System.Drawing.Color.White
        Me.CmdCopy.Location = New System.Drawing.Point(3, 622)
        Me.CmdCopy.Name = "CmdCopy"
        Me.CmdCopy.Size = New System.Drawing.Size(97, 40)
        Me.CmdCopy.TabIndex = 121
        Me.CmdCopy.Text = "Copy to Clipboard"
        Me.CmdCopy.UseVisualStyleBackColor = False
        '
        'cmdPASTE
        '
        Me.cmdPASTE.BackColor = System.Drawing.Color.Gray
        Me.cmdPASTE.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdPASTE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPASTE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPASTE.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdPASTE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPASTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPASTE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPASTE.ForeColor = System.Drawing.Color.White
        Me.cmdPASTE.Location = New System.Drawing.Point(3, 668)
        Me.cmdPASTE.Name = "cmdPASTE"
        Me.cmdPASTE.Size = New System.Drawing.Size(97, 39)
        Me.cmdPASTE.TabIndex = 122
        Me.cmdPASTE.Text = "Paste from Clipboard"
        Me.cmdPASTE.UseVisualStyleBackColor = False
        '
        'FrmTIMELINE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(1062, 800)
        Me.Controls.Add(Me.cmdPASTE)
        Me.Controls.Add(Me.CmdCopy)
        Me.Controls.Add(Me.cmdFIND)
        Me.Controls.Add(Me.chkCALL)
        Me.Controls.Add(Me.cmdOPENMEDIA)
        Me.Controls.Add(Me.chkEXTERNALcalls)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmdSHOWdelay)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtcOFFSET)
        Me.Controls.Add(Me.cmdMINUS100)
        Me.Controls.Add(Me.cmdMINUS50)
        Me.Controls.Add(Me.cmdPLUS100)
        Me.Controls.Add(Me.cmdPLUS50)
        Me.Controls.Add(Me.cmdDESELECTall)
        Me.Controls.Add(Me.cmdSELECTall)
        Me.Controls.Add(Me.cmdOFFSET)
        Me.Controls.Add(Me.txtFILTER)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbTIMELINEdata)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.lbSTATUS)
        Me.Controls.Add(Me.lbTIME)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbLISTE)
        Me.Controls.Add(Me.cmdLOAD)
        Me.Controls.Add(Me.cmdSTOP)
        Me.Controls.Add(Me.cmdRESET)
        Me.Controls.Add(Me.rbSCENES)
        Me.Controls.Add(Me.rbPROGRAMS)
        Me.Controls.Add(Me.lstCHANNELS)
        Me.Controls.Add(Me.cmdSTART)
        Me.Controls.Add(Me.cmdSAVE)
        Me.Controls.Add(Me.DG)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmTIMELINE"
        Me.Text = "Timeline Editor"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdLOAD As System.Windows.Forms.Button
    Friend WithEvents cmdSTOP As System.Windows.Forms.Button
    Friend WithEvents cmdRESET As System.Windows.Forms.Button
    Friend WithEvents rbSCENES As System.Windows.Forms.RadioButton
    Friend WithEvents rbPROGRAMS As System.Windows.Forms.RadioButton
    Friend WithEvents lstCHANNELS As System.Windows.Forms.ListBox
    Friend WithEvents cmdSTART As System.Windows.Forms.Button
    Friend WithEvents cmdSAVE As System.Windows.Forms.Button
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents cmbLISTE As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbTIME As System.Windows.Forms.Label
    Friend WithEvents lbSTATUS As System.Windows.Forms.Label
    Friend WithEvents tmrREQUEST As System.Windows.Forms.Timer
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents lbTIMELINEdata As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFILTER As System.Windows.Forms.TextBox
    Friend WithEvents cmdOFFSET As System.Windows.Forms.Button
    Friend WithEvents cmdSELECTall As System.Windows.Forms.Button
    Friend WithEvents cmdDESELECTall As System.Windows.Forms.Button
    Friend WithEvents cmdPLUS50 As System.Windows.Forms.Button
    Friend WithEvents cmdPLUS100 As System.Windows.Forms.Button
    Friend WithEvents cmdMINUS50 As System.Windows.Forms.Button
    Friend WithEvents cmdMINUS100 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtcOFFSET As System.Windows.Forms.TextBox
    Friend WithEvents cmdSHOWdelay As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkEXTERNALcalls As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOPENMEDIA As System.Windows.Forms.Button
    Friend WithEvents DlgFILEOPEN As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents cmdFIND As System.Windows.Forms.Button
    Friend WithEvents chkCALL As System.Windows.Forms.CheckBox
    Friend WithEvents CmdCopy As System.Windows.Forms.Button
    Friend WithEvents cmdPASTE As System.Windows.Forms.Button
End Class
