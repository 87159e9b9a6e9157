<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDMXINtoSCENE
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDMXINtoSCENE))
        Me.cmdSTART = New System.Windows.Forms.Button
        Me.tmrREAD = New System.Windows.Forms.Timer(Me.components)
        Me.DG = New System.Windows.Forms.DataGridView
        Me.cmdSZENES = New System.Windows.Forms.Button
        Me.cmdSORTING = New System.Windows.Forms.Button
        Me.cmdSTOP = New System.Windows.Forms.Button
        Me.cmdEGALIZE = New System.Windows.Forms.Button
        Me.txtEGtime = New System.Windows.Forms.TextBox
        Me.txtEGfade = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdWRITE = New System.Windows.Forms.Button
        Me.lbSTATUS = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSCENEfade = New System.Windows.Forms.TextBox
        Me.txtCHANNELvalue = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtTIMELINE = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtFIRSTscene = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDECAYS = New System.Windows.Forms.TextBox
        Me.txtDMXchannels = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.LBchannelLIMIT = New System.Windows.Forms.Label
        Me.txtIGNORE_CHANNELS = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSTART
        '
        Me.cmdSTART.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün
        Me.cmdSTART.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSTART.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSTART.Location = New System.Drawing.Point(10, 19)
        Me.cmdSTART.Name = "cmdSTART"
        Me.cmdSTART.Size = New System.Drawing.Size(93, 31)
        Me.cmdSTART.TabIndex = 0
        Me.cmdSTART.Text = "Start record"
        Me.cmdSTART.UseVisualStyleBackColor = True
        '
        'DG
        '
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.Location = New System.Drawing.Point(2, 3)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(788, 662)
        Me.DG.TabIndex = 1
        '
        'cmdSZENES
        '
        Me.cmdSZENES.BackColor = System.Drawing.Color.SeaGreen
        Me.cmdSZENES.BackgroundImage = CType(resources.GetObject("cmdSZENES.BackgroundImage"), System.Drawing.Image)
        Me.cmdSZENES.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSZENES.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSZENES.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdSZENES.Location = New System.Drawing.Point(9, 95)
        Me.cmdSZENES.Name = "cmdSZENES"
        Me.cmdSZENES.Size = New System.Drawing.Size(185, 30)
        Me.cmdSZENES.TabIndex = 2
        Me.cmdSZENES.Text = "Create scenes from data"
        Me.cmdSZENES.UseVisualStyleBackColor = False
        '
        'cmdSORTING
        '
        Me.cmdSORTING.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Grün_Blau
        Me.cmdSORTING.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSORTING.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSORTING.Location = New System.Drawing.Point(805, 260)
        Me.cmdSORTING.Name = "cmdSORTING"
        Me.cmdSORTING.Size = New System.Drawing.Size(185, 30)
        Me.cmdSORTING.TabIndex = 3
        Me.cmdSORTING.Text = "Sort data (Timepoint/Fade)"
        Me.cmdSORTING.UseVisualStyleBackColor = True
        '
        'cmdSTOP
        '
        Me.cmdSTOP.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Rot
        Me.cmdSTOP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSTOP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSTOP.Location = New System.Drawing.Point(109, 19)
        Me.cmdSTOP.Name = "cmdSTOP"
        Me.cmdSTOP.Size = New System.Drawing.Size(89, 31)
        Me.cmdSTOP.TabIndex = 4
        Me.cmdSTOP.Text = "Stop record"
        Me.cmdSTOP.UseVisualStyleBackColor = True
        '
        'cmdEGALIZE
        '
        Me.cmdEGALIZE.BackColor = System.Drawing.Color.ForestGreen
        Me.cmdEGALIZE.BackgroundImage = CType(resources.GetObject("cmdEGALIZE.BackgroundImage"), System.Drawing.Image)
        Me.cmdEGALIZE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdEGALIZE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEGALIZE.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdEGALIZE.Location = New System.Drawing.Point(12, 19)
        Me.cmdEGALIZE.Name = "cmdEGALIZE"
        Me.cmdEGALIZE.Size = New System.Drawing.Size(99, 73)
        Me.cmdEGALIZE.TabIndex = 5
        Me.cmdEGALIZE.Text = "Check"
        Me.cmdEGALIZE.UseVisualStyleBackColor = False
        '
        'txtEGtime
        '
        Me.txtEGtime.Location = New System.Drawing.Point(115, 33)
        Me.txtEGtime.Name = "txtEGtime"
        Me.txtEGtime.Size = New System.Drawing.Size(83, 20)
        Me.txtEGtime.TabIndex = 6
        Me.txtEGtime.Text = "101"
        '
        'txtEGfade
        '
        Me.txtEGfade.Location = New System.Drawing.Point(114, 72)
        Me.txtEGfade.Name = "txtEGfade"
        Me.txtEGfade.Size = New System.Drawing.Size(84, 20)
        Me.txtEGfade.TabIndex = 7
        Me.txtEGfade.Text = "251"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Yellow
        Me.Label1.Location = New System.Drawing.Point(112, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Start time (ms)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Yellow
        Me.Label2.Location = New System.Drawing.Point(112, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Fadetime (ms)"
        '
        'cmdWRITE
        '
        Me.cmdWRITE.BackColor = System.Drawing.Color.Yellow
        Me.cmdWRITE.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Gelb
        Me.cmdWRITE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdWRITE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWRITE.Location = New System.Drawing.Point(802, 551)
        Me.cmdWRITE.Name = "cmdWRITE"
        Me.cmdWRITE.Size = New System.Drawing.Size(188, 40)
        Me.cmdWRITE.TabIndex = 10
        Me.cmdWRITE.Text = "Write scenes and timeline to VelvaLin"
        Me.cmdWRITE.UseVisualStyleBackColor = False
        '
        'lbSTATUS
        '
        Me.lbSTATUS.AutoSize = True
        Me.lbSTATUS.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSTATUS.ForeColor = System.Drawing.Color.Yellow
        Me.lbSTATUS.Location = New System.Drawing.Point(2, 53)
        Me.lbSTATUS.Name = "lbSTATUS"
        Me.lbSTATUS.Size = New System.Drawing.Size(70, 18)
        Me.lbSTATUS.TabIndex = 11
        Me.lbSTATUS.Text = "Stopped"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Yellow
        Me.Label3.Location = New System.Drawing.Point(105, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Fade deviation (ms)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Yellow
        Me.Label4.Location = New System.Drawing.Point(105, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Channel deviation"
        '
        'txtSCENEfade
        '
        Me.txtSCENEfade.Location = New System.Drawing.Point(115, 69)
        Me.txtSCENEfade.Name = "txtSCENEfade"
        Me.txtSCENEfade.Size = New System.Drawing.Size(83, 20)
        Me.txtSCENEfade.TabIndex = 13
        Me.txtSCENEfade.Text = "100"
        '
        'txtCHANNELvalue
        '
        Me.txtCHANNELvalue.Location = New System.Drawing.Point(114, 30)
        Me.txtCHANNELvalue.Name = "txtCHANNELvalue"
        Me.txtCHANNELvalue.Size = New System.Drawing.Size(84, 20)
        Me.txtCHANNELvalue.TabIndex = 12
        Me.txtCHANNELvalue.Text = "0"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtEGfade)
        Me.GroupBox1.Controls.Add(Me.txtEGtime)
        Me.GroupBox1.Controls.Add(Me.cmdEGALIZE)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox1.Location = New System.Drawing.Point(793, 296)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(210, 98)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Reduce timepoints and fades"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtTIMELINE)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtFIRSTscene)
        Me.GroupBox2.Controls.Add(Me.cmdSZENES)
        Me.GroupBox2.Controls.Add(Me.txtCHANNELvalue)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtSCENEfade)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox2.Location = New System.Drawing.Point(793, 400)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(210, 145)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Scene and timeline creator"
        '
        'txtTIMELINE
        '
        Me.txtTIMELINE.Location = New System.Drawing.Point(10, 69)
        Me.txtTIMELINE.Name = "txtTIMELINE"
        Me.txtTIMELINE.Size = New System.Drawing.Size(83, 20)
        Me.txtTIMELINE.TabIndex = 19
        Me.txtTIMELINE.Text = "1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Yellow
        Me.Label8.Location = New System.Drawing.Point(3, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Timeline number"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Yellow
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "First scene number"
        '
        'txtFIRSTscene
        '
        Me.txtFIRSTscene.Location = New System.Drawing.Point(9, 30)
        Me.txtFIRSTscene.Name = "txtFIRSTscene"
        Me.txtFIRSTscene.Size = New System.Drawing.Size(83, 20)
        Me.txtFIRSTscene.TabIndex = 16
        Me.txtFIRSTscene.Text = "1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Yellow
        Me.Label5.Location = New System.Drawing.Point(9, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Channel decay time (ms)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Yellow
        Me.Label6.Location = New System.Drawing.Point(9, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(182, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Number of DMXin channels to record"
        '
        'txtDECAYS
        '
        Me.txtDECAYS.Location = New System.Drawing.Point(12, 142)
        Me.txtDECAYS.Name = "txtDECAYS"
        Me.txtDECAYS.Size = New System.Drawing.Size(81, 20)
        Me.txtDECAYS.TabIndex = 19
        Me.txtDECAYS.Text = "500"
        Me.txtDECAYS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDMXchannels
        '
        Me.txtDMXchannels.Location = New System.Drawing.Point(11, 103)
        Me.txtDMXchannels.Name = "txtDMXchannels"
        Me.txtDMXchannels.Size = New System.Drawing.Size(82, 20)
        Me.txtDMXchannels.TabIndex = 18
        Me.txtDMXchannels.Text = "64"
        Me.txtDMXchannels.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LBchannelLIMIT)
        Me.GroupBox3.Controls.Add(Me.txtIGNORE_CHANNELS)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtDECAYS)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.lbSTATUS)
        Me.GroupBox3.Controls.Add(Me.txtDMXchannels)
        Me.GroupBox3.Controls.Add(Me.cmdSTART)
        Me.GroupBox3.Controls.Add(Me.cmdSTOP)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox3.Location = New System.Drawing.Point(793, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(210, 251)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Recording Options"
        '
        'LBchannelLIMIT
        '
        Me.LBchannelLIMIT.AutoSize = True
        Me.LBchannelLIMIT.ForeColor = System.Drawing.Color.Yellow
        Me.LBchannelLIMIT.Location = New System.Drawing.Point(99, 106)
        Me.LBchannelLIMIT.Name = "LBchannelLIMIT"
        Me.LBchannelLIMIT.Size = New System.Drawing.Size(94, 13)
        Me.LBchannelLIMIT.TabIndex = 24
        Me.LBchannelLIMIT.Text = "max 224 Channels"
        '
        'txtIGNORE_CHANNELS
        '
        Me.txtIGNORE_CHANNELS.Location = New System.Drawing.Point(11, 201)
        Me.txtIGNORE_CHANNELS.Multiline = True
        Me.txtIGNORE_CHANNELS.Name = "txtIGNORE_CHANNELS"
        Me.txtIGNORE_CHANNELS.Size = New System.Drawing.Size(186, 39)
        Me.txtIGNORE_CHANNELS.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.Yellow
        Me.Label9.Location = New System.Drawing.Point(9, 174)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(194, 33)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Ignore DMX channels  (Enter DMX Numbers 1,2,3...)"
        '
        'FrmDMXINtoSCENE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(1009, 668)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdWRITE)
        Me.Controls.Add(Me.cmdSORTING)
        Me.Controls.Add(Me.DG)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmDMXINtoSCENE"
        Me.Text = "DMXin to Scene"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSTART As System.Windows.Forms.Button
    Friend WithEvents tmrREAD As System.Windows.Forms.Timer
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSZENES As System.Windows.Forms.Button
    Friend WithEvents cmdSORTING As System.Windows.Forms.Button
    Friend WithEvents cmdSTOP As System.Windows.Forms.Button
    Friend WithEvents cmdEGALIZE As System.Windows.Forms.Button
    Friend WithEvents txtEGtime As System.Windows.Forms.TextBox
    Friend WithEvents txtEGfade As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdWRITE As System.Windows.Forms.Button
    Friend WithEvents lbSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSCENEfade As System.Windows.Forms.TextBox
    Friend WithEvents txtCHANNELvalue As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDECAYS As System.Windows.Forms.TextBox
    Friend WithEvents txtDMXchannels As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFIRSTscene As System.Windows.Forms.TextBox
    Friend WithEvents txtTIMELINE As System.Windows.Forms.TextBox
    Friend WithEvents txtIGNORE_CHANNELS As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LBchannelLIMIT As System.Windows.Forms.Label
End Class
