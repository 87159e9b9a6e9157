<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDMXpatch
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstDEVICES = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDEVICEname = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFUNCTIONS = New System.Windows.Forms.TextBox()
        Me.cmdADDdevice = New System.Windows.Forms.Button()
        Me.cmdREMOVEdevice = New System.Windows.Forms.Button()
        Me.cmdPATCH = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lvPATCH = New System.Windows.Forms.ListView()
        Me.colFIXTURE = New System.Windows.Forms.ColumnHeader()
        Me.colDEVICE = New System.Windows.Forms.ColumnHeader()
        Me.colDMX = New System.Windows.Forms.ColumnHeader()
        Me.colVALUES = New System.Windows.Forms.ColumnHeader()
        Me.cmdREMOVEfixture = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lvGROUPS = New System.Windows.Forms.ListView()
        Me.txtGROUPname = New System.Windows.Forms.TextBox()
        Me.cmdADDgroup = New System.Windows.Forms.Button()
        Me.cmdREMOVEgroup = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlFADERS = New System.Windows.Forms.FlowLayoutPanel()
        Me.lbINFO = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Device library"
        '
        'lstDEVICES
        '
        Me.lstDEVICES.Location = New System.Drawing.Point(6, 24)
        Me.lstDEVICES.Name = "lstDEVICES"
        Me.lstDEVICES.Size = New System.Drawing.Size(180, 173)
        Me.lstDEVICES.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 204)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Device name"
        '
        'txtDEVICEname
        '
        Me.txtDEVICEname.Location = New System.Drawing.Point(6, 220)
        Me.txtDEVICEname.Name = "txtDEVICEname"
        Me.txtDEVICEname.Size = New System.Drawing.Size(180, 20)
        Me.txtDEVICEname.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 246)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(180, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Channel functions (one per line)"
        '
        'txtFUNCTIONS
        '
        Me.txtFUNCTIONS.AcceptsReturn = True
        Me.txtFUNCTIONS.Location = New System.Drawing.Point(6, 262)
        Me.txtFUNCTIONS.Multiline = True
        Me.txtFUNCTIONS.Name = "txtFUNCTIONS"
        Me.txtFUNCTIONS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFUNCTIONS.Size = New System.Drawing.Size(180, 120)
        Me.txtFUNCTIONS.TabIndex = 5
        '
        'cmdADDdevice
        '
        Me.cmdADDdevice.Location = New System.Drawing.Point(6, 388)
        Me.cmdADDdevice.Name = "cmdADDdevice"
        Me.cmdADDdevice.Size = New System.Drawing.Size(87, 25)
        Me.cmdADDdevice.TabIndex = 6
        Me.cmdADDdevice.Text = "Add device"
        Me.cmdADDdevice.UseVisualStyleBackColor = True
        '
        'cmdREMOVEdevice
        '
        Me.cmdREMOVEdevice.Location = New System.Drawing.Point(99, 388)
        Me.cmdREMOVEdevice.Name = "cmdREMOVEdevice"
        Me.cmdREMOVEdevice.Size = New System.Drawing.Size(87, 25)
        Me.cmdREMOVEdevice.TabIndex = 7
        Me.cmdREMOVEdevice.Text = "Remove"
        Me.cmdREMOVEdevice.UseVisualStyleBackColor = True
        '
        'cmdPATCH
        '
        Me.cmdPATCH.Location = New System.Drawing.Point(6, 419)
        Me.cmdPATCH.Name = "cmdPATCH"
        Me.cmdPATCH.Size = New System.Drawing.Size(180, 25)
        Me.cmdPATCH.TabIndex = 8
        Me.cmdPATCH.Text = "Add device to patch"
        Me.cmdPATCH.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(194, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "DMX patch"
        '
        'lvPATCH
        '
        Me.lvPATCH.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFIXTURE, Me.colDEVICE, Me.colDMX, Me.colVALUES})
        Me.lvPATCH.FullRowSelect = True
        Me.lvPATCH.HideSelection = False
        Me.lvPATCH.LabelEdit = True
        Me.lvPATCH.Location = New System.Drawing.Point(194, 24)
        Me.lvPATCH.Name = "lvPATCH"
        Me.lvPATCH.Size = New System.Drawing.Size(460, 240)
        Me.lvPATCH.TabIndex = 10
        Me.lvPATCH.UseCompatibleStateImageBehavior = False
        Me.lvPATCH.View = System.Windows.Forms.View.Details
        '
        'colFIXTURE
        '
        Me.colFIXTURE.Text = "Fixture"
        Me.colFIXTURE.Width = 110
        '
        'colDEVICE
        '
        Me.colDEVICE.Text = "Device"
        Me.colDEVICE.Width = 90
        '
        'colDMX
        '
        Me.colDMX.Text = "DMX"
        Me.colDMX.Width = 40
        '
        'colVALUES
        '
        Me.colVALUES.Text = "Values"
        Me.colVALUES.Width = 200
        '
        'cmdREMOVEfixture
        '
        Me.cmdREMOVEfixture.Location = New System.Drawing.Point(567, 270)
        Me.cmdREMOVEfixture.Name = "cmdREMOVEfixture"
        Me.cmdREMOVEfixture.Size = New System.Drawing.Size(87, 25)
        Me.cmdREMOVEfixture.TabIndex = 11
        Me.cmdREMOVEfixture.Text = "Remove"
        Me.cmdREMOVEfixture.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(194, 282)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 15)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Groups"
        '
        'lvGROUPS
        '
        Me.lvGROUPS.HideSelection = False
        Me.lvGROUPS.LabelEdit = True
        Me.lvGROUPS.Location = New System.Drawing.Point(194, 300)
        Me.lvGROUPS.MultiSelect = False
        Me.lvGROUPS.Name = "lvGROUPS"
        Me.lvGROUPS.Size = New System.Drawing.Size(200, 144)
        Me.lvGROUPS.TabIndex = 13
        Me.lvGROUPS.UseCompatibleStateImageBehavior = False
        Me.lvGROUPS.View = System.Windows.Forms.View.List
        '
        'txtGROUPname
        '
        Me.txtGROUPname.Location = New System.Drawing.Point(400, 300)
        Me.txtGROUPname.Name = "txtGROUPname"
        Me.txtGROUPname.Size = New System.Drawing.Size(150, 20)
        Me.txtGROUPname.TabIndex = 14
        '
        'cmdADDgroup
        '
        Me.cmdADDgroup.Location = New System.Drawing.Point(400, 326)
        Me.cmdADDgroup.Name = "cmdADDgroup"
        Me.cmdADDgroup.Size = New System.Drawing.Size(150, 25)
        Me.cmdADDgroup.TabIndex = 15
        Me.cmdADDgroup.Text = "Group selected fixtures"
        Me.cmdADDgroup.UseVisualStyleBackColor = True
        '
        'cmdREMOVEgroup
        '
        Me.cmdREMOVEgroup.Location = New System.Drawing.Point(400, 357)
        Me.cmdREMOVEgroup.Name = "cmdREMOVEgroup"
        Me.cmdREMOVEgroup.Size = New System.Drawing.Size(150, 25)
        Me.cmdREMOVEgroup.TabIndex = 16
        Me.cmdREMOVEgroup.Text = "Remove group"
        Me.cmdREMOVEgroup.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(662, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(280, 15)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Faders of the selected fixtures"
        '
        'pnlFADERS
        '
        Me.pnlFADERS.AutoScroll = True
        Me.pnlFADERS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFADERS.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlFADERS.Location = New System.Drawing.Point(662, 24)
        Me.pnlFADERS.Name = "pnlFADERS"
        Me.pnlFADERS.Size = New System.Drawing.Size(280, 420)
        Me.pnlFADERS.TabIndex = 18
        Me.pnlFADERS.WrapContents = False
        '
        'lbINFO
        '
        Me.lbINFO.ForeColor = System.Drawing.Color.OrangeRed
        Me.lbINFO.Location = New System.Drawing.Point(6, 450)
        Me.lbINFO.Name = "lbINFO"
        Me.lbINFO.Size = New System.Drawing.Size(936, 15)
        Me.lbINFO.TabIndex = 19
        '
        'frmDMXpatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ClientSize = New System.Drawing.Size(948, 470)
        Me.Controls.Add(Me.lbINFO)
        Me.Controls.Add(Me.pnlFADERS)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdREMOVEgroup)
        Me.Controls.Add(Me.cmdADDgroup)
        Me.Controls.Add(Me.txtGROUPname)
        Me.Controls.Add(Me.lvGROUPS)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdREMOVEfixture)
        Me.Controls.Add(Me.lvPATCH)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdPATCH)
        Me.Controls.Add(Me.cmdREMOVEdevice)
        Me.Controls.Add(Me.cmdADDdevice)
        Me.Controls.Add(Me.txtFUNCTIONS)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDEVICEname)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstDEVICES)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDMXpatch"
        Me.Text = "DMX patch"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstDEVICES As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDEVICEname As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFUNCTIONS As System.Windows.Forms.TextBox
    Friend WithEvents cmdADDdevice As System.Windows.Forms.Button
    Friend WithEvents cmdREMOVEdevice As System.Windows.Forms.Button
    Friend WithEvents cmdPATCH As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lvPATCH As System.Windows.Forms.ListView
    Friend WithEvents colFIXTURE As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDEVICE As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDMX As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVALUES As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdREMOVEfixture As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lvGROUPS As System.Windows.Forms.ListView
    Friend WithEvents txtGROUPname As System.Windows.Forms.TextBox
    Friend WithEvents cmdADDgroup As System.Windows.Forms.Button
    Friend WithEvents cmdREMOVEgroup As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlFADERS As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lbINFO As System.Windows.Forms.Label
End Class
