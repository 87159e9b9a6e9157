<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTIMERSETTING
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTIMERSETTING))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbXNAME = New System.Windows.Forms.Label()
        Me.dlbNAME = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dchkMUSIC = New System.Windows.Forms.CheckBox()
        Me.dlbTIME = New System.Windows.Forms.Label()
        Me.dlbCALL = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 250
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(178, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Time left"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbXNAME
        '
        Me.lbXNAME.AutoSize = True
        Me.lbXNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbXNAME.ForeColor = System.Drawing.Color.White
        Me.lbXNAME.Location = New System.Drawing.Point(13, 9)
        Me.lbXNAME.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbXNAME.Name = "lbXNAME"
        Me.lbXNAME.Size = New System.Drawing.Size(58, 15)
        Me.lbXNAME.TabIndex = 8
        Me.lbXNAME.Text = "Timer Nr."
        Me.lbXNAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dlbNAME
        '
        Me.dlbNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbNAME.ForeColor = System.Drawing.Color.Yellow
        Me.dlbNAME.Location = New System.Drawing.Point(13, 27)
        Me.dlbNAME.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.dlbNAME.Name = "dlbNAME"
        Me.dlbNAME.Size = New System.Drawing.Size(166, 18)
        Me.dlbNAME.TabIndex = 7
        Me.dlbNAME.Text = "dlbNAME"
        Me.dlbNAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(250, 9)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 15)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Next Call"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(603, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 15)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Audio triggered"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dchkMUSIC
        '
        Me.dchkMUSIC.BackColor = System.Drawing.Color.RoyalBlue
        Me.dchkMUSIC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dchkMUSIC.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dchkMUSIC.Location = New System.Drawing.Point(606, 27)
        Me.dchkMUSIC.Margin = New System.Windows.Forms.Padding(4)
        Me.dchkMUSIC.Name = "dchkMUSIC"
        Me.dchkMUSIC.Size = New System.Drawing.Size(111, 18)
        Me.dchkMUSIC.TabIndex = 13
        Me.dchkMUSIC.UseVisualStyleBackColor = False
        '
        'dlbTIME
        '
        Me.dlbTIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbTIME.ForeColor = System.Drawing.Color.Yellow
        Me.dlbTIME.Location = New System.Drawing.Point(178, 29)
        Me.dlbTIME.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.dlbTIME.Name = "dlbTIME"
        Me.dlbTIME.Size = New System.Drawing.Size(64, 16)
        Me.dlbTIME.TabIndex = 14
        Me.dlbTIME.Text = "dlbTIME"
        Me.dlbTIME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dlbCALL
        '
        Me.dlbCALL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbCALL.ForeColor = System.Drawing.Color.Yellow
        Me.dlbCALL.Location = New System.Drawing.Point(250, 27)
        Me.dlbCALL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.dlbCALL.Name = "dlbCALL"
        Me.dlbCALL.Size = New System.Drawing.Size(348, 18)
        Me.dlbCALL.TabIndex = 15
        Me.dlbCALL.Text = "dlbCALL"
        Me.dlbCALL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmTIMERSETTING
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(718, 236)
        Me.Controls.Add(Me.dlbCALL)
        Me.Controls.Add(Me.dlbTIME)
        Me.Controls.Add(Me.dchkMUSIC)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbXNAME)
        Me.Controls.Add(Me.dlbNAME)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTIMERSETTING"
        Me.Text = "Current timer values"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbXNAME As System.Windows.Forms.Label
    Friend WithEvents dlbNAME As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dchkMUSIC As System.Windows.Forms.CheckBox
    Friend WithEvents dlbTIME As System.Windows.Forms.Label
    Friend WithEvents dlbCALL As System.Windows.Forms.Label
End Class
