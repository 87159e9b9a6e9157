' Covers the scene-editing side of the console form: which block of DMX channels the sixteen
' faders show, converting timer, sequence and output-port settings between the controls and
' DMXFACEconsole.DMXface.currentSCENE, and refreshing status lights. Every editor writes straight
' into currentSCENE, and the Show routines read it back, so a save step such as
' CompileTimerSettings ends by calling ShowTimerSettings to show the stored result. CHgroup and
' DMXgroup together decide which channels the faders map to through GetChannelIndex. While
' TEXTmode is set, a port or timer button click inserts that object's code into text instead of
' acting. BLINDmode keeps edits in the scene without switching hardware, and a periodic tick
' blinks each mode indicator.
Imports System.Threading
Imports SPaL_FADERcontrol
Imports System.Runtime.InteropServices

Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form

    Private Sub SHOW_DMXGROUP(newGROUP As Integer, ByVal shift As Boolean, ByVal ctrl As Boolean)
        'SHOW GROUP OF CHANNELS
        Dim INDEX As Integer = newGROUP
        ' Any group number other than 1 or 2, including negatives, falls back to group 0.
        Select Case INDEX
            Case 1
                DMXgroup = 1
            Case 2
                DMXgroup = 2
            Case Else
                DMXgroup = 0
        End Select
        ' Fader 15 is the last fader of the current sixteen-channel bank, so if its channel lies
        ' past the limit, the bank is reset to the first one.
        If GetChannelIndex(15) > DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then   'CHECK! IF CHANNEL GROUP SELECTED THAT EXCEEDS CHANNEL LIMIT
            CHgroup = 0                                  'SELECT FIRST GROUP OF CHANNELS
            CG(0).Checked = True
        End If
        '
        If shift Then
            ' Each group spans 224 channels. With Shift, every channel of the group is flagged for
            ' storing and takes its live DMX value.
            Dim startI As Integer = DMXgroup * 224
            Dim ENDE As Integer = startI + 223
            Dim I As Integer
            For I = startI To ENDE
                If I >= DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then Exit For
                DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(I) = 1
                DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(I) = DMXFACEconsole.DMXface.DMX_Channels(I).VALUE
            Next
            txtINFO.Text = "Channels " & (startI + 1) & " to " & I & " activated"
        End If
        'FRESS OF SELECTED CHANNELS IF CTRL
        If ctrl Then
            'CHANGE NEW STORE FLAGS
            Dim startI As Integer = DMXgroup * 224
            Dim ENDE As Integer = startI + 223
            Dim I As Integer
            For I = startI To ENDE
                If I >= DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then Exit For
                DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(I) = 0
            Next
            txtINFO.Text = "Channels " & (startI + 1) & " to " & I & " released"
        End If
        'SHOW CHANNEL BUTTONS (C#1-C#224)
        SHOWchannelGROUPS()
        'SHOW CHANNEL VALUES FOR NEW CHANNEL FADER GROUP 
        SHOW_DMX_Channel_Data()
        'SHOW ACTIVE CHANNEL GROUPS
        SHOW_ACTIVEchannelGROUPS(False)
    End Sub

    ''' <summary>
    ''' Maps a fader position to an absolute channel: fader 15 in bank 2 of group 1 gives 15 + 2*16
    ''' + 1*224 = 271.
    ''' </summary>
    Private Function GetChannelIndex(ByVal FaderIndex As Integer) As Integer
        'get channel index value from selected fader
        Return FaderIndex + CHgroup * 16 + DMXgroup * 224
    End Function


    ''' <summary>
    ''' Refreshes the sixteen value labels and marks the faders whose channel is flagged for storing
    ''' in the scene.
    ''' </summary>
    Private Sub LbVALUES_SHOW()
        Try
            For I As Integer = 0 To 15
                Dim CH As Integer = GetChannelIndex(I)
                lbVALUE(I).Text = DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(CH).ToString
                'SHOW CHANNEL CTRL STATE IN SCENE STORE
                If DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(CH) = 1 Then
                    pnlFADER(I).BackgroundImage = My.Resources.FADER_ON7
                Else
                    pnlFADER(I).BackgroundImage = Nothing
                End If
                ' Lets the form repaint between faders. Any exception ends the refresh without a
                ' message.
                Application.DoEvents()
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Clears every timer control first, so a scene with no timer leaves them blank.
    ''' </summary>
    Private Sub ShowTimerSettings()
        Dim SCENE As ClsSCENE = DMXFACEconsole.DMXface.currentSCENE
        ShowTIMERbuttons()
        lstTIMERcalls.Items.Clear()
        txtTIMERtime.Text = ""
        txtTIMERruns.Text = ""
        chkTIMERoverride.Checked = False
        chkTIMERaudio.Checked = False
        chkTIMERimmediate.Checked = False
        ' A hold time of 65535 or more means no timer, so the remaining fields stay empty.
        If SCENE.TIMERholdtime >= 65535 Then
            Exit Sub
        End If
        ShowTIMERtime(txtTIMERtime.Text, SCENE.TIMERholdtime)
        'SHOW OBJECT START SCENE CALLS
        If SCENE.TIMERaction > 0 Then
            ' Slot 0 is always shown when a timer action exists. Further slots are listed only
            ' when bit 1 (loop) of TIMER_CTRL is set. Slots holding 65535 are empty.
            If SCENE.TIMER_CALL_OBJECTS(0) <> 65535 Then lstTIMERcalls.Items.Add(OBJECTtoTEXT(SCENE.TIMER_CALL_OBJECTS(0), False, "", False))
            If (SCENE.TIMER_CTRL And 1) <> 0 Then
                For I As Integer = 1 To SCENE.TIMER_CALL_OBJECTS.Count - 1
                    If SCENE.TIMER_CALL_OBJECTS(I) <> 65535 Then lstTIMERcalls.Items.Add(OBJECTtoTEXT(SCENE.TIMER_CALL_OBJECTS(I), False, "", False))
                Next
            End If
        End If
        ' With the loop bit clear, the run count is not shown and the text reads ONE TIME.
        If (SCENE.TIMER_CTRL And 1) <> 0 Then
            SHOW_TIMER_RUNS(SCENE.TIMER_RUNS, txtTIMERruns.Text)
        Else
            txtTIMERruns.Text = "ONE TIME"
        End If
        ' Bit 2 of TIMER_CTRL marks immediate call, and bit 4 marks override.
        If (SCENE.TIMER_CTRL And 2) <> 0 Then chkTIMERimmediate.Checked = True Else chkTIMERimmediate.Checked = False
        If (SCENE.TIMER_CTRL And 4) <> 0 Then chkTIMERoverride.Checked = True Else chkTIMERoverride.Checked = False
        'SHOW AUDIOTRIGGER STATE
        If DMXFACEconsole.DMXface.currentSCENE.AUDIOtrigger > 0 Then chkTIMERaudio.Checked = True Else chkTIMERaudio.Checked = False
        '
        SHOW_SEQUENCE()
        SCENE = Nothing
    End Sub
    ''' <summary>
    ''' Writes the timer controls back into currentSCENE. It returns True when the user cancels at a
    ''' prompt, so the caller can abort, and False otherwise.
    ''' </summary>
    Private Function CompileTimerSettings() As Boolean
        Dim SCENE As ClsSCENE = DMXFACEconsole.DMXface.currentSCENE
        'SET OBJECTS IN SLIST[] X
        If SCENE.TIMERaction > 0 Then
            Dim CALL_NUMBER As Integer = 0

            ' This array is handed to TEXTtoOBJECT along with the "S" keyword for each list entry.
            Dim SCN() As ObjectNr = {4095, 0, 4096}
            'DEFINE LOOKUP KEY WORDS TO CONVERT
            Dim KEYstring As String = ""
            'CLEAR CALL OBJECTS
            DMXFACEconsole.DMXface.currentSCENE.CLEAR_CALLS()

            ' At most 20 list entries are read. Blank entries and text that converts to 65535 are
            ' skipped, and valid objects are packed from slot 0 after CLEAR_CALLS.
            For I As Integer = 0 To lstTIMERcalls.Items.Count - 1
                If I = 20 Then Exit For
                If lstTIMERcalls.Items(I) = "" Then Continue For
                Dim CALLobj As ObjectNr = TEXTtoOBJECT(lstTIMERcalls.Items(I), KEYstring, "", SCN, "S", False)
                Dim OBJ_index As UShort = CALLobj
                If OBJ_index <> 65535 Then
                    SCENE.TIMER_CALL_OBJECTS(CALL_NUMBER) = OBJ_index
                    CALL_NUMBER += 1
                End If
            Next
            'SHOW EXISTING OBJECTS
            lstTIMERcalls.Items.Clear()
            ' The list is rebuilt from the stored objects, so it shows only what was accepted, in
            ' its converted text form.
            For I As Integer = 0 To SCENE.TIMER_CALL_OBJECTS.Count - 1
                If SCENE.TIMER_CALL_OBJECTS(I) = 65535 Then Continue For
                lstTIMERcalls.Items.Add(OBJECTtoTEXT(SCENE.TIMER_CALL_OBJECTS(I), False, "", False))
            Next
        Else
            'NO TIMER OPERATION SELECTED BUT CALLS LISTED
            'CLEAR TIMER VALUES
            lstTIMERcalls.Items.Clear()
            txtTIMERruns.Text = ""
            txtTIMERtime.Text = ""
            chkTIMERaudio.Checked = False
            chkTIMERimmediate.Checked = False
            chkTIMERoverride.Checked = False
        End If
        ' TIMER_CTRL is rebuilt from zero on every save, so old bits never carry over.
        SCENE.TIMER_RUNS = GET_TIMER_RUNS(txtTIMERruns.Text)
        'CHECK AND ADD CONTROL ATTRIBUTES TO TIMER CONTROL VALUE
        SCENE.TIMER_CTRL = 0
        'ADD LOOP OBJECT OPERATION ATTRIBUTE IF OPERATION OF MORE THAN ONE TIME
        If lstTIMERcalls.Items.Count > 1 Or SCENE.TIMER_RUNS > 1 Then SCENE.TIMER_CTRL = SCENE.TIMER_CTRL Or 1
        'ADD CALL SCENE IMMEDIATE ATTRIBUTE
        If chkTIMERimmediate.Checked Then SCENE.TIMER_CTRL = SCENE.TIMER_CTRL Or 3
        'ADD OVERRIDE ATTRIBUTE
        If chkTIMERoverride.Checked Then SCENE.TIMER_CTRL = SCENE.TIMER_CTRL Or 5
        'EVALUATE TIME TO SECONDS AND TRANSMIT TO SCENEobject AS 65535 VALUES
        If SCENE.TIMERaction > 0 Then
            'READ ANY VALUES IN LIST OF CALLS
            If lstTIMERcalls.Items.Count = 0 Then
                ' Cancel leaves the scene partly updated and returns True. OK clears the timer and
                ' redisplays it.
                If lstTIMERcalls.Items.Count = 0 Then
                    If MsgBox("Timer selected for setting, but no timer calls listed !" & vbCrLf &
                      "OK: Continue and clear timer settings" & vbCrLf &
                      "Cancel: Abort to change settings", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                        Return True
                    Else
                        DMXFACEconsole.DMXface.currentSCENE.CLEAR_TIMER()
                        ShowTimerSettings()
                    End If
                End If
            Else
                ' The hold time is read from the text box only when at least one call is listed.
                ReadTIMERtime(txtTIMERtime.Text, SCENE.TIMERholdtime)
            End If
        Else
            If lstTIMERcalls.Items.Count > 0 And SCENE.TIMERnumber = 0 Then
                If MsgBox("No timer to set selected but calls are listed !" & vbCrLf &
                      "OK: Continue and clear timer settings" & vbCrLf &
                      "Cancel: Abort to change settings", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    Return True
                Else
                    SCENE.CLEAR_TIMER()
                    ShowTimerSettings()
                End If
            End If
        End If
        ' The audio trigger is saved in both the timer and the no-timer cases.
        If Me.chkTIMERaudio.Checked Then
            SCENE.AUDIOtrigger = 1
        Else
            SCENE.AUDIOtrigger = 0
        End If
        ' This only drops the local reference. The scene itself stays in currentSCENE.
        SCENE = Nothing
        'SHOW TIMER SETTINGS
        ShowTimerSettings()
        Return False
    End Function

    ''' <summary>
    ''' Copies each scene's timer action, timer number, sequence presence and text onto its button,
    ''' in the given colour. A SEQUENCE_OBJECT of 65535 means no sequence.
    ''' </summary>
    Public Sub SHOW_SceneButtons(ByVal FARBE As Color)
        'SHIFT I MEANS NAME OF SCENE 
        'SHIFT C SHOW# OF FIRST CHANNELS IN SCENE 
        'CtrL N SHOW# OF SCENES CONTROLLED 
        Dim NO_OF_SCENES As Integer = DMXFACEconsole.DMXface.SCENE.Length
        For I As Integer = 0 To NO_OF_SCENES - 1
            CHB(I).SHOWtimerACTION = DMXFACEconsole.DMXface.SCENE(I).TIMERaction
            CHB(I).SHOWtimerNUMBER = DMXFACEconsole.DMXface.SCENE(I).TIMERnumber
            If DMXFACEconsole.DMXface.SCENE(I).SEQUENCE_OBJECT <> 65535 Then
                CHB(I).SHOWsendSEQUENCE = 1
            Else
                CHB(I).SHOWsendSEQUENCE = 0
            End If
            CHB(I).SetFixColor = FARBE
            CHB(I).SetText = DMXFACEconsole.DMXface.SCENE(I).TEXT
        Next
    End Sub
    Private Sub CHBshow()
        ' Runs from 0 through MAXbutton inclusive, showing a button only when a scene exists at
        ' that index.
        For I As Integer = 0 To MAXbutton
            If DMXFACEconsole.DMXface.SCENE.Length > I Then
                CHB(I).Visible = True
            Else
                CHB(I).Visible = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Redraws scene buttons and channel data so texts converted from objects are shown again.
    ''' </summary>
    Public Sub RELOAD_TEXTtoOBJECTS()
        SHOW_SceneButtons(BTNnormal)
        SHOW_DMX_Channel_Data()
    End Sub
    Private Sub SHOW_SEQUENCE()
        ' 65535 means the scene plays no sequence.
        If DMXFACEconsole.DMXface.currentSCENE.SEQUENCE_OBJECT = 65535 Then
            cmbSEQUENCE.Text = "No sequence to play"
            cmbSEQUENCE.BackColor = COL_NIX
            cmbSEQUENCE.ForeColor = Color.Yellow
        Else
            cmbSEQUENCE.Text = OBJECTtoTEXT(DMXFACEconsole.DMXface.currentSCENE.SEQUENCE_OBJECT, False, "", False)
            cmbSEQUENCE.BackColor = Color.GreenYellow
            cmbSEQUENCE.ForeColor = Color.Black
        End If
    End Sub
    Public Sub SEQUENCEStoCOMBO()
        Dim I As Integer
        cmbSEQUENCE.Items.Clear()
        For I = 0 To DMXFACEconsole.DMXface.SEQUENCE.Length - 1
            ' Entries are numbered from 1 as "SEQn - text". SelectedIndexChanged reads the number
            ' back from this format.
            cmbSEQUENCE.Items.Add("SEQ" & I + 1 & " - " & DMXFACEconsole.DMXface.SEQUENCE(I).TEXT)
        Next
    End Sub
    Private Sub CmbSEQUENCE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSEQUENCE.SelectedIndexChanged
        ' Mid takes characters 4 and 5, the digits after "SEQ". For "SEQ12 - x", digits read as 12
        ' give 12 + &H4FFF = &H500B, so SEQ1 maps to &H5000.
        Dim NTO As UShort = ToInteger(Mid(cmbSEQUENCE.Items(cmbSEQUENCE.SelectedIndex), 4, 2), 0, Integer.MaxValue, 0, True)
        NTO += &H4FFF
        DMXFACEconsole.DMXface.currentSCENE.SEQUENCE_OBJECT = NTO
        SHOW_SEQUENCE()
    End Sub
    Private Sub CmbSEQUENCE_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbSEQUENCE.KeyDown
        ' Delete or Backspace removes the sequence from the scene.
        If e.KeyCode = System.Windows.Forms.Keys.Delete Or e.KeyCode = System.Windows.Forms.Keys.Back Then
            DMXFACEconsole.DMXface.currentSCENE.SEQUENCE_OBJECT = 65535
            SHOW_SEQUENCE()
        End If
    End Sub
    Private Sub cmbSEQUENCE_Leave(sender As Object, e As EventArgs) Handles cmbSEQUENCE.Leave
        Dim KEYWORD As String = ""
        ' Typed text is converted back to an object on leaving the box. Both branches redisplay,
        ' so the box always ends up showing the stored sequence in its standard form.
        Dim seq_number As UShort = TEXTtoOBJECT(cmbSEQUENCE.Text, KEYWORD, "", DMXfaceLIB.ALLOW_SEQUENCE, "SEQ", False)
        If seq_number <> DMXFACEconsole.DMXface.currentSCENE.SEQUENCE_OBJECT Then
            DMXFACEconsole.DMXface.currentSCENE.SEQUENCE_OBJECT = seq_number
            SHOW_SEQUENCE()
        Else
            SHOW_SEQUENCE()
        End If
    End Sub
    Private Sub cmbSEQUENCE_Click(sender As Object, e As EventArgs) Handles cmbSEQUENCE.Click

    End Sub
    ''' <summary>
    ''' Scene output bits 0-7 map to buttons 0-7, and port 2 bits to buttons 8-15. A set mask bit
    ''' means the scene controls that output, and its value bit picks on or off. With mask &amp;H05
    ''' and value &amp;H01, button 0 is on, button 2 is off, and the rest show hardware state.
    ''' </summary>
    Private Sub SHOWport()
        'SHOW PORTS FOR SELECTED SCENE
        For bit As Integer = 0 To 7
            If (DMXFACEconsole.DMXface.currentSCENE.OUTPORT1_mask And 2 ^ bit) <> 0 Then
                If (DMXFACEconsole.DMXface.currentSCENE.OUTPORT1_value And 2 ^ bit) <> 0 Then
                    cmdSOUT(bit).BackColor = COL_ON
                Else
                    cmdSOUT(bit).BackColor = COL_OFF
                End If
            Else
                ' Outputs the scene does not control are blue when present on the hardware,
                ' otherwise in the no-hardware colour.
                If DMXFACEconsole.DMXface.OUTPORT(bit).ON_HARDWARE = True Then
                    cmdSOUT(bit).BackColor = COL_BLUE
                Else
                    cmdSOUT(bit).BackColor = COL_NO_HARDWARE
                End If
            End If
        Next
        For bit As Integer = 0 To 7
            If (DMXFACEconsole.DMXface.currentSCENE.OUTPORT2_mask And 2 ^ bit) <> 0 Then
                If (DMXFACEconsole.DMXface.currentSCENE.OUTPORT2_value And 2 ^ bit) <> 0 Then
                    cmdSOUT(bit + 8).BackColor = COL_ON
                Else
                    cmdSOUT(bit + 8).BackColor = COL_OFF
                End If
            Else
                If DMXFACEconsole.DMXface.OUTPORT(bit + 8).ON_HARDWARE Then
                    cmdSOUT(bit + 8).BackColor = COL_BLUE
                Else
                    cmdSOUT(bit + 8).BackColor = COL_NO_HARDWARE
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each of the eight bits of TIMER_STATUS lights one timer button.
    ''' </summary>
    Private Sub SHOW_TIMER_STATUS()
        For I As Integer = 0 To 7
            Dim BITmask As Integer = 2 ^ I
            If (DMXFACEconsole.DMXface.STATUS.TIMER_STATUS And BITmask) <> 0 Then
                cmdTMR(I).BackColor = COL_ON
            Else
                cmdTMR(I).BackColor = Me.COL_BLUE
            End If
        Next
    End Sub
    ''' <summary>
    ''' A nonzero digital input shows lime green. Otherwise the colour tells whether the input
    ''' exists on the hardware.
    ''' </summary>
    Private Sub SHOW_INPORT_STATUS()
        Dim COL_HIGH As Color = Color.LimeGreen
        For I As Integer = 0 To DMXFACEconsole.DMXface.INPORT.Length - 1
            If DMXFACEconsole.DMXface.INPORT(I).DIGITAL <> 0 Then
                cmdIN(I).BackColor = COL_HIGH
            Else
                If DMXFACEconsole.DMXface.INPORT(I).ON_HARDWARE = True Then
                    cmdIN(I).BackColor = COL_BLUE
                Else
                    cmdIN(I).BackColor = COL_NO_HARDWARE
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Buttons beyond the number of outputs get the no-hardware colour.
    ''' </summary>
    Private Sub SHOW_OUTPORT_STATUS()
        'SHOW AVAILABLE OUTPORT PORTS
        For I As Integer = 0 To cmdOUT.Length - 1
            If DMXFACEconsole.DMXface.OUTPORT.Length > I Then
                cmdOUT(I).BackColor = GET_OUTP_COLOR(I)
            Else
                cmdOUT(I).BackColor = COL_NO_HARDWARE
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only ports 0-7 are checked for a DMX-channel link, and a link gives gray ahead of any
    ''' digital state.
    ''' </summary>
    Private Function GET_OUTP_COLOR(ByVal OUTPORTnumber As Byte) As Color
        'RETURN OUTPORT COLLOR ON RELATED STATUS
        If OUTPORTnumber < 8 AndAlso DMXFACEconsole.DMXface.SETUP.OutportToDMX(OUTPORTnumber) > 0 Then Return Color.Gray  'OUTPORT LINKED TO DMX-CHANNEL
        If DMXFACEconsole.DMXface.OUTPORT(OUTPORTnumber).DIGITAL <> 0 Then
            Return Color.LimeGreen
        Else
            If DMXFACEconsole.DMXface.OUTPORT(OUTPORTnumber).ON_HARDWARE = True Then
                Return Me.COL_BLUE
            Else
                Return Me.COL_NO_HARDWARE
            End If
        End If
    End Function
    ''' <summary>
    ''' The port number comes from the leading digits of the button name.
    ''' </summary>
    Private Sub CmdSOUT_Click(sender As Object, e As EventArgs)
        Dim PORT As Integer = Val(sender.name)
        If TEXTmode Then
            ' 28672 is &H7000. In text mode the click inserts that output's object code and leaves
            ' text mode, without touching the scene.
            INSERTtext(PORT + 28672)
            TEXTmode = False
            Exit Sub
        Else
            'SWITCH THIS SCENE BIT 
            Dim PORTvalueBIT As Integer = 0
            Dim RETU As Integer = 0
            ' The branch follows the value bit returned through PORTvalueBIT first, then the
            ' return value. A 0 value bit is set with second argument 1; a set bit with nonzero
            ' return is cleared keeping 1; otherwise both arguments are 0.
            RETU = DMXFACEconsole.DMXface.currentSCENE.GetOUTPORTdata(PORT, PORTvalueBIT)
            If PORTvalueBIT = 0 Then
                DMXFACEconsole.DMXface.currentSCENE.SetOUTPORTdata(PORT, 1, 1)
            ElseIf RETU <> 0 Then
                DMXFACEconsole.DMXface.currentSCENE.SetOUTPORTdata(PORT, 0, 1)
            Else      'PORTvalueBIT = 1 AND CONTROL = 0 THEN SCENE CONTROLS BIT
                DMXFACEconsole.DMXface.currentSCENE.SetOUTPORTdata(PORT, 0, 0)
            End If
            'UPDATE OUTPORT LITS IN LED, AND DMX CHANNEL LED
            SHOWport()
        End If
        'SET OUTPORT WHEN OFFLINE
        If Not BLINDmode Then
            'switch port
            If cmdSOUT(PORT).BackColor = COL_ON Then
                ' The hardware is switched from the button colour set by SHOWport just above, so
                ' SHOWport must run first. An output the scene no longer controls is left as it
                ' is.
                DMXFACEconsole.DMXface.SET_OUTPORTbyINDEX(1, PORT)
            End If
            If cmdSOUT(PORT).BackColor = COL_OFF Then
                DMXFACEconsole.DMXface.SET_OUTPORTbyINDEX(0, PORT)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the object text for the hovered output, using the same &amp;H7000 base as the click.
    ''' </summary>
    Private Sub CmdSOUT_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim NO As Integer = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
            txtINFO.Text = OBJECTtoTEXT(28672 + NO, False, "", False)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Timer objects use the base &amp;H9000, added to the timer number from the sender's name.
    ''' </summary>
    Private Sub dcmdTMR_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dcmdTMR.MouseHover
        Try
            Dim NO As Integer = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
            txtINFO.Text = OBJECTtoTEXT(&H9000 + NO, False, "", False)
        Catch
        End Try
    End Sub
    Private Sub CmdTimerAnzeigeClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim POS As Integer = Val(sender.name)
        If TEXTmode Then
            INSERTtext(POS + &H9000)
            TEXTmode = False
        End If
    End Sub
    Private Sub CmdOutportAnzeigeClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim POS As Integer = Val(sender.name)
        If TEXTmode Then
            INSERTtext(POS + 28672)
            TEXTmode = False
        End If
    End Sub

    Private Sub LbOUTPORT_Click(sender As Object, e As EventArgs) Handles lbOUTPORT.Click
        'EDIT OUTPUT STATES
        Dim PORTSmask As UInteger = &HFFUI
        ' With more than eight outputs, the editor gets a 16-bit mask, otherwise 8 bits.
        If DMXFACEconsole.DMXface.OUTPORT.Count > 8 Then PORTSmask = &HFFFFUI Else PORTSmask = &HFFUI   'SHOW ONLY 8
        EDIT_PORTS = New frmOUTPORT
        EDIT_PORTS.SHOWmask = PORTSmask
        ' Both scene bytes are packed into one word, port 2 in the high byte. Value bytes &H03 and
        ' &H01 give &H0103.
        EDIT_PORTS.PORTBYTE = DMXFACEconsole.DMXface.currentSCENE.OUTPORT1_value + (DMXFACEconsole.DMXface.currentSCENE.OUTPORT2_value << 8)
        EDIT_PORTS.PORTMASK = DMXFACEconsole.DMXface.currentSCENE.OUTPORT1_mask + (DMXFACEconsole.DMXface.currentSCENE.OUTPORT2_mask << 8)
        EDIT_PORTS.Show()
    End Sub
    ''' <summary>
    ''' Handles the editor's confirm event: it splits the word back into the two scene bytes,
    ''' redraws, and drives the outputs.
    ''' </summary>
    Public Sub PORT_inputDONE(ByRef INDEX_OBJECT As Object, ByVal PORTBYTE As UInteger, ByVal PORTMASK As UInteger, ByVal PORTSTRING As String) Handles EDIT_PORTS.PORTSTATE_OK
        'ACCEPT THIS PORT BIT STATES FOR PORT BIT MASK     
        DMXFACEconsole.DMXface.currentSCENE.OUTPORT1_value = PORTBYTE And &HFF
        DMXFACEconsole.DMXface.currentSCENE.OUTPORT1_mask = PORTMASK And &HFF
        DMXFACEconsole.DMXface.currentSCENE.OUTPORT2_value = PORTBYTE >> 8 And &HFF
        DMXFACEconsole.DMXface.currentSCENE.OUTPORT2_mask = PORTMASK >> 8 And &HFF
        'SHOW PORTSTATES IN LED ARRAY
        SHOWport()
        'SET OUTPORT WHILE OFFLINE AS CLICK FROM FacePORT EDITOR
        Dim setHIGH As UInteger = PORTBYTE And PORTMASK
        ' Not flips every bit of the UInteger, so masking keeps only edited bits. PORTBYTE &H0103
        ' with PORTMASK &H010F gives setHIGH &H0103 and setLOW &H000C.
        Dim setLOW As UInteger = Not PORTBYTE And PORTMASK
        If Not BLINDmode Then
            ' Low bits are written before high bits. Unmasked outputs are not touched.
            DMXFACEconsole.DMXface.SET_OUTPORTbyBITMASK(0, setLOW)    'SET LOW OUTPORT BITS
            DMXFACEconsole.DMXface.SET_OUTPORTbyBITMASK(1, setHIGH)   'SET HIGH OUTPORT BITS
        End If
        ' The editor is disposed here, after its values have been taken.
        EDIT_PORTS.Dispose()
    End Sub
    Private Sub TmrBLINKEN_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrBLINKEN.Tick
        Dim BIT_ON_OFF As Integer = 0
        ' BLINKflag toggles each tick. ANDing a mode with it makes the indicator alternate. A
        ' Boolean True converts to -1, and -1 And 1 gives 1.
        BLINKflag = BLINKflag Xor 1
        BIT_ON_OFF = TEXTmode And BLINKflag
        If BIT_ON_OFF Then
            cmdTEXT.BackgroundImage = My.Resources.Button_Blau_on
        Else
            cmdTEXT.BackgroundImage = My.Resources.Button_Blau1
        End If
        If DMXFACEconsole.DMXface.STATUS.DMXreadNOTavailable Then
            cmdDMXreadMODE.Visible = False
        Else
            cmdDMXreadMODE.Visible = True
        End If
        ' The DMX read button blinks red only while read mode is on.
        BIT_ON_OFF = DMXFACEconsole.DMXface.STATUS.DMXreadMODE And BLINKflag
        If BIT_ON_OFF Then
            cmdDMXreadMODE.BackgroundImage = My.Resources.Button_Blau_on_red
        Else
            cmdDMXreadMODE.BackgroundImage = My.Resources.Button_Blau1
        End If
        BIT_ON_OFF = DMXFACEconsole.DMXface.STATUS.TIMERblock And BLINKflag
        If BIT_ON_OFF = 0 Then
            cmdBLOCKNEXT.BackgroundImage = My.Resources.Button_Blau1
        Else
            cmdBLOCKNEXT.BackgroundImage = My.Resources.Button_Blau_on_red
        End If
        BIT_ON_OFF = BLINDmode And BLINKflag
        If BIT_ON_OFF = 0 Then
            cmdBLINDMODE.BackgroundImage = My.Resources.Button_Blau1
        Else
            cmdBLINDMODE.BackgroundImage = My.Resources.Button_Blau_on_red
        End If

        ' With no error flagged, the button shows the DMX master level whenever it is below &HFF:
        ' 128 shows as 128/255*100, rounded to 50.2%.
        If Not (DMXFACEconsole.DMXface.STATUS.ERRinnerLOOP Or DMXFACEconsole.DMXface.STATUS.ERRflashWRITE) Then
            'CHECK FOR CHANGE OF DMX MASTER
            If DMXFACEconsole.DMXface.STATUS.DMX_MASTER < &HFF Then
                cmdLOOPerror.Visible = True
                cmdLOOPerror.Text = "DMX Master =" & Math.Round(DMXFACEconsole.DMXface.STATUS.DMX_MASTER / 255 * 100, 1) & "%"
            Else
                cmdLOOPerror.Visible = False
            End If
        Else
            If DMXFACEconsole.DMXface.STATUS.ERRinnerLOOP Then
                cmdLOOPerror.Visible = True
                cmdLOOPerror.Text = "Endless loop error"
                If BLINKflag Then
                    cmdLOOPerror.BackgroundImage = My.Resources.Button_Rot
                Else
                    cmdLOOPerror.BackgroundImage = My.Resources.Button_Gelb
                End If
            End If
            ' This check comes after the loop-error check, so when both errors are set, the
            ' flash-write text is shown.
            If DMXFACEconsole.DMXface.STATUS.ERRflashWRITE Then
                cmdLOOPerror.Visible = True
                cmdLOOPerror.Text = "Excessive flash write"
                If BLINKflag Then
                    cmdLOOPerror.BackgroundImage = My.Resources.Button_Rot
                Else
                    cmdLOOPerror.BackgroundImage = My.Resources.Button_Gelb
                End If
            End If
        End If
        'SHOW LINKandSYNK CONTROL    
        If AKTION = AKTIONEN.LINK_SCENE Then
            ' The link button blinks in the opposite phase to the other indicators while a scene
            ' link is pending.
            If BLINKflag Then
                cmdSZlink.BackgroundImage = My.Resources.Button_Blau1
            Else
                cmdSZlink.BackgroundImage = My.Resources.Button_Blau_on
            End If
        Else
            cmdSZlink.BackgroundImage = My.Resources.Button_Blau1
        End If
        BIT_ON_OFF = ADDszeneMODE And BLINKflag
        If BIT_ON_OFF Then
            cmdADDszeneMODE.BackgroundImage = My.Resources.Button_Blau_on
        Else
            cmdADDszeneMODE.BackgroundImage = My.Resources.Button_Blau1
        End If
    End Sub

End Class
