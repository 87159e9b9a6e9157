' A Windows Forms form whose constructor builds the designer controls, and whose fields hold
' control arrays, indices, colours and copy/drag buffers shared by its other members.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTRIGGERnew
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmbINPORTS As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' An upper bound of 3 gives four slots (0 to 3), each Nothing until assigned.
    ''' </summary>
    Private txtSZENE(3) As TextBox
    ''' <summary>
    ''' No size is given, so this stays Nothing until ReDim.
    ''' </summary>
    Private txtRS232byte() As TextBox
    Private lbRS232byte() As Label
    ''' <summary>
    ''' An upper bound of 6 gives seven slots.
    ''' </summary>
    Private chkDAYS(6) As CheckBox
    ''' <summary>
    ''' Starts at -1, which no zero-based index can equal.
    ''' </summary>
    Private currINDEX As Integer = -1
    Private lastOVERviewMODE As OVtypes = OVtypes.notSELECTED
    Private colPROGS As Color = Color.Violet
    Private colTRIGROUTE As Color = Color.Yellow
    Private lastMIDIevent As String
    Private isSHOWN As Boolean = False
    Private origSIZE As Size
    Private RS232HEXMODE As Boolean = False
    Private RS232txtPOS As Integer = 0
    Private RS232clipboard As String
    Private CopyBuffer As ClsTRIGGER
    Private WorkBuff() As ClsTRIGGER
    Private DragSourceIDX As Integer = 0
    Private DragDestIDX As Integer = 0
    Private TRIGNRtoCOPYPASTE As Integer = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, the component container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
