<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUNDO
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUNDO))
        Me.LstUndo = New System.Windows.Forms.ListBox()
        Me.CmdUndoClear = New System.Windows.Forms.Button()
        Me.CmdCreateSetup = New System.Windows.Forms.Button()
        Me.Sdlg = New System.Windows.Forms.SaveFileDialog()
        Me.CmndSaveUndo = New System.Windows.Forms.Button()
        Me.CmdLoadUndo = New System.Windows.Forms.Button()
        Me.Odlg = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'LstUndo
        '
        Me.LstUndo.FormattingEnabled = True
        Me.LstUndo.Location = New System.Drawing.Point(100, 3)
        Me.LstUndo.Name = "LstUndo"
        Me.LstUndo.Size = New System.Drawing.Size(511, 836)
        Me.LstUndo.TabIndex = 0
        '
        'CmdUndoClear
        '
        Me.CmdUndoClear.BackgroundImage = My.Resources.Resources.Button_Rot
        Me.CmdUndoClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdUndoClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdUndoClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.CmdUndoClear.Location = New System.Drawing.Point(3, 3)
        Me.CmdUndoClear.Name = "CmdUndoClear"
        Me.CmdUndoClear.Size = New System.Drawing.Size(91, 42)
        Me.CmdUndoClear.TabIndex = 1
        Me.CmdUndoClear.Text = "Clear undo list"
        Me.CmdUndoClear.UseVisualStyleBackColor = True
        '
        'CmdCreateSetup
        '
        Me.CmdCreateSetup.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdCreateSetup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdCreateSetup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCreateSetup.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.CmdCreateSetup.Location = New System.Drawing.Point(3, 53)
        Me.CmdCreateSetup.Name = "CmdCreateSetup"
        Me.CmdCreateSetup.Size = New System.Drawing.Size(91, 101)
        Me.CmdCreateSetup.TabIndex = 2
        Me.CmdCreateSetup.Text = "Create setup file, of listed objects from current DMXface memory"
        Me.CmdCreateSetup.UseVisualStyleBackColor = True
        '
        'CmndSaveUndo
        '
        Me.CmndSaveUndo.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmndSaveUndo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmndSaveUndo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmndSaveUndo.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.CmndSaveUndo.Location = New System.Drawing.Point(3, 174)
        Me.CmndSaveUndo.Name = "CmndSaveUndo"
        Me.CmndSaveUndo.Size = New System.Drawing.Size(91, 42)
        Me.CmndSaveUndo.TabIndex = 3
        Me.CmndSaveUndo.Text = "Save Undo List"
        Me.CmndSaveUndo.UseVisualStyleBackColor = True
        '
        'CmdLoadUndo
        '
        Me.CmdLoadUndo.BackgroundImage = My.Resources.Resources.Button_Blau1
        Me.CmdLoadUndo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdLoadUndo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdLoadUndo.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.CmdLoadUndo.Location = New System.Drawing.Point(3, 222)
        Me.CmdLoadUndo.Name = "CmdLoadUndo"
        Me.CmdLoadUndo.Size = New System.Drawing.Size(91, 42)
        Me.CmdLoadUndo.TabIndex = 4
        Me.CmdLoadUndo.Text = "Load Undo List"
        Me.CmdLoadUndo.UseVisualStyleBackColor = True
        '
        'Odlg
        '
        Me.Odlg.FileName = "OpenFileDialog1"
        '
        'FrmUNDO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 845)
        Me.Controls.Add(Me.CmdLoadUndo)
        Me.Controls.Add(Me.CmndSaveUndo)
        Me.Controls.Add(Me.CmdCreateSetup)
        Me.Controls.Add(Me.CmdUndoClear)
        Me.Controls.Add(Me.LstUndo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmUNDO"
        Me.Text = "Undo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LstUndo As System.Windows.Forms.ListBox
    Friend WithEvents CmdUndoClear As System.Windows.Forms.Button
    Friend WithEvents CmdCreateSetup As System.Windows.Forms.Button
    Friend WithEvents Sdlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CmndSaveUndo As System.Windows.Forms.Button
    Friend WithEvents CmdLoadUndo As System.Windows.Forms.Button
    Friend WithEvents Odlg As System.Windows.Forms.OpenFileDialog
End Class
