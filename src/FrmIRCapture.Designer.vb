<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIRcapture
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmIRcapture))
        Me.picCAPTURE1 = New System.Windows.Forms.PictureBox()
        Me.cmdCAPTURE1 = New System.Windows.Forms.Button()
        Me.cmdCUT1 = New System.Windows.Forms.Button()
        Me.grpSEQ1 = New System.Windows.Forms.GroupBox()
        Me.cmdCUTleft1 = New System.Windows.Forms.Button()
        Me.cmdDELETE1 = New System.Windows.Forms.Button()
        Me.lbTIME1 = New System.Windows.Forms.Label()
        Me.cmdSAVE = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdCUTleft2 = New System.Windows.Forms.Button()
        Me.cmdDELETE2 = New System.Windows.Forms.Button()
        Me.picCAPTURE2 = New System.Windows.Forms.PictureBox()
        Me.lbTIME2 = New System.Windows.Forms.Label()
        Me.cmdCUT2 = New System.Windows.Forms.Button()
        Me.cmdCAPTURE2 = New System.Windows.Forms.Button()
        Me.cmdEXCHANGE = New System.Windows.Forms.Button()
        CType(Me.picCAPTURE1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSEQ1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picCAPTURE2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picCAPTURE1
        '
        resources.ApplyResources(Me.picCAPTURE1, "picCAPTURE1")
        Me.picCAPTURE1.Name = "picCAPTURE1"
        Me.picCAPTURE1.TabStop = False
        '
        'cmdCAPTURE1
        '
        Me.cmdCAPTURE1.BackColor = System.Drawing.Color.Gray
        Me.cmdCAPTURE1.BackgroundImage = My.Resources.Resources.Button_Grün
        resources.ApplyResources(Me.cmdCAPTURE1, "cmdCAPTURE1")
        Me.cmdCAPTURE1.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdCAPTURE1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdCAPTURE1.ForeColor = System.Drawing.Color.White
        Me.cmdCAPTURE1.Name = "cmdCAPTURE1"
        Me.cmdCAPTURE1.UseVisualStyleBackColor = False
        '
        'cmdCUT1
        '
        Me.cmdCUT1.BackColor = System.Drawing.Color.Gray
        Me.cmdCUT1.BackgroundImage = My.Resources.Resources.Button_Rot
        resources.ApplyResources(Me.cmdCUT1, "cmdCUT1")
        Me.cmdCUT1.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdCUT1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdCUT1.ForeColor = System.Drawing.Color.Black
        Me.cmdCUT1.Name = "cmdCUT1"
        Me.cmdCUT1.UseVisualStyleBackColor = False
        '
        'grpSEQ1
        '
        Me.grpSEQ1.Controls.Add(Me.cmdCUTleft1)
        Me.grpSEQ1.Controls.Add(Me.cmdDELETE1)
        Me.grpSEQ1.Controls.Add(Me.picCAPTURE1)
        Me.grpSEQ1.Controls.Add(Me.lbTIME1)
        Me.grpSEQ1.Controls.Add(Me.cmdCUT1)
        Me.grpSEQ1.Controls.Add(Me.cmdCAPTURE1)
        Me.grpSEQ1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.grpSEQ1, "grpSEQ1")
        Me.grpSEQ1.Name = "grpSEQ1"
        Me.grpSEQ1.TabStop = False
        '
        'cmdCUTleft1
        '
        Me.cmdCUTleft1.BackColor = System.Drawing.Color.Gray
        Me.cmdCUTleft1.BackgroundImage = My.Resources.Resources.Button_Blau1
        resources.ApplyResources(Me.cmdCUTleft1, "cmdCUTleft1")
        Me.cmdCUTleft1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCUTleft1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdCUTleft1.ForeColor = System.Drawing.Color.White
        Me.cmdCUTleft1.Name = "cmdCUTleft1"
        Me.cmdCUTleft1.UseVisualStyleBackColor = False
        '
        'cmdDELETE1
        '
        Me.cmdDELETE1.BackColor = System.Drawing.Color.Gray
        Me.cmdDELETE1.BackgroundImage = My.Resources.Resources.Button_Gelb
        resources.ApplyResources(Me.cmdDELETE1, "cmdDELETE1")
        Me.cmdDELETE1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDELETE1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdDELETE1.ForeColor = System.Drawing.Color.Black
        Me.cmdDELETE1.Name = "cmdDELETE1"
        Me.cmdDELETE1.UseVisualStyleBackColor = False
        '
        'lbTIME1
        '
        resources.ApplyResources(Me.lbTIME1, "lbTIME1")
        Me.lbTIME1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTIME1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbTIME1.Name = "lbTIME1"
        '
        'cmdSAVE
        '
        Me.cmdSAVE.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVE.BackgroundImage = My.Resources.Resources.Button_Grün
        resources.ApplyResources(Me.cmdSAVE, "cmdSAVE")
        Me.cmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdSAVE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSAVE.ForeColor = System.Drawing.Color.White
        Me.cmdSAVE.Name = "cmdSAVE"
        Me.cmdSAVE.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdCUTleft2)
        Me.GroupBox1.Controls.Add(Me.cmdDELETE2)
        Me.GroupBox1.Controls.Add(Me.picCAPTURE2)
        Me.GroupBox1.Controls.Add(Me.lbTIME2)
        Me.GroupBox1.Controls.Add(Me.cmdCUT2)
        Me.GroupBox1.Controls.Add(Me.cmdCAPTURE2)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'cmdCUTleft2
        '
        Me.cmdCUTleft2.BackColor = System.Drawing.Color.Gray
        Me.cmdCUTleft2.BackgroundImage = My.Resources.Resources.Button_Blau1
        resources.ApplyResources(Me.cmdCUTleft2, "cmdCUTleft2")
        Me.cmdCUTleft2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCUTleft2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdCUTleft2.ForeColor = System.Drawing.Color.White
        Me.cmdCUTleft2.Name = "cmdCUTleft2"
        Me.cmdCUTleft2.UseVisualStyleBackColor = False
        '
        'cmdDELETE2
        '
        Me.cmdDELETE2.BackColor = System.Drawing.Color.Gray
        Me.cmdDELETE2.BackgroundImage = My.Resources.Resources.Button_Gelb
        resources.ApplyResources(Me.cmdDELETE2, "cmdDELETE2")
        Me.cmdDELETE2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDELETE2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdDELETE2.ForeColor = System.Drawing.Color.Black
        Me.cmdDELETE2.Name = "cmdDELETE2"
        Me.cmdDELETE2.UseVisualStyleBackColor = False
        '
        'picCAPTURE2
        '
        resources.ApplyResources(Me.picCAPTURE2, "picCAPTURE2")
        Me.picCAPTURE2.Name = "picCAPTURE2"
        Me.picCAPTURE2.TabStop = False
        '
        'lbTIME2
        '
        resources.ApplyResources(Me.lbTIME2, "lbTIME2")
        Me.lbTIME2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTIME2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbTIME2.Name = "lbTIME2"
        '
        'cmdCUT2
        '
        Me.cmdCUT2.BackColor = System.Drawing.Color.Gray
        Me.cmdCUT2.BackgroundImage = My.Resources.Resources.Button_Rot
        resources.ApplyResources(Me.cmdCUT2, "cmdCUT2")
        Me.cmdCUT2.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdCUT2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdCUT2.ForeColor = System.Drawing.Color.Black
        Me.cmdCUT2.Name = "cmdCUT2"
        Me.cmdCUT2.UseVisualStyleBackColor = False
        '
        'cmdCAPTURE2
        '
        Me.cmdCAPTURE2.BackColor = System.Drawing.Color.Gray
        Me.cmdCAPTURE2.BackgroundImage = My.Resources.Resources.Button_Grün
        resources.ApplyResources(Me.cmdCAPTURE2, "cmdCAPTURE2")
        Me.cmdCAPTURE2.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdCAPTURE2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdCAPTURE2.ForeColor = System.Drawing.Color.White
        Me.cmdCAPTURE2.Name = "cmdCAPTURE2"
        Me.cmdCAPTURE2.UseVisualStyleBackColor = False
        '
        'cmdEXCHANGE
        '
        Me.cmdEXCHANGE.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.cmdEXCHANGE, "cmdEXCHANGE")
        Me.cmdEXCHANGE.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdEXCHANGE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdEXCHANGE.ForeColor = System.Drawing.Color.White
        Me.cmdEXCHANGE.Name = "cmdEXCHANGE"
        Me.cmdEXCHANGE.UseVisualStyleBackColor = False
        '
        'FrmIRcapture
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.cmdEXCHANGE)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdSAVE)
        Me.Controls.Add(Me.grpSEQ1)
        Me.Name = "FrmIRcapture"
        CType(Me.picCAPTURE1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSEQ1.ResumeLayout(False)
        Me.grpSEQ1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picCAPTURE2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picCAPTURE1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCAPTURE1 As System.Windows.Forms.Button
    Friend WithEvents cmdCUT1 As System.Windows.Forms.Button
    Friend WithEvents grpSEQ1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDELETE1 As System.Windows.Forms.Button
    Friend WithEvents cmdSAVE As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDELETE2 As System.Windows.Forms.Button
    Friend WithEvents picCAPTURE2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCUT2 As System.Windows.Forms.Button
    Friend WithEvents cmdCAPTURE2 As System.Windows.Forms.Button
    Friend WithEvents cmdEXCHANGE As System.Windows.Forms.Button
    Friend WithEvents cmdCUTleft1 As System.Windows.Forms.Button
    Friend WithEvents cmdCUTleft2 As System.Windows.Forms.Button
    Friend WithEvents lbTIME1 As System.Windows.Forms.Label
    Friend WithEvents lbTIME2 As System.Windows.Forms.Label
End Class
