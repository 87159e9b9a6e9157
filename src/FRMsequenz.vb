' Builds and runs the sequence editor window, with one row of cloned controls for each entry of
' DMXface.SEQUENCE. Each row shows a type combo, a data summary and a name, and has buttons to
' save, delete, test, edit and import. Editing goes through a child editor window chosen by the
' row's type; its completion event saves the entry through SaveSequence and redraws the row with
' SHOW_SEQUENCE. The data lives in DMXface.SEQUENCE, and unsaved entries are marked by HasChanged
' and a yellow Save button. Other code refers to a sequence by object number &H5000 plus its
' index, for names, undo and moving.
Option Explicit On
Imports VelvaLin.DMXFACEconsole

Public Class FrmSEQUENZ
    'Sequence capture / edit form
    Const MAXSEQ As Integer = 63                                                       ' NUMBER OF USED SEQUENSES -1
    Const OFFSET As Integer = 27
    Private lbNAME(MAXSEQ) As Label
    Private txtDATA(MAXSEQ) As TextBox
    Private cmdDEL(MAXSEQ) As Button
    Private cmdTEST(MAXSEQ) As Button
    Private cmdSAVE(MAXSEQ) As Button
    Private cmdEDIT(MAXSEQ) As Button
	Private cmdIMPORT(MAXSEQ) As Button
    Private cmbTYPE(MAXSEQ) As ComboBox
    Private WithEvents IRCAPTURE As FrmIRcapture
    Private WithEvents IRCAPTUREold As frmIR_CMD
    Private WithEvents EDITbusCMD As frmEDITbusCMD
    Private WithEvents EDITserial As FrmEDITserial
    Private WithEvents PRONTOCODE As frmIR_PRONTO
    Private WithEvents MIDIedit As FrmMIDIOUT
    Private WithEvents KNXedit As frmSEQ_KNXeditor
    ''' <summary>
    ''' SEQcode and SEQtext are parallel arrays: index i pairs a sequence type with its combo text.
    ''' GetSEQtypeTXT and GetSEQtypeFROMtext search them in both directions.
    ''' </summary>
    Private SEQcode() As SEQtype
    Private SEQtext() As String
    ''' <summary>
    ''' This holds the row where a Ctrl-drag began, or -1 when no drag is active.
    ''' </summary>
    Private DragSourceIDX As Integer
    Private DragDestIDX As Integer
    ''' <summary>
    ''' This stays False until the form is first shown. It lets DcmbTYPE_SelectedIndexChanged ignore
    ''' the combo text changes that LOAD_SEQ_DATA makes while loading.
    ''' </summary>
    Private isSHOWN As Boolean = False
    Private WithEvents NAMEinputBOX As frmTEXTinput
    Private Sub FrmSEQUENZ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        ' Both tables must be redimensioned to the same bound, because the lookups index them
        ' together.
        ReDim SEQcode(24)
        ReDim SEQtext(24)
        SEQcode(0) = SEQtype.NOT_USED
        SEQtext(0) = ""
        SEQcode(1) = SEQtype.IR_CODE
        SEQtext(1) = "INFRARED CAPTURE"
        SEQcode(2) = SEQtype.SERIAL_PORT1
        SEQtext(2) = "SERIALPORT 1"
        SEQcode(3) = SEQtype.SERIAL_PORT2
        SEQtext(3) = "SERIALPORT 2"
        SEQcode(4) = SEQtype.BUS_COMMAND
        SEQtext(4) = "BUS COMMAND"
        SEQcode(5) = SEQtype.MIDI_OUT
        SEQtext(5) = "MIDI SEND"
        SEQcode(6) = SEQtype.KNX_COMMAND
        SEQtext(6) = "KNX COMMAND"
        SEQcode(7) = SEQtype.LAN_SOCKET1
        SEQtext(7) = "LAN SOCKET 2"
        SEQcode(8) = SEQtype.LAN_SOCKET2
        SEQtext(8) = "LAN SOCKET 3"
        SEQcode(9) = SEQtype.LAN_SOCKET3
        SEQtext(9) = "LAN SOCKET 4"
        SEQcode(10) = SEQtype.LAN_SOCKET4
        SEQtext(10) = "LAN SOCKET 5"
        SEQcode(11) = SEQtype.LAN_SOCKET5
        SEQtext(11) = "LAN SOCKET 6"
        SEQcode(12) = SEQtype.LAN_SOCKET6
        SEQtext(12) = "LAN SOCKET 7"
        SEQcode(13) = SEQtype.CharBuffer1
        SEQtext(13) = "CharBuffer 1"
        SEQcode(14) = SEQtype.CharBuffer2
        SEQtext(14) = "CharBuffer 2"
        SEQcode(15) = SEQtype.CharBuffer3
        SEQtext(15) = "CharBuffer 3"
        SEQcode(16) = SEQtype.CharBuffer4
        SEQtext(16) = "CharBuffer 4"
        SEQcode(17) = SEQtype.CharBuffer5
        SEQtext(17) = "CharBuffer 5"
        SEQcode(18) = SEQtype.CharBuffer6
        SEQtext(18) = "CharBuffer 6"
        SEQcode(19) = SEQtype.CharBuffer7
        SEQtext(19) = "CharBuffer 7"
        SEQcode(20) = SEQtype.CharBuffer8
        SEQtext(20) = "CharBuffer 8"
        SEQcode(21) = SEQtype.CharBuffer9
        SEQtext(21) = "CharBuffer 9"
        SEQcode(22) = SEQtype.CharBuffer10
        SEQtext(22) = "CharBuffer 10"
        SEQcode(23) = SEQtype.CharBuffer11
        SEQtext(23) = "CharBuffer 11"
        SEQcode(24) = SEQtype.CharBuffer12
        SEQtext(24) = "CharBuffer 12"

        'Fill Combobox with options 
        For I = 0 To 12
            If (SEQtext(I) <> "") Then
                dcmbTYPE.Items.Add(SEQtext(I))
            End If
        Next

        ' The CharBuffer types (entries 13 to 24) are offered only when the connected device
        ' reports version 5.4 or later.
        If (DMXFACEconsole.DMXface.Version >= 5.4F) Then
            For I = 13 To SEQcode.Count - 1
                If (SEQtext(I) <> "") Then
                    dcmbTYPE.Items.Add(SEQtext(I))
                End If
            Next
        End If

        ' Each row is cloned from the designer template controls onto pnl, using the row number as
        ' the name string and shifting the copy down by I*OFFSET. Every handler parses sender.Name
        ' back into the row index.
        For I = 0 To DMXFACEconsole.DMXface.SEQUENCE.Length - 1
            lbNAME(I) = New Label
            ' A new label starts as "empty"; LOAD_SEQ_DATA replaces this text with the real name.
            CopyLABEL(dlbNAME, lbNAME(I), pnl, I.ToString, "empty")
            lbNAME(I).Location = New Point(dlbNAME.Location.X, dlbNAME.Location.Y + I * OFFSET)
            AddHandler lbNAME(I).DoubleClick, AddressOf DlbNAME_DoubleClick
            ' The label, data box and type combo all take the Ctrl-drag mouse handlers, so a row
            ' can be grabbed by any of them.
            AddHandler lbNAME(I).MouseDown, AddressOf MOVE_MouseDown
            AddHandler lbNAME(I).MouseUp, AddressOf MOVE_MouseUp

            txtDATA(I) = New TextBox
            CopyTEXTBOX(dtxtDATA, txtDATA(I), pnl, I.ToString, "")
            txtDATA(I).Location = New Point(dtxtDATA.Location.X, dtxtDATA.Location.Y + I * OFFSET)
            AddHandler txtDATA(I).DoubleClick, AddressOf DtxtDATA_DoubleClick
            AddHandler txtDATA(I).KeyDown, AddressOf DtxtDATA_KeyDown
            AddHandler txtDATA(I).MouseDown, AddressOf MOVE_MouseDown
            AddHandler txtDATA(I).MouseUp, AddressOf MOVE_MouseUp

            cmdSAVE(I) = New Button
            CopyBUTTON(dcmdSAVE, cmdSAVE(I), pnl, I.ToString, "Save")
            cmdSAVE(I).BackgroundImage = My.Resources.Button_Grün
            cmdSAVE(I).Location = New Point(dcmdSAVE.Location.X, dcmdSAVE.Location.Y + I * OFFSET)
            AddHandler cmdSAVE(I).Click, AddressOf DcmdSAVE_Click

            cmdDEL(I) = New Button
            CopyBUTTON(dcmdDEL, cmdDEL(I), pnl, I.ToString, "Del")
            cmdDEL(I).BackgroundImage = My.Resources.Button_Rot
            cmdDEL(I).Location = New Point(dcmdDEL.Location.X, dcmdDEL.Location.Y + I * OFFSET)
            AddHandler cmdDEL(I).Click, AddressOf DcmdDEL_Click

            cmdEDIT(I) = New Button
            CopyBUTTON(dcmdEDIT, cmdEDIT(I), pnl, I.ToString, "Edit")
            cmdEDIT(I).Location = New Point(dcmdEDIT.Location.X, dcmdEDIT.Location.Y + I * OFFSET)
            AddHandler cmdEDIT(I).Click, AddressOf DcmdEDIT_Click

            cmdTEST(I) = New Button
            CopyBUTTON(dcmdTEST, cmdTEST(I), pnl, I.ToString, "Test")
            cmdTEST(I).BackgroundImage = My.Resources.Button_Blau1
            cmdTEST(I).Location = New Point(dcmdTEST.Location.X, dcmdTEST.Location.Y + I * OFFSET)
			AddHandler cmdTEST(I).Click, AddressOf DcmdTEST_Click

			cmdIMPORT(I) = New Button
			CopyBUTTON(dcmdIMPORT, cmdIMPORT(I), pnl, I.ToString, "Import")
			cmdIMPORT(I).BackgroundImage = My.Resources.Button_Blau1
			cmdIMPORT(I).Location = New Point(dcmdIMPORT.Location.X, dcmdIMPORT.Location.Y + I * OFFSET)
			AddHandler cmdIMPORT(I).Click, AddressOf DcmdIMPORT_Click

			cmbTYPE(I) = New ComboBox
			CopyCOMBOBOX(dcmbTYPE, cmbTYPE(I), pnl, I.ToString, "")
            cmbTYPE(I).Location = New Point(dcmbTYPE.Location.X, dcmbTYPE.Location.Y + I * OFFSET)
            ' A double-click on the type combo opens the editor, the same as a double-click on the
            ' data box.
            AddHandler cmbTYPE(I).DoubleClick, AddressOf DtxtDATA_DoubleClick
            AddHandler cmbTYPE(I).SelectedIndexChanged, AddressOf DcmbTYPE_SelectedIndexChanged
            AddHandler cmbTYPE(I).MouseWheel, AddressOf DcmbTYPE_MouseWheel
            AddHandler cmbTYPE(I).KeyDown, AddressOf DtxtDATA_KeyDown
            AddHandler cmbTYPE(I).MouseDown, AddressOf MOVE_MouseDown
            AddHandler cmbTYPE(I).MouseUp, AddressOf MOVE_MouseUp
        Next

        ' The rows must exist before this call, because it writes into every row's controls.
        LOAD_SEQ_DATA()

        If (DMXFACEconsole.DMXface.OfflineMode) Then Me.Text = "Sequence editor - offline mode, test function not avilable"
    End Sub

    Private Sub FrmSEQUENZ_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        isSHOWN = True
    End Sub


    Private Sub DcmbTYPE_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dcmbTYPE.MouseWheel
        ' Marking the wheel event as handled keeps scrolling the panel from silently changing a
        ' row's sequence type.
        DirectCast(e, Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub


    ''' <summary>
    ''' Ctrl+C and Ctrl+V copy a row's sequence to or from the clipboard as a setup string. Other
    ''' keys are left to the control.
    ''' </summary>
    Private Sub DtxtDATA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtxtDATA.KeyDown
        Dim IDX As Integer
        IDX = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        If My.Computer.Keyboard.CtrlKeyDown Then
            If e.KeyCode = Keys.C Then
                Clipboard.Clear()
                ' Clear runs before SetText so that no other clipboard format from an earlier copy
                ' stays beside the new text.
                Clipboard.SetText(DMXFACEconsole.DMXface.CreateSetupStringFromSequence(DMXFACEconsole.DMXface.SEQUENCE(IDX), True))
                e.SuppressKeyPress = True
            End If
            If e.KeyCode = Keys.V Then
                Dim DATA As String
                Dim SIP As Integer
                Dim RETURN_TEXT As String
                DATA = Clipboard.GetText
                SIP = 0
                ' "-" is a sentinel value. If the parser leaves it unchanged, the pasted text
                ' carried no name, and the current name is kept.
                RETURN_TEXT = "-"
                ' InStr returns a position greater than zero when "SEQ" is found, and that counts
                ' as True. Clipboard text without "SEQ" is not parsed, and the row is just
                ' redrawn.
                If InStr(DATA, "SEQ") Then
                    DMXFACEconsole.DMXface.CreateSequenceFromSetupString(DATA, SIP, DMXFACEconsole.DMXface.SEQUENCE(IDX), RETURN_TEXT)
                    If RETURN_TEXT <> "-" Then
                        DMXFACEconsole.DMXface.SEQUENCE(IDX).TEXT = RETURN_TEXT
                    End If
                End If
                SHOW_SEQUENCE(IDX)
                ' Suppressing the key press stops the textbox from also pasting the raw text into
                ' itself.
                e.SuppressKeyPress = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only some type changes are allowed in place. Serial ports, LAN sockets and CharBuffers share
    ''' a data format, so they can switch among themselves. IR, bus, MIDI and KNX entries get a
    ''' message and their combo is reset. Selecting the blank entry clears the summary and marks the
    ''' row changed. An entry that is still NOT_USED leaves the combo text unchanged, and the chosen
    ''' type only counts when an editor is opened from it.
    ''' </summary>
    Private Sub DcmbTYPE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim NEWtype As SEQtype
        Dim IDX As Integer
        Dim ALLOWCHANGE As Boolean = False
        If (Not isSHOWN) Then Exit Sub
        IDX = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        NEWtype = GetSEQtypeFROMtext(cmbTYPE(IDX).Text)
        ' An empty or unknown combo text maps to NOT_USED, so this branch also catches a cleared
        ' combo.
        If (NEWtype = SEQtype.NOT_USED) Then
            txtDATA(IDX).Text = ""
            STATUS_CHANGED(IDX)
            Exit Sub
        End If
        Select Case DMXFACEconsole.DMXface.SEQUENCE(IDX).SequenceType
            Case SEQtype.NOT_USED
                Exit Sub
            ' IR_CODE has no allowed target type, so it falls through with ALLOWCHANGE False.
            Case SEQtype.IR_CODE
            Case SEQtype.SERIAL_PORT1, SEQtype.SERIAL_PORT2
                Select Case NEWtype
                    Case SEQtype.SERIAL_PORT1, SEQtype.SERIAL_PORT2
                        DMXFACEconsole.DMXface.SEQUENCE(IDX).SequenceType = NEWtype
                        STATUS_CHANGED(IDX)
                        ALLOWCHANGE = True
                    ' The SEQtype values are compared as ranges here, so each group's enum members
                    ' must stay consecutive.
                    Case SEQtype.LAN_SOCKET1 To SEQtype.LAN_SOCKET6, SEQtype.CharBuffer1 To SEQtype.CharBuffer12
                        DMXFACEconsole.DMXface.SEQUENCE(IDX).SequenceType = NEWtype
                        STATUS_CHANGED(IDX)
                        ALLOWCHANGE = True
                End Select
            Case SEQtype.LAN_SOCKET1 To SEQtype.LAN_SOCKET6, SEQtype.CharBuffer1 To SEQtype.CharBuffer12
                Select Case NEWtype
                    Case SEQtype.SERIAL_PORT1, SEQtype.SERIAL_PORT2
                        DMXFACEconsole.DMXface.SEQUENCE(IDX).SequenceType = NEWtype
                        STATUS_CHANGED(IDX)
                        ALLOWCHANGE = True
                    Case SEQtype.LAN_SOCKET1 To SEQtype.LAN_SOCKET6, SEQtype.CharBuffer1 To SEQtype.CharBuffer12
                        DMXFACEconsole.DMXface.SEQUENCE(IDX).SequenceType = NEWtype
                        STATUS_CHANGED(IDX)
                        ALLOWCHANGE = True
                End Select
        End Select
        'Change NOT allowed, set field text back to current setting
        If (Not ALLOWCHANGE) Then
            MsgBox("You can not change the current sequence type into the selected one, delete the current sequence first to create a new one", vbInformation)
            cmbTYPE(IDX).Text = GetSEQtypeTXT(DMXFACEconsole.DMXface.SEQUENCE(IDX).SequenceType)
        End If
    End Sub

    Private Sub DlbNAME_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dlbNAME.DoubleClick
        Dim IDX As Integer
        ' Val returns 0 for a name that is not a number, so a bad name would point at row 0.
        IDX = Val(sender.name)
        SEQUENCE_NAME_CHANGE(IDX)
    End Sub

    Private Sub DcmdDEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dcmdDEL.Click
        Dim IDX As Integer
        IDX = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        DELETE_ENTRY(IDX)
    End Sub
    ''' <summary>
    ''' Unsaved edits are written to the device first, so that PLAY_SEQUENCE runs what the row
    ''' shows.
    ''' </summary>
    Private Sub DcmdTEST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dcmdTEST.Click
        Dim IDX As Integer
        IDX = ToInteger(sender.Name, 0, Integer.MaxValue, 0, True)
        If DMXFACEconsole.DMXface.SEQUENCE(IDX).HasChanged Then
            DMXFACEconsole.DMXface.SAVE_SEQUENCE(IDX)
            STATUS_SAVED(IDX)
        End If
        DMXFACEconsole.DMXface.PLAY_SEQUENCE(IDX)
    End Sub
    Private Sub DcmdEDIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dcmdEDIT.Click
        OPEN_EDITOR_WHEN_CLICKED(ToInteger(sender.name, 0, Integer.MaxValue, 0, True))
    End Sub
    Private Sub DtxtDATA_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtxtDATA.DoubleClick
        OPEN_EDITOR_WHEN_CLICKED(ToInteger(sender.name, 0, Integer.MaxValue, 0, True))
    End Sub

    ''' <summary>
    ''' An entry that is still flagged as changed is reloaded through LOAD_SEQUENCE before it is
    ''' shown. STATUS_SAVED then turns every Save button green.
    ''' </summary>
    Private Sub LOAD_SEQ_DATA()
        'Show saved sequences
        For I As Integer = 0 To DMXFACEconsole.DMXface.SEQUENCE.Length - 1
            If DMXFACEconsole.DMXface.SEQUENCE(I).HasChanged Then
                DMXFACEconsole.DMXface.LOAD_SEQUENCE(I)
            End If
            SHOW_SEQUENCE(I)
            STATUS_SAVED(I)
        Next
    End Sub


    Private Sub SaveSequence(ByVal SEQ_IDX As Integer)
        ' The undo entry is recorded before the save, under object number &H5000 plus the index;
        ' sequence 5 becomes &H5005.
        UNDO_Add(SEQ_IDX + &H5000, "Change of sequence ")

        ' A non-zero result from SAVE_SEQUENCE means failure. In that case the name is not saved,
        ' and the button stays in its current state.
        If (DMXFACEconsole.DMXface.SAVE_SEQUENCE(SEQ_IDX) <> 0) Then
            MsgBox("Could not save data")
        Else
            STATUS_SAVED(SEQ_IDX)
            If (DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SEQtype.NOT_USED) Then
                DMXFACEconsole.DMXface.SAVE_SEQUENCE_TEXT(SEQ_IDX, "")
            Else
                If (DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).TEXT = "") Then
                    ' A used sequence with no name opens the name dialog. INPUTBOX_DONE then saves
                    ' the name once the user answers, so the name is saved after this method
                    ' returns.
                    SEQUENCE_NAME_CHANGE(SEQ_IDX)
                Else
                    DMXFACEconsole.DMXface.SAVE_SEQUENCE_TEXT(SEQ_IDX, DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).TEXT)
                End If
            End If
        End If
        ' The main form's sequence list is refreshed whether or not the save succeeded.
        FrmDMXFACE.SEQUENCEStoCOMBO()
    End Sub


    Private Sub DcmdSAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dcmdSAVE.Click
        Dim IDX As Integer
        IDX = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        SaveSequence(IDX)
    End Sub

    ''' <summary>
    ''' Only entries flagged as changed are saved. Unlike SaveSequence, this adds no undo entry and
    ''' asks for no names. SAVE_SEQUENCE_TEXT runs for each changed entry whatever SAVE_SEQUENCE
    ''' returned.
    ''' </summary>
    Private Sub SAVEALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSAVEALL.Click
        Dim I As Integer = 0
        For I = 0 To DMXFACEconsole.DMXface.SEQUENCE.Length - 1
            If DMXFACEconsole.DMXface.SEQUENCE(I).HasChanged Then
                If DMXFACEconsole.DMXface.SAVE_SEQUENCE(I) = 0 Then
                    STATUS_SAVED(I)
                    If DMXFACEconsole.DMXface.SEQUENCE(I).SequenceType = SEQtype.NOT_USED Then DMXFACEconsole.DMXface.SEQUENCE(I).TEXT = ""
                End If
                DMXFACEconsole.DMXface.SAVE_SEQUENCE_TEXT(I, DMXFACEconsole.DMXface.SEQUENCE(I).TEXT)
            End If
        Next
        FrmDMXFACE.SEQUENCEStoCOMBO()
    End Sub

    ''' <summary>
    ''' This clears the summary and then hands off to the type's display routine, which also sets
    ''' the combo text. Unknown types reset the row to blank and white.
    ''' </summary>
    Private Sub SHOW_SEQUENCE(ByVal SEQUENCEnumber As Integer)
        'Show of sequence
        txtDATA(SEQUENCEnumber).Text = ""
        Select Case DMXFACEconsole.DMXface.SEQUENCE(SEQUENCEnumber).SequenceType
            Case SEQtype.IR_CODE
                SHOWirDATA(SEQUENCEnumber)
            Case SEQtype.SERIAL_PORT1, SEQtype.SERIAL_PORT2
                SHOWserialDATA(SEQUENCEnumber)
            Case SEQtype.LAN_SOCKET1 To SEQtype.LAN_SOCKET7
                SHOWserialDATA(SEQUENCEnumber)
            Case SEQtype.CharBuffer1 To SEQtype.CharBuffer12
                SHOWserialDATA(SEQUENCEnumber)
            Case SEQtype.BUS_COMMAND
                SHOWbuscmdDATA(SEQUENCEnumber)
            Case SEQtype.MIDI_OUT
                SHOW_MIDIDATA(SEQUENCEnumber)
            Case SEQtype.KNX_COMMAND
                SHOW_KNXDATA(SEQUENCEnumber)
            Case Else
                cmbTYPE(SEQUENCEnumber).Text = ""
                txtDATA(SEQUENCEnumber).Text = ""
                txtDATA(SEQUENCEnumber).BackColor = Color.White
        End Select
        ' The label always comes from OBJECTtoTEXT for object number &H5000 plus the index,
        ' whatever the type.
        lbNAME(SEQUENCEnumber).Text = OBJECTtoTEXT(SEQUENCEnumber + &H5000, False, "", False)
    End Sub


    ''' <summary>
    ''' Other code calls this with an object number. For example, &amp;H5003 maps to row 3, and
    ''' numbers outside the SEQUENCE range are ignored.
    ''' </summary>
    Public Sub REFRESH_SEQUENCE(ByVal OBJNR As Integer)
        Dim IDX As Integer
        IDX = OBJNR - &H5000
        If IDX >= 0 And IDX < DMXFACEconsole.DMXface.SEQUENCE.Count Then
            SHOW_SEQUENCE(IDX)
            STATUS_SAVED(IDX)
        End If

    End Sub

    ''' <summary>
    ''' This is a linear search of SEQcode. A type with no entry there returns "".
    ''' </summary>
    Private Function GetSEQtypeTXT(ByVal SEQtype As SEQtype) As String
        'Returns the name of the sequence 
        Dim I As Integer
        For I = 0 To SEQcode.Count - 1
            If SEQcode(I) = SEQtype Then
                Return SEQtext(I)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The match is case-insensitive. An empty string matches entry 0 and returns NOT_USED, and
    ''' text that matches nothing also returns NOT_USED.
    ''' </summary>
    Private Function GetSEQtypeFROMtext(ByVal text As String) As SEQtype
        'Returns the number of the sequence type for the given text
        Dim I As Integer
        For I = 0 To SEQcode.Count - 1
            If SEQtext(I).ToUpper = text.ToUpper Then
                Return SEQcode(I)
            End If
        Next
        Return SEQtype.NOT_USED
    End Function
    ''' <summary>
    ''' This clears the row and the sequence in memory only. The device keeps the old data until the
    ''' row is saved, which is why the row is marked changed.
    ''' </summary>
    Private Sub DELETE_ENTRY(ByVal IDX As Integer)
        txtDATA(IDX).Text = ""
        txtDATA(IDX).BackColor = Color.White
        cmbTYPE(IDX).Text = ""
        ' The default label is 1-based, so row 0 shows "SEQ1".
        lbNAME(IDX).Text = "SEQ" & (IDX + 1)
        DMXFACEconsole.DMXface.SEQUENCE(IDX).CLEAR()
        DMXFACEconsole.DMXface.SEQUENCE(IDX).TEXT = ""
        STATUS_CHANGED(IDX)
    End Sub

    ''' <summary>
    ''' This changes only the button image; it does not reset HasChanged.
    ''' </summary>
    Public Sub STATUS_SAVED(ByVal INDEX As Integer)
        cmdSAVE(INDEX).BackgroundImage = My.Resources.Button_Grün
    End Sub
    ''' <summary>
    ''' Both the in-memory flag and the yellow button are set, so that SAVEALL and the Test button
    ''' pick up the entry.
    ''' </summary>
    Public Sub STATUS_CHANGED(ByVal INDEX As Integer)
        DMXFACEconsole.DMXface.SEQUENCE(INDEX).HasChanged = True
        cmdSAVE(INDEX).BackgroundImage = My.Resources.Button_Gelb
    End Sub

    ''' <summary>
    ''' Any dialog already open is disposed first, so only one name dialog exists at a time. The row
    ''' index travels with the dialog and comes back through INPUT_DONE.
    ''' </summary>
    Private Sub SEQUENCE_NAME_CHANGE(ByVal IDX As Integer)
        If Not IsNothing(NAMEinputBOX) Then NAMEinputBOX.Dispose()
        NAMEinputBOX = New frmTEXTinput("Change sequence name", "Enter new name", IDX, DMXFACEconsole.DMXface.SEQUENCE(IDX).TEXT)
        NAMEinputBOX.Show()
    End Sub
    ''' <summary>
    ''' The name is saved to the device, and the label and main list are refreshed, only when the
    ''' entered text differs from the stored name.
    ''' </summary>
    Private Sub INPUTBOX_DONE(ByVal newTEXT As String, ByVal IDX As Integer, ByVal Cancelled As Boolean) Handles NAMEinputBOX.INPUT_DONE
        'Input done
        If newTEXT <> DMXFACEconsole.DMXface.SEQUENCE(IDX).TEXT Then
            DMXFACEconsole.DMXface.SAVE_SEQUENCE_TEXT(IDX, newTEXT)
            lbNAME(IDX).Text = OBJECTtoTEXT(IDX + &H5000, False, "", False)
            FrmDMXFACE.SEQUENCEStoCOMBO()
        End If
        NAMEinputBOX.Dispose()
    End Sub

    ''' <summary>
    ''' The editor is chosen from the combo text in upper case with spaces removed; "LAN SOCKET 3"
    ''' becomes "LANSOCKET3". The tests run in order and stop at the first match. Any previous
    ''' editor of the same kind is disposed before a new one is opened. A blank combo matches no
    ''' branch, and nothing opens.
    ''' </summary>
    Private Sub OPEN_EDITOR_WHEN_CLICKED(ByVal IDX As Integer)
        Dim NAMEBTN As String
        NAMEBTN = cmbTYPE(IDX).Text.ToUpper()
        NAMEBTN = Replace(NAMEBTN, " ", "")

        'Open bus command editor
        If InStr(NAMEBTN, "BUS") Then
            If Not IsNothing(EDITbusCMD) Then EDITbusCMD.Dispose()
            EDITbusCMD = New frmEDITbusCMD
            EDITbusCMD.SEQ_IDX = IDX
            EDITbusCMD.Show()
            Exit Sub
        End If

        ' InStr returns a position, and Or combines those numbers bit by bit. Any non-zero result
        ' counts as True, so one match is enough.
        If InStr(NAMEBTN, "PORT1") Or InStr(NAMEBTN, "PORT2") Or InStr(NAMEBTN, "LANSOCKET") Or InStr(NAMEBTN, "CHARBUFFER") Then
            'Open serial data editor
            If Not IsNothing(EDITserial) Then EDITserial.Dispose()
            EDITserial = New FrmEDITserial(0, 0)
            EDITserial.SEQ_IDX = IDX
            EDITserial.Text = "Edit serial data: " & DMXFACEconsole.DMXface.SEQUENCE(IDX).TEXT
            ' The serial editor works on a copy of the data. The sequence itself changes only
            ' through the editor's own completion path.
            Copy_Array(DMXFACEconsole.DMXface.SEQUENCE(IDX).Data, EDITserial.SEQ_DATA)
            Select Case NAMEBTN
                Case "CHARBUFFER1" : EDITserial.SequenzType = SEQtype.CharBuffer1
                Case "CHARBUFFER2" : EDITserial.SequenzType = SEQtype.CharBuffer2
                Case "CHARBUFFER3" : EDITserial.SequenzType = SEQtype.CharBuffer3
                Case "CHARBUFFER4" : EDITserial.SequenzType = SEQtype.CharBuffer4
                Case "CHARBUFFER5" : EDITserial.SequenzType = SEQtype.CharBuffer5
                Case "CHARBUFFER6" : EDITserial.SequenzType = SEQtype.CharBuffer6
                Case "CHARBUFFER7" : EDITserial.SequenzType = SEQtype.CharBuffer7
                Case "CHARBUFFER8" : EDITserial.SequenzType = SEQtype.CharBuffer8
                Case "CHARBUFFER9" : EDITserial.SequenzType = SEQtype.CharBuffer9
                Case "CHARBUFFER10" : EDITserial.SequenzType = SEQtype.CharBuffer10
                Case "CHARBUFFER11" : EDITserial.SequenzType = SEQtype.CharBuffer11
                Case "CHARBUFFER12" : EDITserial.SequenzType = SEQtype.CharBuffer12
                Case "SERIALPORT2" : EDITserial.SequenzType = SEQtype.SERIAL_PORT2
                ' Display numbers for LAN sockets run one higher than the enum names, so
                ' "LANSOCKET2" maps to LAN_SOCKET1, matching the SEQtext table.
                Case "LANSOCKET2" : EDITserial.SequenzType = SEQtype.LAN_SOCKET1
                Case "LANSOCKET3" : EDITserial.SequenzType = SEQtype.LAN_SOCKET2
                Case "LANSOCKET4" : EDITserial.SequenzType = SEQtype.LAN_SOCKET3
                Case "LANSOCKET5" : EDITserial.SequenzType = SEQtype.LAN_SOCKET4
                Case "LANSOCKET6" : EDITserial.SequenzType = SEQtype.LAN_SOCKET5
                Case "LANSOCKET7" : EDITserial.SequenzType = SEQtype.LAN_SOCKET6
                ' Only "SERIALPORT1" is expected to reach this default.
                Case Else : EDITserial.SequenzType = SEQtype.SERIAL_PORT1
            End Select
            EDITserial.Show()
            Exit Sub
        End If

        'Open infrared command capture
        If InStr(NAMEBTN, "INFRA") Then
            ' Devices at version 5.13 or lower use the older capture window. That window returns
            ' raw data through IR_DATA_OK instead of saving the data itself.
            If DMXFACEconsole.DMXface.Version <= 5.13F Then
                IRCAPTUREold = New frmIR_CMD(0, 0)
                IRCAPTUREold.TO_IDX = IDX
                IRCAPTUREold.SEQ_MODE = True
                IRCAPTUREold.Show()
                Exit Sub
            Else
                Try
                    ' Dispose on a field that is still Nothing throws. The empty Catch lets the
                    ' first opening go ahead.
                    IRCAPTURE.Dispose()
                Catch ex As Exception
                End Try
                IRCAPTURE = New FrmIRcapture(0, 0)
                IRCAPTURE.SEQ_IDX = IDX
                IRCAPTURE.Show()
                Exit Sub
            End If
        End If

        'Open MIDI data editor
        If InStr(NAMEBTN, "MIDI") Then
            Try
                MIDIedit.Dispose()
            Catch ex As Exception
            End Try
            MIDIedit = New FrmMIDIOUT
            MIDIedit.SEQ_IDX = IDX
            MIDIedit.Show()
            Exit Sub
        End If

        'Open knx data editor
        If InStr(NAMEBTN, "KNX") Then
            Try
                KNXedit.Dispose()
            Catch ex As Exception
            End Try
            KNXedit = New frmSEQ_KNXeditor
            KNXedit.SEQ_IDX = IDX
            Copy_Array(DMXFACEconsole.DMXface.SEQUENCE(IDX).Data, KNXedit.SEQ_DATA)
            KNXedit.Show()
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' The entry is saved if the editor reports a change or if it was already flagged as changed.
    ''' The editor is then disposed, and the row is redrawn from the stored data.
    ''' </summary>
    Private Sub MIDIedit_EDITdone(ByVal SEQ_IDX As Integer, ByVal HasChanged As Boolean) Handles MIDIedit.MIDIedit_DONE
        If HasChanged Or DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).HasChanged Then
            SaveSequence(SEQ_IDX)
        End If
        MIDIedit.Dispose()
        SHOW_SEQUENCE(SEQ_IDX)
    End Sub
    ''' <summary>
    ''' The data is scanned for MIDI status bytes (above 127) and each one is summarised. The low
    ''' nibble gives the 1-based channel and the high nibble the command. For example, &amp;H93
    ''' gives channel 4 and command 9.
    ''' </summary>
    Private Sub SHOW_MIDIDATA(ByVal SEQ_IDX As Integer)
        cmbTYPE(SEQ_IDX).Text = GetSEQtypeTXT(SEQtype.MIDI_OUT)
        Dim MIDI_CH As Integer = 0
        Dim COMMAND As FrmMIDIOUT._MIDI_COMMAND
        Dim TEXT As String = ""
        Dim IDX As Integer = 0
        With DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX)
            While (IDX < .Data.Length)
                If .Data(IDX) > 127 Then
                    If (TEXT.Length > 0) Then TEXT &= ", "
                    MIDI_CH = (.Data(IDX) And &HF) + 1
                    COMMAND = (.Data(IDX) And &HF0) >> 4
                    Select Case COMMAND
                        Case FrmMIDIOUT._MIDI_COMMAND.NoteOn
                            TEXT &= "NOTEon  CH" & MIDI_CH.ToString
                            ' Note on and note off are followed by two data bytes, so the index
                            ' skips them here and the loop's own increment moves past the status
                            ' byte. Program change has one data byte.
                            IDX += 2
                        Case FrmMIDIOUT._MIDI_COMMAND.NoteOff
                            TEXT &= "NOTEoff  CH" & MIDI_CH.ToString
                            IDX += 2
                        Case FrmMIDIOUT._MIDI_COMMAND.ProgramChange
                            TEXT &= "PGchange CH" & MIDI_CH.ToString
                            IDX += 1
                        Case Else
                            ' Other commands skip only their status byte. Their data bytes are 127
                            ' or less, so the status test ignores them.
                            TEXT &= COMMAND.ToString & " CH" & MIDI_CH.ToString
                    End Select
                End If
                IDX += 1
            End While
        End With
        txtDATA(SEQ_IDX).Text = TEXT
    End Sub

    ''' <summary>
    ''' Entry 0 holds the bus address, entry 1 the command and entry 2 the object number. A
    ''' non-empty bus sequence must therefore have at least three entries.
    ''' </summary>
    Private Sub SHOWbuscmdDATA(ByVal IDX As Integer)
        Dim DATA As String
        'Bus command data editor
        cmbTYPE(IDX).Text = GetSEQtypeTXT(DMXFACEconsole.DMXface.SEQUENCE(IDX).SequenceType)
        DATA = ""
        If DMXFACEconsole.DMXface.SEQUENCE(IDX).Data.Length = 0 Then
            DATA = "No data"
        Else
            Dim Busadr As Byte = DMXFACEconsole.DMXface.SEQUENCE(IDX).Data(0)
            Dim CMD As Byte = DMXFACEconsole.DMXface.SEQUENCE(IDX).Data(1)
            Dim OBJnr As UShort = DMXFACEconsole.DMXface.SEQUENCE(IDX).Data(2)
            ' Only command 1 adds a description. With any other command, the summary holds just
            ' the address part.
            If CMD = 1 Then
                DATA &= OBJECTtoTEXT(OBJnr, True, "Send call ", False)
            End If
            ' A bus address of &HFF is shown as a send to all devices.
            If Busadr = &HFF Then
                DATA &= " to all: "
            Else
                DATA &= " to Busadr: " & Busadr.ToString
            End If
        End If
        txtDATA(IDX).Text = DATA
        txtDATA(IDX).BackColor = Color.Plum
    End Sub

    ''' <summary>
    ''' This saves when the editor or the entry reports a change, then disposes the editor and
    ''' redraws the row.
    ''' </summary>
    Private Sub EDIT_BUSCMD_DONE(ByVal SEQ_IDX As Integer, ByVal Haschanged As Boolean) Handles EDITbusCMD.BUS_CMD_OK
        If Haschanged Or DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).HasChanged Then
            SaveSequence(SEQ_IDX)
        End If
        EDITbusCMD.Dispose()
        SHOW_SEQUENCE(SEQ_IDX)
    End Sub
    Private Sub SHOWserialDATA(ByVal IDX As Integer)
        'serial data editor
        cmbTYPE(IDX).Text = GetSEQtypeTXT(DMXFACEconsole.DMXface.SEQUENCE(IDX).SequenceType)
        ' The count shown is half the number of data entries; for example, 10 entries show "5".
        txtDATA(IDX).Text = "Creation commands / Min. Bytes: " & (DMXFACEconsole.DMXface.SEQUENCE(IDX).Data.Length / 2).ToString
        txtDATA(IDX).BackColor = Color.MediumTurquoise
    End Sub

    Private Sub SERIAL_EDIT_DONE(ByVal SEQ_IDX As Integer, ByVal HasChanged As Boolean) Handles EDITserial.EDIT_OKDONE
        If HasChanged Or DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).HasChanged Then
            SaveSequence(SEQ_IDX)
        End If
        EDITserial.Dispose()
        SHOW_SEQUENCE(SEQ_IDX)
    End Sub

    ''' <summary>
    ''' Entry 1 holds the length of the first IR code. When the data is longer than 256 entries, a
    ''' second code starts at 256, and entry 257 holds its length. For example, with 300 entries
    ''' where entry 1 is 40 and entry 257 is 36, the box shows two codes of 40 and 36 bytes.
    ''' </summary>
    Private Sub SHOWirDATA(ByVal IDX As Integer)
        'Infrared code data editor
        cmbTYPE(IDX).Text = GetSEQtypeTXT(DMXFACEconsole.DMXface.SEQUENCE(IDX).SequenceType)
        Dim CODElen1 As Integer = 0
        Dim CODElen2 As Integer = 0
        If DMXFACEconsole.DMXface.SEQUENCE(IDX).Data.Length > 256 Then
            CODElen1 = DMXFACEconsole.DMXface.SEQUENCE(IDX).Data(1)
            CODElen2 = DMXFACEconsole.DMXface.SEQUENCE(IDX).Data(257)
        ElseIf DMXFACEconsole.DMXface.SEQUENCE(IDX).Data.Length > 0 Then
            CODElen1 = DMXFACEconsole.DMXface.SEQUENCE(IDX).Data(1)
        End If
        ' When the second length is zero, the summary is shown in its single-code form.
        If CODElen2 = 0 Then
            txtDATA(IDX).Text = "IR code (" & CODElen1 & " bytes)"
        Else
            txtDATA(IDX).Text = "IR code 1(" & CODElen1 & " bytes), IR code 2(" & CODElen2 & " bytes)"
        End If
        txtDATA(IDX).BackColor = Color.MediumSpringGreen
    End Sub

    ''' <summary>
    ''' This is the older capture window's result. A first character of code 1 followed by a
    ''' non-zero second character marks a usable capture. The bytes from index 1 onward, which skip
    ''' the marker, become the IR data. Anything else deletes the entry.
    ''' </summary>
    Private Sub IRCAPTURE_oldREADY(ByVal SEQ_IDX As Integer, ByVal IR_DATA As String) Handles IRCAPTUREold.IR_DATA_OK
        If IR_DATA.Length = 0 Then Exit Sub
        If (Asc(IR_DATA(0)) = 1) And (Asc(IR_DATA(1)) > 0) Then
            'Clear existing data
            DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).CLEAR()
            DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SEQtype.IR_CODE
            'add command bytes
            For I As Integer = 1 To IR_DATA.Length - 1
                DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).AddByte(Asc(IR_DATA(I)))
            Next
        Else 'FUNKTION IS EMPTY, DELETE EXISTING
            DELETE_ENTRY(SEQ_IDX)
        End If
        SHOW_SEQUENCE(SEQ_IDX)
        ' The new data is only marked as changed here; it is written to the device when the user
        ' saves.
        STATUS_CHANGED(SEQ_IDX)
    End Sub

    Private Sub IRCAPTURE_READY(ByVal SEQ_IDX As Integer, ByVal HasChanged As Boolean) Handles IRCAPTURE.IR_DATA_DONE
        If HasChanged Or DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).HasChanged Then
            SaveSequence(SEQ_IDX)
        End If
        IRCAPTURE.Dispose()
        SHOW_SEQUENCE(SEQ_IDX)
    End Sub

    ''' <summary>
    ''' Unlike the other editors, the KNX editor triggers a save only when it reports changes
    ''' itself. The entry's HasChanged flag is not checked.
    ''' </summary>
    Private Sub EDIT_KNXEDIT_DONE(ByVal SEQ_IDX As Integer, ByVal HasChanges As Boolean) Handles KNXedit.Edit_DONE
        If HasChanges Then
            SaveSequence(SEQ_IDX)
        End If
        KNXedit.Dispose()
        SHOW_SEQUENCE(SEQ_IDX)
    End Sub
    ''' <summary>
    ''' KNX rows keep the data box's existing background colour, since this routine does not set it.
    ''' </summary>
    Private Sub SHOW_KNXDATA(ByVal INDEX As Integer)
        'KNX data editor
        cmbTYPE(INDEX).Text = GetSEQtypeTXT(SEQtype.KNX_COMMAND)
        txtDATA(INDEX).Text = KNXdataTOtext(DMXFACEconsole.DMXface.SEQUENCE(INDEX).Data)
    End Sub

    ''' <summary>
    ''' An empty data array returns an empty string, so only entries 0 to 5 need to exist for
    ''' non-empty data.
    ''' </summary>
    Public Function KNXdataTOtext(ByVal SEQdata() As UShort) As String
        Dim DPADR As Integer
        Dim CMD As Integer
        Dim TEXT As String
        If SEQdata.Length = 0 Then
            Return ""
        Else
            ' The layout is the one frmSEQ_KNXeditor writes: the datapoint address is Data(1) as
            ' high byte and Data(2) as low byte, e.g. 0 and &H5B give 91, and Data(5) holds the
            ' scene byte.
            DPADR = (SEQdata(1) << 8) + SEQdata(2)
            TEXT = "Datapoint:" & DPADR
            CMD = SEQdata(5)
            ' Bit 7 selects write or call. A write shows the low six bits plus one, so &H82 shows
            ' "write scene:3". A call shows the whole byte plus one, so 5 shows "call scene:6".
            If (CMD And &H80) Then
                TEXT &= ",write scene:" & ((CMD And 63) + 1.ToString)
            Else
                TEXT &= ",call scene:" & (CMD + 1.ToString)
            End If
        End If
        Return TEXT
    End Function

    ''' <summary>
    ''' The import window is kept between clicks. Show fails on a window that was closed and
    ''' disposed, and the Catch then creates a new one. The target row is set after showing, and the
    ''' title numbers rows from 1.
    ''' </summary>
    Private Sub DcmdIMPORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dcmdIMPORT.Click
        Dim IDX As Integer
        IDX = Val(sender.name)
        Try
            SEQUENZ_IMPORT.WindowState = FormWindowState.Normal
            SEQUENZ_IMPORT.Show()
        Catch
            SEQUENZ_IMPORT = New frmSEQUENZ_IMPORT
            SEQUENZ_IMPORT.Show()
        End Try
        SEQUENZ_IMPORT.RETURN_INDEX = IDX
        SEQUENZ_IMPORT.Text = "Import to sequence " & (IDX + 1)
    End Sub

    Private WithEvents SEQUENZ_IMPORT As frmSEQUENZ_IMPORT
    ''' <summary>
    ''' The selected entry's name and data are replaced from the imported string, and the row is
    ''' redrawn.
    ''' </summary>
    Private Sub FrmSEQ_EVENT(ByVal TEXT As String, ByVal DATA As String, ByVal IDX As Integer) Handles SEQUENZ_IMPORT.SEQEUENCE_SELECTED
        DMXFACEconsole.DMXface.SEQUENCE(IDX).TEXT = TEXT
        DMXFACEconsole.DMXface.SEQUENCE(IDX).CREATEfromOLDstring(DATA)
        SHOW_SEQUENCE(IDX)
    End Sub

    Private Sub FrmSEQUENZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Z opens the main form's undo window.
        If e.KeyCode = Keys.Z And e.Control Then
            FrmDMXFACE.UNDO_FORM_SHOW(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Each open child editor is closed and disposed with this form, so none of them can raise
    ''' events into a form that is gone.
    ''' </summary>
    Private Sub FrmSEQUENZ_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not IsNothing(IRCAPTURE) Then
            IRCAPTURE.Close()
            IRCAPTURE.Dispose()
        End If
        If Not IsNothing(IRCAPTUREold) Then
            IRCAPTUREold.Close()
            IRCAPTUREold.Dispose()
        End If
        If Not IsNothing(EDITbusCMD) Then
            EDITbusCMD.Close()
            EDITbusCMD.Dispose()
        End If

        If Not IsNothing(EDITserial) Then
            EDITserial.Close()
            EDITserial.Dispose()
        End If
        If Not IsNothing(PRONTOCODE) Then
            PRONTOCODE.Close()
            PRONTOCODE.Dispose()
        End If
        If Not IsNothing(MIDIedit) Then
            MIDIedit.Close()
            MIDIedit.Dispose()
        End If
        If Not IsNothing(KNXedit) Then
            KNXedit.Close()
            KNXedit.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Releasing any key, including Ctrl, cancels a drag that was started.
    ''' </summary>
    Private Sub FrmSEQUENZ_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Me.Cursor = Cursors.Default
        DragSourceIDX = -1
    End Sub
    ''' <summary>
    ''' A mouse press with Ctrl held down starts a move and records the source row from the
    ''' control's name. A press without Ctrl clears any drag.
    ''' </summary>
    Private Sub MOVE_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If My.Computer.Keyboard.CtrlKeyDown Then
            DragSourceIDX = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
            Me.Cursor = Cursors.NoMoveVert
        Else
            DragSourceIDX = -1
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' The mouse-up event reaches the control where the press began, so the target row is found
    ''' from the cursor position instead. The cursor's Y position in panel coordinates is compared
    ''' with each data box's vertical span.
    ''' </summary>
    Private Sub MOVE_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim LOC As Point
        Dim I As Integer
        If DragSourceIDX < 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        DragDestIDX = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        If DragDestIDX < 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        LOC = pnl.PointToClient(Cursor.Position)
        ' The target is reset to -1 before the search. If the cursor is over no row, nothing is
        ' moved.
        DragDestIDX = -1
        For I = 0 To txtDATA.Length - 1
            If LOC.Y >= txtDATA(I).Top And LOC.Y <= txtDATA(I).Top + txtDATA(I).Height Then
                DragDestIDX = I
                Exit For
            End If
        Next
        If DragDestIDX >= 0 And DragDestIDX <> DragSourceIDX Then
            ' The move goes through object numbers. For example, dragging row 2 onto row 5 calls
            ' MoveObjects_Add with &H5002 and &H5005. Dropping a row onto itself does nothing.
            MoveObjects_Add(DragSourceIDX + &H5000, DragDestIDX + &H5000, "")
        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class
