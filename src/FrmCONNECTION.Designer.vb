<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCONNECTION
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCONNECTION))
        Me.tvCONNECTIONS = New System.Windows.Forms.TreeView()
        Me.lbINFO = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdSCAN = New System.Windows.Forms.Button()
        Me.BtnOFFLINEINFO = New System.Windows.Forms.Button()
        Me.Lb_IPINFO = New System.Windows.Forms.Label()
        Me.lbOWN_IP = New System.Windows.Forms.Label()
        Me.cmdSENDCONFIG = New System.Windows.Forms.Button()
        Me.CmdAddNonListedIp = New System.Windows.Forms.Button()
        Me.cmdSEND_DATA = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtGATEWAY = New System.Windows.Forms.TextBox()
        Me.lbGATEWAY = New System.Windows.Forms.Label()
        Me.txtSUBNET = New System.Windows.Forms.TextBox()
        Me.lbDevInfo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPORT = New System.Windows.Forms.TextBox()
        Me.lbPORT = New System.Windows.Forms.Label()
        Me.txtIP_ADDRESS = New System.Windows.Forms.TextBox()
        Me.lbIP = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GrpOpen = New System.Windows.Forms.GroupBox()
        Me.GrpConfigure = New System.Windows.Forms.GroupBox()
        Me.rbOPTION1 = New System.Windows.Forms.RadioButton()
        Me.rbOPTION0 = New System.Windows.Forms.RadioButton()
        Me.rbOPTION2 = New System.Windows.Forms.RadioButton()
        Me.tmrCLOSE_Configuration = New System.Windows.Forms.Timer(Me.components)
        Me.GrpOpen.SuspendLayout()
        Me.GrpConfigure.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvCONNECTIONS
        '
        Me.tvCONNECTIONS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvCONNECTIONS.Location = New System.Drawing.Point(3, 18)
        Me.tvCONNECTIONS.Margin = New System.Windows.Forms.Padding(4)
        Me.tvCONNECTIONS.Name = "tvCONNECTIONS"
        Me.tvCONNECTIONS.Size = New System.Drawing.Size(341, 384)
        Me.tvCONNECTIONS.TabIndex = 38
        '
        'lbINFO
        '
        Me.lbINFO.AllowDrop = True
        Me.lbINFO.ForeColor = System.Drawing.Color.Yellow
        Me.lbINFO.Location = New System.Drawing.Point(-1, 2)
        Me.lbINFO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbINFO.Name = "lbINFO"
        Me.lbINFO.Size = New System.Drawing.Size(346, 18)
        Me.lbINFO.TabIndex = 39
        Me.lbINFO.Text = "Devices found by network search"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'cmdSCAN
        '
        Me.cmdSCAN.BackColor = System.Drawing.Color.Gray
        Me.cmdSCAN.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdSCAN.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSCAN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSCAN.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdSCAN.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdSCAN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSCAN.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSCAN.ForeColor = System.Drawing.Color.White
        Me.cmdSCAN.Location = New System.Drawing.Point(7, 22)
        Me.cmdSCAN.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSCAN.Name = "cmdSCAN"
        Me.cmdSCAN.Size = New System.Drawing.Size(120, 42)
        Me.cmdSCAN.TabIndex = 13
        Me.cmdSCAN.Text = "Scan connections"
        Me.cmdSCAN.UseVisualStyleBackColor = False
        '
        'BtnOFFLINEINFO
        '
        Me.BtnOFFLINEINFO.BackColor = System.Drawing.Color.Gray
        Me.BtnOFFLINEINFO.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.BtnOFFLINEINFO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtnOFFLINEINFO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOFFLINEINFO.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.BtnOFFLINEINFO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.BtnOFFLINEINFO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOFFLINEINFO.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnOFFLINEINFO.ForeColor = System.Drawing.Color.White
        Me.BtnOFFLINEINFO.Location = New System.Drawing.Point(2, 406)
        Me.BtnOFFLINEINFO.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnOFFLINEINFO.Name = "BtnOFFLINEINFO"
        Me.BtnOFFLINEINFO.Size = New System.Drawing.Size(341, 28)
        Me.BtnOFFLINEINFO.TabIndex = 52
        Me.BtnOFFLINEINFO.Text = "Read  offline editing  infos"
        Me.BtnOFFLINEINFO.UseVisualStyleBackColor = False
        '
        'Lb_IPINFO
        '
        Me.Lb_IPINFO.BackColor = System.Drawing.Color.Black
        Me.Lb_IPINFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb_IPINFO.ForeColor = System.Drawing.Color.Red
        Me.Lb_IPINFO.Location = New System.Drawing.Point(1, 368)
        Me.Lb_IPINFO.Name = "Lb_IPINFO"
        Me.Lb_IPINFO.Size = New System.Drawing.Size(343, 34)
        Me.Lb_IPINFO.TabIndex = 53
        Me.Lb_IPINFO.Text = "Red marked controllers are out of this network range (IP bytes. 1 to 3 do not mat" & _
    "ch)"
        Me.Lb_IPINFO.Visible = False
        '
        'lbOWN_IP
        '
        Me.lbOWN_IP.AllowDrop = True
        Me.lbOWN_IP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOWN_IP.ForeColor = System.Drawing.Color.Yellow
        Me.lbOWN_IP.Location = New System.Drawing.Point(7, 173)
        Me.lbOWN_IP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbOWN_IP.Name = "lbOWN_IP"
        Me.lbOWN_IP.Size = New System.Drawing.Size(120, 79)
        Me.lbOWN_IP.TabIndex = 54
        Me.lbOWN_IP.Text = "IP address"
        '
        'cmdSENDCONFIG
        '
        Me.cmdSENDCONFIG.BackColor = System.Drawing.Color.Gray
        Me.cmdSENDCONFIG.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSENDCONFIG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSENDCONFIG.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdSENDCONFIG.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdSENDCONFIG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSENDCONFIG.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSENDCONFIG.ForeColor = System.Drawing.Color.White
        Me.cmdSENDCONFIG.Location = New System.Drawing.Point(7, 120)
        Me.cmdSENDCONFIG.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSENDCONFIG.Name = "cmdSENDCONFIG"
        Me.cmdSENDCONFIG.Size = New System.Drawing.Size(120, 40)
        Me.cmdSENDCONFIG.TabIndex = 55
        Me.cmdSENDCONFIG.Text = "Change IP / Configuration"
        Me.cmdSENDCONFIG.UseVisualStyleBackColor = False
        '
        'CmdAddNonListedIp
        '
        Me.CmdAddNonListedIp.BackColor = System.Drawing.Color.Gray
        Me.CmdAddNonListedIp.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdAddNonListedIp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAddNonListedIp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAddNonListedIp.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.CmdAddNonListedIp.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.CmdAddNonListedIp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAddNonListedIp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAddNonListedIp.ForeColor = System.Drawing.Color.White
        Me.CmdAddNonListedIp.Location = New System.Drawing.Point(5, 72)
        Me.CmdAddNonListedIp.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdAddNonListedIp.Name = "CmdAddNonListedIp"
        Me.CmdAddNonListedIp.Size = New System.Drawing.Size(120, 40)
        Me.CmdAddNonListedIp.TabIndex = 56
        Me.CmdAddNonListedIp.Text = "Add IP to connect non listed device"
        Me.CmdAddNonListedIp.UseVisualStyleBackColor = False
        '
        'cmdSEND_DATA
        '
        Me.cmdSEND_DATA.BackColor = System.Drawing.Color.Gray
        Me.cmdSEND_DATA.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdSEND_DATA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSEND_DATA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSEND_DATA.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdSEND_DATA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdSEND_DATA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSEND_DATA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSEND_DATA.ForeColor = System.Drawing.Color.White
        Me.cmdSEND_DATA.Location = New System.Drawing.Point(164, 303)
        Me.cmdSEND_DATA.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSEND_DATA.Name = "cmdSEND_DATA"
        Me.cmdSEND_DATA.Size = New System.Drawing.Size(131, 31)
        Me.cmdSEND_DATA.TabIndex = 71
        Me.cmdSEND_DATA.Text = "Send configuration"
        Me.cmdSEND_DATA.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AllowDrop = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Orange
        Me.Label4.Location = New System.Drawing.Point(8, 338)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(288, 81)
        Me.Label4.TabIndex = 66
        Me.Label4.Text = "Please note, if the destination device is password protected, you can not reconfi" & _
    "gure IP. (Therfore use DMXface with USB and Config Tool for LAN-LCD or NET devic" & _
    "es)"
        '
        'txtGATEWAY
        '
        Me.txtGATEWAY.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGATEWAY.Location = New System.Drawing.Point(149, 238)
        Me.txtGATEWAY.Name = "txtGATEWAY"
        Me.txtGATEWAY.Size = New System.Drawing.Size(146, 26)
        Me.txtGATEWAY.TabIndex = 65
        '
        'lbGATEWAY
        '
        Me.lbGATEWAY.AllowDrop = True
        Me.lbGATEWAY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbGATEWAY.ForeColor = System.Drawing.Color.Yellow
        Me.lbGATEWAY.Location = New System.Drawing.Point(8, 233)
        Me.lbGATEWAY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbGATEWAY.Name = "lbGATEWAY"
        Me.lbGATEWAY.Size = New System.Drawing.Size(138, 38)
        Me.lbGATEWAY.TabIndex = 64
        Me.lbGATEWAY.Text = "Gateway IP"
        Me.lbGATEWAY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSUBNET
        '
        Me.txtSUBNET.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSUBNET.Location = New System.Drawing.Point(149, 206)
        Me.txtSUBNET.Name = "txtSUBNET"
        Me.txtSUBNET.Size = New System.Drawing.Size(146, 26)
        Me.txtSUBNET.TabIndex = 63
        '
        'lbDevInfo
        '
        Me.lbDevInfo.AllowDrop = True
        Me.lbDevInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDevInfo.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbDevInfo.Location = New System.Drawing.Point(5, 18)
        Me.lbDevInfo.Name = "lbDevInfo"
        Me.lbDevInfo.Size = New System.Drawing.Size(290, 35)
        Me.lbDevInfo.TabIndex = 62
        Me.lbDevInfo.Text = "Select a device from the list"
        '
        'Label2
        '
        Me.Label2.AllowDrop = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Yellow
        Me.Label2.Location = New System.Drawing.Point(7, 212)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(139, 18)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Subnet Mask"
        '
        'txtPORT
        '
        Me.txtPORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPORT.Location = New System.Drawing.Point(149, 270)
        Me.txtPORT.Name = "txtPORT"
        Me.txtPORT.Size = New System.Drawing.Size(146, 26)
        Me.txtPORT.TabIndex = 60
        '
        'lbPORT
        '
        Me.lbPORT.AllowDrop = True
        Me.lbPORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPORT.ForeColor = System.Drawing.Color.Yellow
        Me.lbPORT.Location = New System.Drawing.Point(7, 276)
        Me.lbPORT.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbPORT.Name = "lbPORT"
        Me.lbPORT.Size = New System.Drawing.Size(135, 18)
        Me.lbPORT.TabIndex = 59
        Me.lbPORT.Text = "Communication Port"
        '
        'txtIP_ADDRESS
        '
        Me.txtIP_ADDRESS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIP_ADDRESS.Location = New System.Drawing.Point(149, 174)
        Me.txtIP_ADDRESS.Name = "txtIP_ADDRESS"
        Me.txtIP_ADDRESS.Size = New System.Drawing.Size(146, 26)
        Me.txtIP_ADDRESS.TabIndex = 58
        '
        'lbIP
        '
        Me.lbIP.AllowDrop = True
        Me.lbIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIP.ForeColor = System.Drawing.Color.Yellow
        Me.lbIP.Location = New System.Drawing.Point(7, 180)
        Me.lbIP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbIP.Name = "lbIP"
        Me.lbIP.Size = New System.Drawing.Size(139, 18)
        Me.lbIP.TabIndex = 57
        Me.lbIP.Text = "IP Address"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Gray
        Me.cmdCancel.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(10, 303)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(136, 31)
        Me.cmdCancel.TabIndex = 72
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'GrpOpen
        '
        Me.GrpOpen.Controls.Add(Me.cmdSCAN)
        Me.GrpOpen.Controls.Add(Me.CmdAddNonListedIp)
        Me.GrpOpen.Controls.Add(Me.cmdSENDCONFIG)
        Me.GrpOpen.Controls.Add(Me.lbOWN_IP)
        Me.GrpOpen.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GrpOpen.Location = New System.Drawing.Point(350, 12)
        Me.GrpOpen.Name = "GrpOpen"
        Me.GrpOpen.Size = New System.Drawing.Size(132, 422)
        Me.GrpOpen.TabIndex = 73
        Me.GrpOpen.TabStop = False
        Me.GrpOpen.Text = "Network open"
        '
        'GrpConfigure
        '
        Me.GrpConfigure.Controls.Add(Me.rbOPTION1)
        Me.GrpConfigure.Controls.Add(Me.rbOPTION0)
        Me.GrpConfigure.Controls.Add(Me.rbOPTION2)
        Me.GrpConfigure.Controls.Add(Me.lbDevInfo)
        Me.GrpConfigure.Controls.Add(Me.txtIP_ADDRESS)
        Me.GrpConfigure.Controls.Add(Me.cmdCancel)
        Me.GrpConfigure.Controls.Add(Me.lbIP)
        Me.GrpConfigure.Controls.Add(Me.cmdSEND_DATA)
        Me.GrpConfigure.Controls.Add(Me.lbPORT)
        Me.GrpConfigure.Controls.Add(Me.txtPORT)
        Me.GrpConfigure.Controls.Add(Me.Label2)
        Me.GrpConfigure.Controls.Add(Me.txtSUBNET)
        Me.GrpConfigure.Controls.Add(Me.lbGATEWAY)
        Me.GrpConfigure.Controls.Add(Me.Label4)
        Me.GrpConfigure.Controls.Add(Me.txtGATEWAY)
        Me.GrpConfigure.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GrpConfigure.Location = New System.Drawing.Point(488, 12)
        Me.GrpConfigure.Name = "GrpConfigure"
        Me.GrpConfigure.Size = New System.Drawing.Size(302, 422)
        Me.GrpConfigure.TabIndex = 74
        Me.GrpConfigure.TabStop = False
        Me.GrpConfigure.Text = "Change configuration"
        '
        'rbOPTION1
        '
        Me.rbOPTION1.Location = New System.Drawing.Point(6, 91)
        Me.rbOPTION1.Name = "rbOPTION1"
        Me.rbOPTION1.Size = New System.Drawing.Size(270, 38)
        Me.rbOPTION1.TabIndex = 80
        Me.rbOPTION1.TabStop = True
        Me.rbOPTION1.Text = "LAN-LCD / NETio module with LCD client configuration"
        Me.rbOPTION1.UseVisualStyleBackColor = True
        '
        'rbOPTION0
        '
        Me.rbOPTION0.Location = New System.Drawing.Point(6, 56)
        Me.rbOPTION0.Name = "rbOPTION0"
        Me.rbOPTION0.Size = New System.Drawing.Size(270, 38)
        Me.rbOPTION0.TabIndex = 79
        Me.rbOPTION0.TabStop = True
        Me.rbOPTION0.Text = "LAN-LCD / NETio module with MODBUS 9600 baud configuration"
        Me.rbOPTION0.UseVisualStyleBackColor = True
        '
        'rbOPTION2
        '
        Me.rbOPTION2.Location = New System.Drawing.Point(6, 130)
        Me.rbOPTION2.Name = "rbOPTION2"
        Me.rbOPTION2.Size = New System.Drawing.Size(289, 38)
        Me.rbOPTION2.TabIndex = 78
        Me.rbOPTION2.TabStop = True
        Me.rbOPTION2.Text = "LAN-LCD / NETio / NETdmx module with RS485 server configuration"
        Me.rbOPTION2.UseVisualStyleBackColor = True
        '
        'tmrCLOSE_Configuration
        '
        Me.tmrCLOSE_Configuration.Interval = 2000
        '
        'FrmCONNECTION
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(796, 437)
        Me.Controls.Add(Me.GrpConfigure)
        Me.Controls.Add(Me.GrpOpen)
        Me.Controls.Add(Me.Lb_IPINFO)
        Me.Controls.Add(Me.BtnOFFLINEINFO)
        Me.Controls.Add(Me.tvCONNECTIONS)
        Me.Controls.Add(Me.lbINFO)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCONNECTION"
        Me.Text = "Select Connection"
        Me.GrpOpen.ResumeLayout(False)
        Me.GrpConfigure.ResumeLayout(False)
        Me.GrpConfigure.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSCAN As System.Windows.Forms.Button
    Friend WithEvents tvCONNECTIONS As System.Windows.Forms.TreeView
    Friend WithEvents lbINFO As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BtnOFFLINEINFO As System.Windows.Forms.Button
    Friend WithEvents Lb_IPINFO As System.Windows.Forms.Label
    Friend WithEvents lbOWN_IP As System.Windows.Forms.Label
    Friend WithEvents cmdSENDCONFIG As System.Windows.Forms.Button
    Friend WithEvents CmdAddNonListedIp As System.Windows.Forms.Button
    Friend WithEvents cmdSEND_DATA As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtGATEWAY As System.Windows.Forms.TextBox
    Friend WithEvents lbGATEWAY As System.Windows.Forms.Label
    Friend WithEvents txtSUBNET As System.Windows.Forms.TextBox
    Friend WithEvents lbDevInfo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPORT As System.Windows.Forms.TextBox
    Friend WithEvents lbPORT As System.Windows.Forms.Label
    Friend WithEvents txtIP_ADDRESS As System.Windows.Forms.TextBox
    Friend WithEvents lbIP As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GrpOpen As System.Windows.Forms.GroupBox
    Friend WithEvents GrpConfigure As System.Windows.Forms.GroupBox
    Friend WithEvents rbOPTION1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbOPTION0 As System.Windows.Forms.RadioButton
    Friend WithEvents rbOPTION2 As System.Windows.Forms.RadioButton
    Friend WithEvents tmrCLOSE_Configuration As System.Windows.Forms.Timer
End Class
