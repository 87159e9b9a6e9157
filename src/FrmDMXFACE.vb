Imports System.IO
Imports SPaL_FADERcontrol
Imports System.Threading
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Windows Forms controls belong to the thread that created them, so work run on this thread
    ''' must reach the form through Invoke or BeginInvoke.
    ''' </summary>
    Private trd_PROG_EDITOR_LOAD As Threading.Thread

    ' <EFFECTframe>

    Private FADER(15) As SPaLFADER                      ' FADER properties

    ''' <summary>
    ''' VB array bounds are inclusive, so (15) gives 16 elements, indices 0 to 15, one per displayed
    ''' fader. Every element starts as Nothing until a label is created and stored in it. The other
    ''' per-fader arrays here share this bound.
    ''' </summary>
    Private lbCHANNEL(15) As Label                      ' Labels for DMX output channel 1 - 16 (Outputnr) 
    Private lbCHANNEL2(15) As Label                     ' Labels for DMX output channel 1 - 16 (Quellkanal)
    Private lbVALUE(15) As Label                        ' Labels for FADER values
    Private lbOUT(15) As Label                          ' Labels for DMX input channels
    Private pnlFADER(15) As Panel                       ' contains FADER and related text

    ''' <summary>
    ''' Bound 13 gives 14 channel group radio buttons, indices 0 to 13. Each element is Nothing
    ''' until it is created.
    ''' </summary>
    Private CG(13) As RadioButton                       ' Channelgroup radiobuttons

    ''' <summary>
    ''' Bound 23 gives 24 input buttons, indices 0 to 23.
    ''' </summary>
    Private cmdIN(23) As Button                         ' Input buttons
    Private cmdOUT(15) As Button                        ' Output switching buttons - LCD output only
    ''' <summary>
    ''' Timer 1 sits at index 0, so timer n is at index n - 1.
    ''' </summary>
    Private cmdTMR(7) As Button                         ' Tmr buttons 1 - 8
    ''' <summary>
    ''' Same bound as cmdTMR: eight entries, indices 0 to 7.
    ''' </summary>
    Private cmdTMRi(7) As Button
    Private cmdSOUT(15) As Button
    'and related Labels

    ' </EFFECTframe>
    ' ==========================================================================================================


    ' ==========================================================================================================
    ' <SCENEframe GUI ELEMENTS>

    Public Const MAXbutton As Integer = 198

    ''' <summary>
    ''' CHB is declared with upper bound 198, the same value as MAXbutton, so it holds 199 scene
    ''' buttons, indices 0 to 198. Keep the two numbers in step when either changes.
    ''' </summary>
    Private CHB(198) As SCENEbutton                      ' Szenen buttons sind Teil des grösseren bedienfeldes, FrmSZENESELECT. 
    ' Beim umschalten wird das Feld dann in die Form geschoben


    ' </SCENEframeGUI elements>
    ' ==========================================================================================================

    ' <GENERAL FLAGS>

    Private TEXTmode As Boolean = False                 ' set by edittext button
    Private ADDszeneMODE As Boolean = False             ' set by ADDSZENE BUTTON
    Private BLINKflag As Integer = 0                    ' maintained by BLINK timer
    ''' <summary>
    ''' 1-based scene number of the last button pressed; 0 marks that no scene has been clicked yet.
    ''' </summary>
    Private LastSceneNrClicked As Integer = 0           ' last button pressed

    ' </GENERAL>
    ' ==========================================================================================================
    ' </FLAGS>


    ' ==========================================================================================================
    ' VARIABLEN

    ' <SCENEvariables>
    Private Const BUTTON_X_OFFSET As Integer = 52       ' DIRECTLY CONTROLLED BY COMPILED FORM - DO NOT ALTER
    Private Const BUTTON_Y_OFFSET As Integer = 43

    ' </SCENEvariables>

    ' <EFFECTvariables>

    Private CHgroup As Integer = 0
    Private DMXgroup As Integer = 0

    Private OFFLINEstring As String = "Interface offline, DMXface required"
    Private OFFLINEonLABEL As Boolean = True            ' toogles CHANNELLABELS as reminder ON / OFF 
    ''' <summary>
    ''' Starts False, so the fade frame counts as not yet shown until this is set.
    ''' </summary>
    Private isSHOWN As Boolean = False
    ' flag , True = fadeframe already shown

    ' RUNMODE VARIABLEN 
    Private AKTION As AKTIONEN = AKTIONEN.LOAD_SCENE    ' Substituts COMMAND PATTERN

    ' </EFFECTvariables>

    ' <SCENElableVARIABLES>
    Private DMX_LAST_CLICKED As Integer = -1            ' provides you with last switching action fired from LCD
    Private BUTTCOLORBUFF As Color                      ' for blinking
    Private BUTTONBUFF As Integer                       ' holds buttonindex for blinkvalue
    Private BLINDmode As Boolean = False                ' display style

    Private colAKTIIVERT As Color = System.Drawing.Color.Green
    Public BTNnormal As Color = Color.DarkSlateGray      ' Szenen nichtprogrammierte connected Outputs
    Private BTNhigh As Color = Color.LimeGreen          ' Szenen select
    Private BTNhighC As Color = Color.DarkGreen         ' Szenen connected
    Private BTNhighP As Color = Color.Blue              ' Szenen programmed
    ''' <summary>
    ''' FromArgb(255, 225, 110, 0) sets alpha 255, which is fully opaque, with red 225, green 110
    ''' and blue 0.
    ''' </summary>
    Private BTNsaveSZ As Color = Color.FromArgb(255, 225, 110, 0)  ' Szenen im save mode only
    Private BTNsaveALL As Color = Color.Yellow          ' Szenen im save mode only
    Private BTNselect As Color = Color.Red             ' Szenen select
    Private BTNhasTXT As Color = Color.Black            ' Szenenindikator FÜR HASTEXT
    Private BTNempty As Color = Color.Aqua
    ' </SCENElableVARIABLES>

    ' <COLORsettings>
    Private COL_NIX As Color = My.Settings.Color_SETTING
    Private COL_ON As Color = Color.LimeGreen
    Private COL_OFF As Color = Color.Red
    Private COL_BLUE As Color = Color.RoyalBlue
    Private COL_NO_HARDWARE As Color = Color.Navy
    ' </COLORsettings>

    Private WithEvents NAMEinputBOX As frmTEXTinput
    ''' <summary>
    ''' WithEvents means Handles procedures for this form attach when an instance is assigned here
    ''' and detach when it is replaced or set to Nothing.
    ''' </summary>
    Private WithEvents CONNECTIONselect As FrmCONNECTION

    ' </VARIABLEN>
    ' ==========================================================================================================

    ' ==========================================================================================================
    ' <FORMREFERENZEN>
    ' <PROGRAMMEDITOR>

    Public PROGRAMMEDITOR As FrmPROGRAMMEDITOR
    Public TRIGGEReditor As FrmTRIGGERnew


    ' </PROGRAMMEDITOR>
    Private WithEvents SCENEsetup As FrmOverviewAndText
    ''' <summary>
    ''' Unlike the other last-used indices, this starts at 0, a valid scene index, rather than at a
    ''' -1 no-selection marker.
    ''' </summary>
    Public TEXT_AND_OVERVIW_LAST_SHOWN As Integer = 0   ' Index of last scene choosen in SCENESETUP screen


    ' </FORMREFERENZEN>
    ' ==========================================================================================================

    '<HILFSREFERENZEN>
    Private thSZENENWAHL As Thread
    ''' <summary>
    ''' Same rule as for any worker thread: controls may only be touched from the UI thread.
    ''' </summary>
    Private thPROGRAMMEDITOR As Thread


    '</HILFSREFERENZEN>
    ' ==========================================================================================================
    ' </FORMvariables>

    ' ==========================================================================================================
    ' <FORM GLOBALS REFERENZEN>

    Public WithEvents FRM_UNDO As FrmUNDO

    ''' <summary>
    ''' -1 means no source object has been chosen for a move, and it is not a valid index.
    ''' </summary>
    Private MoveObjectFromIDX As Integer = -1
    ''' <summary>
    ''' As with the other WithEvents form fields, its event handlers are live only while an instance
    ''' is held here.
    ''' </summary>
    Private WithEvents FRM_OBJECTMOVE As FrmObjectMove

    ''' <summary>
    ''' Size is a structure, so this field is 0 x 0 until it is assigned and is never Nothing.
    ''' </summary>
    Private origSIZE As System.Drawing.Size


    ' </FORM GLOBALS REFERENZEN>
    ' ==========================================================================================================

    Private PASSWORTEINGABE As frmPASSWORD

    ' ==========================================================================================================
    ' <VARIABLEN UND KONSTANTEN>

    ' Counter zum Connection Status
    Private SUBtimerRESTARTconn As Integer = 0

    ''' <summary>
    ''' These counters are per-instance fields and start at 0 each time the form is created.
    ''' </summary>
    Private SUBtimerA As Integer = 0                    ' Timer fadersteuerung
    Private SUBtimerB As Integer = 0
    Private FAILcount As Integer = 0                    ' zähler verbindungsaufbauversuche                     

    Private WithEvents EDIT_PORTS As frmOUTPORT

    Private WithEvents SCENE_LIST_EDITOR As FrmSCENElist

    ' </VARIABLEN UND KONSTANTEN>
    ' ==========================================================================================================
    ' <SCENEVariables>

    Private SZENEtoEDIT As Integer = -1

    ' </SCENEVariables>
    ' ==========================================================================================================

    ' ==========================================================================================================
    ' <NEU : CONFIGURATIONS FILE>

    ' Provisorisch !

    Public DMX_MASTER_LOCATION As Point = Nothing
    Private INPUTdataBUFFER As String


    ' </NEU : CONFIGURATIONS FILE>
    ' ==========================================================================================================

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dFADER As System.Windows.Forms.VScrollBar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdSHOWcharbuffers As System.Windows.Forms.Button
    Friend WithEvents mnuTABLES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDMXmaster As ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChkSupressFade As CheckBox
    Friend WithEvents MnuObjectMove As ToolStripMenuItem
    Friend WithEvents MnuSaveSetupfrom555 As ToolStripMenuItem
    Friend WithEvents MnuSaveSetupbefore555 As ToolStripMenuItem

    ''' <summary>
    ''' Every Friend WithEvents control declared above is Nothing until InitializeComponent assigns
    ''' it, so nothing may touch those controls before this call. Assigning them also attaches their
    ''' Handles event procedures.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
