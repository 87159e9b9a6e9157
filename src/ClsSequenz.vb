''' <summary>
''' One controller sequence. For IR, MIDI, KNX and bus types Data holds raw bytes, but a bus
''' command's third value is its call object. For every other type it holds command/value pairs, so
''' command codes sit at even indexes and their values at odd indexes.
''' </summary>
Public Class ClsSEQUENZ
    ''' <summary>
    ''' Set by every mutating method (INITIALIZE, CLEAR, AddByte, AddCommand, and REPLACE_OBJECT
    ''' when it replaced something) and never cleared here, so whoever saves the sequence has to
    ''' reset it.
    ''' </summary>
    Public HasChanged As Boolean
    ''' <summary>
    ''' Kept across CLEAR. INITIALIZE only overwrites it when given a non-negative index.
    ''' </summary>
    Public myINDEX As Integer
    Public TEXT As String
    ''' <summary>
    ''' Decides how every encoder and decoder reads Data. NOT_USED makes the encoders return only
    ''' zero characters.
    ''' </summary>
    Public SequenceType As SEQtype
    ''' <summary>
    ''' Stays Nothing after New until CLEAR or INITIALIZE runs. AddByte, AddCommand and the encoders
    ''' read Data.Length, so one of those two must be called first. Both Create methods call CLEAR
    ''' themselves.
    ''' </summary>
    Public Data() As UShort ' CMD + data value pairs

    Public Sub New()

    End Sub

    ' INITIALIZE to re use -----------------
    Public Sub INITIALIZE(Optional ByVal Index As Integer = -1)
        ' The default of -1 means "keep the current index", so one object can be reused for a
        ' different slot or for the same one.
        If Index >= 0 Then myINDEX = Index
        TEXT = ""
        CLEAR()
        HasChanged = True
    End Sub
    ' CLEAR --------------------------------
    Public Sub CLEAR()
        SequenceType = SEQtype.NOT_USED
        ' ReDim to -1 leaves a zero-length array rather than Nothing. The Data.Length = 0 checks
        ' in the encoders depend on this.
        ReDim Data(-1)
        HasChanged = True
    End Sub
    ' add bytes -------------------
    Public Sub AddByte(ByVal ADD_DATA As Byte)
        ' Grows Data by exactly one element, because the new upper bound equals the old length.
        ' For example, a three-element array becomes four long.
        ReDim Preserve Data(Data.Length)
        ' Only the low byte is ever stored here, since the parameter is a Byte, even though Data
        ' holds UShort values.
        Data(Data.Count - 1) = ADD_DATA
        HasChanged = True
    End Sub
    ' add a command code with the following value ------------------
    Public Sub AddCommand(ByVal CMD As SEQcommands, ByVal ADD_DATA As UShort)
        ' Grows Data by two elements so the command lands at an even index and its value at the
        ' following odd index, keeping the pair layout that the encoders and REPLACE_OBJECT step
        ' through two at a time.
        ReDim Preserve Data(Data.Length + 1)
        Data(Data.Length - 2) = CType(CMD, UShort)
        Data(Data.Length - 1) = ADD_DATA
        HasChanged = True
    End Sub


    ' GET SEQ DATA -------------------------------------------------
    Public Function GETnewSEQdata() As String

        ' An empty sequence encodes as four zero characters whatever its type, one more than
        ' GetOldSeqData and GetSeqData return for the same case.
        If Me.Data.Length = 0 Then Return Chr(0) & Chr(0) & Chr(0) & Chr(0)
        Dim SendData As String = ""
        Select Case Me.SequenceType
            Case SEQtype.NOT_USED ' not used
                Return Chr(0) & Chr(0) & Chr(0) & Chr(0)

            Case SEQtype.BUS_COMMAND    ' BUS COMMAND
                ' Four-byte bus layout: type, the literal count 4, the first two data bytes, then
                ' Data(2) split big-endian. Data(2) = &H0123 gives Chr(&H01) & Chr(&H23).
                ' CREATEfromString reassembles it when the count is 4. It expects Data to hold at
                ' least three elements.
                SendData = Chr(Me.SequenceType) & Chr(4) & Chr(Me.Data(0)) & Chr(Me.Data(1)) & Chr(Me.Data(2) >> 8) & Chr(Me.Data(2) And &HFF)

            Case SEQtype.IR_CODE ' infrared transmitter
                ' IR data goes out raw with no type or length header. The decoders therefore read
                ' the first data byte as the sequence type.
                For Cnt As Integer = 0 To Me.Data.Length - 1
                    SendData = SendData & Chr(Me.Data(Cnt))
                Next

            Case SEQtype.MIDI_OUT, SEQtype.KNX_COMMAND ' MIDI - KNX
                ' The length fits in one character, so MIDI and KNX data is limited to the range
                ' Chr accepts for a single count byte.
                SendData = Chr(Me.SequenceType) & Chr(Me.Data.Length) 'BYTE COUNT
                For Cnt As Integer = 0 To Me.Data.Length - 1 'the DATA BYTES FOR MIDI AND KNX OUTPUT
                    SendData = SendData & Chr(Me.Data(Cnt))
                Next

            Case Else
                ' Walks the command/value pairs. An odd-length Data would make Data(Cnt + 1) run
                ' past the end, so AddCommand's pairing must be kept.
                For Cnt As Integer = 0 To Me.Data.Length - 1 Step 2
                    Dim CMD As SEQcommands = Me.Data(Cnt)
                    SendData = SendData & Chr(CMD)
                    Select Case CInt(CMD)

                        ' These codes carry one data byte and only the low byte of the value is
                        ' written. GetSeqData uses the same code list, and the decoders have to
                        ' agree with it on which commands are one-byte.
                        Case 0, 25, 26, 39, 40 ' 1 byte data
                            SendData = SendData & Chr(Me.Data(Cnt + 1) And &HFF)

                        ' Two bytes, high then low. For example, value &H2105 becomes Chr(&H21) &
                        ' Chr(&H05).
                        Case Else ' 2 byte data is equal for all other commands
                            SendData = SendData & Chr(Me.Data(Cnt + 1) >> 8)
                            SendData = SendData & Chr(Me.Data(Cnt + 1) And &HFF)
                    End Select
                Next

                ' The header length counts body characters, not commands. For the pairs (25, 7)
                ' and (5, &H2105) the body is 2 + 3 = 5 characters, so the header is type, Chr(0),
                ' Chr(5). CREATEfromString subtracts 2 or 3 per command until this count reaches
                ' zero.
                SendData = Chr(Me.SequenceType) & Chr(SendData.Length >> 8) & Chr(SendData.Length And &HFF) & SendData & Chr(0)  'SEQ type - SIZE 2 bytes - data - add 0 at the end to avoid conflicts with bus command (3 bytes)

        End Select
        Return SendData


    End Function
    ' GET SEQ DATA -------------------------------------------------
    Public Function GetOldSeqData() As String

        ' Unsigned, so a stored DMX value must be at least 8192 (&H2000), the offset that
        ' CREATEfromOLDstring adds.
        Dim DMXbyteValue As UInt16

        ' Both an empty Data and NOT_USED give three zero characters, not the four that
        ' GETnewSEQdata produces.
        If Me.Data.Length = 0 Or Me.SequenceType = SEQtype.NOT_USED Then Return Chr(0) & Chr(0) & Chr(0)
        Dim SendData As String = ""
        Dim ByteCount As Integer = 0
        Select Case Me.SequenceType

            Case SEQtype.IR_CODE ' infrared transmitter
                For Cnt As Integer = 0 To Me.Data.Length - 1
                    ' Only the low byte of each element is written, and with no header, as in
                    ' GETnewSEQdata.
                    SendData = SendData & Chr(Me.Data(Cnt) And &HFF)
                Next
                Return SendData

            Case SEQtype.MIDI_OUT, SEQtype.KNX_COMMAND
                For Cnt As Integer = 0 To Me.Data.Length - 1
                    SendData = SendData & Chr(Me.Data(Cnt) And &HFF)
                    ByteCount += 1
                Next
                ' In the old format the count byte is the number of data bytes for MIDI and KNX.
                Return Chr(Me.SequenceType) & Chr(ByteCount) & SendData

            Case SEQtype.BUS_COMMAND    ' BUS COMMAND
                ' The old bus layout has three bytes. The third is a call number produced from the
                ' object number in Data(2) by OBJECTtoCALLold, which CREATEfromOLDstring reverses
                ' with CallOldToObject.
                SendData = SendData & Chr(Me.Data(0) And &HFF)
                SendData = SendData & Chr(Me.Data(1) And &HFF)
                SendData = SendData & Chr(OBJECTtoCALLold(Data(2), 0))
                ' Unlike the other fixed types there is no Return here, so the bus command falls
                ' through to the final Return and also gets the trailing zero.
                ByteCount = 3

            Case Else
                ' In the old format ByteCount counts commands, adding 1 per pair, and each command
                ' takes exactly two characters. CREATEfromOLDstring reads the count the same way,
                ' advancing two characters per decrement.
                For Cnt As Integer = 0 To Me.Data.Length - 1 Step 2
                    Dim CMD As SEQcommands = Me.Data(Cnt)
                    Select Case CMD
                        Case SEQcommands.ADD_ASCII, SEQcommands.CurrentDate, SEQcommands.CurrentTime, SEQcommands.InsertXORchecksum, SEQcommands.InsertMODBUSchecksum
                            SendData = SendData & Chr(CMD)
                            SendData = SendData & Chr(Me.Data(Cnt + 1) And &HFF)
                            ByteCount += 1
                        Case SEQcommands.FillToPositionPrevious, SEQcommands.FillToPositionX00, SEQcommands.FillToPositionBlank
                            SendData = SendData & Chr(CMD)
                            SendData = SendData & Chr(Me.Data(Cnt + 1) And &HFF)
                            ByteCount += 1
                        Case SEQcommands.DMXasBYTE_1
                            ' Old strings have only one data byte, so a DMX value of 0 to 767 (the
                            ' stored value minus &H2000) is split into three ranges, each with its
                            ' own command byte. For example, &H2105 gives 261, which is at least
                            ' 256, so the literal &HE is sent with 261 - 256 = 5. This reverses
                            ' CREATEfromOLDstring, which folds the three range commands into the
                            ' _1 command with offsets &H2000, &H2100 and &H2200.
                            DMXbyteValue = Me.Data(Cnt + 1) - 8192
                            If DMXbyteValue >= 512 Then
                                SendData = SendData & Chr(&HF)
                                ' Values from 768 up leave a result above 255, which no longer
                                ' fits the one-byte layout.
                                SendData = SendData & Chr(DMXbyteValue - 512)
                            ElseIf DMXbyteValue >= 256 Then
                                SendData = SendData & Chr(&HE)
                                SendData = SendData & Chr(DMXbyteValue - 256)
                            Else
                                ' Below 256 the stored command itself is sent, with the value
                                ' unchanged.
                                SendData = SendData & Chr(CMD)
                                SendData = SendData & Chr(DMXbyteValue)
                            End If
                            ByteCount += 1
                        Case SEQcommands.DMXasDEZIMAL_1
                            ' Same three-range split as DMXasBYTE_1, using the literal codes &H11
                            ' and &H10 for the upper two ranges.
                            DMXbyteValue = Me.Data(Cnt + 1) - 8192
                            If DMXbyteValue >= 512 Then
                                SendData = SendData & Chr(&H11)
                                SendData = SendData & Chr(DMXbyteValue - 512)
                            ElseIf DMXbyteValue >= 256 Then
                                SendData = SendData & Chr(&H10)
                                SendData = SendData & Chr(DMXbyteValue - 256)
                            Else
                                SendData = SendData & Chr(CMD)
                                SendData = SendData & Chr(DMXbyteValue)
                            End If
                            ByteCount += 1
                        Case SEQcommands.DMXasDEZIMALnoTRAIL_1
                            ' Same three-range split, with &H26 and &H25 for the upper ranges.
                            DMXbyteValue = Me.Data(Cnt + 1) - 8192
                            If DMXbyteValue >= 512 Then
                                SendData = SendData & Chr(&H26)
                                SendData = SendData & Chr(DMXbyteValue - 512)
                            ElseIf DMXbyteValue >= 256 Then
                                SendData = SendData & Chr(&H25)
                                SendData = SendData & Chr(DMXbyteValue - 256)
                            Else
                                SendData = SendData & Chr(CMD)
                                SendData = SendData & Chr(DMXbyteValue)
                            End If
                            ByteCount += 1
                        Case SEQcommands.DMXasHEX_1
                            ' Same three-range split, with &H13 and &H12 for the upper ranges.
                            DMXbyteValue = Me.Data(Cnt + 1) - 8192
                            If DMXbyteValue >= 512 Then
                                SendData = SendData & Chr(&H13)
                                SendData = SendData & Chr(DMXbyteValue - 512)
                            ElseIf DMXbyteValue >= 256 Then
                                SendData = SendData & Chr(&H12)
                                SendData = SendData & Chr(DMXbyteValue - 256)
                            Else
                                SendData = SendData & Chr(CMD)
                                SendData = SendData & Chr(DMXbyteValue)
                            End If
                            ByteCount += 1
                        Case SEQcommands.DMXfromTABLE_1, SEQcommands.DMXfromTABLEnoLEAD_1
                            ' Both table commands share one branch. The no-lead variant picks its
                            ' _513 or _257 enum member, and the plain variant picks the literals
                            ' &H15 or &H14.
                            DMXbyteValue = Me.Data(Cnt + 1) - 8192
                            If DMXbyteValue >= 512 Then
                                SendData = SendData & Chr(If(CMD = SEQcommands.DMXfromTABLEnoLEAD_1, CInt(SEQcommands.DMXfromTABLEnoLEAD_513), &H15))
                                SendData = SendData & Chr(DMXbyteValue - 512)
                            ElseIf DMXbyteValue >= 256 Then
                                SendData = SendData & Chr(If(CMD = SEQcommands.DMXfromTABLEnoLEAD_1, CInt(SEQcommands.DMXfromTABLEnoLEAD_257), &H14))
                                SendData = SendData & Chr(DMXbyteValue - 256)
                            Else
                                SendData = SendData & Chr(CMD)
                                SendData = SendData & Chr(DMXbyteValue)
                            End If
                            ByteCount += 1
                        Case SEQcommands.ADasBYTE, SEQcommands.ADfromTABLE
                            SendData = SendData & Chr(CMD)
                            ' Analog and input-port commands store an object number.
                            ' ObjectToPortOld turns it back into the one-byte port that
                            ' PortOldToObject read it from.
                            SendData = SendData & Chr(ObjectToPortOld(Me.Data(Cnt + 1)))
                            ByteCount += 1
                        Case SEQcommands.INPORTasBYTE, SEQcommands.INPORTasCHAR, SEQcommands.INPORTasONoff
                            SendData = SendData & Chr(CMD)
                            SendData = SendData & Chr(ObjectToPortOld(Me.Data(Cnt + 1)))
                            ByteCount += 1
                        Case SEQcommands.INSERTcharbuffer
                            ' Reverses the &HA000 offset that CREATEfromOLDstring adds to the
                            ' buffer number.
                            Dim Buffer As UInt16 = Me.Data(Cnt + 1) - &HA000
                            SendData = SendData & Chr(CMD)
                            SendData = SendData & Chr(Buffer)
                            ByteCount += 1
                        Case SEQcommands.OUTPORTasBYTE, SEQcommands.OUTPORTasCHAR, SEQcommands.OUTPORTasONoff
                            ' Reverses the &H7000 offset that CREATEfromOLDstring adds to the
                            ' output port number.
                            Dim Buffer As UInt16 = Me.Data(Cnt + 1) - &H7000
                            SendData = SendData & Chr(CMD)
                            SendData = SendData & Chr(Buffer)
                            ByteCount += 1
                        Case SEQcommands.DMXasOSCvolume_1
                            ' Same three-range split, with &H18 and &H17 for the upper ranges.
                            DMXbyteValue = Me.Data(Cnt + 1) - 8192
                            If DMXbyteValue >= 512 Then
                                SendData = SendData & Chr(&H18)
                                SendData = SendData & Chr(DMXbyteValue - 512)
                            ElseIf DMXbyteValue >= 256 Then
                                SendData = SendData & Chr(&H17)
                                SendData = SendData & Chr(DMXbyteValue - 256)
                            Else
                                SendData = SendData & Chr(CMD)
                                SendData = SendData & Chr(DMXbyteValue)
                            End If
                            ByteCount += 1
                        Case SEQcommands.DMXasDEZIMAL99_1
                            ' Same three-range split, with &H1D and &H1C for the upper ranges.
                            DMXbyteValue = Me.Data(Cnt + 1) - 8192
                            If DMXbyteValue >= 512 Then
                                SendData = SendData & Chr(&H1D)
                                SendData = SendData & Chr(DMXbyteValue - 512)
                            ElseIf DMXbyteValue >= 256 Then
                                SendData = SendData & Chr(&H1C)
                                SendData = SendData & Chr(DMXbyteValue - 256)
                            Else
                                SendData = SendData & Chr(CMD)
                                SendData = SendData & Chr(DMXbyteValue)
                            End If
                            ByteCount += 1
                        Case SEQcommands.DMXas7BIT_1
                            ' Same three-range split, with &H20 and &H1F for the upper ranges.
                            DMXbyteValue = Me.Data(Cnt + 1) - 8192
                            If DMXbyteValue >= 512 Then
                                SendData = SendData & Chr(&H20)
                                SendData = SendData & Chr(DMXbyteValue - 512)
                            ElseIf DMXbyteValue >= 256 Then
                                SendData = SendData & Chr(&H1F)
                                SendData = SendData & Chr(DMXbyteValue - 256)
                            Else
                                SendData = SendData & Chr(CMD)
                                SendData = SendData & Chr(DMXbyteValue)
                            End If
                            ByteCount += 1
                        Case Else
                            ' A command with no old-format equivalent is reported in a dialog.
                            ' Nothing is written for it and ByteCount is not incremented, so the
                            ' count still matches the characters that were sent.
                            MsgBox("GetOldSeqData : undefined COMMAND:" & CMD.ToString, MsgBoxStyle.Critical)
                    End Select
                Next
        End Select
        ' Type, command count as one character, body, then a zero character. The count is limited
        ' to what one Chr can carry.
        Return Chr(Me.SequenceType) & Chr(ByteCount) & SendData & Chr(0) 'SEQ type - SIZE 1 byte - data - add 0 at the end to avoid conflicts with bus command (3 bytes)
    End Function

    ' GET SEQ DATA -------------------------------------------------
    Public Function GetSeqData() As String

        ' Same empty and NOT_USED result as GetOldSeqData, three zero characters.
        If Me.Data.Length = 0 Or Me.SequenceType = SEQtype.NOT_USED Then Return Chr(0) & Chr(0) & Chr(0)
        Dim SendData As String = ""
        Dim ByteCount As Integer = 0
        Select Case Me.SequenceType

            Case SEQtype.IR_CODE ' infrared transmitter
                For Cnt As Integer = 0 To Me.Data.Length - 1
                    ' Low byte only and no header. This matches GetOldSeqData, so
                    ' CREATEfromOLDstring and CREATEfromString both treat the first byte as the
                    ' type.
                    SendData = SendData & Chr(Me.Data(Cnt) And &HFF)
                Next
                Return SendData

            Case SEQtype.MIDI_OUT, SEQtype.KNX_COMMAND
                For Cnt As Integer = 0 To Me.Data.Length - 1
                    SendData = SendData & Chr(Me.Data(Cnt) And &HFF)
                    ByteCount += 1
                Next
                ' The count is masked to one byte, so it wraps if Data ever exceeds 255 elements.
                Return Chr(Me.SequenceType) & Chr(ByteCount And &HFF) & SendData

            Case SEQtype.BUS_COMMAND    ' BUS COMMAND
                SendData = SendData & Chr(Me.Data(0) And &HFF)
                SendData = SendData & Chr(Me.Data(1) And &HFF)
                ' Unlike GETnewSEQdata, the bus command here uses the old three-byte call-number
                ' layout. CREATEfromString takes its CallOldToObject path for it because the count
                ' is not 4.
                SendData = SendData & Chr(OBJECTtoCALLold(Data(2), 0))
                ByteCount = 3
                Return Chr(Me.SequenceType) & Chr(ByteCount And &HFF) & SendData


            Case Else
                ' Produces the same body and header as the Case Else of GETnewSEQdata, but counts
                ' the body bytes as it goes instead of measuring the string afterward.
                For Cnt As Integer = 0 To Me.Data.Length - 1 Step 2
                    Dim CMD As SEQcommands = Me.Data(Cnt)

                    Select Case CInt(CMD)
                        Case 0, 25, 26, 39, 40  ' 1 byte data
                            SendData = SendData & Chr(CMD)
                            SendData = SendData & Chr(Me.Data(Cnt + 1) And &HFF)
                            ' Each one-byte command adds 2 to the count: the command and its data
                            ' byte.
                            ByteCount += 2
                        Case Else ' all other seq commands use 2 byte data
                            SendData = SendData & Chr(CMD)
                            SendData = SendData & Chr(Me.Data(Cnt + 1) >> 8)
                            SendData = SendData & Chr(Me.Data(Cnt + 1) And &HFF)
                            ' Each two-byte command adds 3: the command, the high byte and the low
                            ' byte.
                            ByteCount += 3
                    End Select

                Next

                ' The length is written as two bytes, high then low. A body of 300 bytes gives
                ' Chr(1) & Chr(44).
                Return Chr(Me.SequenceType) & Chr(ByteCount >> 8) & Chr(ByteCount And &HFF) & SendData & Chr(0)  'SEQ type - SIZE 2 bytes - data - add 0 at the end to avoid conflicts with bus command (3 bytes)

        End Select

    End Function

    'CREATE FROM STRING ---------------------------------------------------------------------------------
    Public Sub CREATEfromOLDstring(ByVal SEQ As String)
        Dim CMD As SEQcommands
        Dim Data16 As UShort
        ' CLEAR resets the type and empties Data, so a string that exits early leaves no data from
        ' a previous sequence.
        Me.CLEAR()
        Me.SequenceType = Asc(SEQ.Chars(0))
        ' A zero type is NOT_USED, which CLEAR has already set. The count byte is not read, so a
        ' one-character string is enough.
        If Me.SequenceType = 0 Then Exit Sub
        Dim Counter As Integer = Asc(SEQ.Chars(1))
        Select Case Me.SequenceType
            ' A type of 255 stays set, but with empty Data.
            Case 255
                Exit Sub
            Case SEQtype.BUS_COMMAND, SEQtype.MIDI_OUT, SEQtype.KNX_COMMAND
                ' Reads Counter raw bytes starting after the type and count characters. The string
                ' must hold at least Counter + 2 characters.
                For Cnt As Integer = 0 To Counter - 1
                    Me.AddByte(Asc(SEQ.Chars(Cnt + 2)))
                Next
                ' The bus command's call number goes back to the object number it was saved from.
                If Me.SequenceType = SEQtype.BUS_COMMAND Then Me.Data(2) = CallOldToObject(Me.Data(2))
            Case SEQtype.IR_CODE
                ' The loop starts at index 0, so the character that selected this branch is stored
                ' as Data(0). That matches the headerless IR output of the encoders.
                For Cnt As Integer = 0 To SEQ.Length - 1
                    Me.AddByte(Asc(SEQ.Chars(Cnt)))
                Next
            Case Else

                Dim Ptr As Integer = 2
                ' In the old format Counter counts commands, each exactly two characters long, so
                ' Ptr advances 2 per iteration.
                Do Until Counter = 0

                    ' If the string ends before the counted pair, the failed read sets CMD to &HFF
                    ' instead of throwing, and the loop still runs until the count is used up.
                    Try
                        CMD = Asc(SEQ.Chars(Ptr))
                        Data16 = Asc(SEQ.Chars(Ptr + 1))
                    Catch
                        CMD = &HFF
                    End Try

                    ' Commands not listed below are dropped without a message, and the pointer
                    ' still advances past them.
                    Select Case CMD
                        Case SEQcommands.ADD_ASCII, SEQcommands.CurrentDate, SEQcommands.CurrentTime, SEQcommands.InsertXORchecksum, SEQcommands.InsertMODBUSchecksum
                            Me.AddCommand(CMD, Data16)
                        Case SEQcommands.FillToPositionPrevious, SEQcommands.FillToPositionX00, SEQcommands.FillToPositionBlank
                            Me.AddCommand(CMD, Data16)
                        Case SEQcommands.DMXasBYTE_1
                            ' Every value arrives as a single byte (0 to 255), so the offsets
                            ' &H2000, &H2100 and &H2200 fold the _1, _257 and _513 range commands
                            ' into one _1 command holding 8192 to 8959. GetOldSeqData undoes this
                            ' by subtracting 8192 and checking against 256 and 512.
                            Data16 += &H2000
                            Me.AddCommand(SEQcommands.DMXasBYTE_1, Data16)
                        Case SEQcommands.DMXasBYTE_257 'DMX BYTE
                            ' For example, an old pair (DMXasBYTE_257, 5) is stored as
                            ' (DMXasBYTE_1, &H2105).
                            Data16 += &H2100
                            Me.AddCommand(SEQcommands.DMXasBYTE_1, Data16)
                        Case SEQcommands.DMXasBYTE_513 'DMX BYTE
                            Data16 += &H2200
                            Me.AddCommand(SEQcommands.DMXasBYTE_1, Data16)
                        Case SEQcommands.DMXasDEZIMAL_1
                            Data16 += &H2000
                            Me.AddCommand(SEQcommands.DMXasDEZIMAL_1, Data16)
                        Case SEQcommands.DMXasDEZIMAL_257 'DMX DEZIMAL
                            Data16 += &H2100
                            Me.AddCommand(SEQcommands.DMXasDEZIMAL_1, Data16)
                        Case SEQcommands.DMXasDEZIMAL_513 'DMX DEZIMAL
                            Data16 += &H2200
                            Me.AddCommand(SEQcommands.DMXasDEZIMAL_1, Data16)
                        Case SEQcommands.DMXasHEX_1
                            Data16 += &H2000
                            Me.AddCommand(SEQcommands.DMXasHEX_1, Data16)
                        Case SEQcommands.DMXasHEX_257
                            Data16 += &H2100
                            Me.AddCommand(SEQcommands.DMXasHEX_1, Data16)
                        Case SEQcommands.DMXasHEX_513
                            Data16 += &H2200
                            Me.AddCommand(SEQcommands.DMXasHEX_1, Data16)
                        Case SEQcommands.DMXfromTABLE_1
                            Data16 += &H2000
                            Me.AddCommand(SEQcommands.DMXfromTABLE_1, Data16)
                        Case SEQcommands.DMXfromTABLE_257
                            Data16 += &H2100
                            Me.AddCommand(SEQcommands.DMXfromTABLE_1, Data16)
                        Case SEQcommands.DMXfromTABLE_513
                            Data16 += &H2200
                            Me.AddCommand(SEQcommands.DMXfromTABLE_1, Data16)
                        Case SEQcommands.ADasBYTE, SEQcommands.ADfromTABLE
                            ' Analog commands pass True and input-port commands pass False to
                            ' PortOldToObject, which maps the old port byte to an object number.
                            Data16 = PortOldToObject(CByte(Data16), True)
                            Me.AddCommand(CMD, Data16)
                        Case SEQcommands.INPORTasBYTE, SEQcommands.INPORTasCHAR, SEQcommands.INPORTasONoff
                            Data16 = PortOldToObject(CByte(Data16), False)
                            Me.AddCommand(CMD, Data16)
                        Case SEQcommands.INSERTcharbuffer
                            ' GetOldSeqData subtracts &HA000 again when writing old strings.
                            Data16 += &HA000
                            Me.AddCommand(CMD, Data16)
                        Case SEQcommands.OUTPORTasBYTE, SEQcommands.OUTPORTasCHAR, SEQcommands.OUTPORTasONoff
                            ' GetOldSeqData subtracts &H7000 again when writing old strings.
                            Data16 += &H7000
                            Me.AddCommand(CMD, Data16)
                        Case SEQcommands.DMXasOSCvolume_1
                            Data16 += &H2000
                            Me.AddCommand(SEQcommands.DMXasOSCvolume_1, Data16)
                        Case SEQcommands.DMXasOSCvolume_257 'DMX OSCvolume
                            Data16 += &H2100
                            Me.AddCommand(SEQcommands.DMXasOSCvolume_1, Data16)
                        Case SEQcommands.DMXasOSCvolume_513 'DMX OSCvolume
                            Data16 += &H2200
                            Me.AddCommand(SEQcommands.DMXasOSCvolume_1, Data16)
                        Case SEQcommands.DMXasDEZIMAL99_1
                            Data16 += &H2000
                            Me.AddCommand(SEQcommands.DMXasDEZIMAL99_1, Data16)
                        Case SEQcommands.DMXasDEZIMAL99_257 'DMX DEZIMAL99
                            Data16 += &H2100
                            Me.AddCommand(SEQcommands.DMXasDEZIMAL99_1, Data16)
                        Case SEQcommands.DMXasDEZIMAL99_513 'DMX DEZIMAL99
                            Data16 += &H2200
                            Me.AddCommand(SEQcommands.DMXasDEZIMAL99_1, Data16)
                        Case SEQcommands.DMXas7BIT_1
                            Data16 += &H2000
                            Me.AddCommand(SEQcommands.DMXas7BIT_1, Data16)
                        Case SEQcommands.DMXas7BIT_257 'DMX as 7BIT
                            Data16 += &H2100
                            Me.AddCommand(SEQcommands.DMXas7BIT_1, Data16)
                        Case SEQcommands.DMXas7BIT_513 'DMX as 7BIT
                            Data16 += &H2200
                            Me.AddCommand(SEQcommands.DMXas7BIT_1, Data16)
                        Case SEQcommands.DMXfromTABLEnoLEAD_1 'DMX fromTABLE without lead
                            Data16 += &H2000
                            Me.AddCommand(SEQcommands.DMXfromTABLEnoLEAD_1, Data16)
                        Case SEQcommands.DMXfromTABLEnoLEAD_257 'DMX fromTABLE without lead
                            Data16 += &H2100
                            Me.AddCommand(SEQcommands.DMXfromTABLEnoLEAD_1, Data16)
                        Case SEQcommands.DMXfromTABLEnoLEAD_513 'DMX fromTABLE without lead
                            Data16 += &H2200
                            Me.AddCommand(SEQcommands.DMXfromTABLEnoLEAD_1, Data16)
                        Case SEQcommands.DMXasDEZIMALnoTRAIL_1 'DMX as DEZIMAL without trail
                            Data16 += &H2000
                            Me.AddCommand(SEQcommands.DMXasDEZIMALnoTRAIL_1, Data16)
                        Case SEQcommands.DMXasDEZIMALnoTRAIL_257 'DMX as DEZIMAL without trail
                            Data16 += &H2100
                            Me.AddCommand(SEQcommands.DMXasDEZIMALnoTRAIL_1, Data16)
                        Case SEQcommands.DMXasDEZIMALnoTRAIL_513 'DMX as DEZIMAL without trail
                            Data16 += &H2200
                            Me.AddCommand(SEQcommands.DMXasDEZIMALnoTRAIL_1, Data16)
                    End Select
                    ' Always two characters per command in the old format, whatever the command
                    ' was.
                    Ptr += 2
                    Counter -= 1
                Loop
        End Select
    End Sub
    Public Sub CREATEfromString(ByVal SEQ As String)
        Dim Counter As Integer
        Dim CMD As SEQcommands
        Dim Data16 As UShort
        Me.CLEAR()
        ' Reads a 16-bit value from the third and fourth characters. Each branch below reassigns
        ' Data16 before using it.
        Data16 = ((Asc(SEQ.Chars(2)) << 8) + Asc(SEQ.Chars(3)))
        ' Mid is 1-based, so this drops the first four characters. The rest starts with the type
        ' character as written by GETnewSEQdata or GetSeqData.
        SEQ = Mid(SEQ, 5)
        Me.SequenceType = Asc(SEQ.Chars(0))
        ' A zero type ends parsing with the sequence cleared, as in CREATEfromOLDstring.
        If Me.SequenceType = 0 Then Exit Sub
        Select Case Me.SequenceType
            Case SEQtype.BUS_COMMAND, SEQtype.MIDI_OUT, SEQtype.KNX_COMMAND
                ' One count byte for the fixed types, with the data starting at index 2.
                Counter = Asc(SEQ.Chars(1))
                For Cnt As Integer = 0 To Counter - 1
                    Me.AddByte(Asc(SEQ.Chars(Cnt + 2)))
                Next
                ' The four-byte bus layout carries the object number itself big-endian in its last two
                ' bytes; the three-byte layout carries an old call number.
                If Me.SequenceType = SEQtype.BUS_COMMAND AndAlso Counter = 4 Then
                    ' Joins the high byte in Data(2) and the low byte in Data(3) into one UShort.
                    ' For example, &H01 and &H23 give &H0123. The array is then cut back to three
                    ' elements, the layout the encoders and CREATEfromOLDstring expect.
                    Me.Data(2) = (Me.Data(2) << 8) Or Me.Data(3)
                    ReDim Preserve Data(2)
                ElseIf Me.SequenceType = SEQtype.BUS_COMMAND Then
                    Me.Data(2) = CallOldToObject(Me.Data(2))
                End If
            Case SEQtype.IR_CODE
                ' As in CREATEfromOLDstring, the type character is kept as Data(0), because IR
                ' strings carry no header.
                For Cnt As Integer = 0 To SEQ.Length - 1
                    Me.AddByte(Asc(SEQ.Chars(Cnt)))
                Next
            Case Else
                'SEQ counter is at SEQ(1) and SEQ(2)
                Counter = ((Asc(SEQ.Chars(1)) << 8) + Asc(SEQ.Chars(2)))
                ' Index 0 is the type and indexes 1 and 2 are the length, so the first command is
                ' at index 3.
                Dim Ptr = 3
                Do While Counter <> 0
                    CMD = Asc(SEQ.Chars(Ptr))
                    Select Case CMD
                        Case SEQcommands.ADD_ASCII, SEQcommands.CurrentDate, SEQcommands.CurrentTime, SEQcommands.InsertXORchecksum, SEQcommands.InsertMODBUSchecksum
                            ' One-byte commands consume two characters: the command and the value.
                            Data16 = Asc(SEQ.Chars(Ptr + 1))
                            Me.AddCommand(CMD, Data16)
                            Ptr += 2
                            Counter -= 2
                        Case SEQcommands.FillToPositionBlank, SEQcommands.FillToPositionX00, SEQcommands.FillToPositionPrevious
                            Data16 = Asc(SEQ.Chars(Ptr + 1))
                            ' The fill commands are read with two data bytes in this format, high
                            ' then low.
                            Data16 = (Data16 << 8) + Asc(SEQ.Chars(Ptr + 2))
                            Me.AddCommand(CMD, Data16)
                            Ptr += 3
                            Counter -= 3
                        ' These commands all carry a 16-bit value, such as a DMX value with its
                        ' &H2000-based offset or an object number, copied as it is without the
                        ' conversions that the old format needs.
                        Case SEQcommands.DMXasBYTE_1, SEQcommands.DMXasDEZIMAL_1, SEQcommands.DMXasHEX_1, SEQcommands.ADasBYTE, SEQcommands.ADfromTABLE, SEQcommands.INPORTasBYTE, SEQcommands.INPORTasCHAR, SEQcommands.INPORTasONoff, SEQcommands.INSERTcharbuffer, SEQcommands.DMXfromTABLE_1, SEQcommands.OUTPORTasBYTE, SEQcommands.OUTPORTasCHAR, SEQcommands.OUTPORTasONoff, SEQcommands.DMXasOSCvolume_1, SEQcommands.DMXasDEZIMAL99_1, SEQcommands.DMXas7BIT_1, SEQcommands.DMXfromTABLEnoLEAD_1, SEQcommands.DMXasDEZIMALnoTRAIL_1
                            Data16 = Asc(SEQ.Chars(Ptr + 1))
                            Data16 = (Data16 << 8) + Asc(SEQ.Chars(Ptr + 2))
                            Me.AddCommand(CMD, Data16)
                            Ptr += 3
                            Counter -= 3
                        Case Else
                            ' The dialog uses OkOnly, and parsing continues after it.
                            MsgBox("CREATEfromNEWstring: unsupported CMD:" & CMD.ToString, MsgBoxStyle.OkOnly)
                            ' The encoders write two data bytes for every command outside the one-byte list.
                            Ptr += 3
                            Counter -= 3
                    End Select
                Loop
        End Select

    End Sub

    ' replace an object number in the command data
    Public Function REPLACE_OBJECT(ByVal OldObject As UInt16, ByVal NewObject As UInt16) As Boolean
        ' The result starts False and is set True by any match, so the caller can tell whether
        ' anything changed.
        REPLACE_OBJECT = False
        Select Case Me.SequenceType
            ' Only command/value sequences hold object numbers. The raw-byte types, including the
            ' bus command's object in Data(2), are not searched here.
            Case SEQtype.NOT_USED, SEQtype.IR_CODE, SEQtype.BUS_COMMAND, SEQtype.MIDI_OUT, SEQtype.KNX_COMMAND
                ' do nothing
                Exit Function
        End Select

        ' modify command data for all other sequence types
        Dim Ptr As Integer = 0
        ' Stopping one short of the end guarantees Data(Ptr + 1) exists, even if Data had an odd
        ' length.
        Do While Ptr < Me.Data.Length - 1

            ' Both skipped groups hold plain values such as ASCII codes or positions, not object
            ' numbers, so they are stepped over untouched.
            Select Case CType(Me.Data(Ptr), SEQcommands)
                Case SEQcommands.ADD_ASCII, SEQcommands.CurrentDate, SEQcommands.CurrentTime, SEQcommands.InsertXORchecksum, SEQcommands.InsertMODBUSchecksum : Ptr += 2
                Case SEQcommands.FillToPositionPrevious, SEQcommands.FillToPositionX00, SEQcommands.FillToPositionBlank : Ptr += 2
                Case Else ' all other commands contain an object nr as data
                    ' The comparison is on the stored value exactly as it is, including any offset
                    ' such as &H2000 for DMX or &HA000 for buffers, so OldObject must be given in
                    ' that stored form. Every matching pair is replaced, not only the first.
                    If Me.Data(Ptr + 1) = OldObject Then
                        Me.Data(Ptr + 1) = NewObject
                        REPLACE_OBJECT = True
                    End If
                    Ptr += 2

            End Select

        Loop

        ' HasChanged is set only when a replacement happened, so a search with no match leaves the
        ' sequence unchanged.
        If REPLACE_OBJECT = True Then Me.HasChanged = True

    End Function


End Class
