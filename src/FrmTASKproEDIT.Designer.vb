<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTASKproEDIT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTASKproEDIT))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtxtPROG = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtxtTIME = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dlbNR = New System.Windows.Forms.Label()
        Me.cmdCLOSE = New System.Windows.Forms.Button()
        Me.cmdSAVE = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Yellow
        Me.Label1.Location = New System.Drawing.Point(207, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Program / Name "
        '
        'dtxtPROG
        '
        Me.dtxtPROG.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtPROG.Location = New System.Drawing.Point(210, 30)
        Me.dtxtPROG.Name = "dtxtPROG"
        Me.dtxtPROG.Size = New System.Drawing.Size(363, 24)
        Me.dtxtPROG.TabIndex = 1
        Me.dtxtPROG.Text = "dtxtPROG"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Yellow
        Me.Label2.Location = New System.Drawing.Point(69, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Time (msec)"
        '
        'dtxtTIME
        '
        Me.dtxtTIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtTIME.Location = New System.Drawing.Point(75, 30)
        Me.dtxtTIME.Name = "dtxtTIME"
        Me.dtxtTIME.Size = New System.Drawing.Size(129, 24)
        Me.dtxtTIME.TabIndex = 3
        Me.dtxtTIME.Text = "dtxtTIME"
        Me.dtxtTIME.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Yellow
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Task"
        '
        'dlbNR
        '
        Me.dlbNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbNR.ForeColor = System.Drawing.Color.Yellow
        Me.dlbNR.Location = New System.Drawing.Point(15, 33)
        Me.dlbNR.Name = "dlbNR"
        Me.dlbNR.Size = New System.Drawing.Size(51, 18)
        Me.dlbNR.TabIndex = 5
        Me.dlbNR.Text = "dlbNR"
        '
        'cmdCLOSE
        '
        Me.cmdCLOSE.BackColor = System.Drawing.Color.Gray
        Me.cmdCLOSE.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdCLOSE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCLOSE.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.cmdCLOSE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCLOSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCLOSE.ForeColor = System.Drawing.Color.White
        Me.cmdCLOSE.Location = New System.Drawing.Point(372, 157)
        Me.cmdCLOSE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCLOSE.Name = "cmdCLOSE"
        Me.cmdCLOSE.Size = New System.Drawing.Size(111, 28)
        Me.cmdCLOSE.TabIndex = 56
        Me.cmdCLOSE.Text = "Cancel / Close"
        Me.cmdCLOSE.UseVisualStyleBackColor = False
        '
        'cmdSAVE
        '
        Me.cmdSAVE.BackColor = System.Drawing.Color.Gray
        Me.cmdSAVE.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdSAVE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdSAVE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSAVE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSAVE.ForeColor = System.Drawing.Color.White
        Me.cmdSAVE.Location = New System.Drawing.Point(491, 157)
        Me.cmdSAVE.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSAVE.Name = "cmdSAVE"
        Me.cmdSAVE.Size = New System.Drawing.Size(82, 28)
        Me.cmdSAVE.TabIndex = 57
        Me.cmdSAVE.Text = "Save"
        Me.cmdSAVE.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Gray
        Me.Button1.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DarkRed
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(15, 157)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(73, 28)
        Me.Button1.TabIndex = 58
        Me.Button1.Text = "Clear"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'FrmTASKproEDIT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkSlateGray
        Me.ClientSize = New System.Drawing.Size(585, 198)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdCLOSE)
        Me.Controls.Add(Me.cmdSAVE)
        Me.Controls.Add(Me.dlbNR)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtxtTIME)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtxtPROG)
        Me.Controls.Add(Me.Label1)
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTASKproEDIT"
        Me.Text = "Edit program tasks"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtxtPROG As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtxtTIME As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dlbNR As System.Windows.Forms.Label
    Friend WithEvents cmdCLOSE As System.Windows.Forms.Button
    Friend WithEvents cmdSAVE As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
