Imports System.Math
Imports System.Text
Imports System.IO.File

Partial Public Class ClsDMXface

    Public Const TEXTPAGE_HIGHEST_NUMBER As Integer = &H1BF

    Public Sub SET_OBJECT_TEXT_ByOldIndex(ByVal TEXTindex As Integer, ByVal newTEXT As String)
        'does not save them to SPaL, only sets the text in RAM. If you want to store the Text in DMXface for longer than a day it is recommended to save it in SPaL as well!
        newTEXT = DMXfaceLIB.FORMAT_OBJECT_TEXT(newTEXT, False, 32)

        ' The first matching Case wins. The ranges from &H100 upward depend on the current array
        ' lengths, so a longer array could reach into the next range. An index in no range is
        ' ignored.
        Select Case TEXTindex
            Case 0 To 255
                Try
                    ' A channel index outside the array is ignored without an error.
                    DMX_Channels(TEXTindex - &H0).TEXT = newTEXT
                Catch
                End Try

            Case &H400 To &H51F
                If DMX_PRO_EDITION = True Then
                    Try
                        ' In the pro edition, old indexes &H400 to &H51F map to channels from
                        ' &H100. For example, &H400 goes to channel 256.
                        Dim LCMindex As Integer = TEXTindex - &H400 + &H100
                        DMX_Channels(LCMindex).TEXT = newTEXT
                    Catch
                    End Try

                End If


            Case &H100 To &H100 + SCENE.Length - 1
                SCENE(TEXTindex - &H100).TEXT = newTEXT
            Case &H200 To &H200 + TRIGGER.Length - 1
                TRIGGER(TEXTindex - &H200).TEXT = newTEXT
            Case &H280 To &H280 + INPORT.Length - 1
                INPORT(TEXTindex - &H280).TEXT = newTEXT
            Case &H298 To &H298 + BUSPORT.Length - 1
                BUSPORT(TEXTindex - &H298).TEXT = newTEXT
            Case &H300 To &H300 + OUTPORT.Length - 1
                OUTPORT(TEXTindex - &H300).TEXT = newTEXT
            Case &H320 To &H320 + PROGRAM.Length - 1
                PROGRAM(TEXTindex - &H320).TEXT = newTEXT
            Case &H360 To &H360 + SEQUENCE.Length - 1
                SEQUENCE(TEXTindex - &H360).TEXT = newTEXT

            Case &H580 To &H580 + LCD_DATA.LCDpage.Count - 1
                LCD_DATA.LCDpage(TEXTindex - &H580).TEXT = newTEXT

        End Select

    End Sub

    ''' <summary>
    ''' load LCM data from SPaL
    ''' </summary>
    ''' <param name="PAGEindex">between 0 and TEXTPAGE_HIGHEST_NUMBER</param>
    ''' <param name="TEXTDATA"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LOAD_TEXTPAGE(ByVal PAGEindex As Integer, ByRef TEXTDATA As String) As COMM_ERRORS
        ' Valid page numbers are 0 to TEXTPAGE_HIGHEST_NUMBER (&H1BF = 447). The range is checked
        ' before the offline shortcut, so a bad index fails even when offline.
        If PAGEindex < 0 Then Return COMM_ERRORS.INVALID_ARGS Else If PAGEindex > TEXTPAGE_HIGHEST_NUMBER Then Return COMM_ERRORS.INVALID_ARGS
        If Me.OfflineMode = True Then Return COMM_ERRORS.OK
        Dim E As COMM_ERRORS
        Dim REC As String = ""

        ' Pages up to 255 are addressed with one byte, higher pages with high and low bytes. For
        ' example, page 300 (&H12C) is sent as Chr(1) & Chr(&H2C).
        If PAGEindex <= 255 Then
            E = Me.MyCOMM.SEND("F" & Chr(PAGEindex), REC, 100, MyBUSADDRESS)
        Else
            E = Me.MyCOMM.SEND("F" & Chr(PAGEindex >> 8) & Chr(PAGEindex And &HFF), REC, 100, MyBUSADDRESS)
        End If

        If E <> COMM_ERRORS.OK Then Return E

        ' A first received character of 255 means the page is empty, and the result is an empty
        ' string instead of the raw reply.
        If REC.Chars(0) = Chr(255) Then
            TEXTDATA = ""
        Else
            TEXTDATA = REC
            Me.REMOVE_CMD_REFLECT(TEXTDATA)
        End If

        Return COMM_ERRORS.OK

    End Function


    ''' <summary>
    ''' SAVE a LCD-page to SPaL
    ''' </summary>
    ''' <param name="PAGEindex">between 0 and TEXTPAGE_HIGHEST_NUMBER</param>
    ''' <param name="TEXTDATA"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SAVE_TEXTPAGE(ByVal PAGEindex As Integer, ByRef TEXTDATA As String) As COMM_ERRORS
        If PAGEindex < 0 Then Return COMM_ERRORS.INVALID_ARGS Else If PAGEindex > TEXTPAGE_HIGHEST_NUMBER Then Return COMM_ERRORS.INVALID_ARGS
        If Me.OfflineMode = True Then Return COMM_ERRORS.OK
        Dim E As COMM_ERRORS
        Dim REC As String = ""

        ' The page is always exactly 128 characters. Longer text is cut off and shorter text is
        ' padded with Chr(0).
        Dim tmpText As String = Mid(TEXTDATA, 1, 128)
        tmpText = tmpText.PadRight(128, Chr(0))

        If PAGEindex <= 255 Then
            E = Me.MyCOMM.SEND("E" & Chr(PAGEindex) & tmpText, REC, 200, MyBUSADDRESS)
        Else
            E = Me.MyCOMM.SEND("E" & Chr(PAGEindex >> 8) & Chr(PAGEindex And &HFF) & tmpText, REC, 200, MyBUSADDRESS)
        End If

        Return E

    End Function

    ''' <summary>
    ''' save a bunch of text to be displayed on the LCD
    ''' </summary>
    ''' <param name="Startobject">obect number (of SPaL LCD) to start with</param>
    ''' <param name="Source">an array, whose objects have the property "TEXT" like RAM-OBJECTS have</param>
    ''' <param name="STARTindex">Where in RAM-OBJECTS you want to start</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SAVE_TEXTPAGE_OBJECT(ByVal Startobject As UInt16, ByRef Source() As Object, Optional ByVal STARTindex As Integer = 0, Optional maxCOUNT As Integer = -1, Optional Source2 As Object = Nothing) As COMM_ERRORS
        Dim SENDtext As String = ""
        Dim REC As String = ""
        Dim displayIndex As Integer = STARTindex
        Dim E As COMM_ERRORS
        Dim DoneAll As Boolean = True
        Dim CurrentSource As Object = Source
        Dim SourceChangeDone As Boolean = False

        If maxCOUNT = -1 Or maxCOUNT > Source.Length Then maxCOUNT = Source.Length

        If IsNothing(Source2) = False Then SourceChangeDone = True


        ' DoneAll never changes, so the loop ends only through the Exit Do below or a failed send.
        Do While DoneAll
            ' Each send is a 4-character header plus 32 texts of 32 characters, 1028 characters in
            ' all. Startobject goes up by one for each send.
            SENDtext = ")" & Chr(1) & Chr(Startobject >> 8) & Chr(Startobject And &HFF)
            Do While SENDtext.Length < 1024
                'add the text to "SendText", if we've reached the end of all texts, then fill the rest of the page with NULL

                If displayIndex < maxCOUNT Then 'either add the text of the object we've selected or if we've reached the end, then fill with NULL
                    ' An object whose text is Nothing is written as 32 NULs so the following texts
                    ' keep their slots.
                    If IsNothing(CurrentSource(displayIndex).text) = False Then
                        SENDtext &= (DMXfaceLIB.FORMAT_OBJECT_TEXT(CurrentSource(displayIndex).text, True, 32))
                    Else
                        SENDtext &= (New String(Chr(0), 32))
                    End If
                    displayIndex += 1
                Else
                    'check if we've reached the end of the second source (if it exists)
                    If SourceChangeDone = False Then
                        'fill the remaining LCD text with NULL
                        SENDtext &= (New String(Chr(0), 32))
                        ' Padding slots also advance displayIndex, so once the sources run out the
                        ' check below ends the loop after this page.
                        displayIndex += 1
                    Else
                        ' The switch to Source2 happens only once. Its texts continue in the same
                        ' page straight after the last text of Source, counted from index 0
                        ' against its own length.
                        SourceChangeDone = False
                        CurrentSource = Source2
                        displayIndex = 0
                        maxCOUNT = Source2.length
                    End If
                End If
            Loop
            E = Me.MyCOMM.SEND(SENDtext, REC, 1000, MyBUSADDRESS)
            If E <> COMM_ERRORS.OK Then Return E
            If displayIndex >= maxCOUNT And SourceChangeDone = False Then Exit Do
            Startobject += 1
        Loop
        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' set the text of a LCM object in SPaL
    ''' </summary>
    ''' <param name="OBJECTnumber">the number of the LCM object</param>
    ''' <param name="TEXT"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SAVE_OBJECT_TEXT(ByVal OBJECTnumber As UInt16, ByVal TEXT As String) As COMM_ERRORS
        If Me.OfflineMode = True Then Return COMM_ERRORS.OK
        Dim REC As String = ""
        TEXT = DMXfaceLIB.FORMAT_OBJECT_TEXT(TEXT, True, 32)
        ' Command ")" with Chr(161), the object number as high and low bytes, and the text
        ' formatted to 32 characters.
        Return Me.MyCOMM.SEND(")" & Chr(161) & Chr(OBJECTnumber >> 8) & Chr(OBJECTnumber And &HFF) & TEXT, REC, 300, MyBUSADDRESS)

    End Function
    ''' <summary>
    ''' SAVE_PROGRAM_TO_SPAL(PROGindex)
    ''' </summary>
    ''' <param name="PROGindex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SAVE_PROGRAM(ByVal PROGindex As Integer) As COMM_ERRORS
        ' An index past the loaded programs returns DMXFACE_PRO_REQUIRED rather than INVALID_ARGS.
        If PROGindex > PROGRAM.Count - 1 Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
        If Me.OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim OPstring As String = ""
        Dim TMP2 As Integer = 0
        Dim TEMPstring As String = ""

        For L As Integer = 0 To PROGRAM(PROGindex).LINE.Count - 1
            With PROGRAM(PROGindex).LINE(L)
                ' Any nonzero AndExit is normalised to &H80 and stored back into the line, so it
                ' only sets the top bit of the opcode byte. For example, OPcode 5 with AndExit 1
                ' is sent as &H85.
                If .AndExit <> 0 Then .AndExit = &H80
                OPstring &= Chr(.OPcode Or .AndExit)
                For O As Integer = 0 To PROGRAM(PROGindex).LINE(L).OPoption.Count - 1
                    OPstring &= Chr(.OPoption(O))
                Next
            End With
        Next

        'cmd format: "Y", programindex as byte + OPstring (OPblock of 4 byte per line for Version < 5.4 or 16 Byte per line for 5.4)
        Dim E As COMM_ERRORS = Me.MyCOMM.SEND("Y" & Chr(PROGindex) & OPstring, TEMPstring, 200, MyBUSADDRESS)

        If E = COMM_ERRORS.OK Then
            ' HasChanged is cleared only when the device confirmed the upload.
            PROGRAM(PROGindex).HasChanged = False
        End If

        Return E

    End Function

    Public Function LOAD_PROGRAM(ByVal PROGindex As Integer) As COMM_ERRORS
        If Me.OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        Dim ReturnSTR As String = ""
        ' The expected reply is PROGRAM_BYTES characters for each of PROGRAM_LINES lines.
        Dim FullOPblockExpected As Integer = PROGRAM(PROGindex).PROGRAM_BYTES * PROGRAM(PROGindex).PROGRAM_LINES

        Dim E As COMM_ERRORS = Me.MyCOMM.SEND("W" & Chr(PROGindex), ReturnSTR, 150, MyBUSADDRESS)
        If E <> COMM_ERRORS.OK Then Return E

        'maybe DMXface still expects (older versions) the length of this program in the next ASCII line
        If ReturnSTR.Length <> FullOPblockExpected And ReturnSTR.Length <> FullOPblockExpected + 2 Then Return COMM_ERRORS.Non_Expected_Data_Received 'not what we hoped for

        PROGRAM(PROGindex).CLEAR()

        For L As Integer = 0 To PROGRAM(PROGindex).PROGRAM_LINES - 1
            Dim L_idx As Integer = L * PROGRAM(PROGindex).PROGRAM_BYTES

            With PROGRAM(PROGindex).LINE(L)
                ' Bit 7 of the first byte of a line is the exit flag, stored as &H80 or 0. The low
                ' 7 bits are the opcode, so &H85 gives OPcode 5 and AndExit &H80.
                .OPcode = Asc(ReturnSTR.Chars(L_idx + 0)) And &H7F
                .AndExit = Asc(ReturnSTR.Chars(L_idx + 0)) And &H80

                ' The remaining PROGRAM_BYTES - 1 bytes of the line are its options.
                For O As Integer = 0 To PROGRAM(PROGindex).PROGRAM_BYTES - 2
                    .OPoption(O) = Asc(ReturnSTR.Chars(L_idx + 1 + O))
                Next

            End With
        Next

        PROGRAM(PROGindex).HasChanged = False
        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' save a program's TEXT to flash. This also sets the text within the program-object
    ''' </summary>
    ''' <param name="PROGindex">number of program</param>
    ''' <param name="newTEXT">text to write, be aware the fact that it only stores 32 chars! Extra text is cut off</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SAVE_PROGRAM_TEXT(ByVal PROGindex As Integer, ByVal newTEXT As String) As COMM_ERRORS
        Dim ReturnSTR As String = ""
        ' The text is cut to 32 characters and set in RAM in both modes. Offline it is never sent.
        ' Online without MyCOMM the method returns before the text is set.
        If Me.OfflineMode = False Then
            If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
            With PROGRAM(PROGindex)
                .TEXT = Mid(newTEXT, 1, 32)
            End With
        Else
            PROGRAM(PROGindex).TEXT = Mid(newTEXT, 1, 32)
            Return COMM_ERRORS.OK
        End If

        If Me.Version >= 5.5 Then
            Dim Objectnr As UInt16 = &H1000 + (PROGindex << 4) 'each program has a start-object, therefore objects are in blocks of 0x0f (15 objects) for the text plus one block for the icon
            Return Me.SAVE_OBJECT_TEXT(Objectnr, PROGRAM(PROGindex).TEXT)

        ElseIf Me.Version >= 5.4 Then
            Return Me.SAVE_TEXTPAGE_OBJECT(&HB819US, Me.PROGRAM, 0, -1, Nothing)

        Else
            'only for version < 5.4
            Dim LCMindex As Integer = 200
            ' Before 5.4, program texts sit four to a 128-character page starting at page 200. For
            ' example, program 6 goes to page 201 together with programs 4 to 7, so the whole
            ' group is rewritten.
            Dim TextPageIndex As Integer = (PROGindex >> 2) + LCMindex
            Dim PartnerIndex As Integer = (PROGindex And &HFC)
            Dim PageText As String = ""

            For I As Integer = PartnerIndex To PartnerIndex + 3
                ' A partner program outside the array, or one without text, is sent as 32 NULs.
                Try
                    PageText &= PROGRAM(I).TEXT.PadRight(32, vbNullChar)
                Catch
                    PageText &= New String(Chr(0), 32)
                End Try
            Next
            Return Me.MyCOMM.SEND("E" & Chr(TextPageIndex) & PageText, ReturnSTR, 100, MyBUSADDRESS)
        End If

    End Function

    ''' <summary>
    ''' Read the text of all the program objects into DMXface
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LOAD_PROGRAM_TEXTS() As COMM_ERRORS
        If Me.OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        Dim ReturnSTR As String = ""
        Dim LCMIndex As Integer
        Dim E As COMM_ERRORS

        If Me.Version >= 5.5 Then
            ' From 5.5 program texts are single objects from &H1000. In 5.4 they are packed
            ' text-page objects. Older versions use raw text pages from 200.
            Return Me.LOAD_ALL_OBJECT_TEXTS(&H1000, Me.PROGRAM)

        ElseIf Me.Version >= 5.4 Then
            Return Me.LOAD_TEXTPAGE_OBJECT(&HB819US, Me.PROGRAM, 0, -1, Nothing)

        Else 'only for version < 5.4 -> deprecated
            LCMIndex = 200 'this is where the SPaL program texts reside

            ' Reads Length >> 2 pages of four texts each.
            For I As Integer = 0 To (Me.PROGRAM.Length >> 2) - 1
                E = Me.MyCOMM.SEND("F" & Chr(I + LCMIndex), ReturnSTR, 100, MyBUSADDRESS)
                If E <> COMM_ERRORS.OK Then Return E
                ' A page reply shorter than 128 characters is skipped, and those four texts stay
                ' unchanged.
                If ReturnSTR.Length >= 128 Then DMXfaceLIB.SPLITtextPAGE(ReturnSTR, Me.PROGRAM, I * 4)
            Next

            Return COMM_ERRORS.OK

        End If

    End Function
    Public Function SAVE_PROGRAM_TEXTS() As COMM_ERRORS
        If Me.OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        Dim E As COMM_ERRORS

        If Me.Version >= 5.5 Then
            Return Me.SAVE_ALL_OBJECT_TEXTS(&H1000, Me.PROGRAM)

        ElseIf Me.Version >= 5.4 Then
            Return Me.SAVE_TEXTPAGE_OBJECT(&HB819US, Me.PROGRAM, 0, -1, Nothing)

        Else 'only for version < 5.4 -> deprecated
            Dim I As Integer = 0
            Dim TextSendstring As String = ""
            Dim LCMIndex As Integer = 200
            Dim TextPageIndex As Integer = 0
            Dim ReturnSTR As String = ""

            For I = 0 To Me.PROGRAM.Length - 1 Step 4
                TextSendstring = DMXfaceLIB.FORMAT_OBJECT_TEXT(Me.PROGRAM(I).TEXT, True, 32)
                TextSendstring &= DMXfaceLIB.FORMAT_OBJECT_TEXT(Me.PROGRAM(I + 1).TEXT, True, 32)
                TextSendstring &= DMXfaceLIB.FORMAT_OBJECT_TEXT(Me.PROGRAM(I + 2).TEXT, True, 32)
                Try
                    ' Only the fourth slot is guarded, so a program count that isn't a multiple of
                    ' 4 pads the last page with NULs.
                    TextSendstring &= DMXfaceLIB.FORMAT_OBJECT_TEXT(Me.PROGRAM(I + 3).TEXT, True, 32)
                Catch
                    TextSendstring &= New String(Chr(0), 32)
                End Try

                TextPageIndex = LCMIndex + (I >> 2)
                E = MyCOMM.SEND("E" & Chr(TextPageIndex) & TextSendstring, ReturnSTR, 100, MyBUSADDRESS)
                If E <> COMM_ERRORS.OK Then Return E
            Next
            Return COMM_ERRORS.OK

        End If

    End Function

    Public Function CreateSetupStringFromProgram(ByRef FromProgram As ClsPROGRAM, Optional WithText As Boolean = False) As String
        ' The prefix is "PRG", four hex digits of MyIndex and ":", 8 characters in all;
        ' CreateProgramfromSetupString reads the index from position 4 and the data after the ":".
        ' For example, index 10 gives "PRG000A:".
        Dim SETUPstring As String = "PRG" + DMXfaceLIB.INTtoHEX16(FromProgram.MyIndex) + ":"

        With FromProgram
            For L As Integer = 0 To .LINE.Count - 1 '4, 6 or 16
                ' Each byte becomes two hex digits, and the opcode is recombined with its exit
                ' flag, as in the upload format.
                SETUPstring &= DMXfaceLIB.BYTEtoHEX8(.LINE(L).OPcode Or .LINE(L).AndExit)
                For O As Integer = 0 To .LINE(L).OPoption.Count - 1
                    SETUPstring &= DMXfaceLIB.BYTEtoHEX8(.LINE(L).OPoption(O))
                Next
            Next

            If WithText = True Then
                SETUPstring &= ";" & DMXfaceLIB.FORMAT_OBJECT_TEXT(.TEXT, False, 32)
            End If
        End With

        Return SETUPstring
    End Function

    ''' <summary>
    ''' Used with ReadSetup. The Fileline string comes from ReadSetup.
    ''' </summary>
    ''' <param name="FILESTRING">filestring to be interpreted</param>
    ''' <param name="ToProgram">program where to apply the data</param>
    ''' <param name="PROGindex">program index, read from the filestring if it contains one</param>
    ''' <param name="SetupText">if the string there is the string where the TEXT will be stored</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateProgramfromSetupString(ByRef FILESTRING As String, ByRef PROGindex As Integer, Optional ByRef ToProgram As ClsPROGRAM = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim iTMP As Integer
        ' A string of the form "PRG:" carries no index, so the PROGindex passed in is used and
        ' must not be negative.
        If InStr(FILESTRING, "PRG:") <> 0 Then
            If PROGindex < 0 Then Return COMM_ERRORS.Invalid_Index
        Else
            PROGindex = Val("&H" & Mid(FILESTRING, 4, 4))
        End If

        'if the setupstring contains the program text of _that_ program, then the ToProgram parameter may be empty
        Dim PROG As ClsPROGRAM

        If IsNothing(ToProgram) = False Then 'it is passed as a ref parameter of the program variable (out of the PROGRAM-array of DMXfaceconsole)
            PROG = ToProgram
        Else
            If PROGindex > DMXFACEconsole.DMXface.PROGRAM.Count - 1 Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            If PROGindex < 0 Then Return COMM_ERRORS.Invalid_Index
            PROG = Me.PROGRAM(PROGindex)
        End If
        ' The target is cleared before parsing. A data length that matches no case below leaves it
        ' cleared while still returning OK.
        PROG.CLEAR()

        Dim RES() As Integer = Nothing, RESindex As Integer
        If InStr(FILESTRING, ";") > 0 Then
            Dim Properties() As String = FILESTRING.Split(";")

            ' FILESTRING is trimmed to the data part only when exactly one ";" is present.
            If Properties.Length = 2 Then FILESTRING = Properties(0)

            ' When SetupText is passed, it receives the raw text and PROG.TEXT is left as CLEAR
            ' made it.
            If IsNothing(SetupText) = False Then
                SetupText = Properties(1)
            Else
                PROG.TEXT = DMXfaceLIB.FORMAT_OBJECT_TEXT(Properties(1), False, 32)
            End If
        End If

        DMXfaceLIB.ARRAYfromHEXstring(Mid(FILESTRING, InStr(FILESTRING, ":") + 1), RES, -1)

        RESindex = 0
        ' 16 bytes means 4 lines of 4 bytes, 24 bytes means 6 lines of 4, and 48 bytes follows the
        ' target's own PROGRAM_LINES x PROGRAM_BYTES layout.
        Select Case RES.Length
            Case 16
                ' If the target has fewer lines or options than the data, filling stops there
                ' without an error.
                Try
                    For L As Integer = 0 To 3
                        RESindex = L * 4
                        PROG.LINE(L).OPcode = RES(RESindex) And &H7F
                        PROG.LINE(L).AndExit = RES(RESindex) And &H80
                        For O As Integer = 0 To 2
                            PROG.LINE(L).OPoption(O) = RES(RESindex + O + 1)
                        Next
                    Next
                Catch
                End Try
            Case 24
                Try
                    For L As Integer = 0 To 5
                        RESindex = L * 4
                        PROG.LINE(L).OPcode = RES(RESindex) And &H7F
                        PROG.LINE(L).AndExit = RES(RESindex) And &H80
                        For O As Integer = 0 To 2
                            PROG.LINE(L).OPoption(O) = RES(RESindex + O + 1)
                        Next
                    Next
                Catch
                End Try
            Case 48
                Try
                    For L As Integer = 0 To PROG.PROGRAM_LINES - 1
                        RESindex = L * PROG.PROGRAM_BYTES
                        PROG.LINE(L).OPcode = RES(RESindex) And &H7F
                        PROG.LINE(L).AndExit = RES(RESindex) And &H80
                        For O As Integer = 0 To PROG.PROGRAM_BYTES - 2
                            PROG.LINE(L).OPoption(O) = RES(RESindex + O + 1)
                        Next
                    Next
                Catch
                End Try
        End Select
        Return COMM_ERRORS.OK

    End Function

    ''' <summary>
    ''' This changes RAM only. The target is marked changed so that it can be uploaded with
    ''' SAVE_PROGRAM. The number of lines follows the source, and the number of options follows the
    ''' target.
    ''' </summary>
    Sub COPY_PROGRAM(ByVal FromIndex As Integer, ByVal ToIndex As Integer)
        PROGRAM(ToIndex).HasChanged = True
        PROGRAM(ToIndex).TEXT = PROGRAM(FromIndex).TEXT

        For L As Integer = 0 To PROGRAM(FromIndex).LINE.Length - 1
            With PROGRAM(ToIndex).LINE(L)
                .AndExit = PROGRAM(FromIndex).LINE(L).AndExit
                .COMPILE_RESULT = PROGRAM(FromIndex).LINE(L).COMPILE_RESULT
                .OPcode = PROGRAM(FromIndex).LINE(L).OPcode
                For O As Integer = 0 To .OPoption.Count - 1
                    .OPoption(O) = PROGRAM(FromIndex).LINE(L).OPoption(O)
                Next
            End With
        Next
    End Sub

End Class
