<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNETWORKsetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNETWORKsetup))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtIPADDRESS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtGATEWAY = New System.Windows.Forms.TextBox()
        Me.txtSUBNET = New System.Windows.Forms.TextBox()
        Me.cmdNWLINK = New System.Windows.Forms.Button()
        Me.lbNWGstatus = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dtxtPORT = New System.Windows.Forms.TextBox()
        Me.dcmbPROTOKOLL = New System.Windows.Forms.ComboBox()
        Me.dlbNUMMER = New System.Windows.Forms.Label()
        Me.dtxtSTATUS = New System.Windows.Forms.TextBox()
        Me.dcmbUSAGE = New System.Windows.Forms.ComboBox()
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.dcmdAPPLY = New System.Windows.Forms.Button()
        Me.cmdAPPLYnetwork = New System.Windows.Forms.Button()
        Me.lbMACadresse = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.dtxtIPADR = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(24, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "IP address"
        '
        'txtIPADDRESS
        '
        Me.txtIPADDRESS.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIPADDRESS.Location = New System.Drawing.Point(149, 17)
        Me.txtIPADDRESS.Name = "txtIPADDRESS"
        Me.txtIPADDRESS.Size = New System.Drawing.Size(134, 24)
        Me.txtIPADDRESS.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(24, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Gateway address"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(24, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "SUBNET mask"
        '
        'txtGATEWAY
        '
        Me.txtGATEWAY.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGATEWAY.ForeColor = System.Drawing.Color.Black
        Me.txtGATEWAY.Location = New System.Drawing.Point(149, 47)
        Me.txtGATEWAY.Name = "txtGATEWAY"
        Me.txtGATEWAY.Size = New System.Drawing.Size(134, 24)
        Me.txtGATEWAY.TabIndex = 4
        '
        'txtSUBNET
        '
        Me.txtSUBNET.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSUBNET.Location = New System.Drawing.Point(149, 78)
        Me.txtSUBNET.Name = "txtSUBNET"
        Me.txtSUBNET.Size = New System.Drawing.Size(134, 24)
        Me.txtSUBNET.TabIndex = 5
        '
        'cmdNWLINK
        '
        Me.cmdNWLINK.BackColor = System.Drawing.Color.Red
        Me.cmdNWLINK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNWLINK.Location = New System.Drawing.Point(467, 20)
        Me.cmdNWLINK.Name = "cmdNWLINK"
        Me.cmdNWLINK.Size = New System.Drawing.Size(35, 20)
        Me.cmdNWLINK.TabIndex = 6
        Me.cmdNWLINK.UseVisualStyleBackColor = False
        '
        'lbNWGstatus
        '
        Me.lbNWGstatus.AutoSize = True
        Me.lbNWGstatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNWGstatus.ForeColor = System.Drawing.Color.White
        Me.lbNWGstatus.Location = New System.Drawing.Point(299, 21)
        Me.lbNWGstatus.Name = "lbNWGstatus"
        Me.lbNWGstatus.Size = New System.Drawing.Size(95, 16)
        Me.lbNWGstatus.TabIndex = 7
        Me.lbNWGstatus.Text = "Network status"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(5, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Nr."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(206, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Port "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(36, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Protocoll"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(670, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 16)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Status"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(386, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 16)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Usage"
        '
        'dtxtPORT
        '
        Me.dtxtPORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtPORT.Location = New System.Drawing.Point(209, 138)
        Me.dtxtPORT.Name = "dtxtPORT"
        Me.dtxtPORT.Size = New System.Drawing.Size(62, 22)
        Me.dtxtPORT.TabIndex = 14
        Me.dtxtPORT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dcmbPROTOKOLL
        '
        Me.dcmbPROTOKOLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dcmbPROTOKOLL.FormattingEnabled = True
        Me.dcmbPROTOKOLL.Items.AddRange(New Object() {"00 - SOCKET OFF", "01 - TCP SERVER", "02 - TCP CLIENT", "03 - UDP SERVER", "04 - UDP CLIENT"})
        Me.dcmbPROTOKOLL.Location = New System.Drawing.Point(39, 137)
        Me.dcmbPROTOKOLL.Name = "dcmbPROTOKOLL"
        Me.dcmbPROTOKOLL.Size = New System.Drawing.Size(164, 24)
        Me.dcmbPROTOKOLL.TabIndex = 15
        '
        'dlbNUMMER
        '
        Me.dlbNUMMER.AutoSize = True
        Me.dlbNUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbNUMMER.ForeColor = System.Drawing.Color.White
        Me.dlbNUMMER.Location = New System.Drawing.Point(5, 140)
        Me.dlbNUMMER.Name = "dlbNUMMER"
        Me.dlbNUMMER.Size = New System.Drawing.Size(16, 16)
        Me.dlbNUMMER.TabIndex = 16
        Me.dlbNUMMER.Text = "1"
        '
        'dtxtSTATUS
        '
        Me.dtxtSTATUS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtSTATUS.Location = New System.Drawing.Point(673, 138)
        Me.dtxtSTATUS.Name = "dtxtSTATUS"
        Me.dtxtSTATUS.ReadOnly = True
        Me.dtxtSTATUS.Size = New System.Drawing.Size(248, 22)
        Me.dtxtSTATUS.TabIndex = 17
        '
        'dcmbUSAGE
        '
        Me.dcmbUSAGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dcmbUSAGE.FormattingEnabled = True
        Me.dcmbUSAGE.Items.AddRange(New Object() {"00 - MAIN COMMUNICATION", "01 - ACTIVE SEND PROTOCOLL", "02 - TRIGGER AND SEQUENCE"})
        Me.dcmbUSAGE.Location = New System.Drawing.Point(389, 137)
        Me.dcmbUSAGE.Name = "dcmbUSAGE"
        Me.dcmbUSAGE.Size = New System.Drawing.Size(275, 24)
        Me.dcmbUSAGE.TabIndex = 18
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
        Me.cmdCANCEL.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Rot
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdCANCEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
        Me.cmdCANCEL.Location = New System.Drawing.Point(931, 342)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(63, 24)
        Me.cmdCANCEL.TabIndex = 20
        Me.cmdCANCEL.Text = "Close"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'dcmdAPPLY
        '
        Me.dcmdAPPLY.BackColor = System.Drawing.Color.Gray
        Me.dcmdAPPLY.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.dcmdAPPLY.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.dcmdAPPLY.FlatAppearance.BorderColor = System.Drawing.Color.DarkOliveGreen
        Me.dcmdAPPLY.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.dcmdAPPLY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.dcmdAPPLY.ForeColor = System.Drawing.Color.White
        Me.dcmdAPPLY.Location = New System.Drawing.Point(931, 136)
        Me.dcmdAPPLY.Name = "dcmdAPPLY"
        Me.dcmdAPPLY.Size = New System.Drawing.Size(63, 24)
        Me.dcmdAPPLY.TabIndex = 21
        Me.dcmdAPPLY.Text = "Apply"
        Me.dcmdAPPLY.UseVisualStyleBackColor = False
        '
        'cmdAPPLYnetwork
        '
        Me.cmdAPPLYnetwork.BackColor = System.Drawing.Color.Gray
        Me.cmdAPPLYnetwork.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdAPPLYnetwork.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdAPPLYnetwork.FlatAppearance.BorderColor = System.Drawing.Color.DarkOliveGreen
        Me.cmdAPPLYnetwork.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdAPPLYnetwork.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAPPLYnetwork.ForeColor = System.Drawing.Color.White
        Me.cmdAPPLYnetwork.Location = New System.Drawing.Point(302, 79)
        Me.cmdAPPLYnetwork.Name = "cmdAPPLYnetwork"
        Me.cmdAPPLYnetwork.Size = New System.Drawing.Size(138, 24)
        Me.cmdAPPLYnetwork.TabIndex = 22
        Me.cmdAPPLYnetwork.Text = "Apply network setting"
        Me.cmdAPPLYnetwork.UseVisualStyleBackColor = False
        '
        'lbMACadresse
        '
        Me.lbMACadresse.AutoSize = True
        Me.lbMACadresse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMACadresse.ForeColor = System.Drawing.Color.White
        Me.lbMACadresse.Location = New System.Drawing.Point(299, 47)
        Me.lbMACadresse.Name = "lbMACadresse"
        Me.lbMACadresse.Size = New System.Drawing.Size(40, 16)
        Me.lbMACadresse.TabIndex = 23
        Me.lbMACadresse.Text = "MAC:"
        '
        'Timer1
        '
        '
        'dtxtIPADR
        '
        Me.dtxtIPADR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtIPADR.Location = New System.Drawing.Point(277, 138)
        Me.dtxtIPADR.Name = "dtxtIPADR"
        Me.dtxtIPADR.Size = New System.Drawing.Size(106, 22)
        Me.dtxtIPADR.TabIndex = 24
        Me.dtxtIPADR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(274, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 16)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = " Dest. IP"
        '
        'FrmNETWORKsetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1006, 370)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtxtIPADR)
        Me.Controls.Add(Me.lbMACadresse)
        Me.Controls.Add(Me.cmdAPPLYnetwork)
        Me.Controls.Add(Me.dcmdAPPLY)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.dcmbUSAGE)
        Me.Controls.Add(Me.dtxtSTATUS)
        Me.Controls.Add(Me.dlbNUMMER)
        Me.Controls.Add(Me.dcmbPROTOKOLL)
        Me.Controls.Add(Me.dtxtPORT)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbNWGstatus)
        Me.Controls.Add(Me.cmdNWLINK)
        Me.Controls.Add(Me.txtSUBNET)
        Me.Controls.Add(Me.txtGATEWAY)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtIPADDRESS)
        Me.Controls.Add(Me.Label1)
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmNETWORKsetup"
        Me.Text = "DMXface Network Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtIPADDRESS As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtGATEWAY As System.Windows.Forms.TextBox
    Friend WithEvents txtSUBNET As System.Windows.Forms.TextBox
    Friend WithEvents cmdNWLINK As System.Windows.Forms.Button
    Friend WithEvents lbNWGstatus As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dtxtPORT As System.Windows.Forms.TextBox
    Friend WithEvents dcmbPROTOKOLL As System.Windows.Forms.ComboBox
    Friend WithEvents dlbNUMMER As System.Windows.Forms.Label
    Friend WithEvents dtxtSTATUS As System.Windows.Forms.TextBox
    Friend WithEvents dcmbUSAGE As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents dcmdAPPLY As System.Windows.Forms.Button
    Friend WithEvents cmdAPPLYnetwork As System.Windows.Forms.Button
    Friend WithEvents lbMACadresse As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents dtxtIPADR As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
