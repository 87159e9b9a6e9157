' Edits the working copy in WorkBuff of the trigger selected by currINDEX and writes triggers back
' to DMXFACEconsole.DMXface. The serial, DALI, scene and input-port editors each read their
' controls, pack the values into the trigger's fields, and set HasChanged only when a packed value
' differs. After a change they refresh the trigger list, the detail view and the overview.
' SaveTrigger adds an undo entry, copies the working copy into DMXface.TRIGGER, then saves the
' data and, if it changed, the name. The trigger list also takes keyboard shortcuts and Ctrl-drag
' moves, and the form's size and position are kept.
Imports VelvaLin.DMXFACEconsole
Imports VelvaLin.DMXfaceLIB

Partial Public Class FrmTRIGGERnew
    Inherits System.Windows.Forms.Form

#Region "SERIAL"

    ''' <summary>
    ''' Takes the last bytes received on COM1 and stores them as the trigger's serial condition.
    ''' COM2 is tried only when COM1 has nothing and SerialPort2_MODE is 1.
    ''' </summary>
    Private Sub CmdRS232lastRECEIVED_Click(sender As Object, e As System.EventArgs) Handles cmdRS232lastRECEIVED.Click

        If CheckMSG() = True Then Return

        Dim found As Boolean = False
        Dim buf As String = ""
        Call DMXFACEconsole.DMXface.GET_RS232lastRX(buf, 0)
        Dim max As Integer = 10
        ' Passing the limit only shows a warning. The data is still stored, cut down later to the
        ' number of byte boxes.
        If DMXFACEconsole.DMXface.Version >= 5.12F Then max = 16 'ab 5.12 sind 16 bytes im SERIAL möglich

        If buf.Length > max Then
            MsgBox("The length received is: " & buf.Length & " bytes. The maximum length that can be processed by a trigger is " & max & " bytes. The received length and the length of string defined in the trigger have to match!", MsgBoxStyle.Information)
        End If
        'COM1
        If buf <> "" Then
            chkSERIALPORT1.Checked = True
            chkSERIALPORT2.Checked = False
            found = True
        End If

        'COM2
        If found = False Then
            ' Reached only when the COM1 buffer was empty, so reusing buf here loses nothing.
            If DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = 1 Then
                Call DMXFACEconsole.DMXface.GET_RS232lastRX(buf, 1)
                If buf <> "" Then
                    chkSERIALPORT2.Checked = True
                    chkSERIALPORT1.Checked = False
                    found = True
                End If
            End If
        End If

        If found = False Then
            MsgBox("No received data available!", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Keeps at most as many characters as txtRS232byte has elements, so data longer than the
        ' editor can show is cut off at the end.
        buf = Mid(buf, 1, txtRS232byte.Count)
        ' COM_SELECT is a bit mask: 1 for port 1 and 2 for port 2. Only one box is ticked here, so
        ' the value is 1 or 2.
        WorkBuff(currINDEX).COM_SELECT = 0
        If chkSERIALPORT1.Checked = True Then WorkBuff(currINDEX).COM_SELECT += 1
        If chkSERIALPORT2.Checked = True Then WorkBuff(currINDEX).COM_SELECT += 2

        ' The serial condition is length-prefixed: "AB" is stored as Chr(2) & "AB".
        ' DoesTRIGGERanything reads that first character to decide whether a serial condition
        ' exists.
        Dim BUF1 As String = Chr(buf.Length) & buf
        ' Comparing first keeps HasChanged false when the same data is received again.
        If BUF1 <> WorkBuff(currINDEX).SERIAL Then
            WorkBuff(currINDEX).HasChanged = True
            WorkBuff(currINDEX).SERIAL = BUF1
            SHOW_TRIGGER_DATA(currINDEX)
            SHOW_TRIGGER_LIST()
            CREATE_OVERVIEW(currINDEX, FrmTRIGGERnew.OVtypes.RS232)
        End If

    End Sub

#End Region

#Region "DALI"
    'DALI
    Private Sub TxtDALIadr_Click(sender As Object, e As System.EventArgs) Handles txtDALIadr.Click
        If CheckMSG() = True Then Return
        OBJECTenable(pnlDALI)
    End Sub

    'DALI
    Private Sub TxtDALIbyte_Click(sender As Object, e As System.EventArgs) Handles txtDALIbyte.Click
        If CheckMSG() = True Then Return
        OBJECTenable(pnlDALI)
    End Sub

    ''' <summary>
    ''' All DALI fields recompile when they lose focus, so an edit is stored only after the user
    ''' leaves the control.
    ''' </summary>
    Private Sub TxtDALIadr_Leave(sender As Object, e As System.EventArgs) Handles txtDALIadr.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_DALI()
    End Sub

    Private Sub TxtDALIbyte_Leave(sender As Object, e As System.EventArgs) Handles txtDALIbyte.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_DALI()
    End Sub

    Private Sub RbDATAGLEICH_Leave(sender As Object, e As System.EventArgs) Handles rbDATAGLEICH.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_DALI()
    End Sub

    Private Sub RbDATENHÖHER_Leave(sender As Object, e As System.EventArgs) Handles rbDATENHÖHER.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_DALI()
    End Sub

    'prepare fields /GUI elements
    Private Sub SHOW_DALI_DATA()

        ' DALI holds three characters: flag byte, address and data byte. A zero flag byte means no
        ' DALI condition, so the panel is disabled and the fields are left as they are.
        With WorkBuff(currINDEX)
            If Asc(.DALI(0)) <> 0 Then
                OBJECTenable(Me.pnlDALI)

                Me.txtDALIadr.Text = Asc(.DALI(1)).ToString
                Me.txtDALIbyte.Text = Asc(.DALI(2)).ToString

                ' Bit 7 of the flag byte maps to rbDATENHÖHER. Without it, rbDATAGLEICH is
                ' selected.
                If Asc(.DALI(0)) And 128 Then
                    Me.rbDATENHÖHER.Checked = True
                    Me.rbDATAGLEICH.Checked = False
                Else
                    Me.rbDATENHÖHER.Checked = False
                    Me.rbDATAGLEICH.Checked = True
                End If
            Else
                OBJECTdisable(Me.pnlDALI)
            End If
        End With
    End Sub

    Private Sub CmdRXVIEW_Click(sender As System.Object, e As System.EventArgs) Handles cmdRXVIEW.Click
        FrmDALIRXVIEW.Show()
    End Sub

    ''' <summary>
    ''' Fills the address and data from the last DALI telegram and compiles at once. Nothing happens
    ''' unless GET_DALIlastRX returns OK.
    ''' </summary>
    Private Sub CmdDALIlastRX_Click(sender As System.Object, e As System.EventArgs) Handles cmdDALIlastRX.Click

        If currINDEX = -1 Then Exit Sub

        Dim BUF As String
        BUF = ""
        If DMXFACEconsole.DMXface.GET_DALIlastRX(BUF) = COMM_ERRORS.OK Then
            ' A reply shorter than two characters leaves the fields unchanged. rbDATAGLEICH is
            ' still selected and COMPILE_DALI still runs, but it stores nothing if the fields are
            ' empty.
            If Len(BUF) >= 2 Then
                txtDALIadr.Text = Asc(BUF(0)).ToString
                txtDALIbyte.Text = Asc(BUF(1)).ToString
            End If
            rbDATAGLEICH.Checked = True
            Call COMPILE_DALI()
        End If

    End Sub

    'create DALI data array
    Private Sub COMPILE_DALI()
        ' Builds the three-character DALI string only when both fields have text. Empty fields
        ' leave the stored value unchanged, which is why CmdDALIclear writes the cleared value
        ' itself.
        If currINDEX = -1 Then Exit Sub

        Dim ONOFF As Byte = 0
        Dim TMP As String = ""

        If txtDALIadr.Text.Trim <> "" Then
            If txtDALIbyte.Text.Trim <> "" Then

                ONOFF = 1
                Dim intDALIadr As Integer
                Dim intDALIbyte As Integer
                intDALIadr = DMXfaceLIB.ToInteger(txtDALIadr.Text, 0, Integer.MaxValue, 0, True)
                intDALIbyte = DMXfaceLIB.ToInteger(txtDALIbyte.Text, 0, Integer.MaxValue, 0, True)

                ' Both values are masked to one byte, so 300 becomes 44 and 256 becomes 0.
                intDALIadr = intDALIadr And 255
                intDALIbyte = intDALIbyte And 255
                ' The flag byte is therefore 1 for rbDATAGLEICH or 129 for rbDATENHÖHER. It is
                ' never 0, so a compiled condition always counts as set.
                If rbDATENHÖHER.Checked = True Then ONOFF = ONOFF + 128

                TMP = Chr(ONOFF) & Chr(intDALIadr) & Chr(intDALIbyte)
                If TMP <> WorkBuff(currINDEX).DALI Then
                    WorkBuff(currINDEX).DALI = TMP
                    WorkBuff(currINDEX).HasChanged = True
                    SHOW_TRIGGER_LIST()
                    SHOW_TRIGGER_DATA(currINDEX)
                    CREATE_OVERVIEW(currINDEX, FrmTRIGGERnew.OVtypes.DALI)
                End If

            End If
        End If

    End Sub

    Private Sub CmdDALIclear_Click(sender As System.Object, e As System.EventArgs) Handles cmdDALIclear.Click
        If currINDEX = -1 Then Exit Sub

        txtDALIadr.Text = ""
        txtDALIbyte.Text = ""
        Call COMPILE_DALI()
        ' COMPILE_DALI leaves the data alone when the fields are empty, so the cleared condition,
        ' three zero bytes, is stored here.
        If WorkBuff(currINDEX).DALI <> New String(Chr(0), 3) Then
            WorkBuff(currINDEX).DALI = New String(Chr(0), 3)
            WorkBuff(currINDEX).HasChanged = True
            SHOW_TRIGGER_LIST()
            CREATE_OVERVIEW(currINDEX, FrmTRIGGERnew.OVtypes.DALI)
            OBJECTdisable(pnlDALI)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The name is stored without setting HasChanged. SaveTrigger's name comparison after the data
    ''' save is what writes such a rename.
    ''' </summary>
    Private Sub TxtTRGname_Leave(sender As Object, e As EventArgs) Handles txtTRGname.Leave
        If CheckMSG() = True Then Return
        If txtTRGname.Text = WorkBuff(currINDEX).TEXT Then Return
        WorkBuff(currINDEX).TEXT = txtTRGname.Text
        SHOW_TRIGGER_LIST()
    End Sub


#Region "SZENEN"

    Private Sub TxtCALL1_Click(sender As System.Object, e As System.EventArgs) Handles txtCALL1.Click, txtCALL2.Click, txtCALL3.Click, txtCALL4.Click
        Call CREATE_OVERVIEW(currINDEX, OVtypes.SCENES)
        If CheckMSG() = True Then Return
    End Sub

    'texteingabe überprüfen
    Private Sub TXTcall_Leave(sender As System.Object, e As System.EventArgs) Handles txtCALL1.Leave, txtCALL2.Leave, txtCALL3.Leave, txtCALL4.Leave
        ' Resolves the four scene boxes to object numbers, then rebuilds CALL_OBJECTS and
        ' TRIG_ROUTING from them.
        If currINDEX = -1 Then Exit Sub
        Dim TMPobjectNR(3), buf As UShort
        Dim TMProute As Integer = 0
        Dim ROUTEmask() As UShort = {0, 4096, 24576}
        Dim callTRIGGER() As UShort
        Dim CNT As UShort

        Dim i As Integer
        For i = 0 To 3
            TMPobjectNR(i) = TEXTtoOBJECT(txtSZENE(i).Text, Nothing, "", ROUTEmask, "S", False)
        Next

        '################################################################
        'TRIGGER inside HANDLING
        '################################################################
        'check, ob ein TRIGGER BEI CALLOBJECT dabei ist
        'trigger müssen ganz oben stehen
        '################################################################
        ReDim callTRIGGER(TMPobjectNR.Count - 1)
        ' 65535 marks an empty slot. SHOWszenes shows it as a blank box and DoesTRIGGERanything
        ' treats it as no content.
        callTRIGGER(0) = 65535
        callTRIGGER(1) = 65535
        callTRIGGER(2) = 65535
        callTRIGGER(3) = 65535

        ' A trigger is only recognised in the first box. All four slots then stay 65535, and the
        ' routing is the offset from 24576 plus one. For example, object 24578 gives 3, so 0 means
        ' no routing.
        If TYPEofOBJECT(TMPobjectNR(0), 0) = ObjectNr.TRIGGER Then
            callTRIGGER(0) = TMPobjectNR(0)
            callTRIGGER(1) = 65535
            callTRIGGER(2) = 65535
            callTRIGGER(3) = 65535
            TMProute = (TMPobjectNR(0) - 24576) + 1
        Else
            'echte szenen um schwarz nach vorne  
            For CNT = 0 To callTRIGGER.Count - 1
                Select Case TYPEofOBJECT(TMPobjectNR(CNT), 0)
                    Case 0, ObjectNr.PROGRAM
                        callTRIGGER(buf) = TMPobjectNR(CNT)
                        buf += 1
                End Select
            Next
        End If

        ' Routing and each slot are compared on their own, so unchanged input never marks the
        ' trigger as changed.
        If WorkBuff(currINDEX).TRIG_ROUTING <> TMProute Then
            WorkBuff(currINDEX).TRIG_ROUTING = TMProute
            WorkBuff(currINDEX).HasChanged = True
        End If
        For i = 0 To 3
            If WorkBuff(currINDEX).CALL_OBJECTS(i) <> callTRIGGER(i) Then
                WorkBuff(currINDEX).CALL_OBJECTS(i) = callTRIGGER(i)
                WorkBuff(currINDEX).HasChanged = True
            End If
        Next

        ' Redisplaying rewrites the boxes from the stored slots, so rejected or reordered entries
        ' become visible at once.
        Call SHOWszenes(currINDEX)
        SHOW_TRIGGER_LIST()
        Call CREATE_OVERVIEW(currINDEX, OVtypes.SCENES)

    End Sub

    'show scene numbers
    Public Sub SHOWszenes(ByVal BufferIndex As Integer)
        Dim i As Integer

        'objekt namen aufzeichnen und anzeigen
        With WorkBuff(BufferIndex)
            ' Each box shows the name of its stored object, or is blank for 65535. The background
            ' shows whether the object is a program, a trigger route or anything else.
            For i = 0 To 3
                If .CALL_OBJECTS(i) <> 65535 Then
                    txtSZENE(i).Text = OBJECTtoTEXT(.CALL_OBJECTS(i), False, "", False)
                Else
                    txtSZENE(i).Text = ""
                End If
                'set colors
                Select Case TYPEofOBJECT(.CALL_OBJECTS(i), 0)
                    Case ObjectNr.PROGRAM : Me.txtSZENE(i).BackColor = Me.colPROGS
                    Case ObjectNr.TRIGGER : Me.txtSZENE(i).BackColor = Me.colTRIGROUTE
                    Case Else : Me.txtSZENE(i).BackColor = Color.White
                End Select
            Next
        End With
    End Sub

    Private Sub CmdTEST_Click(sender As System.Object, e As System.EventArgs) Handles cmdTEST.Click
        If CheckMSG() = True Then Return
        ' Only the index is passed; the unsaved WorkBuff data is not handed to CALL_TRIGGER.
        DMXFACEconsole.DMXface.CALL_TRIGGER(currINDEX)
    End Sub

    Private Sub CmdCLEARszenes_Click(sender As System.Object, e As System.EventArgs) Handles cmdCLEARszenes.Click
        If CheckMSG() = True Then Return
        ' FLG records whether any slot or the routing really changed, so clearing an already empty
        ' trigger does not mark it as changed.
        Dim FLG As Boolean = False
        For CNT = 0 To 3
            If WorkBuff(currINDEX).CALL_OBJECTS(CNT) <> 65535 Then
                WorkBuff(currINDEX).CALL_OBJECTS(CNT) = 65535
                FLG = True
            End If
            txtSZENE(CNT).Text = ""
            txtSZENE(CNT).BackColor = Color.White
        Next

        ' The empty Then branch means only a non-zero routing is reset and counted as a change.
        If WorkBuff(currINDEX).TRIG_ROUTING = 0 Then
        Else
            WorkBuff(currINDEX).TRIG_ROUTING = 0
            FLG = True
        End If

        If FLG = True Then
            WorkBuff(currINDEX).HasChanged = True
            SHOW_TRIGGER_LIST()
            CREATE_OVERVIEW(currINDEX, OVtypes.SCENES)
        End If

    End Sub

#End Region

#Region "INPORT"

    Private Sub CmbINPORTS_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles cmbINPORTS.MouseClick
        If CheckMSG() = True Then Return
        CREATE_OVERVIEW(currINDEX, OVtypes.INPORT)
        OBJECTenable(pnlINPORT)
    End Sub

    Private Sub CmbINPORTS_Leave(sender As Object, e As EventArgs) Handles cmbINPORTS.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_INPORT()
    End Sub

    Private Sub RbMODEnormal_Leave(sender As Object, e As EventArgs) Handles rbMODEnormal.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_INPORT()
    End Sub

    Private Sub RbMODErepeat_Leave(sender As Object, e As EventArgs) Handles rbMODErepeat.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_INPORT()
    End Sub

    Private Sub RbMODErelease_Leave(sender As Object, e As EventArgs) Handles rbMODErelease.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_INPORT()
    End Sub

    Private Sub RbMODEwaitANDrepeat_Leave(sender As Object, e As EventArgs) Handles rbMODEwaitANDrepeat.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_INPORT()
    End Sub

    Private Sub ChkINPORTon_CLICK(sender As Object, e As EventArgs) Handles chkINPORTon.Click
        ' The on and off boxes are kept opposite, so exactly one is ticked after a click. The port
        ' condition is recompiled at once.
        chkINPORToff.Checked = Not chkINPORTon.Checked
        COMPILE_INPORT()
    End Sub

    Private Sub ChkINPORToff_CLICK(sender As Object, e As EventArgs) Handles chkINPORToff.Click
        chkINPORTon.Checked = Not chkINPORToff.Checked
        COMPILE_INPORT()
    End Sub

    Private Sub ChkINPORT_Leave(sender As Object, e As EventArgs) Handles chkINPORTon.Leave, chkINPORToff.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_INPORT()
    End Sub

    Private Sub TxtINPORTtime_Leave(sender As Object, e As EventArgs) Handles txtINPORTtime.Leave
        If currINDEX = -1 Then Exit Sub
        COMPILE_INPORT()
    End Sub

    Private Sub CmdCLEARinport_Click(sender As System.Object, e As System.EventArgs) Handles cmdCLEARinport.Click
        If CheckMSG() = True Then Return
        ' Resets every input-port control to its default, then COMPILE_INPORT writes the result
        ' into the trigger.
        cmbINPORTS.Text = "" : OBJECTdisable(pnlINPORT)
        chkINPORTon.Checked = True : chkINPORToff.Checked = False
        rbMODEnormal.Checked = True
        txtINPORTtime.Text = ""
        COMPILE_INPORT()
    End Sub

    'create inport data array
    Public Sub COMPILE_INPORT()

        ' Packs the input-port controls into three numbers: INPORTnumber (the port), INPORTvalue
        ' (bit 0 from the on box, bit 1 for release) and INPORTtime (time and mode bits).
        If CheckMSG() = True Then Return

        Dim PI_NR, VAL As Integer
        Dim ONOFFTIME As Integer = 0
        Dim POBJ As ObjectNr
        Dim PIbuf As String = ""
        Dim changed As Boolean

        PI_NR = 0
        VAL = 0

        POBJ = TEXTtoOBJECT(cmbINPORTS.Text, PIbuf, "", ALLOW_INPORTandBUSPORT, "IN.DIG", False)
        ' Port numbers are stored one-based, so 0 means no input port is set. Anything that is not
        ' a port gives 255, which wraps to 0.
        PI_NR = (ObjectToPortOld(POBJ) + 1) And 255
        ' The combo box is rewritten with the text TEXTtoOBJECT returned, so the displayed port
        ' matches what was parsed.
        cmbINPORTS.Text = PIbuf


        'ONOFFTIMEWERT
        ONOFFTIME = CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, Microsoft.VisualBasic.Conversion.Val(Replace(txtINPORTtime.Text, ",", ".")) * 10.0)))
        ' The time is read in tenths, with a comma accepted as the decimal point, then cut to six
        ' bits (0 to 63). "2,5" gives 25, but "7" gives 70 And 63 = 6.
        ONOFFTIME = (ONOFFTIME) And 63

        If chkINPORTon.Checked = True Then VAL = VAL Or 1
        ' The mode uses the top two bits of the time byte: repeat sets 192, waitANDrepeat sets 128
        ' and normal sets none. Release sets value bit 1 and zeroes the time. Repeat with 2.5
        ' stores 25 Or 192 = 217.
        If rbMODErelease.Checked = True Then
            VAL = VAL Or 2
            ONOFFTIME = 0
        ElseIf rbMODErepeat.Checked = True Then
            ONOFFTIME = ONOFFTIME Or 192
        ElseIf rbMODEwaitANDrepeat.Checked = True Then
            ONOFFTIME = ONOFFTIME Or 128
        End If

        ' With no port, the value and time are zeroed too, so DoesTRIGGERanything sees no input
        ' condition.
        If PI_NR = 0 Then
            VAL = 0 : ONOFFTIME = 0
        End If

        changed = False

        ' Each of the three fields is compared and written separately, and one flag collects
        ' whether any of them changed.
        If WorkBuff(currINDEX).INPORTtime <> ONOFFTIME Then changed = True : WorkBuff(currINDEX).INPORTtime = ONOFFTIME
        If WorkBuff(currINDEX).INPORTnumber <> PI_NR Then changed = True : WorkBuff(currINDEX).INPORTnumber = PI_NR
        If WorkBuff(currINDEX).INPORTvalue <> VAL Then changed = True : WorkBuff(currINDEX).INPORTvalue = VAL

        If changed = True Then
            WorkBuff(currINDEX).HasChanged = True
            SHOW_TRIGGER_LIST()
            SHOW_TRIGGER_DATA(currINDEX)
            CREATE_OVERVIEW(currINDEX, OVtypes.INPORT)
        End If

    End Sub

#End Region

#Region "SAVE ETC"

    'save one trigger
    Private Sub CmdSAVE_Click(sender As System.Object, e As System.EventArgs) Handles cmdSAVE.Click

        If currINDEX < 0 Then Exit Sub

        ' The list is refreshed even after a failure, so the shown state matches the HasChanged
        ' flags.
        If SaveTrigger(currINDEX) <> COMM_ERRORS.OK Then MsgBox("Problem to save Triggerdata")
        SHOW_TRIGGER_LIST()

    End Sub

    Private Sub CmdSAVEall_Click(sender As System.Object, e As System.EventArgs) Handles cmdSAVEall.Click

        ' Saving all still needs a selected trigger. The loop stops at the first failure, so the
        ' triggers after it are not tried.
        If currINDEX < 0 Then Exit Sub

        For i As Integer = 0 To DMXFACEconsole.DMXface.TRIGGER.Count - 1 Step 1
            If SaveTrigger(i) <> COMM_ERRORS.OK Then
                MsgBox("Problem to save Triggerdata") : SHOW_TRIGGER_LIST()
                Exit Sub
            End If
        Next
        SHOW_TRIGGER_LIST()
    End Sub

    'save trigger
    Private Function SaveTrigger(TriggerIDX As Integer) As COMM_ERRORS

        ' Rejects indexes outside DMXface.TRIGGER with INVALID_ARGS and touches nothing.
        If TriggerIDX < 0 Or TriggerIDX >= DMXFACEconsole.DMXface.TRIGGER.Length Then Return COMM_ERRORS.INVALID_ARGS

        Dim D2, D1 As COMM_ERRORS
        Dim DELFLG, NAMEFLG As Boolean

        D1 = COMM_ERRORS.OK
        D2 = COMM_ERRORS.OK
        DELFLG = False
        NAMEFLG = False

        If WorkBuff(TriggerIDX).HasChanged = True Then
            If WorkBuff(TriggerIDX).TEXT = "" Then
                ' A placeholder name is given only to a trigger that has content. Index 4 becomes
                ' "no name-5".
                If DoesTRIGGERanything(TriggerIDX) = True Then WorkBuff(TriggerIDX).TEXT = "no name-" & (TriggerIDX + 1).ToString
            End If

            ' The undo entry uses object number 24576 plus the index. It is recorded, and the
            ' names compared, before the live copy is overwritten.
            If DMXFACEconsole.DMXface.TRIGGER(TriggerIDX).TEXT <> WorkBuff(TriggerIDX).TEXT Then NAMEFLG = True
            UNDO_Add(TriggerIDX + 24576, "")
            Call DMXFACEconsole.DMXface.COPY_TRIGGER(WorkBuff(TriggerIDX), DMXFACEconsole.DMXface.TRIGGER(TriggerIDX))
            D1 = DMXFACEconsole.DMXface.SAVE_TRIGGER(TriggerIDX)
            ' HasChanged stays true after a failed save, so the next save tries again.
            If D1 = COMM_ERRORS.OK Then WorkBuff(TriggerIDX).HasChanged = False
        End If

        ' This second comparison catches a rename when the data itself was unchanged and the block
        ' above was skipped.
        If DMXFACEconsole.DMXface.TRIGGER(TriggerIDX).TEXT <> WorkBuff(TriggerIDX).TEXT Then NAMEFLG = True
        If NAMEFLG = True Then D2 = DMXFACEconsole.DMXface.SAVE_TRIGGER_TEXT(TriggerIDX, WorkBuff(TriggerIDX).TEXT)


        ' A data-save error takes precedence over a name-save error.
        If D1 <> COMM_ERRORS.OK Then Return D1
        Return D2

    End Function

    'findet inhalt in einem Trigger ?
    Private Function DoesTRIGGERanything(Optional TRIGGERNR As Integer = -1) As Boolean

        ' Without an argument the current trigger is checked.
        If TRIGGERNR = -1 Then TRIGGERNR = currINDEX

        ' Returns true on the first sign of content: a port number, the first character (length or
        ' flag byte) of the IR, serial, DALI or MIDI data, any call slot other than 65535, or an
        ' active timer.
        With WorkBuff(TRIGGERNR)
            If .INPORTnumber > 0 Then Return True
            If Asc(.IRCODE(0)) > 0 Then Return True
            If Asc(.SERIAL(0)) > 0 Then Return True
            If .CALL_OBJECTS(0) <> 65535 Then Return True
            If .CALL_OBJECTS(1) <> 65535 Then Return True
            If .CALL_OBJECTS(2) <> 65535 Then Return True
            If .CALL_OBJECTS(3) <> 65535 Then Return True
            If Asc(.DALI(0)) > 0 Then Return True
            If Asc(.MIDI(0)) > 0 Then Return True
            If .TIMER.tmrACTIVE = True Then Return True
        End With

        Return False

    End Function

    'clear trigger
    Private Sub CmdCLEARall_Click(sender As System.Object, e As System.EventArgs) Handles cmdCLEARall.Click
        If CheckMSG() = True Then Return
        ' Initialize(-1) resets the working copy. HasChanged is set so the next save writes the
        ' empty trigger to the device.
        WorkBuff(currINDEX).Initialize(-1)
        WorkBuff(currINDEX).HasChanged = True
        SHOW_TRIGGER_LIST() : SHOW_TRIGGER_DATA(currINDEX)
    End Sub

    Private Sub FrmTRIGGERnew_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' The position is stored only once isSHOWN is true, so moves made before then are not
        ' saved.
        If Me.isSHOWN = True Then My.Settings.frmLOCATION_TRIGGER = Me.Location
    End Sub

    Private Sub FrmTRIGGERnew_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If isSHOWN = False Then Return
        ' A minimized window is skipped because scaling to its size would shrink every control.
        If WindowState = FormWindowState.Minimized Then Return
        Dim sx, sy As Double
        ' The scale is relative to the last size: widening from 800 to 1000 gives sx 1.25.
        ' origSIZE is then updated so the next resize scales from the new size.
        sx = Me.Width / origSIZE.Width
        sy = Me.Height / origSIZE.Height
        Call SCALE_FORM(Me, sx, sy, True)
        origSIZE = Me.Size
    End Sub

    Private Sub FrmTRIGGERnew_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing only hides the form, so the instance and its working buffers stay for the next
        ' time it is shown.
        Me.Hide() : e.Cancel = True
    End Sub

    Private WithEvents SCENE_LIST_EDIT As FrmSCENElist

    Private Sub TxtCALL1_DoubleClick(sender As Object, e As EventArgs) Handles txtCALL1.DoubleClick, txtCALL2.DoubleClick, txtCALL3.DoubleClick, txtCALL4.DoubleClick
        Try
            ' The Try swallows the exception when no editor exists yet or it was already disposed.
            SCENE_LIST_EDIT.Dispose()
        Catch
        End Try

        SCENE_LIST_EDIT = New FrmSCENElist
        SCENE_LIST_EDIT.MAX_OBJECTS = 4
        SCENE_LIST_EDIT.RETURN_OPTION_WITHNAME = True
        ' RETURN_IDX comes back with EDITsceneLISTdone so the result can be matched to the trigger
        ' it was opened for.
        SCENE_LIST_EDIT.RETURN_IDX = Me.currINDEX

        SCENE_LIST_EDIT.Show()

        Dim Buf(3) As String
        For i As Integer = 0 To 3 Step 1
            Buf(i) = txtSZENE(i).Text
        Next
        SCENE_LIST_EDIT.Transfer_ITEMS_STRING(Buf)

    End Sub

    Private Sub SCENE_LIST_EDIT_DONE(INDEX As Integer) Handles SCENE_LIST_EDIT.EDITsceneLISTdone


        ' The result is dropped if a different trigger was selected in the meantime. Boxes beyond
        ' the returned items are blanked. Only the text changes here; CALL_OBJECTS is rebuilt from
        ' the boxes in TXTcall_Leave.
        If INDEX = currINDEX Then
            Dim tmpTXT() As String = Nothing
            SCENE_LIST_EDIT.Get_ITEMS_STRING(tmpTXT)
            For i As Integer = 0 To 3 Step 1
                If tmpTXT.Length > i Then
                    txtSZENE(i).Text = tmpTXT(i)
                Else
                    txtSZENE(i).Text = ""
                End If
            Next
        End If

        SCENE_LIST_EDIT.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' These values are passed to CREATE_OVERVIEW to say which section of the trigger was edited.
    ''' </summary>
    Public Enum OVtypes
        notSELECTED = 0
        INPORT = 1
        INFRARED = 2
        MIDI = 3
        RS232 = 4
        RTC_TIMER = 5
        SCENES = 6
        DALI = 7
    End Enum

    Private Sub OPEN_SCENEWINDOW(ByRef SENDER As Object)
        ' The picker window is created once on first use and reused afterwards. Any error while
        ' filling or showing it is swallowed by the Catch.
        If IsNothing(SCENESETUP) = True Then SCENESETUP = New FrmOverviewAndText  'opens settings window without show() 
        Try
            SCENESETUP.ROW = 0
            ' COL is the number DMXfaceLIB.ToInteger reads from the sender's name, minus one.
            ' SCENENwahl later uses it as the txtSZENE index.
            SCENESETUP.COL = DMXfaceLIB.ToInteger(SENDER.name, 0, Integer.MaxValue, 0, True) - 1

            SCENESETUP.ACCEPT_ITEMS_RESET()
            SCENESETUP.ACCEPT_ITEMS_ADD(ObjectNr.PROGRAM)
            SCENESETUP.ACCEPT_ITEMS_ADD(ObjectNr.SCENE)


            ' A last-shown value of 65535 or above 4096 is reset to 0 before the picker lists
            ' items from it.
            If FrmDMXFACE.TEXT_AND_OVERVIW_LAST_SHOWN = 65535 Or (FrmDMXFACE.TEXT_AND_OVERVIW_LAST_SHOWN > 4096) Then
                FrmDMXFACE.TEXT_AND_OVERVIW_LAST_SHOWN = 0
            End If

            SCENESETUP.SHOWitems(FrmDMXFACE.TEXT_AND_OVERVIW_LAST_SHOWN)
            SCENESETUP.Show()
            SCENESETUP.WindowState = FormWindowState.Normal
            SCENESETUP.BringToFront()
        Catch
        End Try
    End Sub

    Private Sub SCENENwahl(Selection As String, ROW As Integer, COL As Integer) Handles SCENESETUP.SCENENwahl
        ' Only the box text is set; the object number is stored when the box's Leave handler runs.
        Me.txtSZENE(COL).Text = Selection
        SCENESETUP.Hide()
    End Sub


    Private Sub LstOVERVIEW_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOVERVIEW.Click
        Dim trg As Integer
        trg = Me.lstOVERVIEW.SelectedIndex
        If trg >= 0 Then
            ' The first five characters of an overview line hold the one-based trigger number, so
            ' one is subtracted to get the index.
            trg = DMXfaceLIB.ToInteger(Mid(lstOVERVIEW.Items(trg), 1, 5), 0, Integer.MaxValue, 0, True)
            SHOW_TRIGGER_DATA(trg - 1)
        End If
    End Sub

    'toggle hexmode
    Private Sub CmdHEXMODEonoff_Click(sender As Object, e As System.EventArgs) Handles cmdHEXMODEonoff.Click
        Me.RS232HEXMODE = Not Me.RS232HEXMODE
        Me.SHOW_SERIAL_DATA()
    End Sub

    Private Sub LstTRIGGER_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lstTRIGGER.KeyDown
        Dim ID As Integer

        ID = lstTRIGGER.SelectedIndex

        ' Delete resets the selected trigger's working copy after confirmation. The device keeps
        ' the old data until the trigger is saved.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Shure to delete Trigger " & lstTRIGGER.Items(ID), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
            WorkBuff(ID).Initialize(-1)
            WorkBuff(ID).HasChanged = True

            SHOW_TRIGGER_DATA(ID)

            SHOW_TRIGGER_LIST()
        End If

        If (e.KeyCode = Keys.C) And e.Control Then

            ' Ctrl+C only remembers the index. Ctrl+V copies that working copy at paste time, so
            ' edits made to the source in between are included.
            TRIGNRtoCOPYPASTE = ID

        End If

        If (e.KeyCode = Keys.V) And e.Control Then

            If TRIGNRtoCOPYPASTE <> -1 Then
                DMXFACEconsole.DMXface.COPY_TRIGGER(WorkBuff(TRIGNRtoCOPYPASTE), WorkBuff(ID))

                SHOW_TRIGGER_DATA(ID)

                SHOW_TRIGGER_LIST()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Ctrl+Z anywhere on the form opens the undo window.
    ''' </summary>
    Private Sub FrmTRIGGERnew_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Z) And e.Control Then
            FrmDMXFACE.UNDO_FORM_SHOW(Nothing, Nothing)
        End If
    End Sub

    Private Sub FrmTRIGGERnew_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Me.Cursor = Cursors.Default
        ' Releasing any key ends a pending Ctrl-drag, so MouseUp then does nothing.
        DragSourceIDX = -1
    End Sub


    Private Sub LstTRIGGER_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstTRIGGER.MouseDown
        ' A drag starts only when Ctrl is held while pressing on the list. Otherwise any earlier
        ' drag state is cleared.
        If My.Computer.Keyboard.CtrlKeyDown = True Then
            DragSourceIDX = Me.lstTRIGGER.IndexFromPoint(e.X, e.Y)
            Me.Cursor = Cursors.NoMoveVert
        Else
            DragSourceIDX = -1
            Me.Cursor = Cursors.Default
        End If
    End Sub


    Private Sub LstTRIGGER_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstTRIGGER.MouseUp
        If DragSourceIDX < 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        DragDestIDX = Me.lstTRIGGER.IndexFromPoint(e.X, e.Y)


        If DragDestIDX < 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If DragDestIDX <> DragSourceIDX Then
            ' The move is recorded with trigger object numbers, 24576 plus the index for both
            ' ends. Dropping onto the same entry records nothing.
            MoveObjects_Add(DragSourceIDX + 24576, DragDestIDX + 24576, "")
        End If
        Me.Cursor = Cursors.Default

    End Sub

End Class
