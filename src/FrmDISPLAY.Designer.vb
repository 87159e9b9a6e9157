<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDISPLAY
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
        Me.lbPAGE = New System.Windows.Forms.Label()
        Me.cmbPAGE = New System.Windows.Forms.ComboBox()
        Me.lbNAME = New System.Windows.Forms.Label()
        Me.txtNAME = New System.Windows.Forms.TextBox()
        Me.cmdLOAD = New System.Windows.Forms.Button()
        Me.cmdSAVE = New System.Windows.Forms.Button()
        Me.cmdLOADfile = New System.Windows.Forms.Button()
        Me.cmdSAVEfile = New System.Windows.Forms.Button()
        Me.cmdCLOSE = New System.Windows.Forms.Button()
        Me.lbINFO = New System.Windows.Forms.Label()
        Me.DG = New System.Windows.Forms.DataGridView()
        Me.dlgSAVE = New System.Windows.Forms.SaveFileDialog()
        Me.dlgLOAD = New System.Windows.Forms.OpenFileDialog()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbPAGE
        '
        Me.lbPAGE.AutoSize = True
        Me.lbPAGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPAGE.ForeColor = System.Drawing.Color.White
        Me.lbPAGE.Location = New System.Drawing.Point(8, 15)
        Me.lbPAGE.Name = "lbPAGE"
        Me.lbPAGE.Size = New System.Drawing.Size(40, 15)
        Me.lbPAGE.TabIndex = 0
        Me.lbPAGE.Text = "Page"
        '
        'cmbPAGE
        '
        Me.cmbPAGE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPAGE.FormattingEnabled = True
        Me.cmbPAGE.Location = New System.Drawing.Point(52, 12)
        Me.cmbPAGE.Name = "cmbPAGE"
        Me.cmbPAGE.Size = New System.Drawing.Size(220, 21)
        Me.cmbPAGE.TabIndex = 1
        '
        'lbNAME
        '
        Me.lbNAME.AutoSize = True
        Me.lbNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNAME.ForeColor = System.Drawing.Color.White
        Me.lbNAME.Location = New System.Drawing.Point(284, 15)
        Me.lbNAME.Name = "lbNAME"
        Me.lbNAME.Size = New System.Drawing.Size(45, 15)
        Me.lbNAME.TabIndex = 2
        Me.lbNAME.Text = "Name"
        '
        'txtNAME
        '
        Me.txtNAME.Location = New System.Drawing.Point(334, 12)
        Me.txtNAME.MaxLength = 32
        Me.txtNAME.Name = "txtNAME"
        Me.txtNAME.Size = New System.Drawing.Size(220, 20)
        Me.txtNAME.TabIndex = 3
        '
        'cmdLOAD
        '
        Me.cmdLOAD.BackColor = System.Drawing.Color.Gray
        Me.cmdLOAD.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdLOAD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdLOAD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdLOAD.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.cmdLOAD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLOAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLOAD.ForeColor = System.Drawing.Color.White
        Me.cmdLOAD.Location = New System.Drawing.Point(570, 8)
        Me.cmdLOAD.Name = "cmdLOAD"
        Me.cmdLOAD.Size = New System.Drawing.Size(100, 30)
        Me.cmdLOAD.TabIndex = 4
        Me.cmdLOAD.Text = "Load page"
        Me.cmdLOAD.UseVisualStyleBackColor = False
        '
        'cmdSAVE
        '
        Me.cmdSAVE.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVE.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdSAVE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.cmdSAVE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVE.ForeColor = System.Drawing.Color.White
        Me.cmdSAVE.Location = New System.Drawing.Point(676, 8)
        Me.cmdSAVE.Name = "cmdSAVE"
        Me.cmdSAVE.Size = New System.Drawing.Size(100, 30)
        Me.cmdSAVE.TabIndex = 5
        Me.cmdSAVE.Text = "Save page"
        Me.cmdSAVE.UseVisualStyleBackColor = False
        '
        'cmdLOADfile
        '
        Me.cmdLOADfile.BackColor = System.Drawing.Color.Gray
        Me.cmdLOADfile.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdLOADfile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdLOADfile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdLOADfile.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.cmdLOADfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLOADfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLOADfile.ForeColor = System.Drawing.Color.White
        Me.cmdLOADfile.Location = New System.Drawing.Point(800, 8)
        Me.cmdLOADfile.Name = "cmdLOADfile"
        Me.cmdLOADfile.Size = New System.Drawing.Size(100, 30)
        Me.cmdLOADfile.TabIndex = 6
        Me.cmdLOADfile.Text = "Load file"
        Me.cmdLOADfile.UseVisualStyleBackColor = False
        '
        'cmdSAVEfile
        '
        Me.cmdSAVEfile.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVEfile.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdSAVEfile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVEfile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSAVEfile.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.cmdSAVEfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVEfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVEfile.ForeColor = System.Drawing.Color.White
        Me.cmdSAVEfile.Location = New System.Drawing.Point(906, 8)
        Me.cmdSAVEfile.Name = "cmdSAVEfile"
        Me.cmdSAVEfile.Size = New System.Drawing.Size(100, 30)
        Me.cmdSAVEfile.TabIndex = 7
        Me.cmdSAVEfile.Text = "Save file"
        Me.cmdSAVEfile.UseVisualStyleBackColor = False
        '
        'cmdCLOSE
        '
        Me.cmdCLOSE.BackColor = System.Drawing.Color.Gray
        Me.cmdCLOSE.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdCLOSE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLOSE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCLOSE.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.cmdCLOSE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLOSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLOSE.ForeColor = System.Drawing.Color.White
        Me.cmdCLOSE.Location = New System.Drawing.Point(1002, 8)
        Me.cmdCLOSE.Name = "cmdCLOSE"
        Me.cmdCLOSE.Size = New System.Drawing.Size(100, 30)
        Me.cmdCLOSE.TabIndex = 8
        Me.cmdCLOSE.Text = "Close"
        Me.cmdCLOSE.UseVisualStyleBackColor = False
        '
        'lbINFO
        '
        Me.lbINFO.AutoSize = True
        Me.lbINFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbINFO.ForeColor = System.Drawing.Color.White
        Me.lbINFO.Location = New System.Drawing.Point(8, 44)
        Me.lbINFO.Name = "lbINFO"
        Me.lbINFO.Size = New System.Drawing.Size(500, 15)
        Me.lbINFO.TabIndex = 9
        Me.lbINFO.Text = "Double click a FX or Font cell to pick it. Objects sit four to a display row (R/C)."
        '
        'DG
        '
        Me.DG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.Location = New System.Drawing.Point(8, 66)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(1094, 600)
        Me.DG.TabIndex = 10
        '
        'dlgSAVE
        '
        Me.dlgSAVE.DefaultExt = "lcd"
        Me.dlgSAVE.Filter = "LCD page (*.lcd)|*.lcd|All files (*.*)|*.*"
        Me.dlgSAVE.Title = "Save LCD page"
        '
        'dlgLOAD
        '
        Me.dlgLOAD.Filter = "LCD page (*.lcd)|*.lcd|All files (*.*)|*.*"
        Me.dlgLOAD.Title = "Load LCD page"
        '
        'FrmDISPLAY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Teal
        Me.ClientSize = New System.Drawing.Size(1110, 674)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.lbINFO)
        Me.Controls.Add(Me.cmdCLOSE)
        Me.Controls.Add(Me.cmdSAVEfile)
        Me.Controls.Add(Me.cmdLOADfile)
        Me.Controls.Add(Me.cmdSAVE)
        Me.Controls.Add(Me.cmdLOAD)
        Me.Controls.Add(Me.txtNAME)
        Me.Controls.Add(Me.lbNAME)
        Me.Controls.Add(Me.cmbPAGE)
        Me.Controls.Add(Me.lbPAGE)
        Me.KeyPreview = True
        Me.Name = "FrmDISPLAY"
        Me.Text = "LCD pages"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbPAGE As System.Windows.Forms.Label
    Friend WithEvents cmbPAGE As System.Windows.Forms.ComboBox
    Friend WithEvents lbNAME As System.Windows.Forms.Label
    Friend WithEvents txtNAME As System.Windows.Forms.TextBox
    Friend WithEvents cmdLOAD As System.Windows.Forms.Button
    Friend WithEvents cmdSAVE As System.Windows.Forms.Button
    Friend WithEvents cmdLOADfile As System.Windows.Forms.Button
    Friend WithEvents cmdSAVEfile As System.Windows.Forms.Button
    Friend WithEvents cmdCLOSE As System.Windows.Forms.Button
    Friend WithEvents lbINFO As System.Windows.Forms.Label
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents dlgSAVE As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dlgLOAD As System.Windows.Forms.OpenFileDialog
End Class
