' Converts DMX scenes between the shared SCENE array and hex-text records, and converts fade
' times, timer fields, channel storage and channel texts between device revisions. Older records
' begin "SZN" (channel values, flags and settings) or "SZU" (channels from 224 upward as a bit
' mask plus values), and setup records begin "SZD"; each is followed by a 1-based scene number in
' four hex digits and a colon. Each reader mirrors the byte offsets of its writer, so a layout
' change must be made in both. The methods share SCENE, DMX_Channels, DMX_PRO_EDITION and the
' device Version, and they assume that SCENE and DMX_Channels are already sized.
Partial Public Class ClsDMXface

    Public Function CreateSZENEfromFILEstringOld(ByRef FILEstring As String, ByVal DMXCHofFILE As Integer, _
                                                 ByRef SCENEindex As Integer, ByVal VERSIONofFILE As Single) As COMM_ERRORS
        Dim MUSICORsoundCONTROL As Boolean = False
        Dim HEADERARRAY(), DATAARRAY() As Integer
        Dim DataSTRING As String

        HEADERARRAY = Nothing
        DATAARRAY = Nothing

        ' A string containing "SZN:" is refused at once, and "SZU" anywhere in it selects the
        ' music/sound layout instead of the normal one.
        If InStr(FILEstring, "SZN:") <> 0 Then
            Return COMM_ERRORS.Invalid_Index
        End If
        If InStr(FILEstring, "SZU") <> 0 Then
            MUSICORsoundCONTROL = True
        End If

        ' Characters 4 to 7 are the 1-based scene number in hex, so "SZN000A:…" gives 10;
        ' out-of-range numbers are refused, and the value is then made 0-based (9).
        SCENEindex = Val("&H" & Mid(FILEstring, 4, 4))
        If SCENEindex < 1 Or SCENEindex > SCENE.Length Then
            Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
        End If
        SCENEindex -= 1

        If MUSICORsoundCONTROL = False Then
            Try
                ' Data starts at character 9, after "SZNxxxx:"; the header holds two hex bytes per
                ' channel (value, then flag), so it is DMXCHofFILE*4 characters long and the
                ' settings bytes follow it.
                DataSTRING = Mid(FILEstring, 9, (DMXCHofFILE * 4))
                ARRAYfromHEXstring(DataSTRING, HEADERARRAY, DMX_LIMIT_SCENE * 2)
                DataSTRING = Mid(FILEstring, 9 + (DMXCHofFILE * 4))
                ARRAYfromHEXstring(DataSTRING, DATAARRAY, -1)
            Catch
                Return COMM_ERRORS.Invalid_DMX_Channel_Number
            End Try

            Try
                ' The scene is cleared before filling, so a failure caught below still returns
                ' with the scene cleared and partly loaded.
                SCENE(SCENEindex).Clear()
                With SCENE(SCENEindex)
                    For i As Integer = 0 To DMX_LIMIT_SCENE - 1
                        ' Header entries alternate value and flag, so channel i reads entries 2i
                        ' and 2i+1; a header shorter than DMX_LIMIT_SCENE*2 entries ends in the
                        ' INVALID_ARGS return.
                        .CHANNELvalue(i) = HEADERARRAY(i * 2)
                        .CHANNELflag(i) = HEADERARRAY(i * 2 + 1)
                    Next
                    ' The settings offsets match what CreateFILEstringfromSCENEold writes: entry 5
                    ' holds a timer call that is not read here, the hold time occupies 3 and 4,
                    ' the channel range occupies 13 to 16, and 17 to 24 are the reserved bytes.
                    .FADEtime = CONVERT_DMXfaceToFade10tel(DATAARRAY(0))
                    .OUTPORT1_mask = DATAARRAY(1)
                    .OUTPORT1_value = DATAARRAY(2)
                    .TIMERholdtime = ToWord(DATAARRAY, 3)
                    .TIMERnumber = DATAARRAY(6)
                    .TIMERaction = DATAARRAY(7)
                    .AUDIOtrigger = DATAARRAY(8)
                    .SEQUENCE_OBJECT = SEQUENCEOLDtoOBJECT(DATAARRAY(9))
                    .OUTPORT2_mask = DATAARRAY(10)
                    .OUTPORT2_value = DATAARRAY(11)
                    .BIG_SCENE_FLAGS = DATAARRAY(12)
                    ' Only 0 or 1 is kept; any larger flag value is read as 0.
                    If .BIG_SCENE_FLAGS > 1 Then
                        .BIG_SCENE_FLAGS = 0
                    End If
                    .DMXfirstCHANNEL = ToWord(DATAARRAY, 13)
                    .DMXlastCHANNEL = ToWord(DATAARRAY, 15)
                    .RESERVED = New Integer(7) {}
                    ' Files older than 5.21 do not carry a meaningful channel range, so both
                    ' bounds are reset to 0.
                    If VERSIONofFILE < 5.21F Then
                        .DMXfirstCHANNEL = 0
                        .DMXlastCHANNEL = 0
                    End If
                    ' The timer block (control, runs and calls from entry 27) is read only when
                    ' the record is long enough; otherwise the calls keep the state Clear() gave
                    ' them.
                    If DATAARRAY.Length >= (.TIMER_CALLS_LEN + 27) Then
                        .TIMER_CTRL = DATAARRAY(25)
                        .TIMER_RUNS = DATAARRAY(26)
                        .CLEAR_CALLS()
                        For i As Integer = 0 To .TIMER_CALLS_LEN - 1
                            .TIMER_CALL_OBJECTS(i) = CallOldToObject(DATAARRAY(27 + i), ObjectNr.NOTHNG)
                        Next
                    End If
                End With
            Catch
                Return COMM_ERRORS.INVALID_ARGS
            End Try
        ElseIf DMX_PRO_EDITION = True Then
            'PRO = versions
            Dim HEADERARRAYnew(), DATAARRAYnew() As Integer
            HEADERARRAYnew = Nothing
            DATAARRAYnew = Nothing
            ' Music records are read only in the PRO edition; in other editions they are skipped
            ' and OK is still returned. The header begins at character 41, after "SZUxxxx:" and 32
            ' fixed hex characters, and spans 128 hex characters (64 mask bytes), with channel
            ' values following from character 169.
            DataSTRING = Mid(FILEstring, 41, 128)
            ARRAYfromHEXstring(DataSTRING, HEADERARRAYnew, -1)
            DataSTRING = Mid(FILEstring, 169)
            ARRAYfromHEXstring(DataSTRING, DATAARRAYnew, -1)
            With SCENE(SCENEindex)
                Dim startx, CHANNELINcounter, DATAARRAYcounter As Integer

                CHANNELINcounter = 0
                startx = 1
                DATAARRAYcounter = 0
                ' Channel i uses bit startx of mask byte CHANNELINcounter, least significant bit
                ' first, and data byte i-224; for channel 233, that is byte 1, bit value 2, data
                ' entry 9.
                For i As Integer = 224 To DMX_Channels.Count - 1
                    .CHANNELflag(i) = 0
                    .CHANNELvalue(i) = 0
                    If HEADERARRAYnew(CHANNELINcounter) And startx Then
                        Try
                            .CHANNELflag(i) = 1
                            ' If the data is shorter than the channel range, the exception is
                            ' swallowed, leaving that channel flagged 1 with value 0.
                            .CHANNELvalue(i) = DATAARRAYnew(DATAARRAYcounter)
                        Catch
                        End Try
                    End If
                    DATAARRAYcounter += 1
                    startx <<= 1
                    If startx > 128 Then
                        startx = 1
                        CHANNELINcounter += 1
                    End If
                Next
            End With
        End If
        Return COMM_ERRORS.OK
    End Function
    Public Function CreateFILEstringfromSCENEold(ByRef SCENEindex As Integer, _
                                  Optional ByVal UPPERsceneAREA As Boolean = False) As String
        'convert SCENE ONLY TO SAVEFORMAT 
        CreateFILEstringfromSCENEold = ""
        ' SCENEindex is 0-based here and written as the 1-based number; normal scenes use the
        ' layout that CreateSZENEfromFILEstringOld reads, and the upper area uses the music
        ' layout.
        If UPPERsceneAREA = False Then
            'NORMAL SCENE ( NON MUSIC/AUDIO BASED )

            CreateFILEstringfromSCENEold = "SZN" & INTtoHEX16(SCENEindex + 1) '' scenenr start at 0 for array
            CreateFILEstringfromSCENEold += ":" ' false = record is not part of SCENEFILE
            For i As Integer = 0 To DMX_LIMIT_SCENE - 1
                ' Each channel up to DMX_LIMIT_SCENE adds its value, then its flag, as two hex
                ' digits each.
                CreateFILEstringfromSCENEold += BYTEtoHEX8(SCENE(SCENEindex).CHANNELvalue(i))
                CreateFILEstringfromSCENEold += BYTEtoHEX8(SCENE(SCENEindex).CHANNELflag(i))
            Next
            With SCENE(SCENEindex)
                ' Fade time is converted to the 4.x byte form by default, and the reader converts
                ' it back with the 5.x rule; both give byte 101–255 for longer fades.
                CreateFILEstringfromSCENEold += BYTEtoHEX8(CONVERT_FADE10telToDMXface(.FADEtime))
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.OUTPORT1_mask)
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.OUTPORT1_value)
                ' The hold time is split into a high byte followed by a low byte, at settings
                ' positions 3 and 4.
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.TIMERholdtime >> 8)
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.TIMERholdtime And 255)
                ' Position 5 carries the first timer call in the old call code; the reader skips
                ' this slot.
                CreateFILEstringfromSCENEold += BYTEtoHEX8(OBJECTtoCALLold(.TIMER_CALL_OBJECTS(0), 0))
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.TIMERnumber)
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.TIMERaction)
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.AUDIOtrigger)
                CreateFILEstringfromSCENEold += BYTEtoHEX8(OBJECTtoSEQENCEOLD(.SEQUENCE_OBJECT))
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.OUTPORT2_mask)
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.OUTPORT2_value)
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.BIG_SCENE_FLAGS)
                CreateFILEstringfromSCENEold += INTtoHEX16(.DMXfirstCHANNEL)
                CreateFILEstringfromSCENEold += INTtoHEX16(.DMXlastCHANNEL)
                ' The eight reserved entries fill positions 17 to 24, which puts the timer control
                ' at 25, the runs at 26 and the call list at 27, the offsets the reader expects.
                CreateFILEstringfromSCENEold += ARRAYtoHEXstring(.RESERVED, 8)
                'Contol TIMER data
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.TIMER_CTRL)
                CreateFILEstringfromSCENEold += BYTEtoHEX8(.TIMER_RUNS)
                ' Twenty call entries are written from TIMER_CALL_OBJECTS, so that array needs at
                ' least twenty elements.
                For i As Integer = 0 To 19
                    CreateFILEstringfromSCENEold += BYTEtoHEX8(OBJECTtoCALLold(.TIMER_CALL_OBJECTS(i), 0))
                Next
            End With
        Else
            CreateFILEstringfromSCENEold = "SZU" & INTtoHEX16(SCENEindex + 1) '' scenenr start at 0 for array
            ' The 32 fixed hex characters after the colon are the gap that the reader skips by
            ' starting its header at character 41.
            CreateFILEstringfromSCENEold += ":01000000000000000000000000000000" ' false = record is not part of SCENEFILE
            Dim indataHEADER As String = ""
            Dim mask_value As Integer = 1
            Dim DMXcontrolMask As Byte = 0
            Dim indataDATA As String = ""
            With SCENE(SCENEindex)
                ' Channels from 224 are packed one flag bit each, least significant bit first, and
                ' a mask byte is added after every eighth channel, while each channel also adds
                ' one raw value character.
                For i As Integer = 224 To DMX_Channels.Count - 1
                    If .CHANNELflag(i) Then
                        DMXcontrolMask = DMXcontrolMask Or mask_value
                    End If
                    indataDATA += Chr(.CHANNELvalue(i))
                    mask_value <<= 1
                    If mask_value > 128 Then
                        mask_value = 1
                        indataHEADER += Chr(DMXcontrolMask)
                        DMXcontrolMask = 0
                    End If
                Next
            End With
            ' The mask is padded with zero bytes to 64, so the hex header is always the 128
            ' characters the reader takes before the values.
            While (indataHEADER.Length < 64)
                indataHEADER += vbNullChar
            End While
            STRINGtoHEX(indataHEADER, CreateFILEstringfromSCENEold, True)
            STRINGtoHEX(indataDATA, CreateFILEstringfromSCENEold, True)
        End If
    End Function
    ''' <summary>
    ''' With ToScene given, that object is filled and SCENEindex is neither read nor set; otherwise
    ''' the 1-based number in characters 4 to 7 selects the SCENE entry, and 0 gives Invalid_Index.
    ''' </summary>
    Public Function CreateSceneFromSetupString(ByRef FILEstring As String, ByRef SCENEindex As Integer, Optional ByRef ToScene As ClsSCENE = Nothing, _
        Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        If Mid(FILEstring, 1, 3) <> "SZD" Then
            Return COMM_ERRORS.INVALID_ARGS
        End If
        Dim TargetScene As ClsSCENE
        If Not IsNothing(ToScene) Then
            TargetScene = ToScene ' its a imput parameter like by clsCSename.sceneEditor 
        Else
            SCENEindex = Val("&H" & Mid(FILEstring, 4, 4))
            SCENEindex -= 1
            If SCENEindex < 0 Then
                Return COMM_ERRORS.Invalid_Index
            End If
            If SCENEindex > SCENE.Length - 1 Then
                Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            End If
            TargetScene = SCENE(SCENEindex)
        End If
        ' The target is initialized before parsing, so any later error return leaves it reset, not
        ' unchanged.
        TargetScene.Initialize(DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL, -1)
        ' Text after a single ";" is split off, and FILEstring is rewritten to the data part for
        ' the caller. The text goes to SetupText when the caller passed one, or else, trimmed to
        ' 32 characters, to the scene name; strings with more than one ";" are parsed whole.
        If InStr(FILEstring, ";") Then
            Dim parts As String() = FILEstring.Split(";")
            If parts.Count = 2 Then
                FILEstring = parts(0)
                If Not IsNothing(SetupText) Then
                    SetupText = parts(1)
                Else
                    TargetScene.TEXT = FORMAT_OBJECT_TEXT(parts(1), False, 32) ' change textstring with length DefltSceneNameLen ( 32)
                End If
            End If
        End If
        Dim DATAARRAY() As Integer = Nothing
        Try
            ARRAYfromHEXstring(Mid(FILEstring, 9), DATAARRAY, -1)
        Catch
            Return COMM_ERRORS.Non_Expected_Data_Received
        End Try
        ' Data needs at least 110 entries to reach the channel flag bytes; channel values start at
        ' entry 238.
        If DATAARRAY.Length < 110 Then
            Return COMM_ERRORS.Non_Expected_Data_Received
        End If
        'import into existing scene
        With TargetScene
            ' Fade time is a word at 0, and the output ports are stored in reverse, port 4 at
            ' entries 2 and 3 and port 1 at entries 8 and 9, as CreateSetupStringFromScene writes
            ' them.
            .FADEtime = ToWord(DATAARRAY, 0)
            .OUTPORT1_mask = DATAARRAY(8)
            .OUTPORT1_value = DATAARRAY(9)
            .OUTPORT2_mask = DATAARRAY(6)
            .OUTPORT2_value = DATAARRAY(7)
            .OUTPORT3_mask = DATAARRAY(4)
            .OUTPORT3_value = DATAARRAY(5)
            .OUTPORT4_mask = DATAARRAY(2)
            .OUTPORT4_value = DATAARRAY(3)
            .DMXfirstCHANNEL = ToWord(DATAARRAY, 10)
            .DMXlastCHANNEL = ToWord(DATAARRAY, 12)
            .DMX_DEST = DATAARRAY(14)
            .DMX_reserved = DATAARRAY(15)
            .SEQUENCE_OBJECT = ToWord(DATAARRAY, 18)
            ' The first added call is read at the offset held in INTcalibration, which the writer
            ' uses for the same field.
            .ADD_CALL1 = ToWord(DATAARRAY, INTcalibration)
            .ADD_CALL2 = ToWord(DATAARRAY, 22)
            .ADD_CALL3 = ToWord(DATAARRAY, 24)
            .ADD_CALL4 = ToWord(DATAARRAY, 26)
            ' CONTROL TIMER
            .TIMERholdtime = ToWord(DATAARRAY, 28)
            .TIMERnumber = ToWord(DATAARRAY, 30)
            .TIMERaction = ToWord(DATAARRAY, 32)
            .AUDIOtrigger = DATAARRAY(34)

            .TIMER_CTRL = DATAARRAY(35)
            .TIMER_RUNS = ToWord(DATAARRAY, 36)
            ' Call objects are words at 38, 40, 42 and so on, two entries per call, so their count
            ' fixes how much room is left before entry 110.
            For i As Integer = 0 To .TIMER_CALL_OBJECTS.Length - 1
                Dim OBJECTIDX As Integer = 38 + (i * 2)
                .TIMER_CALL_OBJECTS(i) = ToWord(DATAARRAY, OBJECTIDX)
            Next
            ' Channel i takes its value from entry 238+i and its flag from bit i And 7 of entry
            ' 110+(i>>3); channel 10, for example, uses entry 111, bit value 4. Channels beyond
            ' the received data are set to 0 and unflagged.
            For i As Integer = 0 To .CHANNELflag.Count - 1
                If 238 + i < DATAARRAY.Length Then
                    .CHANNELvalue(i) = DATAARRAY(238 + i) ' VALUE1 of channel
                    Dim victim_byte As Integer = i >> 3 ' div 8 =3 
                    Dim victim_bit As Integer = 1 << (i And 7)
                    If DATAARRAY(110 + victim_byte) And victim_bit Then
                        .CHANNELflag(i) = 1
                    Else
                        .CHANNELflag(i) = 0
                    End If
                Else
                    .CHANNELvalue(i) = 0
                    .CHANNELflag(i) = 0
                End If
            Next
            ' HasChanged marks the scene as modified for whatever code watches it.
            .HasChanged = True
        End With
        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' SetDMX_FirstLast is called on the caller's scene object itself, because SourceScene refers
    ''' to the same instance, so its channel range may change as a side effect.
    ''' </summary>
    Public Function CreateSetupStringFromScene(ByRef FromScene As ClsSCENE, Optional ByVal WithText As Boolean = False) As String
        Dim SourceScene As ClsSCENE = FromScene
        SourceScene.SetDMX_FirstLast(DMX_PRO_EDITION)
        ' The array has 238 + DMXlastCHANNEL entries: fixed fields, call words, flag bytes from
        ' 110, then one value per channel from 238; unset entries stay 0.
        Dim DATAARRAY As Integer() = New Integer(237 + SourceScene.DMXlastCHANNEL) {}
        FromWord(DATAARRAY, 0, SourceScene.FADEtime)
        DATAARRAY(2) = SourceScene.OUTPORT4_mask
        DATAARRAY(3) = SourceScene.OUTPORT4_value
        DATAARRAY(4) = SourceScene.OUTPORT3_mask
        DATAARRAY(5) = SourceScene.OUTPORT3_value
        DATAARRAY(6) = SourceScene.OUTPORT2_mask
        DATAARRAY(7) = SourceScene.OUTPORT2_value
        DATAARRAY(8) = SourceScene.OUTPORT1_mask
        DATAARRAY(9) = SourceScene.OUTPORT1_value
        FromWord(DATAARRAY, 10, SourceScene.DMXfirstCHANNEL)
        FromWord(DATAARRAY, 12, SourceScene.DMXlastCHANNEL)
        DATAARRAY(14) = SourceScene.DMX_DEST
        FromWord(DATAARRAY, 18, SourceScene.SEQUENCE_OBJECT)
        FromWord(DATAARRAY, INTcalibration, SourceScene.ADD_CALL1)
        FromWord(DATAARRAY, 22, SourceScene.ADD_CALL2)
        FromWord(DATAARRAY, 24, SourceScene.ADD_CALL3)
        FromWord(DATAARRAY, 26, SourceScene.ADD_CALL4)
        ' CONTROL TIMER
        FromWord(DATAARRAY, 28, SourceScene.TIMERholdtime)
        FromWord(DATAARRAY, 30, SourceScene.TIMERnumber)
        FromWord(DATAARRAY, 32, SourceScene.TIMERaction)
        DATAARRAY(34) = SourceScene.AUDIOtrigger

        DATAARRAY(35) = SourceScene.TIMER_CTRL
        FromWord(DATAARRAY, 36, SourceScene.TIMER_RUNS)
        For i As Integer = 0 To SourceScene.TIMER_CALL_OBJECTS.Length - 1
            FromWord(DATAARRAY, 38 + (i * 2), SourceScene.TIMER_CALL_OBJECTS(i))
        Next
        ' Flags are added into zeroed bytes, so channel 10 adds 4 to entry 111; with
        ' DMXlastCHANNEL 12, entry 111 covers channels 8 to 11 and its upper four bits stay clear.
        For i As Integer = 0 To SourceScene.DMXlastCHANNEL - 1 ' include PARTIAL last bytes  ( 4 bits )
            DATAARRAY(238 + i) = SourceScene.CHANNELvalue(i)
            Dim target As Integer = (i >> 3) + 110 ' div  8 =2   8-15 = 1 , 16-23 = 2 ...etc.
            Dim WAARDE As Integer = 2 ^ (i And 7)  ' 1 2 4 8
            If SourceScene.CHANNELflag(i) Then
                DATAARRAY(target) += WAARDE
            End If
        Next
        Dim SceneSTRING As String
        ' The record number comes from the scene's own MyIndex plus one; the optional name is
        ' added after ";", in the form CreateSceneFromSetupString splits off.
        SceneSTRING = "SZD" & INTtoHEX16(FromScene.MyIndex + 1) & ":"
        SceneSTRING += ARRAYtoHEXstring(DATAARRAY, -1)
        If WithText Then
            SceneSTRING += ";" + FORMAT_OBJECT_TEXT(FromScene.TEXT, False, 32)
        End If
        Return SceneSTRING
    End Function
    ''' <summary>
    ''' The text is read as seconds and turned into positive tenths, with "2.5" giving 25. The upper
    ''' limit depends on the connected device: 12.5 s before version 4, 165 s before 5.5, and 600 s
    ''' from then on.
    ''' </summary>
    Public Sub GetFade10telByString(ByRef INDATA As String, ByRef FADEtime10tel As Integer)
        Dim fadetime As Single = ToSingle(INDATA, False)
        fadetime *= 10
        If fadetime < 0 Then fadetime *= -1 'make sure that its positive
        Select Case DMXFACEconsole.DMXface.Version
            Case Is < 4
                If fadetime > 125 Then fadetime = 125
            Case Is < 5.5
                If fadetime > 1650 Then fadetime = 1650
            Case Else
                If fadetime > 6000 Then fadetime = 6000
        End Select
        FADEtime10tel = fadetime ' remove ms
    End Sub
    ''' <summary>
    ''' Tenths up to 100 (10 s) are stored directly; longer fades are capped at 165 s and stored as
    ''' whole seconds plus 90. So "25" gives 250 tenths, then 25, then 115, and 165 s gives 255.
    ''' </summary>
    Public Sub GetFadeByte165ByString(ByRef INDATA As String, ByRef FADEtime16 As Integer)
        Dim fadetime As Single = ToSingle(INDATA, False)
        fadetime *= 10
        If fadetime < 0 Then fadetime *= -1 'make sure that its positive
        'RANGE 1
        If fadetime > 100 Then
            'RANGE 2
            If fadetime > 1650 Then
                fadetime = 1650
            End If
            fadetime /= 10
            FADEtime16 = fadetime
            FADEtime16 += 90
        Else
            'RANGE 1
            FADEtime16 = fadetime
        End If
        If FADEtime16 > 255 Then FADEtime16 = 255
    End Sub
    Public Function GetFadeStringFrom10tel(ByVal FADETIME As Integer) As String
        'up tel 100 = 10 
        Return Format(FADETIME / 10.0F, "0.0") & " Sec."
    End Function
    ''' <summary>
    ''' This reverses the byte form: 0–100 are tenths, so 55 shows as "5.5 Sec.", and above 100 the
    ''' value minus 90 is seconds, so 115 shows as "25 Sec.". Only results under 10 s keep a
    ''' decimal.
    ''' </summary>
    Public Function GetFadeStringFromByte165(ByVal FADETIME As Byte) As String
        Dim FADEstring As String
        Dim tempftime As Single

        tempftime = FADETIME
        If tempftime <= 100 Then
            tempftime /= 10.0
        Else
            tempftime -= 90
        End If
        If tempftime < 10 Then
            FADEstring = (Format(tempftime, "0.0")) & " Sec."
        Else
            FADEstring = (Format(tempftime, "0")) & " Sec."
        End If
        Return FADEstring
    End Function
    ''' <summary>
    ''' The default revision 5.3 selects the byte form: 0–100 stay as tenths, 101–255 become
    ''' (value-90)*10, so 115 gives 250, and above 255 gives 1650. Revisions below 4 halve the
    ''' value, and 5.5 or later only cap it at 6000.
    ''' </summary>
    Public Function CONVERT_DMXfaceToFade10tel(DMXfaceValue As Integer, Optional FromRevision As Single = 5.3F) As Integer
        Select Case FromRevision
            Case Is < 4
                DMXfaceValue /= 2.0
            Case Is < 5.5
                If DMXfaceValue <= 100 Then
                    '' do nothing
                ElseIf DMXfaceValue > 255 Then ' case HIGH RANGES
                    DMXfaceValue = 1650
                Else
                    DMXfaceValue -= 90
                    DMXfaceValue *= 10
                End If
            Case Else
                If DMXfaceValue > 6000 Then DMXfaceValue = 6000
        End Select
        Return DMXfaceValue
    End Function
    ''' <summary>
    ''' The default revision 4.0 selects the byte form: tenths up to 100 pass unchanged, while
    ''' longer fades are raised to at least 110, made into whole seconds plus 90 and capped at 255,
    ''' so 250 gives 115 and 105 gives 101. Below 4 the value is doubled, with a cap of 255.
    ''' </summary>
    Public Function CONVERT_FADE10telToDMXface(Fade10tel As Integer, Optional ToRevision As Single = 4.0F) As Integer
        Select Case ToRevision
            Case Is < 4
                Fade10tel *= 2
                If (Fade10tel > 255) Then Fade10tel = 255
                Return Fade10tel
            Case Is < 5.5
                If Fade10tel <= 100 Then
                Else
                    If Fade10tel < 110 Then
                        Fade10tel = 110
                    End If
                    Fade10tel /= 10.0
                    Fade10tel += 90
                    If (Fade10tel > 255) Then Fade10tel = 255
                End If
                Return Fade10tel
            Case Else
                If Fade10tel > 6000 Then Fade10tel = 6000
                Return Fade10tel
        End Select
    End Function
    ''' <summary>
    ''' Up to 5.02 the timer number is a bit position and the action is 0 (none), 1 or another code.
    ''' From 5.03 the timer number is a bit mask, and the action holds the same mask when the action
    ''' was 1. For example, timer 3 with action 1 becomes number 8 and action 8.
    ''' </summary>
    Public Function CONVERT_TIMER(ByVal SCENEindex As Integer, fromREVSISION As Single, toREVISION As Single) As COMM_ERRORS
        Select Case fromREVSISION
            Case 0 To 5.02
                If toREVISION >= 5.03F Then
                    With SCENE(SCENEindex)
                        Select Case .TIMERaction
                            Case 0
                                .TIMERnumber = 0
                            Case 1
                                .TIMERnumber = ((2 ^ (.TIMERnumber)))
                                .TIMERaction = .TIMERnumber
                            Case Else
                                .TIMERaction = 0
                                .TIMERnumber = ((2 ^ (.TIMERnumber)))
                        End Select
                    End With
                End If
            Case Else
                ' Going back to the older form, the lowest set bit among bits 0 to 7 becomes the
                ' timer number. The action becomes 1 when it came from the action mask and 2 when
                ' it came from the number mask, so number 8 with action 8 becomes number 3 with
                ' action 1.
                If toREVISION < 5.03F Then
                    With SCENE(SCENEindex)
                        If .TIMERnumber = 0 Then
                            .TIMERnumber = 0
                            .TIMERaction = 0
                        Else
                            If .TIMERaction > 0 Then
                                For I As Integer = 0 To 7
                                    If ((2 ^ I) And .TIMERaction) <> 0 Then
                                        .TIMERnumber = I
                                        .TIMERaction = 1
                                        Exit For
                                    End If
                                Next
                            Else
                                .TIMERaction = 0
                                For I As Integer = 0 To 7
                                    If ((2 ^ I) And .TIMERnumber) <> 0 Then
                                        .TIMERnumber = I
                                        .TIMERaction = 2
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End With
                End If
        End Select
        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' A scene counts as free when its name is empty; the result is the 1-based number of the first
    ''' free scene, or -1 when every scene has a name.
    ''' </summary>
    Public Function GetFreeSceneNUMBER() As Integer
        For i As Integer = 0 To SCENE.Count - 1
            If SCENE(i).TEXT = "" Then
                Return i + 1 ' 1 based nr
            End If
        Next
        Return -1 'reg not free
    End Function
    ''' <summary>
    ''' All existing channel objects are replaced with new ones, each initialized with its own
    ''' 0-based index, so any earlier channel settings are lost.
    ''' </summary>
    Public Function DMX_RESIZE(NRofCHANNELS As Integer) As COMM_ERRORS
        'Return errorcode
        ReDim DMX_Channels(NRofCHANNELS - 1)
        For i As Integer = 0 To NRofCHANNELS - 1
            DMX_Channels(i) = New ClsDMXchannel
            DMX_Channels(i).INITIALIZE(i)
        Next
        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' load all texts of the dmxObjects ( for E2prom )
    ''' </summary>
    Public Function LOAD_DMX_TEXTS() As COMM_ERRORS
        ' Offline, nothing is loaded and OK is returned; without a communication object the call
        ' fails with Invalid_Index.
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        ' From 5.5 every text comes in one bulk load. Version 5.4 reads two pages, the one at
        ' &HB800 for the first 256 channels and the one at &HB820 for the channels from 256 on,
        ' and stops at the first page error.
        If Version >= 5.5 Then
            Return LOAD_ALL_OBJECT_TEXTS(8192, DMX_Channels)
        End If
        If Version >= 5.4 Then
            Dim pageError As COMM_ERRORS = LOAD_TEXTPAGE_OBJECT(&HB800US, DMX_Channels, 0, 256, Nothing)
            If pageError <> COMM_ERRORS.OK Then Return pageError
            Return LOAD_TEXTPAGE_OBJECT(&HB820US, DMX_Channels, 256, -1, Nothing)
        End If

        Dim INCOMINGDATA As String = ""
        'load old style
        Dim errorcode As COMM_ERRORS
        Dim startSDATAfile As Integer = 0
        Dim startTEXTfile As Integer = 256
        ' Older devices send four channel texts per page, so DMX_LIMIT_TOTAL/4 pages are
        ' requested. Pages 0 to 63 use a one-byte number after "F", and later pages use a two-byte
        ' number starting at 256, so page 64 sends "F" & Chr(1) & Chr(0).
        Dim X As Integer = (DMX_LIMIT_TOTAL >> 2) - 1
        For i As Integer = 0 To X
            If i < 64 Then
                errorcode = MyCOMM.SEND("F" & Chr(i + startSDATAfile), INCOMINGDATA, 250, MyBUSADDRESS)
            Else
                Dim RESPcmd As Integer = (i - 64) + startTEXTfile
                errorcode = MyCOMM.SEND("F" & Chr(RESPcmd >> 8) & Chr(RESPcmd And 255), INCOMINGDATA, 250, _
                                        MyBUSADDRESS)
            End If
            ' A successful reply shorter than 128 characters is skipped without error, and its
            ' four channels keep their old texts.
            If errorcode = 0 Then ' error code OK
                If INCOMINGDATA.Length >= 128 Then
                    SPLITtextPAGE(INCOMINGDATA, DMX_Channels, i * 4)
                End If
            Else
                ' The first failed request stops the loop, and any pages already applied stay in
                ' DMX_Channels.
                Return errorcode
            End If
        Next

        Return COMM_ERRORS.OK
    End Function
End Class
