<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOverviewAndText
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOverviewAndText))
        Me.DG = New System.Windows.Forms.DataGridView()
        Me.cmdSCENES = New System.Windows.Forms.Button()
        Me.cmdPROGRAMS = New System.Windows.Forms.Button()
        Me.cmdSAVE = New System.Windows.Forms.Button()
        Me.cmdDMXchannels = New System.Windows.Forms.Button()
        Me.cmdCLOSE = New System.Windows.Forms.Button()
        Me.cmdINPORTS = New System.Windows.Forms.Button()
        Me.cmdOUTPORTS = New System.Windows.Forms.Button()
        Me.cmdBUSinport = New System.Windows.Forms.Button()
        Me.cmdEXPORT = New System.Windows.Forms.Button()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.saveDLG = New System.Windows.Forms.SaveFileDialog()
        Me.CmdTrigger = New System.Windows.Forms.Button()
        Me.CmdSEQUENCE = New System.Windows.Forms.Button()
        Me.CmdTIMER = New System.Windows.Forms.Button()
        Me.CmdCharBuffer = New System.Windows.Forms.Button()
        Me.CmdLCDpages = New System.Windows.Forms.Button()
        Me.CmdTimelines = New System.Windows.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.Location = New System.Drawing.Point(2, 64)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(1027, 722)
        Me.DG.TabIndex = 2
        '
        'cmdSCENES
        '
        Me.cmdSCENES.BackColor = System.Drawing.Color.Gray
        Me.cmdSCENES.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSCENES.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSCENES.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSCENES.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdSCENES.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSCENES.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSCENES.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSCENES.ForeColor = System.Drawing.Color.White
        Me.cmdSCENES.Location = New System.Drawing.Point(2, 3)
        Me.cmdSCENES.Name = "cmdSCENES"
        Me.cmdSCENES.Size = New System.Drawing.Size(100, 25)
        Me.cmdSCENES.TabIndex = 8
        Me.cmdSCENES.Text = "Scenes"
        Me.cmdSCENES.UseVisualStyleBackColor = False
        '
        'cmdPROGRAMS
        '
        Me.cmdPROGRAMS.BackColor = System.Drawing.Color.Gray
        Me.cmdPROGRAMS.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdPROGRAMS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPROGRAMS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPROGRAMS.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdPROGRAMS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPROGRAMS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPROGRAMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPROGRAMS.ForeColor = System.Drawing.Color.White
        Me.cmdPROGRAMS.Location = New System.Drawing.Point(108, 2)
        Me.cmdPROGRAMS.Name = "cmdPROGRAMS"
        Me.cmdPROGRAMS.Size = New System.Drawing.Size(100, 25)
        Me.cmdPROGRAMS.TabIndex = 9
        Me.cmdPROGRAMS.Text = "Programs"
        Me.cmdPROGRAMS.UseVisualStyleBackColor = False
        '
        'cmdSAVE
        '
        Me.cmdSAVE.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVE.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdSAVE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdSAVE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSAVE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVE.ForeColor = System.Drawing.Color.White
        Me.cmdSAVE.Location = New System.Drawing.Point(811, 3)
        Me.cmdSAVE.Name = "cmdSAVE"
        Me.cmdSAVE.Size = New System.Drawing.Size(116, 56)
        Me.cmdSAVE.TabIndex = 10
        Me.cmdSAVE.Text = "Save Text Changes"
        Me.cmdSAVE.UseVisualStyleBackColor = False
        '
        'cmdDMXchannels
        '
        Me.cmdDMXchannels.BackColor = System.Drawing.Color.Gray
        Me.cmdDMXchannels.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdDMXchannels.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDMXchannels.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdDMXchannels.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdDMXchannels.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdDMXchannels.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDMXchannels.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDMXchannels.ForeColor = System.Drawing.Color.White
        Me.cmdDMXchannels.Location = New System.Drawing.Point(2, 33)
        Me.cmdDMXchannels.Name = "cmdDMXchannels"
        Me.cmdDMXchannels.Size = New System.Drawing.Size(100, 25)
        Me.cmdDMXchannels.TabIndex = 11
        Me.cmdDMXchannels.Text = "DMXchannels"
        Me.cmdDMXchannels.UseVisualStyleBackColor = False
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
        Me.cmdCLOSE.Location = New System.Drawing.Point(933, 3)
        Me.cmdCLOSE.Name = "cmdCLOSE"
        Me.cmdCLOSE.Size = New System.Drawing.Size(96, 25)
        Me.cmdCLOSE.TabIndex = 50
        Me.cmdCLOSE.Text = "Cancel / Close"
        Me.cmdCLOSE.UseVisualStyleBackColor = False
        '
        'cmdINPORTS
        '
        Me.cmdINPORTS.BackColor = System.Drawing.Color.Gray
        Me.cmdINPORTS.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdINPORTS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdINPORTS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdINPORTS.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdINPORTS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdINPORTS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdINPORTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdINPORTS.ForeColor = System.Drawing.Color.White
        Me.cmdINPORTS.Location = New System.Drawing.Point(214, 33)
        Me.cmdINPORTS.Name = "cmdINPORTS"
        Me.cmdINPORTS.Size = New System.Drawing.Size(100, 25)
        Me.cmdINPORTS.TabIndex = 51
        Me.cmdINPORTS.Text = "Inports"
        Me.cmdINPORTS.UseVisualStyleBackColor = False
        '
        'cmdOUTPORTS
        '
        Me.cmdOUTPORTS.BackColor = System.Drawing.Color.Gray
        Me.cmdOUTPORTS.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdOUTPORTS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOUTPORTS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOUTPORTS.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdOUTPORTS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdOUTPORTS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOUTPORTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOUTPORTS.ForeColor = System.Drawing.Color.White
        Me.cmdOUTPORTS.Location = New System.Drawing.Point(108, 33)
        Me.cmdOUTPORTS.Name = "cmdOUTPORTS"
        Me.cmdOUTPORTS.Size = New System.Drawing.Size(100, 25)
        Me.cmdOUTPORTS.TabIndex = 52
        Me.cmdOUTPORTS.Text = "Outports"
        Me.cmdOUTPORTS.UseVisualStyleBackColor = False
        '
        'cmdBUSinport
        '
        Me.cmdBUSinport.BackColor = System.Drawing.Color.Gray
        Me.cmdBUSinport.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdBUSinport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBUSinport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBUSinport.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdBUSinport.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdBUSinport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBUSinport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBUSinport.ForeColor = System.Drawing.Color.White
        Me.cmdBUSinport.Location = New System.Drawing.Point(320, 33)
        Me.cmdBUSinport.Name = "cmdBUSinport"
        Me.cmdBUSinport.Size = New System.Drawing.Size(100, 25)
        Me.cmdBUSinport.TabIndex = 53
        Me.cmdBUSinport.Text = "BUS Ports"
        Me.cmdBUSinport.UseVisualStyleBackColor = False
        '
        'cmdEXPORT
        '
        Me.cmdEXPORT.BackColor = System.Drawing.Color.Gray
        Me.cmdEXPORT.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdEXPORT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdEXPORT.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdEXPORT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEXPORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEXPORT.ForeColor = System.Drawing.Color.White
        Me.cmdEXPORT.Location = New System.Drawing.Point(933, 33)
        Me.cmdEXPORT.Name = "cmdEXPORT"
        Me.cmdEXPORT.Size = New System.Drawing.Size(96, 25)
        Me.cmdEXPORT.TabIndex = 54
        Me.cmdEXPORT.Text = "Export"
        Me.cmdEXPORT.UseVisualStyleBackColor = False
        '
        'PrintDocument1
        '
        '
        'CmdTrigger
        '
        Me.CmdTrigger.BackColor = System.Drawing.Color.Gray
        Me.CmdTrigger.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdTrigger.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdTrigger.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdTrigger.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.CmdTrigger.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CmdTrigger.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdTrigger.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTrigger.ForeColor = System.Drawing.Color.White
        Me.CmdTrigger.Location = New System.Drawing.Point(214, 2)
        Me.CmdTrigger.Name = "CmdTrigger"
        Me.CmdTrigger.Size = New System.Drawing.Size(100, 25)
        Me.CmdTrigger.TabIndex = 55
        Me.CmdTrigger.Text = "Trigger"
        Me.CmdTrigger.UseVisualStyleBackColor = False
        '
        'CmdSEQUENCE
        '
        Me.CmdSEQUENCE.BackColor = System.Drawing.Color.Gray
        Me.CmdSEQUENCE.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdSEQUENCE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSEQUENCE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSEQUENCE.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.CmdSEQUENCE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CmdSEQUENCE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSEQUENCE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSEQUENCE.ForeColor = System.Drawing.Color.White
        Me.CmdSEQUENCE.Location = New System.Drawing.Point(320, 2)
        Me.CmdSEQUENCE.Name = "CmdSEQUENCE"
        Me.CmdSEQUENCE.Size = New System.Drawing.Size(100, 25)
        Me.CmdSEQUENCE.TabIndex = 56
        Me.CmdSEQUENCE.Text = "Sequences"
        Me.CmdSEQUENCE.UseVisualStyleBackColor = False
        '
        'CmdTIMER
        '
        Me.CmdTIMER.BackColor = System.Drawing.Color.Gray
        Me.CmdTIMER.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdTIMER.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdTIMER.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdTIMER.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.CmdTIMER.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CmdTIMER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdTIMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTIMER.ForeColor = System.Drawing.Color.White
        Me.CmdTIMER.Location = New System.Drawing.Point(426, 33)
        Me.CmdTIMER.Name = "CmdTIMER"
        Me.CmdTIMER.Size = New System.Drawing.Size(100, 25)
        Me.CmdTIMER.TabIndex = 57
        Me.CmdTIMER.Text = "Timer"
        Me.CmdTIMER.UseVisualStyleBackColor = False
        '
        'CmdCharBuffer
        '
        Me.CmdCharBuffer.BackColor = System.Drawing.Color.Gray
        Me.CmdCharBuffer.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdCharBuffer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdCharBuffer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCharBuffer.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.CmdCharBuffer.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CmdCharBuffer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCharBuffer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCharBuffer.ForeColor = System.Drawing.Color.White
        Me.CmdCharBuffer.Location = New System.Drawing.Point(532, 33)
        Me.CmdCharBuffer.Name = "CmdCharBuffer"
        Me.CmdCharBuffer.Size = New System.Drawing.Size(100, 25)
        Me.CmdCharBuffer.TabIndex = 58
        Me.CmdCharBuffer.TabStop = False
        Me.CmdCharBuffer.Text = "CharBuffer"
        Me.CmdCharBuffer.UseVisualStyleBackColor = False
        '
        'CmdLCDpages
        '
        Me.CmdLCDpages.BackColor = System.Drawing.Color.Gray
        Me.CmdLCDpages.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdLCDpages.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdLCDpages.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdLCDpages.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.CmdLCDpages.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CmdLCDpages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdLCDpages.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdLCDpages.ForeColor = System.Drawing.Color.White
        Me.CmdLCDpages.Location = New System.Drawing.Point(426, 3)
        Me.CmdLCDpages.Name = "CmdLCDpages"
        Me.CmdLCDpages.Size = New System.Drawing.Size(100, 25)
        Me.CmdLCDpages.TabIndex = 59
        Me.CmdLCDpages.Text = "LCD pages"
        Me.CmdLCDpages.UseVisualStyleBackColor = False
        '
        'CmdTimelines
        '
        Me.CmdTimelines.BackColor = System.Drawing.Color.Gray
        Me.CmdTimelines.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdTimelines.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdTimelines.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdTimelines.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.CmdTimelines.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CmdTimelines.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdTimelines.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTimelines.ForeColor = System.Drawing.Color.White
        Me.CmdTimelines.Location = New System.Drawing.Point(532, 2)
        Me.CmdTimelines.Name = "CmdTimelines"
        Me.CmdTimelines.Size = New System.Drawing.Size(100, 25)
        Me.CmdTimelines.TabIndex = 60
        Me.CmdTimelines.Text = "Timelines"
        Me.CmdTimelines.UseVisualStyleBackColor = False
        '
        'FrmOverviewAndText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1032, 792)
        Me.Controls.Add(Me.CmdTimelines)
        Me.Controls.Add(Me.CmdLCDpages)
        Me.Controls.Add(Me.CmdCharBuffer)
        Me.Controls.Add(Me.CmdTIMER)
        Me.Controls.Add(Me.CmdSEQUENCE)
        Me.Controls.Add(Me.CmdTrigger)
        Me.Controls.Add(Me.cmdEXPORT)
        Me.Controls.Add(Me.cmdBUSinport)
        Me.Controls.Add(Me.cmdOUTPORTS)
        Me.Controls.Add(Me.cmdINPORTS)
        Me.Controls.Add(Me.cmdCLOSE)
        Me.Controls.Add(Me.cmdDMXchannels)
        Me.Controls.Add(Me.cmdSAVE)
        Me.Controls.Add(Me.cmdPROGRAMS)
        Me.Controls.Add(Me.cmdSCENES)
        Me.Controls.Add(Me.DG)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOverviewAndText"
        Me.Text = "Overview and text - View and rename Objects"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtCHASE As System.Windows.Forms.TextBox
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSCENES As System.Windows.Forms.Button
    Friend WithEvents cmdPROGRAMS As System.Windows.Forms.Button
    Friend WithEvents cmdSAVE As System.Windows.Forms.Button
    Friend WithEvents cmdDMXchannels As System.Windows.Forms.Button
    Friend WithEvents cmdCLOSE As System.Windows.Forms.Button
    Friend WithEvents cmdINPORTS As System.Windows.Forms.Button
    Friend WithEvents cmdOUTPORTS As System.Windows.Forms.Button
    Friend WithEvents cmdBUSinport As System.Windows.Forms.Button
    Friend WithEvents cmdEXPORT As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents saveDLG As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CmdTrigger As System.Windows.Forms.Button
    Friend WithEvents CmdSEQUENCE As System.Windows.Forms.Button
    Friend WithEvents CmdTIMER As System.Windows.Forms.Button
    Friend WithEvents CmdCharBuffer As System.Windows.Forms.Button
    Friend WithEvents CmdLCDpages As System.Windows.Forms.Button
    Friend WithEvents CmdTimelines As System.Windows.Forms.Button
End Class
