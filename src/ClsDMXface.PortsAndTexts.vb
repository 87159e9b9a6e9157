Option Strict Off
Option Explicit On
Partial Public Class ClsDMXface


    ''' <summary>
    ''' Loads all the INPORT and BUSPORT texts
    ''' </summary>
    ''' <returns></returns>
    Public Function LOAD_PORT_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        ' A missing connection is reported as Invalid_Index.
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim EC As COMM_ERRORS
        If Version >= 5.5F Then
            ' From 5.5 on, inputs and bus ports are separate object ranges loaded one after the
            ' other. A failure on inputs skips the bus ports.
            EC = LOAD_ALL_OBJECT_TEXTS(&H8000US, INPORT)
            If EC <> COMM_ERRORS.OK Then Return EC
            Return LOAD_ALL_OBJECT_TEXTS(&H8800US, BUSPORT)
        ElseIf Version >= 5.4F Then
            ' One text page object is read for INPORT and continues into BUSPORT once INPORT is
            ' full.
            Return LOAD_TEXTPAGE_OBJECT(&HB814US, INPORT, 0, -1, BUSPORT)
        Else
            Dim answer As String = ""
            Dim cmd As Integer = 160
            ' Older firmware returns one page per four ports. Answers shorter than 128 characters
            ' (4 × 32) are skipped without error, leaving those texts as they were.
            For i = 0 To (INPORT.Length >> 2) - 1
                EC = MyCOMM.SEND("F" & Chr(i + cmd), answer, 100, MyBUSADDRESS)
                If EC = COMM_ERRORS.OK Then
                    If answer.Length >= 128 Then
                        SPLITtextPAGE(answer, INPORT, i << 2)
                    End If
                Else
                    Return EC
                End If
            Next
            cmd = 166
            ' Bus port texts always take 8 pages of four, 32 ports, whatever BUSPORT's length.
            For i = 0 To 8 - 1
                EC = MyCOMM.SEND("F" & Chr(i + cmd), answer, 100, MyBUSADDRESS)
                If EC = COMM_ERRORS.OK Then
                    If answer.Length >= 128 Then
                        SPLITtextPAGE(answer, BUSPORT, i << 2)
                    End If
                Else
                    Return EC
                End If
            Next
            Return COMM_ERRORS.OK
        End If
    End Function
    ''' <summary>
    ''' creates setupstring for an ANALOG input port
    ''' </summary>
    ''' <param name="WithText">if TRUE then printable text is added</param>
    ''' <returns></returns>
    Public Function CreateSetupStringFromINPORT(ByRef FromClass As ClsPort, Optional ByVal WithText As Boolean = False) As String
        ' The parser reads the four characters after the prefix as the index, so the hex index
        ' written here must be four digits to read back.
        Dim result As String = "INP" & INTtoHEX16(FromClass.MyIndex) & ":"
        result &= "  "
        If WithText Then result = result & ";" & FORMAT_OBJECT_TEXT(FromClass.TEXT, False, 32)
        Return result
    End Function
    ''' <summary>
    ''' creates an ANALOG input port object from SetupString
    ''' </summary>
    ''' <param name="FILEstring">Setupstring</param>
    ''' <param name="ToIndex">Index</param>
    ''' <param name="ToClass">Optional object instead of INPORT()</param>
    ''' <param name="SetupText">Optional string variable instead of PORT.TEXT</param>
    ''' <returns>COMM_ERROR.OK or COMM_ERROR.Invalid_Index or COMM_ERRORS.DMXFace_PRO_required</returns>
    Public Function CreateINPORTfromSetupString(ByRef FILEstring As String, ByRef ToIndex As Integer, Optional ByRef ToClass As ClsPort = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim OBJECTstring As ClsPort
        ' When ToClass is given, the index is neither parsed nor checked, and ToIndex keeps the
        ' value passed in.
        If Not IsNothing(ToClass) Then
            'assign external passed object
            OBJECTstring = ToClass
        Else
            'check for valid index:
            ToIndex = Val("&H" & Mid(FILEstring, 4, 4))
            ' The index is the four hex digits after the three-letter prefix, so "INP0005:  "
            ' gives 5. Val reads four-digit hex as a 16-bit value, so 8000 and above come back
            ' negative and are rejected here.
            If ToIndex < 0 Then Return COMM_ERRORS.Invalid_Index
            ' An index past the local array is reported as DMXFACE_PRO_REQUIRED, not as
            ' Invalid_Index.
            If ToIndex >= INPORT.Length Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            OBJECTstring = INPORT(ToIndex)
        End If
        If InStr(FILEstring, ";") > 0 Then
            Dim arr As String() = FILEstring.Split(";")
            ' FILEstring is ByRef. With exactly one ';' the caller's string loses its text part;
            ' with more than one it stays whole, and only the part between the first two is used
            ' as text.
            If arr.Length = 2 Then FILEstring = arr(0)
            ' Any non-Nothing SetupText, even an empty string, receives the text, and the port's
            ' TEXT is left unchanged.
            If Not IsNothing(SetupText) Then
                'give assigned setuptext back to user:
                SetupText = arr(1)
            Else
                OBJECTstring.TEXT = FORMAT_OBJECT_TEXT(arr(1), False, 32)
            End If
        End If
        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' creates setupstring for BUSPORT
    ''' </summary>
    ''' <param name="WithText">if TRUE then printable text is added</param>
    ''' <returns></returns>
    Public Function CreateSetupStringFromBUSPORT(ByRef FromClass As ClsPort, Optional ByVal WithText As Boolean = False) As String
        Dim result As String = "BUP" & INTtoHEX16(FromClass.MyIndex) & ":"
        result &= "  "
        If WithText Then result = result & ";" & FORMAT_OBJECT_TEXT(FromClass.TEXT, False, 32)
        Return result
    End Function
    ''' <summary>
    ''' creates a BUSPORT object from setupstring
    ''' </summary>
    ''' <param name="FILEstring">SetupString</param>
    ''' <param name="ToIndex">Index</param>
    ''' <param name="ToClass">Optional object instead of global BUSPORT</param>
    ''' <param name="SetupText">Optional string variable instead of PORT.TEXT</param>
    ''' <returns></returns>
    Public Function CreateBUSPORTfromSetupString(ByRef FILEstring As String, ByRef ToIndex As Integer, Optional ByRef ToClass As ClsPort = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim OBJECTstring As ClsPort
        If Not IsNothing(ToClass) Then
            'assign external passed object
            OBJECTstring = ToClass
        Else
            'check for valid index:
            ToIndex = Val("&H" & Mid(FILEstring, 4, 4))
            If ToIndex < 0 Then Return COMM_ERRORS.Invalid_Index
            If ToIndex >= BUSPORT.Length Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            OBJECTstring = BUSPORT(ToIndex)
        End If
        If InStr(FILEstring, ";") > 0 Then
            Dim arr As String() = FILEstring.Split(";")
            If arr.Length = 2 Then FILEstring = arr(0)
            If Not IsNothing(SetupText) Then
                'give assigned setuptext back to user:
                SetupText = arr(1)
            Else
                OBJECTstring.TEXT = FORMAT_OBJECT_TEXT(arr(1), False, 32)
            End If
        End If
        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' sets a digital output port on or off
    ''' </summary>
    ''' <param name="ONOFF"></param>
    ''' <param name="BITMASK16">a bitmask of which output ports should be changed</param>
    ''' <returns></returns>
    Public Function SET_OUTPORTbyBITMASK(ByVal ONOFF As Integer, ByVal BITMASK16 As UInt32) As COMM_ERRORS
        ' Only bit 0 counts: 1 or 3 switch on, while 0 or 2 switch off.
        ONOFF = ONOFF And CByte(&H1)
        ' Online, only the low 16 bits are sent as two bytes, so mask &H0104 gives low byte 4 and
        ' high byte 1. Outputs 16 to 23 are reachable through SET_OUTPORTbyINDEX.
        Dim LowBYTE As Long = BITMASK16 And &HFFL
        Dim HIGHbyte As Long = (BITMASK16 >> 8) And &HFFL

        ' Online, OUTPORT().DIGITAL is not updated here. Offline, only OFFLINE.OUTPORT changes.
        If Not OfflineMode Then
            Dim ANswer As String = ""
            Return MyCOMM.SEND("u" & Chr(ONOFF) & Chr(LowBYTE) & Chr(HIGHbyte), ANswer, 100, MyBUSADDRESS)
        Else
            If ONOFF Then
                OFFLINE.OUTPORT = OFFLINE.OUTPORT Or BITMASK16
            Else
                ' 16777215 is &HFFFFFF, which keeps the cleared simulated state within 24 outputs,
                ' matching index range 0 to 23.
                OFFLINE.OUTPORT = (OFFLINE.OUTPORT And (Not BITMASK16)) And 16777215
            End If
            Return COMM_ERRORS.OK
        End If
    End Function

    ''' <summary>
    ''' Sets a digital output port on or off
    ''' </summary>
    ''' <param name="ONOFF">1 or 0</param>
    ''' <param name="OUTPORTindex">The index to set</param>
    ''' <returns></returns>
    Public Function SET_OUTPORTbyINDEX(ByVal ONOFF As Integer, ByVal OUTPORTindex As Integer) As COMM_ERRORS
        ONOFF = ONOFF And CByte(&H1)
        ' The range 0 to 23 gives 24 outputs, the width of the simulated state.
        If OUTPORTindex < 0 Or OUTPORTindex > 23 Then Return COMM_ERRORS.Invalid_Index
        If Not OfflineMode Then
            Dim ANswer As String = ""
            Dim ERR As COMM_ERRORS = MyCOMM.SEND("v" & Chr(OUTPORTindex) & Chr(ONOFF), ANswer, 100, MyBUSADDRESS)
            ' The local DIGITAL value changes only after the device acknowledged the command.
            If ERR = COMM_ERRORS.OK Then
                OUTPORT(OUTPORTindex).DIGITAL = ONOFF
            End If
            Return ERR
        Else
            ' Index 5 gives mask 32.
            Dim BITMASK As Integer = 1 << OUTPORTindex
            If ONOFF Then
                OFFLINE.OUTPORT = OFFLINE.OUTPORT Or BITMASK
            Else
                OFFLINE.OUTPORT = (OFFLINE.OUTPORT And (Not BITMASK)) And 16777215
            End If
            Return COMM_ERRORS.OK
        End If
    End Function

    ''' <summary>
    ''' loads texts from DMXface
    ''' </summary>
    ''' <returns></returns>
    Public Function LOAD_OUTPORT_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim EC As COMM_ERRORS
        If Version >= 5.5F Then
            Return LOAD_ALL_OBJECT_TEXTS(&H7000US, OUTPORT)
        ElseIf Version >= 5.4F Then
            Return LOAD_TEXTPAGE_OBJECT(&HB818US, OUTPORT, 0, -1, Nothing)
        Else
            Dim answer As String = ""
            Dim cmd As Integer = AscW("À"c)
            For i = 0 To (OUTPORT.Length >> 2) - 1
                EC = MyCOMM.SEND("F" & Chr(i + cmd), answer, 100, MyBUSADDRESS)
                If EC = COMM_ERRORS.OK Then
                    If answer.Length >= 128 Then
                        SPLITtextPAGE(answer, OUTPORT, i << 2)
                    End If
                Else
                    Return EC
                End If
            Next
            Return COMM_ERRORS.OK
        End If
    End Function
    Public Function SAVE_OUTPORT_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim i As Integer
        Dim EC As COMM_ERRORS
        Dim MSG As String
        Dim CMD As Integer
        Dim PAGEinDevice As Integer
        Dim answer As String
        If Version >= 5.5F Then
            Return SAVE_ALL_OBJECT_TEXTS(&H7000US, OUTPORT)
        ElseIf Version >= 5.4F Then
            Return SAVE_TEXTPAGE_OBJECT(&HB818US, OUTPORT, 0, -1, Nothing)
        Else
            i = 0
            MSG = ""
            CMD = AscW("À"c)
            PAGEinDevice = 0
            answer = ""
            ' Each page holds four texts, so OUTPORT must have a multiple of 4 entries. The page
            ' is the base character plus i / 4, so i = 8 goes to the third page.
            For i = 0 To (OUTPORT.Length - 1) Step 4
                MSG = FORMAT_OBJECT_TEXT(OUTPORT(i).TEXT, True, 32)
                MSG &= FORMAT_OBJECT_TEXT(OUTPORT(i + 1).TEXT, True, 32)
                MSG &= FORMAT_OBJECT_TEXT(OUTPORT(i + 2).TEXT, True, 32)
                MSG &= FORMAT_OBJECT_TEXT(OUTPORT(i + 3).TEXT, True, 32)
                PAGEinDevice = CMD + (i >> 2)
                EC = MyCOMM.SEND("E" & Chr(PAGEinDevice) & MSG, answer, 100, MyBUSADDRESS)
                ' The save stops at the first failure, and earlier pages stay saved.
                If EC <> COMM_ERRORS.OK Then Return EC
            Next
            Return COMM_ERRORS.OK
        End If
    End Function
    ''' <summary>
    ''' Creates a setupstring for OUTPORT
    ''' </summary>
    ''' <param name="FromClass">class to make the string from</param>
    ''' <param name="WithText">if TRUE then the setuptext is also returned in the string</param>
    ''' <returns></returns>
    Public Function CreateSetupStringFromOUTPORT(ByRef FromClass As ClsPort, Optional ByVal WithText As Boolean = False) As String
        Dim result As String = "OUP" & INTtoHEX16(FromClass.MyIndex) & ":"
        result &= "  "
        If WithText Then result = result & ";" & FORMAT_OBJECT_TEXT(FromClass.TEXT, False, 32)
        Return result
    End Function
    ''' <summary>
    ''' Creates a ClsPort OUTPORT from a setupstring
    ''' </summary>
    ''' <param name="FILEstring">the setupstring to decode</param>
    ''' <param name="ToIndex">Sets the OUTPORT index from SetupString</param>
    ''' <param name="ToClass">Optional class-object which gets the setupstring decoded - if left out of the function call then the global OUTPORT() is addressed</param>
    ''' <param name="SetupText">Optional string parameter - if given then the objects text is being given back to this variable</param>
    ''' <returns>COMM_ERRORS.Invalid_Index or COMM_ERRORS.DMXFACE_PRO_required or COMM_ERRORS.OK</returns>
    Public Function CreateOUTPORTfromSetupString(ByRef FILEstring As String, ByRef ToIndex As Integer, Optional ByRef ToClass As ClsPort = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim OBJECTstring As ClsPort
        If Not IsNothing(ToClass) Then
            'assign external passed object
            OBJECTstring = ToClass
        Else
            'check for valid index:
            ToIndex = Val("&H" & Mid(FILEstring, 4, 4))
            If ToIndex < 0 Then Return COMM_ERRORS.Invalid_Index
            If ToIndex >= OUTPORT.Length Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            OBJECTstring = OUTPORT(ToIndex)
        End If
        If InStr(FILEstring, ";") > 0 Then
            Dim arr As String() = FILEstring.Split(";")
            If arr.Length = 2 Then FILEstring = arr(0)
            If Not IsNothing(SetupText) Then
                'give assigned setuptext back to user:
                SetupText = arr(1)
            Else
                OBJECTstring.TEXT = FORMAT_OBJECT_TEXT(arr(1), False, 32)
            End If
        End If
        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' Reads DMXface and loads texts for ALL text objects in range of OBJECTS.
    ''' </summary>
    ''' <param name="FROM_OBJNR">first object number</param>
    ''' <param name="DESTINATION">array of objects, has to be of expected size beforce-hand</param>
    ''' <returns></returns>
    Public Function LOAD_ALL_OBJECT_TEXTS(ByVal FROM_OBJNR As UInt16, ByRef DESTINATION() As Object) As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        FROM_OBJNR = TYPEofOBJECT(FROM_OBJNR, 0)
        Dim incridx As Integer = 1
        If FROM_OBJNR = ObjectNr.PROGRAM Then incridx = 16
        Dim CO_IDX As Integer = 0
        Dim COUNT As Integer = DESTINATION.Length
        Dim CMD As String = ""
        Dim answer As String = ""
        Dim ExpectedAnswer As Integer = 0

        ' Texts are fetched in blocks of at most 32. The answer is 4 header characters plus 32 per
        ' text, so a full block expects 1028 and a last block of 5 expects 164.
        Do Until COUNT <= 0
            Select Case COUNT
                Case Is >= 32
                    ExpectedAnswer = 1028
                    ' The trailing space is Chr(32), the count of a full block.
                    CMD = "(" & Chr(161) & Chr(FROM_OBJNR >> 8) & Chr(FROM_OBJNR And 255) & vbNullChar & " "
                Case 1 To 31
                    ExpectedAnswer = COUNT * 32 + 4
                    CMD = "(" & Chr(161) & Chr(FROM_OBJNR >> 8) & Chr(FROM_OBJNR And 255) & vbNullChar & Chr(COUNT)
                Case Else
                    Return COMM_ERRORS.OK
            End Select
            Dim COMMError As COMM_ERRORS = MyCOMM.SEND(CMD, answer, 300, MyBUSADDRESS)
            If COMMError <> COMM_ERRORS.OK Then Return COMMError
            ' A short answer aborts the load, but texts already copied into DESTINATION stay.
            If answer.Length < ExpectedAnswer Then Return COMM_ERRORS.Non_Expected_Data_Received

            ' read texts:
            Dim idx As Integer = 4
            While idx < answer.Length
                ' With Option Strict Off the Text member is bound late, so any element type that
                ' has one works.
                DESTINATION(CO_IDX).Text = MidReplace0(answer, idx, 32, True)
                CO_IDX += 1
                COUNT -= 1
                idx += 32
                ' The object number advances by the texts actually read, so the next request
                ' starts after them. For object type 4096 the numbers go up in steps of 16.
                FROM_OBJNR += incridx
            End While
        Loop

        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' Saves all texts inside range of FROM_OBJNR. SOURCE object has to be at least the expected length.
    ''' so beforehand SOURCE() has to be resized to the object range expected to be saved
    ''' </summary>
    ''' <param name="FROM_OBJNR">Can be one of the OBJNR_XXXX_BASE constants</param>
    ''' <param name="SOURCE">Objectarray has to have at least the size of expected texts to be written</param>
    ''' <returns></returns>
    Public Function SAVE_ALL_OBJECT_TEXTS(ByVal FROM_OBJNR As UInt16, ByRef SOURCE() As Object) As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index


        FROM_OBJNR = TYPEofOBJECT(FROM_OBJNR, 0)
        Dim incridx As Integer = 1
        If FROM_OBJNR = ObjectNr.PROGRAM Then incridx = 16

        Dim CO_IDX As Integer = 0
        Dim COUNT As Integer = SOURCE.Length
        Dim CMD As String = ""
        Dim answer As String = ""

        ' Texts are written in blocks of up to 32, behind the number of the block's first object;
        ' 70 texts go out as 32, 32 and 6. An empty SOURCE sends nothing and returns OK.
        While COUNT > 0
            ' setup command
            CMD = ")" & Chr(161) & Chr(FROM_OBJNR >> 8) & Chr(FROM_OBJNR And 255)
            Dim maxCNT As Integer = COUNT
            If maxCNT > 32 Then maxCNT = 32
            For idx As Integer = 0 To maxCNT - 1 Step 1
                ' set the texts
                CMD = CMD & FORMAT_OBJECT_TEXT(SOURCE(CO_IDX).Text, True, 32)
                CO_IDX += 1
                FROM_OBJNR += incridx
                COUNT -= 1
            Next
            ' save texts
            Dim COMMError As COMM_ERRORS = MyCOMM.SEND(CMD, answer, 300, MyBUSADDRESS)
            ' The save stops at the first failed block, and earlier blocks stay saved.
            If COMMError <> COMM_ERRORS.OK Then Return COMMError
        End While

        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' WARNING: CleAR ALL TEXTS on DMXface
    ''' </summary>
    Public Function CLEAR_ALL_TEXTS() As COMM_ERRORS
        Dim i As Integer
        Dim answer As String = ""
        Dim ADR32 As Integer
        Dim ctrl As Integer = COMM_ERRORS.OK
        Dim PAGEcount As Integer = 56
        ' From 5.55 on, 58 pages of 1024 zero characters are written; before that, 56.
        If Version >= 5.55F Then PAGEcount = 58

        ' Only the device pages are skipped offline. The local texts below are cleared in every
        ' case, even after device failures.
        If Not OfflineMode Then
            If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
            If Version >= 5.4F Then
                Dim NullPage As String = StrDup(1024, ChrW(0))
                For ADR32 = &HB800 To &HB800 + PAGEcount - 1 Step 1
                    ctrl = MyCOMM.SEND(")" & ChrW(1) & Chr(ADR32 >> 8) & Chr(ADR32 And 255) & NullPage, answer, 500, 0)
                    ' Failures are counted, and the loop stops after the 11th. The function
                    ' returns the result of the last send only.
                    If ctrl Then
                        i += 1
                        If i > 10 Then Exit For
                    End If
                Next
            Else
                Dim NullPage As String = StrDup(128, ChrW(0))
                For ADR32 = 0 To DMXFACEconsole.DMXface.TEXTPAGE_LAST_USED Step 1
                    ctrl = SAVE_TEXTPAGE(ADR32, NullPage)
                    If ctrl <> COMM_ERRORS.OK Then
                        i += 1
                        If i > 10 Then Exit For
                    End If
                Next
                If Version >= 5.14F Then
                    ' Pages 352 to 383 are cleared only from 5.14 on. Their failures are not
                    ' counted, and the last one's result is returned.
                    For ADR32 = 352 To 383 Step 1
                        ctrl = SAVE_TEXTPAGE(ADR32, NullPage)
                    Next
                End If
            End If
        End If
        ' clean memory:
        For ADR32 = 0 To DMX_Channels.Length - 1 Step 1
            DMX_Channels(ADR32).TEXT = ""
        Next

        For ADR32 = 0 To SCENE.Length - 1 Step 1
            SCENE(ADR32).TEXT = ""
        Next

        For ADR32 = 0 To TRIGGER.Length - 1 Step 1
            TRIGGER(ADR32).TEXT = ""
        Next

        For ADR32 = 0 To INPORT.Length - 1 Step 1
            INPORT(ADR32).TEXT = ""
        Next

        For ADR32 = 0 To BUSPORT.Length - 1 Step 1
            BUSPORT(ADR32).TEXT = ""
        Next

        For ADR32 = 0 To OUTPORT.Length - 1 Step 1
            OUTPORT(ADR32).TEXT = ""
        Next

        For ADR32 = 0 To PROGRAM.Length - 1 Step 1
            PROGRAM(ADR32).TEXT = ""
        Next

        For ADR32 = 0 To SEQUENCE.Length - 1 Step 1
            SEQUENCE(ADR32).TEXT = ""
        Next

        For ADR32 = 0 To LCD_DATA.LCDpage.Count - 1 Step 1
            LCD_DATA.LCDpage(ADR32).TEXT = ""
        Next
        For ADR32 = 0 To TIMELINE.Count - 1 Step 1
            TIMELINE(ADR32).Text = ""
        Next
        For ADR32 = 0 To TIMER.Count - 1 Step 1
            TIMER(ADR32).TEXT = ""
        Next
        For ADR32 = 0 To CHARbuffer.Count - 1 Step 1
            CHARbuffer(ADR32).TEXT = ""
        Next

        Return ctrl
    End Function
    ''' <summary>
    ''' Loads the text of only ONE 'textpageobject' into the StartText.TextOBJ
    ''' </summary>
    ''' <param name="StartTextObject">this has to be a 'textpageobject'</param>
    ''' <param name="Destination">direction to write desired text data to - TEXT parameter of array is used as destination</param>
    ''' <param name="STARTindex">optional start index of array which is the first destination</param>
    ''' <param name="maxCOUNT">optional max count to write to before going to the next textpage</param>
    ''' <returns></returns>
    ''' <remarks>StartText has to be the textpageobject only. The function automatically takes the following 'textpageobject' after running through the expected texts on the first objects text will raise an error on second object (which is usually of type text)!</remarks>
    Public Function LOAD_TEXTPAGE_OBJECT(ByVal StartTextObject As ObjectNr, ByRef Destination() As Object, Optional ByVal STARTindex As Integer = 0, Optional ByVal maxCOUNT As Integer = -1, Optional ByRef NextDestination As Object = Nothing) As COMM_ERRORS
        Dim CMD As String = ""
        Dim indx As Integer = STARTindex
        Dim ctrl As COMM_ERRORS
        Dim CMDloop As Boolean = True
        Dim CurDestination As Object = Destination
        Dim doNextdest As Boolean = False
        If Not IsNothing(NextDestination) Then doNextdest = True
        'set loopcount to max available index of array
        If maxCOUNT = -1 Or maxCOUNT > CurDestination.length Then maxCOUNT = CurDestination.length
        Do While CMDloop
            ' request the objects text page
            ctrl = MyCOMM.SEND("(" & ChrW(1) & Chr(StartTextObject >> 8) & Chr(StartTextObject And 255), CMD, 1000, MyBUSADDRESS)
            If ctrl <> COMM_ERRORS.OK Then Return ctrl
            If CMD.Length < 1028 Then Return COMM_ERRORS.Wrong_Packet_Received
            ' split the texts
            Dim stridx As Integer = 5
            ' Each page is 1028 characters: a 4-character header, then 32 texts of 32 characters.
            ' stridx runs 5, 37 … 997, so exactly 32 slots are read per page.
            Do Until stridx > 1024
                If maxCOUNT > indx Then
                    CurDestination(indx).TEXT = MidReplace0(CMD, stridx - 1, 32, True)
                    indx += 1
                End If
                If maxCOUNT > indx Then
                    'end not reached
                Else
                    ' When the first array is full, the rest of the same page flows into
                    ' NextDestination from index 0, and this happens only once. With 40 INPORTs,
                    ' for example, the first page fills 0 to 31, and the next page fills 32 to 39
                    ' and then BUSPORT 0 to 23.
                    If doNextdest Then
                        'if next destination was given then use it:
                        CurDestination = NextDestination
                        maxCOUNT = CurDestination.length
                        indx = 0
                        doNextdest = False
                    Else
                        'otherwise leave here
                        CMDloop = False
                        Exit Do
                    End If
                End If
                stridx += 32
            Loop
            ' The following page is the next object number, so the pages of one group must be
            ' consecutive in the device.
            StartTextObject += 1
            If CMDloop = False Then Exit Do
        Loop
        Return COMM_ERRORS.OK
    End Function
End Class
