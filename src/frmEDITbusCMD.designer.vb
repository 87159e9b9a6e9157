<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEDITbusCMD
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

    'Hinweis: Die folgende Methode ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEDITbusCMD))
        Me.cmdCLEAR = New System.Windows.Forms.Button()
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.dtxtNAME = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.cmbCOMMAND = New System.Windows.Forms.ComboBox()
        Me.cmbADR = New System.Windows.Forms.ComboBox()
        Me.cmbPAR1 = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'cmdCLEAR
        '
        Me.cmdCLEAR.BackColor = System.Drawing.Color.Gray
        Me.cmdCLEAR.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdCLEAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdCLEAR.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdCLEAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLEAR.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLEAR.ForeColor = System.Drawing.Color.White
        Me.cmdCLEAR.Location = New System.Drawing.Point(255, 50)
        Me.cmdCLEAR.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLEAR.Name = "cmdCLEAR"
        Me.cmdCLEAR.Size = New System.Drawing.Size(103, 32)
        Me.cmdCLEAR.TabIndex = 51
        Me.cmdCLEAR.Text = "Clear "
        Me.cmdCLEAR.UseVisualStyleBackColor = False
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
        Me.cmdCANCEL.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
        Me.cmdCANCEL.Location = New System.Drawing.Point(370, 50)
        Me.cmdCANCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(97, 32)
        Me.cmdCANCEL.TabIndex = 50
        Me.cmdCANCEL.Text = "Cancel"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Gray
        Me.cmdOK.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(475, 50)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(101, 32)
        Me.cmdOK.TabIndex = 49
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'dtxtNAME
        '
        Me.dtxtNAME.BackColor = System.Drawing.Color.RoyalBlue
        Me.dtxtNAME.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dtxtNAME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dtxtNAME.Location = New System.Drawing.Point(140, 2)
        Me.dtxtNAME.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtNAME.Multiline = True
        Me.dtxtNAME.Name = "dtxtNAME"
        Me.dtxtNAME.Size = New System.Drawing.Size(139, 26)
        Me.dtxtNAME.TabIndex = 52
        Me.dtxtNAME.Text = "Command"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.RoyalBlue
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TextBox1.Location = New System.Drawing.Point(4, 2)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(127, 26)
        Me.TextBox1.TabIndex = 53
        Me.TextBox1.Text = "Destination address"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.RoyalBlue
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TextBox2.Location = New System.Drawing.Point(350, 2)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(127, 26)
        Me.TextBox2.TabIndex = 54
        Me.TextBox2.Text = "Parameter"
        '
        'cmbCOMMAND
        '
        Me.cmbCOMMAND.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCOMMAND.FormattingEnabled = True
        Me.cmbCOMMAND.Location = New System.Drawing.Point(140, 21)
        Me.cmbCOMMAND.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCOMMAND.Name = "cmbCOMMAND"
        Me.cmbCOMMAND.Size = New System.Drawing.Size(202, 21)
        Me.cmbCOMMAND.TabIndex = 55
        '
        'cmbADR
        '
        Me.cmbADR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbADR.FormattingEnabled = True
        Me.cmbADR.Location = New System.Drawing.Point(4, 21)
        Me.cmbADR.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbADR.Name = "cmbADR"
        Me.cmbADR.Size = New System.Drawing.Size(125, 21)
        Me.cmbADR.TabIndex = 56
        '
        'cmbPAR1
        '
        Me.cmbPAR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPAR1.FormattingEnabled = True
        Me.cmbPAR1.Location = New System.Drawing.Point(350, 21)
        Me.cmbPAR1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbPAR1.Name = "cmbPAR1"
        Me.cmbPAR1.Size = New System.Drawing.Size(226, 21)
        Me.cmbPAR1.TabIndex = 57
        '
        'frmEDITbusCMD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(582, 87)
        Me.Controls.Add(Me.cmbPAR1)
        Me.Controls.Add(Me.cmbADR)
        Me.Controls.Add(Me.cmbCOMMAND)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.dtxtNAME)
        Me.Controls.Add(Me.cmdCLEAR)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "frmEDITbusCMD"
        Me.Text = "Bus command editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdCLEAR As Button
    Friend WithEvents cmdCANCEL As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents dtxtNAME As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents cmbCOMMAND As ComboBox
    Friend WithEvents cmbADR As ComboBox
    Friend WithEvents cmbPAR1 As ComboBox
End Class
