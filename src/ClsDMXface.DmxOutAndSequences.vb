Option Explicit On
Partial Public Class ClsDMXface

#Region "DMXOUT"
    ''' <summary>
    ''' Writes the text of every DMX output channel to the device. The method depends on the
    ''' firmware version: one object text per channel from object 8192 (5.5 and up), two text-page
    ''' transfers (5.4), or "E" block writes of four 32-character texts each (older). Offline
    ''' nothing is sent and OK is returned.
    ''' </summary>
    Public Function SAVE_DMXOUT_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim result As COMM_ERRORS
        Dim Index As Integer
        Dim STRING2SEND As String

        ' The versions are tested from newest to oldest, so 5.5 must come before 5.4 or a 5.5
        ' device would get the page format.
        If Me.Version >= 5.5 Then
            Return Me.SAVE_ALL_OBJECT_TEXTS(8192, Me.DMX_Channels)
        End If

        If Me.Version >= 5.4 Then
            ' The first page covers channels 0 to 255 and the second starts at channel 256. If the
            ' first page fails, the second is not sent.
            result = Me.SAVE_TEXTPAGE_OBJECT(47104, Me.DMX_Channels, 0, 256, Nothing)
            If result <> COMM_ERRORS.OK Then Return result
            Return Me.SAVE_TEXTPAGE_OBJECT(47136, Me.DMX_Channels, 256, -1, Nothing)
        End If

        Index = 0
        STRING2SEND = ""
        Dim StartOfSETUP As Integer = 0
        Dim BASE As Integer = 256
        Dim RECEIVED_Data As Integer = 0
        Dim RCVText As String = ""
        ' Each pass packs four channel texts, each padded with NUL to 32 characters, into one
        ' 128-character block. Index + 3 must stay inside DMX_Channels, so DMX_LIMIT_TOTAL has to
        ' be a multiple of four that the array can hold.
        For Index = 0 To Me.DMX_LIMIT_TOTAL - 1 Step 4
            STRING2SEND = Me.DMX_Channels(Index).TEXT.PadRight(32, Char.MinValue)
            STRING2SEND &= Me.DMX_Channels(Index + 1).TEXT.PadRight(32, Char.MinValue)
            STRING2SEND &= Me.DMX_Channels(Index + 2).TEXT.PadRight(32, Char.MinValue)
            STRING2SEND &= Me.DMX_Channels(Index + 3).TEXT.PadRight(32, Char.MinValue)

            ' Below 256 the block number is one byte: channel 12 gives 0 + (12 >> 2) = 3. From 256
            ' it is two bytes, high byte first: channel 260 gives 256 + (4 >> 2) = 257, sent as
            ' bytes 1 and 1.
            If Index < 256 Then
                RECEIVED_Data = StartOfSETUP + (Index >> 2)
                result = Me.MyCOMM.SEND("E" & Chr(RECEIVED_Data) & STRING2SEND, RCVText, 500, Me.MyBUSADDRESS)
            Else
                ' Devices that are not the Pro edition skip the upper channels, and each skipped
                ' block counts as OK.
                If Me.DMX_PRO_EDITION = True Then
                    RECEIVED_Data = BASE + (((Index - 256) >> 2))
                    result = Me.MyCOMM.SEND("E" & Chr(RECEIVED_Data >> 8) & Chr(RECEIVED_Data And 255) & STRING2SEND, RCVText, 500, Me.MyBUSADDRESS)
                Else
                    result = COMM_ERRORS.OK
                End If
            End If

            ' The first failure stops the loop, so blocks already sent stay written on the device.
            If result <> COMM_ERRORS.OK Then Return result

        Next
        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' Trims the new text to 32 characters and stores it in the channel. Online it then sends
    ''' either the single object text or the whole block of four that holds the channel.
    ''' </summary>
    Public Function SAVE_DMXOUT_TEXT(ByVal DMXindex As Integer, ByVal newTEXT As String) As COMM_ERRORS
        If Me.OfflineMode = True Then
            Me.DMX_Channels(DMXindex).TEXT = Mid(newTEXT, 1, 32)
            Return COMM_ERRORS.OK
        End If
        If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim result As COMM_ERRORS
        ' The local text changes before the limit check, so an index at or above DMX_LIMIT_TOTAL
        ' is updated locally but never sent.
        Me.DMX_Channels(DMXindex).TEXT = Mid(newTEXT, 1, 32)

        If DMXindex >= Me.DMX_LIMIT_TOTAL Then Return COMM_ERRORS.OK

        Dim CMDstring, RECEIVEDstring As String
        CMDstring = ""
        RECEIVEDstring = ""
        Dim FEATURESETTEXT As String
        Dim Index As Integer
        If Me.Version >= 5.4 Then
            Dim data As UInt16
            ' The object number is 8192 plus the channel index, so channel 10 becomes object 8202.
            data = 8192 + DMXindex
            Return Me.SAVE_OBJECT_TEXT(data, Me.DMX_Channels(DMXindex).TEXT)
        End If

        If DMXindex < 256 Then
            Index = 0
            Index = Index + (DMXindex >> 2)
            CMDstring = "E" & Chr(Index)
        ElseIf Me.DMX_PRO_EDITION Then
            Index = 256
            ' Subtraction binds tighter than >> in Visual Basic, so this reads as (DMXindex - 256)
            ' >> 2, the same numbering as SAVE_DMXOUT_TEXTS.
            Index = Index + (DMXindex - 256 >> 2)
            CMDstring = "E" & Chr(Index >> 8) & Chr(Index And 255)
        Else
            Return COMM_ERRORS.OK
        End If

        ' Clearing the two low bits gives the first channel of the block: channel 262 gives 260,
        ' and channels 260 to 263 are sent. The neighbours' current local texts are therefore
        ' written too.
        Dim ENDindex As Integer = (DMXindex And &H3FC)

        FEATURESETTEXT = ""
        For j As Integer = ENDindex To ENDindex + 3
            FEATURESETTEXT = FEATURESETTEXT & Me.DMX_Channels(j).TEXT.PadRight(32, Char.MinValue)
        Next
        result = Me.MyCOMM.SEND(CMDstring & FEATURESETTEXT, RECEIVEDstring, 500, Me.MyBUSADDRESS)
        Return result
    End Function

    ''' <summary>
    ''' Sends "D" and stores the code of each character of the answer as the VALUE of the channels,
    ''' starting at channel 0.
    ''' </summary>
    Public Function GET_DMXIN() As COMM_ERRORS
        If Me.OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        Dim CMDstring As String
        Dim result As COMM_ERRORS
        Dim DMXaktString As String = ""
        CMDstring = "D"

        result = Me.MyCOMM.SEND(CMDstring, DMXaktString, 200, Me.MyBUSADDRESS)
        If result <> COMM_ERRORS.OK Then Return result

        Dim length As Integer
        ' The last two characters of the answer are not channel values. An answer of two
        ' characters or fewer is rejected, and a longer one is cut to the number of channels.
        length = DMXaktString.Length - 2
        If length <= 0 Then Return COMM_ERRORS.Invalid_Parameter
        If length > Me.DMX_Channels.Length Then length = Me.DMX_Channels.Length

        For i As Integer = 0 To length - 1
            Me.DMX_Channels(i).VALUE = Asc(DMXaktString.Chars(i))
        Next
        Return result
    End Function
    ''' <summary>
    ''' StartChannelNumber counts from 1. The range checks run before anything is sent, and a count
    ''' of zero returns OK at once.
    ''' </summary>
    Public Function GET_DMXOUT(ByVal StartChannelNumber As Integer, ByVal NumberOfChannels As Integer) As COMM_ERRORS
        If StartChannelNumber < 1 Or StartChannelNumber > Me.DMX_Channels.Count Then Return COMM_ERRORS.Invalid_Parameter
        If NumberOfChannels = 0 Then Return COMM_ERRORS.OK
        If StartChannelNumber + NumberOfChannels - 1 > Me.DMX_Channels.Count Then Return COMM_ERRORS.Invalid_Parameter

        Dim CMDstring As String = ""
        Dim RCVstring As String = ""
        Dim result As COMM_ERRORS = Nothing

        ' The request is "U", a zero byte, the start channel and the count, each as two bytes high
        ' first. For example, start 300 and count 10 give the bytes 0, 1, 44, 0, 10.
        CMDstring = "U" & Chr(0) & Chr(StartChannelNumber >> 8) & Chr(StartChannelNumber And 255) & Chr(NumberOfChannels >> 8) & Chr(NumberOfChannels And 255)
        result = Me.MyCOMM.SEND(CMDstring, RCVstring, 100, MyBUSADDRESS)
        If result <> COMM_ERRORS.OK Then Return result

        ' The reply begins with the 1-based start channel as two bytes. It is checked against the
        ' array and then turned into a 0-based index.
        Dim RCVnumber As Integer = Asc(RCVstring.Chars(0))
        RCVnumber = (RCVnumber << 8) + Asc(RCVstring.Chars(1))
        If RCVnumber < 1 Or RCVnumber > Me.DMX_Channels.Count Then Return COMM_ERRORS.Non_Expected_Data_Received
        RCVnumber = RCVnumber - 1
        Dim index As Integer = 2
        Dim StopIndex As Integer = Me.DMX_Channels.Count - 1
        ' Values are read from reply position 2 up to two characters before the end, so the reply
        ' decides how many channels are filled. For example, the reply 0, 5, a, b, c, x, y fills
        ' 0-based channels 4, 5 and 6 with a, b and c.
        While RCVnumber < StopIndex
            If index >= RCVstring.Length - 2 Then
                Exit While
            End If
            Me.DMX_Channels(RCVnumber).VALUE = Asc(RCVstring.Chars(index))
            RCVnumber = RCVnumber + 1
            index = index + 1
        End While
        Return result
    End Function
    ''' <summary>
    ''' The master value in STATUS is set in both modes and before sending, so it keeps the new
    ''' value even if the send fails.
    ''' </summary>
    Public Function SET_DMXMASTER(ByVal newMASTERvalue As Byte) As COMM_ERRORS
        If Me.OfflineMode = True Then
            Me.STATUS.DMX_MASTER = newMASTERvalue
            Return COMM_ERRORS.OK
        End If
        If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim CMDstring, RECEIVEDstring As String
        Dim result As COMM_ERRORS

        Me.STATUS.DMX_MASTER = newMASTERvalue
        RECEIVEDstring = ""
        If Me.Version >= 5.4 Then
            Dim Object2Set As UInt16 = 44560
            ' From 5.4 the value is written as object 44560, using ")", byte 1, the object number
            ' high/low, then the value. Older firmware gets a space, a line feed and the value.
            CMDstring = ")" & Chr(1) & Chr(Object2Set >> 8) & Chr(Object2Set And 255) & Chr(newMASTERvalue)
            result = Me.MyCOMM.SEND(CMDstring, RECEIVEDstring, 500, Me.MyBUSADDRESS)
        Else
            CMDstring = " " & ControlChars.Lf & Chr(newMASTERvalue)
            result = Me.MyCOMM.SEND(CMDstring, RECEIVEDstring, 500, Me.MyBUSADDRESS)
        End If
        Return result
    End Function
#End Region

#Region "DMXOUT CAN SAVE IN FILE"
    ''' <summary>
    ''' Builds "DMX", four hex digits of the channel index, ":", two spaces, and optionally ";" with
    ''' the text. CreateDMXOUTfromSetupString reads the index back from positions 4 to 7.
    ''' </summary>
    Public Function CreateSetupStringFromDMXOUT(ByRef FromClass As ClsDMXchannel, Optional ByVal WithText As Boolean = False) As String
        Dim STRING2FILE As String = "DMX" & INTtoHEX16(FromClass.MyIndex) & ":"
        STRING2FILE = STRING2FILE & "  "
        If WithText = True Then
            STRING2FILE = STRING2FILE & ";" & FORMAT_OBJECT_TEXT(FromClass.TEXT, False, 32)
        End If
        Return STRING2FILE
    End Function
    ''' <summary>
    ''' Restores only a channel's text from a setup line. If ToClass is given the index is not
    ''' parsed, and ToIndex keeps whatever the caller passed.
    ''' </summary>
    Public Function CreateDMXOUTfromSetupString(ByRef FILEstring As String, ByRef ToIndex As Integer, Optional ByRef ToClass As ClsDMXchannel = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim WORKING As ClsDMXchannel
        If Not IsNothing(ToClass) Then
            WORKING = ToClass
        Else
            ToIndex = Val("&H" & Mid(FILEstring, 4, 4))
            If ToIndex < 0 Then Return COMM_ERRORS.Invalid_Index
            ' An index beyond the channel array is reported as DMXFACE_PRO_REQUIRED, not as
            ' Invalid_Index.
            If ToIndex >= DMX_Channels.Length Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            WORKING = DMX_Channels(ToIndex)
        End If
        If InStr(FILEstring, ";") > 0 Then
            Dim SplitString() As String
            SplitString = FILEstring.Split(";")
            ' With exactly one ";" the ByRef FILEstring is cut back to the part before it. With
            ' more, FILEstring stays whole and only the piece between the first and second ";" is
            ' used as the text.
            If SplitString.Length = 2 Then FILEstring = SplitString(0)
            ' A caller that passes a non-Nothing SetupText receives the raw text there, and the
            ' channel text is left as it was.
            If Not IsNothing(SetupText) Then
                SetupText = SplitString(1)
            Else
                WORKING.TEXT = (FORMAT_OBJECT_TEXT(SplitString(1), False, 32))
            End If
        End If
        Return COMM_ERRORS.OK
    End Function
#End Region

#Region "SEQUENCES"
    ''' <summary>
    ''' save the SequenceText inside the DMX-FACE memory
    ''' </summary>
    Public Function SAVE_SEQUENCE_TEXT(ByVal SEQUENZindex As Integer, ByVal newTEXT As String) As COMM_ERRORS
        ' Trims the text to 32 characters and stores it locally in both modes. Offline nothing is
        ' sent.
        If Me.OfflineMode Then
            Me.SEQUENCE(SEQUENZindex).TEXT = Mid(newTEXT, 1, 32)
        Else
            If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index
            Me.SEQUENCE(SEQUENZindex).TEXT = Mid(newTEXT, 1, 32)
            Dim CMDstring, RECEIVEDstring As String
            CMDstring = ""
            RECEIVEDstring = ""
            Dim FEATURESbase As Integer = 216
            If Me.Version >= 5.4 Then
                Dim data As UInt16
                ' From 5.4 the text goes as object 20480 plus the sequence index.
                data = 20480 + SEQUENZindex
                Return Me.SAVE_OBJECT_TEXT(data, Me.SEQUENCE(SEQUENZindex).TEXT)
            End If
            ' Older firmware uses block 216 + index >> 2, which holds four sequences. Sequence 9
            ' gives block 218, and the And &HFC start means sequences 8 to 11 are all sent again.
            Dim Address As Integer = (SEQUENZindex >> 2) + FEATURESbase
            Dim ENDindex As Integer = SEQUENZindex And &HFC
            Dim FEATURESETTEXT As String = ""
            For i As Integer = ENDindex To ENDindex + 3
                FEATURESETTEXT += Me.SEQUENCE(i).TEXT.PadRight(32, Char.MinValue)
            Next
            CMDstring = "E" & Chr(Address) & FEATURESETTEXT
            Return Me.MyCOMM.SEND(CMDstring, RECEIVEDstring, 500, Me.MyBUSADDRESS)
        End If
        Return COMM_ERRORS.OK
    End Function

    Public Function LOAD_SEQUENCE_TEXTS() As COMM_ERRORS
        If Me.OfflineMode Then Return COMM_ERRORS.OK

        If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        If Version >= 5.5 Then
            Return Me.LOAD_ALL_OBJECT_TEXTS(20480, Me.SEQUENCE)
        End If

        If Me.Version >= 5.4 Then
            Return Me.LOAD_TEXTPAGE_OBJECT(47131, Me.SEQUENCE, 0, -1, Nothing)
        End If

        Dim SEQUENCEaktSTRING As String = ""
        Dim Base As Integer = 216
        Dim result As COMM_ERRORS

        ' One "F" request is made per four sequences, from block 216 up. A reply shorter than 128
        ' characters is skipped without error and leaves those texts unchanged. Length >> 2 rounds
        ' down, so sequences past the last full group of four are not read.
        For i As Integer = 0 To (Me.SEQUENCE.Length >> 2) - 1
            result = Me.MyCOMM.SEND("F" & Chr(i + Base), SEQUENCEaktSTRING, 150, Me.MyBUSADDRESS)
            If result = COMM_ERRORS.OK Then
                If SEQUENCEaktSTRING.Length >= 128 Then
                    SPLITtextPAGE(SEQUENCEaktSTRING, Me.SEQUENCE, i * 4)
                End If
            Else
                Return result
            End If
        Next

        Return COMM_ERRORS.OK
    End Function
    Public Function SAVE_SEQUENCE_TEXTS() As COMM_ERRORS
        If Me.OfflineMode = True Then
            Return COMM_ERRORS.OK
        End If
        If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        If Version >= 5.5 Then
            Return Me.SAVE_ALL_OBJECT_TEXTS(20480, Me.SEQUENCE)
        End If

        If Me.Version >= 5.4 Then
            Return Me.SAVE_TEXTPAGE_OBJECT(47131, Me.SEQUENCE, 0, -1, Nothing)
        End If

        Dim Index As Integer
        Dim STRING2SEND As String
        Dim RECEIVE As COMM_ERRORS

        Index = 0
        STRING2SEND = ""
        Dim StartOfSETUP As Integer = 216
        Dim RECEIVED_Data As Integer = 0
        Dim RCVText As String = ""
        ' Builds the same blocks as SAVE_SEQUENCE_TEXT, four texts of 32 characters each, and
        ' stops at the first failed send.
        For Index = 0 To Me.SEQUENCE.Length - 1 Step 4
            STRING2SEND = FORMAT_OBJECT_TEXT(Me.SEQUENCE(Index).TEXT, True, 32)
            STRING2SEND &= FORMAT_OBJECT_TEXT(Me.SEQUENCE(Index + 1).TEXT, True, 32)
            STRING2SEND &= FORMAT_OBJECT_TEXT(Me.SEQUENCE(Index + 2).TEXT, True, 32)
            STRING2SEND &= FORMAT_OBJECT_TEXT(Me.SEQUENCE(Index + 3).TEXT, True, 32)
            RECEIVED_Data = StartOfSETUP + (Index >> 2)
            RECEIVE = Me.MyCOMM.SEND("E" & Chr(RECEIVED_Data) & STRING2SEND, RCVText, 500, Me.MyBUSADDRESS)
            If RECEIVE <> COMM_ERRORS.OK Then Return RECEIVE
        Next
        Return COMM_ERRORS.OK
    End Function
    Public Function LOAD_SEQUENCE(ByVal SEQUENZindex As Integer) As COMM_ERRORS
        If Me.OfflineMode Then Return COMM_ERRORS.OK

        If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        ' The local sequence is cleared before the request, so a failed read leaves it empty
        ' rather than unchanged.
        Me.SEQUENCE(SEQUENZindex).CLEAR()

        Dim RECEIVE As COMM_ERRORS
        Dim CMDString As String = ""

        ' The version tested here is DMXFACEconsole.DMXface.Version rather than the Version of
        ' this instance.
        If DMXFACEconsole.DMXface.Version >= 5.5 Then
            Dim objNo As UInt16 = SEQUENZindex + 20480
            ' Reads object 20480 + index with "(" and byte 160. Sequence 3 gives object 20483,
            ' sent as bytes 80 and 3.
            RECEIVE = Me.MyCOMM.SEND("(" & Chr(160) & Chr(objNo >> 8) & Chr(objNo And 255), CMDString, 500, Me.MyBUSADDRESS)
            If RECEIVE = COMM_ERRORS.OK Then
                Me.SEQUENCE(SEQUENZindex).CREATEfromString(CMDString)
                Me.SEQUENCE(SEQUENZindex).HasChanged = False
            End If
            Return RECEIVE
        End If

        ' Older firmware is asked with "j", byte 0 and the index. The reply is stripped with
        ' REMOVE_CMD_REFLECT before it is parsed in the old format.
        RECEIVE = Me.MyCOMM.SEND("j" & Chr(0) & Chr(SEQUENZindex), CMDString, 200, Me.MyBUSADDRESS)
        If RECEIVE = COMM_ERRORS.OK Then
            Me.REMOVE_CMD_REFLECT(CMDString)
            Me.SEQUENCE(SEQUENZindex).CREATEfromOLDstring(CMDString)
            Me.SEQUENCE(SEQUENZindex).HasChanged = False
        End If
        Return RECEIVE
    End Function
    Public Function SAVE_SEQUENCE(ByVal SEQUENZindex As Integer) As COMM_ERRORS
        ' The range check comes before the offline check, so an index that is too high returns
        ' DMXFACE_PRO_REQUIRED even offline.
        If SEQUENZindex >= SEQUENCE.Count Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
        If Me.OfflineMode Then Return COMM_ERRORS.OK

        If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim RECEIVEDstring As String
        Dim RECEIVER As COMM_ERRORS
        RECEIVEDstring = ""

        ' The 5.5 path writes GetSeqData to the object, and the older path writes GetOldSeqData
        ' with "j" 1. These match the two parsers that LOAD_SEQUENCE uses.
        If Me.Version >= 5.5 Then
            Dim CMDstr As String = Me.SEQUENCE(SEQUENZindex).GetSeqData()
            Dim Nr As Integer = SEQUENZindex + 20480
            RECEIVER = Me.MyCOMM.SEND(")" & Chr(160) & Chr(Nr >> 8) & Chr(Nr And 255) & CMDstr, RECEIVEDstring, 500, Me.MyBUSADDRESS)
        Else
            Dim CMDstr As String = Me.SEQUENCE(SEQUENZindex).GetOldSeqData()
            RECEIVER = Me.MyCOMM.SEND("j" & Chr(1) & Chr(SEQUENZindex) & CMDstr, RECEIVEDstring, 500, Me.MyBUSADDRESS)
        End If
        ' HasChanged is cleared only when the device confirms, so a failed save stays pending.
        If RECEIVER = COMM_ERRORS.OK Then
            Me.SEQUENCE(SEQUENZindex).HasChanged = False
        End If
        Return RECEIVER
    End Function

    ''' <summary>
    ''' Copies only in memory: text, type and the Data elements into a freshly sized array, so the
    ''' two sequences do not share one array. The target keeps its own index and is marked as
    ''' changed for the next save.
    ''' </summary>
    Public Sub COPY_SEQUENCE(ByVal FromIndex As Integer, ByVal ToIndex As Integer)
        Dim FromSequ As ClsSEQUENZ = Me.SEQUENCE(FromIndex)
        Dim ToSequ As ClsSEQUENZ = Me.SEQUENCE(ToIndex)

        ToSequ.TEXT = FromSequ.TEXT
        ToSequ.HasChanged = True
        ToSequ.SequenceType = FromSequ.SequenceType

        ReDim ToSequ.Data(FromSequ.Data.Length - 1)
        For i As Integer = 0 To FromSequ.Data.Length - 1
            ToSequ.Data(i) = FromSequ.Data(i)
        Next
    End Sub

    ''' <summary>
    ''' Always writes the old data format, hex-encoded, as "SEQ", four hex digits of the index, ":",
    ''' the data, and optionally ";" with the name. CreateSequenceFromSetupString reads the same
    ''' format back whatever the firmware version.
    ''' </summary>
    Public Function CreateSetupStringFromSequence(ByRef FromSequence As ClsSEQUENZ, Optional ByVal withNAME As Boolean = False) As String
        Dim RVstring As String = ""
        With FromSequence
            Dim ActSequString As String = .GetOldSeqData()
            STRINGtoHEX(ActSequString, RVstring, False)
            RVstring = "SEQ" & INTtoHEX16(FromSequence.myINDEX) & ":" & RVstring
            If withNAME Then
                RVstring = RVstring & ";" & FORMAT_OBJECT_TEXT(.TEXT, False, 32)
            End If
        End With
        Return RVstring
    End Function
    Public Function CreateSequenceFromSetupString(ByRef FILESTRING As String, ByRef SEQUENZindex As Integer, Optional ByVal ToSequence As ClsSEQUENZ = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim TARGET As ClsSEQUENZ

        If Not IsNothing(ToSequence) Then
            TARGET = ToSequence
        Else
            SEQUENZindex = Val("&H" & Mid(FILESTRING, 4, 4))
            ' No check for a negative index is made here, unlike the DMX and LCD readers.
            If SEQUENZindex >= Me.SEQUENCE.Count Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            TARGET = Me.SEQUENCE(SEQUENZindex)
        End If

        With TARGET
            ' The target is cleared before parsing, so any field missing from the line ends up
            ' empty.
            .CLEAR()

            ' With no ";" the name handling is skipped, and the whole line is treated as header
            ' plus hex data.
            If InStr(FILESTRING, ";") = 0 Then GoTo NoName
            Dim SplitString() As String = FILESTRING.Split(";")
            If SplitString.Count = 2 Then FILESTRING = SplitString(0)
            If Not IsNothing(SetupText) Then
                SetupText = SplitString(1)
            Else
                .TEXT = FORMAT_OBJECT_TEXT(SplitString(1), False, 32)
            End If
NoName:

            Dim ReceivedSEQ As String = ""
            ' Reading from position 9 skips the 8-character header: "SEQ", four hex digits and
            ' ":".
            Dim RCVstr As String = Mid$(FILESTRING, 9)
            HEXtoSTRING(RCVstr, ReceivedSEQ)
            .CREATEfromOLDstring(ReceivedSEQ)
            Return COMM_ERRORS.OK
        End With
    End Function

#End Region

#Region "TRIGGER"
    ''' <summary>
    ''' Sends "T" with the trigger index and fills the trigger from fixed reply positions. Char
    ''' indexes count from 0 and Mid positions count from 1.
    ''' </summary>
    Public Function LOAD_TRIGGER(ByRef toTRIGGER As ClsTRIGGER) As COMM_ERRORS
        If Me.OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        Dim RCVStr As String = ""
        Dim RECEIVE As COMM_ERRORS = Me.MyCOMM.SEND("T" & Chr(toTRIGGER.MyIndex), RCVStr, 200, Me.MyBUSADDRESS)
        If RECEIVE <> COMM_ERRORS.OK Then Return RECEIVE
        With toTRIGGER
            ' A reply of 40 characters or fewer is rejected before any field is changed.
            If RCVStr.Length <= 40 Then Return COMM_ERRORS.Invalid_Parameter
            .INPORTnumber = Asc(RCVStr.Chars(0))
            .INPORTvalue = Asc(RCVStr.Chars(1))
            ' Characters 2 to 5 are four one-byte calls, each turned into an object number by
            ' CallOldToObject.
            .CALL_OBJECTS(0) = CallOldToObject(CByte(Asc(RCVStr.Chars(2))), ObjectNr.NOTHNG)
            .CALL_OBJECTS(1) = CallOldToObject(CByte(Asc(RCVStr.Chars(3))), ObjectNr.NOTHNG)
            .CALL_OBJECTS(2) = CallOldToObject(CByte(Asc(RCVStr.Chars(4))), ObjectNr.NOTHNG)
            .CALL_OBJECTS(3) = CallOldToObject(CByte(Asc(RCVStr.Chars(5))), ObjectNr.NOTHNG)
            .MIDI = Mid(RCVStr, 7, 3)
            .DALI = Mid(RCVStr, 10, 3)
            .TRIG_ROUTING = Asc(RCVStr.Chars(12))
            ' A nonzero routing replaces the four calls. The first becomes 24576 + routing - 1 and
            ' the others 65535, so routing 3 gives 24578.
            If .TRIG_ROUTING > 0 Then
                .CALL_OBJECTS(0) = 24576 + .TRIG_ROUTING - 1
                .CALL_OBJECTS(1) = 65535
                .CALL_OBJECTS(2) = 65535
                .CALL_OBJECTS(3) = 65535
            End If
            .COM_SELECT = Asc(RCVStr.Chars(13))
            .IRCODE = Mid(RCVStr, 15, 9)
            .INPORTtime = Asc(Mid(RCVStr, 24, 1))
            ' The 8 timer bytes from position 25 are stored and then unpacked into the timer's
            ' registers by DATAtoREGISTERS.
            .TIMER.tmrDATA = Mid(RCVStr, 25, 8)
            .TIMER.DATAtoREGISTERS()
            ' These defaults, 17 NUL characters and socket 255, stay in place for any reply length
            ' not handled below.
            .SERIAL = New String(Chr(0), 17)
            .LAN_SOCKET = 255
            Dim HIERLEN As Integer = RCVStr.Length
            ' The reply length selects the layout. A length of 45 gives an 11-character serial
            ' from position 33, and 51 gives 17 characters. Lengths 52 to 66 also take the LAN
            ' socket from char index 49, just after the serial.
            If HIERLEN = 45 Then
                .SERIAL = Mid(RCVStr, 33, 11)
            ElseIf HIERLEN = 51 Then
                .SERIAL = Mid(RCVStr, 33, 17)       'prendere il codice seriale
            ElseIf HIERLEN >= 52 And HIERLEN <= 66 Then
                .SERIAL = Mid(RCVStr, 33, 17)
                .LAN_SOCKET = Asc(RCVStr.Chars(49))
            End If
            ' A serial that starts with code 255 is reduced to a single NUL character.
            If Asc(.SERIAL.Chars(0)) = 255 Then     'se vuoto mettere un carattere nullo
                .SERIAL = Chr(0)
            End If
            .HasChanged = False
        End With

        Return COMM_ERRORS.OK
    End Function

#End Region

End Class
