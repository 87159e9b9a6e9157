<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSEQUENZ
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSEQUENZ))
		Me.pnl = New System.Windows.Forms.Panel
		Me.dcmdIMPORT = New System.Windows.Forms.Button
		Me.dcmdEDIT = New System.Windows.Forms.Button
		Me.dlbNAME = New System.Windows.Forms.Label
		Me.dcmbTYPE = New System.Windows.Forms.ComboBox
		Me.dcmdSAVE = New System.Windows.Forms.Button
		Me.dcmdDEL = New System.Windows.Forms.Button
		Me.dcmdTEST = New System.Windows.Forms.Button
		Me.dtxtDATA = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.cmdSAVEALL = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.pnl.SuspendLayout()
		Me.SuspendLayout()
		'
		'pnl
		'
		Me.pnl.AutoScroll = True
		Me.pnl.BackColor = System.Drawing.Color.DarkSlateGray
		Me.pnl.Controls.Add(Me.dcmdIMPORT)
		Me.pnl.Controls.Add(Me.dcmdEDIT)
		Me.pnl.Controls.Add(Me.dlbNAME)
		Me.pnl.Controls.Add(Me.dcmbTYPE)
		Me.pnl.Controls.Add(Me.dcmdSAVE)
		Me.pnl.Controls.Add(Me.dcmdDEL)
		Me.pnl.Controls.Add(Me.dcmdTEST)
		Me.pnl.Controls.Add(Me.dtxtDATA)
		Me.pnl.Location = New System.Drawing.Point(3, 31)
		Me.pnl.Margin = New System.Windows.Forms.Padding(4)
		Me.pnl.Name = "pnl"
		Me.pnl.Size = New System.Drawing.Size(1117, 677)
		Me.pnl.TabIndex = 43
		'
		'dcmdIMPORT
		'
		Me.dcmdIMPORT.BackColor = System.Drawing.Color.MediumPurple
		Me.dcmdIMPORT.Enabled = False
		Me.dcmdIMPORT.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.dcmdIMPORT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.dcmdIMPORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dcmdIMPORT.ForeColor = System.Drawing.Color.White
		Me.dcmdIMPORT.Location = New System.Drawing.Point(1048, 7)
		Me.dcmdIMPORT.Margin = New System.Windows.Forms.Padding(4)
		Me.dcmdIMPORT.Name = "dcmdIMPORT"
		Me.dcmdIMPORT.Size = New System.Drawing.Size(49, 23)
		Me.dcmdIMPORT.TabIndex = 54
		Me.dcmdIMPORT.Text = "Import"
		Me.dcmdIMPORT.UseVisualStyleBackColor = False
		Me.dcmdIMPORT.Visible = False
		'
		'dcmdEDIT
		'
		Me.dcmdEDIT.BackColor = System.Drawing.Color.Black
		Me.dcmdEDIT.Enabled = False
		Me.dcmdEDIT.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.dcmdEDIT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.dcmdEDIT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dcmdEDIT.ForeColor = System.Drawing.Color.White
		Me.dcmdEDIT.Location = New System.Drawing.Point(824, 7)
		Me.dcmdEDIT.Margin = New System.Windows.Forms.Padding(4)
		Me.dcmdEDIT.Name = "dcmdEDIT"
		Me.dcmdEDIT.Size = New System.Drawing.Size(48, 23)
		Me.dcmdEDIT.TabIndex = 53
		Me.dcmdEDIT.Text = "EDIT"
		Me.dcmdEDIT.UseVisualStyleBackColor = False
		'
		'dlbNAME
		'
		Me.dlbNAME.AutoSize = True
		Me.dlbNAME.ForeColor = System.Drawing.Color.Yellow
		Me.dlbNAME.Location = New System.Drawing.Point(3, 9)
		Me.dlbNAME.Name = "dlbNAME"
		Me.dlbNAME.Size = New System.Drawing.Size(232, 16)
		Me.dlbNAME.TabIndex = 52
		Me.dlbNAME.Text = "DAS IST DER NAME mit 32 Zeichen L"
		'
		'dcmbTYPE
		'
		Me.dcmbTYPE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dcmbTYPE.FormattingEnabled = True
		Me.dcmbTYPE.Location = New System.Drawing.Point(345, 6)
		Me.dcmbTYPE.Margin = New System.Windows.Forms.Padding(4)
		Me.dcmbTYPE.Name = "dcmbTYPE"
		Me.dcmbTYPE.Size = New System.Drawing.Size(145, 24)
		Me.dcmbTYPE.TabIndex = 51
		Me.dcmbTYPE.Text = "IR CAPTURE"
		'
		'dcmdSAVE
		'
		Me.dcmdSAVE.BackColor = System.Drawing.Color.LawnGreen
		Me.dcmdSAVE.Enabled = False
		Me.dcmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.dcmdSAVE.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.dcmdSAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dcmdSAVE.ForeColor = System.Drawing.Color.White
		Me.dcmdSAVE.Location = New System.Drawing.Point(880, 6)
		Me.dcmdSAVE.Margin = New System.Windows.Forms.Padding(4)
		Me.dcmdSAVE.Name = "dcmdSAVE"
		Me.dcmdSAVE.Size = New System.Drawing.Size(48, 23)
		Me.dcmdSAVE.TabIndex = 50
		Me.dcmdSAVE.Text = "SAVE"
		Me.dcmdSAVE.UseVisualStyleBackColor = False
		'
		'dcmdDEL
		'
		Me.dcmdDEL.BackColor = System.Drawing.Color.Red
		Me.dcmdDEL.Enabled = False
		Me.dcmdDEL.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.dcmdDEL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.dcmdDEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dcmdDEL.ForeColor = System.Drawing.Color.White
		Me.dcmdDEL.Location = New System.Drawing.Point(992, 7)
		Me.dcmdDEL.Margin = New System.Windows.Forms.Padding(4)
		Me.dcmdDEL.Name = "dcmdDEL"
		Me.dcmdDEL.Size = New System.Drawing.Size(48, 23)
		Me.dcmdDEL.TabIndex = 49
		Me.dcmdDEL.Text = "DEL"
		Me.dcmdDEL.UseVisualStyleBackColor = False
		'
		'dcmdTEST
		'
		Me.dcmdTEST.BackColor = System.Drawing.Color.Black
		Me.dcmdTEST.Enabled = False
		Me.dcmdTEST.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.dcmdTEST.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.dcmdTEST.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dcmdTEST.ForeColor = System.Drawing.Color.White
		Me.dcmdTEST.Location = New System.Drawing.Point(936, 7)
		Me.dcmdTEST.Margin = New System.Windows.Forms.Padding(4)
		Me.dcmdTEST.Name = "dcmdTEST"
		Me.dcmdTEST.Size = New System.Drawing.Size(48, 23)
		Me.dcmdTEST.TabIndex = 48
		Me.dcmdTEST.Text = "TEST"
		Me.dcmdTEST.UseVisualStyleBackColor = False
		'
		'dtxtDATA
		'
		Me.dtxtDATA.BackColor = System.Drawing.Color.White
		Me.dtxtDATA.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dtxtDATA.Location = New System.Drawing.Point(498, 6)
		Me.dtxtDATA.Margin = New System.Windows.Forms.Padding(4)
		Me.dtxtDATA.MaxLength = 8
		Me.dtxtDATA.Name = "dtxtDATA"
		Me.dtxtDATA.ReadOnly = True
		Me.dtxtDATA.Size = New System.Drawing.Size(319, 24)
		Me.dtxtDATA.TabIndex = 44
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label4.Location = New System.Drawing.Point(451, 11)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(100, 16)
		Me.Label4.TabIndex = 47
		Me.Label4.Text = "Sequence data"
		'
		'cmdSAVEALL
		'
		Me.cmdSAVEALL.BackColor = System.Drawing.Color.Gray
		Me.cmdSAVEALL.BackgroundImage = My.Resources.Resources.Button_Grün
		Me.cmdSAVEALL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.cmdSAVEALL.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
		Me.cmdSAVEALL.FlatAppearance.BorderSize = 0
		Me.cmdSAVEALL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSAVEALL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSAVEALL.ForeColor = System.Drawing.Color.White
		Me.cmdSAVEALL.Location = New System.Drawing.Point(836, 3)
		Me.cmdSAVEALL.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdSAVEALL.Name = "cmdSAVEALL"
		Me.cmdSAVEALL.Size = New System.Drawing.Size(104, 25)
		Me.cmdSAVEALL.TabIndex = 34
		Me.cmdSAVEALL.Text = "Save all"
		Me.cmdSAVEALL.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(298, 13)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(99, 16)
		Me.Label1.TabIndex = 48
		Me.Label1.Text = "Sequence type"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label2.Location = New System.Drawing.Point(4, 11)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(162, 16)
		Me.Label2.TabIndex = 49
		Me.Label2.Text = "Sequence number / name"
		'
		'FrmSEQUENZ
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.DarkSlateGray
		Me.ClientSize = New System.Drawing.Size(1121, 710)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.cmdSAVEALL)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.pnl)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmSEQUENZ"
		Me.Text = "Sequence Capture "
		Me.pnl.ResumeLayout(False)
		Me.pnl.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents pnl As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdSAVEALL As System.Windows.Forms.Button
    Friend WithEvents dcmdDEL As System.Windows.Forms.Button
    Friend WithEvents dcmdTEST As System.Windows.Forms.Button
    Friend WithEvents dcmdSAVE As System.Windows.Forms.Button
    Friend WithEvents dcmbTYPE As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtxtDATA As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dlbNAME As System.Windows.Forms.Label
    Friend WithEvents dcmdEDIT As System.Windows.Forms.Button
	Friend WithEvents dcmdIMPORT As System.Windows.Forms.Button
End Class
