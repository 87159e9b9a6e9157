' Reads and writes the configuration of a DMXface device through MyCOMM, one request per setup
' section, and fetches or reloads single objects by object number. LOAD_SETUP fills a ClsSETUP
' section by section. It records in ChangeBits which sections arrived and returns a bit mask of
' the sections whose request failed. SAVE_SETUP sends sections back, either all of them or only
' those flagged in ChangeBits, and returns a mask in the same bit layout. LOAD_OBJECT maps an
' object number to a type and index and dispatches to the matching loader, with the setup type
' routed to LOAD_SETUP. Every request goes to MyBUSADDRESS, which SAVE_SETUP updates after a
' successful bus-address write, and OfflineMode makes GET_OBJECTwithTableConversion, LOAD_SETUP
' and SAVE_SETUP return success without sending anything.
Imports System.IO.Ports
Imports VelvaLin.COMM_CHANNEL
Imports System.Threading


Partial Public Class ClsDMXface



    ''' <summary>
    ''' Sends a request built from the object's type and index, then parses the answer at a
    ''' type-specific offset. It returns OK with zero and empty text for types it does not handle,
    ''' and INVALID_ARGS for an index above the type's limit. It returns the SEND error, or
    ''' OTHERerror when parsing fails.
    ''' </summary>
    Public Function GET_OBJECTwithTableConversion(ByVal OBJNR As UInt16, ByRef RETURNvalue As Integer, ByRef RETURNstring As String) As COMM_ERRORS
        '        '************************
        ' overcomes DMXface V5 restriction that "get data" only converts datatables
        'Simulates a "call" instruction to a datatable
        'And converts the return value into a DMXVALUE
        'So a word datatable should be retrurned with a "U" status
        '*******************************
        If OfflineMode Then
            ' In offline mode no request is sent, and the caller gets an empty string, zero and
            ' OK.
            RETURNstring = ""
            RETURNvalue = 0
            Return COMM_ERRORS.OK
        End If


        Dim CMD, ANS As String
        Dim INDEX As Integer

        Dim VAL As Integer


        CMD = ""
        Dim OBJ As UInt16 = OBJNR
        Dim TYP As UInt16

        Dim ObjectInfo_ As Integer = 0
        ' TYPEofOBJECT reduces the object number to the base number of its type, which the Select
        ' below compares against.
        TYP = DMXfaceLIB.TYPEofOBJECT(OBJ, ObjectInfo_)


        Select Case TYP
            Case 8192       'LCD page
                ' The index is one-based: OBJNR 8195 gives 4, which is sent as high byte 0 and low
                ' byte 4; the upper bound 544 is sent as bytes 2 and 32.
                INDEX = CUShort(OBJNR - 8192) + 1
                If INDEX > 544 Then
                    Return COMM_ERRORS.INVALID_ARGS
                End If
                CMD = "U" & Chr(1) & Chr(INDEX >> 8) & Chr(INDEX And 255)
            Case 32768      'scene
                INDEX = CUShort(OBJNR - 32768) + 1
                If INDEX > 24 Then
                    Return COMM_ERRORS.INVALID_ARGS
                End If
                ' Scenes and DMX outputs use the same request form, so scene 3 and DMX output 3
                ' both produce Chr(27) & Chr(3).
                CMD = Chr(27) & Chr(INDEX)   'simulation CHR$(27)+CHR$(scene) 
            Case 33280      'DMX output
                INDEX = CUShort(OBJNR - 33280) + 1
                If INDEX > 24 Then
                    Return COMM_ERRORS.INVALID_ARGS
                End If
                CMD = Chr(27) & Chr(INDEX)  'simulation  CHR$(27)+CHR$(DMXoutput) 
            Case 34816      'program
                INDEX = CUShort(OBJNR - 34816) + 1
                If INDEX > 32 Then
                    Return COMM_ERRORS.INVALID_ARGS
                End If
                ' Programs are offset by 24 in the request byte, so object 34816 (index 1) is sent
                ' as Chr(27) & Chr(25).
                CMD = Chr(27) & Chr(INDEX + 24)  'simulation CHR$(27)+CHR$(Programnumber) 
            Case 35328      'input
                INDEX = CUShort(OBJNR - 35328) + 1
                If INDEX > 32 Then
                    Return COMM_ERRORS.INVALID_ARGS
                End If
                CMD = Chr(27) & Chr(INDEX + 24)

            ' Any other type is not treated as an error: nothing is sent and the caller receives
            ' OK with zero and empty text.
            Case Else
                ' not supported type of data 
                RETURNvalue = 0
                RETURNstring = ""
                Return COMM_ERRORS.OK
        End Select


        If INDEX < 1 Then Return COMM_ERRORS.INVALID_ARGS


        ANS = ""
        Dim ret As COMM_ERRORS
        ret = MyCOMM.SEND(CMD, ANS, INTcalibration, MyBUSADDRESS)

        ' A failed exchange is passed straight back, leaving RETURNvalue and RETURNstring as the
        ' caller supplied them.
        If ret <> COMM_ERRORS.OK Then
            Return ret
        End If

        Select Case TYP
            Case 8192
                Try
                    ' A short answer throws here and returns OTHERerror, leaving RETURNvalue and
                    ' RETURNstring as the caller passed them.
                    VAL = Asc(ANS(2))   ' get VAL
                    RETURNvalue = VAL
                    ' Mid$ counts from 1 while ANS() counts from 0, so with ANS(2) = Chr(9) the
                    ' value is 9 and the text starts at ANS(3).
                    RETURNstring = Mid$(ANS, 4)
                Catch ex As Exception
                    Return COMM_ERRORS.OTHERerror
                End Try
            Case 32768, 33280, 34816, 35328
                Try
                    ' For these types the value is the second character and the text follows it:
                    ' Chr(0) & Chr(7) & "Hi" gives 7 and "Hi". An answer shorter than two
                    ' characters throws and is reported as OTHERerror.
                    VAL = Asc(ANS(1))   ' get VAL
                    RETURNvalue = VAL
                    RETURNstring = Mid$(ANS, 3)
                Catch ex As Exception
                    Return COMM_ERRORS.OTHERerror
                End Try

        End Select
        '
        'Test for room (v5.05)
        '
        INDEX = InStr(RETURNstring, vbNullChar)
        ' The text is cut at its first null, so "Hi" & Chr(0) & "zz" becomes "Hi"; INDEX is reused
        ' here and no longer holds the object index.
        If INDEX > 0 Then
            RETURNstring = Mid$(RETURNstring, 1, INDEX - 1)
        End If

        Return COMM_ERRORS.OK
    End Function




    ''' <summary>
    ''' Reloads one object chosen by the type TYPEofOBJECT finds for OBJNR, with a zero-based index
    ''' equal to OBJNR minus that type's base. With OnlyIfChanged set, an object whose HasChanged is
    ''' False is skipped and OK is returned with no request. Types not listed fall through to
    ''' INVALID_ARGS.
    ''' </summary>
    Public Function LOAD_OBJECT(ByVal OBJNR As UInt16, Optional ByVal OnlyIfChanged As Boolean = False) As COMM_ERRORS
        Dim IDX As Integer = 0
        Dim TYP As ObjectNr

        Dim OBJ As UInt16 = OBJNR
        Dim ObjectInfo_ As Integer = 0
        TYP = DMXfaceLIB.TYPEofOBJECT(OBJ, ObjectInfo_)

        Select Case TYP
            Case ObjectNr.SCENE
                IDX = OBJNR - ObjectNr.SCENE          'global scene number        
                ' This index is zero-based, unlike the one-based index in
                ' GET_OBJECTwithTableConversion, so object ObjectNr.SCENE itself is SCENE(0).
                If OnlyIfChanged And Not SCENE(IDX).HasChanged Then Return COMM_ERRORS.OK
                Return LOAD_SCENE(SCENE(IDX), False)


            Case ObjectNr.PROGRAM
                IDX = OBJNR - ObjectNr.PROGRAM     'global program index
                If OnlyIfChanged And Not PROGRAM(IDX).HasChanged Then Return COMM_ERRORS.OK
                Return LOAD_PROGRAM(IDX)

            Case ObjectNr.TRIGGER
                IDX = OBJNR - ObjectNr.TRIGGER     'global TRIGGER index
                If OnlyIfChanged And Not TRIGGER(IDX).HasChanged Then Return COMM_ERRORS.OK
                Return LOAD_TRIGGER(TRIGGER(IDX))

            Case ObjectNr.LCDPAGE
                IDX = OBJNR - ObjectNr.LCDPAGE  'global PAGE index
                If OnlyIfChanged And Not LCD_DATA.LCDpage(IDX).HasChanged Then Return COMM_ERRORS.OK
                Return LOAD_LCDpage(IDX)

            Case ObjectNr.DATATABLE
                IDX = OBJNR - ObjectNr.DATATABLE 'global table index
                If OnlyIfChanged And Not DATA_TABLE(IDX).HasChanged Then Return COMM_ERRORS.OK
                Return LOAD_TABLE(IDX, 1)


            Case ObjectNr.TIMELINE
                IDX = OBJNR - ObjectNr.TIMELINE      'global TIMELINE index
                If OnlyIfChanged And Not TIMELINE(IDX).HasChanged Then Return COMM_ERRORS.OK
                Return LOAD_TIMELINE(IDX)

            Case ObjectNr.SEQUENCE
                IDX = OBJNR - ObjectNr.SEQUENCE
                If OnlyIfChanged And Not SEQUENCE(IDX).HasChanged Then Return COMM_ERRORS.OK
                Return LOAD_SEQUENCE(IDX)

            Case ObjectNr.SETUP
                If OnlyIfChanged And Not SETUP.HasChanged Then Return COMM_ERRORS.OK
                ' LOAD_SETUP returns a mask of failed sections, so any non-zero mask becomes
                ' OTHERerror and the per-section detail is dropped.
                If LOAD_SETUP(SETUP) > 0 Then
                    Return COMM_ERRORS.OTHERerror
                Else
                    Return COMM_ERRORS.OK
                End If


        End Select

        Return COMM_ERRORS.INVALID_ARGS


    End Function


    ''' <summary>
    ''' Fills Dest_Setup one section at a time. A successful request adds that section's bit to
    ''' ChangeBits; a failed request adds it to the returned mask instead. Together the two show
    ''' which sections were read and which could not be. Sections the device does not deliver keep
    ''' the values SET_DEFAULT gave them.
    ''' </summary>
    Public Function LOAD_SETUP(ByRef Dest_Setup As ClsSETUP) As Integer   'return value : setup parts failingwith errorcode
        Dim ERROR_MASK As Integer = 0
        Dim CNT As Integer

        ' ChangeBits is cleared before the offline check, so in offline mode the setup reports no
        ' sections read while 0, meaning no failures, is returned.
        Dest_Setup.ChangeBits = ClsSETUP.SetupBits.NoChange

        If OfflineMode Then Return 0

        If IsNothing(MyCOMM) Then
            Return COMM_ERRORS.Invalid_Index
        End If

        Dim READV As UInt16

        '
        ' general setup
        '
        CNT = 0
        ' Defaults are applied before any request, so every field the device does not report still
        ' has a defined value.
        Dest_Setup.SET_DEFAULT(Nothing)

        Dim CMD, ANS As String

        CMD = "H" & Chr(0) 'Get entry object
        ANS = ""
        If MyCOMM.SEND(CMD, ANS, 100, MyBUSADDRESS) = 0 Then
            If Len(ANS) >= 2 Then
                ' The start object comes from the second answer character, converted from the
                ' older call numbering with ObjectNr.ALLOFF as the second argument.
                Dest_Setup.StartObject = DMXfaceLIB.CallOldToObject(Asc(ANS(1)), ObjectNr.ALLOFF)
                Dest_Setup.ChangeBits += ClsSETUP.SetupBits.StartObject
            End If
        Else
            ERROR_MASK += ClsSETUP.SetupBits.StartObject
        End If
        '
        'Get Output values
        '
        Dim RXword As UInt16
        If MyCOMM.SEND("p" & Chr(0), ANS, 100, MyBUSADDRESS) = 0 Then
            ' A ten-character answer carries one byte per output in its first eight characters,
            ' and how each byte is read depends on the firmware version.
            If Len(ANS) = 10 Then

                If DMXFACEconsole.DMXface.Version < 5.12F Then
                    For CNT = 0 To 7
                        Dest_Setup.OutportToDMX(CNT) = Asc(ANS(CNT))
                    Next
                Else
                    ' From version 5.12, bit 7 of each byte is a flag stored as bit 15 of the
                    ' value, but only when the low seven bits are non-zero: byte 133 gives 5 +
                    ' 32768 = 32773, while byte 128 gives 0.
                    For CNT = 0 To 7
                        Dim II As Integer = Asc(ANS(CNT))
                        Dest_Setup.OutportToDMX(CNT) = II And 127
                        If Dest_Setup.OutportToDMX(CNT) > 0 Then
                            If (II And 128) Then
                                Dest_Setup.OutportToDMX(CNT) += 128 * 256
                            End If
                        End If
                    Next

                End If
            End If

            ' An eighteen-character answer carries two bytes per output, high byte first. The mask
            ' 34815 keeps bit 15 and bits 0 to 10, so bytes 128 and 5 give 32773.
            If Len(ANS) = 18 Then
                For CNT = 0 To 7
                    RXword = (Asc(ANS(CNT * 2)) << 8) + Asc(ANS(CNT * 2 + 1))
                    Dest_Setup.OutportToDMX(CNT) = RXword And 34815
                Next
            End If


            ' The section counts as read whenever the request succeeds, even if the answer matched
            ' neither length and the defaults stayed.
            Dest_Setup.ChangeBits += ClsSETUP.SetupBits.OutportToDMX
        Else
            ERROR_MASK += ClsSETUP.SetupBits.OutportToDMX

        End If


        'Trigger setup
        If MyCOMM.SEND("t" & Chr(0), ANS, 100, MyBUSADDRESS) = 0 Then
            If Len(ANS) >= 1 Then
                Dest_Setup.TriggerSetup = Asc(ANS) ' to set Trigger edge type
                If Dest_Setup.TriggerSetup = 255 Then Dest_Setup.TriggerSetup = 1 'for autodetect set "any transition" 
                Dest_Setup.ChangeBits += ClsSETUP.SetupBits.TriggerSetup
            End If
        Else
            ERROR_MASK += ClsSETUP.SetupBits.TriggerSetup
        End If

        ' The RGB section is only read when XRGB is set, so without it neither the change bit nor
        ' the error bit is recorded.
        If Me.XRGB Then
            'rgb start DMX
            READV = 0
            If MyCOMM.SEND("r" + Chr(0), ANS, 100, MyBUSADDRESS) = 0 Then
                If Len(ANS) > 0 Then
                    READV = Asc(ANS(0)) 'LSB address
                End If
                If Len(ANS) = 6 Then
                    ' Only a six-character answer carries the high address byte, in ANS(3): ANS(0)
                    ' = 18 and ANS(3) = 1 give 18 + 256 = 274 before DMXOLDtoOBJECT converts it.
                    READV = (READV + (Asc(ANS(3)) << 8))
                End If

                If Len(ANS) > 1 Then
                    ' The clock divider is two bytes, high first, in ANS(1) and ANS(2); SAVE_SETUP
                    ' writes it in the same order.
                    Dest_Setup.RGBclkDIVIDER = Asc(ANS(1)) * 256 + Asc(ANS(2))
                End If

                Dest_Setup.RGBstartDMX = DMXfaceLIB.DMXOLDtoOBJECT(READV)
                Dest_Setup.ChangeBits += ClsSETUP.SetupBits.RGBsetup
            Else
                ERROR_MASK += ClsSETUP.SetupBits.RGBsetup
            End If
        End If

        If MyCOMM.SEND("l" & Chr(0), ANS, 100, MyBUSADDRESS) = 0 Then
            If Len(ANS) >= 2 Then

                Dest_Setup.LEDgreen = Asc(ANS(0)) : Dest_Setup.LEDorange = Asc(ANS(1))
            End If
            ' Blue is optional, and the LED section is flagged as read even when the answer is too
            ' short to fill green and orange.
            If Len(ANS) >= 3 Then Dest_Setup.LEDblue = Asc(ANS(2))
            Dest_Setup.ChangeBits += ClsSETUP.SetupBits.LedSetup
            '
        Else
            ERROR_MASK += ClsSETUP.SetupBits.LedSetup

        End If

        ' DMXface name
        If MyCOMM.SEND("M" & Chr(0), ANS, 100, MyBUSADDRESS) = 0 Then
            ' The name is passed through REMOVE_CMD_REFLECT before it is stored.
            REMOVE_CMD_REFLECT(ANS)
            Dest_Setup.DMXfaceName = ANS
            Dest_Setup.ChangeBits += ClsSETUP.SetupBits.DMXfaceName

        Else
            ERROR_MASK += ClsSETUP.SetupBits.DMXfaceName
        End If

        If MyCOMM.SEND("J" & Chr(0), ANS, 200, MyBUSADDRESS) = 0 Then
            ' The bus address is requested with 200 rather than 100 as the third SEND argument and
            ' is taken from the first answer character.
            Dest_Setup.BUSaddress = Asc(ANS(0))
            Dest_Setup.ChangeBits += ClsSETUP.SetupBits.BUSaddress

        Else
            ERROR_MASK += ClsSETUP.SetupBits.BUSaddress

        End If

        '
        'Reading Terminal setup
        '
        'FIRST SERIAL PORT
        If MyCOMM.SEND("w" & Chr(0), ANS, 100, MyBUSADDRESS) = 0 Then
            ' Two characters give parity and baud. The mode, start and window fields are first
            ' reset to 0, so a short answer does not leave defaults in them.
            If Len(ANS) >= 2 Then
                Dest_Setup.SerialPort1_PARITY = Asc(ANS(0))
                Dest_Setup.SerialPort1_BAUD = Asc(ANS(1))
                Dest_Setup.SerialPort1_DMXSTART = 0
                Dest_Setup.SerialPort1_MODE = 0
                Dest_Setup.SerialPort1_DMX_WINDOW = 0
            End If
            If Len(ANS) >= 5 Then
                Dest_Setup.SerialPort1_MODE = Asc(ANS(2))
                Dest_Setup.SerialPort1_DMXSTART = Asc(ANS(3))
                Dest_Setup.SerialPort1_DMX_WINDOW = Asc(ANS(4))
            End If
            If Len(ANS) = 8 Then
                ' An eight-character answer adds the start address high byte: ANS(3) = 44 and
                ' ANS(5) = 1 give 44 + 256 = 300.
                Dest_Setup.SerialPort1_DMXSTART += Asc(ANS(5)) * 256
            End If
            Dest_Setup.ChangeBits += ClsSETUP.SetupBits.SerialPort1

        Else
            ERROR_MASK += ClsSETUP.SetupBits.SerialPort1

        End If

        'Second serial port
        If MyCOMM.SEND("w" & Chr(16), ANS, 100, MyBUSADDRESS) = 0 Then
            ' The second port is read with key 16, against 0 for the first, and unlike port 1 it
            ' needs at least five characters before any field is set.
            If Len(ANS) >= 5 Then
                Dest_Setup.SerialPort2_PARITY = Asc(ANS(0))
                Dest_Setup.SerialPort2_BAUD = Asc(ANS(1))
                Dest_Setup.SerialPort2_MODE = Asc(ANS(2))
                Dest_Setup.SerialPort2_DMXSTART = Asc(ANS(3))
                Dest_Setup.SerialPort2_DMX_WINDOW = Asc(ANS(4))
            End If
            If Len(ANS) = 8 Then
                Dest_Setup.SerialPort2_DMXSTART += Asc(ANS(5)) * 256
            End If
            Dest_Setup.ChangeBits += ClsSETUP.SetupBits.SerialPort2

        Else
            'opto DMX version for DALI compatibility
            If Me.DALI = 1 Then
                ' When the port-2 request fails, a device with DALI set is read with the "2"
                ' command instead; if that request also fails, no bit is recorded for port 2.
                If MyCOMM.SEND("2" & Chr(0), ANS, 100, MyBUSADDRESS) = 0 Then
                    Dest_Setup.SerialPort2_PARITY = 0
                    Dest_Setup.SerialPort2_BAUD = 0
                    Dest_Setup.SerialPort2_DMXSTART = Asc(ANS(0)) + 1   ' amazing, the old DALI command set used a 0 .. 63 addres range instead of 1 .. 64
                    ' The second byte packs the window in its low seven bits and the mode in bit
                    ' 7: 131 gives window 3 and DALI_SENDGROUP.
                    Dest_Setup.SerialPort2_DMX_WINDOW = Asc(ANS(1)) And 127
                    If Asc(ANS(1)) And 128 Then
                        Dest_Setup.SerialPort2_MODE = MODE.DALI_SENDGROUP
                    Else
                        Dest_Setup.SerialPort2_MODE = MODE.DALI_SENDCHANNEL
                    End If
                    Dest_Setup.ChangeBits += ClsSETUP.SetupBits.SerialPort2

                End If
            Else
                If MIDI = 1 Then
                    ' With MIDI set, the port is reported as MIDI mode with zeroed fields and
                    ' counted as read, with no further request.
                    Dest_Setup.SerialPort2_MODE = MODE.MIDI_MODE   ' miodi mode
                    Dest_Setup.SerialPort2_PARITY = 0
                    Dest_Setup.SerialPort2_BAUD = 0
                    Dest_Setup.SerialPort2_DMXSTART = 0
                    Dest_Setup.SerialPort2_DMX_WINDOW = 0
                    Dest_Setup.ChangeBits += ClsSETUP.SetupBits.SerialPort2

                Else
                    ERROR_MASK += ClsSETUP.SetupBits.SerialPort2
                End If
            End If

        End If
        '
        ' schedulers

        If LOAD_TASKS(Dest_Setup) = 0 Then
            ' LOAD_TASKS fills the scheduler part of Dest_Setup, and a return of 0 counts as
            ' success.
            Dest_Setup.ChangeBits += ClsSETUP.SetupBits.TASKS
        Else
            ERROR_MASK += ClsSETUP.SetupBits.TASKS
        End If

        'setup for active sends
        If MyCOMM.SEND(Chr(24) & Chr(0), ANS, 100, MyBUSADDRESS) = 0 Then
            If Len(ANS) >= 3 Then
                ' Three bytes hold mode, item and address, in the order SAVE_SETUP sends them
                ' back.
                Dest_Setup.ACTIVE_SEND_MODE = Asc(ANS(0))
                Dest_Setup.ACTIVE_SEND_ITEM = Asc(ANS(1))
                Dest_Setup.ACTIVE_SEND_ADR = Asc(ANS(2))
                Dest_Setup.ChangeBits += ClsSETUP.SetupBits.ActiveSend
            End If
        Else
            ERROR_MASK += ClsSETUP.SetupBits.ActiveSend
        End If

        ' The setup is marked loaded and unchanged even when some sections failed, so the returned
        ' mask is the only record of failures.
        Dest_Setup.setupLOADED = True
        Dest_Setup.HasChanged = False
        Return ERROR_MASK

    End Function

    ''' <summary>
    ''' Writes Source_Setup section by section. When OnlyChangeBits is False every section is sent;
    ''' otherwise only sections whose bit is in ChangeBits, such as those LOAD_SETUP managed to
    ''' read. Any non-zero SEND result adds that section's bit to the returned mask. Sections go out
    ''' in a fixed order with the bus address last, so every earlier write reaches the device at its
    ''' current address.
    ''' </summary>
    Public Function SAVE_SETUP(ByRef Source_Setup As ClsSETUP, Optional ByVal OnlyChangeBits As Boolean = False) As Integer     'return value : setup parts failing with error code
        Dim ERROR_MASK As Integer
        Dim Answer As String = ""
        Dim DATA As String
        Dim CNT As Integer

        If OfflineMode Then Return 0

        If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index


        ERROR_MASK = 0

        ' Not binds tighter than And, which binds tighter than Or, so the test is (Not
        ' OnlyChangeBits) Or (ChangeBits And bit), and any non-zero result counts as True.
        If Not OnlyChangeBits Or Source_Setup.ChangeBits And ClsSETUP.SetupBits.StartObject Then
            '
            ' Set Start object
            'entry object
            If Not DMXfaceLIB.ISofOBJECTS(Source_Setup.StartObject, DMXfaceLIB.ALLOW_SCENE_PROG_ALLOFF) Then 'DOT NOT OVERWRITE if start objct was kept if saved file was pre 5_5 DMXface file
                ' A start object outside the set ISofOBJECTS accepts with ALLOW_SCENE_PROG_ALLOFF
                ' is replaced by 4094 in Source_Setup itself, so the caller sees the changed
                ' value.
                Source_Setup.StartObject = 4094
            End If
            DATA = Chr(&H48) & Chr(&H1) & Chr(&H1) & Chr(DMXfaceLIB.OBJECTtoCALLold(Source_Setup.StartObject, 0))
            ' SEND returns 0 for OK, so in these If tests any non-zero result counts as a failure.
            If MyCOMM.SEND(DATA, Answer, 200, MyBUSADDRESS) Then
                'Not brower model:
                'Start sequence not enabled : probaly version before 5.03 

                ERROR_MASK += ClsSETUP.SetupBits.StartObject
            End If
        End If
        '
        'save outport to make DMX asignations
        ' save output connection list
        '
        If Not OnlyChangeBits Or Source_Setup.ChangeBits And ClsSETUP.SetupBits.OutportToDMX Then
            DATA = ""
            CNT = 0
            ' Builds the layout LOAD_SETUP parses: one raw byte per output before 5.12, one byte
            ' with bit 15 moved to bit 7 up to 5.14, and two bytes, high first, from 5.14.
            Do While CNT < 8
                Select Case DMXFACEconsole.DMXface.Version
                    Case Is < 5.12F
                        DATA = DATA + Chr(Source_Setup.OutportToDMX(CNT) And 255)
                    Case Is >= 5.14F
                        ' Mask 135 keeps bit 7 and bits 0 to 2 of the high byte, matching the
                        ' 34815 mask on load, so 32773 is sent as 128 and 5.
                        DATA = DATA + Chr((Source_Setup.OutportToDMX(CNT) >> 8) And 135)
                        DATA = DATA + Chr(Source_Setup.OutportToDMX(CNT) And 255)

                    Case Else

                        Dim II As Integer = Source_Setup.OutportToDMX(CNT) And 127
                        If II > 0 Then
                            ' This reverses the load: 32773 keeps 5 in the low seven bits and,
                            ' with bit 15 set, is sent as 133; a zero low part drops the flag.
                            If (Source_Setup.OutportToDMX(CNT) And 32768) Then   'lumos flag added for channel
                                II = II + 128
                            End If
                        End If
                        DATA = DATA + Chr(II)
                End Select

                CNT = CNT + 1
            Loop


            ' The current assignment is read first, and the write is skipped when the answer
            ' already starts with the same bytes; if that read fails, nothing is written and no
            ' error bit is set.
            If MyCOMM.SEND("p" & Chr(0), Answer, 100, MyBUSADDRESS) = 0 Then
                If Mid$(Answer, 1, Len(DATA)) <> DATA Then  'save if data changes
                    If MyCOMM.SEND("p" & Chr(1) & DATA, Answer, 200, MyBUSADDRESS) Then
                        'problem during save command
                        ERROR_MASK += ClsSETUP.SetupBits.OutportToDMX
                    End If
                End If
            End If

        End If

        '
        'write Trigger data
        If ((OnlyChangeBits = False) Or (Source_Setup.ChangeBits And ClsSETUP.SetupBits.TriggerSetup) <> 0) Then

            If Source_Setup.TriggerSetup >= 0 Then 'do not destroy if for any reason the user has not read Trigger value
                If MyCOMM.SEND("t" & Chr(1) & Chr(Source_Setup.TriggerSetup), Answer, 200, MyBUSADDRESS) Then
                    'problem during save command
                    ERROR_MASK += ClsSETUP.SetupBits.TriggerSetup

                End If
            End If
        End If

        '
        'Save RGB start
        If ((OnlyChangeBits = False) Or (Source_Setup.ChangeBits And ClsSETUP.SetupBits.RGBsetup) <> 0) Then
            Dim READV As Integer

            ' RGB data is only written when XRGB is set, so the change bit alone does not cause a
            ' write.
            If Me.XRGB Then

                READV = DMXfaceLIB.OBJECTtoDMXOLD(Source_Setup.RGBstartDMX)
                ' Bytes follow the read layout: address LSB, divider high, divider low, then
                ' address MSB, so a converted address of 274 goes out as 18, the divider, then 1.
                DATA = "r" & Chr(1)
                DATA += (Chr(READV And 255)) 'LSB
                DATA += Chr(Source_Setup.RGBclkDIVIDER >> 8) + Chr(Source_Setup.RGBclkDIVIDER And 255)
                DATA += Chr(READV >> 8) 'MSB
                If MyCOMM.SEND(DATA, Answer, 200, MyBUSADDRESS) Then
                    ERROR_MASK += ClsSETUP.SetupBits.RGBsetup
                    'problem during save command
                End If
            End If  ' XRGB

        End If

        '
        ' set LED brightness
        '
        If Not OnlyChangeBits Or Source_Setup.ChangeBits And ClsSETUP.SetupBits.LedSetup Then
            DATA = ""
            ' Each negative brightness is left out of the request.
            If Source_Setup.LEDgreen >= 0 Then
                DATA = Chr(Source_Setup.LEDgreen)
            End If

            If Source_Setup.LEDorange >= 0 Then
                DATA = DATA & Chr(Source_Setup.LEDorange)
            End If


            If Source_Setup.LEDblue >= 0 Then
                DATA = DATA & Chr(Source_Setup.LEDblue)
            End If


            ' The write needs at least two bytes, and a third byte is sent too when blue is
            ' present.
            If Len(DATA) >= 2 Then  'save green and orange only
                If MyCOMM.SEND("l" & Chr(1) & DATA, Answer, 200, MyBUSADDRESS) Then
                    ERROR_MASK += ClsSETUP.SetupBits.LedSetup
                End If
            End If
        End If
        '
        'set Name
        '
        If Not OnlyChangeBits Or Source_Setup.ChangeBits And ClsSETUP.SetupBits.DMXfaceName Then
            ' The name is taken from Source_Setup, and an empty
            ' name is sent as a single null character.
            If Source_Setup.DMXfaceName = "" Then Source_Setup.DMXfaceName = New String(vbNullChar, 1)
            If MyCOMM.SEND("M" & Chr(1) & Source_Setup.DMXfaceName, Answer, 200, MyBUSADDRESS) Then
                ERROR_MASK += ClsSETUP.SetupBits.DMXfaceName
            End If
        End If
        '
        'set serial port setup
        '
        If Not OnlyChangeBits Or Source_Setup.ChangeBits And ClsSETUP.SetupBits.SerialPort1 Then
            ' Six bytes in the read layout: parity, baud, mode, start LSB, window, start MSB, so a
            ' start of 300 goes out as 44 and 1.
            DATA = (Chr(Source_Setup.SerialPort1_PARITY)) + (Chr(Source_Setup.SerialPort1_BAUD))
            DATA = (DATA & Chr(Source_Setup.SerialPort1_MODE))
            DATA = (DATA & Chr(Source_Setup.SerialPort1_DMXSTART And 255)) 'LSB
            DATA = (DATA & Chr(Source_Setup.SerialPort1_DMX_WINDOW))
            DATA = (DATA & Chr(Source_Setup.SerialPort1_DMXSTART >> 8)) 'MSB

            Dim KEY0 As Integer = 1
            ' Write keys are the read keys plus one: 1 for the first port, which is read with 0,
            ' and 17 for the second, which is read with 16.
            If MyCOMM.SEND("w" & Chr(KEY0) & DATA, Answer, 200, MyBUSADDRESS) Then
                ERROR_MASK += ClsSETUP.SetupBits.SerialPort1
            End If
        End If
        '
        If Not OnlyChangeBits Or Source_Setup.ChangeBits And ClsSETUP.SetupBits.SerialPort2 Then
            DATA = (Chr(Source_Setup.SerialPort2_PARITY)) + (Chr(Source_Setup.SerialPort2_BAUD))
            DATA = (DATA & Chr(Source_Setup.SerialPort2_MODE))
            DATA = (DATA & Chr(Source_Setup.SerialPort2_DMXSTART And 255)) 'LSB
            DATA = (DATA & Chr(Source_Setup.SerialPort2_DMX_WINDOW))
            DATA = (DATA & Chr(Source_Setup.SerialPort2_DMXSTART >> 8)) 'MSB

            Dim KEY1 As Integer = 17
            If MyCOMM.SEND("w" & Chr(KEY1) & DATA, Answer, 200, MyBUSADDRESS) Then
                ERROR_MASK += ClsSETUP.SetupBits.SerialPort2
            End If
        End If
        '
        'save active send
        '
        If ((OnlyChangeBits = False) Or (Source_Setup.ChangeBits And ClsSETUP.SetupBits.ActiveSend)) AndAlso Source_Setup.ACTIVE_SEND_MODE >= 0 Then
            ' Sent only when ACTIVE_SEND_MODE is not negative, as three bytes in the order
            ' LOAD_SETUP reads them.
            DATA = Chr(24) & Chr(1) & Chr(Source_Setup.ACTIVE_SEND_MODE) & Chr(Source_Setup.ACTIVE_SEND_ITEM) & Chr(Source_Setup.ACTIVE_SEND_ADR)
            If MyCOMM.SEND(DATA, Answer, 200, MyBUSADDRESS) Then

                ERROR_MASK = ERROR_MASK + ClsSETUP.SetupBits.ActiveSend
            End If


        End If

        '
        'set Bus address
        '
        If Not OnlyChangeBits Or Source_Setup.ChangeBits And ClsSETUP.SetupBits.BUSaddress Then
            ' A negative address is never sent.
            If Source_Setup.BUSaddress >= 0 Then
                If MyCOMM.SEND("J" & Chr(1) & Chr(Source_Setup.BUSaddress), Answer, 200, MyBUSADDRESS) Then
                    ERROR_MASK += ClsSETUP.SetupBits.BUSaddress

                Else

                    ' After a successful change, later requests in this class go to the new
                    ' address, which is why the bus address is written last.
                    MyBUSADDRESS = Source_Setup.BUSaddress

                End If

            End If
        End If


        ' setupLOADED is set whatever the mask holds, while HasChanged and ChangeBits are left as
        ' they were.
        Source_Setup.setupLOADED = True

        Return ERROR_MASK
    End Function

End Class
