''' <summary>
''' Edits one sequence as a KNX scene command. On load, the SEQ_DATA array is decoded into a list
''' choice and a scene number counted from 1. OK rebuilds a six-entry array and stores it into the
''' sequence at SEQ_IDX. The caller sets SEQ_IDX and SEQ_DATA before the form loads. Edit_DONE
''' reports whether the stored data changed.
''' </summary>
Public Class frmSEQ_KNXeditor

	Public SEQ_IDX As Integer 'in: sequence index
    Public SEQ_DATA() As UInt16 'in: sequence data
    '-------------------------------------------------------
    Private DATAPOINT As Integer
    Private DATABYTE As Integer
    '-------------------------------------------------------
    Public Event Edit_DONE(ByVal SEQ_IDX As Integer, ByVal HasChanges As Boolean)
    '=======================================================
    Private Sub FrmSEQ_KNXeditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SHOWknxDATA()
    End Sub
    '-------------------------------------------------------
    Public Sub SHOWknxDATA()
        txtDATAbyte.Text = ""
        If SEQ_DATA.Length = 0 OrElse SEQ_DATA(0) <> SEQtype.KNX_COMMAND Then lstCOMMAND.SetSelected(0, True) : Exit Sub
        ' The datapoint is big-endian in entries 1 and 2. The array written by OK holds 0 and &H5B
        ' there, giving 0*256+91 = 91.
        DATAPOINT = CUShort(SEQ_DATA(1) << 8) + CUShort(SEQ_DATA(2))
        DATABYTE = SEQ_DATA(5)
        If DATAPOINT <> 91 Then lstCOMMAND.SetSelected(0, True) : Exit Sub ' "91" --> KNX scene

        Select Case DATABYTE
            ' Entry 5 holds the scene counted from zero. Values 0 to &H3F are a recall and show as
            ' scenes 1 to 64. A set &H80 bit marks a save, so &H85 shows scene 6.
            Case 0 To &H3F
                lstCOMMAND.SetSelected(1, True)
                txtDATAbyte.Text = (DATABYTE + 1.ToString)
            Case &H80 To &HCF
                lstCOMMAND.SetSelected(2, True)
                txtDATAbyte.Text = ((DATABYTE And &H3F) + 1.ToString)
            Case Else
                lstCOMMAND.SetSelected(0, True)
        End Select

    End Sub
	'-------------------------------------------------------
	Private Sub CmdCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click
		' Closes without raising Edit_DONE, so the caller receives no result.
		Me.Dispose()
	End Sub
	'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
	Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ReDim SEQ_DATA(5)
        SEQ_DATA = {SEQtype.KNX_COMMAND, &H0, &H5B, 3, &H1, &H0} 'KNX sequence" = DP91 "1-byte unsigned integer"

        DATABYTE = ToInteger(txtDATAbyte.Text, 0, [Integer].MaxValue, 0, True)
        If DATABYTE < 1 Or DATABYTE > 64 Then MsgBox("Illegal scene number (1-64)") : Exit Sub
        ' With the first list entry selected, entry 5 keeps its initial 0.
        If lstCOMMAND.SelectedIndex = 1 Then
            'KNX scene recall: 0 To "00 111111"B:
            SEQ_DATA(5) = DATABYTE - 1
        ElseIf lstCOMMAND.SelectedIndex = 2 Then
            'KNX scene save: 1 To "10 000000"B:
            SEQ_DATA(5) = (DATABYTE - 1) Or &H80
        End If

        '-----------------------------------------------------
        If DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SEQtype.KNX_COMMAND Then
            If Compare_Array(SEQ_DATA, DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data) Then
                RaiseEvent Edit_DONE(SEQ_IDX, False) 'KEINE Änderungen vorgenommen
                Exit Sub
            End If
        End If
        Copy_Array(SEQ_DATA, DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data)
        DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SEQtype.KNX_COMMAND
        RaiseEvent Edit_DONE(SEQ_IDX, True) 'Änderungen vorgenommen
    End Sub
	'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
End Class
