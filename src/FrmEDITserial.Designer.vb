<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEDITserial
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEDITserial))
        Me.pnl = New System.Windows.Forms.Panel()
        Me.dcmbTYPE = New System.Windows.Forms.TextBox()
        Me.lstSELECT = New System.Windows.Forms.ListBox()
        Me.dtxtDATA = New System.Windows.Forms.TextBox()
        Me.dtxtNAME = New System.Windows.Forms.TextBox()
        Me.cmdCLEAR = New System.Windows.Forms.Button()
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdREAD = New System.Windows.Forms.Button()
        Me.cmdSTRING = New System.Windows.Forms.Button()
        Me.cmdHEXmode = New System.Windows.Forms.Button()
        Me.cmdINSERTLINE = New System.Windows.Forms.Button()
        Me.cmdDELETEline = New System.Windows.Forms.Button()
        Me.CmdMODBUS = New System.Windows.Forms.Button()
        Me.pnl.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl
        '
        Me.pnl.AutoScroll = True
        Me.pnl.Controls.Add(Me.dcmbTYPE)
        Me.pnl.Controls.Add(Me.lstSELECT)
        Me.pnl.Controls.Add(Me.dtxtDATA)
        Me.pnl.Controls.Add(Me.dtxtNAME)
        Me.pnl.Location = New System.Drawing.Point(4, 1)
        Me.pnl.Margin = New System.Windows.Forms.Padding(4)
        Me.pnl.Name = "pnl"
        Me.pnl.Size = New System.Drawing.Size(805, 643)
        Me.pnl.TabIndex = 44
        '
        'dcmbTYPE
        '
        Me.dcmbTYPE.BackColor = System.Drawing.Color.White
        Me.dcmbTYPE.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dcmbTYPE.Location = New System.Drawing.Point(105, 10)
        Me.dcmbTYPE.Margin = New System.Windows.Forms.Padding(4)
        Me.dcmbTYPE.MaxLength = 8
        Me.dcmbTYPE.Name = "dcmbTYPE"
        Me.dcmbTYPE.Size = New System.Drawing.Size(415, 24)
        Me.dcmbTYPE.TabIndex = 53
        '
        'lstSELECT
        '
        Me.lstSELECT.BackColor = System.Drawing.Color.LemonChiffon
        Me.lstSELECT.ForeColor = System.Drawing.Color.Navy
        Me.lstSELECT.FormattingEnabled = True
        Me.lstSELECT.ItemHeight = 16
        Me.lstSELECT.Location = New System.Drawing.Point(520, 56)
        Me.lstSELECT.Margin = New System.Windows.Forms.Padding(4)
        Me.lstSELECT.Name = "lstSELECT"
        Me.lstSELECT.Size = New System.Drawing.Size(264, 228)
        Me.lstSELECT.TabIndex = 52
        '
        'dtxtDATA
        '
        Me.dtxtDATA.BackColor = System.Drawing.Color.White
        Me.dtxtDATA.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtDATA.Location = New System.Drawing.Point(524, 10)
        Me.dtxtDATA.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtDATA.MaxLength = 8
        Me.dtxtDATA.Name = "dtxtDATA"
        Me.dtxtDATA.Size = New System.Drawing.Size(260, 24)
        Me.dtxtDATA.TabIndex = 44
        '
        'dtxtNAME
        '
        Me.dtxtNAME.BackColor = System.Drawing.Color.RoyalBlue
        Me.dtxtNAME.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dtxtNAME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dtxtNAME.Location = New System.Drawing.Point(12, 15)
        Me.dtxtNAME.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtNAME.Multiline = True
        Me.dtxtNAME.Name = "dtxtNAME"
        Me.dtxtNAME.ReadOnly = True
        Me.dtxtNAME.Size = New System.Drawing.Size(85, 26)
        Me.dtxtNAME.TabIndex = 43
        Me.dtxtNAME.Text = "dtxtBYTE"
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
        Me.cmdCLEAR.Location = New System.Drawing.Point(4, 652)
        Me.cmdCLEAR.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLEAR.Name = "cmdCLEAR"
        Me.cmdCLEAR.Size = New System.Drawing.Size(108, 32)
        Me.cmdCLEAR.TabIndex = 47
        Me.cmdCLEAR.Text = "Clear all"
        Me.cmdCLEAR.UseVisualStyleBackColor = False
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
        Me.cmdCANCEL.Location = New System.Drawing.Point(581, 652)
        Me.cmdCANCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(108, 32)
        Me.cmdCANCEL.TabIndex = 46
        Me.cmdCANCEL.Text = "Cancel"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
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
        Me.cmdOK.Location = New System.Drawing.Point(697, 652)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 32)
        Me.cmdOK.TabIndex = 45
        Me.cmdOK.Text = "Ok"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdREAD
        '
        Me.cmdREAD.BackColor = System.Drawing.Color.Gray
        Me.cmdREAD.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdREAD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdREAD.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdREAD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdREAD.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdREAD.ForeColor = System.Drawing.Color.White
        Me.cmdREAD.Location = New System.Drawing.Point(117, 692)
        Me.cmdREAD.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdREAD.Name = "cmdREAD"
        Me.cmdREAD.Size = New System.Drawing.Size(108, 41)
        Me.cmdREAD.TabIndex = 49
        Me.cmdREAD.Text = "RS232 received data"
        Me.cmdREAD.UseVisualStyleBackColor = False
        '
        'cmdSTRING
        '
        Me.cmdSTRING.BackColor = System.Drawing.Color.Gray
        Me.cmdSTRING.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdSTRING.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSTRING.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdSTRING.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSTRING.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSTRING.ForeColor = System.Drawing.Color.White
        Me.cmdSTRING.Location = New System.Drawing.Point(349, 652)
        Me.cmdSTRING.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSTRING.Name = "cmdSTRING"
        Me.cmdSTRING.Size = New System.Drawing.Size(108, 32)
        Me.cmdSTRING.TabIndex = 50
        Me.cmdSTRING.Text = "Input by string"
        Me.cmdSTRING.UseVisualStyleBackColor = False
        '
        'cmdHEXmode
        '
        Me.cmdHEXmode.BackColor = System.Drawing.Color.Gray
        Me.cmdHEXmode.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdHEXmode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdHEXmode.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdHEXmode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHEXmode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHEXmode.ForeColor = System.Drawing.Color.White
        Me.cmdHEXmode.Location = New System.Drawing.Point(465, 652)
        Me.cmdHEXmode.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHEXmode.Name = "cmdHEXmode"
        Me.cmdHEXmode.Size = New System.Drawing.Size(108, 32)
        Me.cmdHEXmode.TabIndex = 51
        Me.cmdHEXmode.Text = "HEX /DEC mode"
        Me.cmdHEXmode.UseVisualStyleBackColor = False
        '
        'cmdINSERTLINE
        '
        Me.cmdINSERTLINE.BackColor = System.Drawing.Color.Gray
        Me.cmdINSERTLINE.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdINSERTLINE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdINSERTLINE.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdINSERTLINE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdINSERTLINE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdINSERTLINE.ForeColor = System.Drawing.Color.White
        Me.cmdINSERTLINE.Location = New System.Drawing.Point(117, 652)
        Me.cmdINSERTLINE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdINSERTLINE.Name = "cmdINSERTLINE"
        Me.cmdINSERTLINE.Size = New System.Drawing.Size(108, 32)
        Me.cmdINSERTLINE.TabIndex = 52
        Me.cmdINSERTLINE.Text = "Insert line"
        Me.cmdINSERTLINE.UseVisualStyleBackColor = False
        '
        'cmdDELETEline
        '
        Me.cmdDELETEline.BackColor = System.Drawing.Color.Gray
        Me.cmdDELETEline.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdDELETEline.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDELETEline.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdDELETEline.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDELETEline.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDELETEline.ForeColor = System.Drawing.Color.White
        Me.cmdDELETEline.Location = New System.Drawing.Point(233, 652)
        Me.cmdDELETEline.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDELETEline.Name = "cmdDELETEline"
        Me.cmdDELETEline.Size = New System.Drawing.Size(108, 32)
        Me.cmdDELETEline.TabIndex = 53
        Me.cmdDELETEline.Text = "Delete  line"
        Me.cmdDELETEline.UseVisualStyleBackColor = False
        '
        'CmdMODBUS
        '
        Me.CmdMODBUS.BackColor = System.Drawing.Color.Gray
        Me.CmdMODBUS.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdMODBUS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdMODBUS.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.CmdMODBUS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdMODBUS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMODBUS.ForeColor = System.Drawing.Color.White
        Me.CmdMODBUS.Location = New System.Drawing.Point(4, 692)
        Me.CmdMODBUS.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdMODBUS.Name = "CmdMODBUS"
        Me.CmdMODBUS.Size = New System.Drawing.Size(108, 41)
        Me.CmdMODBUS.TabIndex = 54
        Me.CmdMODBUS.Text = "Show / Edit as MODBUS"
        Me.CmdMODBUS.UseVisualStyleBackColor = False
        '
        'FrmEDITserial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(807, 738)
        Me.Controls.Add(Me.CmdMODBUS)
        Me.Controls.Add(Me.cmdDELETEline)
        Me.Controls.Add(Me.cmdINSERTLINE)
        Me.Controls.Add(Me.cmdHEXmode)
        Me.Controls.Add(Me.cmdSTRING)
        Me.Controls.Add(Me.cmdREAD)
        Me.Controls.Add(Me.cmdCLEAR)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.pnl)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FrmEDITserial"
        Me.Text = "Serial command editor"
        Me.pnl.ResumeLayout(False)
        Me.pnl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl As System.Windows.Forms.Panel
    Friend WithEvents dtxtDATA As System.Windows.Forms.TextBox
    Friend WithEvents dtxtNAME As System.Windows.Forms.TextBox
    Friend WithEvents cmdCLEAR As System.Windows.Forms.Button
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdREAD As System.Windows.Forms.Button
    Friend WithEvents cmdSTRING As System.Windows.Forms.Button
    Friend WithEvents cmdHEXmode As System.Windows.Forms.Button
    Friend WithEvents cmdINSERTLINE As System.Windows.Forms.Button
    Friend WithEvents cmdDELETEline As System.Windows.Forms.Button
    Friend WithEvents lstSELECT As System.Windows.Forms.ListBox
    Friend WithEvents dcmbTYPE As System.Windows.Forms.TextBox
    Friend WithEvents CmdMODBUS As System.Windows.Forms.Button
End Class
