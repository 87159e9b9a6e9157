' Edits the input conditions of the selected trigger: an infrared code, a real-time-clock timer, a
' MIDI event and serial or LAN receive data. Each is packed into a character string or bit field
' on the WorkBuff entry at currINDEX. Control events feed compile routines that read the controls,
' build the packed value and compare it with the stored one; only on a difference do they set
' HasChanged and refresh the list through SHOW_TRIGGER_LIST. Show routines do the reverse. Clear
' buttons write NUL-filled values. OBJECTenable and OBJECTdisable recolour a section's panel to
' signal whether it holds data. Most handlers first call CheckMSG, because a currINDEX of -1 means
' no trigger is selected.
Imports VelvaLin.DMXfaceLIB


Partial Public Class FrmTRIGGERnew
    Inherits System.Windows.Forms.Form

#Region "triggercode: IR  - Infrared & UV control data"
    Private Sub CmdIRclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIRclear.Click
        If CheckMSG() Then Exit Sub
        txtIRCODE.Text = ""
        chkIRrepitition.Checked = False
        ' A cleared IR code is nine NUL characters. The duplicate scan in IR_CAPTURE_IRDATAOK
        ' skips entries whose first character is NUL, so a cleared code never counts as in use.
        Dim CODE As String = New String(Chr(0), 9)
        ' HasChanged and the panel greying happen only when the stored code actually differs, so
        ' clearing an already empty trigger does not mark it modified.
        If WorkBuff(currINDEX).IRCODE <> CODE Then
            WorkBuff(currINDEX).HasChanged = True
            WorkBuff(currINDEX).IRCODE = CODE
            OBJECTdisable(pnlINFRARED)
        End If

        ' The overview and list refresh run even when nothing changed, so the display always
        ' matches the buffer after a clear.
        CREATE_OVERVIEW(currINDEX, OVtypes.INFRARED)
        SHOW_TRIGGER_LIST()
    End Sub

    ''' <summary>
    ''' Returns True after telling the user when currINDEX is -1. Every caller exits at once on
    ''' True, so the code after it can index WorkBuff(currINDEX) without a range check.
    ''' </summary>
    Function CheckMSG() As Boolean
        If currINDEX = -1 Then
            MsgBox("No trigger selected, select trigger first", MsgBoxStyle.Information)
            Return True
        End If
        Return False
    End Function

    Private Sub CmdIRlearn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIRlearn.Click
        If CheckMSG() Then Exit Sub
        Try
            ' Cancels any capture window still open before a new one replaces it. The empty Catch
            ' absorbs the exception raised when IR_CAPTURE does not yet refer to a window.
            IR_CAPTURE.cmdCANCEL.PerformClick()
        Catch ex As Exception
        End Try
        ' The capture window opens at the infrared panel's position. TO_IDX holds the trigger
        ' index this capture is meant for.
        IR_CAPTURE = New frmIR_CMD(pnlINFRARED.Location.X, pnlINFRARED.Location.Y)
        IR_CAPTURE.TO_IDX = currINDEX
        IR_CAPTURE.Show()
    End Sub

    Private Sub IR_CAPTURE_IRDATAOK(ByVal toNUMBER As Integer, ByVal IRCODE As String) Handles IR_CAPTURE.IR_DATA_OK
        Dim hasBeenUsed As String = ""
        Dim CODE_ALREADY_USED As Boolean = False

        ' Leaving early when the code is already on the target trigger keeps the scan below from
        ' reporting the trigger as a duplicate of itself.
        If WorkBuff(toNUMBER).IRCODE = IRCODE Then Exit Sub

        Dim I As Integer = 0
        For I = 0 To WorkBuff.Length - 1
            If Asc(WorkBuff(I).IRCODE(0)) = 0 Then Continue For
            If IRCODE = WorkBuff(I).IRCODE Then
                If hasBeenUsed <> "" Then hasBeenUsed += ","
                ' Trigger numbers in the message are 1-based. Matches at indices 0 and 4 produce "
                ' 1, 5".
                hasBeenUsed += " " + (I + 1).ToString
                CODE_ALREADY_USED = True
            End If
        Next
        ' The warning is informational only; the captured code is still stored on the target
        ' trigger below.
        If CODE_ALREADY_USED Then MsgBox("The captured IR Code is already in use at Trigger: " + hasBeenUsed, MsgBoxStyle.Information)

        If chkIRrepitition.Checked Then 'transfer repetition status
            ' Bit 0 of the first character carries the repetition flag. A first character of &H20
            ' becomes &H21, and the rest of the code is kept by Mid from position 2.
            IRCODE = Chr(Asc(IRCODE(0)) Or &H1I) + Mid(IRCODE, 2)
        End If

        WorkBuff(toNUMBER).IRCODE = IRCODE
        SHOW_TRIGGER_DATA(currINDEX) 'check and ensure that the EDIT pane shows right data
        WorkBuff(toNUMBER).HasChanged = True
        SHOW_TRIGGER_LIST()
    End Sub

    Private Sub ChkIRrepitition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIRrepitition.Click
        If CheckMSG() Then Exit Sub
        Dim IRCODE As String
        Dim TEMP As Integer

        ' Reads the stored code, not the checkbox, so the flag is only applied to a code that
        ' already exists.
        IRCODE = WorkBuff(currINDEX).IRCODE 'valid IR code present ?
        TEMP = Asc(IRCODE(0))
        ' Clearing bit 0 leaves the rest of the first character. If nothing remains, there is no
        ' captured code, and the box is forced back to unchecked.
        Dim TEMP2 As Integer = (TEMP And &HFEI) 'remove bit 0
        If TEMP2 = 0 Then
            chkIRrepitition.Checked = False
            Exit Sub
        End If

        If chkIRrepitition.Checked Then 'update repetition bit
            TEMP2 = TEMP2 Or &H1I
        End If
        ' Example: stored first character &H21 with the box unchecked gives TEMP2 = &H20. That
        ' differs, so it is written back. Checked again, &H21 equals TEMP and nothing is marked
        ' changed.
        If TEMP2 = TEMP Then Exit Sub
        IRCODE = Chr(TEMP2) + Mid(IRCODE, 2)
        WorkBuff(currINDEX).IRCODE = IRCODE
        WorkBuff(currINDEX).HasChanged = True
        SHOW_TRIGGER_LIST()
    End Sub
#End Region 'end of IR  - Infrared & UV control data

#Region "triggercode: RTC - timer / real time clock"
    Private Sub ChkMO_CLICK(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        chkMO.Click, chkDI.Click, chkMI.Click, chkDO.Click, chkFR.Click, chkSA.Click, chkSO.Click
        ' Every weekday box shares this handler, so any click rebuilds the whole timer record
        ' rather than toggling one day.
        COMPILE_RTC_DATA()
    End Sub

    Private Sub TxtDATE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDATE.Leave, txtTIME.Leave
        COMPILE_RTC_DATA()
    End Sub

    Private Sub ChkTIMERenabled_LEAVE(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTIMERenabled.Leave
        COMPILE_RTC_DATA()
    End Sub

    Private Sub ChkTIMERenabled_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTIMERenabled.Click
        COMPILE_RTC_DATA()
    End Sub

    ''' <summary>
    ''' Entering the date or time field switches the timer on and brightens the panel. The entered
    ''' values are only stored when the field is left and COMPILE_RTC_DATA runs.
    ''' </summary>
    Private Sub TxtDATE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDATE.Click, txtTIME.Click
        CREATE_OVERVIEW(currINDEX, OVtypes.RTC_TIMER)
        chkTIMERenabled.Checked = True 'activate by default
        OBJECTenable(pnlRTC)
    End Sub

    ''' <summary>
    ''' This second Click handler only recolours the panel. Storing the enabled state is done by
    ''' ChkTIMERenabled_Click through COMPILE_RTC_DATA.
    ''' </summary>
    Private Sub ChkTIMERenabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTIMERenabled.Click
        If chkTIMERenabled.Checked Then
            OBJECTenable(pnlRTC)
        Else
            OBJECTdisable(pnlRTC)
        End If
    End Sub

    Private Sub CmdRTCclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRTCclear.Click
        Dim I As Integer
        txtDATE.Text = ""
        txtTIME.Text = "XX:XX:XX"
        chkTIMERenabled.Checked = False
        For I = 0 To 6
            chkDAYS(I).Checked = False
        Next
        ' Runs before the selection check below, so with no trigger selected the CheckMSG message
        ' inside COMPILE_RTC_DATA appears and the buffer is left alone.
        COMPILE_RTC_DATA()
        If currINDEX = -1 Then Exit Sub

        ' After the compile, the packed timer data is forced to eight NUL characters, so a cleared
        ' timer stores no register content at all.
        Dim TEMP As String = New String(Chr(0), 8)
        If WorkBuff(currINDEX).TIMER.tmrDATA <> TEMP Then
            WorkBuff(currINDEX).TIMER.tmrDATA = TEMP
            WorkBuff(currINDEX).HasChanged = True
            SHOW_TRIGGER_LIST()
        End If
        OBJECTdisable(pnlRTC)
        CREATE_OVERVIEW(currINDEX, OVtypes.RTC_TIMER)
    End Sub

    Private Sub COMPILE_RTC_DATA()
        ' Trimming happens before the selection check, so the fields are tidied even when there is
        ' nothing to store.
        txtTIME.Text = txtTIME.Text.Trim
        txtDATE.Text = txtDATE.Text.Trim
        If CheckMSG() Then Exit Sub
        Dim cTMR As ClsTRIGGER.ClsTimerData = WorkBuff(currINDEX).TIMER

        cTMR.tmrACTIVE = chkTIMERenabled.Checked
        cTMR.tmrDAYS = ""
        ' Day codes are appended in a fixed two-letter order regardless of click order. For
        ' example, chkMO and chkFR checked gives "MOFR". The code maps chkDI, chkMI, chkDO and
        ' chkSO to TU, WE, TH and SU as written.
        If chkMO.Checked Then cTMR.tmrDAYS &= "MO"
        If chkDI.Checked Then cTMR.tmrDAYS &= "TU"
        If chkMI.Checked Then cTMR.tmrDAYS &= "WE"
        If chkDO.Checked Then cTMR.tmrDAYS &= "TH"
        If chkFR.Checked Then cTMR.tmrDAYS &= "FR"
        If chkSA.Checked Then cTMR.tmrDAYS &= "SA"
        If chkSO.Checked Then cTMR.tmrDAYS &= "SU"
        cTMR.tmrTIME = txtTIME.Text
        cTMR.tmrDATE = txtDATE.Text

        ' REGISTERStoDATA builds the packed string from the fields just set. Its result is
        ' compared with the stored tmrDATA, so HasChanged is raised only when the packed form
        ' really differs.
        Dim TEMP As String = cTMR.REGISTERStoDATA
        ' Copying the fields back to the text boxes shows the user whatever form the conversion
        ' left them in.
        txtTIME.Text = cTMR.tmrTIME 'may be adapted
        txtDATE.Text = cTMR.tmrDATE
        If TEMP <> cTMR.tmrDATA Then
            cTMR.tmrDATA = TEMP 'we have a change on the regs
            WorkBuff(currINDEX).HasChanged = True
            SHOW_TRIGGER_LIST()
        End If
        CREATE_OVERVIEW(currINDEX, OVtypes.RTC_TIMER)
    End Sub
#End Region 'end of RTC - timer / real time clock

#Region "triggercode: MIDI - musical instrument data interface"

    Private Sub CmbMIDIaktion_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMIDIaktion.Leave
        COMPILE_MIDI()
    End Sub
    Private Sub CmbMIDIchannel_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMIDIchannel.Leave
        COMPILE_MIDI()
    End Sub
    Private Sub CmbMIDIvalueA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMIDIvalueA.Leave
        COMPILE_MIDI()
    End Sub

    Private Sub ShowMIDI_DATA()
        Dim TEMP As MIDI_DATA
        ' Layout of the MIDI string: character 0 command, 1 channel, 2 first data byte, optionally
        ' 3 a second data byte.
        Dim cTR As ClsTRIGGER = WorkBuff(currINDEX)
        OBJECTenable(pnlMIDI)
        TEMP.COMMAND = Asc(cTR.MIDI(0))
        ' A command byte of 0 is the cleared state written by CmdMIDIclear. Only the panel and
        ' combo texts are reset here.
        If TEMP.COMMAND = 0 Then 'complete data deleted
            OBJECTdisable(pnlMIDI)
            cmbMIDIaktion.Text = ""
            cmbMIDIvalueA.Text = ""
            cmbMIDIchannel.Text = ""
            Exit Sub
        End If

        TEMP.CHANNEL = Asc(cTR.MIDI(1))
        TEMP.DATA1 = Asc(cTR.MIDI(2))
        If Len(cTR.MIDI) = 4 Then TEMP.DATA2 = Asc(cTR.MIDI(3))
        If TEMP.DATA2 = -1 Then TEMP.DATA2 = 0
        ' Channels 0 to 15 are shown 1-based. Any higher value, including the 255 that
        ' COMPILE_MIDI stores for an empty or zero channel, is shown as all channels.
        If TEMP.CHANNEL < 16 Then
            cmbMIDIchannel.Text = "CH " & ((TEMP.CHANNEL + 1.ToString))
        Else
            cmbMIDIchannel.Text = "All Channels"
        End If
        ' Matches the whole command byte, so only exactly 144, 128 and 192 are named.
        ' MIDI_TO_STRING instead masks the low nibble before matching.
        Select Case TEMP.COMMAND
            Case 144
                cmbMIDIaktion.Text = "Note on"
                cmbMIDIvalueA.Text = MIDItoNOTE(TEMP.DATA1)
            Case 128
                cmbMIDIaktion.Text = "Note off"
                cmbMIDIvalueA.Text = MIDItoNOTE(TEMP.DATA1)
            Case 192
                cmbMIDIaktion.Text = "Program Change"
                ' Program numbers are stored 0-based and shown 1-based: a stored 4 appears as "PG
                ' 5".
                cmbMIDIvalueA.Text = "PG " & (TEMP.DATA1 + 1).ToString
            Case Else
                cmbMIDIaktion.Text = ""
                cmbMIDIvalueA.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Refills the value combo with 128 choices for the chosen action: note names via MIDItoNOTE
    ''' for note on or off, program entries for program change. An action text that matches none of
    ''' the cases leaves label and list untouched.
    ''' </summary>
    Private Sub CmbAKTIONfill(ByVal MIDIaktion As String)
        Select Case MIDIaktion
            Case "Note On"
                lbMIDIvalueA.Text = "Note / Key"
                cmbMIDIvalueA.Items.Clear()
                cmbMIDIvalueA.Text = ""
                For I As Integer = 0 To 127
                    cmbMIDIvalueA.Items.Add(MIDItoNOTE(I))
                Next
            Case "Note Off"
                lbMIDIvalueA.Text = "Note / Key"
                cmbMIDIvalueA.Items.Clear()
                cmbMIDIvalueA.Text = ""
                For I As Integer = 0 To 127
                    cmbMIDIvalueA.Items.Add(MIDItoNOTE(I))
                Next
            Case "Program Change"
                lbMIDIvalueA.Text = "Program Number"
                cmbMIDIvalueA.Items.Clear()
                cmbMIDIvalueA.Text = ""
                For I As Integer = 0 To 127
                    cmbMIDIvalueA.Items.Add("PG " & (I + 1.ToString))
                Next
            Case Else
        End Select
    End Sub

    Function MIDI_TO_STRING(ByVal INDATA As String)
        ' Strings shorter than three characters, and a command nibble of 0, give an empty
        ' description, so cleared MIDI data lists as nothing.
        If INDATA.Length < 3 Then Return ""
        Dim CHANNEL As Byte = Asc(INDATA(1))
        Dim RESULT As String = ""
        If CHANNEL = 255 Then
            RESULT = "All Channels" & vbTab
        Else
            RESULT = "Channel:" & (CHANNEL + 1).ToString & vbTab
        End If
        ' Only the upper nibble selects the command. For example, &H93 is described as note on
        ' just like &H90. Other commands produce only the channel part followed by a tab.
        Dim COMMAND As Integer = Asc(INDATA(0)) And &HF0I
        Select Case COMMAND
            Case 0
                Return ""
            Case &H80I
                RESULT += "Note " & MIDItoNOTE(Asc(INDATA(2))) & " off"
            Case &H90I
                RESULT += "Note " & MIDItoNOTE(Asc(INDATA(2))) & " on"
            Case &HC0I
                RESULT += "Program Change " & (Asc(INDATA(2)) + 1).ToString
        End Select
        Return RESULT
    End Function

    Private Sub CmbMIDIaktion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMIDIaktion.Click
        CmbAKTIONfill(cmbMIDIaktion.SelectedItem)
        OBJECTenable(pnlMIDI)
    End Sub

    Private Sub CmdMIDIclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMIDIclear.Click
        If CheckMSG() Then Exit Sub
        ' Three NUL characters put a command byte of 0 in front, which ShowMIDI_DATA and
        ' MIDI_TO_STRING both treat as cleared. Unlike the IR clear, HasChanged is set even if the
        ' data was already empty.
        WorkBuff(currINDEX).MIDI = New String(Chr(0), 3)
        WorkBuff(currINDEX).HasChanged = True
        SHOW_TRIGGER_LIST()
        OBJECTdisable(pnlMIDI)
        cmbMIDIvalueA.Text = ""
        cmbMIDIchannel.Text = ""
        cmbMIDIaktion.Text = ""
    End Sub

    Private Sub CmdMIDIlastRECEIVED_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMIDIlastRECEIVED.Click
        If CheckMSG() Then Exit Sub
        ' Fetches the last MIDI event received by the connected device into lastMIDIevent. An
        ' empty string or a NUL command byte both mean nothing usable arrived.
        DMXFACEconsole.DMXface.GET_MIDIlastEvent(lastMIDIevent)
        If lastMIDIevent = "" Then
            MsgBox("No MIDI data available", MsgBoxStyle.Information)
            Exit Sub
        End If
        If Asc(lastMIDIevent(0)) = 0 Then
            MsgBox("No MIDI data available", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The received event is stored as delivered, including any fourth byte, then shown through
        ' ShowMIDI_DATA.
        WorkBuff(currINDEX).MIDI = lastMIDIevent
        WorkBuff(currINDEX).HasChanged = True
        ShowMIDI_DATA()
        OBJECTenable(pnlMIDI)
    End Sub

    Private Sub CmbMIDIaktion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMIDIaktion.Click
        ' The overview is drawn before the selection check, so it runs even when currINDEX is -1.
        CREATE_OVERVIEW(currINDEX, OVtypes.MIDI)
        If CheckMSG() Then Exit Sub
        OBJECTenable(pnlMIDI)
    End Sub
    Private Sub CmbMIDIchannel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMIDIchannel.Click
        CREATE_OVERVIEW(currINDEX, OVtypes.MIDI)
        If CheckMSG() Then Exit Sub
        OBJECTenable(pnlMIDI)
    End Sub

    Private Sub CmbMIDIvalueA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMIDIvalueA.Click
        CREATE_OVERVIEW(currINDEX, OVtypes.MIDI)
        If CheckMSG() Then Exit Sub
        OBJECTenable(pnlMIDI)
    End Sub

    Private Sub COMPILE_MIDI()
        If CheckMSG() Then Exit Sub

        ' Action and value are upper-cased before matching, so the tests below compare against
        ' upper-case text. Both must be filled or nothing is stored.
        cmbMIDIaktion.Text = cmbMIDIaktion.Text.Trim.ToUpper
        cmbMIDIchannel.Text = cmbMIDIchannel.Text.Trim
        cmbMIDIvalueA.Text = cmbMIDIvalueA.Text.Trim.ToUpper
        If cmbMIDIaktion.Text = "" Then Exit Sub
        If cmbMIDIvalueA.Text = "" Then Exit Sub

        Dim TEMP As MIDI_DATA
        Dim MIDI As String
        If cmbMIDIchannel.Text = "" Then
            TEMP.CHANNEL = 255
        Else
            ' The parsed channel is masked to 7 bits. A result of 0 means all channels (255); any
            ' other is made 0-based, so if ToInteger yields 3 the stored channel is 2.
            TEMP.CHANNEL = ToInteger(cmbMIDIchannel.Text, 0, Integer.MaxValue, 0, True) And &H7FI
            If TEMP.CHANNEL = 0 Then
                TEMP.CHANNEL = 255
            Else
                TEMP.CHANNEL -= 1
            End If
        End If

        ' Anything not recognised as on or off falls through to program change. Its number is
        ' parsed from the value text and made 0-based.
        If (InStr(cmbMIDIaktion.Text, "NOTE ON") Or InStr(cmbMIDIaktion.Text, "ON")) Then
            TEMP.COMMAND = &H90I
            TEMP.DATA1 = NOTEtoMIDI(cmbMIDIvalueA.Text)
        ElseIf (InStr(cmbMIDIaktion.Text, "NOTE OFF") Or InStr(cmbMIDIaktion.Text, "OFF")) Then
            TEMP.COMMAND = &H80I
            TEMP.DATA1 = NOTEtoMIDI(cmbMIDIvalueA.Text)
        Else
            TEMP.COMMAND = &HC0I
            TEMP.DATA1 = ToInteger((cmbMIDIvalueA.Text), 0, Integer.MaxValue, 0, True) - 1
        End If
        ' Masks the data byte to 0–127. A program number parsed as 0 becomes -1 and ends up as
        ' 127.
        TEMP.DATA1 = TEMP.DATA1 And &H7FI
        ' Only three characters are built, so a fourth byte taken from a received event is dropped
        ' when the record is recompiled.
        MIDI = Chr(TEMP.COMMAND) + Chr(TEMP.CHANNEL) + Chr(TEMP.DATA1)
        If MIDI <> WorkBuff(currINDEX).MIDI Then
            WorkBuff(currINDEX).MIDI = MIDI
            SHOW_TRIGGER_LIST()
            SHOW_TRIGGER_DATA(currINDEX) 'check and ensure that the EDIT pane shows right data
            WorkBuff(currINDEX).HasChanged = True
        End If
        CREATE_OVERVIEW(currINDEX, FrmTRIGGERnew.OVtypes.MIDI)
    End Sub

#End Region 'end of MIDI - musical instrument data interface

#Region "OBJECTdisable"
    ''' <summary>
    ''' Only colours change, chosen by name prefix: cmd and chk controls get white text, and other
    ''' controls get a white background. Controls with a DarkSlateGray background keep it and only
    ''' switch text colour. Enabled is never touched, so the controls stay usable either way.
    ''' </summary>
    Private Sub OBJECTenable(ByVal OBJ As Object)
        For Each CTL As Control In OBJ.controls
            If Mid(CTL.Name, 1, 3) = "cmd" Then
                CTL.ForeColor = Color.White
            ElseIf Mid(CTL.Name, 1, 3) = "chk" Then
                CTL.ForeColor = Color.White
            Else
                If CTL.BackColor <> Color.DarkSlateGray Then
                    CTL.BackColor = Color.White
                    CTL.ForeColor = Color.Black
                Else
                    CTL.ForeColor = Color.White
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of OBJECTenable. It greys text and backgrounds to show that a section holds no data,
    ''' without disabling any control.
    ''' </summary>
    Private Sub OBJECTdisable(ByVal OBJ As Object)
        For Each CTL As Control In OBJ.controls
            If Mid(CTL.Name, 1, 3) = "cmd" Then
                CTL.ForeColor = Color.LightGray
            ElseIf Mid(CTL.Name, 1, 3) = "chk" Then
                CTL.ForeColor = Color.Black
            Else
                CTL.ForeColor = Color.LightGray
                If CTL.BackColor <> Color.DarkSlateGray Then
                    CTL.BackColor = Color.Gray
                Else
                    CTL.ForeColor = Color.Black
                End If
            End If
        Next
    End Sub
#End Region 'end of OBJECTdisable

#Region "triggercode: RS232 - rs232 port 1"
    ''' <summary>
    ''' Shares one handler across every socket, port, wildcard and longer-receive box, so any click
    ''' re-derives both bit fields for the trigger.
    ''' </summary>
    Private Sub ChkSERIALPORT1_CheckedChanged(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles chkSOCKET2.Click, chkSOCKET3.Click, _
                                              chkSOCKET4.Click, chkSOCKET5.Click, _
                                              chkSOCKET6.Click, chkSOCKET7.Click, chkSERIALPORT1.Click, _
                                              chkSERIALPORT2.Click, chkLONGER_RX.Click, chkWILDCARD.Click

        'If shift key down all sockets are selected/ deselected together
        If InStr(sender.name, "SOCKET") And My.Computer.Keyboard.ShiftKeyDown Then
            ' Setting Checked in code does not raise Click, so mirroring the state onto the other
            ' boxes does not re-enter this handler.
            Dim DATA As Boolean = sender.checked
            chkSOCKET2.Checked = DATA
            chkSOCKET3.Checked = DATA
            chkSOCKET4.Checked = DATA
            chkSOCKET5.Checked = DATA
            chkSOCKET6.Checked = DATA
            chkSOCKET7.Checked = DATA
        End If

        'If shift key down both SERIALPORTS are selected/ deselected together
        If InStr(sender.name, "SERIALPORT") And My.Computer.Keyboard.ShiftKeyDown Then
            Dim DATA As Boolean = sender.checked
            chkSERIALPORT1.Checked = DATA
            chkSERIALPORT2.Checked = DATA
        End If

        ChkSERIALboxesCANGED()
    End Sub

    Private Sub ChkSERIALboxesCANGED()
        If CheckMSG() Then Exit Sub
        ' GET_SOCKET_BYTES writes the new values straight into the trigger's fields through ByRef
        ' and reports whether either one changed.
        If GET_SOCKET_BYTES(WorkBuff(currINDEX).COM_SELECT, WorkBuff(currINDEX).LAN_SOCKET) Then _
            WorkBuff(currINDEX).HasChanged = True
        SHOW_TRIGGER_LIST()
    End Sub

    ''' <summary>
    ''' COM_SELECT bits: 1 port 1, 2 port 2, 4 any socket selected, &amp;H40 longer receive,
    ''' &amp;H80 wildcard. LAN_SOCKET uses bits &amp;H02 to &amp;H40 for sockets 2 to 7. Example:
    ''' port 1, socket 3 and wildcard give COM_SELECT &amp;H85 and LAN_SOCKET 4.
    ''' </summary>
    Private Function GET_SOCKET_BYTES(ByRef currCOM_SELECT_BYTE As Integer, ByRef currLAN_SOCKET_BYTE As Integer) As Boolean
        Dim cCOM_SELECT_BYTE As Integer = 0
        Dim cLAN_SOCKET_BYTE As Integer = 0
        Dim HAS_CHANGED As Boolean = False

        If chkSERIALPORT1.Checked Then cCOM_SELECT_BYTE += 1
        If chkSERIALPORT2.Checked Then cCOM_SELECT_BYTE += 2
        If chkWILDCARD.Checked Then cCOM_SELECT_BYTE += &H80I
        If chkLONGER_RX.Checked Then cCOM_SELECT_BYTE += &H40I

        If chkSOCKET2.Checked Then cLAN_SOCKET_BYTE += 2
        If chkSOCKET3.Checked Then cLAN_SOCKET_BYTE += 4
        If chkSOCKET4.Checked Then cLAN_SOCKET_BYTE += 8
        If chkSOCKET5.Checked Then cLAN_SOCKET_BYTE += &H10I
        If chkSOCKET6.Checked Then cLAN_SOCKET_BYTE += &H20I
        If chkSOCKET7.Checked Then cLAN_SOCKET_BYTE += &H40I
        ' Bit 2 of the port byte is derived, never set by its own box, so it always agrees with
        ' whether any socket bit is present.
        If cLAN_SOCKET_BYTE > 0 Then cCOM_SELECT_BYTE += 4
        If currCOM_SELECT_BYTE <> cCOM_SELECT_BYTE Then
            currCOM_SELECT_BYTE = cCOM_SELECT_BYTE
            HAS_CHANGED = True
        End If

        If currLAN_SOCKET_BYTE <> cLAN_SOCKET_BYTE Then
            currLAN_SOCKET_BYTE = cLAN_SOCKET_BYTE
            HAS_CHANGED = True
        End If
        Return HAS_CHANGED
    End Function

    Private Sub TxtRS232byte0_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtxtRS232.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_RS232()
    End Sub

    Private Sub DtxtRS232_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtxtRS232.KeyDown
        If currINDEX = -1 Then Exit Sub
        If My.Computer.Keyboard.CtrlKeyDown Then
            ' Ctrl+C copies the trigger's raw serial string into the form's own RS232clipboard
            ' field, not the system clipboard. Ctrl+V applies it only if something was copied
            ' before.
            If e.KeyCode = Keys.C Then RS232clipboard = WorkBuff(currINDEX).SERIAL

            If e.KeyCode = Keys.V Then
                If RS232clipboard <> "" Then
                    Clipboard.Clear()
                    WorkBuff(currINDEX).SERIAL = RS232clipboard
                    WorkBuff(currINDEX).HasChanged = True
                    SHOW_TRIGGER_LIST()
                    SHOW_SERIAL_DATA()
                End If
            End If
        End If
    End Sub

    Private Sub CmdRS232CLEAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRS232CLEAR.Click
        If CheckMSG() Then Exit Sub
        For I As Integer = 0 To txtRS232byte.Count - 1
            txtRS232byte(I).Text = ""
        Next
        ' Overwriting with NULs of the same length makes the count byte 0, which SHOW_SERIAL_DATA
        ' treats as no data. The port byte is reset to COM1 only, and the socket byte is left as
        ' it was.
        Dim SERIALdata As String = New String(Chr(0), WorkBuff(currINDEX).SERIAL.Length)
        If WorkBuff(currINDEX).SERIAL <> SERIALdata Then
            WorkBuff(currINDEX).SERIAL = SERIALdata
            WorkBuff(currINDEX).HasChanged = True
            WorkBuff(currINDEX).COM_SELECT = 1 'set default to COM1 only
            SHOW_TRIGGER_LIST()
        End If
        OBJECTdisable(pnlRS232)
    End Sub

    ''' <summary>
    ''' Clears only the boxes and greys the panel. The trigger's stored serial data is not changed.
    ''' </summary>
    Private Sub Clear_SERIAL_DATA()
        For I As Integer = 0 To txtRS232byte.Count - 1
            txtRS232byte(I).Text = ""
        Next
        OBJECTdisable(pnlRS232)
    End Sub

    ''' <summary>
    ''' Shows the serial data of the current trigger: the port and socket boxes from COM_SELECT and
    ''' LAN_SOCKET (the inverse of GET_SOCKET_BYTES), and one byte per box after the count byte,
    ''' as decimal or, with RS232HEXMODE, as hex. A count of zero shows the panel disabled.
    ''' </summary>
    Private Sub SHOW_SERIAL_DATA()
        If currINDEX = -1 Then Exit Sub
        With WorkBuff(currINDEX)
            chkSERIALPORT1.Checked = (.COM_SELECT And 1) <> 0
            chkSERIALPORT2.Checked = (.COM_SELECT And 2) <> 0
            chkLONGER_RX.Checked = (.COM_SELECT And &H40I) <> 0
            chkWILDCARD.Checked = (.COM_SELECT And &H80I) <> 0
            chkSOCKET2.Checked = (.LAN_SOCKET And 2) <> 0
            chkSOCKET3.Checked = (.LAN_SOCKET And 4) <> 0
            chkSOCKET4.Checked = (.LAN_SOCKET And 8) <> 0
            chkSOCKET5.Checked = (.LAN_SOCKET And &H10I) <> 0
            chkSOCKET6.Checked = (.LAN_SOCKET And &H20I) <> 0
            chkSOCKET7.Checked = (.LAN_SOCKET And &H40I) <> 0
            ' The first character is the byte count. The second guard stops a count larger than
            ' the stored string from indexing past its end: Chr(5)+"AB" fills only two boxes.
            Dim LENGTH As Integer = Asc(.SERIAL(0))
            For I As Integer = 0 To txtRS232byte.Count - 1
                If I < LENGTH And I + 1 < .SERIAL.Length Then
                    txtRS232byte(I).Text = VISIBLEofASCII(Asc(.SERIAL(I + 1)), RS232HEXMODE)
                Else
                    txtRS232byte(I).Text = ""
                End If
            Next
            If LENGTH > 0 Then OBJECTenable(pnlRS232) Else OBJECTdisable(pnlRS232)
        End With
    End Sub

    Private Sub TxtRS232byte0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtxtRS232.Click
        ' The clicked box's position, taken from its name through ToInteger, becomes the start
        ' position for CmdRS232INPUTbySTRING.
        RS232txtPOS = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        CREATE_OVERVIEW(currINDEX, OVtypes.RS232)
        If CheckMSG() Then Exit Sub
        OBJECTenable(pnlRS232)
    End Sub

    Private Sub COMPILE_RS232()
        If CheckMSG() Then Exit Sub
        Dim HAS_CHANGED As Boolean = False
        'get com and/or sockets
        HAS_CHANGED = GET_SOCKET_BYTES(WorkBuff(currINDEX).COM_SELECT, WorkBuff(currINDEX).LAN_SOCKET)
        ' Seventeen bytes: index 0 holds the count, 1 to 16 the data. The loop therefore reads
        ' sixteen boxes.
        Dim TEMP(16) As Byte
        Dim length As Integer = 0
        For I As Integer = 0 To TEMP.Length - 2
            txtRS232byte(I).Text = txtRS232byte(I).Text
            ' Empty boxes are skipped and later ones move up, closing gaps. With boxes 0 and 2
            ' filled and 1 empty, the count is 2 and the bytes come from boxes 0 and 2 in that
            ' order.
            If txtRS232byte(I).Text = "" Then Continue For
            TEMP(length + 1) = ASCIIofVISIBLE(txtRS232byte(I).Text)
            length += 1
        Next
        TEMP(0) = length
        Dim SERIAL As String = ""
        ' The string is count plus data, length+1 characters. No boxes filled gives a single
        ' character with value 0.
        For I As Integer = 0 To length
            SERIAL += Chr(TEMP(I))
        Next
        If SERIAL <> WorkBuff(currINDEX).SERIAL Then
            WorkBuff(currINDEX).SERIAL = SERIAL
            HAS_CHANGED = True
        End If
        ' The socket and data changes are combined, so one refresh covers an edit of either.
        If HAS_CHANGED Then
            WorkBuff(currINDEX).HasChanged = True
            SHOW_TRIGGER_LIST()
            SHOW_TRIGGER_DATA(currINDEX) 'check and ensure that the EDIT pane shows right data
            CREATE_OVERVIEW(currINDEX, OVtypes.RS232)
        End If
    End Sub

    Private Sub CmdRS232INPUTbySTRING_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRS232INPUTbySTRING.Click
        If currINDEX = -1 Then Exit Sub
        Dim INPUTstring As String = InputBox("Enter string data", "RS232 by String")
        If INPUTstring = "" Then Exit Sub
        ' The entered text is cut to the boxes left from RS232txtPOS onward. With sixteen boxes
        ' and a start position of 10, at most six characters are kept.
        INPUTstring = Mid(INPUTstring, 1, txtRS232byte.Count - RS232txtPOS)
        For I As Integer = 0 To INPUTstring.Length - 1
            ' Each character goes into its own box. COMPILE_RS232 then turns the box contents into
            ' bytes and stores them.
            txtRS232byte(I + RS232txtPOS).Text = INPUTstring(I)
        Next
        COMPILE_RS232()
    End Sub
#End Region 'end of RS232 - rs232 port 1

End Class
