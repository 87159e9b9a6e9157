<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSEQ_KNXeditor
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSEQ_KNXeditor))
		Me.lstCOMMAND = New System.Windows.Forms.ListBox()
		Me.cmdCANCEL = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.txtDATAbyte = New System.Windows.Forms.TextBox()
		Me.GroupBox2.SuspendLayout
		Me.SuspendLayout
		'
		'lstCOMMAND
		'
		Me.lstCOMMAND.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.lstCOMMAND.FormattingEnabled = true
		Me.lstCOMMAND.ItemHeight = 16
		Me.lstCOMMAND.Items.AddRange(New Object() {"00-Empty", "01-Send KNX scene call to DP91", "02-Send KNX scene save to DP91"})
		Me.lstCOMMAND.Location = New System.Drawing.Point(3, 3)
		Me.lstCOMMAND.Name = "lstCOMMAND"
		Me.lstCOMMAND.Size = New System.Drawing.Size(256, 260)
		Me.lstCOMMAND.TabIndex = 0
		'
		'cmdCANCEL
		'
		Me.cmdCANCEL.BackColor = System.Drawing.Color.Gray
		Me.cmdCANCEL.BackgroundImage = My.Resources.Resources.Button_Rot
		Me.cmdCANCEL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.cmdCANCEL.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
		Me.cmdCANCEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCANCEL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdCANCEL.ForeColor = System.Drawing.Color.White
		Me.cmdCANCEL.Location = New System.Drawing.Point(266, 231)
		Me.cmdCANCEL.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdCANCEL.Name = "cmdCANCEL"
		Me.cmdCANCEL.Size = New System.Drawing.Size(79, 32)
		Me.cmdCANCEL.TabIndex = 15
		Me.cmdCANCEL.Text = "Cancel"
		Me.cmdCANCEL.UseVisualStyleBackColor = false
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.Gray
		Me.cmdOK.BackgroundImage = My.Resources.Resources.Button_Grün
		Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdOK.ForeColor = System.Drawing.Color.White
		Me.cmdOK.Location = New System.Drawing.Point(353, 231)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(83, 32)
		Me.cmdOK.TabIndex = 14
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = false
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.txtDATAbyte)
		Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
		Me.GroupBox2.Location = New System.Drawing.Point(266, 3)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(141, 47)
		Me.GroupBox2.TabIndex = 18
		Me.GroupBox2.TabStop = false
		Me.GroupBox2.Text = "KNX scene"
		'
		'txtDATAbyte
		'
		Me.txtDATAbyte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.txtDATAbyte.Location = New System.Drawing.Point(6, 17)
		Me.txtDATAbyte.Name = "txtDATAbyte"
		Me.txtDATAbyte.Size = New System.Drawing.Size(125, 24)
		Me.txtDATAbyte.TabIndex = 16
		'
		'frmSEQ_KNXeditor
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.RoyalBlue
		Me.ClientSize = New System.Drawing.Size(445, 270)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.cmdCANCEL)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lstCOMMAND)
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.Name = "frmSEQ_KNXeditor"
		Me.Text = "KNX Sequence"
		Me.GroupBox2.ResumeLayout(false)
		Me.GroupBox2.PerformLayout
		Me.ResumeLayout(false)

End Sub
	Friend WithEvents lstCOMMAND As System.Windows.Forms.ListBox
	Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents txtDATAbyte As System.Windows.Forms.TextBox
End Class
