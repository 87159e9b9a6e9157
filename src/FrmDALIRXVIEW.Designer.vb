<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDALIRXVIEW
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDALIRXVIEW))
        Me.txt = New System.Windows.Forms.TextBox()
        Me.cmdSTART = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdCLR = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txt
        '
        Me.txt.Location = New System.Drawing.Point(4, 37)
        Me.txt.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt.Multiline = True
        Me.txt.Name = "txt"
        Me.txt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt.Size = New System.Drawing.Size(297, 451)
        Me.txt.TabIndex = 0
        '
        'cmdSTART
        '
        Me.cmdSTART.BackColor = System.Drawing.Color.Gray
        Me.cmdSTART.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdSTART.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSTART.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdSTART.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSTART.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdSTART.Location = New System.Drawing.Point(9, 4)
        Me.cmdSTART.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdSTART.Name = "cmdSTART"
        Me.cmdSTART.Size = New System.Drawing.Size(89, 26)
        Me.cmdSTART.TabIndex = 1
        Me.cmdSTART.Text = "Start"
        Me.cmdSTART.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'cmdCLR
        '
        Me.cmdCLR.BackColor = System.Drawing.Color.Gray
        Me.cmdCLR.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.cmdCLR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLR.FlatAppearance.BorderColor = System.Drawing.Color.DarkOrange
        Me.cmdCLR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLR.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdCLR.Location = New System.Drawing.Point(213, 4)
        Me.cmdCLR.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdCLR.Name = "cmdCLR"
        Me.cmdCLR.Size = New System.Drawing.Size(89, 26)
        Me.cmdCLR.TabIndex = 2
        Me.cmdCLR.Text = "Clear"
        Me.cmdCLR.UseVisualStyleBackColor = False
        '
        'frmDALIRXVIEW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(307, 496)
        Me.Controls.Add(Me.cmdCLR)
        Me.Controls.Add(Me.cmdSTART)
        Me.Controls.Add(Me.txt)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmDALIRXVIEW"
        Me.Text = "Dali RX View"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt As System.Windows.Forms.TextBox
    Friend WithEvents cmdSTART As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdCLR As System.Windows.Forms.Button
End Class
