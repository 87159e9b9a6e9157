<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMEDIA_PLAYER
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMEDIA_PLAYER))
        Me.cmdOPENMEDIA = New System.Windows.Forms.Button()
        Me.WinMedia = New AxWMPLib.AxWindowsMediaPlayer()
        Me.DlgFILEOPEN = New System.Windows.Forms.OpenFileDialog()
        Me.cmdFULLSCREEN = New System.Windows.Forms.Button()
        CType(Me.WinMedia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOPENMEDIA
        '
        Me.cmdOPENMEDIA.BackColor = System.Drawing.Color.Gray
        Me.cmdOPENMEDIA.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdOPENMEDIA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOPENMEDIA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOPENMEDIA.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdOPENMEDIA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdOPENMEDIA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOPENMEDIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOPENMEDIA.ForeColor = System.Drawing.Color.White
        Me.cmdOPENMEDIA.Location = New System.Drawing.Point(216, 460)
        Me.cmdOPENMEDIA.Name = "cmdOPENMEDIA"
        Me.cmdOPENMEDIA.Size = New System.Drawing.Size(110, 29)
        Me.cmdOPENMEDIA.TabIndex = 118
        Me.cmdOPENMEDIA.Text = "Open Media File"
        Me.cmdOPENMEDIA.UseVisualStyleBackColor = False
        '
        'WinMedia
        '
        Me.WinMedia.Enabled = True
        Me.WinMedia.Location = New System.Drawing.Point(1, 1)
        Me.WinMedia.Name = "WinMedia"
        Me.WinMedia.OcxState = CType(resources.GetObject("WinMedia.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WinMedia.Size = New System.Drawing.Size(800, 492)
        Me.WinMedia.TabIndex = 117
        '
        'DlgFILEOPEN
        '
        Me.DlgFILEOPEN.FileName = "OpenFileDialog1"
        '
        'cmdFULLSCREEN
        '
        Me.cmdFULLSCREEN.BackColor = System.Drawing.Color.Gray
        Me.cmdFULLSCREEN.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.cmdFULLSCREEN.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFULLSCREEN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFULLSCREEN.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdFULLSCREEN.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdFULLSCREEN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFULLSCREEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFULLSCREEN.ForeColor = System.Drawing.Color.White
        Me.cmdFULLSCREEN.Location = New System.Drawing.Point(332, 460)
        Me.cmdFULLSCREEN.Name = "cmdFULLSCREEN"
        Me.cmdFULLSCREEN.Size = New System.Drawing.Size(91, 29)
        Me.cmdFULLSCREEN.TabIndex = 119
        Me.cmdFULLSCREEN.Text = "Fullscreen"
        Me.cmdFULLSCREEN.UseVisualStyleBackColor = False
        '
        'FrmMEDIA_PLAYER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 496)
        Me.Controls.Add(Me.cmdFULLSCREEN)
        Me.Controls.Add(Me.cmdOPENMEDIA)
        Me.Controls.Add(Me.WinMedia)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmMEDIA_PLAYER"
        Me.Text = "Media Player"
        CType(Me.WinMedia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOPENMEDIA As System.Windows.Forms.Button
    Friend WithEvents WinMedia As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents DlgFILEOPEN As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdFULLSCREEN As System.Windows.Forms.Button
End Class
