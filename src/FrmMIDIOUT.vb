''' <summary>
''' Edits one stored sequence as up to four MIDI output messages, with each message shown on a row
''' of four combo boxes (command, channel, first value, second value). On load, the rows are built
''' by cloning the hidden designer combos. The sequence at SEQ_IDX is then copied into the MIDI_DATA
''' buffer, and SHOW_MIDI_DATA parses its raw status and data bytes into the rows. OK works the
''' other way: it rebuilds MIDI_DATA from the row texts, writes it back only if it differs from the
''' stored data, raises MIDIedit_DONE in that case, and then disposes the form. The MIDI IN button
''' fills a row from the device's last received event, using the last clicked row recorded by
''' Cmb_Click as a fallback.
''' </summary>
Public Class FrmMIDIOUT
    ''' <summary>
    ''' Must be set before the form loads, because Load and OK both index the sequence table with
    ''' it.
    ''' </summary>
    Public SEQ_IDX As Integer
    ''' <summary>
    ''' Working copy of the sequence bytes, one byte value per element, where values of 128 and
    ''' above are status bytes. It starts empty so SHOW_MIDI_DATA can run before anything is loaded.
    ''' </summary>
    Dim MIDI_DATA() As UInt16 = New UInt16() {}
    Event MIDIedit_DONE(ByVal SEQ_IDX As Integer, ByVal HasChanged As Boolean)
    Public USEDentrys As Integer
    ''' <summary>
    ''' VB array bounds are inclusive, so each row array below has ENTRYs + 1 slots, but the loops
    ''' only fill and use 0 to ENTRYs - 1.
    ''' </summary>
    Const ENTRYs As Integer = 4


    Dim cmbMIDIDATA(ENTRYs) As ComboBox
    Dim cmbMIDICH(ENTRYs) As ComboBox
    Dim cmbMIDIval1(ENTRYs) As ComboBox
    Dim cmbMIDIval2(ENTRYs) As ComboBox
    ''' <summary>
    ''' Row last clicked, found from the clicked combo's Name. It stays -1 until a click, and MIDI
    ''' IN uses it only when every row already has a command.
    ''' </summary>
    Dim CURRENT_LINE As Integer = -1

    Dim lbDATA(ENTRYs) As Label
    Dim lbCH(ENTRYs) As Label
    Dim lbVELO(ENTRYs) As Label


    ''' <summary>
    ''' Vertical pixel step between cloned rows; row i sits i * DY below its template.
    ''' </summary>
    Const DY As Integer = 25
    ''' <summary>
    ''' Values are the high nibble of a MIDI status byte. Only 8 to 15 appear in the combos, because
    ''' status bytes are 128 or more, so their high nibble is at least 8.
    ''' </summary>
    Public Enum _MIDI_COMMAND As Integer
        CMD_0 = &H0
        CMD_1 = &H1
        CMD_2 = &H2
        CMD_3 = &H3
        CMD_4 = &H4
        CMD_5 = &H5
        CMD_6 = &H6
        CMD_7 = &H7
        NoteOff = &H8
        NoteOn = &H9
        AfterTouch = &HA
        ControlChange = &HB
        ProgramChange = &HC
        ChannelPressure = &HD
        PtichWheel = &HE
        SysExclusive = &HF
    End Enum
    Private Sub FrmSERIAL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The designer combos only act as layout and style templates, so they are hidden and
        ' cloned.
        dcmbMIDICH.Visible = False
        dcmbMIDIDATA.Visible = False
        dcmbMIDIval1.Visible = False
        dcmbMIDIval2.Visible = False

        For i As Integer = 0 To ENTRYs - 1

            cmbMIDIDATA(i) = New ComboBox
            With cmbMIDIDATA(i)
                .Parent = Me
                .AutoSize = dcmbMIDIDATA.AutoSize
                .Anchor = dcmbMIDIDATA.Anchor
                ' The row number is stored as the Name, so the shared handlers can recover the row
                ' from sender.name.
                .Name = i.ToString
                .Font = dcmbMIDIDATA.Font
                .Text = ""
                .Size = dcmbMIDIDATA.Size
                .Location = New Point(dcmbMIDIDATA.Location.X, dcmbMIDIDATA.Location.Y + i * DY)
                .BackColor = dcmbMIDIDATA.BackColor
                .ForeColor = dcmbMIDIDATA.ForeColor
                ' Adds the eight command names from NoteOff to SysExclusive, so list index 0
                ' corresponds to enum value 8.
                For q As _MIDI_COMMAND = _MIDI_COMMAND.NoteOff To _MIDI_COMMAND.SysExclusive
                    .Items.Add(q.ToString)
                Next
                .Visible = True
                AddHandler .SelectedIndexChanged, AddressOf CmbMIDIaktion_SelectedIndexChanged
                AddHandler .Click, AddressOf Cmb_Click

            End With


            cmbMIDICH(i) = New ComboBox
            With cmbMIDICH(i)
                .Parent = Me
                .AutoSize = dcmbMIDICH.AutoSize
                .Anchor = dcmbMIDICH.Anchor
                .Name = i.ToString
                .Font = dcmbMIDICH.Font
                .Text = ""
                .Size = dcmbMIDICH.Size
                .Location = New Point(dcmbMIDICH.Location.X, dcmbMIDICH.Location.Y + i * DY)
                .BackColor = dcmbMIDICH.BackColor
                .ForeColor = dcmbMIDICH.ForeColor
                ' Channels are listed 1 to 16, while the status byte carries them as 0 to 15.
                For q As Integer = 1 To 16
                    .Items.Add("Channel " & q.ToString)
                Next
                .Visible = True
                AddHandler .Click, AddressOf Cmb_Click
            End With


            ' The value combos start without items; CbmAKTIONfill fills them once a command is
            ' selected.
            cmbMIDIval1(i) = New ComboBox
            With cmbMIDIval1(i)
                .Parent = Me
                .AutoSize = dcmbMIDIval1.AutoSize
                .Anchor = dcmbMIDIval1.Anchor
                .Name = i.ToString
                .Font = dcmbMIDIval1.Font
                .Text = ""
                .Size = dcmbMIDIval1.Size
                .Location = New Point(dcmbMIDIval1.Location.X, dcmbMIDIval1.Location.Y + i * DY)
                .BackColor = dcmbMIDIval1.BackColor
                .ForeColor = dcmbMIDIval1.ForeColor
                .Visible = True
                AddHandler .Click, AddressOf Cmb_Click
            End With


            cmbMIDIval2(i) = New ComboBox
            With cmbMIDIval2(i)
                .Parent = Me
                .AutoSize = dcmbMIDIval2.AutoSize
                .Anchor = dcmbMIDIval2.Anchor
                .Name = i.ToString
                .Font = dcmbMIDIval2.Font
                .Text = ""
                .Size = dcmbMIDIval2.Size
                .Location = New Point(dcmbMIDIval2.Location.X, dcmbMIDIval2.Location.Y + i * DY)
                .BackColor = dcmbMIDIval2.BackColor
                .ForeColor = dcmbMIDIval2.ForeColor
                .Visible = True
                AddHandler .Click, AddressOf Cmb_Click
            End With

        Next

        ' Loads the stored bytes into the buffer before displaying them, so Cancel leaves the
        ' stored sequence untouched.
        Copy_Array(DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data, MIDI_DATA)
        SHOW_MIDI_DATA()
    End Sub

    ''' <summary>
    ''' Rebuilds the value lists of one row to suit the chosen command. Notes get note names and
    ''' velocities 0 to 127. Program change shows programs 1 to 128 and hides the second box. Every
    ''' other command gets raw Data 0 to 127 in both boxes.
    ''' </summary>
    Private Sub CbmAKTIONfill(ByVal INDEX As Integer, ByVal MIDIaktion As _MIDI_COMMAND)
        Select Case MIDIaktion

            Case _MIDI_COMMAND.NoteOn
                ' NOTE ON
                cmbMIDIval1(INDEX).Items.Clear()
                For x As Integer = 0 To 127
                    cmbMIDIval1(INDEX).Items.Add(MIDItoNOTE(x))
                Next
                cmbMIDIval2(INDEX).Visible = True
                cmbMIDIval2(INDEX).Items.Clear()
                For x As Integer = 0 To 127
                    cmbMIDIval2(INDEX).Items.Add("Velocity " & x.ToString)
                Next
                cmbMIDICH(INDEX).Visible = True
                cmbMIDIval1(INDEX).Visible = True
                cmbMIDIval2(INDEX).Visible = True

            Case _MIDI_COMMAND.NoteOff
                ' NOTE OFF
                cmbMIDIval1(INDEX).Items.Clear()
                For x As Integer = 0 To 127
                    cmbMIDIval1(INDEX).Items.Add(MIDItoNOTE(x))
                Next
                cmbMIDIval2(INDEX).Visible = True
                cmbMIDIval2(INDEX).Items.Clear()
                For x As Integer = 0 To 127
                    cmbMIDIval2(INDEX).Items.Add("Velocity " & x.ToString)
                Next
                cmbMIDICH(INDEX).Visible = True
                cmbMIDIval1(INDEX).Visible = True
                cmbMIDIval2(INDEX).Visible = True

            Case _MIDI_COMMAND.ProgramChange
                ' PROGRAM CHANGE

                cmbMIDIval1(INDEX).Items.Clear()
                For x As Integer = 1 To 128
                    cmbMIDIval1(INDEX).Items.Add("Program " & x.ToString)
                Next
                cmbMIDIval2(INDEX).Items.Clear()
                cmbMIDICH(INDEX).Visible = True
                cmbMIDIval1(INDEX).Visible = True
                ' Program change carries a single data byte, so the second box is hidden.
                cmbMIDIval2(INDEX).Visible = False

            Case Else
                cmbMIDIval1(INDEX).Items.Clear()
                cmbMIDIval2(INDEX).Items.Clear()
                For x As Integer = 0 To 127
                    cmbMIDIval1(INDEX).Items.Add("Data " & x.ToString)
                    cmbMIDIval2(INDEX).Items.Add("Data " & x.ToString)
                Next
                cmbMIDICH(INDEX).Visible = True
                cmbMIDIval1(INDEX).Visible = True
                cmbMIDIval2(INDEX).Visible = True
        End Select

    End Sub


    Private Sub CmbMIDIaktion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dcmbMIDIDATA.SelectedIndexChanged
        Dim tInd As Integer = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        ' Converts the list position back to the enum value by adding 8, so index 1 gives 9, which
        ' is NoteOn.
        CbmAKTIONfill(tInd, cmbMIDIDATA(tInd).SelectedIndex + 8)
    End Sub


    ''' <summary>
    ''' Clears all rows, then walks the buffer and fills at most four rows.
    ''' </summary>
    Private Sub SHOW_MIDI_DATA()
        For r As Integer = 0 To ENTRYs - 1
            cmbMIDIDATA(r).Text = ""
            cmbMIDICH(r).Visible = False
            cmbMIDICH(r).Text = ""
            cmbMIDIval1(r).Visible = False
            cmbMIDIval1(r).Text = ""
            cmbMIDIval2(r).Visible = False
            cmbMIDIval2(r).Text = ""
        Next
        ' An empty buffer leaves every row blank, which is the state Clear relies on.
        If MIDI_DATA.Length = 0 Then Exit Sub

        Dim tINDEX As Integer = 0
        Dim tPoT As Integer = 0
        While tPoT < MIDI_DATA.Length
            ' Stops after four rows have been filled, because only rows 0 to 3 exist.
            If tINDEX > 3 Then Exit While
            ' Data bytes that arrive before any status byte cannot be placed on a row, so they are
            ' skipped.
            If MIDI_DATA(tPoT) < 128 Then
                tPoT += 1
                Continue While
            End If
            ' The high nibble selects the command and the low nibble the channel, shown from 1.
            ' For example, 147 (0x93) gives 147 >> 4 = 9, NoteOn, and 147 And 15 = 3, shown as
            ' channel 4.
            Dim tCMD As _MIDI_COMMAND = (MIDI_DATA(tPoT) >> 4)
            Dim tCH As Byte = (MIDI_DATA(tPoT) And 15) + 1
            Select Case tCMD
                Case _MIDI_COMMAND.NoteOff
                    tPoT += 1
                    ' If either data byte has its top bit set, the loop continues without
                    ' advancing, so that byte is parsed again as the next status byte.
                    If MIDI_DATA(tPoT) > 127 OrElse MIDI_DATA(tPoT + 1) > 127 Then Continue While

                    cmbMIDIDATA(tINDEX).Text = tCMD.ToString
                    cmbMIDICH(tINDEX).Visible = True
                    cmbMIDICH(tINDEX).Text = "Channel:" & tCH
                    cmbMIDIval1(tINDEX).Visible = True
                    cmbMIDIval1(tINDEX).Text = MIDItoNOTE(MIDI_DATA(tPoT))
                    cmbMIDIval2(tINDEX).Visible = True
                    cmbMIDIval2(tINDEX).Text = "Velocity:" & MIDI_DATA(tPoT + 1).ToString
                    tPoT += 2
                    tINDEX += 1
                Case _MIDI_COMMAND.NoteOn
                    tPoT += 1
                    If MIDI_DATA(tPoT) > 127 OrElse MIDI_DATA(tPoT + 1) > 127 Then Continue While
                    cmbMIDIDATA(tINDEX).Text = tCMD.ToString
                    cmbMIDICH(tINDEX).Visible = True
                    cmbMIDICH(tINDEX).Text = "Channel:" & tCH
                    cmbMIDIval1(tINDEX).Visible = True
                    cmbMIDIval1(tINDEX).Text = MIDItoNOTE(MIDI_DATA(tPoT))
                    cmbMIDIval2(tINDEX).Visible = True
                    cmbMIDIval2(tINDEX).Text = "Velocity:" & MIDI_DATA(tPoT + 1).ToString
                    tPoT += 2
                    tINDEX += 1
                Case _MIDI_COMMAND.ProgramChange
                    tPoT += 1
                    If MIDI_DATA(tPoT) > 127 Then Continue While
                    cmbMIDIDATA(tINDEX).Text = tCMD.ToString
                    cmbMIDICH(tINDEX).Visible = True
                    cmbMIDICH(tINDEX).Text = "Channel:" & tCH
                    cmbMIDIval1(tINDEX).Visible = True
                    ' The stored program 0 to 127 is displayed as 1 to 128.
                    cmbMIDIval1(tINDEX).Text = "Program:" & (MIDI_DATA(tPoT) + 1).ToString
                    tPoT += 1
                    tINDEX += 1
                ' Other commands take zero, one or two data bytes, each checked against the buffer
                ' end. The row index only advances after two data bytes; with fewer, the next
                ' status byte is shown on the same row.
                Case Else
                    cmbMIDIDATA(tINDEX).Text = tCMD.ToString
                    cmbMIDICH(tINDEX).Visible = True
                    cmbMIDICH(tINDEX).Text = "Channel:" & tCH
                    tPoT += 1
                    If tPoT >= MIDI_DATA.Length OrElse MIDI_DATA(tPoT) > 127 Then Continue While
                    cmbMIDIval1(tINDEX).Visible = True
                    cmbMIDIval1(tINDEX).Text = "Data:" & MIDI_DATA(tPoT).ToString
                    tPoT += 1
                    If tPoT >= MIDI_DATA.Length OrElse MIDI_DATA(tPoT) > 127 Then Continue While
                    cmbMIDIval2(tINDEX).Visible = True
                    cmbMIDIval2(tINDEX).Text = "Data:" & MIDI_DATA(tPoT).ToString
                    tPoT += 1
                    tINDEX += 1
            End Select
        End While

    End Sub
    Private Sub CmdCLEAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCLEAR.Click
        ' Empties only the working copy and the display. The stored sequence changes only when OK
        ' is pressed.
        ReDim MIDI_DATA(-1)
        SHOW_MIDI_DATA()
    End Sub

    Private Sub CmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Rebuilds the buffer from scratch, row by row, in row order.
        ReDim MIDI_DATA(-1)
        For r As Integer = 0 To ENTRYs - 1
            Dim hasCMD As Boolean = False
            Dim tCMD As _MIDI_COMMAND
            ' A row counts only if its command text exactly matches an enum name, so blank or
            ' hand-typed text skips the row.
            For CMD As _MIDI_COMMAND = _MIDI_COMMAND.NoteOff To _MIDI_COMMAND.SysExclusive
                If cmbMIDIDATA(r).Text = CMD.ToString Then
                    hasCMD = True
                    tCMD = CMD
                    Exit For
                End If
            Next
            If hasCMD = True Then
                ' The channel is parsed with bounds 1 to 16 and default 1, written back in display
                ' form, and then made zero-based for the status byte.
                Dim tCH As Integer = ToInteger(cmbMIDICH(r).Text, 1, 16, 1, True)
                cmbMIDICH(r).Text = "Channel:" & tCH
                tCH -= 1
                Select Case tCMD
                    Case _MIDI_COMMAND.NoteOn
                        Dim tVALUE1 As Integer = NOTEtoMIDI(cmbMIDIval1(r).Text)
                        If tVALUE1 < 0 Then tVALUE1 = 0
                        If tVALUE1 > 127 Then tVALUE1 = 127
                        cmbMIDIval1(r).Text = MIDItoNOTE(tVALUE1)
                        Dim tVALUE2 As Integer
                        ' An empty velocity defaults to 127 for NoteOn, whereas NoteOff below
                        ' defaults to 0.
                        If cmbMIDIval2(r).Text = "" Then tVALUE2 = 127 Else tVALUE2 = ToInteger(cmbMIDIval2(r).Text, 0, 127, 0, True)
                        cmbMIDIval2(r).Text = "Velocity: " & tVALUE2
                        ' ReDim takes an upper bound, so Length + 2 grows the array by three: from
                        ' empty, ReDim (2) gives slots 0 to 2 for status, note and velocity.
                        ReDim Preserve MIDI_DATA(MIDI_DATA.Length + 2)
                        ' Status is command times 16 plus channel. For example, NoteOn on channel
                        ' 10 gives 9 << 4 + 9 = 153.
                        MIDI_DATA(MIDI_DATA.Length - 3) = (tCMD << 4) + tCH
                        MIDI_DATA(MIDI_DATA.Length - 2) = tVALUE1
                        MIDI_DATA(MIDI_DATA.Length - 1) = tVALUE2


                    Case _MIDI_COMMAND.NoteOff
                        Dim tVALUE1 As Integer = NOTEtoMIDI(cmbMIDIval1(r).Text)
                        If tVALUE1 < 0 Then tVALUE1 = 0
                        If tVALUE1 > 127 Then tVALUE1 = 127
                        cmbMIDIval1(r).Text = MIDItoNOTE(tVALUE1)
                        Dim tVALUE2 As Integer
                        If cmbMIDIval2(r).Text = "" Then tVALUE2 = 0 Else tVALUE2 = ToInteger(cmbMIDIval2(r).Text, 0, 127, 0, True)
                        ReDim Preserve MIDI_DATA(MIDI_DATA.Length + 2)
                        MIDI_DATA(MIDI_DATA.Length - 3) = (tCMD << 4) + tCH
                        MIDI_DATA(MIDI_DATA.Length - 2) = tVALUE1
                        MIDI_DATA(MIDI_DATA.Length - 1) = tVALUE2


                    Case _MIDI_COMMAND.ProgramChange
                        ' The user picks programs 1 to 128; one is subtracted so the byte is 0 to
                        ' 127, the reverse of the display step.
                        Dim tVALUE1 As Integer = ToInteger(cmbMIDIval1(r).Text, 1, 128, 1, True)
                        tVALUE1 -= 1
                        ReDim Preserve MIDI_DATA(MIDI_DATA.Length + 1)
                        MIDI_DATA(MIDI_DATA.Length - 2) = (tCMD << 4) + tCH
                        MIDI_DATA(MIDI_DATA.Length - 1) = tVALUE1

                    Case Else
                        ' ReDim to the old Length adds exactly one slot, for the status byte
                        ' alone.
                        ReDim Preserve MIDI_DATA(MIDI_DATA.Length)
                        MIDI_DATA(MIDI_DATA.Length - 1) = (tCMD << 4) + tCH
                        ' Data bytes are appended only for non-blank boxes, so these messages can
                        ' be one, two or three bytes long.
                        If cmbMIDIval1(r).Text.Trim <> "" Then
                            Dim tVALUE1 As Integer = ToInteger(cmbMIDIval1(r).Text, 0, 127, 0, True)
                            cmbMIDIval1(r).Text = "Data:" & tVALUE1
                            ReDim Preserve MIDI_DATA(MIDI_DATA.Length)
                            MIDI_DATA(MIDI_DATA.Length - 1) = tVALUE1
                        End If
                        If cmbMIDIval2(r).Text.Trim <> "" Then
                            Dim tVALUE2 As Integer = ToInteger(cmbMIDIval2(r).Text, 0, 127, 0, True)
                            cmbMIDIval2(r).Text = "Data:" & tVALUE2
                            ReDim Preserve MIDI_DATA(MIDI_DATA.Length)
                            MIDI_DATA(MIDI_DATA.Length - 1) = tVALUE2
                        End If

                End Select
            End If

        Next
        With DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX)
            ' Writes back only on a real difference. The sequence is cleared, marked as MIDI
            ' output and refilled, and only then is the event raised, which is why HasChanged is
            ' always True when it fires.
            If Compare_Array(.Data, MIDI_DATA) = False Then
                .CLEAR()
                .SequenceType = SEQtype.MIDI_OUT
                Copy_Array(MIDI_DATA, .Data)
                RaiseEvent MIDIedit_DONE(SEQ_IDX, True)
            End If
        End With
        ' The form is disposed whether or not anything changed.
        [Dispose]()
    End Sub

    Private Sub CmdCANCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click
        ' Closes the form without touching the stored sequence.
        [Dispose]()
    End Sub


    Private Sub CmdMIDIIN_Click(sender As Object, e As EventArgs) Handles cmdMIDIIN.Click


        Dim tMIDI As String = ""
        ' The last event comes back as a string in which each of the first four characters holds
        ' one value: command, zero-based channel and two data values.
        DMXFACEconsole.DMXface.GET_MIDIlastEvent(tMIDI)
        ' Fewer than four characters means there is no usable event, so the rows are left
        ' unchanged.
        If tMIDI.Length < 4 Then Exit Sub

        Dim tINDEX As Integer = -1
        ' find first index without a command
        For r As Integer = 0 To ENTRYs - 1
            If cmbMIDIDATA(r).Text = "" Then
                tINDEX = r
                Exit For
            End If
        Next
        ' When every row already has a command, the last clicked row is overwritten, or row 0 if
        ' none was clicked.
        If tINDEX = -1 Then tINDEX = CURRENT_LINE
        If tINDEX = -1 Then tINDEX = 0

        ' The first character's code is used as the command value directly, so code 9 gives
        ' NoteOn. It is not a full status byte.
        Dim tCMD As _MIDI_COMMAND = Asc(tMIDI.Chars(0))
        Dim tCH As Byte = Asc(tMIDI.Chars(1)) + 1
        Dim tDAT1 As Integer = Asc(tMIDI.Chars(2))
        Dim tDAT2 As Integer = Asc(tMIDI.Chars(3))

        ' Sets only the texts. The value lists are not rebuilt here, so they keep whatever
        ' CbmAKTIONfill last put in them for this row.
        cmbMIDIDATA(tINDEX).Text = tCMD.ToString
        cmbMIDICH(tINDEX).Text = tCH.ToString
        Select Case tCMD
            Case _MIDI_COMMAND.NoteOn, _MIDI_COMMAND.NoteOff
                cmbMIDIval1(tINDEX).Visible = True
                cmbMIDIval1(tINDEX).Text = MIDItoNOTE(tDAT1)
                cmbMIDIval2(tINDEX).Visible = True
                cmbMIDIval2(tINDEX).Text = "Velocity:" & tDAT2
            Case _MIDI_COMMAND.ProgramChange
                cmbMIDIval1(tINDEX).Visible = True
                ' The program is shown one-based, to match SHOW_MIDI_DATA and what OK parses back.
                cmbMIDIval1(tINDEX).Text = "Program:" & tDAT1 + 1
            Case Else
                cmbMIDIval1(tINDEX).Visible = True
                cmbMIDIval1(tINDEX).Text = "Data:" & tDAT1
                cmbMIDIval2(tINDEX).Visible = True
                cmbMIDIval2(tINDEX).Text = "Data:" & tDAT2
        End Select
    End Sub

    ''' <summary>
    ''' Shared by all cloned combos and the templates, so MIDI IN knows which row the user last
    ''' touched.
    ''' </summary>
    Private Sub Cmb_Click(sender As Object, e As EventArgs) Handles dcmbMIDIval1.Click, dcmbMIDICH.Click, dcmbMIDIDATA.Click, dcmbMIDIval2.Click

        CURRENT_LINE = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)

    End Sub
End Class
