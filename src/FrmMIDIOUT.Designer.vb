<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMIDIOUT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMIDIOUT))
        Me.lbSERIAL = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.cmdCLEAR = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbVALUEA = New System.Windows.Forms.Label()
        Me.dcmbMIDIval1 = New System.Windows.Forms.ComboBox()
        Me.dcmbMIDICH = New System.Windows.Forms.ComboBox()
        Me.dcmbMIDIDATA = New System.Windows.Forms.ComboBox()
        Me.dcmbMIDIval2 = New System.Windows.Forms.ComboBox()
        Me.lbVALUEB = New System.Windows.Forms.Label()
        Me.cmdMIDIIN = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbSERIAL
        '
        Me.lbSERIAL.AutoSize = True
        Me.lbSERIAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSERIAL.ForeColor = System.Drawing.Color.White
        Me.lbSERIAL.Location = New System.Drawing.Point(3, 2)
        Me.lbSERIAL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbSERIAL.Name = "lbSERIAL"
        Me.lbSERIAL.Size = New System.Drawing.Size(168, 16)
        Me.lbSERIAL.TabIndex = 1
        Me.lbSERIAL.Text = "Scene MIDI output data"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Gray
        Me.cmdOK.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(460, 185)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(116, 32)
        Me.cmdOK.TabIndex = 12
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
        Me.cmdCANCEL.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
        Me.cmdCANCEL.Location = New System.Drawing.Point(323, 185)
        Me.cmdCANCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(116, 32)
        Me.cmdCANCEL.TabIndex = 13
        Me.cmdCANCEL.Text = "Cancel"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'cmdCLEAR
        '
        Me.cmdCLEAR.BackColor = System.Drawing.Color.Gray
        Me.cmdCLEAR.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.cmdCLEAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLEAR.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdCLEAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLEAR.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLEAR.ForeColor = System.Drawing.Color.Black
        Me.cmdCLEAR.Location = New System.Drawing.Point(180, 185)
        Me.cmdCLEAR.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLEAR.Name = "cmdCLEAR"
        Me.cmdCLEAR.Size = New System.Drawing.Size(99, 32)
        Me.cmdCLEAR.TabIndex = 14
        Me.cmdCLEAR.Text = "Clear"
        Me.cmdCLEAR.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(3, 21)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 16)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Add MIDI data"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(166, 21)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 16)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Channel"
        '
        'lbVALUEA
        '
        Me.lbVALUEA.AutoSize = True
        Me.lbVALUEA.ForeColor = System.Drawing.Color.White
        Me.lbVALUEA.Location = New System.Drawing.Point(282, 21)
        Me.lbVALUEA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbVALUEA.Name = "lbVALUEA"
        Me.lbVALUEA.Size = New System.Drawing.Size(50, 16)
        Me.lbVALUEA.TabIndex = 22
        Me.lbVALUEA.Text = "Value1"
        '
        'dcmbMIDIval1
        '
        Me.dcmbMIDIval1.FormattingEnabled = True
        Me.dcmbMIDIval1.Location = New System.Drawing.Point(286, 41)
        Me.dcmbMIDIval1.Margin = New System.Windows.Forms.Padding(4)
        Me.dcmbMIDIval1.Name = "dcmbMIDIval1"
        Me.dcmbMIDIval1.Size = New System.Drawing.Size(139, 24)
        Me.dcmbMIDIval1.TabIndex = 21
        '
        'dcmbMIDICH
        '
        Me.dcmbMIDICH.FormattingEnabled = True
        Me.dcmbMIDICH.Location = New System.Drawing.Point(170, 41)
        Me.dcmbMIDICH.Margin = New System.Windows.Forms.Padding(4)
        Me.dcmbMIDICH.Name = "dcmbMIDICH"
        Me.dcmbMIDICH.Size = New System.Drawing.Size(107, 24)
        Me.dcmbMIDICH.TabIndex = 19
        '
        'dcmbMIDIDATA
        '
        Me.dcmbMIDIDATA.FormattingEnabled = True
        Me.dcmbMIDIDATA.Location = New System.Drawing.Point(6, 41)
        Me.dcmbMIDIDATA.Margin = New System.Windows.Forms.Padding(4)
        Me.dcmbMIDIDATA.Name = "dcmbMIDIDATA"
        Me.dcmbMIDIDATA.Size = New System.Drawing.Size(155, 24)
        Me.dcmbMIDIDATA.TabIndex = 17
        '
        'dcmbMIDIval2
        '
        Me.dcmbMIDIval2.FormattingEnabled = True
        Me.dcmbMIDIval2.Location = New System.Drawing.Point(434, 41)
        Me.dcmbMIDIval2.Margin = New System.Windows.Forms.Padding(4)
        Me.dcmbMIDIval2.Name = "dcmbMIDIval2"
        Me.dcmbMIDIval2.Size = New System.Drawing.Size(140, 24)
        Me.dcmbMIDIval2.TabIndex = 24
        '
        'lbVALUEB
        '
        Me.lbVALUEB.AutoSize = True
        Me.lbVALUEB.ForeColor = System.Drawing.Color.White
        Me.lbVALUEB.Location = New System.Drawing.Point(430, 21)
        Me.lbVALUEB.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbVALUEB.Name = "lbVALUEB"
        Me.lbVALUEB.Size = New System.Drawing.Size(50, 16)
        Me.lbVALUEB.TabIndex = 25
        Me.lbVALUEB.Text = "Value2"
        '
        'cmdMIDIIN
        '
        Me.cmdMIDIIN.BackColor = System.Drawing.Color.Gray
        Me.cmdMIDIIN.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdMIDIIN.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMIDIIN.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdMIDIIN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMIDIIN.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMIDIIN.ForeColor = System.Drawing.Color.White
        Me.cmdMIDIIN.Location = New System.Drawing.Point(7, 185)
        Me.cmdMIDIIN.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdMIDIIN.Name = "cmdMIDIIN"
        Me.cmdMIDIIN.Size = New System.Drawing.Size(165, 32)
        Me.cmdMIDIIN.TabIndex = 31
        Me.cmdMIDIIN.Text = "Apply last MIDI IN"
        Me.cmdMIDIIN.UseVisualStyleBackColor = False
        '
        'FrmMIDIOUT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(584, 223)
        Me.Controls.Add(Me.cmdMIDIIN)
        Me.Controls.Add(Me.lbVALUEB)
        Me.Controls.Add(Me.dcmbMIDIval2)
        Me.Controls.Add(Me.lbVALUEA)
        Me.Controls.Add(Me.dcmbMIDIval1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dcmbMIDICH)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dcmbMIDIDATA)
        Me.Controls.Add(Me.cmdCLEAR)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lbSERIAL)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMIDIOUT"
        Me.Text = "Generate MIDI message"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbSERIAL As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents cmdCLEAR As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbVALUEA As System.Windows.Forms.Label
    Friend WithEvents dcmbMIDIval1 As System.Windows.Forms.ComboBox
    Friend WithEvents dcmbMIDICH As System.Windows.Forms.ComboBox
    Friend WithEvents dcmbMIDIDATA As System.Windows.Forms.ComboBox
    Friend WithEvents dcmbMIDIval2 As System.Windows.Forms.ComboBox
    Friend WithEvents lbVALUEB As System.Windows.Forms.Label
    Friend WithEvents cmdMIDIIN As System.Windows.Forms.Button
End Class
