<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDATAtranslationSHOW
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
        Me.components = New System.ComponentModel.Container()
        Me.dlbNAME = New System.Windows.Forms.Label()
        Me.dtxtVALUE = New System.Windows.Forms.TextBox()
        Me.dtxtTEXT = New System.Windows.Forms.TextBox()
        Me.lbXNAME = New System.Windows.Forms.Label()
        Me.lbXVALUE = New System.Windows.Forms.Label()
        Me.lbXTEXT = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dlbNAME
        '
        Me.dlbNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbNAME.ForeColor = System.Drawing.Color.Yellow
        Me.dlbNAME.Location = New System.Drawing.Point(3, 5)
        Me.dlbNAME.Name = "dlbNAME"
        Me.dlbNAME.Size = New System.Drawing.Size(204, 17)
        Me.dlbNAME.TabIndex = 3
        Me.dlbNAME.Text = "CHANNEL"
        Me.dlbNAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtxtVALUE
        '
        Me.dtxtVALUE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtVALUE.Location = New System.Drawing.Point(213, 5)
        Me.dtxtVALUE.Name = "dtxtVALUE"
        Me.dtxtVALUE.ReadOnly = True
        Me.dtxtVALUE.Size = New System.Drawing.Size(50, 22)
        Me.dtxtVALUE.TabIndex = 1
        Me.dtxtVALUE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dtxtTEXT
        '
        Me.dtxtTEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtTEXT.Location = New System.Drawing.Point(269, 5)
        Me.dtxtTEXT.Name = "dtxtTEXT"
        Me.dtxtTEXT.ReadOnly = True
        Me.dtxtTEXT.Size = New System.Drawing.Size(130, 22)
        Me.dtxtTEXT.TabIndex = 2
        Me.dtxtTEXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbXNAME
        '
        Me.lbXNAME.AutoSize = True
        Me.lbXNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXNAME.ForeColor = System.Drawing.Color.White
        Me.lbXNAME.Location = New System.Drawing.Point(12, 9)
        Me.lbXNAME.Name = "lbXNAME"
        Me.lbXNAME.Size = New System.Drawing.Size(58, 16)
        Me.lbXNAME.TabIndex = 4
        Me.lbXNAME.Text = "Channel"
        Me.lbXNAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbXVALUE
        '
        Me.lbXVALUE.AutoSize = True
        Me.lbXVALUE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXVALUE.ForeColor = System.Drawing.Color.White
        Me.lbXVALUE.Location = New System.Drawing.Point(219, 9)
        Me.lbXVALUE.Name = "lbXVALUE"
        Me.lbXVALUE.Size = New System.Drawing.Size(42, 16)
        Me.lbXVALUE.TabIndex = 5
        Me.lbXVALUE.Text = "Value"
        Me.lbXVALUE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbXTEXT
        '
        Me.lbXTEXT.AutoSize = True
        Me.lbXTEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXTEXT.ForeColor = System.Drawing.Color.White
        Me.lbXTEXT.Location = New System.Drawing.Point(275, 9)
        Me.lbXTEXT.Name = "lbXTEXT"
        Me.lbXTEXT.Size = New System.Drawing.Size(78, 16)
        Me.lbXTEXT.TabIndex = 6
        Me.lbXTEXT.Text = "Table value"
        Me.lbXTEXT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
        Me.cmdCANCEL.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdCANCEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
        Me.cmdCANCEL.Location = New System.Drawing.Point(367, 441)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(63, 24)
        Me.cmdCANCEL.TabIndex = 14
        Me.cmdCANCEL.Text = "Close"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.dlbNAME)
        Me.Panel1.Controls.Add(Me.dtxtVALUE)
        Me.Panel1.Controls.Add(Me.dtxtTEXT)
        Me.Panel1.Location = New System.Drawing.Point(6, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(424, 410)
        Me.Panel1.TabIndex = 15
        '
        'frmDATAtranslationSHOW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(434, 467)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.lbXTEXT)
        Me.Controls.Add(Me.lbXVALUE)
        Me.Controls.Add(Me.lbXNAME)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDATAtranslationSHOW"
        Me.ShowIcon = False
        Me.Text = "Show selected objects"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dlbNAME As System.Windows.Forms.Label
    Friend WithEvents dtxtVALUE As System.Windows.Forms.TextBox
    Friend WithEvents dtxtTEXT As System.Windows.Forms.TextBox
    Friend WithEvents lbXNAME As System.Windows.Forms.Label
    Friend WithEvents lbXVALUE As System.Windows.Forms.Label
    Friend WithEvents lbXTEXT As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
