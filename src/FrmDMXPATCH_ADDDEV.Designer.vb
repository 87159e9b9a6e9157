<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDMXPATCH_ADDDEV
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbHEADER = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNAME = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDMX = New System.Windows.Forms.TextBox()
        Me.txtCOUNT = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdADDtoPATCH = New System.Windows.Forms.Button()
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.lbINFO = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Add device to DMX patch"
        '
        'lbHEADER
        '
        Me.lbHEADER.Location = New System.Drawing.Point(3, 9)
        Me.lbHEADER.Name = "lbHEADER"
        Me.lbHEADER.Size = New System.Drawing.Size(151, 13)
        Me.lbHEADER.TabIndex = 0
        Me.lbHEADER.Text = "Add device to DMX patch"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(151, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Devicename"
        '
        'txtNAME
        '
        Me.txtNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNAME.Location = New System.Drawing.Point(6, 40)
        Me.txtNAME.Name = "txtNAME"
        Me.txtNAME.Size = New System.Drawing.Size(359, 26)
        Me.txtNAME.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(151, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "DMX startchannel"
        '
        'txtDMX
        '
        Me.txtDMX.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDMX.Location = New System.Drawing.Point(6, 84)
        Me.txtDMX.Name = "txtDMX"
        Me.txtDMX.Size = New System.Drawing.Size(73, 26)
        Me.txtDMX.TabIndex = 4
        '
        'txtCOUNT
        '
        Me.txtCOUNT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCOUNT.Location = New System.Drawing.Point(106, 84)
        Me.txtCOUNT.Name = "txtCOUNT"
        Me.txtCOUNT.Size = New System.Drawing.Size(36, 26)
        Me.txtCOUNT.TabIndex = 6
        Me.txtCOUNT.Text = "1"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(102, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 17)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Numer of devices"
        '
        'cmdADDtoPATCH
        '
        Me.cmdADDtoPATCH.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdADDtoPATCH.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdADDtoPATCH.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdADDtoPATCH.FlatAppearance.BorderSize = 0
        Me.cmdADDtoPATCH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdADDtoPATCH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdADDtoPATCH.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdADDtoPATCH.Location = New System.Drawing.Point(266, 84)
        Me.cmdADDtoPATCH.Name = "cmdADDtoPATCH"
        Me.cmdADDtoPATCH.Size = New System.Drawing.Size(99, 29)
        Me.cmdADDtoPATCH.TabIndex = 77
        Me.cmdADDtoPATCH.Text = "Add"
        Me.cmdADDtoPATCH.UseVisualStyleBackColor = True
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdCANCEL.FlatAppearance.BorderSize = 0
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCANCEL.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdCANCEL.Location = New System.Drawing.Point(266, 122)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(99, 29)
        Me.cmdCANCEL.TabIndex = 76
        Me.cmdCANCEL.Text = "Cancel / done"
        Me.cmdCANCEL.UseVisualStyleBackColor = True
        '
        'lbINFO
        '
        Me.lbINFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbINFO.ForeColor = System.Drawing.Color.OrangeRed
        Me.lbINFO.Location = New System.Drawing.Point(3, 113)
        Me.lbINFO.Name = "lbINFO"
        Me.lbINFO.Size = New System.Drawing.Size(250, 38)
        Me.lbINFO.TabIndex = 78
        Me.lbINFO.Text = "INFO TEXT"
        '
        'FrmDMXPATCH_ADDDEV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ClientSize = New System.Drawing.Size(377, 156)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbINFO)
        Me.Controls.Add(Me.cmdADDtoPATCH)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.txtCOUNT)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDMX)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNAME)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbHEADER)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDMXPATCH_ADDDEV"
        Me.Text = "Add DMX Device to Patch"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbHEADER As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNAME As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDMX As System.Windows.Forms.TextBox
    Friend WithEvents txtCOUNT As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdADDtoPATCH As System.Windows.Forms.Button
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents lbINFO As System.Windows.Forms.Label
End Class
