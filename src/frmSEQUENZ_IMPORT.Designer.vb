<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSEQUENZ_IMPORT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSEQUENZ_IMPORT))
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.lstSEQUENCES = New System.Windows.Forms.ListBox
        Me.lbINFO = New System.Windows.Forms.Label
        Me.dlgOPEN = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'cmdOpen
        '
        Me.cmdOpen.BackColor = System.Drawing.Color.Gray
        Me.cmdOpen.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdOpen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOpen.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdOpen.FlatAppearance.BorderSize = 0
        Me.cmdOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpen.ForeColor = System.Drawing.Color.White
        Me.cmdOpen.Location = New System.Drawing.Point(4, 4)
        Me.cmdOpen.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(182, 25)
        Me.cmdOpen.TabIndex = 35
        Me.cmdOpen.Text = "Open a DMXface projekt"
        Me.cmdOpen.UseVisualStyleBackColor = False
        '
        'lstSEQUENCES
        '
        Me.lstSEQUENCES.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSEQUENCES.FormattingEnabled = True
        Me.lstSEQUENCES.ItemHeight = 16
        Me.lstSEQUENCES.Location = New System.Drawing.Point(4, 36)
        Me.lstSEQUENCES.Name = "lstSEQUENCES"
        Me.lstSEQUENCES.Size = New System.Drawing.Size(482, 692)
        Me.lstSEQUENCES.TabIndex = 36
        '
        'lbINFO
        '
        Me.lbINFO.Location = New System.Drawing.Point(193, 3)
        Me.lbINFO.Name = "lbINFO"
        Me.lbINFO.Size = New System.Drawing.Size(293, 30)
        Me.lbINFO.TabIndex = 37
        Me.lbINFO.Text = "Label1"
        '
        'dlgOPEN
        '
        Me.dlgOPEN.FileName = "*.dmxface"
        '
        'frmSEQUENZ_IMPORT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(493, 732)
        Me.Controls.Add(Me.lbINFO)
        Me.Controls.Add(Me.lstSEQUENCES)
        Me.Controls.Add(Me.cmdOpen)
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSEQUENZ_IMPORT"
        Me.Text = "Import sequences from other DMXface projekt"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents lstSEQUENCES As System.Windows.Forms.ListBox
    Friend WithEvents lbINFO As System.Windows.Forms.Label
    Friend WithEvents dlgOPEN As System.Windows.Forms.OpenFileDialog
End Class
