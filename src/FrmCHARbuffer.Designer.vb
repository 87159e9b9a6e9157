<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCHARbuffer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCHARbuffer))
        Me.dNUMMER = New System.Windows.Forms.Label()
        Me.dtxtBUFFER = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.dlbLEN = New System.Windows.Forms.Label()
        Me.dcmdSET = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lbRELOAD = New System.Windows.Forms.Label()
        Me.chkSHOWall = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'dNUMMER
        '
        Me.dNUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dNUMMER.Location = New System.Drawing.Point(1, 13)
        Me.dNUMMER.Name = "dNUMMER"
        Me.dNUMMER.Size = New System.Drawing.Size(202, 20)
        Me.dNUMMER.TabIndex = 1
        Me.dNUMMER.Text = "1"
        '
        'dtxtBUFFER
        '
        Me.dtxtBUFFER.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtBUFFER.Location = New System.Drawing.Point(258, 10)
        Me.dtxtBUFFER.Margin = New System.Windows.Forms.Padding(0)
        Me.dtxtBUFFER.MaxLength = 128
        Me.dtxtBUFFER.Name = "dtxtBUFFER"
        Me.dtxtBUFFER.Size = New System.Drawing.Size(813, 26)
        Me.dtxtBUFFER.TabIndex = 2
        '
        'Timer1
        '
        '
        'dlbLEN
        '
        Me.dlbLEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbLEN.ForeColor = System.Drawing.Color.Lime
        Me.dlbLEN.Location = New System.Drawing.Point(200, 13)
        Me.dlbLEN.Name = "dlbLEN"
        Me.dlbLEN.Size = New System.Drawing.Size(55, 20)
        Me.dlbLEN.TabIndex = 3
        Me.dlbLEN.Text = "1"
        '
        'dcmdSET
        '
        Me.dcmdSET.BackgroundImage = My.Resources.Resources.Button_Gelb
        Me.dcmdSET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.dcmdSET.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dcmdSET.Location = New System.Drawing.Point(1074, 9)
        Me.dcmdSET.Name = "dcmdSET"
        Me.dcmdSET.Size = New System.Drawing.Size(36, 24)
        Me.dcmdSET.TabIndex = 4
        Me.dcmdSET.Text = "Set"
        Me.dcmdSET.UseVisualStyleBackColor = True
        '
        'Timer2
        '
        Me.Timer2.Interval = 200
        '
        'lbRELOAD
        '
        Me.lbRELOAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRELOAD.ForeColor = System.Drawing.Color.MediumAquamarine
        Me.lbRELOAD.Location = New System.Drawing.Point(1, 216)
        Me.lbRELOAD.Name = "lbRELOAD"
        Me.lbRELOAD.Size = New System.Drawing.Size(180, 20)
        Me.lbRELOAD.TabIndex = 5
        Me.lbRELOAD.Text = "Updating the values.."
        '
        'chkSHOWall
        '
        Me.chkSHOWall.AutoSize = True
        Me.chkSHOWall.Location = New System.Drawing.Point(928, 216)
        Me.chkSHOWall.Name = "chkSHOWall"
        Me.chkSHOWall.Size = New System.Drawing.Size(182, 17)
        Me.chkSHOWall.TabIndex = 6
        Me.chkSHOWall.Text = "Show entire buffer memory (HEX)"
        Me.chkSHOWall.UseVisualStyleBackColor = True
        '
        'FrmCHARbuffer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1122, 235)
        Me.Controls.Add(Me.chkSHOWall)
        Me.Controls.Add(Me.lbRELOAD)
        Me.Controls.Add(Me.dcmdSET)
        Me.Controls.Add(Me.dlbLEN)
        Me.Controls.Add(Me.dtxtBUFFER)
        Me.Controls.Add(Me.dNUMMER)
        Me.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmCHARbuffer"
        Me.Text = "Show the CHARbuffer´s"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dNUMMER As System.Windows.Forms.Label
    Friend WithEvents dtxtBUFFER As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents dlbLEN As System.Windows.Forms.Label
    Friend WithEvents dcmdSET As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents lbRELOAD As System.Windows.Forms.Label
    Friend WithEvents chkSHOWall As System.Windows.Forms.CheckBox
End Class
