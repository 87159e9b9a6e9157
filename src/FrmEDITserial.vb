''' <summary>
''' Edits a serial-port sequence held in SEQ_DATA as (command, parameter) pairs of UInt16, one pair
''' per editor line, with &amp;HFFFF marking an unused word. The caller sets SEQ_DATA, SEQ_IDX and
''' SequenzType before the form loads. Load builds MAX_LINES rows of label, type and data text boxes
''' copied from hidden design-time templates, and SHOW_DATA fills them from the pairs. Leaving a
''' type or data box, or picking a list entry, runs COMPILE_LINE, which parses that row back into
''' the pair at index line*2; insert, delete, string-paste and read-back rewrite many rows at once.
''' OK packs the used pairs without gaps into DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX) and raises
''' EDIT_OKDONE, telling whether anything changed.
''' </summary>
Public Class FrmEDITserial
    'data call back & function parameter
    Public SEQ_DATA As UInt16()  'data & operator
    ''' <summary>
    ''' Index into DMXFACEconsole.DMXface.SEQUENCE that CmdOK_Click compares against and writes to,
    ''' and that EDIT_OKDONE reports back; it stays -1 until the caller sets it.
    ''' </summary>
    Public SEQ_IDX As Integer = -1
    ''' <summary>
    ''' Sequence type stored into the sequence object together with the data on OK; CmdREAD_Click
    ''' turns any value other than SERIAL_PORT2 into SERIAL_PORT1.
    ''' </summary>
    Public SequenzType As SEQtype
    ''' <summary>
    ''' Declared as Object and set to 32 in Load for device versions below 5.27. The three box
    ''' arrays below are sized from its value when the form object is built, which is 80, so only
    ''' the first MAX_LINES slots ever receive boxes.
    ''' </summary>
    Public MAX_LINES As Object = 80     'maximum number of editor lines

    'MODULE CONST 
    Private Const OFFSET As Integer = 27  'Y- offset of text boxes for name, type, data

    'MODULE DIM
    Private SEQcode_TEXT As String()   'text for command type
    ''' <summary>
    ''' Pick list for the type column. It holds the text of each command the device version
    ''' supports, in the order SetupSequenceCodeText adds them, and leaves out the _257 and _513
    ''' variants.
    ''' </summary>
    Private SEQcode_LIST As String()   'command types in selectin list
    ''' <summary>
    ''' Read-only label column. Each box's Name is its line index as text, and every event handler
    ''' parses that name back to find its row.
    ''' </summary>
    Private txtNAME(MAX_LINES - 1) As TextBox
    ''' <summary>
    ''' Data column; each box is compiled into the parameter word of its line's pair when it loses
    ''' focus.
    ''' </summary>
    Private txtDATA(MAX_LINES - 1) As TextBox
    ''' <summary>
    ''' Type column made of plain text boxes. Their text must equal an entry of SEQcode_TEXT to
    ''' compile to that command; any other non-empty text makes COMPILE_LINE treat the line as an
    ''' ASCII byte.
    ''' </summary>
    Private cmbTYPE(MAX_LINES - 1) As TextBox
    ''' <summary>
    ''' Raised by CmdOK_Click with the edited index and True when the sequence object was rewritten,
    ''' or False when it already held the same type and data.
    ''' </summary>
    Public Event EDIT_OKDONE(ByVal SEQ_IDX As Integer, ByVal Haschanges As Boolean)
    ''' <summary>
    ''' Line index of the type or data box last clicked or double-clicked, or -1 before any. String
    ''' paste, insert and delete use it as their start or target line.
    ''' </summary>
    Private LastLineCLickend As Integer = -1 'last clicked data box
    ''' <summary>
    ''' Read from the user settings when the form object is built and saved back only by the
    ''' hex-mode button; a HEX( string paste switches it on for this form without saving it.
    ''' </summary>
    Private HEXMODE As Boolean = My.Settings.SETUP_SEQ_EDITOR_HEXMODE  'show data in hex or dec
    ''' <summary>
    ''' Taken from the constructor arguments and applied as the form location in Load.
    ''' </summary>
    Private STARTlocation As Drawing.Point 'default form start location
    ''' <summary>
    '''   class object copy form
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents FormModBus As FrmModBus

    ''' <summary>
    ''' Box that the next list click writes into. It is set to Nothing for free-entry command types,
    ''' so clicking a hint line only closes the list.
    ''' </summary>
    Private LAST_LISTBOX_SENDER As Object = Nothing
    ''' <summary>
    ''' Type and data text of the line copied by Ctrl+C, kept in the form rather than on the
    ''' clipboard together with COPY_DATA; an empty COPY_CMD makes Ctrl+V do nothing.
    ''' </summary>
    Private COPY_CMD As String = ""
    Private COPY_DATA As String = ""

    ''' <summary>
    ''' Both coordinates default to 0, so without arguments the form is placed at point (0,0) when
    ''' it loads.
    ''' </summary>
    Public Sub New(Optional ByVal STARTpositionX As Integer = 0, Optional ByVal STARTpositionY As Integer = 0)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        STARTlocation = New Drawing.Point(STARTpositionX, STARTpositionY)
    End Sub 'NEW


    '------------------------------------------------------------------------------------------------------------
    '  LOAD FORM AND SHOW DATA
    '------------------------------------------------------------------------------------------------------------
    Private Sub FrmEDITOR_Load(sender As Object, e As System.EventArgs) Handles Me.Load 'EDIT EDITOR SEQUENCE
        'point form to default location
        Me.Location = STARTlocation

        'get sequence code list
        SetupSequenceCodeText()

        'on water set min number of lines
        If DMXFACEconsole.DMXface.Version < 5.27F Then
            ' Device versions below 5.27 get 32 editor lines. Every loop bound, the MAX_LINES*2
            ' size of SEQ_DATA and the OK buffer all follow this smaller value.
            MAX_LINES = 32
        End If

        ' One row per line: each new box copies size, font, colours and anchor from its hidden
        ' template (dtxtNAME, dtxtDATA or dcmbTYPE) and is moved down by IDX*OFFSET pixels.
        For IDX As Integer = 0 To MAX_LINES - 1
            txtNAME(IDX) = New TextBox
            With txtNAME(IDX)                                   'set text box properties size & position 
                .Parent = pnl
                .AutoSize = dtxtNAME.AutoSize
                .Anchor = dtxtNAME.Anchor
                ' The line index becomes the box name. Handlers recover the row with Val or
                ' ToInteger of this name, so it must stay a plain number.
                .Name = IDX.ToString
                .Font = dtxtNAME.Font
                ' SHOW_DATA, called at the end of Load, runs CLEAR_VIEW, which relabels these
                ' boxes "Command n".
                .Text = "Byte " & (IDX + 1).ToString
                .Size = dtxtNAME.Size
                .Location = New Drawing.Point(dtxtNAME.Location.X, dtxtNAME.Location.Y + (IDX * OFFSET))   'set y position
                .Multiline = dtxtNAME.Multiline
                .BorderStyle = dtxtNAME.BorderStyle
                .BackColor = dtxtNAME.BackColor
                .ForeColor = dtxtNAME.ForeColor
                .Visible = True
                .ReadOnly = True
            End With

            txtDATA(IDX) = New TextBox
            With txtDATA(IDX)                                   'set text box properties size & position 
                .Parent = pnl
                .AutoSize = dtxtDATA.AutoSize
                .Anchor = dtxtDATA.Anchor
                .Name = IDX.ToString
                .Font = dtxtDATA.Font
                .Text = ""
                .Size = dtxtDATA.Size
                .Location = New Drawing.Point(dtxtDATA.Location.X, dtxtDATA.Location.Y + (IDX * OFFSET))   'set y position
                .Multiline = dtxtDATA.Multiline
                .BorderStyle = dtxtDATA.BorderStyle
                .BackColor = dtxtDATA.BackColor
                .ForeColor = dtxtDATA.ForeColor
                .Visible = True
                'set events
                AddHandler .Leave, AddressOf DtxtDATA_Leave
                AddHandler .Click, AddressOf DtxtDATA_Click
                AddHandler .DoubleClick, AddressOf DtxtDATA_DoubleClick
                AddHandler .KeyDown, AddressOf DtxtDATA_KeyDown
            End With

            cmbTYPE(IDX) = New TextBox
            With cmbTYPE(IDX)           'set text box properties size & position 
                .Parent = pnl
                .AutoSize = dcmbTYPE.AutoSize
                .Anchor = dcmbTYPE.Anchor
                .Name = IDX.ToString
                .Font = dcmbTYPE.Font
                .Text = ""
                .Size = dcmbTYPE.Size
                .Location = New Drawing.Point(dcmbTYPE.Location.X, dcmbTYPE.Location.Y + (IDX * OFFSET))   'set y position
                .BackColor = dcmbTYPE.BackColor
                .ForeColor = dcmbTYPE.ForeColor
                .Visible = True
                'set events
                AddHandler .Leave, AddressOf DcmbTYPE_Leave
                AddHandler .Click, AddressOf DcmbTYPE_Click
                AddHandler .DoubleClick, AddressOf DcmbTYPE_DoubleClick
                ' Type boxes share the data boxes' KeyDown handler, so Ctrl+C and Ctrl+V copy a
                ' whole line from either column.
                AddHandler .KeyDown, AddressOf DtxtDATA_KeyDown
            End With

        Next IDX

        ' The list stays hidden until a double-click fills it, and the templates are hidden once
        ' they have been copied.
        lstSELECT.Visible = False 'hide list
        dtxtDATA.Visible = False
        dtxtNAME.Visible = False
        dcmbTYPE.Visible = False

        SHOW_DATA()  'show data

        ' The list is moved to the front of the z-order after the row boxes were created, so those
        ' boxes do not cover it when it is shown.
        lstSELECT.BringToFront() 'select list
    End Sub


    ''' <summary>
    ''' Blanks the type and data of every line and relabels the names. SEQ_DATA is not touched, so
    ''' callers either refill the view afterwards (SHOW_DATA) or reset the data as well
    ''' (CmdCLEAR_Click).
    ''' </summary>
    Private Sub CLEAR_VIEW()
        For IDX As Integer = 0 To MAX_LINES - 1
            cmbTYPE(IDX).Text = ""
            txtDATA(IDX).Text = ""
            txtNAME(IDX).Text = "Command " & (IDX + 1).ToString
        Next
    End Sub

    ''' <summary>
    '''   show sequence data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SHOW_DATA()

        ' Fills the line boxes from the SEQ_DATA pairs, each pair on the line of its own index, as
        ' the compile of a line writes to that pair. Empty pairs and the DMX _257/_513 commands
        ' leave their line empty.
        Dim IDX As Integer
        'check sequencs size is numbers of commands
        If SEQ_DATA.Length < MAX_LINES * 2 - 1 Then
            ' With MAX_LINES 32 and a 10-word SEQ_DATA, the array grows to 64 words and words 10
            ' to 63 become &HFFFF. Every line then has a pair that COMPILE_LINE can write at
            ' line*2 without running past the end.
            Dim MAXIDX As Integer = SEQ_DATA.Length
            ReDim Preserve SEQ_DATA(MAX_LINES * 2 - 1)
            For IDX = MAXIDX To SEQ_DATA.Length - 1
                SEQ_DATA(IDX) = &HFFFF  'clear command
            Next
        End If

        'clear view
        Call CLEAR_VIEW()
        ' IDX counts editor lines and moves on once per pair in every case, so line n always shows
        ' pair n.
        IDX = 0
        Dim CMD_idx As Integer
        'go trough data lines
        For CMD_idx = 0 To UBound(SEQ_DATA) Step 2
            'get sequence code
            Select Case CType(SEQ_DATA(CMD_idx), SEQcommands)

                Case SEQcommands.ADD_ASCII 'byte type number and characters 
                    ' SEQcode_TEXT is indexed by the command value itself, so any command value
                    ' reaching this lookup must be below 44.
                    cmbTYPE(IDX).Text = SEQcode_TEXT(CType(SEQ_DATA(CMD_idx), SEQcommands))
                    ' The parameter is a character code, shown through VISIBLEofASCII in hex or
                    ' decimal form depending on HEXMODE.
                    txtDATA(IDX).Text = DMXfaceLIB.VISIBLEofASCII(SEQ_DATA(CMD_idx + 1), HEXMODE)
                    IDX += 1

                Case SEQcommands.DMXfromTABLE_513, SEQcommands.DMXfromTABLE_257, SEQcommands.DMXasHEX_513, SEQcommands.DMXasHEX_257,
                    SEQcommands.DMXasBYTE_513, SEQcommands.DMXasBYTE_257, SEQcommands.DMXasDEZIMAL_257, SEQcommands.DMXasDEZIMAL_513,
                    SEQcommands.DMXasOSCvolume_257, SEQcommands.DMXasOSCvolume_513, SEQcommands.DMXasDEZIMAL99_257, SEQcommands.DMXasDEZIMAL99_513,
                    SEQcommands.DMXas7BIT_257, SEQcommands.DMXas7BIT_513, SEQcommands.DMXfromTABLEnoLEAD_257, SEQcommands.DMXfromTABLEnoLEAD_513,
                    SEQcommands.DMXasDEZIMALnoTRAIL_257, SEQcommands.DMXasDEZIMALnoTRAIL_513

                    ' These variants are not shown: their line stays empty, and the message only
                    ' reports that one was found.
                    MsgBox("SEQ: " & SEQ_IDX & " CMD: " & CType(SEQ_DATA(CMD_idx), SEQcommands).ToString & "detected")
                    IDX += 1

                Case SEQcommands.CurrentDate, SEQcommands.CurrentTime
                    cmbTYPE(IDX).Text = SEQcode_TEXT(CType(SEQ_DATA(CMD_idx), SEQcommands))
                    ' Date and time take no parameter, so the data box stays empty.
                    txtDATA(IDX).Text = ""
                    IDX += 1

                Case SEQcommands.InsertXORchecksum, SEQcommands.InsertMODBUSchecksum
                    cmbTYPE(IDX).Text = SEQcode_TEXT(CType(SEQ_DATA(CMD_idx), SEQcommands))
                    ' The + binds tighter than &, so the stored zero-based position gets 1 added
                    ' before it is joined: a stored 4 shows as "Start position: 5".
                    txtDATA(IDX).Text = "Start position: " & SEQ_DATA(CMD_idx + 1) + 1.ToString
                    IDX += 1

                Case SEQcommands.FillToPositionPrevious, SEQcommands.FillToPositionX00, SEQcommands.FillToPositionBlank
                    cmbTYPE(IDX).Text = SEQcode_TEXT(CType(SEQ_DATA(CMD_idx), SEQcommands))
                    ' Positions are stored zero-based here as well: a stored 9 shows as "Up to
                    ' position: 10".
                    txtDATA(IDX).Text = "Up to position: " & SEQ_DATA(CMD_idx + 1) + 1.ToString
                    IDX += 1

                ' No command leaves its line empty, so the following commands keep their lines.
                Case &HFFFF  'no command
                    cmbTYPE(IDX).Text = ""
                    txtDATA(IDX).Text = ""
                    IDX += 1

                Case Else  'others
                    cmbTYPE(IDX).Text = SEQcode_TEXT(CType(SEQ_DATA(CMD_idx), SEQcommands))
                    ' OBJECTtoTEXT turns the parameter word into display text, the reverse of the
                    ' TEXTtoOBJECT calls in COMPILE_LINE.
                    txtDATA(IDX).Text = DMXfaceLIB.OBJECTtoTEXT(SEQ_DATA(CMD_idx + 1), False, "", False) 'get string from object
                    IDX += 1

            End Select

            ' The loop stops once every editor line is used, so pairs beyond MAX_LINES are never
            ' shown.
            If IDX >= MAX_LINES Then Exit For

        Next CMD_idx

    End Sub


    ''' <summary>
    ''' Grows the list by one slot per call: with 3 entries, ReDim Preserve makes indices 0 to 3 and
    ''' the text goes into index 3. SEQcode_LIST must already be allocated, which
    ''' SetupSequenceCodeText does with ReDim (-1), giving an empty array.
    ''' </summary>
    Private Sub AddToSequenceCodeList(ByVal SEQcodeTXT As String)
        ReDim Preserve SEQcode_LIST(SEQcode_LIST.Count)
        SEQcode_LIST(SEQcode_LIST.Count - 1) = SEQcodeTXT
    End Sub

    ''' <summary>
    '''    Sequence code for sequence data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupSequenceCodeText()

        ' Both tables are rebuilt from scratch each time Load runs, so the pick list follows the
        ' device version read at that moment.
        ReDim SEQcode_LIST(-1)
        ' Slots 0 to 43, one per command value; values that are never assigned below stay Nothing.
        ReDim SEQcode_TEXT(43)
        ' Each command gets a display text, and only commands the user may pick are also appended
        ' to SEQcode_LIST. COMPILE_LINE maps a type text back to its command by comparing it with
        ' these same strings.
        SEQcode_TEXT(SEQcommands.ADD_ASCII) = "Send ASCII BYTE"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.ADD_ASCII))
        SEQcode_TEXT(SEQcommands.ADasBYTE) = "Insert AD channel value as byte"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.ADasBYTE))
        SEQcode_TEXT(SEQcommands.ADfromTABLE) = "Insert AD channel value using table"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.ADfromTABLE))
        SEQcode_TEXT(SEQcommands.INPORTasBYTE) = "Insert INPORT state as BYTE 0 or 1"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.INPORTasBYTE))
        SEQcode_TEXT(SEQcommands.INPORTasCHAR) = "Insert INPORT state as CHAR '0' or '1'"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.INPORTasCHAR))
        SEQcode_TEXT(SEQcommands.INPORTasONoff) = "Insert INPORT state as 'OFF' or 'ON '"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.INPORTasONoff))
        SEQcode_TEXT(SEQcommands.OUTPORTasBYTE) = "Insert OUTPORT state as BYTE 0 or 1"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.OUTPORTasBYTE))
        SEQcode_TEXT(SEQcommands.OUTPORTasCHAR) = "Insert OUTPORT state as CHAR '0' or '1'"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.OUTPORTasCHAR))
        SEQcode_TEXT(SEQcommands.OUTPORTasONoff) = "Insert OUTPORT state as 'OFF' or 'ON '"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.OUTPORTasONoff))
        SEQcode_TEXT(SEQcommands.INSERTcharbuffer) = "Insert CharBuffer data"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.INSERTcharbuffer))

        SEQcode_TEXT(SEQcommands.CurrentDate) = "Insert current date (dd.mm.yy)"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.CurrentDate))
        SEQcode_TEXT(SEQcommands.CurrentTime) = "Insert current time (hh:mm:ss)"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.CurrentTime))

        SEQcode_TEXT(SEQcommands.DMXasBYTE_1) = "Insert DMX value as byte"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.DMXasBYTE_1))
        ' The _257 and _513 variants share the text of the _1 command. They are labelled but not
        ' offered in the list, and a line compiled from that text becomes the _1 command.
        SEQcode_TEXT(SEQcommands.DMXasBYTE_257) = SEQcode_TEXT(SEQcommands.DMXasBYTE_1)
        SEQcode_TEXT(SEQcommands.DMXasBYTE_513) = SEQcode_TEXT(SEQcommands.DMXasBYTE_1)
        SEQcode_TEXT(SEQcommands.DMXasDEZIMAL_1) = "Insert DMX value, dezimal, 3 byte fixed"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.DMXasDEZIMAL_1))
        SEQcode_TEXT(SEQcommands.DMXasDEZIMAL_257) = SEQcode_TEXT(SEQcommands.DMXasDEZIMAL_1)
        SEQcode_TEXT(SEQcommands.DMXasDEZIMAL_513) = SEQcode_TEXT(SEQcommands.DMXasDEZIMAL_1)
        SEQcode_TEXT(SEQcommands.DMXasHEX_1) = "Insert DMX value, hexcode, 2 byte fixed"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.DMXasHEX_1))
        SEQcode_TEXT(SEQcommands.DMXasHEX_257) = SEQcode_TEXT(SEQcommands.DMXasHEX_1)
        SEQcode_TEXT(SEQcommands.DMXasHEX_513) = SEQcode_TEXT(SEQcommands.DMXasHEX_1)
        SEQcode_TEXT(SEQcommands.DMXfromTABLE_1) = "Insert DMX value using table"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.DMXfromTABLE_1))
        SEQcode_TEXT(SEQcommands.DMXfromTABLE_257) = SEQcode_TEXT(SEQcommands.DMXfromTABLE_1)
        SEQcode_TEXT(SEQcommands.DMXfromTABLE_513) = SEQcode_TEXT(SEQcommands.DMXfromTABLE_1)

        SEQcode_TEXT(SEQcommands.DMXasOSCvolume_1) = "Insert DMX value, OSC volume, 4 byte float"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.DMXasOSCvolume_1))
        SEQcode_TEXT(SEQcommands.DMXasOSCvolume_257) = SEQcode_TEXT(SEQcommands.DMXasOSCvolume_1)
        SEQcode_TEXT(SEQcommands.DMXasOSCvolume_513) = SEQcode_TEXT(SEQcommands.DMXasOSCvolume_1)

        SEQcode_TEXT(SEQcommands.DMXasDEZIMAL99_1) = "Insert DMX value, decimal limited 00-99, 2 byte fixed"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.DMXasDEZIMAL99_1))
        SEQcode_TEXT(SEQcommands.DMXasDEZIMAL99_257) = SEQcode_TEXT(SEQcommands.DMXasDEZIMAL99_1)
        SEQcode_TEXT(SEQcommands.DMXasDEZIMAL99_513) = SEQcode_TEXT(SEQcommands.DMXasDEZIMAL99_1)
        SEQcode_TEXT(SEQcommands.DMXas7BIT_1) = "Insert DMX value >> 1 as byte (7 Bit value 0x00 to 0x7F)"
        AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.DMXas7BIT_1))
        SEQcode_TEXT(SEQcommands.DMXas7BIT_257) = SEQcode_TEXT(SEQcommands.DMXas7BIT_1)
        SEQcode_TEXT(SEQcommands.DMXas7BIT_513) = SEQcode_TEXT(SEQcommands.DMXas7BIT_1)

        ' A command newer than the device version keeps a "Not available" text, so a stored one
        ' can still be labelled, but it is left out of the pick list.
        If DMXFACEconsole.DMXface.Version >= 5.18F Then

            SEQcode_TEXT(SEQcommands.DMXfromTABLEnoLEAD_1) = "Insert DMX value, using table, no leading blank"
            AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.DMXfromTABLEnoLEAD_1))
        Else
            SEQcode_TEXT(SEQcommands.DMXfromTABLEnoLEAD_1) = "Not available with VelvaLin Ver. " & DMXFACEconsole.DMXface.Version
        End If
        SEQcode_TEXT(SEQcommands.DMXfromTABLEnoLEAD_257) = SEQcode_TEXT(SEQcommands.DMXfromTABLEnoLEAD_1)
        SEQcode_TEXT(SEQcommands.DMXfromTABLEnoLEAD_513) = SEQcode_TEXT(SEQcommands.DMXfromTABLEnoLEAD_1)

        If DMXFACEconsole.DMXface.Version >= 5.18F Then

            SEQcode_TEXT(SEQcommands.DMXasDEZIMALnoTRAIL_1) = "Insert DMX value, decimal without leading zeros"
            AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.DMXasDEZIMALnoTRAIL_1))
        Else
            SEQcode_TEXT(SEQcommands.DMXasDEZIMALnoTRAIL_1) = "Not available with VelvaLin Ver. " & DMXFACEconsole.DMXface.Version
        End If
        SEQcode_TEXT(SEQcommands.DMXasDEZIMALnoTRAIL_257) = SEQcode_TEXT(SEQcommands.DMXasDEZIMALnoTRAIL_1)
        SEQcode_TEXT(SEQcommands.DMXasDEZIMALnoTRAIL_513) = SEQcode_TEXT(SEQcommands.DMXasDEZIMALnoTRAIL_1)

        ' XOR checksum needs version 5.29 or later, MODBUS checksum 5.31, and the three fill
        ' commands 5.41.
        If DMXFACEconsole.DMXface.Version >= 5.29F Then

            SEQcode_TEXT(SEQcommands.InsertXORchecksum) = "Insert XOR checksum from position"
            AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.InsertXORchecksum))
        Else
            SEQcode_TEXT(SEQcommands.InsertXORchecksum) = "Not available with VelvaLin Ver. " & DMXFACEconsole.DMXface.Version
        End If
        If DMXFACEconsole.DMXface.Version >= 5.31F Then

            SEQcode_TEXT(SEQcommands.InsertMODBUSchecksum) = "Insert MODBUS checksum from position"
            AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.InsertMODBUSchecksum))
        Else
            SEQcode_TEXT(SEQcommands.InsertMODBUSchecksum) = "Not available with VelvaLin Ver. " & DMXFACEconsole.DMXface.Version
        End If

        If DMXFACEconsole.DMXface.Version >= 5.41F Then

            SEQcode_TEXT(SEQcommands.FillToPositionPrevious) = "Fill up to position with previous character"
            AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.FillToPositionPrevious))
            SEQcode_TEXT(SEQcommands.FillToPositionX00) = "Fill up to position with char 0x00"
            AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.FillToPositionX00))
            SEQcode_TEXT(SEQcommands.FillToPositionBlank) = "Fill up to position with blank"
            AddToSequenceCodeList(SEQcode_TEXT(SEQcommands.FillToPositionBlank))

        Else
            SEQcode_TEXT(SEQcommands.FillToPositionPrevious) = "Not available with VelvaLin Ver. " & DMXFACEconsole.DMXface.Version
            SEQcode_TEXT(SEQcommands.FillToPositionX00) = "Not available with VelvaLin Ver. " & DMXFACEconsole.DMXface.Version
            SEQcode_TEXT(SEQcommands.FillToPositionBlank) = "Not available with VelvaLin Ver. " & DMXFACEconsole.DMXface.Version
        End If

    End Sub

    ''' <summary>
    '''  CONVERT EDIT LINE TO COMMAND
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub COMPILE_LINE(ByVal IDX As Integer)

        ' Line IDX owns word IDX*2 (command) and word IDX*2+1 (parameter) of SEQ_DATA. The array
        ' must already hold MAX_LINES*2 words, as SHOW_DATA or CmdCLEAR_Click make it.
        Dim TMP_IDX As Integer
        Dim sign As Integer = 0
        ' Data typed without a type makes the line an ASCII byte line.
        If txtDATA(IDX).Text <> "" And cmbTYPE(IDX).Text = "" Then cmbTYPE(IDX).Text = SEQcode_TEXT(SEQcommands.ADD_ASCII)

        Dim PARAMETERisEMPTY As Boolean = False
        ' With empty data, most object commands keep whatever parameter the pair held before.
        ' CmdOK_Click later drops a pair whose command is set but whose parameter is still &HFFFF.
        If txtDATA(IDX).Text = "" Then PARAMETERisEMPTY = True
        TMP_IDX = IDX * 2
        Dim TMP_TEXT As String = ""
        Select Case cmbTYPE(IDX).Text.Trim

            ' An empty type sets the pair's command to &HFFFF and clears both boxes; the parameter
            ' word is left as it was.
            Case ""
                SEQ_DATA(TMP_IDX) = &HFFFF  'no command 
                txtDATA(IDX).Text = ""       'value
                cmbTYPE(IDX).Text = ""       'no type

            Case SEQcode_TEXT(SEQcommands.DMXasBYTE_1)

                SEQ_DATA(TMP_IDX) = SEQcommands.DMXasBYTE_1
                ' TEXTtoOBJECT parses the typed text with the given ALLOW_ value and prefix and
                ' returns the parameter word. The text it leaves in TMP_TEXT then replaces what
                ' was typed.
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_DMXOUT, "DMX.OUT:", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.DMXasDEZIMAL_1)

                SEQ_DATA(TMP_IDX) = SEQcommands.DMXasDEZIMAL_1
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_DMXOUT, "DMX", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.DMXasHEX_1)

                SEQ_DATA(TMP_IDX) = SEQcommands.DMXasHEX_1
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_DMXOUT, "DMX", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.ADasBYTE)

                SEQ_DATA(TMP_IDX) = SEQcommands.ADasBYTE
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_INPORT_ADandBUSPORT_AD, "IN.AD:", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.ADfromTABLE)

                SEQ_DATA(TMP_IDX) = SEQcommands.ADfromTABLE
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_INPORT_ADandBUSPORT_AD, "IN.AD:", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.INPORTasBYTE)

                SEQ_DATA(TMP_IDX) = SEQcommands.INPORTasBYTE
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_INPORT, "IN", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.INPORTasCHAR)

                SEQ_DATA(TMP_IDX) = SEQcommands.INPORTasCHAR
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_INPORT, "IN", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.INPORTasONoff)

                SEQ_DATA(TMP_IDX) = SEQcommands.INPORTasONoff
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_INPORT, "IN", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.INSERTcharbuffer)

                SEQ_DATA(TMP_IDX) = SEQcommands.INSERTcharbuffer
                ' Unlike the other object commands, CharBuffer is parsed even when the data box is
                ' empty.
                SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_CHARBUFFER, "CHAR", False)
                txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.DMXfromTABLE_1)

                SEQ_DATA(TMP_IDX) = SEQcommands.DMXfromTABLE_1
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_DMXOUT, "DMX", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.OUTPORTasBYTE)

                SEQ_DATA(TMP_IDX) = SEQcommands.OUTPORTasBYTE
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_OUTPORT, "OUT", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.OUTPORTasCHAR)

                SEQ_DATA(TMP_IDX) = SEQcommands.OUTPORTasCHAR
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_OUTPORT, "OUT", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.OUTPORTasONoff)

                SEQ_DATA(TMP_IDX) = SEQcommands.OUTPORTasONoff
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_OUTPORT, "OUT", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.DMXasOSCvolume_1)

                SEQ_DATA(TMP_IDX) = SEQcommands.DMXasOSCvolume_1
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_DMXOUT, "DMX", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.CurrentDate) 'current date

                SEQ_DATA(TMP_IDX) = SEQcommands.CurrentDate
                ' Date and time take no parameter. Writing 0 keeps the parameter below &HFFFF, so
                ' CmdOK_Click keeps the pair.
                SEQ_DATA(TMP_IDX + 1) = 0 'dummy
                txtDATA(IDX).Text = "" 'value

            Case SEQcode_TEXT(SEQcommands.CurrentTime) 'current time

                SEQ_DATA(TMP_IDX) = SEQcommands.CurrentTime
                SEQ_DATA(TMP_IDX + 1) = 0 'dummy
                txtDATA(IDX).Text = "" 'value

            Case SEQcode_TEXT(SEQcommands.DMXasDEZIMAL99_1)

                SEQ_DATA(TMP_IDX) = SEQcommands.DMXasDEZIMAL99_1
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_DMXOUT, "DMX", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.DMXas7BIT_1)    'dezimal 7 bit

                SEQ_DATA(TMP_IDX) = SEQcommands.DMXas7BIT_1
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_DMXOUT, "DMX", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.DMXfromTABLEnoLEAD_1)

                SEQ_DATA(TMP_IDX) = SEQcommands.DMXfromTABLEnoLEAD_1
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_DMXOUT, "DMX", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.DMXasDEZIMALnoTRAIL_1)

                SEQ_DATA(TMP_IDX) = SEQcommands.DMXasDEZIMALnoTRAIL_1
                If Not PARAMETERisEMPTY Then SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.TEXTtoOBJECT(txtDATA(IDX).Text, TMP_TEXT, "", DMXfaceLIB.ALLOW_DMXOUT, "DMX", False) : txtDATA(IDX).Text = TMP_TEXT

            Case SEQcode_TEXT(SEQcommands.InsertXORchecksum) 'insert xor checksum from position ... 

                SEQ_DATA(TMP_IDX) = SEQcommands.InsertXORchecksum
                ' Entered positions are one-based and stored zero-based: typing 5 stores 4, and
                ' the box then reads "Start position: 5".
                SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.ToInteger(txtDATA(IDX).Text, 1, 255, 1, True) - 1
                txtDATA(IDX).Text = "Start position: " & SEQ_DATA(TMP_IDX + 1) + 1.ToString

            Case SEQcode_TEXT(SEQcommands.InsertMODBUSchecksum) 'insert modbus checksum from position ... 

                SEQ_DATA(TMP_IDX) = SEQcommands.InsertMODBUSchecksum
                SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.ToInteger(txtDATA(IDX).Text, 1, 255, 1, True) - 1
                txtDATA(IDX).Text = "Start position: " & SEQ_DATA(TMP_IDX + 1) + 1.ToString

            Case SEQcode_TEXT(SEQcommands.FillToPositionPrevious)

                SEQ_DATA(TMP_IDX) = SEQcommands.FillToPositionPrevious
                ' The fill target is stored zero-based like the checksum start, so typing 10
                ' stores 9.
                SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.ToInteger(txtDATA(IDX).Text, 1, 255, 1, True) - 1
                txtDATA(IDX).Text = "Up to position: " & SEQ_DATA(TMP_IDX + 1) + 1.ToString

            Case SEQcode_TEXT(SEQcommands.FillToPositionX00)

                SEQ_DATA(TMP_IDX) = SEQcommands.FillToPositionX00
                SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.ToInteger(txtDATA(IDX).Text, 1, 255, 1, True) - 1
                txtDATA(IDX).Text = "Up to position: " & SEQ_DATA(TMP_IDX + 1) + 1.ToString

            Case SEQcode_TEXT(SEQcommands.FillToPositionBlank)

                SEQ_DATA(TMP_IDX) = SEQcommands.FillToPositionBlank
                SEQ_DATA(TMP_IDX + 1) = DMXfaceLIB.ToInteger(txtDATA(IDX).Text, 1, 255, 1, True) - 1
                txtDATA(IDX).Text = "Up to position: " & SEQ_DATA(TMP_IDX + 1) + 1.ToString

            Case Else
                ' Any unmatched type text, including the ASCII text itself, compiles as an ASCII
                ' byte, and the type box is rewritten to the ASCII text.
                cmbTYPE(IDX).Text = SEQcode_TEXT(SEQcommands.ADD_ASCII) 'standard transmit bytes
                SEQ_DATA(TMP_IDX) = SEQcommands.ADD_ASCII
                If Not PARAMETERisEMPTY Then
                    If txtDATA(IDX).Text = "" Then
                        SEQ_DATA(TMP_IDX) = &HFFFF
                    Else
                        ' ASCIIofVISIBLE turns the shown form (a character or a code, as the ASCII
                        ' hint list describes) into the character code. VISIBLEofASCII then
                        ' redraws it in the current hex or decimal style.
                        sign = DMXfaceLIB.ASCIIofVISIBLE(txtDATA(IDX).Text)
                        txtDATA(IDX).Text = DMXfaceLIB.VISIBLEofASCII(sign, HEXMODE)
                        SEQ_DATA(TMP_IDX + 1) = sign
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    '''    Button OK pressed
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        'compile again for safety
        Dim TEMP_DATA As UInt16() = Nothing
        ' Buffer for MAX_LINES pairs. Used pairs are copied to its front in line order, so empty
        ' lines in the editor vanish from the saved sequence.
        ReDim TEMP_DATA(MAX_LINES * 2 - 1)
        Dim DATALENGTH As Integer = 0

        Dim REMOVELINES As Boolean = False
        ' Example: lines (ADD_ASCII,65), (&HFFFF,&HFFFF), (ADD_ASCII,66) give TEMP_DATA =
        ' ADD_ASCII,65,ADD_ASCII,66 and DATALENGTH 4.
        For IDX = 0 To SEQ_DATA.Length - 1 Step 2
            'check if not end of list
            If SEQ_DATA(IDX) < UInt16.MaxValue And SEQ_DATA(IDX + 1) < UInt16.MaxValue Then
                TEMP_DATA(DATALENGTH) = SEQ_DATA(IDX)
                TEMP_DATA(DATALENGTH + 1) = SEQ_DATA(IDX + 1)
                DATALENGTH += 2 'next
            ElseIf SEQ_DATA(IDX) < UInt16.MaxValue And SEQ_DATA(IDX + 1) = UInt16.MaxValue Then
                ' A set command with a &HFFFF parameter, such as an object line left without data,
                ' triggers the warning. A pair whose command is &HFFFF is skipped without one.
                REMOVELINES = True
            End If
        Next

        If REMOVELINES Then
            ' Cancel returns to the editor with nothing saved and no event raised.
            If MsgBox("Some lines will be removed due to missing or fail entrys", vbOKCancel) = MsgBoxResult.Cancel Then Exit Sub
        End If

        ' A DATALENGTH of 0 gives ReDim (-1), an empty array, so an all-empty editor saves an
        ' empty sequence.
        ReDim Preserve TEMP_DATA(DATALENGTH - 1)
        'check if has chnages
        If DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SequenzType _
            AndAlso DMXfaceLIB.Compare_Array(TEMP_DATA, DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data) Then
            'call back change done
            RaiseEvent EDIT_OKDONE(SEQ_IDX, False) 'not has changes
        Else
            'copy data to sequence object
            Call DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).CLEAR()  'clear sequence
            ' Reached when the type or the packed data differ from what the sequence object holds.
            ' CLEAR runs first, then the type and a freshly sized Data array receive the new
            ' content.
            DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SequenzType
            ReDim DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data(DATALENGTH - 1)
            Array.Copy(TEMP_DATA, DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data, DATALENGTH)
            'call back change done 
            RaiseEvent EDIT_OKDONE(SEQ_IDX, True)   'has changes
            ' Calling the closing handler directly only disposes the Modbus helper form and does
            ' not close this form. On the unchanged path above, even the helper is not disposed.
            Call FrmEDITserial_FormClosing(Nothing, Nothing)
        End If


    End Sub

    Private Sub CmdCLEAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCLEAR.Click

        ' Replaces SEQ_DATA with a new array of MAX_LINES pairs, every word &HFFFF, matching the
        ' empty view.
        ReDim SEQ_DATA(MAX_LINES * 2 - 1)            'clear data
        For IDX = 0 To SEQ_DATA.Length - 1
            SEQ_DATA(IDX) = &HFFFF
        Next

        CLEAR_VIEW()  'clear view

    End Sub

    Private Sub CmdCANCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click

        'close window
        Call FrmEDITserial_FormClosing(Nothing, Nothing)
        ' Disposes the form without raising EDIT_OKDONE, so nothing reaches
        ' DMXFACEconsole.DMXface.SEQUENCE from this form.
        MyBase.Dispose()

    End Sub

    Private Sub CmdREAD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdREAD.Click

        Dim RET As String = ""
        Dim PORT As Integer = 0
        ' This is a single-line If, so the Else part runs both statements: any type other than
        ' SERIAL_PORT2 is set to SERIAL_PORT1 and read from port 0. That type is saved with the
        ' data on OK.
        If Me.SequenzType = SEQtype.SERIAL_PORT2 Then PORT = 1 Else SequenzType = SEQtype.SERIAL_PORT1 : PORT = 0

        'get last data 
        If DMXFACEconsole.DMXface.GET_RS232lastRX(RET, PORT) = 0 Then

            If RET = "" Then
                MsgBox("No received data available!", vbInformation)
                Exit Sub
            End If

            If RET.Length = 0 Then
                MsgBox("No received data available!", vbInformation)
                Exit Sub
            End If

            'convert data
            Dim idx_out As Integer = 0
            For idx_in = 0 To RET.Length - 1
                ' The loop stops once the next pair's parameter word would lie beyond SEQ_DATA.
                If idx_out + 1 > SEQ_DATA.Length - 1 Then Exit For
                SEQ_DATA(idx_out) = SEQcommands.ADD_ASCII
                SEQ_DATA(idx_out + 1) = Asc(RET(idx_in))
                idx_out += 2
            Next
            CLEAR_VIEW()  'clear view
            SHOW_DATA()  'show data
        End If

    End Sub

    Private Sub CmdSTRING_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSTRING.Click

        'get string
        Dim DATASTRING As String = InputBox("Enter string data", "Enter by String, optional HEX(AA,BB,CC) possible")
        ' InputBox returns "" both for Cancel and for an empty entry; either way nothing changes.
        If DATASTRING = "" Then Exit Sub

        Dim POSITION As Integer = 0
        If LastLineCLickend > -1 Then
            POSITION = LastLineCLickend  'set start position to last selected line  
        End If

        If Mid(DATASTRING, 1, 4) = "HEX(" Then

            ' Switches the display to hex for this form only; the setting is not saved.
            HEXMODE = True

            ' Example: "HEX(41,0x42)" becomes "41,42" after dropping the prefix and parentheses,
            ' upper-casing and removing "0X". The parts are then written as "0x41" and "0x42" into
            ' consecutive lines.
            DATASTRING = Mid(DATASTRING, 5)
            DATASTRING = Replace(DATASTRING, "(", "")
            DATASTRING = Replace(DATASTRING, ")", "")
            DATASTRING = DATASTRING.ToUpper
            DATASTRING = Replace(DATASTRING, "0X", "")

            'convert to data
            Dim SPLITCHAR As String = ","
            ' The text is split on commas if any comma is present, otherwise on spaces. Empty
            ' parts from doubled separators are skipped without using a line.
            If InStr(DATASTRING, ",") = 0 Then SPLITCHAR = " "
            Dim StringParts = DATASTRING.Split(SPLITCHAR)

            'set to sequence
            Try
                ' Running past the last line throws inside the loop, and the empty Catch ends the
                ' fill while keeping the lines already written.
                Dim TmpIDX As Integer = 0
                For IDX = 0 To StringParts.Length - 1
                    If Not StringParts(IDX).Trim = "" Then
                        cmbTYPE(TmpIDX + POSITION).Text = SEQcode_TEXT(SEQcommands.ADD_ASCII)
                        txtDATA(TmpIDX + POSITION).Text = "0x" & StringParts(IDX)
                        ' Each line is compiled at once, so SEQ_DATA follows the text without
                        ' waiting for a Leave event.
                        Call COMPILE_LINE(TmpIDX + POSITION)
                        TmpIDX += 1
                    End If
                Next

            Catch
            End Try
        Else
            'remove if longer than alloed
            DATASTRING = Mid(DATASTRING, 1, MAX_LINES)
            'send string
            Dim IDX As Integer = 0
            Try
                ' Each character becomes one ASCII line. The string was cut to MAX_LINES
                ' characters, so starting at a later line can still pass the end, which the Catch
                ' then stops.
                For IDX = 0 To DATASTRING.Length - 1
                    cmbTYPE(IDX + POSITION).Text = SEQcode_TEXT(SEQcommands.ADD_ASCII)
                    txtDATA(IDX + POSITION).Text = DATASTRING(IDX)
                    Call COMPILE_LINE(IDX + POSITION)
                Next
            Catch
            End Try
        End If

    End Sub

    Private Sub CmdHEXmode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHEXmode.Click

        ' Flips and saves the display mode, then redraws all lines from SEQ_DATA; only the text of
        ' ASCII lines depends on the mode.
        HEXMODE = Not HEXMODE
        My.Settings.SETUP_SEQ_EDITOR_HEXMODE = HEXMODE
        My.Settings.Save()
        SHOW_DATA()

    End Sub

    Private Sub CmdINSERTLINE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdINSERTLINE.Click

        Dim POSITION As Integer = LastLineCLickend
        If POSITION < 0 Then POSITION = 0  'first line
        For IDX = MAX_LINES - 1 To POSITION + 1 Step -1
            If IDX < MAX_LINES Then
                cmbTYPE(IDX).Text = cmbTYPE(IDX - 1).Text
                txtDATA(IDX).Text = txtDATA(IDX - 1).Text
            End If
        Next

        cmbTYPE(POSITION).Text = ""
        txtDATA(POSITION).Text = ""

        'compile all lines
        For IDX = 0 To MAX_LINES - 1
            ' Shifting moves only box text, so every line is recompiled to bring SEQ_DATA back in
            ' step; the emptied line compiles to command &HFFFF.
            Call COMPILE_LINE(IDX)
        Next

    End Sub

    Private Sub CmdDELETEline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDELETEline.Click

        ' Needs a selected line. Each later line moves up one, and the last line is left empty.
        If LastLineCLickend < 0 Then Exit Sub
        For IDX = LastLineCLickend To MAX_LINES - 2
            cmbTYPE(IDX).Text = cmbTYPE(IDX + 1).Text
            txtDATA(IDX).Text = txtDATA(IDX + 1).Text
            cmbTYPE(IDX + 1).Text = ""
            txtDATA(IDX + 1).Text = ""
        Next

        'compile all lines
        For IDX = 0 To MAX_LINES - 1
            ' As with insert, only text moved, so every line is recompiled into its pair.
            Call COMPILE_LINE(IDX)
        Next

    End Sub


    Private Sub Pnl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl.Click
        ' Clicking empty panel space dismisses the pop-up list.
        lstSELECT.Hide()    'hide list
    End Sub
    '------------------------------------------------------------------------------------------------------------
    '  COMMAND TYPE
    '------------------------------------------------------------------------------------------------------------
    Private Sub DcmbTYPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        lstSELECT.Hide()    'hide list
        ' The box name holds the line index; ToInteger with default 0 turns it into the row
        ' number.
        LastLineCLickend = DMXfaceLIB.ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
    End Sub

    ''' <summary>
    '''  Command type leave field
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DcmbTYPE_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Leaving a type box compiles the line, so the type text that was typed or picked becomes
        ' its command in SEQ_DATA.
        Dim IDX As Integer = Val(sender.name)
        If txtDATA(IDX).Text = "" Then
            Call COMPILE_LINE(IDX)
        Else
            Call COMPILE_LINE(IDX)
        End If
    End Sub


    '------------------------------------------------------------------------------------------------------------
    '  COMMAND DATA
    '------------------------------------------------------------------------------------------------------------
    ''' <summary>
    '''    Data texbox click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DtxtDATA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtxtDATA.Click

        'last selected data field
        LastLineCLickend = DMXfaceLIB.ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        lstSELECT.Hide()  'hide the list

    End Sub

    ''' <summary>
    '''    Data textbox leave
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DtxtDATA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtxtDATA.Leave
        ' The box name is the line index. Compiling on Leave is what keeps SEQ_DATA in step with
        ' typed data.
        Call COMPILE_LINE(Val(sender.name))  'compile line
    End Sub

    ''' <summary>
    '''    Data textbox doubleclick
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DtxtDATA_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtxtDATA.DoubleClick

        Dim IDX As Integer = Val(sender.name)
        ' The list offered depends on the command already compiled for this line. A newly chosen
        ' type must be compiled, on Leave or list click, before its objects are offered.
        Dim COMMAND As SEQcommands = SEQ_DATA(IDX * 2)

        LAST_LISTBOX_SENDER = sender        'to allow only one click back
        LastLineCLickend = IDX              'last data line selected
        lstSELECT.Hide()                    'hide list
        lstSELECT.Items.Clear()             'clear list

        Select Case COMMAND 'select list type for sequence type
            Case SEQcommands.ADD_ASCII
                lstSELECT.Items.Add("Enter Character")
                lstSELECT.Items.Add("Character number as dezimal with three digits")
                lstSELECT.Items.Add("Character number as dHexCode format 0x.. e.g. 0x3A")
                ' Free-entry types show hints only. Clearing the sender makes a click on a hint
                ' close the list without writing anything.
                LAST_LISTBOX_SENDER = Nothing

            Case SEQcommands.ADasBYTE, SEQcommands.ADfromTABLE
                Call DMXfaceLIB.OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_INPORT_ADandBUSPORT_AD, "", "", Nothing)

            Case SEQcommands.INPORTasBYTE, SEQcommands.INPORTasCHAR, SEQcommands.INPORTasONoff
                Call DMXfaceLIB.OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_INPORT, "", "", Nothing)

            Case SEQcommands.OUTPORTasBYTE, SEQcommands.OUTPORTasCHAR, SEQcommands.OUTPORTasONoff
                Call DMXfaceLIB.OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_OUTPORT, "", "", Nothing)

            Case SEQcommands.INSERTcharbuffer
                Call DMXfaceLIB.OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_CHARBUFFER, "", "", Nothing)

            Case SEQcommands.DMXasBYTE_1, SEQcommands.DMXasDEZIMAL_1, SEQcommands.DMXasHEX_1, SEQcommands.DMXfromTABLE_1,
                SEQcommands.DMXasOSCvolume_1, SEQcommands.DMXasDEZIMAL99_1, SEQcommands.DMXas7BIT_1, SEQcommands.DMXfromTABLEnoLEAD_1,
                SEQcommands.DMXasDEZIMALnoTRAIL_1
                Call DMXfaceLIB.OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_DMXOUT, "", "", Nothing)

            Case SEQcommands.CurrentDate, SEQcommands.CurrentTime
                ' The sender stays set here, so clicking this entry writes it into the data box,
                ' and compiling the date or time line empties the box again.
                lstSELECT.Items.Add("No option available")

            Case SEQcommands.InsertXORchecksum, SEQcommands.InsertMODBUSchecksum
                lstSELECT.Items.Add("Enter position from 1 to n where the checksum calculation starts")
                LAST_LISTBOX_SENDER = Nothing

            Case SEQcommands.FillToPositionPrevious, SEQcommands.FillToPositionX00, SEQcommands.FillToPositionBlank
                lstSELECT.Items.Add("Enter the position up to which the data should be filled")
                LAST_LISTBOX_SENDER = Nothing

        End Select

        'set list if any elements
        If lstSELECT.Items.Count > 0 Then

            'position list
            If Me.Height - sender.Location.Y < lstSELECT.Height Then
                ' If the space from the box down to the form's bottom is less than the list
                ' height, the list is raised so its bottom lines up with the box's bottom. With
                ' form height 600, box at Y 500 with height 20, and a list 150 high, the list top
                ' goes to 370. Commands without a case above, such as an empty line, leave the
                ' list empty, and it is not shown.
                lstSELECT.Location = New Drawing.Point(sender.Location.X, sender.Location.Y - lstSELECT.Height + sender.Height)
            Else
                lstSELECT.Location = sender.Location
            End If

            lstSELECT.Visible = True
            ' Hands the list and the line's current data text to SET_LISTBOX.
            Call DMXfaceLIB.SET_LISTBOX(lstSELECT, txtDATA(IDX).Text, False)

        End If

    End Sub

    Private Sub LstSELECT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSELECT.Click

        lstSELECT.Hide()  ' hide list 
        If Not IsNothing(LAST_LISTBOX_SENDER) Then

            ' The chosen entry becomes the text of the box that opened the list: a type box gets a
            ' command text, a data box an object text. The line found from that box's name is then
            ' compiled.
            LAST_LISTBOX_SENDER.text = lstSELECT.SelectedItem
            Dim IDX As Integer = DMXfaceLIB.ToInteger(LAST_LISTBOX_SENDER.name, 0, Integer.MaxValue, 0, True)
            'compile command 
            If InStr(LAST_LISTBOX_SENDER.name, "DcmbTYPE") = 0 Then
                Call COMPILE_LINE(IDX)
            Else 'if command type
                Call COMPILE_LINE(IDX)
            End If

        End If
    End Sub

    Private Sub DcmbTYPE_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dcmbTYPE.DoubleClick

        Dim IDX As Integer = Val(sender.name) 'get line index
        LAST_LISTBOX_SENDER = sender        'to allow only one click back
        LastLineCLickend = IDX              'last data line selected
        lstSELECT.Hide()                    'hide list
        lstSELECT.Items.Clear()             'clear list
        ' Offers only SEQcode_LIST, so the _257/_513 variants and commands the device version
        ' lacks cannot be picked.
        For OBJ_IDX = 0 To SEQcode_LIST.Length - 1
            lstSELECT.Items.Add(SEQcode_LIST(OBJ_IDX))
        Next OBJ_IDX

        'position list
        If Me.Height - sender.Location.Y < lstSELECT.Height Then
            lstSELECT.Location = New Drawing.Point(sender.Location.X, sender.Location.Y - lstSELECT.Height + sender.Height)
        Else
            lstSELECT.Location = sender.Location
        End If

        Call DMXfaceLIB.SET_LISTBOX(lstSELECT, cmbTYPE(IDX).Text, False)
        lstSELECT.Show() 'show list

    End Sub

    Private Sub DtxtDATA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtxtDATA.KeyDown
        Dim IDX As Integer = DMXfaceLIB.ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        ' Ctrl+C on either column stores that line's type and data texts in the form and empties
        ' the system clipboard. Ctrl+V writes them into the current line, which compiles when the
        ' box is left.
        If e.Control And e.KeyCode = Keys.C Then
            'copy command 
            COPY_CMD = cmbTYPE(IDX).Text
            COPY_DATA = txtDATA(IDX).Text
            Clipboard.Clear()
        End If

        If e.Control And e.KeyCode = Keys.V Then
            If COPY_CMD <> "" Then
                'paste command 
                cmbTYPE(IDX).Text = COPY_CMD
                txtDATA(IDX).Text = COPY_DATA
            End If
        End If
    End Sub

    Private Sub FrmEDITserial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape hides the pop-up list when it is showing; other keys are left alone.
        If e.KeyCode = Keys.Escape And lstSELECT.Visible Then
            lstSELECT.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' show the modbus dataformat list
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdMODBUS_Click(sender As Object, e As EventArgs) Handles CmdMODBUS.Click

        ' Any earlier helper form is disposed first, so at most one stays open for this editor.
        If Not IsNothing(FormModBus) Then

            FormModBus.Dispose()
            FormModBus = Nothing

        End If

        FormModBus = New FrmModBus
        FormModBus.Show()
        ' The helper receives the current SEQ_DATA array, and its NewDataCreated event redraws the
        ' lines through the handler below.
        FormModBus.ShowModBusStatement(SEQ_DATA, False)

    End Sub


    ''' <summary>
    ''' Redraws every line from SEQ_DATA when the helper reports new data. Nothing is compiled here,
    ''' so the lines show whatever SEQ_DATA holds at that moment.
    ''' </summary>
    Private Sub FormModbus_Compiled() Handles FormModBus.NewDataCreated
        'fill data to form
        SHOW_DATA()
    End Sub

    ''' <summary>
    ''' Also called directly from OK and Cancel with Nothing arguments, which the body does not use;
    ''' it only disposes the Modbus helper.
    ''' </summary>
    Private Sub FrmEDITserial_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If Not IsNothing(FormModBus) Then
            FormModBus.Dispose()
            FormModBus = Nothing
        End If

    End Sub
End Class
