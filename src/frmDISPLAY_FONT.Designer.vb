<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDISPLAY_FONT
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
        Me.chkBOLD = New System.Windows.Forms.CheckBox()
        Me.chkTRANSPARENT = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstFONTinternal = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lstFONTexternal = New System.Windows.Forms.ListBox()
        Me.cmdOK_A = New System.Windows.Forms.Button()
        Me.cmdOK_B = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkBOLD
        '
        Me.chkBOLD.AutoSize = True
        Me.chkBOLD.BackColor = System.Drawing.Color.Teal
        Me.chkBOLD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBOLD.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.chkBOLD.Location = New System.Drawing.Point(12, 12)
        Me.chkBOLD.Name = "chkBOLD"
        Me.chkBOLD.Size = New System.Drawing.Size(63, 19)
        Me.chkBOLD.TabIndex = 0
        Me.chkBOLD.Text = "BOLD"
        Me.chkBOLD.UseVisualStyleBackColor = False
        '
        'chkTRANSPARENT
        '
        Me.chkTRANSPARENT.AutoSize = True
        Me.chkTRANSPARENT.BackColor = System.Drawing.Color.Teal
        Me.chkTRANSPARENT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTRANSPARENT.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.chkTRANSPARENT.Location = New System.Drawing.Point(73, 12)
        Me.chkTRANSPARENT.Name = "chkTRANSPARENT"
        Me.chkTRANSPARENT.Size = New System.Drawing.Size(125, 19)
        Me.chkTRANSPARENT.TabIndex = 1
        Me.chkTRANSPARENT.Text = "TRANSPARENT"
        Me.chkTRANSPARENT.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstFONTinternal)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox1.Location = New System.Drawing.Point(8, 31)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(291, 158)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Default / Internal Fonts"
        '
        'lstFONTinternal
        '
        Me.lstFONTinternal.FormattingEnabled = True
        Me.lstFONTinternal.Location = New System.Drawing.Point(4, 19)
        Me.lstFONTinternal.Name = "lstFONTinternal"
        Me.lstFONTinternal.Size = New System.Drawing.Size(281, 134)
        Me.lstFONTinternal.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstFONTexternal)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox2.Location = New System.Drawing.Point(8, 197)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(290, 422)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Extended fonts (5"" LCD with font extension)"
        '
        'lstFONTexternal
        '
        Me.lstFONTexternal.FormattingEnabled = True
        Me.lstFONTexternal.Location = New System.Drawing.Point(4, 19)
        Me.lstFONTexternal.Name = "lstFONTexternal"
        Me.lstFONTexternal.Size = New System.Drawing.Size(279, 394)
        Me.lstFONTexternal.TabIndex = 1
        '
        'cmdOK_A
        '
        Me.cmdOK_A.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdOK_A.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOK_A.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdOK_A.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK_A.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK_A.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK_A.Location = New System.Drawing.Point(199, 8)
        Me.cmdOK_A.Name = "cmdOK_A"
        Me.cmdOK_A.Size = New System.Drawing.Size(99, 25)
        Me.cmdOK_A.TabIndex = 93
        Me.cmdOK_A.Text = "Ok"
        Me.cmdOK_A.UseVisualStyleBackColor = True
        '
        'cmdOK_B
        '
        Me.cmdOK_B.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdOK_B.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOK_B.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdOK_B.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK_B.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK_B.Location = New System.Drawing.Point(199, 625)
        Me.cmdOK_B.Name = "cmdOK_B"
        Me.cmdOK_B.Size = New System.Drawing.Size(99, 25)
        Me.cmdOK_B.TabIndex = 94
        Me.cmdOK_B.Text = "Ok"
        Me.cmdOK_B.UseVisualStyleBackColor = True
        '
        'frmDISPLAY_FONT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Teal
        Me.ClientSize = New System.Drawing.Size(303, 657)
        Me.Controls.Add(Me.cmdOK_B)
        Me.Controls.Add(Me.cmdOK_A)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkTRANSPARENT)
        Me.Controls.Add(Me.chkBOLD)
        Me.Name = "frmDISPLAY_FONT"
        Me.Text = "LCD font select"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkBOLD As System.Windows.Forms.CheckBox
    Friend WithEvents chkTRANSPARENT As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstFONTinternal As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lstFONTexternal As System.Windows.Forms.ListBox
    Friend WithEvents cmdOK_A As System.Windows.Forms.Button
    Friend WithEvents cmdOK_B As System.Windows.Forms.Button
End Class
