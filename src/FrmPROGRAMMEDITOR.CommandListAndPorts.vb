' Filters the command picker against typed text and writes port selections back into the program
' text buffer. CREATE_COMMAND_LIST fills lstSELECT from COMMAND_ABC through CHECKcode;
' PORT_inputDONE runs on PORTinput's PORTSTATE_OK, fills the cell named by the sender, then
' redraws.
Imports SPaL.FADERcontrol
Imports AxWMPLib
Imports System
Imports System.Runtime.InteropServices.Marshal

Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form

    ' UMSETZUNG DES PROGRAMMTEXTES IN ARRAY(PROGRAM)

    '/*********** Programm Pointer*******/

    Private Sub CREATE_COMMAND_LIST(ByVal CURRENT_TEXT As String)
        lstSELECT.Items.Clear()
        For Each STR As String In COMMAND_ABC
            Dim k As COMPARE_RESULT = CHECKcode(CURRENT_TEXT, STR)

            ' Any nonzero result counts as a match; a full match also becomes the selection, so a
            ' later full match overrides an earlier one.
            If k <> 0 Then
                lstSELECT.Items.Add(STR)
                If k = COMPARE_RESULT.FULL_MATCH Then lstSELECT.SelectedIndex = lstSELECT.Items.Count - 1
            End If
        Next STR
        If lstSELECT.Items.Count = 1 Then lstSELECT.SelectedIndex = 0
        ' With no match, every command is listed unselected instead of leaving the list empty.
        If lstSELECT.Items.Count < 1 Then ' no match
            For Each STR2 As String In COMMAND_ABC
                lstSELECT.Items.Add(STR2)
                lstSELECT.SelectedIndex = -1
            Next STR2
        End If

    End Sub

    'Zeilenindex, feldindex
    Public Sub PORT_inputDONE(ByRef INDEX_OBJECT As Object, ByVal PORTBYTE As UInt32, ByVal iMASK As UInt32, ByVal PORTSTRING As String) Handles PORTinput.PORTSTATE_OK
        ' Each index is one character of the sender's name, so only 0 to 9; name "123" with
        ' PROG_POINTER 10 gives Ri 11, Zi 2, Si 3.
        Dim Ri As Integer = Val(INDEX_OBJECT.name(0))
        Ri += PROG_POINTER
        Dim Zi As Integer = Val(INDEX_OBJECT.name(1))
        Dim Si As Integer = Val(INDEX_OBJECT.name(2))

        ' An empty port string is stored as the text "no change".
        If PORTSTRING = "" Then
            TEXT_BUFFER(Ri).TEXT(Zi, Si).Text = "no change"

        Else
            TEXT_BUFFER(Ri).TEXT(Zi, Si).Text = PORTSTRING
        End If
        TEXT_BUFFER(Ri).HasChanged = True

        SHOW_PROGRAM_BLOCK()
        PROGRAMM_LISTE_NEU(Ri)

    End Sub
End Class
