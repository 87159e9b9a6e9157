<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDATE_TIME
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDATE_TIME))
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdPCtime = New System.Windows.Forms.Button()
        Me.cmbDAY = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDATE = New System.Windows.Forms.TextBox()
        Me.txtTIME = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkSUMMERTIME = New System.Windows.Forms.CheckBox()
        Me.tmrREQUEST = New System.Windows.Forms.Timer(Me.components)
        Me.lbSUMMER = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
        Me.cmdCANCEL.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Rot
        Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCANCEL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
        Me.cmdCANCEL.Location = New System.Drawing.Point(336, 94)
        Me.cmdCANCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(96, 32)
        Me.cmdCANCEL.TabIndex = 39
        Me.cmdCANCEL.Text = "Cancel"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Gray
        Me.cmdOK.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(16, 94)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(124, 32)
        Me.cmdOK.TabIndex = 38
        Me.cmdOK.Text = "Update from input"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdPCtime
        '
        Me.cmdPCtime.BackColor = System.Drawing.Color.Gray
        Me.cmdPCtime.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.cmdPCtime.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPCtime.FlatAppearance.BorderColor = System.Drawing.Color.DarkBlue
        Me.cmdPCtime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPCtime.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPCtime.ForeColor = System.Drawing.Color.White
        Me.cmdPCtime.Location = New System.Drawing.Point(147, 94)
        Me.cmdPCtime.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPCtime.Name = "cmdPCtime"
        Me.cmdPCtime.Size = New System.Drawing.Size(125, 32)
        Me.cmdPCtime.TabIndex = 60
        Me.cmdPCtime.Text = "Update from PC"
        Me.cmdPCtime.UseVisualStyleBackColor = False
        '
        'cmbDAY
        '
        Me.cmbDAY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDAY.FormattingEnabled = True
        Me.cmbDAY.Items.AddRange(New Object() {"Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Sunday"})
        Me.cmbDAY.Location = New System.Drawing.Point(281, 48)
        Me.cmbDAY.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbDAY.Name = "cmbDAY"
        Me.cmbDAY.Size = New System.Drawing.Size(151, 24)
        Me.cmbDAY.TabIndex = 61
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.Location = New System.Drawing.Point(277, 28)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 16)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "Day"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label2.Location = New System.Drawing.Point(16, 28)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 16)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Date (dd.mm.yy)"
        '
        'txtDATE
        '
        Me.txtDATE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDATE.Location = New System.Drawing.Point(16, 48)
        Me.txtDATE.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDATE.Name = "txtDATE"
        Me.txtDATE.Size = New System.Drawing.Size(123, 22)
        Me.txtDATE.TabIndex = 64
        '
        'txtTIME
        '
        Me.txtTIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTIME.Location = New System.Drawing.Point(148, 48)
        Me.txtTIME.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTIME.Name = "txtTIME"
        Me.txtTIME.Size = New System.Drawing.Size(124, 22)
        Me.txtTIME.TabIndex = 65
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label3.Location = New System.Drawing.Point(144, 28)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 16)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "Time (hh:mm:ss)"
        '
        'chkSUMMERTIME
        '
        Me.chkSUMMERTIME.AutoSize = True
        Me.chkSUMMERTIME.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.chkSUMMERTIME.Location = New System.Drawing.Point(16, 4)
        Me.chkSUMMERTIME.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSUMMERTIME.Name = "chkSUMMERTIME"
        Me.chkSUMMERTIME.Size = New System.Drawing.Size(274, 20)
        Me.chkSUMMERTIME.TabIndex = 67
        Me.chkSUMMERTIME.Text = "Automatic summer wintertime changeover"
        Me.chkSUMMERTIME.UseVisualStyleBackColor = True
        '
        'tmrREQUEST
        '
        Me.tmrREQUEST.Interval = 450
        '
        'lbSUMMER
        '
        Me.lbSUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSUMMER.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbSUMMER.Location = New System.Drawing.Point(17, 72)
        Me.lbSUMMER.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbSUMMER.Name = "lbSUMMER"
        Me.lbSUMMER.Size = New System.Drawing.Size(351, 18)
        Me.lbSUMMER.TabIndex = 68
        Me.lbSUMMER.Text = "ST"
        Me.lbSUMMER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmDATE_TIME
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(449, 131)
        Me.Controls.Add(Me.lbSUMMER)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkSUMMERTIME)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmbDAY)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.txtDATE)
        Me.Controls.Add(Me.txtTIME)
        Me.Controls.Add(Me.cmdPCtime)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDATE_TIME"
        Me.Text = "Set Realtime Clock "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdPCtime As System.Windows.Forms.Button
    Friend WithEvents cmbDAY As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDATE As System.Windows.Forms.TextBox
    Friend WithEvents txtTIME As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkSUMMERTIME As System.Windows.Forms.CheckBox
    Friend WithEvents tmrREQUEST As System.Windows.Forms.Timer
    Friend WithEvents lbSUMMER As System.Windows.Forms.Label
End Class
