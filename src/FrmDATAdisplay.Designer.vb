<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDATAdisplay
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDATAdisplay))
        Me.DG = New System.Windows.Forms.DataGridView()
        Me.cmdSAVE = New System.Windows.Forms.Button()
        Me.cmdINSERT = New System.Windows.Forms.Button()
        Me.cmdREMOVE = New System.Windows.Forms.Button()
        Me.lstCHANNELS = New System.Windows.Forms.ListBox()
        Me.cmdADD = New System.Windows.Forms.Button()
        Me.lstACTION = New System.Windows.Forms.ListBox()
        Me.rbDMXchannels = New System.Windows.Forms.RadioButton()
        Me.rbOUTPORTS = New System.Windows.Forms.RadioButton()
        Me.rbINPORTS = New System.Windows.Forms.RadioButton()
        Me.rbPROGRAMS = New System.Windows.Forms.RadioButton()
        Me.rbTRIGGERS = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbSCENES = New System.Windows.Forms.RadioButton()
        Me.cmdRELOAD = New System.Windows.Forms.Button()
        Me.cmdMOVEUP = New System.Windows.Forms.Button()
        Me.cmdMOVEDOWN = New System.Windows.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.Location = New System.Drawing.Point(2, 2)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(618, 722)
        Me.DG.TabIndex = 2
        '
        'cmdSAVE
        '
        Me.cmdSAVE.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVE.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün_Blau
        Me.cmdSAVE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdSAVE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSAVE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVE.ForeColor = System.Drawing.Color.White
        Me.cmdSAVE.Location = New System.Drawing.Point(834, 593)
        Me.cmdSAVE.Name = "cmdSAVE"
        Me.cmdSAVE.Size = New System.Drawing.Size(145, 55)
        Me.cmdSAVE.TabIndex = 10
        Me.cmdSAVE.Text = "Save data"
        Me.cmdSAVE.UseVisualStyleBackColor = False
        '
        'cmdINSERT
        '
        Me.cmdINSERT.BackColor = System.Drawing.Color.Gray
        Me.cmdINSERT.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.cmdINSERT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdINSERT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdINSERT.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdINSERT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdINSERT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdINSERT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdINSERT.ForeColor = System.Drawing.Color.White
        Me.cmdINSERT.Location = New System.Drawing.Point(628, 36)
        Me.cmdINSERT.Name = "cmdINSERT"
        Me.cmdINSERT.Size = New System.Drawing.Size(113, 27)
        Me.cmdINSERT.TabIndex = 53
        Me.cmdINSERT.Text = "INSERT LINE"
        Me.cmdINSERT.UseVisualStyleBackColor = False
        '
        'cmdREMOVE
        '
        Me.cmdREMOVE.BackColor = System.Drawing.Color.Gray
        Me.cmdREMOVE.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.cmdREMOVE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdREMOVE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdREMOVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdREMOVE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdREMOVE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdREMOVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdREMOVE.ForeColor = System.Drawing.Color.White
        Me.cmdREMOVE.Location = New System.Drawing.Point(628, 2)
        Me.cmdREMOVE.Name = "cmdREMOVE"
        Me.cmdREMOVE.Size = New System.Drawing.Size(113, 27)
        Me.cmdREMOVE.TabIndex = 51
        Me.cmdREMOVE.Text = "REMOVE LINE"
        Me.cmdREMOVE.UseVisualStyleBackColor = False
        '
        'lstCHANNELS
        '
        Me.lstCHANNELS.FormattingEnabled = True
        Me.lstCHANNELS.ItemHeight = 15
        Me.lstCHANNELS.Location = New System.Drawing.Point(624, 225)
        Me.lstCHANNELS.Name = "lstCHANNELS"
        Me.lstCHANNELS.Size = New System.Drawing.Size(355, 229)
        Me.lstCHANNELS.TabIndex = 54
        '
        'cmdADD
        '
        Me.cmdADD.BackColor = System.Drawing.Color.Gray
        Me.cmdADD.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.cmdADD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdADD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdADD.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdADD.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdADD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdADD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdADD.ForeColor = System.Drawing.Color.White
        Me.cmdADD.Location = New System.Drawing.Point(624, 593)
        Me.cmdADD.Name = "cmdADD"
        Me.cmdADD.Size = New System.Drawing.Size(136, 55)
        Me.cmdADD.TabIndex = 55
        Me.cmdADD.Text = "Add element"
        Me.cmdADD.UseVisualStyleBackColor = False
        '
        'lstACTION
        '
        Me.lstACTION.FormattingEnabled = True
        Me.lstACTION.ItemHeight = 15
        Me.lstACTION.Location = New System.Drawing.Point(624, 477)
        Me.lstACTION.Name = "lstACTION"
        Me.lstACTION.Size = New System.Drawing.Size(355, 109)
        Me.lstACTION.TabIndex = 56
        '
        'rbDMXchannels
        '
        Me.rbDMXchannels.AutoSize = True
        Me.rbDMXchannels.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDMXchannels.ForeColor = System.Drawing.Color.Yellow
        Me.rbDMXchannels.Location = New System.Drawing.Point(730, 151)
        Me.rbDMXchannels.Name = "rbDMXchannels"
        Me.rbDMXchannels.Size = New System.Drawing.Size(96, 20)
        Me.rbDMXchannels.TabIndex = 57
        Me.rbDMXchannels.Text = "DMX 1 - 224"
        Me.rbDMXchannels.UseVisualStyleBackColor = True
        '
        'rbOUTPORTS
        '
        Me.rbOUTPORTS.AutoSize = True
        Me.rbOUTPORTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOUTPORTS.ForeColor = System.Drawing.Color.Yellow
        Me.rbOUTPORTS.Location = New System.Drawing.Point(866, 178)
        Me.rbOUTPORTS.Name = "rbOUTPORTS"
        Me.rbOUTPORTS.Size = New System.Drawing.Size(76, 20)
        Me.rbOUTPORTS.TabIndex = 58
        Me.rbOUTPORTS.Text = "Outports"
        Me.rbOUTPORTS.UseVisualStyleBackColor = True
        '
        'rbINPORTS
        '
        Me.rbINPORTS.AutoSize = True
        Me.rbINPORTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbINPORTS.ForeColor = System.Drawing.Color.Yellow
        Me.rbINPORTS.Location = New System.Drawing.Point(866, 151)
        Me.rbINPORTS.Name = "rbINPORTS"
        Me.rbINPORTS.Size = New System.Drawing.Size(66, 20)
        Me.rbINPORTS.TabIndex = 59
        Me.rbINPORTS.Text = "Inports"
        Me.rbINPORTS.UseVisualStyleBackColor = True
        '
        'rbPROGRAMS
        '
        Me.rbPROGRAMS.AutoSize = True
        Me.rbPROGRAMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPROGRAMS.ForeColor = System.Drawing.Color.Yellow
        Me.rbPROGRAMS.Location = New System.Drawing.Point(633, 178)
        Me.rbPROGRAMS.Name = "rbPROGRAMS"
        Me.rbPROGRAMS.Size = New System.Drawing.Size(85, 20)
        Me.rbPROGRAMS.TabIndex = 60
        Me.rbPROGRAMS.Text = "Programs"
        Me.rbPROGRAMS.UseVisualStyleBackColor = True
        '
        'rbTRIGGERS
        '
        Me.rbTRIGGERS.AutoSize = True
        Me.rbTRIGGERS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbTRIGGERS.ForeColor = System.Drawing.Color.Yellow
        Me.rbTRIGGERS.Location = New System.Drawing.Point(730, 178)
        Me.rbTRIGGERS.Name = "rbTRIGGERS"
        Me.rbTRIGGERS.Size = New System.Drawing.Size(77, 20)
        Me.rbTRIGGERS.TabIndex = 61
        Me.rbTRIGGERS.Text = "Triggers"
        Me.rbTRIGGERS.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.Location = New System.Drawing.Point(626, 207)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "Select channel"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label2.Location = New System.Drawing.Point(624, 458)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 16)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Select action"
        '
        'rbSCENES
        '
        Me.rbSCENES.AutoSize = True
        Me.rbSCENES.Checked = True
        Me.rbSCENES.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSCENES.ForeColor = System.Drawing.Color.Yellow
        Me.rbSCENES.Location = New System.Drawing.Point(633, 151)
        Me.rbSCENES.Name = "rbSCENES"
        Me.rbSCENES.Size = New System.Drawing.Size(72, 20)
        Me.rbSCENES.TabIndex = 64
        Me.rbSCENES.TabStop = True
        Me.rbSCENES.Text = "Scenes"
        Me.rbSCENES.UseVisualStyleBackColor = True
        '
        'cmdRELOAD
        '
        Me.cmdRELOAD.BackColor = System.Drawing.Color.Gray
        Me.cmdRELOAD.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.cmdRELOAD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRELOAD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRELOAD.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdRELOAD.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdRELOAD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRELOAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRELOAD.ForeColor = System.Drawing.Color.White
        Me.cmdRELOAD.Location = New System.Drawing.Point(747, 2)
        Me.cmdRELOAD.Name = "cmdRELOAD"
        Me.cmdRELOAD.Size = New System.Drawing.Size(113, 27)
        Me.cmdRELOAD.TabIndex = 66
        Me.cmdRELOAD.Text = "Reload data"
        Me.cmdRELOAD.UseVisualStyleBackColor = False
        '
        'cmdMOVEUP
        '
        Me.cmdMOVEUP.BackColor = System.Drawing.Color.Gray
        Me.cmdMOVEUP.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.cmdMOVEUP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMOVEUP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMOVEUP.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdMOVEUP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdMOVEUP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMOVEUP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMOVEUP.ForeColor = System.Drawing.Color.White
        Me.cmdMOVEUP.Location = New System.Drawing.Point(628, 69)
        Me.cmdMOVEUP.Name = "cmdMOVEUP"
        Me.cmdMOVEUP.Size = New System.Drawing.Size(113, 27)
        Me.cmdMOVEUP.TabIndex = 67
        Me.cmdMOVEUP.Text = "Move up"
        Me.cmdMOVEUP.UseVisualStyleBackColor = False
        '
        'cmdMOVEDOWN
        '
        Me.cmdMOVEDOWN.BackColor = System.Drawing.Color.Gray
        Me.cmdMOVEDOWN.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.cmdMOVEDOWN.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMOVEDOWN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMOVEDOWN.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdMOVEDOWN.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdMOVEDOWN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMOVEDOWN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMOVEDOWN.ForeColor = System.Drawing.Color.White
        Me.cmdMOVEDOWN.Location = New System.Drawing.Point(628, 103)
        Me.cmdMOVEDOWN.Name = "cmdMOVEDOWN"
        Me.cmdMOVEDOWN.Size = New System.Drawing.Size(113, 27)
        Me.cmdMOVEDOWN.TabIndex = 68
        Me.cmdMOVEDOWN.Text = "Move down"
        Me.cmdMOVEDOWN.UseVisualStyleBackColor = False
        '
        'frmDATAdisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(984, 729)
        Me.Controls.Add(Me.cmdMOVEDOWN)
        Me.Controls.Add(Me.cmdMOVEUP)
        Me.Controls.Add(Me.cmdRELOAD)
        Me.Controls.Add(Me.rbSCENES)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rbTRIGGERS)
        Me.Controls.Add(Me.rbPROGRAMS)
        Me.Controls.Add(Me.rbINPORTS)
        Me.Controls.Add(Me.rbOUTPORTS)
        Me.Controls.Add(Me.rbDMXchannels)
        Me.Controls.Add(Me.lstACTION)
        Me.Controls.Add(Me.cmdADD)
        Me.Controls.Add(Me.lstCHANNELS)
        Me.Controls.Add(Me.cmdINSERT)
        Me.Controls.Add(Me.cmdREMOVE)
        Me.Controls.Add(Me.cmdSAVE)
        Me.Controls.Add(Me.DG)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDATAdisplay"
        Me.Text = "  myCONTROL configuration"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents txtCHASE As System.Windows.Forms.TextBox
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSAVE As System.Windows.Forms.Button
    Friend WithEvents cmdINSERT As System.Windows.Forms.Button
    Friend WithEvents cmdREMOVE As System.Windows.Forms.Button
    Friend WithEvents lstCHANNELS As System.Windows.Forms.ListBox
    Friend WithEvents cmdADD As System.Windows.Forms.Button
    Friend WithEvents lstACTION As System.Windows.Forms.ListBox
    Friend WithEvents rbDMXchannels As System.Windows.Forms.RadioButton
    Friend WithEvents rbOUTPORTS As System.Windows.Forms.RadioButton
    Friend WithEvents rbINPORTS As System.Windows.Forms.RadioButton
    Friend WithEvents rbPROGRAMS As System.Windows.Forms.RadioButton
    Friend WithEvents rbTRIGGERS As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbSCENES As System.Windows.Forms.RadioButton
    Friend WithEvents cmdRELOAD As System.Windows.Forms.Button
    Friend WithEvents cmdMOVEUP As System.Windows.Forms.Button
    Friend WithEvents cmdMOVEDOWN As System.Windows.Forms.Button
End Class
