<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose runs even if disposing the components
        ' throws.
        Try
            ' components holds TimerRefresh and mnuBEARBEITEN, because InitializeComponent creates
            ' both with Me.components as their container, so disposing it disposes both; the check
            ' skips this when disposing is False and when InitializeComponent never ran.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPROGRAMMEDITOR))
        Me.lstSELECT = New System.Windows.Forms.ListBox()
        Me.dtxtSTEPs = New System.Windows.Forms.TextBox()
        Me.dtxtSTEPl = New System.Windows.Forms.TextBox()
        Me.dlbPROG = New System.Windows.Forms.Label()
        Me.dcmdSAVE = New System.Windows.Forms.Button()
        Me.dlbSTEP = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuSAVEALL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRELOAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPASTE_PROGRAM = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEDITtasks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCHARbuffers = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommandListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.lbDETAIL = New System.Windows.Forms.Label()
        Me.dlbTASKpro = New System.Windows.Forms.Label()
        Me.SCROLL_PGNR = New System.Windows.Forms.VScrollBar()
        Me.mnuBEARBEITEN = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InsertLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExchangeWithNextLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lstPROGS = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.mnuBEARBEITEN.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstSELECT
        '
        Me.lstSELECT.BackColor = System.Drawing.Color.LemonChiffon
        Me.lstSELECT.ForeColor = System.Drawing.Color.Navy
        Me.lstSELECT.FormattingEnabled = True
        Me.lstSELECT.ItemHeight = 16
        Me.lstSELECT.Location = New System.Drawing.Point(836, 67)
        Me.lstSELECT.Margin = New System.Windows.Forms.Padding(4)
        Me.lstSELECT.Name = "lstSELECT"
        Me.lstSELECT.Size = New System.Drawing.Size(264, 228)
        Me.lstSELECT.TabIndex = 7
        '
        'dtxtSTEPs
        '
        Me.dtxtSTEPs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtSTEPs.Location = New System.Drawing.Point(570, 104)
        Me.dtxtSTEPs.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtSTEPs.Name = "dtxtSTEPs"
        Me.dtxtSTEPs.Size = New System.Drawing.Size(188, 22)
        Me.dtxtSTEPs.TabIndex = 10
        '
        'dtxtSTEPl
        '
        Me.dtxtSTEPl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtxtSTEPl.Location = New System.Drawing.Point(570, 75)
        Me.dtxtSTEPl.Margin = New System.Windows.Forms.Padding(4)
        Me.dtxtSTEPl.Name = "dtxtSTEPl"
        Me.dtxtSTEPl.Size = New System.Drawing.Size(248, 22)
        Me.dtxtSTEPl.TabIndex = 9
        '
        'dlbPROG
        '
        Me.dlbPROG.AutoSize = True
        Me.dlbPROG.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbPROG.ForeColor = System.Drawing.Color.Yellow
        Me.dlbPROG.Location = New System.Drawing.Point(232, 67)
        Me.dlbPROG.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.dlbPROG.Name = "dlbPROG"
        Me.dlbPROG.Size = New System.Drawing.Size(73, 16)
        Me.dlbPROG.TabIndex = 3
        Me.dlbPROG.Text = "dlbPROG"
        '
        'dcmdSAVE
        '
        Me.dcmdSAVE.BackColor = System.Drawing.Color.Gray
        Me.dcmdSAVE.BackgroundImage = Global.VelvaLin.My.Resources.Resources.Button_Blau1
        Me.dcmdSAVE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.dcmdSAVE.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.dcmdSAVE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.dcmdSAVE.ForeColor = System.Drawing.Color.White
        Me.dcmdSAVE.Location = New System.Drawing.Point(463, 67)
        Me.dcmdSAVE.Margin = New System.Windows.Forms.Padding(4)
        Me.dcmdSAVE.Name = "dcmdSAVE"
        Me.dcmdSAVE.Size = New System.Drawing.Size(76, 42)
        Me.dcmdSAVE.TabIndex = 2
        Me.dcmdSAVE.Text = "Button1"
        Me.dcmdSAVE.UseVisualStyleBackColor = False
        '
        'dlbSTEP
        '
        Me.dlbSTEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dlbSTEP.ForeColor = System.Drawing.Color.White
        Me.dlbSTEP.Location = New System.Drawing.Point(354, 75)
        Me.dlbSTEP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.dlbSTEP.Name = "dlbSTEP"
        Me.dlbSTEP.Size = New System.Drawing.Size(84, 20)
        Me.dlbSTEP.TabIndex = 0
        Me.dlbSTEP.Text = "dlbSTEP"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.DarkSlateGray
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSAVEALL, Me.mnuRELOAD, Me.CopyProgramToolStripMenuItem, Me.mnuPASTE_PROGRAM, Me.CopyLineToolStripMenuItem, Me.PasteLineToolStripMenuItem, Me.mnuEDITtasks, Me.mnuCHARbuffers, Me.CommandListToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1584, 25)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuSAVEALL
        '
        Me.mnuSAVEALL.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSAVEALL.ForeColor = System.Drawing.Color.White
        Me.mnuSAVEALL.Name = "mnuSAVEALL"
        Me.mnuSAVEALL.Size = New System.Drawing.Size(180, 21)
        Me.mnuSAVEALL.Text = "Save all changed programs"
        '
        'mnuRELOAD
        '
        Me.mnuRELOAD.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRELOAD.ForeColor = System.Drawing.Color.White
        Me.mnuRELOAD.Name = "mnuRELOAD"
        Me.mnuRELOAD.Size = New System.Drawing.Size(180, 21)
        Me.mnuRELOAD.Text = "Reload data from DMXface"
        '
        'CopyProgramToolStripMenuItem
        '
        Me.CopyProgramToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyProgramToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.CopyProgramToolStripMenuItem.Name = "CopyProgramToolStripMenuItem"
        Me.CopyProgramToolStripMenuItem.Size = New System.Drawing.Size(106, 21)
        Me.CopyProgramToolStripMenuItem.Text = "Copy program"
        '
        'mnuPASTE_PROGRAM
        '
        Me.mnuPASTE_PROGRAM.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPASTE_PROGRAM.ForeColor = System.Drawing.Color.White
        Me.mnuPASTE_PROGRAM.Name = "mnuPASTE_PROGRAM"
        Me.mnuPASTE_PROGRAM.Size = New System.Drawing.Size(107, 21)
        Me.mnuPASTE_PROGRAM.Text = "Paste program"
        '
        'CopyLineToolStripMenuItem
        '
        Me.CopyLineToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyLineToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.CopyLineToolStripMenuItem.Name = "CopyLineToolStripMenuItem"
        Me.CopyLineToolStripMenuItem.Size = New System.Drawing.Size(74, 21)
        Me.CopyLineToolStripMenuItem.Text = "Copy line"
        '
        'PasteLineToolStripMenuItem
        '
        Me.PasteLineToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasteLineToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.PasteLineToolStripMenuItem.Name = "PasteLineToolStripMenuItem"
        Me.PasteLineToolStripMenuItem.Size = New System.Drawing.Size(75, 21)
        Me.PasteLineToolStripMenuItem.Text = "Paste line"
        '
        'mnuEDITtasks
        '
        Me.mnuEDITtasks.ForeColor = System.Drawing.Color.White
        Me.mnuEDITtasks.Name = "mnuEDITtasks"
        Me.mnuEDITtasks.Size = New System.Drawing.Size(68, 21)
        Me.mnuEDITtasks.Text = "Edit tasks"
        '
        'mnuCHARbuffers
        '
        Me.mnuCHARbuffers.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuCHARbuffers.Name = "mnuCHARbuffers"
        Me.mnuCHARbuffers.Size = New System.Drawing.Size(113, 21)
        Me.mnuCHARbuffers.Text = "Show CharBuffers"
        '
        'CommandListToolStripMenuItem
        '
        Me.CommandListToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.CommandListToolStripMenuItem.Name = "CommandListToolStripMenuItem"
        Me.CommandListToolStripMenuItem.Size = New System.Drawing.Size(97, 21)
        Me.CommandListToolStripMenuItem.Text = "Command List"
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 200
        '
        'lbDETAIL
        '
        Me.lbDETAIL.BackColor = System.Drawing.Color.DarkSlateGray
        Me.lbDETAIL.ForeColor = System.Drawing.Color.Yellow
        Me.lbDETAIL.Location = New System.Drawing.Point(1025, 7)
        Me.lbDETAIL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbDETAIL.Name = "lbDETAIL"
        Me.lbDETAIL.Size = New System.Drawing.Size(550, 18)
        Me.lbDETAIL.TabIndex = 6
        Me.lbDETAIL.Text = "lbDETAIL"
        Me.lbDETAIL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dlbTASKpro
        '
        Me.dlbTASKpro.ForeColor = System.Drawing.Color.Lime
        Me.dlbTASKpro.Location = New System.Drawing.Point(12, 27)
        Me.dlbTASKpro.Name = "dlbTASKpro"
        Me.dlbTASKpro.Size = New System.Drawing.Size(332, 15)
        Me.dlbTASKpro.TabIndex = 7
        Me.dlbTASKpro.Text = "TASKPRO SETTINGS"
        '
        'SCROLL_PGNR
        '
        Me.SCROLL_PGNR.LargeChange = 1
        Me.SCROLL_PGNR.Location = New System.Drawing.Point(1549, 58)
        Me.SCROLL_PGNR.Maximum = 28
        Me.SCROLL_PGNR.Name = "SCROLL_PGNR"
        Me.SCROLL_PGNR.Size = New System.Drawing.Size(26, 772)
        Me.SCROLL_PGNR.TabIndex = 11
        '
        'mnuBEARBEITEN
        '
        Me.mnuBEARBEITEN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertLineToolStripMenuItem, Me.RemoveLineToolStripMenuItem, Me.ExchangeWithNextLineToolStripMenuItem})
        Me.mnuBEARBEITEN.Name = "mnuBEARBEITEN"
        Me.mnuBEARBEITEN.Size = New System.Drawing.Size(203, 70)
        '
        'InsertLineToolStripMenuItem
        '
        Me.InsertLineToolStripMenuItem.Name = "InsertLineToolStripMenuItem"
        Me.InsertLineToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.InsertLineToolStripMenuItem.Text = "Insert step"
        '
        'RemoveLineToolStripMenuItem
        '
        Me.RemoveLineToolStripMenuItem.Name = "RemoveLineToolStripMenuItem"
        Me.RemoveLineToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.RemoveLineToolStripMenuItem.Text = "Remove step"
        '
        'ExchangeWithNextLineToolStripMenuItem
        '
        Me.ExchangeWithNextLineToolStripMenuItem.Name = "ExchangeWithNextLineToolStripMenuItem"
        Me.ExchangeWithNextLineToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ExchangeWithNextLineToolStripMenuItem.Text = "Exchange with next step"
        '
        'lstPROGS
        '
        Me.lstPROGS.BackColor = System.Drawing.Color.DarkSlateGray
        Me.lstPROGS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstPROGS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPROGS.ForeColor = System.Drawing.Color.White
        Me.lstPROGS.FormattingEnabled = True
        Me.lstPROGS.Location = New System.Drawing.Point(2, 65)
        Me.lstPROGS.Name = "lstPROGS"
        Me.lstPROGS.Size = New System.Drawing.Size(96, 771)
        Me.lstPROGS.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(13, 49)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Overview"
        '
        'FrmPROGRAMMEDITOR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkSlateGray
        Me.ClientSize = New System.Drawing.Size(1584, 839)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstPROGS)
        Me.Controls.Add(Me.SCROLL_PGNR)
        Me.Controls.Add(Me.lstSELECT)
        Me.Controls.Add(Me.dlbTASKpro)
        Me.Controls.Add(Me.dlbPROG)
        Me.Controls.Add(Me.dtxtSTEPs)
        Me.Controls.Add(Me.dlbSTEP)
        Me.Controls.Add(Me.dcmdSAVE)
        Me.Controls.Add(Me.lbDETAIL)
        Me.Controls.Add(Me.dtxtSTEPl)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "FrmPROGRAMMEDITOR"
        Me.Text = "Edit Programs"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.mnuBEARBEITEN.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' Each WithEvents field lets Handles clauses elsewhere in this class attach to its control;
    ''' assigning a different control to the field moves those handlers to the new one.
    ''' </summary>
    Friend WithEvents dlbPROG As System.Windows.Forms.Label
    Friend WithEvents dcmdSAVE As System.Windows.Forms.Button
    Friend WithEvents dlbSTEP As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuSAVEALL As ToolStripMenuItem
    Friend WithEvents mnuRELOAD As ToolStripMenuItem
    Friend WithEvents lstSELECT As ListBox
    ''' <summary>
    ''' The designer sets Interval to 200 ms but leaves Enabled at its default of False, so the
    ''' timer ticks only after code starts it.
    ''' </summary>
    Friend WithEvents TimerRefresh As Timer
    Friend WithEvents CopyProgramToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuPASTE_PROGRAM As ToolStripMenuItem
    Friend WithEvents CopyLineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PasteLineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents dtxtSTEPs As TextBox
    Friend WithEvents dtxtSTEPl As TextBox
    ''' <summary>
    ''' lbDETAIL lies over the right end of the menu strip row and right-aligns its text, so longer
    ''' text grows leftward within its 550-pixel width.
    ''' </summary>
    Friend WithEvents lbDETAIL As Label
    Friend WithEvents mnuEDITtasks As ToolStripMenuItem
    Friend WithEvents dlbTASKpro As Label
    Friend WithEvents mnuCHARbuffers As ToolStripMenuItem
    ''' <summary>
    ''' Maximum is 28 and LargeChange is 1, so the highest Value the user can scroll to is 28 - 1 +
    ''' 1 = 28, giving Values 0 to 28.
    ''' </summary>
    Friend WithEvents SCROLL_PGNR As VScrollBar
    ''' <summary>
    ''' InitializeComponent attaches this menu to no control, so it appears only when code shows it.
    ''' </summary>
    Friend WithEvents mnuBEARBEITEN As ContextMenuStrip
    Friend WithEvents InsertLineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveLineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExchangeWithNextLineToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' DrawMode is OwnerDrawVariable, so the list paints and sizes items only through DrawItem and
    ''' MeasureItem handlers.
    ''' </summary>
    Friend WithEvents lstPROGS As ListBox
    Friend WithEvents CommandListToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Label1 only titles lstPROGS just below it with the fixed text "Overview" and takes part in
    ''' no other logic.
    ''' </summary>
    Friend WithEvents Label1 As Label


    ''' <summary>
    ''' These arrays have no bounds here, so they stay Nothing until code sizes them with ReDim or
    ''' assigns an array; indexing one before that throws NullReferenceException.
    ''' </summary>
    Dim COMMAND_LIST() As String
    Dim COMMAND_ABC() As String
    Dim COMMAND_FIND() As Boolean
    ''' <summary>
    ''' Unlike the arrays around it, COMMAND_OPTS is created here with upper bound 7, giving eight
    ''' elements indexed 0 to 7, each Nothing until set.
    ''' </summary>
    Dim COMMAND_OPTS(7) As String
    Dim FX_SUBCOMMANDS() As String
    Dim FX_LAYEROPTION() As String
    Dim TIMELINE_PLAYER_OPTIONS() As String
    '-----------------------------------
    Dim OPT85_BYTEtoBYTE As String
    Dim OPT85_HEXtoBYTE As String
    Dim OPT85_DEZIMALtoBYTE As String
    Dim OPT85_DEZIMALtoWORD As String
    Dim OPT85_OSCFLOATtoBYTE As String
    '
    Dim OPT85_sBYTEto As String
    Dim OPT85_sWORDto As String
    Dim OPT85_sINTto As String
    '
    Dim OPT85_BACKconvert


    Dim SEARCHSTRING As String

    Dim TEXT_BUFFER() As _TEXT_BUFFER
    Dim PROGRAM_LINES As Integer
    Dim PROGRAM_COLUMNS As Integer

    Const SHOWN_PROGS As Integer = 4

    ''' <summary>
    ''' txtCMD is three-dimensional and lbSTEP two-dimensional; like the control arrays below, they
    ''' are Nothing until allocated, and their controls exist only once code creates them and adds
    ''' them to Controls, since InitializeComponent adds none of them.
    ''' </summary>
    Dim txtCMD(,,) As TextBox
    Dim lbSTEP(,) As Label
    Dim lbPROG() As Label

    Dim cmdSAVE() As Button

    Dim cmdTEST() As Button
    Dim cmdCLEAR() As Button
    Dim lbTASKpro() As Label

    Dim Y_POSITION As Integer
    Const Y_OFFSET_WIDE As Integer = 30
    '
    'Radiobutton indicating Copy Program in Buffer
    '
    Dim COPY_PGNR_IN_BUFFER As Integer
    Dim ClipBoardText As String
    Dim ClipBoardProg As Integer

    '
    Dim LAST_ENTERED_PROGRAM As Integer
    Dim LAST_ENTERED_LINE As Integer
    Dim LAST_ENTERED_COLUMN As Integer
    '
    Dim LISTBOX_PROG As Integer
    Dim LISTBOX_LINE As Integer
    Dim LISTBOX_TEXT As Integer
    Dim LISTBOX_BOXACTION As Integer
    ''' <summary>
    ''' LISTBOX_SENDER is typed Object, so it starts as Nothing and the compiler checks nothing
    ''' about what is stored in it.
    ''' </summary>
    Dim LISTBOX_SENDER As Object


    ''' <summary>
    ''' Class-level Dim fields are Private; Booleans here start False, Integers 0, and origSIZE
    ''' starts as Size.Empty (0, 0) until code stores a size.
    ''' </summary>
    Dim isSHOWN As Boolean
    Dim origSIZE As Size
    Dim PROG_POINTER As Integer
    Dim DragSourceIDX As Integer
    '
    Const POS_PROGNAME As Integer = 195
    Const POS_BUTTONS As Integer = 115
    Const POS_STEP As Integer = 200
    Const POS_TEXTS As Integer = 250
    '
    Dim FINDNEXT As Integer
    Dim CACHE_START_INDEX As Integer
    Dim CACHE_END_INDEX As Integer
    Dim CACHE_END_AT_EXIT As Boolean
    ''' <summary>
    ''' LstPROGS_MODE starts at the PROG_LIST_MODE value 0 until code sets it.
    ''' </summary>
    Dim LstPROGS_MODE As PROG_LIST_MODE
End Class
