' Moves scene data between the local SCENE array and the processor reached through MyCOMM, in both
' directions. The wire format depends on Version. Older firmware uses a character-per-byte "S"
' packet of channel value/flag pairs, plus an optional extension block for channels from 224
' upward. Firmware 5.5 and later uses a fixed binary object layout with a flag bitmap at byte 110
' and channel values from byte 238. Scene texts travel in pages of four 32-character entries on
' old firmware, or go through the object text helpers on newer firmware. In OfflineMode no method
' contacts the device, and the scene-data save paths clear HasChanged as if the save had happened.
Imports System.Text
Imports VelvaLin.COMM_ERRORS


Partial Public Class ClsDMXface

    Public Function SAVE_SCENE(ByVal Index As Integer) As COMM_ERRORS
        If Index >= SCENE.Length Or Index < 0 Then Return INVALID_INDEX
        If OfflineMode Then
            SCENE(Index).HasChanged = False 'Emulate saving of scene and flag has to be reset 
            Return OK
        End If
        If IsNothing(MyCOMM) Then Return INVALID_INDEX
        ' Firmware 5.5 and later takes the object format, so everything below builds the legacy
        ' "S" packet.
        If Version >= 5.5 Then Return Save_Scene_Object(Index)
        Dim RESULT As COMM_ERRORS
        Dim SCENEDATAin As String = ""
        Dim SCENEDATAout As String = ""
        Dim processed As Integer

        With SCENE(Index)
            ' This runs before DMXfirstCHANNEL and DMXlastCHANNEL are serialized further down.
            .SetDMX_FirstLast(DMX_PRO_EDITION)
            ' The scene number on the wire is one-based, so Index 0 is sent as Chr(1).
            SCENEDATAout = "S" & Chr(Index + 1)

            'Get the flags and values in string format including the fadetime
            For processed = 0 To DMX_LIMIT_SCENE - 1
                ' Every channel below DMX_LIMIT_SCENE takes exactly two characters, the value
                ' followed by 1 when flagged, so an unflagged channel is sent as value 0 and flag
                ' 0.
                If .CHANNELflag(processed) = 1 Then
                    SCENEDATAout += Chr(.CHANNELvalue(processed)) & Chr(1)
                Else
                    SCENEDATAout += vbNullChar & vbNullChar
                End If
            Next
            ' The fade time is converted using the console's firmware version.
            SCENEDATAout += Chr(CONVERT_FADE10telToDMXface(.FADEtime, DMXFACEconsole.DMXface.Version))
            SCENEDATAout += Chr(.OUTPORT1_mask)
            SCENEDATAout += Chr(.OUTPORT1_value)
            ' Sixteen-bit fields are sent high byte first, so a hold time of 300 becomes Chr(1)
            ' followed by Chr(44).
            SCENEDATAout += Chr(.TIMERholdtime >> 8) & Chr(.TIMERholdtime And &HFF)
            ' The first timer call object is converted here and again in the loop below, so it
            ' appears twice in the packet.
            SCENEDATAout += Chr(OBJECTtoCALLold(.TIMER_CALL_OBJECTS(0), 0))
            SCENEDATAout += Chr(.TIMERnumber)
            SCENEDATAout += Chr(.TIMERaction)
            SCENEDATAout += Chr(.AUDIOtrigger)
            SCENEDATAout += Chr(OBJECTtoSEQENCEOLD(.SEQUENCE_OBJECT))
            SCENEDATAout += Chr(.OUTPORT2_mask)
            SCENEDATAout += Chr(.OUTPORT2_value)
            SCENEDATAout += Chr(.BIG_SCENE_FLAGS)
            SCENEDATAout += Chr(.DMXfirstCHANNEL >> 8) & Chr(.DMXfirstCHANNEL And &HFF)
            SCENEDATAout += Chr(.DMXlastCHANNEL >> 8) & Chr(.DMXlastCHANNEL And &HFF)
            SCENEDATAout += ARRAYtoSTRING(.RESERVED, 0, 8, 8)
            SCENEDATAout += Chr(.TIMER_CTRL)
            SCENEDATAout += Chr(.TIMER_RUNS)

            'Adding timer call objects
            For processed = 0 To 19
                SCENEDATAout += (Chr(OBJECTtoCALLold(.TIMER_CALL_OBJECTS(processed), 0)))
            Next
            ' A single null character closes the packet after the twenty call objects.
            SCENEDATAout += vbNullChar
            RESULT = MyCOMM.SEND(SCENEDATAout, SCENEDATAin, 500, MyBUSADDRESS)

            ' On failure the big-scene block is not sent and HasChanged stays set, so the scene is
            ' still marked unsaved.
            If RESULT <> COMM_ERRORS.OK Then Return RESULT

            'store big scene values
            If .BIG_SCENE_FLAGS = 1 Then
                ' The extension packet reuses the "S" command with scene byte 0, then Chr(2), the
                ' one-based scene number and Chr(1), padded with 15 nulls before the bitmap and
                ' values.
                SCENEDATAout = "S" & vbNullChar & Chr(2) & Chr(Index + 1) & Chr(1) & New String(vbNullChar, 15)
                SCENEDATAout += SCENE_CREATE_FLAGS_AND_DATA(Index + 1)
                RESULT = MyCOMM.SEND(SCENEDATAout, SCENEDATAin, 500, MyBUSADDRESS)
            End If

            'RESET changed flag
            .HasChanged = False
            ' Returns the result of the extension send when it ran, otherwise the result of the
            ' first send; HasChanged is cleared either way.
            Return RESULT
        End With
    End Function


    ''' <summary>
    ''' Builds the extension block for channels 224 to DMX_LIMIT_TOTAL-1. The block is a flag bitmap
    ''' padded to 48 bytes, followed by one value byte per channel. SceneNR is one-based.
    ''' </summary>
    Private Function SCENE_CREATE_FLAGS_AND_DATA(ByVal SceneNR As Integer) As String
        Dim flags As String = "" ' byte list
        Dim BitFLag As Integer = 1
        Dim bval As Byte = 0

        If SceneNR > SCENE.Count Or SceneNR < 1 Then Return INVALID_INDEX
        SceneNR -= 1

        For i = 224 To DMX_LIMIT_TOTAL - 1 ' use bits for the channels above 224 of dmx universe
            ' Flags fill each byte from the lowest bit upward, so channel 226 sets value 4 in the
            ' first bitmap byte.
            If SCENE(SceneNR).CHANNELflag(i) Then bval = CByte(bval Or BitFLag)
            BitFLag <<= 1
            If BitFLag = 256 Then
                BitFLag = 1
                flags &= Chr(bval)
                bval = 0
            End If
        Next
        ' Padding the bitmap to 48 bytes puts the value bytes at a fixed position, which
        ' SCENE_READ_FLAGS_AND_DATA relies on when it reads values 48 characters after the bitmap
        ' start.
        Do Until flags.Length >= 48 : flags &= vbNullChar : Loop

        'then add the values of the channels above 224
        For i = 224 To DMX_LIMIT_TOTAL - 1 ' use bytes for last channels of dmx universe
            flags &= Chr(SCENE(SceneNR).CHANNELvalue(i))
        Next
        Return flags

    End Function

    ''' <summary>
    ''' Parses an extension block laid out as SCENE_CREATE_FLAGS_AND_DATA builds it, counting from
    ''' the start of the received string. The marker is at position 1, the bitmap starts at 17 and
    ''' the values start at 65.
    ''' </summary>
    Private Function SCENE_READ_FLAGS_AND_DATA(ByVal SceneNR As Integer, ByVal SCENEDATA As String) As COMM_ERRORS
        ' The minimum length covers one value byte per upper channel starting at position 65.
        If SCENEDATA.Length < 65 + DMX_LIMIT_TOTAL - 224 Then Return INVALID_PARAMETER
        If SceneNR > SCENE.Count Or SceneNR < 1 Then Return INVALID_INDEX

        SceneNR -= 1


        ' Upper channels are cleared first, so a block without extension data leaves them all
        ' unflagged.
        For i = 224 To DMX_LIMIT_TOTAL - 1
            SCENE(SceneNR).CHANNELflag(i) = 0
            SCENE(SceneNR).CHANNELvalue(i) = 0
        Next

        ' When the marker is not 1, no extension data is present and the cleared channels are
        ' kept.
        If Asc(SCENEDATA(1)) <> 1 Then
            Return OK 'OK
        Else

            Dim F As Integer = 1
            Dim D As Integer = 17
            Dim V As Integer = 65
            For i = 224 To DMX_LIMIT_TOTAL - 1
                ' After eight channels F wraps to 1 and D moves on, so channel 233 is tested
                ' against bit 1 of position 18.
                If (Asc(SCENEDATA(D)) And F) <> 0 Then
                    SCENE(SceneNR).CHANNELflag(i) = 1
                    SCENE(SceneNR).CHANNELvalue(i) = Asc(SCENEDATA(V))
                End If

                F = F << 1
                If F = 256 Then
                    F = 1
                    D += 1
                End If
                ' V advances for every channel, flagged or not, so each value is found by its
                ' position.
                V += 1
            Next
            Return OK
        End If
    End Function

    ''' <summary>
    ''' Requests a scene object with "(" and Chr(160), followed by the 16-bit scene index high byte
    ''' first. It decodes the reply into FromScene at the same byte offsets that Save_Scene_Object
    ''' writes.
    ''' </summary>
    Public Function Load_Scene_Object(ByVal FromScene As ClsSCENE, Optional ByVal CopyToCurrentScene As Boolean = False) As COMM_ERRORS

        Dim Len As Integer

        Dim COMMAND As String
        Dim RESPONSE As String = ""

        If IsNothing(FromScene) Then
            Return INVALID_INDEX
        End If
        If OfflineMode Then Return OK
        If IsNothing(MyCOMM) Then Return INVALID_INDEX
        With FromScene
            Dim INT2 As UShort = CUShort(.MyIndex)
            COMMAND = "(" & Chr(160) & Chr(INT2 >> 8) & Chr(INT2 And &HFF) ' command <INT_1
            Dim R As COMM_ERRORS

            R = MyCOMM.SEND(COMMAND, RESPONSE, 500, MyBUSADDRESS)

            If R <> OK Then
                Return R
            End If

            ' The first four response characters are skipped as a header, and at least 110 data
            ' bytes must follow so the flag bitmap at offset 110 can be reached.
            Len = 4
            If RESPONSE.Length < Len + 110 Then Return NON_EXPECTED_DATA_RECEIVED


            ' Characters are turned back into bytes with the current ANSI code page, the same
            ' encoding Save_Scene_Object uses to build its command string.
            Dim DATARCV() As Byte = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(RESPONSE.ToCharArray(), Len, RESPONSE.Length - Len)


            If DATARCV.Length < 78 Then Return NON_EXPECTED_DATA_RECEIVED


            ' Clear runs first, so fields not present in the reply keep their cleared state.
            .Clear()
            .FADEtime = DATARCV(0)
            ' The fade time is assembled high byte first from offsets 0 and 1.
            .FADEtime = (.FADEtime << 8) + DATARCV(1)
            ' Output ports are stored in reverse order, with port 4 at offsets 2 and 3 and port 1
            ' at offsets 8 and 9.
            .OUTPORT1_mask = DATARCV(8)
            .OUTPORT1_value = DATARCV(9)
            .OUTPORT2_mask = DATARCV(6)
            .OUTPORT2_value = DATARCV(7)
            .OUTPORT3_mask = DATARCV(4)
            .OUTPORT3_value = DATARCV(5)
            .OUTPORT4_mask = DATARCV(2)
            .OUTPORT4_value = DATARCV(3)

            .DMXfirstCHANNEL = ToWord(DATARCV, 10)
            .DMXlastCHANNEL = ToWord(DATARCV, 12)
            .DMX_DEST = DATARCV(14)
            .DMX_reserved = DATARCV(15)

            .SEQUENCE_OBJECT = ToWord(DATARCV, 18)
            .ADD_CALL1 = ToWord(DATARCV, 20)
            .ADD_CALL2 = ToWord(DATARCV, 22)
            .ADD_CALL3 = ToWord(DATARCV, 24)
            .ADD_CALL4 = ToWord(DATARCV, 26)
            .TIMERholdtime = ToWord(DATARCV, 28)
            .TIMERnumber = ToWord(DATARCV, 30)
            .TIMERaction = ToWord(DATARCV, 32)
            .AUDIOtrigger = DATARCV(34)
            .TIMER_CTRL = DATARCV(35)
            .TIMER_RUNS = ToWord(DATARCV, 36)
            For i = 0 To .TIMER_CALL_OBJECTS.Length - 1
                Dim offset As Integer = 38 + i * 2
                .TIMER_CALL_OBJECTS(i) = ToWord(DATARCV, offset)
            Next

            For i = 0 To .CHANNELflag.Count - 1
                ' Values start at offset 238, and channels beyond the end of the reply get value 0
                ' and no flag.
                If 238 + i < DATARCV.Length Then
                    .CHANNELvalue(i) = DATARCV(238 + i)

                    ' Channel i's flag is bit i mod 8 of byte 110 + i \ 8, so channel 10 is mask 4
                    ' in byte 111.
                    Dim BYTENR As Integer = (i >> 3) + 110
                    Dim MASK As Integer = (1 << (i And 7))
                    If (DATARCV(BYTENR) And MASK) <> 0 Then
                        .CHANNELflag(i) = 1
                    Else
                        .CHANNELflag(i) = 0
                    End If
                Else
                    .CHANNELvalue(i) = 0
                    .CHANNELflag(i) = 0
                End If
            Next

            .HasChanged = False


            ' The copy happens after decoding and the flag reset, so the current scene receives
            ' the freshly loaded data.
            If CopyToCurrentScene Then COPY_SCENE(FromScene, currentSCENE)
        End With

        Return OK
    End Function

    ''' <summary>
    ''' All DATA of scene will be sent to Processor via force of HOST
    ''' </summary>
    ''' <param name="SceneIndex">Indicates scene index</param>
    ''' <returns>COMM_ERRORS returned</returns>
    ''' <remarks></remarks>
    Public Function Save_Scene_Object(ByVal SceneIndex As Integer) As COMM_ERRORS
        ' SceneIndex is zero-based and is sent unchanged as the object number.
        If SceneIndex < 0 Or SceneIndex > SCENE.Length - 1 Then Return INVALID_ARGS
        Dim response As COMM_ERRORS
        If OfflineMode Then
            SCENE(SceneIndex).HasChanged = False 'Emulate saving of scene thus flag has to be reset 
            Return OK
        End If

        If IsNothing(MyCOMM) Then Return INVALID_INDEX
        Dim Data As String = ""

        With SCENE(SceneIndex)
            .SetDMX_FirstLast(DMX_PRO_EDITION)


            ' The buffer runs up to index 237 + DMXlastCHANNEL, which leaves room for the value
            ' bytes of channels 0 to DMXlastCHANNEL-1 at 238 + I.
            Dim DATAout(237 + .DMXlastCHANNEL) As Byte
            FromWord(DATAout, 0, CUShort(.FADEtime))
            DATAout(2) = CByte(.OUTPORT4_mask)
            DATAout(3) = CByte(.OUTPORT4_value)
            DATAout(4) = CByte(.OUTPORT3_mask)
            DATAout(5) = CByte(.OUTPORT3_value)
            DATAout(6) = CByte(.OUTPORT2_mask)
            DATAout(7) = CByte(.OUTPORT2_value)
            DATAout(8) = CByte(.OUTPORT1_mask)
            DATAout(9) = CByte(.OUTPORT1_value)

            FromWord(DATAout, 10, CUShort(.DMXfirstCHANNEL))
            FromWord(DATAout, 12, CUShort(.DMXlastCHANNEL))
            DATAout(14) = .DMX_DEST
            FromWord(DATAout, 18, .SEQUENCE_OBJECT)  ' SEQUENCE" Field
            FromWord(DATAout, 20, .ADD_CALL1)  ' ADD CALL
            FromWord(DATAout, 22, .ADD_CALL2)  ' ADD CALL
            FromWord(DATAout, 24, .ADD_CALL3)  ' ADD CALL
            FromWord(DATAout, 26, .ADD_CALL4)  ' ADD CALL
            FromWord(DATAout, 28, CUShort(.TIMERholdtime))
            FromWord(DATAout, 30, CUShort(.TIMERnumber))
            FromWord(DATAout, 32, CUShort(.TIMERaction))

            DATAout(34) = CByte(.AUDIOtrigger)
            DATAout(35) = CByte(.TIMER_CTRL)
            FromWord(DATAout, 36, CUShort(.TIMER_RUNS))
            For i = 0 To .TIMER_CALL_OBJECTS.Length - 1
                FromWord(DATAout, 38 + i * 2, .TIMER_CALL_OBJECTS(i))
            Next

            ' Only channels below DMXlastCHANNEL are written, and unflagged ones stay 0 in both
            ' the bitmap and the value area.
            For I = 0 To .DMXlastCHANNEL - 1
                Dim BYTENR As Integer = (I >> 3) + 110
                Dim MASK As Integer = 0
                If .CHANNELflag(I) Then
                    ' For I = 13 the mask is 2^5 = 32, added to byte 111.
                    MASK = CInt(2 ^ (I And 7))
                    DATAout(238 + I) = CByte(.CHANNELvalue(I))
                    ' Each bit is added once per channel into a zeroed byte, so the addition works
                    ' like a bitwise Or.
                    DATAout(BYTENR) += CByte(MASK)
                End If
            Next

            Dim IDX As UShort = CUShort(SceneIndex)
            ' The ")" command pairs with the "(" request in Load_Scene_Object and uses the same
            ' index and header layout.
            Dim COMMAND As String = ")" & Chr(160) & Chr(IDX >> 8) & Chr(IDX And &HFF)
            COMMAND += System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetString(DATAout)
            response = MyCOMM.SEND(COMMAND, Data, 500, MyBUSADDRESS)
            ' HasChanged is cleared only when the processor accepted the data.
            If response = COMM_ERRORS.OK Then .HasChanged = False
            Return response

        End With
    End Function

    ''' <summary>
    ''' Fills fade time, sequence, timer and audio fields for every scene from "c" requests. A
    ''' single reply may hold several 9-byte records, which are consumed in order while the scene
    ''' index advances.
    ''' </summary>
    Public Function LOAD_SCENE_CONTROLDATA() As COMM_ERRORS

        If OfflineMode Then Return OK
        If IsNothing(MyCOMM) Then Return INVALID_INDEX

        Dim RESPONSE As String = ""

        Dim index As Integer = 0
        ' Once a long reply has been seen, this flag stays set for all later requests.
        Dim big_scene_flags As Boolean = False 'not vailable actually
        Do While index < SCENE.Count

            Dim result As COMM_ERRORS
            result = MyCOMM.SEND("c" & Chr(index), RESPONSE, 250, MyBUSADDRESS)
            If result <> COMM_ERRORS.OK Then Return result
            If Len(RESPONSE) < 9 Then Return NON_EXPECTED_DATA_RECEIVED

            'check complete dataset is received
            If RESPONSE.Length >= 324 Then big_scene_flags = True

            ' Each record is 9 bytes, and byte 2 is not read.
            Do While Len(RESPONSE) >= 9 ' at least 9 bytes needed for reading scene data
                ' The fade time is always decoded as firmware 5.3 here, whatever the connected
                ' version.
                SCENE(index).FADEtime = CONVERT_DMXfaceToFade10tel(Asc(RESPONSE(0)), 5.3)
                If big_scene_flags Then
                    SCENE(index).SEQUENCE_OBJECT = SEQUENCEOLDtoOBJECT(CByte(Asc(RESPONSE(1))))
                End If
                SCENE(index).TIMERholdtime = (Asc(RESPONSE(3)) << 8) + Asc(RESPONSE(4))
                SCENE(index).TIMER_CALL_OBJECTS(0) = CUShort(CallOldToObject(Asc(RESPONSE(5)), ObjectNr.NOTHNG))
                SCENE(index).TIMERnumber = Asc(RESPONSE(6))
                SCENE(index).TIMERaction = Asc(RESPONSE(7))
                SCENE(index).AUDIOtrigger = Asc(RESPONSE(8))
                ' Mid is one-based, so starting at 10 drops the nine bytes just consumed.
                RESPONSE = Mid(RESPONSE, 9 + 1 + 0) ' Data is received - shift buffer left

                index += 1
                ' A leftover shorter than 9 bytes ends the inner loop, and the next request starts
                ' at the current index.
                If index >= SCENE.Count Then Return OK
            Loop

        Loop

        Return OK

    End Function


    ''' <summary>
    ''' Just send the lines with Text without update the :
    ''' H1._LoadText
    ''' H0._ShowText
    ''' command via the USB connection
    ''' </summary>
    Public Function SAVE_SCENE_TEXT(ByVal SCENEindex As Integer, ByVal newTEXT As String) As COMM_ERRORS
        ' The text is formatted to 32 characters before it is stored, in both offline and online
        ' mode.
        newTEXT = FORMAT_OBJECT_TEXT(newTEXT, False, 32)
        If OfflineMode Then
            SCENE(SCENEindex).TEXT = newTEXT
            Return OK
        End If

        Dim RESPONSE As String = ""
        If IsNothing(MyCOMM) Then Return INVALID_INDEX
        SCENE(SCENEindex).TEXT = newTEXT

        If Version >= 5.4 Then
            ' On 5.4 and later the scene index is used directly as the object number.
            Return SAVE_OBJECT_TEXT(CUShort(0 + SCENEindex), SCENE(SCENEindex).TEXT)
        Else

            'Version < 5.4

            Dim BASE As Integer = 64
            ' Old firmware stores four texts per message, numbered from 64. Index 9 gives message
            ' 66 and first scene 8, so scenes 8 to 11 are sent together.
            Dim MSG As Integer = (SCENEindex >> 2) + BASE
            Dim FIRST As Integer = SCENEindex And &HFC
            Dim TEXTS As String = ""
            For i = FIRST To FIRST + 3
                ' Slots beyond the end of SCENE are filled with 32 nulls so the page keeps its
                ' fixed size.
                If i < SCENE.Length Then
                    TEXTS &= SCENE(i).TEXT.PadRight(32, vbNullChar)
                Else
                    TEXTS &= New String(vbNullChar, 32)
                End If
            Next


            Return MyCOMM.SEND("E" & Chr(MSG) & TEXTS, RESPONSE, 500, MyBUSADDRESS)
        End If

    End Function


    ''' <summary>
    ''' Get Scene Texts from Host
    ''' </summary>
    Public Function LOAD_SCENE_TEXTS() As COMM_ERRORS

        'Get the Scene Texts from Processor

        If OfflineMode Then Return OK
        If IsNothing(MyCOMM) Then Return INVALID_INDEX

        Dim R As Integer = 0 'response
        ' The newest firmware loads all texts at once, 5.4 uses the text page object, and older
        ' versions fall through to paged requests.
        If Version >= 5.5 Then Return LOAD_ALL_OBJECT_TEXTS(0, SCENE)

        If Version >= 5.4 Then Return LOAD_TEXTPAGE_OBJECT(&HB808US, SCENE)

        Dim RESULT As String = ""
        Dim OFFSET As Integer = 64 '0x40;
        ' Page i covers scenes 4i to 4i+3, requested with message number 64 + i.
        For i = 0 To (SCENE.Length >> 2) - 1
            R = CInt(MyCOMM.SEND("F" & Chr(i + OFFSET), RESULT, 150, MyBUSADDRESS))
            If R <> OK Then Return R
            ' A reply too short for four 32-character texts is skipped, leaving those scene texts
            ' unchanged.
            If RESULT.Length < 32 * 4 Then

                Continue For
            End If
            SPLITtextPAGE(RESULT, SCENE, i * 4)

        Next


        Return OK
    End Function

    ''' <summary>
    ''' Send Scene Texts to Host
    ''' </summary>
    Public Function SAVE_SCENE_TEXTS() As COMM_ERRORS

        'Save the Scene Texts to Processor

        If OfflineMode Then Return OK
        If IsNothing(MyCOMM) Then Return INVALID_INDEX

        Dim R As COMM_ERRORS
        Dim idx As Integer = 0
        Dim Data As String
        Dim OFFSET As Integer = 64 '0x40;
        Dim Textindex As Integer = 0
        Dim Page As String = ""
        If Version >= 5.5 Then Return SAVE_ALL_OBJECT_TEXTS(0, SCENE)

        If Version >= 5.4 Then Return SAVE_TEXTPAGE_OBJECT(&HB808US, SCENE)

        'next for version < 5.4

        idx = 0
        Data = ""
        OFFSET = 64
        Textindex = 0
        Page = ""

        ' Each pass builds one 128-character page from four consecutive scenes, null-filling slots
        ' beyond the end of SCENE.
        For idx = 0 To SCENE.Length - 1 Step 4
            Data = FORMAT_OBJECT_TEXT(SCENE(idx).TEXT, True, 32)
            If idx + 1 < SCENE.Length Then
                Data &= FORMAT_OBJECT_TEXT(SCENE(idx + 1).TEXT, True, 32)
            Else
                Data &= New String(vbNullChar, 32)
            End If
            If idx + 2 < SCENE.Length Then
                Data &= FORMAT_OBJECT_TEXT(SCENE(idx + 2).TEXT, True, 32)
            Else
                Data &= New String(vbNullChar, 32)
            End If
            If idx + 3 < SCENE.Length Then
                Data &= FORMAT_OBJECT_TEXT(SCENE(idx + 3).TEXT, True, 32)
            Else
                Data &= New String(vbNullChar, 32)
            End If
            ' The page number follows the same 64 + index \ 4 scheme as SAVE_SCENE_TEXT.
            Textindex = OFFSET + (idx >> 2)
            R = MyCOMM.SEND("E" & Chr(Textindex) & Data, Page, 500, MyBUSADDRESS)
            ' The loop stops at the first failed page, and pages sent before it stay written on
            ' the processor.
            If R <> OK Then Return R
        Next

        Return OK
    End Function

End Class
