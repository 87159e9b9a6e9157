<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIR_CMD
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIR_CMD))
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.cmdCANCEL = New System.Windows.Forms.Button()
    Me.lbSTATUS = New System.Windows.Forms.Label()
    Me.cmdCODEA = New System.Windows.Forms.Button()
    Me.cmdCODEB = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'Timer1
    '
    '
    'cmdCANCEL
    '
    Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
    Me.cmdCANCEL.BackgroundImage = My.Resources.Resources.Button_Rot
    Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
    Me.cmdCANCEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
    Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
    Me.cmdCANCEL.Location = New System.Drawing.Point(8, 49)
    Me.cmdCANCEL.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.cmdCANCEL.Name = "cmdCANCEL"
    Me.cmdCANCEL.Size = New System.Drawing.Size(147, 32)
    Me.cmdCANCEL.TabIndex = 37
    Me.cmdCANCEL.Text = "Cancel Capture"
    Me.cmdCANCEL.UseVisualStyleBackColor = False
    '
    'lbSTATUS
    '
    Me.lbSTATUS.BackColor = System.Drawing.Color.Transparent
    Me.lbSTATUS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbSTATUS.ForeColor = System.Drawing.Color.Black
    Me.lbSTATUS.Location = New System.Drawing.Point(1, 0)
    Me.lbSTATUS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lbSTATUS.Name = "lbSTATUS"
    Me.lbSTATUS.Size = New System.Drawing.Size(160, 43)
    Me.lbSTATUS.TabIndex = 39
    Me.lbSTATUS.Text = "Initialize"
    Me.lbSTATUS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lbSTATUS.UseCompatibleTextRendering = True
    '
    'cmdCODEA
    '
    Me.cmdCODEA.BackColor = System.Drawing.Color.Gray
    Me.cmdCODEA.BackgroundImage = My.Resources.Resources.Button_Grün
    Me.cmdCODEA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.cmdCODEA.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
    Me.cmdCODEA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
    Me.cmdCODEA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdCODEA.ForeColor = System.Drawing.Color.White
    Me.cmdCODEA.Location = New System.Drawing.Point(8, 89)
    Me.cmdCODEA.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.cmdCODEA.Name = "cmdCODEA"
    Me.cmdCODEA.Size = New System.Drawing.Size(147, 32)
    Me.cmdCODEA.TabIndex = 40
    Me.cmdCODEA.Text = "CODEA"
    Me.cmdCODEA.UseVisualStyleBackColor = False
    Me.cmdCODEA.Visible = False
    '
    'cmdCODEB
    '
    Me.cmdCODEB.BackColor = System.Drawing.Color.Gray
    Me.cmdCODEB.BackgroundImage = My.Resources.Resources.Button_Grün
    Me.cmdCODEB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.cmdCODEB.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
    Me.cmdCODEB.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
    Me.cmdCODEB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdCODEB.ForeColor = System.Drawing.Color.White
    Me.cmdCODEB.Location = New System.Drawing.Point(8, 129)
    Me.cmdCODEB.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.cmdCODEB.Name = "cmdCODEB"
    Me.cmdCODEB.Size = New System.Drawing.Size(147, 32)
    Me.cmdCODEB.TabIndex = 41
    Me.cmdCODEB.Text = "CODEB"
    Me.cmdCODEB.UseVisualStyleBackColor = False
    Me.cmdCODEB.Visible = False
    '
    'frmIR_CMD
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Yellow
    Me.BackgroundImage = My.Resources.Resources.Button_Grün_Blau
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.ClientSize = New System.Drawing.Size(164, 167)
    Me.ControlBox = False
    Me.Controls.Add(Me.cmdCODEB)
    Me.Controls.Add(Me.cmdCODEA)
    Me.Controls.Add(Me.cmdCANCEL)
    Me.Controls.Add(Me.lbSTATUS)
    Me.DoubleBuffered = True
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.Name = "frmIR_CMD"
    Me.Text = "IR Capture"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
  Friend WithEvents lbSTATUS As System.Windows.Forms.Label
  Friend WithEvents cmdCODEA As System.Windows.Forms.Button
  Friend WithEvents cmdCODEB As System.Windows.Forms.Button
End Class
