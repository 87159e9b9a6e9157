<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSCENElist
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSCENElist))
        Me.cmdEXCHANGEselected = New System.Windows.Forms.Button()
        Me.cmdMOVEdown = New System.Windows.Forms.Button()
        Me.cmdMOVEup = New System.Windows.Forms.Button()
        Me.cmdINSERTline = New System.Windows.Forms.Button()
        Me.cmdDELETEline = New System.Windows.Forms.Button()
        Me.lstITEMS = New System.Windows.Forms.ListBox()
        Me.DG = New System.Windows.Forms.DataGridView()
        Me.IDX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOBJTYPE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdEXCHANGEselected
        '
        Me.cmdEXCHANGEselected.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdEXCHANGEselected.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdEXCHANGEselected.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdEXCHANGEselected.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEXCHANGEselected.Location = New System.Drawing.Point(214, 601)
        Me.cmdEXCHANGEselected.Name = "cmdEXCHANGEselected"
        Me.cmdEXCHANGEselected.Size = New System.Drawing.Size(113, 25)
        Me.cmdEXCHANGEselected.TabIndex = 117
        Me.cmdEXCHANGEselected.Text = "Exchange selected"
        Me.cmdEXCHANGEselected.UseVisualStyleBackColor = False
        '
        'cmdMOVEdown
        '
        Me.cmdMOVEdown.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdMOVEdown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMOVEdown.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdMOVEdown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMOVEdown.Location = New System.Drawing.Point(109, 632)
        Me.cmdMOVEdown.Name = "cmdMOVEdown"
        Me.cmdMOVEdown.Size = New System.Drawing.Size(99, 25)
        Me.cmdMOVEdown.TabIndex = 116
        Me.cmdMOVEdown.Text = "Move Down"
        Me.cmdMOVEdown.UseVisualStyleBackColor = False
        '
        'cmdMOVEup
        '
        Me.cmdMOVEup.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdMOVEup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMOVEup.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdMOVEup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMOVEup.Location = New System.Drawing.Point(109, 601)
        Me.cmdMOVEup.Name = "cmdMOVEup"
        Me.cmdMOVEup.Size = New System.Drawing.Size(99, 25)
        Me.cmdMOVEup.TabIndex = 115
        Me.cmdMOVEup.Text = "Move up"
        Me.cmdMOVEup.UseVisualStyleBackColor = False
        '
        'cmdINSERTline
        '
        Me.cmdINSERTline.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdINSERTline.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdINSERTline.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdINSERTline.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdINSERTline.Location = New System.Drawing.Point(4, 601)
        Me.cmdINSERTline.Name = "cmdINSERTline"
        Me.cmdINSERTline.Size = New System.Drawing.Size(99, 25)
        Me.cmdINSERTline.TabIndex = 114
        Me.cmdINSERTline.Text = "Insert line"
        Me.cmdINSERTline.UseVisualStyleBackColor = False
        '
        'cmdDELETEline
        '
        Me.cmdDELETEline.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdDELETEline.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDELETEline.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdDELETEline.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDELETEline.Location = New System.Drawing.Point(4, 632)
        Me.cmdDELETEline.Name = "cmdDELETEline"
        Me.cmdDELETEline.Size = New System.Drawing.Size(99, 25)
        Me.cmdDELETEline.TabIndex = 113
        Me.cmdDELETEline.Text = "Delete line"
        Me.cmdDELETEline.UseVisualStyleBackColor = False
        '
        'lstITEMS
        '
        Me.lstITEMS.FormattingEnabled = True
        Me.lstITEMS.Location = New System.Drawing.Point(173, 72)
        Me.lstITEMS.Name = "lstITEMS"
        Me.lstITEMS.Size = New System.Drawing.Size(350, 251)
        Me.lstITEMS.TabIndex = 111
        Me.lstITEMS.Visible = False
        '
        'DG
        '
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDX, Me.colOBJTYPE})
        Me.DG.Location = New System.Drawing.Point(4, 3)
        Me.DG.Margin = New System.Windows.Forms.Padding(4)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(519, 543)
        Me.DG.TabIndex = 109
        '
        'IDX
        '
        Me.IDX.HeaderText = "Call"
        Me.IDX.Name = "IDX"
        Me.IDX.ReadOnly = True
        Me.IDX.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.IDX.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.IDX.Width = 50
        '
        'colOBJTYPE
        '
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colOBJTYPE.DefaultCellStyle = DataGridViewCellStyle1
        Me.colOBJTYPE.HeaderText = "Scene / Program (select by doubleclick)"
        Me.colOBJTYPE.Name = "colOBJTYPE"
        Me.colOBJTYPE.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colOBJTYPE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOBJTYPE.Width = 450
        '
        'cmdCancel
        '
        Me.cmdCancel.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.cmdCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdCancel.Location = New System.Drawing.Point(333, 601)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 28)
        Me.cmdCancel.TabIndex = 112
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackgroundImage = My.Resources.Resources.Button_Grün
        Me.cmdOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK.Location = New System.Drawing.Point(415, 601)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 28)
        Me.cmdOK.TabIndex = 110
        Me.cmdOK.Text = "Ok"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'FrmSCENElist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(547, 658)
        Me.Controls.Add(Me.cmdEXCHANGEselected)
        Me.Controls.Add(Me.cmdMOVEdown)
        Me.Controls.Add(Me.cmdMOVEup)
        Me.Controls.Add(Me.cmdINSERTline)
        Me.Controls.Add(Me.cmdDELETEline)
        Me.Controls.Add(Me.lstITEMS)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSCENElist"
        Me.Text = "Edit timer scene list"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdEXCHANGEselected As System.Windows.Forms.Button
    Friend WithEvents cmdMOVEdown As System.Windows.Forms.Button
    Friend WithEvents cmdMOVEup As System.Windows.Forms.Button
    Friend WithEvents cmdINSERTline As System.Windows.Forms.Button
    Friend WithEvents cmdDELETEline As System.Windows.Forms.Button
    Friend WithEvents lstITEMS As System.Windows.Forms.ListBox
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents IDX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOBJTYPE As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
