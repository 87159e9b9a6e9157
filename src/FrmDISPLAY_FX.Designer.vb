<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDISPLAY_FX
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDISPLAY_FX))
        Me.chkGRADIENTtop = New System.Windows.Forms.CheckBox()
        Me.chkGRADIENTbottom = New System.Windows.Forms.CheckBox()
        Me.chkGRADIENTleft = New System.Windows.Forms.CheckBox()
        Me.chkGRADIENTright = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCOLOR = New System.Windows.Forms.TextBox()
        Me.rbINCREASEcolor = New System.Windows.Forms.RadioButton()
        Me.rbDECREASEcolor = New System.Windows.Forms.RadioButton()
        Me.txtAREA = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cmdRESETFX = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkGRADIENTtop
        '
        Me.chkGRADIENTtop.AutoSize = True
        Me.chkGRADIENTtop.Location = New System.Drawing.Point(90, 85)
        Me.chkGRADIENTtop.Name = "chkGRADIENTtop"
        Me.chkGRADIENTtop.Size = New System.Drawing.Size(45, 17)
        Me.chkGRADIENTtop.TabIndex = 0
        Me.chkGRADIENTtop.Text = "Top"
        Me.chkGRADIENTtop.UseVisualStyleBackColor = True
        '
        'chkGRADIENTbottom
        '
        Me.chkGRADIENTbottom.AutoSize = True
        Me.chkGRADIENTbottom.Location = New System.Drawing.Point(90, 139)
        Me.chkGRADIENTbottom.Name = "chkGRADIENTbottom"
        Me.chkGRADIENTbottom.Size = New System.Drawing.Size(59, 17)
        Me.chkGRADIENTbottom.TabIndex = 1
        Me.chkGRADIENTbottom.Text = "Bottom"
        Me.chkGRADIENTbottom.UseVisualStyleBackColor = True
        '
        'chkGRADIENTleft
        '
        Me.chkGRADIENTleft.AutoSize = True
        Me.chkGRADIENTleft.Location = New System.Drawing.Point(12, 112)
        Me.chkGRADIENTleft.Name = "chkGRADIENTleft"
        Me.chkGRADIENTleft.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkGRADIENTleft.Size = New System.Drawing.Size(44, 17)
        Me.chkGRADIENTleft.TabIndex = 2
        Me.chkGRADIENTleft.Text = "Left"
        Me.chkGRADIENTleft.UseVisualStyleBackColor = True
        '
        'chkGRADIENTright
        '
        Me.chkGRADIENTright.AutoSize = True
        Me.chkGRADIENTright.Location = New System.Drawing.Point(148, 112)
        Me.chkGRADIENTright.Name = "chkGRADIENTright"
        Me.chkGRADIENTright.Size = New System.Drawing.Size(51, 17)
        Me.chkGRADIENTright.TabIndex = 3
        Me.chkGRADIENTright.Text = "Right"
        Me.chkGRADIENTright.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Color %"
        '
        'txtCOLOR
        '
        Me.txtCOLOR.Location = New System.Drawing.Point(73, 10)
        Me.txtCOLOR.Name = "txtCOLOR"
        Me.txtCOLOR.Size = New System.Drawing.Size(69, 20)
        Me.txtCOLOR.TabIndex = 6
        '
        'rbINCREASEcolor
        '
        Me.rbINCREASEcolor.AutoSize = True
        Me.rbINCREASEcolor.Location = New System.Drawing.Point(246, 13)
        Me.rbINCREASEcolor.Name = "rbINCREASEcolor"
        Me.rbINCREASEcolor.Size = New System.Drawing.Size(93, 17)
        Me.rbINCREASEcolor.TabIndex = 7
        Me.rbINCREASEcolor.TabStop = True
        Me.rbINCREASEcolor.Text = "Increase Color"
        Me.rbINCREASEcolor.UseVisualStyleBackColor = True
        '
        'rbDECREASEcolor
        '
        Me.rbDECREASEcolor.AutoSize = True
        Me.rbDECREASEcolor.Location = New System.Drawing.Point(148, 13)
        Me.rbDECREASEcolor.Name = "rbDECREASEcolor"
        Me.rbDECREASEcolor.Size = New System.Drawing.Size(98, 17)
        Me.rbDECREASEcolor.TabIndex = 8
        Me.rbDECREASEcolor.TabStop = True
        Me.rbDECREASEcolor.Text = "Decrease Color"
        Me.rbDECREASEcolor.UseVisualStyleBackColor = True
        '
        'txtAREA
        '
        Me.txtAREA.Location = New System.Drawing.Point(73, 32)
        Me.txtAREA.Name = "txtAREA"
        Me.txtAREA.Size = New System.Drawing.Size(69, 20)
        Me.txtAREA.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Area %"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 16)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Color gradient sides"
        '
        'Button3
        '
        Me.Button3.ForeColor = System.Drawing.Color.MediumBlue
        Me.Button3.Location = New System.Drawing.Point(63, 103)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(78, 36)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "Object"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'cmdRESETFX
        '
        Me.cmdRESETFX.BackColor = System.Drawing.Color.Gray
        Me.cmdRESETFX.BackgroundImage = CType(resources.GetObject("cmdRESETFX.BackgroundImage"), System.Drawing.Image)
        Me.cmdRESETFX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRESETFX.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdRESETFX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRESETFX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRESETFX.ForeColor = System.Drawing.Color.White
        Me.cmdRESETFX.Location = New System.Drawing.Point(237, 37)
        Me.cmdRESETFX.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.cmdRESETFX.Name = "cmdRESETFX"
        Me.cmdRESETFX.Size = New System.Drawing.Size(102, 24)
        Me.cmdRESETFX.TabIndex = 50
        Me.cmdRESETFX.Text = "Reset FX"
        Me.cmdRESETFX.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Gray
        Me.cmdOK.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(237, 128)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(103, 33)
        Me.cmdOK.TabIndex = 49
        Me.cmdOK.Text = "Ok"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'FrmDISPLAY_FX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Teal
        Me.ClientSize = New System.Drawing.Size(351, 166)
        Me.Controls.Add(Me.cmdRESETFX)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtAREA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rbDECREASEcolor)
        Me.Controls.Add(Me.rbINCREASEcolor)
        Me.Controls.Add(Me.txtCOLOR)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkGRADIENTright)
        Me.Controls.Add(Me.chkGRADIENTleft)
        Me.Controls.Add(Me.chkGRADIENTbottom)
        Me.Controls.Add(Me.chkGRADIENTtop)
        Me.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmDISPLAY_FX"
        Me.Text = "LCD Object FX setting"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkGRADIENTtop As System.Windows.Forms.CheckBox
    Friend WithEvents chkGRADIENTbottom As System.Windows.Forms.CheckBox
    Friend WithEvents chkGRADIENTleft As System.Windows.Forms.CheckBox
    Friend WithEvents chkGRADIENTright As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCOLOR As System.Windows.Forms.TextBox
    Friend WithEvents rbINCREASEcolor As System.Windows.Forms.RadioButton
    Friend WithEvents rbDECREASEcolor As System.Windows.Forms.RadioButton
    Friend WithEvents txtAREA As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents cmdRESETFX As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
