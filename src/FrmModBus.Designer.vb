<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmModBus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmModBus))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbADDRESS = New System.Windows.Forms.ComboBox()
        Me.CmbFunctionCode = New System.Windows.Forms.ComboBox()
        Me.CmbRegisterStart = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmdCompile = New System.Windows.Forms.Button()
        Me.RbDezimal = New System.Windows.Forms.RadioButton()
        Me.RbHEX = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtNoOfRegisters = New System.Windows.Forms.TextBox()
        Me.TxtNoOfBytes = New System.Windows.Forms.TextBox()
        Me.TxtWriteData = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "MODBUS device address"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Function code"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Register start / first register"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 31)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Number of registers"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.UseCompatibleTextRendering = True
        '
        'CmbADDRESS
        '
        Me.CmbADDRESS.FormattingEnabled = True
        Me.CmbADDRESS.Items.AddRange(New Object() {"Address 0 to 255 / 0x00 to 0xFF"})
        Me.CmbADDRESS.Location = New System.Drawing.Point(152, 35)
        Me.CmbADDRESS.Name = "CmbADDRESS"
        Me.CmbADDRESS.Size = New System.Drawing.Size(194, 21)
        Me.CmbADDRESS.TabIndex = 4
        '
        'CmbFunctionCode
        '
        Me.CmbFunctionCode.FormattingEnabled = True
        Me.CmbFunctionCode.Location = New System.Drawing.Point(152, 68)
        Me.CmbFunctionCode.Name = "CmbFunctionCode"
        Me.CmbFunctionCode.Size = New System.Drawing.Size(194, 21)
        Me.CmbFunctionCode.TabIndex = 5
        '
        'CmbRegisterStart
        '
        Me.CmbRegisterStart.FormattingEnabled = True
        Me.CmbRegisterStart.Items.AddRange(New Object() {"Address 0 to 65535 / 0x0000 to 0xFFFF"})
        Me.CmbRegisterStart.Location = New System.Drawing.Point(152, 100)
        Me.CmbRegisterStart.Name = "CmbRegisterStart"
        Me.CmbRegisterStart.Size = New System.Drawing.Size(194, 21)
        Me.CmbRegisterStart.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 201)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 19)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Write data words"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmdCompile
        '
        Me.CmdCompile.Location = New System.Drawing.Point(408, 34)
        Me.CmdCompile.Name = "CmdCompile"
        Me.CmdCompile.Size = New System.Drawing.Size(114, 39)
        Me.CmdCompile.TabIndex = 11
        Me.CmdCompile.Text = "Compile "
        Me.CmdCompile.UseVisualStyleBackColor = True
        '
        'RbDezimal
        '
        Me.RbDezimal.AutoSize = True
        Me.RbDezimal.Location = New System.Drawing.Point(9, 12)
        Me.RbDezimal.Name = "RbDezimal"
        Me.RbDezimal.Size = New System.Drawing.Size(115, 17)
        Me.RbDezimal.TabIndex = 12
        Me.RbDezimal.Text = "Show data decimal"
        Me.RbDezimal.UseVisualStyleBackColor = True
        '
        'RbHEX
        '
        Me.RbHEX.AutoSize = True
        Me.RbHEX.Location = New System.Drawing.Point(130, 12)
        Me.RbHEX.Name = "RbHEX"
        Me.RbHEX.Size = New System.Drawing.Size(101, 17)
        Me.RbHEX.TabIndex = 13
        Me.RbHEX.Text = "Show data HEX"
        Me.RbHEX.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 159)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 31)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Bytes to write"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtNoOfRegisters
        '
        Me.TxtNoOfRegisters.Location = New System.Drawing.Point(152, 134)
        Me.TxtNoOfRegisters.Name = "TxtNoOfRegisters"
        Me.TxtNoOfRegisters.Size = New System.Drawing.Size(98, 20)
        Me.TxtNoOfRegisters.TabIndex = 15
        '
        'TxtNoOfBytes
        '
        Me.TxtNoOfBytes.Location = New System.Drawing.Point(152, 165)
        Me.TxtNoOfBytes.Name = "TxtNoOfBytes"
        Me.TxtNoOfBytes.Size = New System.Drawing.Size(98, 20)
        Me.TxtNoOfBytes.TabIndex = 16
        '
        'TxtWriteData
        '
        Me.TxtWriteData.Location = New System.Drawing.Point(152, 201)
        Me.TxtWriteData.Name = "TxtWriteData"
        Me.TxtWriteData.Size = New System.Drawing.Size(370, 20)
        Me.TxtWriteData.TabIndex = 17
        '
        'FrmModBus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(525, 229)
        Me.Controls.Add(Me.TxtWriteData)
        Me.Controls.Add(Me.TxtNoOfBytes)
        Me.Controls.Add(Me.TxtNoOfRegisters)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.RbHEX)
        Me.Controls.Add(Me.RbDezimal)
        Me.Controls.Add(Me.CmdCompile)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CmbRegisterStart)
        Me.Controls.Add(Me.CmbFunctionCode)
        Me.Controls.Add(Me.CmbADDRESS)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmModBus"
        Me.Text = "Show / create MODBUS statement"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbADDRESS As System.Windows.Forms.ComboBox
    Friend WithEvents CmbFunctionCode As System.Windows.Forms.ComboBox
    Friend WithEvents CmbRegisterStart As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmdCompile As System.Windows.Forms.Button
    Friend WithEvents RbDezimal As System.Windows.Forms.RadioButton
    Friend WithEvents RbHEX As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtNoOfRegisters As System.Windows.Forms.TextBox
    Friend WithEvents TxtNoOfBytes As System.Windows.Forms.TextBox
    Friend WithEvents TxtWriteData As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
