<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmObjectMove
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmObjectMove))
    Me.CmdExecuteMove = New System.Windows.Forms.Button()
    Me.DG = New System.Windows.Forms.DataGridView()
    Me.SOURCE = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DESTINATION = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.State = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.CmdClearList = New System.Windows.Forms.Button()
    CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'CmdExecuteMove
    '
    Me.CmdExecuteMove.BackgroundImage = My.Resources.Resources.Button_Blau1
    Me.CmdExecuteMove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.CmdExecuteMove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CmdExecuteMove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CmdExecuteMove.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.CmdExecuteMove.Location = New System.Drawing.Point(659, 6)
    Me.CmdExecuteMove.Name = "CmdExecuteMove"
    Me.CmdExecuteMove.Size = New System.Drawing.Size(91, 42)
    Me.CmdExecuteMove.TabIndex = 5
    Me.CmdExecuteMove.Text = "Execute"
    Me.CmdExecuteMove.UseVisualStyleBackColor = True
    '
    'DG
    '
    Me.DG.AllowUserToOrderColumns = True
    Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SOURCE, Me.DESTINATION, Me.State})
    Me.DG.Location = New System.Drawing.Point(5, 6)
    Me.DG.Name = "DG"
    Me.DG.Size = New System.Drawing.Size(648, 837)
    Me.DG.TabIndex = 6
    '
    'SOURCE
    '
    Me.SOURCE.HeaderText = "Move from "
    Me.SOURCE.Name = "SOURCE"
    Me.SOURCE.Width = 200
    '
    'DESTINATION
    '
    Me.DESTINATION.HeaderText = "to destination"
    Me.DESTINATION.Name = "DESTINATION"
    Me.DESTINATION.Width = 200
    '
    'State
    '
    Me.State.HeaderText = "State"
    Me.State.Name = "State"
    Me.State.Width = 200
    '
    'CmdClearList
    '
    Me.CmdClearList.BackgroundImage = My.Resources.Resources.Button_Gelb
    Me.CmdClearList.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.CmdClearList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CmdClearList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CmdClearList.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
    Me.CmdClearList.Location = New System.Drawing.Point(658, 116)
    Me.CmdClearList.Name = "CmdClearList"
    Me.CmdClearList.Size = New System.Drawing.Size(91, 35)
    Me.CmdClearList.TabIndex = 7
    Me.CmdClearList.Text = "Clear list"
    Me.CmdClearList.UseVisualStyleBackColor = True
    '
    'FrmObjectMove
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(761, 841)
    Me.Controls.Add(Me.CmdClearList)
    Me.Controls.Add(Me.DG)
    Me.Controls.Add(Me.CmdExecuteMove)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Name = "FrmObjectMove"
    Me.Text = "Move object"
    CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents CmdExecuteMove As System.Windows.Forms.Button
  Friend WithEvents DG As System.Windows.Forms.DataGridView
  Friend WithEvents SOURCE As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DESTINATION As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents State As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents CmdClearList As Button
End Class
