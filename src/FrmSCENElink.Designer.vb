<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSCENElink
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSCENElink))
        Me.lstSCENES = New System.Windows.Forms.ListBox()
        Me.chkLOOP = New System.Windows.Forms.CheckBox()
        Me.txtFADETIME = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkAUDIO = New System.Windows.Forms.CheckBox()
        Me.cmbACTION = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbPROGTIME = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdAPPLY = New System.Windows.Forms.Button()
        Me.cmdCLOSE = New System.Windows.Forms.Button()
        Me.chkKEEPDATA = New System.Windows.Forms.CheckBox()
        Me.txtNEWPOS = New System.Windows.Forms.TextBox()
        Me.cmdCOPY = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbINFOa = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdTRANSFER = New System.Windows.Forms.Button()
        Me.lbINFOb = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstSCENES
        '
        Me.lstSCENES.FormattingEnabled = True
        Me.lstSCENES.ItemHeight = 16
        Me.lstSCENES.Location = New System.Drawing.Point(7, 22)
        Me.lstSCENES.Margin = New System.Windows.Forms.Padding(4)
        Me.lstSCENES.Name = "lstSCENES"
        Me.lstSCENES.Size = New System.Drawing.Size(261, 308)
        Me.lstSCENES.TabIndex = 0
        '
        'chkLOOP
        '
        Me.chkLOOP.AutoSize = True
        Me.chkLOOP.ForeColor = System.Drawing.Color.Yellow
        Me.chkLOOP.Location = New System.Drawing.Point(10, 212)
        Me.chkLOOP.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLOOP.Name = "chkLOOP"
        Me.chkLOOP.Size = New System.Drawing.Size(132, 20)
        Me.chkLOOP.TabIndex = 56
        Me.chkLOOP.Text = "Create loop chain"
        Me.chkLOOP.UseVisualStyleBackColor = True
        '
        'txtFADETIME
        '
        Me.txtFADETIME.BackColor = System.Drawing.Color.White
        Me.txtFADETIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFADETIME.Location = New System.Drawing.Point(10, 40)
        Me.txtFADETIME.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFADETIME.Name = "txtFADETIME"
        Me.txtFADETIME.Size = New System.Drawing.Size(160, 24)
        Me.txtFADETIME.TabIndex = 55
        '
        'Label5
        '
        Me.Label5.AllowDrop = True
        Me.Label5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Yellow
        Me.Label5.Location = New System.Drawing.Point(7, 22)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 16)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "Scene fade time"
        '
        'chkAUDIO
        '
        Me.chkAUDIO.AutoSize = True
        Me.chkAUDIO.ForeColor = System.Drawing.Color.Yellow
        Me.chkAUDIO.Location = New System.Drawing.Point(10, 184)
        Me.chkAUDIO.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAUDIO.Name = "chkAUDIO"
        Me.chkAUDIO.Size = New System.Drawing.Size(119, 20)
        Me.chkAUDIO.TabIndex = 45
        Me.chkAUDIO.Text = "Music triggered"
        Me.chkAUDIO.UseVisualStyleBackColor = True
        '
        'cmbACTION
        '
        Me.cmbACTION.AllowDrop = True
        Me.cmbACTION.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbACTION.FormattingEnabled = True
        Me.cmbACTION.Items.AddRange(New Object() {"Timer 1", "Timer 2", "Timer 3", "Timer 4", "Timer 5", "Timer 6", "Timer 7", "Timer 8", "Remove"})
        Me.cmbACTION.Location = New System.Drawing.Point(10, 102)
        Me.cmbACTION.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbACTION.Name = "cmbACTION"
        Me.cmbACTION.Size = New System.Drawing.Size(160, 26)
        Me.cmbACTION.TabIndex = 38
        '
        'Label9
        '
        Me.Label9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Yellow
        Me.Label9.Location = New System.Drawing.Point(7, 86)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 16)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Timer nr."
        '
        'cmbPROGTIME
        '
        Me.cmbPROGTIME.AllowDrop = True
        Me.cmbPROGTIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPROGTIME.FormattingEnabled = True
        Me.cmbPROGTIME.Items.AddRange(New Object() {"0.1", "0.5", "1", "1.5", "2", "3", "5", "10"})
        Me.cmbPROGTIME.Location = New System.Drawing.Point(10, 152)
        Me.cmbPROGTIME.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbPROGTIME.Name = "cmbPROGTIME"
        Me.cmbPROGTIME.Size = New System.Drawing.Size(160, 24)
        Me.cmbPROGTIME.TabIndex = 30
        '
        'Label3
        '
        Me.Label3.AllowDrop = True
        Me.Label3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Yellow
        Me.Label3.Location = New System.Drawing.Point(7, 136)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Time (sec)"
        '
        'cmdAPPLY
        '
        Me.cmdAPPLY.BackColor = System.Drawing.Color.Gray
        Me.cmdAPPLY.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdAPPLY.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdAPPLY.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdAPPLY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAPPLY.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAPPLY.ForeColor = System.Drawing.Color.White
        Me.cmdAPPLY.Location = New System.Drawing.Point(10, 266)
        Me.cmdAPPLY.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAPPLY.Name = "cmdAPPLY"
        Me.cmdAPPLY.Size = New System.Drawing.Size(160, 32)
        Me.cmdAPPLY.TabIndex = 46
        Me.cmdAPPLY.Text = "Check and apply"
        Me.cmdAPPLY.UseVisualStyleBackColor = False
        '
        'cmdCLOSE
        '
        Me.cmdCLOSE.BackColor = System.Drawing.Color.Gray
        Me.cmdCLOSE.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdCLOSE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLOSE.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdCLOSE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLOSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLOSE.ForeColor = System.Drawing.Color.White
        Me.cmdCLOSE.Location = New System.Drawing.Point(461, 311)
        Me.cmdCLOSE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLOSE.Name = "cmdCLOSE"
        Me.cmdCLOSE.Size = New System.Drawing.Size(169, 28)
        Me.cmdCLOSE.TabIndex = 49
        Me.cmdCLOSE.Text = "Cancel / close"
        Me.cmdCLOSE.UseVisualStyleBackColor = False
        '
        'chkKEEPDATA
        '
        Me.chkKEEPDATA.ForeColor = System.Drawing.Color.Yellow
        Me.chkKEEPDATA.Location = New System.Drawing.Point(7, 68)
        Me.chkKEEPDATA.Margin = New System.Windows.Forms.Padding(4)
        Me.chkKEEPDATA.Name = "chkKEEPDATA"
        Me.chkKEEPDATA.Size = New System.Drawing.Size(156, 54)
        Me.chkKEEPDATA.TabIndex = 53
        Me.chkKEEPDATA.Text = "Keep timer settings unchanged"
        Me.chkKEEPDATA.UseVisualStyleBackColor = True
        '
        'txtNEWPOS
        '
        Me.txtNEWPOS.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNEWPOS.Location = New System.Drawing.Point(7, 40)
        Me.txtNEWPOS.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNEWPOS.Name = "txtNEWPOS"
        Me.txtNEWPOS.Size = New System.Drawing.Size(155, 24)
        Me.txtNEWPOS.TabIndex = 54
        '
        'cmdCOPY
        '
        Me.cmdCOPY.BackColor = System.Drawing.Color.Gray
        Me.cmdCOPY.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdCOPY.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCOPY.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdCOPY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCOPY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCOPY.ForeColor = System.Drawing.Color.White
        Me.cmdCOPY.Location = New System.Drawing.Point(8, 265)
        Me.cmdCOPY.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCOPY.Name = "cmdCOPY"
        Me.cmdCOPY.Size = New System.Drawing.Size(155, 32)
        Me.cmdCOPY.TabIndex = 55
        Me.cmdCOPY.Text = "Copy scenes"
        Me.cmdCOPY.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AllowDrop = True
        Me.Label6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Yellow
        Me.Label6.Location = New System.Drawing.Point(4, 22)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(132, 16)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "Destination scene nr."
        '
        'Timer1
        '
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstSCENES)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(273, 339)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Scene list"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbINFOa)
        Me.GroupBox2.Controls.Add(Me.cmdAPPLY)
        Me.GroupBox2.Controls.Add(Me.chkLOOP)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.chkAUDIO)
        Me.GroupBox2.Controls.Add(Me.txtFADETIME)
        Me.GroupBox2.Controls.Add(Me.cmbPROGTIME)
        Me.GroupBox2.Controls.Add(Me.cmbACTION)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(277, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(178, 305)
        Me.GroupBox2.TabIndex = 58
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Change / add settings"
        '
        'lbINFOa
        '
        Me.lbINFOa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbINFOa.ForeColor = System.Drawing.Color.Yellow
        Me.lbINFOa.Location = New System.Drawing.Point(10, 246)
        Me.lbINFOa.Name = "lbINFOa"
        Me.lbINFOa.Size = New System.Drawing.Size(160, 16)
        Me.lbINFOa.TabIndex = 60
        Me.lbINFOa.Text = "Info message"
        Me.lbINFOa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdTRANSFER)
        Me.GroupBox3.Controls.Add(Me.lbINFOb)
        Me.GroupBox3.Controls.Add(Me.cmdCOPY)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.chkKEEPDATA)
        Me.GroupBox3.Controls.Add(Me.txtNEWPOS)
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(461, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(169, 304)
        Me.GroupBox3.TabIndex = 59
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Copy scenes to location"
        '
        'cmdTRANSFER
        '
        Me.cmdTRANSFER.BackColor = System.Drawing.Color.Gray
        Me.cmdTRANSFER.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.cmdTRANSFER.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdTRANSFER.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdTRANSFER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTRANSFER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTRANSFER.ForeColor = System.Drawing.Color.Black
        Me.cmdTRANSFER.Location = New System.Drawing.Point(9, 136)
        Me.cmdTRANSFER.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTRANSFER.Name = "cmdTRANSFER"
        Me.cmdTRANSFER.Size = New System.Drawing.Size(153, 40)
        Me.cmdTRANSFER.TabIndex = 62
        Me.cmdTRANSFER.Text = "Transfer copied scene numbers to  scene list"
        Me.cmdTRANSFER.UseVisualStyleBackColor = False
        '
        'lbINFOb
        '
        Me.lbINFOb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbINFOb.ForeColor = System.Drawing.Color.Yellow
        Me.lbINFOb.Location = New System.Drawing.Point(6, 246)
        Me.lbINFOb.Name = "lbINFOb"
        Me.lbINFOb.Size = New System.Drawing.Size(155, 17)
        Me.lbINFOb.TabIndex = 61
        Me.lbINFOb.Text = "Info message"
        Me.lbINFOb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmSCENElink
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(634, 342)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdCLOSE)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSCENElink"
        Me.Text = "Change, link or copy scenes"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstSCENES As System.Windows.Forms.ListBox
    Friend WithEvents cmdAPPLY As System.Windows.Forms.Button
    Friend WithEvents chkAUDIO As System.Windows.Forms.CheckBox
    Friend WithEvents cmbACTION As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbPROGTIME As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdCLOSE As System.Windows.Forms.Button
    Friend WithEvents chkKEEPDATA As System.Windows.Forms.CheckBox
    Friend WithEvents txtNEWPOS As System.Windows.Forms.TextBox
    Friend WithEvents cmdCOPY As System.Windows.Forms.Button
    Friend WithEvents txtFADETIME As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents chkLOOP As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lbINFOa As System.Windows.Forms.Label
    Friend WithEvents lbINFOb As System.Windows.Forms.Label
    Friend WithEvents cmdTRANSFER As System.Windows.Forms.Button
End Class
