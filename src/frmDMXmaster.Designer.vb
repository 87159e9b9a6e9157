<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDMXmaster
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDMXmaster))
    Me.lbDMXmaster = New System.Windows.Forms.Label()
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.cmdHIDE = New System.Windows.Forms.Button()
    Me.fdrDMXmaster = New SPaLFADER()
    Me.SuspendLayout()
    '
    'lbDMXmaster
    '
    Me.lbDMXmaster.BackColor = System.Drawing.SystemColors.ActiveCaption
    Me.lbDMXmaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbDMXmaster.Location = New System.Drawing.Point(5, 2)
    Me.lbDMXmaster.Name = "lbDMXmaster"
    Me.lbDMXmaster.Size = New System.Drawing.Size(110, 23)
    Me.lbDMXmaster.TabIndex = 1
    Me.lbDMXmaster.Text = "Master Value:"
    Me.lbDMXmaster.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'cmdHIDE
    '
    Me.cmdHIDE.BackgroundImage = My.Resources.Resources.Button_Grün_Blau
    Me.cmdHIDE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.cmdHIDE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdHIDE.Location = New System.Drawing.Point(5, 368)
    Me.cmdHIDE.Name = "cmdHIDE"
    Me.cmdHIDE.Size = New System.Drawing.Size(110, 42)
    Me.cmdHIDE.TabIndex = 4
    Me.cmdHIDE.Text = "Hide and Reset to 100%"
    Me.cmdHIDE.UseVisualStyleBackColor = True
    '
    'fdrDMXmaster
    '
    Me.fdrDMXmaster.BackColor = System.Drawing.Color.Transparent
    Me.fdrDMXmaster.ForeColor = System.Drawing.Color.Black
    Me.fdrDMXmaster.Location = New System.Drawing.Point(27, 28)
    Me.fdrDMXmaster.Maximum = 255
    Me.fdrDMXmaster.Minimum = 0
    Me.fdrDMXmaster.Name = "fdrDMXmaster"
    Me.fdrDMXmaster.Size = New System.Drawing.Size(66, 334)
    Me.fdrDMXmaster.TabIndex = 0
    Me.fdrDMXmaster.Value = 0
    '
    'frmDMXmaster
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
    Me.ClientSize = New System.Drawing.Size(120, 417)
    Me.ControlBox = False
    Me.Controls.Add(Me.cmdHIDE)
    Me.Controls.Add(Me.lbDMXmaster)
    Me.Controls.Add(Me.fdrDMXmaster)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmDMXmaster"
    Me.Text = "DMX Out Master"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents fdrDMXmaster As SPaLFADER
  Friend WithEvents lbDMXmaster As System.Windows.Forms.Label
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents cmdHIDE As System.Windows.Forms.Button
End Class
