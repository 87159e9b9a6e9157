<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOUTPORT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOUTPORT))
        Me.dlbNAME = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.cmdCLEAR = New System.Windows.Forms.Button()
        Me.dRBOFF = New System.Windows.Forms.RadioButton()
        Me.dRBON = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'dlbNAME
        '
        Me.dlbNAME.AutoSize = True
        Me.dlbNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbNAME.ForeColor = System.Drawing.Color.White
        Me.dlbNAME.Location = New System.Drawing.Point(58, 23)
        Me.dlbNAME.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.dlbNAME.Name = "dlbNAME"
        Me.dlbNAME.Size = New System.Drawing.Size(31, 16)
        Me.dlbNAME.TabIndex = 1
        Me.dlbNAME.Text = "IO 8"
        Me.dlbNAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.Color.Gray
        Me.cmdOK.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(266, 177)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(87, 30)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "Ok"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
        Me.cmdCANCEL.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Rot
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdCANCEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
        Me.cmdCANCEL.Location = New System.Drawing.Point(142, 177)
        Me.cmdCANCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(87, 30)
        Me.cmdCANCEL.TabIndex = 13
        Me.cmdCANCEL.Text = "Cancel"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'cmdCLEAR
        '
        Me.cmdCLEAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCLEAR.BackColor = System.Drawing.Color.Gray
        Me.cmdCLEAR.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.cmdCLEAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLEAR.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdCLEAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLEAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLEAR.ForeColor = System.Drawing.Color.White
        Me.cmdCLEAR.Location = New System.Drawing.Point(6, 177)
        Me.cmdCLEAR.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLEAR.Name = "cmdCLEAR"
        Me.cmdCLEAR.Size = New System.Drawing.Size(103, 30)
        Me.cmdCLEAR.TabIndex = 38
        Me.cmdCLEAR.Text = "Clear selection"
        Me.cmdCLEAR.UseVisualStyleBackColor = False
        '
        'dRBOFF
        '
        Me.dRBOFF.AutoSize = True
        Me.dRBOFF.Location = New System.Drawing.Point(8, 24)
        Me.dRBOFF.Name = "dRBOFF"
        Me.dRBOFF.Size = New System.Drawing.Size(14, 13)
        Me.dRBOFF.TabIndex = 39
        Me.dRBOFF.TabStop = True
        Me.dRBOFF.UseVisualStyleBackColor = True
        '
        'dRBON
        '
        Me.dRBON.AutoSize = True
        Me.dRBON.Location = New System.Drawing.Point(40, 24)
        Me.dRBON.Name = "dRBON"
        Me.dRBON.Size = New System.Drawing.Size(14, 13)
        Me.dRBON.TabIndex = 40
        Me.dRBON.TabStop = True
        Me.dRBON.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.Location = New System.Drawing.Point(1, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "OFF  ON"
        '
        'frmOUTPORT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(357, 210)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dRBON)
        Me.Controls.Add(Me.dRBOFF)
        Me.Controls.Add(Me.cmdCLEAR)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.dlbNAME)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOUTPORT"
        Me.Text = "Port output"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dlbNAME As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents cmdCLEAR As System.Windows.Forms.Button
    Friend WithEvents dRBOFF As System.Windows.Forms.RadioButton
    Friend WithEvents dRBON As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
