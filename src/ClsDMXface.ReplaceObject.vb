' Moves an object to another slot of the same kind on the controller and repoints every reference
' to it. ReplaceObject first refreshes local data through LOAD_ALL, then copies the source into
' the destination, resets the source and saves both. It then scans all scenes, programs,
' sequences, LCD pages, timelines, data tables, triggers and the setup for references, saving each
' item that changed and recording it in AffectedObjects. LOAD_ALL reloads only the items whose
' HasChanged flag is set and stops at the first error. COPY_SCENE and AddToCURRENTsceneOBJECT
' duplicate or merge scene data. LOAD_SCENE decodes a scene read from the controller, or uses the
' stored copy when offline.
Option Explicit On

Imports System.Text
Imports SPaL_FADERcontrol
Imports AxWMPLib
Imports System.IO.Ports

Partial Public Class ClsDMXface
    ' VERSION 1.80:   adding another table ( total 32 ) and now 512 scenes
    ' VERSION 500:    increasing nr of channels to 512
    '                 adding AUDIOtrigger setting to Scene->SETUP->BUS2...(multiple scenes can be assigned)
    ''' <summary>
    ''' Moves one object to another slot of the same type, clears the source slot and repoints every
    ''' reference to it. If the types differ, it returns INVALID_ARGS before anything is loaded or
    ''' written. Every object written is appended to AffectedObjects.
    ''' </summary>
    Public Function ReplaceObject(FromObject As ObjectNr _
                                  , ToObject As ObjectNr _
                                  , ByRef AffectedObjects() As ObjectNr _
                                  , Optional PROGRESS As ShowProgress = Nothing) As COMM_ERRORS
        '---------------------------------------------------
        ' purpose of this function is to replace a object by a other object (try first; hopefully uses copy function again)


        Dim FromType As ObjectNr = TYPEofOBJECT(FromObject)
        Dim ToType As ObjectNr = TYPEofOBJECT(ToObject)
        ' The type check comes before LOAD_ALL, so a mismatched pair returns without any
        ' controller traffic or writes.
        If (FromType <> ToType) Then
            Return COMM_ERRORS.INVALID_ARGS
        End If


        ' first load all data from DMXface
        If Not IsNothing(PROGRESS) Then PROGRESS("Load all data from controller")
        ' Local copies must be current before copying and scanning for references. If loading
        ' fails, the function returns that error before anything is written.
        Dim ERR As COMM_ERRORS = LOAD_ALL(PROGRESS)
        If (ERR <> COMM_ERRORS.OK) Then
            Return ERR
        End If

        Dim FromID As Integer
        Dim ToID As Integer

        If (Not IsNothing(PROGRESS)) Then PROGRESS("Copy object and delete source")
        ' Kinds that carry content (scene, program, sequence, table, timeline, LCD page, trigger)
        ' copy the data, save the destination, reset the source and save it. DMXOUT, port and
        ' busport kinds move only their text. Any other type skips this block, but the reference
        ' scan below still runs.
        Select Case FromType
            Case ObjectNr.SCENE
                ' The index is the offset from the start of the type's ObjectNr range. For
                ' example, ObjectNr.SCENE + 5 gives index 5.
                FromID = FromObject - ObjectNr.SCENE
                ToID = ToObject - ObjectNr.SCENE

                ' The copy must happen before the source is cleared; in the reverse order the
                ' destination would receive an empty scene.
                COPY_SCENE(SCENE(FromID), SCENE(ToID))
                SAVE_SCENE(ToID)
                SAVE_SCENE_TEXT(ToID, SCENE(ToID).TEXT)
                SCENE(FromID).Clear()
                SAVE_SCENE(FromID)
                SAVE_SCENE_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)

            Case ObjectNr.PROGRAM
                ' PROGRAM
                FromID = (FromObject - ObjectNr.PROGRAM) >> 4
                ToID = (ToObject - ObjectNr.PROGRAM) >> 4

                COPY_PROGRAM(FromID, ToID)
                SAVE_PROGRAM(ToID)
                SAVE_PROGRAM_TEXT(ToID, PROGRAM(ToID).TEXT)
                PROGRAM(FromID).CLEAR()
                SAVE_PROGRAM(FromID)
                SAVE_PROGRAM_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)


            Case ObjectNr.SEQUENCE
                ' SEQUENCE
                FromID = FromObject - ObjectNr.SEQUENCE
                ToID = ToObject - ObjectNr.SEQUENCE

                COPY_SEQUENCE(FromID, ToID)
                SAVE_SEQUENCE(ToID)
                SAVE_SEQUENCE_TEXT(ToID, SEQUENCE(ToID).TEXT)
                SEQUENCE(FromID).CLEAR()
                SAVE_SEQUENCE(FromID)
                SAVE_SEQUENCE_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)


            Case ObjectNr.DATATABLE
                ' DATATABLE
                FromID = FromObject - ObjectNr.DATATABLE
                ToID = ToObject - ObjectNr.DATATABLE

                COPY_TABLE(FromID, ToID)
                ' Tables have no separate text save here; the table data and the reset source are
                ' each written with one SAVE_TABLE call.
                SAVE_TABLE(ToID, 1)
                DATA_TABLE(FromID).INITIALIZE(-1)
                SAVE_TABLE(FromID, 1)
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)


            Case ObjectNr.TIMELINE
                ' TIMELINE
                FromID = FromObject - ObjectNr.TIMELINE
                ToID = ToObject - ObjectNr.TIMELINE

                COPY_TIMELINE(FromID, ToID)
                SAVE_TIMELINE(ToID)
                SAVE_TIMELINE_TEXT(ToID, TIMELINE(ToID).Text)
                TIMELINE(FromID).Initialize(-1)
                SAVE_TIMELINE(FromID)
                SAVE_TIMELINE_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)


            Case ObjectNr.LCDPAGE
                ' LCDPAGE
                FromID = FromObject - ObjectNr.LCDPAGE
                ToID = ToObject - ObjectNr.LCDPAGE

                COPY_LCDPAGE(FromID, ToID)
                SAVE_LCDPAGE(ToID)
                SAVE_LCDPAGE_TEXT(ToID, LCD_DATA.LCDpage(FromID).TEXT)
                LCD_DATA.LCDpage(FromID).Intialize(-1)
                SAVE_LCDPAGE(FromID)
                SAVE_LCDPAGE_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)


            Case ObjectNr.TRIGGER
                ' TRIGGER
                FromID = FromObject - ObjectNr.TRIGGER
                ToID = ToObject - ObjectNr.TRIGGER

                COPY_TRIGGER(TRIGGER(FromID), TRIGGER(ToID))
                SAVE_TRIGGER(ToID)
                SAVE_TRIGGER_TEXT(ToID, TRIGGER(FromID).TEXT)
                TRIGGER(FromID).CLEAR()
                SAVE_TRIGGER(FromID)
                SAVE_TRIGGER_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)

            Case ObjectNr.DMXOUT
                ' CHANNEL template
                FromID = FromObject - ObjectNr.DMXOUT
                ToID = ToObject - ObjectNr.DMXOUT

                ' Only the channel text moves to the destination; no channel data is copied or
                ' reset.
                SAVE_DMXOUT_TEXT(ToID, DMX_Channels(FromID).TEXT)
                SAVE_DMXOUT_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)

            Case ObjectNr.PORTS, ObjectNr.INPORT_AD
                ' PORT text
                If (FromType = ObjectNr.PORTS) Then
                    FromID = FromObject - ObjectNr.PORTS
                    ToID = ToObject - ObjectNr.PORTS
                Else
                    FromID = FromObject - ObjectNr.INPORT_AD
                    ToID = ToObject - ObjectNr.INPORT_AD
                End If


                SAVE_INPORT_TEXT(ToID, INPORT(FromID).TEXT)
                SAVE_INPORT_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)

            Case ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD
                ' BUSPORT text
                If (FromType = ObjectNr.BUSPORT) Then
                    FromID = FromObject - ObjectNr.BUSPORT
                    ToID = ToObject - ObjectNr.BUSPORT
                Else
                    FromID = FromObject - ObjectNr.BUSPORT_AD
                    ToID = ToObject - ObjectNr.BUSPORT_AD
                End If

                SAVE_BUSPORT_TEXT(ToID, BUSPORT(FromID).TEXT)
                SAVE_BUSPORT_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)

            Case ObjectNr.OUTPORT
                ' OUTPORT text
                FromID = FromObject - ObjectNr.OUTPORT
                ToID = ToObject - ObjectNr.OUTPORT

                SAVE_OUTPORT_TEXT(ToID, OUTPORT(FromID).TEXT)
                SAVE_OUTPORT_TEXT(FromID, "")
                AddObjectToArray(FromObject, AffectedObjects)
                AddObjectToArray(ToObject, AffectedObjects)
        End Select

        ' replace references in SCENES
        If Not IsNothing(PROGRESS) Then PROGRESS("Replace object in scenes")
        ' REPLACE_OBJECT returns True only when the scene held a reference that it rewrote. Only
        ' those scenes are saved and added to AffectedObjects.
        For ID = 0 To SCENE.Length - 1
            Dim Obj As ObjectNr = CType(ObjectNr.SCENE + ID, ObjectNr)
            If SCENE(ID).REPLACE_OBJECT(FromObject, ToObject) Then
                AddObjectToArray(Obj, AffectedObjects)
                SAVE_SCENE(ID)
            End If
        Next
        ' replace references in programs
        If Not IsNothing(PROGRESS) Then PROGRESS("Replace object in programs")
        For ID = 0 To PROGRAM.Length - 1
            Dim HAS_CHANGED_REF As Boolean = False
            ' Every line of the program is checked before saving. The flag makes each changed
            ' program save once, no matter how many of its lines changed.
            For INST = 0 To PROGRAM(ID).LINE.Length - 1
                If ProgramLineReplaceObject(FromObject, ToObject, PROGRAM(ID).LINE(INST)) Then
                    HAS_CHANGED_REF = True
                End If
            Next
            If HAS_CHANGED_REF Then
                SAVE_PROGRAM(ID)
                ' The program's ObjectNr is rebuilt with ID << 4, the inverse of the >> 4 above.
                ' For example, program 3 gives ObjectNr.PROGRAM + 48.
                AddObjectToArray(CType((ID << 4) + ObjectNr.PROGRAM, ObjectNr), AffectedObjects)
            End If
        Next
        ' replace references in sequences
        If Not IsNothing(PROGRESS) Then PROGRESS("Replace object in sequences")
        For ID = 0 To SEQUENCE.Length - 1
            Dim Obj As ObjectNr = CType(ObjectNr.SEQUENCE + ID, ObjectNr)
            If SEQUENCE(ID).REPLACE_OBJECT(FromObject, ToObject) Then
                AddObjectToArray(Obj, AffectedObjects)
                SAVE_SEQUENCE(ID)
            End If
        Next

        If Not IsNothing(PROGRESS) Then PROGRESS("Replace object in LCD pages")
        ' replace references in LCD pages
        For ID = 0 To LCD_DATA.LCDpage.Length - 1
            ' The LCD page number is formed as a plain offset from ObjectNr.LCDPAGE, with no
            ' shift.
            Dim Obj As ObjectNr = CType(ObjectNr.LCDPAGE + ID, ObjectNr)
            If LCD_DATA.LCDpage(ID).REPLACE_OBJECT(FromObject, ToObject) Then
                AddObjectToArray(Obj, AffectedObjects)
                SAVE_LCDPAGE(ID)
            End If
        Next

        ' replace references in timeline
        If Not IsNothing(PROGRESS) Then PROGRESS("Replace object in timelines")
        For ID = 0 To TIMELINE.Length - 1
            Dim Obj As ObjectNr = CType(ObjectNr.TIMELINE + ID, ObjectNr)
            If TIMELINE(ID).REPLACE_OBJECT(FromObject, ToObject) Then
                AddObjectToArray(Obj, AffectedObjects)
                SAVE_TIMELINE(ID)
            End If
        Next

        ' replace references in datatables
        If Not IsNothing(PROGRESS) Then PROGRESS("Replace object in datatables")
        For ID = 0 To DATA_TABLE.Length - 1
            Dim Obj As ObjectNr = CType(ObjectNr.DATATABLE + ID, ObjectNr)
            If DATA_TABLE(ID).REPLACE_OBJECT(FromObject, ToObject) Then
                AddObjectToArray(Obj, AffectedObjects)
                ' Changed tables are saved with the same second argument used when the table was
                ' moved.
                SAVE_TABLE(ID, 1)
            End If
        Next

        ' replace references in triggers
        If Not IsNothing(PROGRESS) Then PROGRESS("Replace object in triggers")
        For ID = 0 To TRIGGER.Length - 1
            Dim Obj As ObjectNr = CType(ObjectNr.TRIGGER + ID, ObjectNr)
            If TRIGGER(ID).REPLACE_OBJECT(FromObject, ToObject) Then
                AddObjectToArray(Obj, AffectedObjects)
                SAVE_TRIGGER(ID)
            End If
        Next

        ' replace references in SETUP
        If Not IsNothing(PROGRESS) Then PROGRESS("Replace object in setup")
        ' A changed setup is written through both SAVE_SETUP and SAVE_TASKS. Unlike the other
        ' stores, the setup is not added to AffectedObjects.
        If SETUP.REPLACE_OBJECT(FromObject, ToObject) Then
            SAVE_SETUP(SETUP, False)
            SAVE_TASKS(SETUP)
        End If

        If Not IsNothing(PROGRESS) Then PROGRESS("OK done")
        ' Only the type check and LOAD_ALL can make this function return anything other than OK.
        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' Refreshes each local store from the controller. Only items flagged HasChanged are reloaded,
    ''' and the first non-OK result stops the function and is returned. Items loaded before the
    ''' failure stay refreshed.
    ''' </summary>
    Public Function LOAD_ALL(Optional PROGRESS As ShowProgress = Nothing) As COMM_ERRORS
        ' load all first (only data/objects are changed
        ' load setup
        If Not IsNothing(PROGRESS) Then PROGRESS("Loading setup data")
        ' The setup is reloaded only when flagged; the result of LOAD_SETUP is not used here.
        If SETUP.HasChanged Then
            LOAD_SETUP(SETUP)
        End If

        ' load SCENES
        Dim ERR As COMM_ERRORS
        If Not IsNothing(PROGRESS) Then PROGRESS("Loading scene data from DMXface")
        For i As Integer = 0 To SCENE.Length - 1
            If (SCENE(i).HasChanged) Then
                ' False keeps the reload from overwriting currentSCENE.
                ERR = LOAD_SCENE(SCENE(i), False)
                If ERR <> COMM_ERRORS.OK Then Return ERR
            End If
        Next
        ' load program
        If Not IsNothing(PROGRESS) Then PROGRESS("Loading program data from DMXface")
        For r = 0 To PROGRAM.Length - 1
            If (PROGRAM(r).HasChanged) Then
                ERR = LOAD_PROGRAM(r)
                If ERR <> COMM_ERRORS.OK Then Return ERR
            End If
        Next

        ' load sequence
        If Not IsNothing(PROGRESS) Then PROGRESS("Loading sequence data from DMXface")
        For si = 0 To SEQUENCE.Length - 1
            If (SEQUENCE(si).HasChanged) Then
                ERR = LOAD_SEQUENCE(si)
                If ERR <> COMM_ERRORS.OK Then Return ERR
            End If
        Next

        ' load triggers
        If Not IsNothing(PROGRESS) Then PROGRESS("Loading trigger data from DMXface")
        For i = 0 To TRIGGER.Length - 1
            If (TRIGGER(i).HasChanged) Then
                ERR = LOAD_TRIGGER(TRIGGER(i))
                If ERR <> COMM_ERRORS.OK Then Return ERR
            End If
        Next

        ' load LCD pages
        If Not IsNothing(PROGRESS) Then PROGRESS("Loading LCD page data from DMXface")
        For i As Integer = 0 To LCD_DATA.LCDpage.Length - 1
            If (LCD_DATA.LCDpage(i).HasChanged) Then
                ERR = LOAD_LCDpage(i)
                If ERR <> COMM_ERRORS.OK Then Return ERR
            End If
        Next

        ' load data tables
        If Not IsNothing(PROGRESS) Then PROGRESS("Loading data tables from DMXface")
        ' This loop runs to DATA_TABLE_LAST_IDX instead of the array length, unlike the other
        ' loops.
        For tbn As Integer = 0 To DATA_TABLE_LAST_IDX
            If DATA_TABLE(tbn).HasChanged Then
                ERR = LOAD_TABLE(tbn, 1)
                If ERR <> COMM_ERRORS.OK Then Return ERR
            End If
        Next
        ' load timelines
        If Not IsNothing(PROGRESS) Then PROGRESS("Loading timelines from DMXface")
        For i As Integer = 0 To TIMELINE.Length - 1
            If TIMELINE(i).HasChanged Then
                ERR = LOAD_TIMELINE(i)
                If ERR <> COMM_ERRORS.OK Then Return ERR
            End If
        Next

        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' Copies every scene field from SOURCE to DEST and flags DEST as changed. Channel arrays are
    ''' resized to the source's channel count, so DEST ends with exactly SOURCE.NRofCHANNELS
    ''' entries. The function returns 0.
    ''' </summary>
    Public Function COPY_SCENE(ByRef SOURCE As ClsSCENE, ByRef DEST As ClsSCENE)

        ' setup scene channel arrays
        ReDim DEST.CHANNELvalue(SOURCE.NRofCHANNELS - 1)
        ReDim DEST.CHANNELflag(SOURCE.NRofCHANNELS - 1)
        DEST.TEXT = SOURCE.TEXT
        DEST.NRofCHANNELS = SOURCE.NRofCHANNELS

        ' The channel loop runs after the ReDim, so both arrays are long enough for every index.
        For CID As Integer = 0 To DEST.NRofCHANNELS - 1
            DEST.CHANNELvalue(CID) = SOURCE.CHANNELvalue(CID)
            DEST.CHANNELflag(CID) = SOURCE.CHANNELflag(CID)
        Next
        ' HasChanged marks DEST as differing from the controller. LOAD_ALL uses this flag to pick
        ' the items it reloads.
        DEST.HasChanged = True
        DEST.FADEtime = SOURCE.FADEtime

        DEST.OUTPORT1_mask = SOURCE.OUTPORT1_mask
        DEST.OUTPORT1_value = SOURCE.OUTPORT1_value
        DEST.OUTPORT2_mask = SOURCE.OUTPORT2_mask
        DEST.OUTPORT2_value = SOURCE.OUTPORT2_value
        DEST.OUTPORT3_mask = SOURCE.OUTPORT3_mask
        DEST.OUTPORT3_value = SOURCE.OUTPORT3_value
        DEST.OUTPORT4_mask = SOURCE.OUTPORT4_mask
        DEST.OUTPORT4_value = SOURCE.OUTPORT4_value

        DEST.SEQUENCE_OBJECT = SOURCE.SEQUENCE_OBJECT
        DEST.ADD_CALL1 = SOURCE.ADD_CALL1
        DEST.ADD_CALL2 = SOURCE.ADD_CALL2
        DEST.ADD_CALL3 = SOURCE.ADD_CALL3
        DEST.ADD_CALL4 = SOURCE.ADD_CALL4

        ' version 2
        DEST.TIMERholdtime = SOURCE.TIMERholdtime
        DEST.TIMERnumber = SOURCE.TIMERnumber
        DEST.TIMERaction = SOURCE.TIMERaction

        ' version 3
        DEST.AUDIOtrigger = SOURCE.AUDIOtrigger

        ' version 4
        DEST.OUTPORT2_mask = SOURCE.OUTPORT2_mask
        DEST.OUTPORT2_value = SOURCE.OUTPORT2_value

        ' version 5.00, big scene memory
        DEST.DMXfirstCHANNEL = SOURCE.DMXfirstCHANNEL
        DEST.DMXlastCHANNEL = SOURCE.DMXlastCHANNEL
        ' RESERVED is not resized here, so DEST.RESERVED must already hold at least 8 elements.
        ' LOAD_SCENE sizes it to exactly 8.
        Array.Copy(SOURCE.RESERVED, DEST.RESERVED, 8)
        DEST.BIG_SCENE_FLAGS = SOURCE.BIG_SCENE_FLAGS

        '5.4d
        For i As Integer = 0 To DEST.TIMER_CALL_OBJECTS.Count - 1
            DEST.TIMER_CALL_OBJECTS(i) = SOURCE.TIMER_CALL_OBJECTS(i)
        Next
        DEST.TIMER_CTRL = SOURCE.TIMER_CTRL
        DEST.TIMER_RUNS = SOURCE.TIMER_RUNS

        DEST.DMX_reserved = SOURCE.DMX_reserved
        DEST.DMX_DEST = SOURCE.DMX_DEST

        Return 0
    End Function
    ''' <summary>
    ''' Merges another scene into currentSCENE. Channels flagged in SZdata overwrite the current
    ''' values and become flagged, while unflagged channels keep their current state. A null
    ''' argument returns INVALID_ARGS.
    ''' </summary>
    Public Function AddToCURRENTsceneOBJECT(ByRef SZdata As ClsSCENE) As COMM_ERRORS
        If IsNothing(SZdata) Then Return COMM_ERRORS.INVALID_ARGS
        With currentSCENE
            ' modify in internal database
            For i As Integer = 0 To .CHANNELflag.Count - 1
                If (SZdata.CHANNELflag(i) <> 0) Then
                    .CHANNELflag(i) = 1
                    .CHANNELvalue(i) = SZdata.CHANNELvalue(i)
                End If
            Next
            ' This runs after the channel merge so it sees the newly flagged channels.
            .SetDMX_FirstLast(True)

            ' adjust port outputs
            .OUTPORT1_mask = .OUTPORT1_mask Or SZdata.OUTPORT1_mask
            .OUTPORT1_value = .OUTPORT1_value Or SZdata.OUTPORT1_value
            .OUTPORT2_mask = .OUTPORT2_mask Or SZdata.OUTPORT2_mask
            .OUTPORT2_value = .OUTPORT2_value Or SZdata.OUTPORT2_value
            .OUTPORT3_mask = .OUTPORT3_mask Or SZdata.OUTPORT3_mask
            .OUTPORT3_value = .OUTPORT3_value Or SZdata.OUTPORT3_value
            .OUTPORT4_mask = .OUTPORT4_mask Or SZdata.OUTPORT4_mask
            .OUTPORT4_value = .OUTPORT4_value Or SZdata.OUTPORT4_value
        End With

        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' Fills a scene object from the controller. Firmware from version 5.5 uses Load_Scene_Object,
    ''' while older firmware is decoded here from a fixed byte layout. On success the scene's
    ''' HasChanged flag is cleared, and the scene is optionally copied into currentSCENE.
    ''' </summary>
    Public Function LOAD_SCENE(ByRef fromSCENE As ClsSCENE _
                               , Optional ByVal COPYtoCURRENTscene As Boolean = False) As COMM_ERRORS
        '---------------------------------------------------------------------------------
        ' Reads scene-data from DMXface
        ' if CopyToCurrentScene is set to TRUE after loading the data from DMXface the result
        ' will be copied to the CURRENT SCENE store in memory
        '---------------------------------------------------------------------------------
        Dim RetSTR As String
        Dim SceneINDEX As Integer = fromSCENE.MyIndex

        ' Offline, no controller is contacted: the stored scene is the data, copied to the current scene on request.
        If OfflineMode Then
            ' When offline, no data is read; the stored scene is only copied to currentSCENE if
            ' requested.
            If COPYtoCURRENTscene Then COPY_SCENE(fromSCENE, currentSCENE)
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then
            Return COMM_ERRORS.Invalid_Index ' comm channel invalid (must set SET_COMM_CHANNEL first)
        End If

        ' From version 5.5 on, the whole load is handed to Load_Scene_Object, and none of the
        ' decoding below runs.
        If Version >= 5.5 Then
            Return Load_Scene_Object(fromSCENE, COPYtoCURRENTscene)
        End If

        RetSTR = ""
        ' The request is "L" followed by the scene index plus one, so scene 0 is sent as Chr(1).
        ' The call waits up to 500 for the reply.
        Dim Err As COMM_ERRORS = MyCOMM.SEND("L" & Chr(SceneINDEX + 1) _
                                             , RetSTR _
                                             , 500 _
                                             , MyBUSADDRESS)
        ' Any non-zero error code is returned at once, and HasChanged stays as it was.
        If Err Then Return Err

        ' The reply holds two bytes for each of DMX_LIMIT_SCENE channels, followed by a trailer of
        ' at least 17 bytes. Shorter replies are rejected.
        Dim RECVDlen As Integer = (DMX_LIMIT_SCENE * 2)
        If (RetSTR.Length < (RECVDlen + 17)) Then
            Return COMM_ERRORS.Non_Expected_Data_Received
        End If
        ' The ANSI code page of Chr/Asc is used. The byte offsets below assume one byte
        ' for each received character.
        Dim BAdata As Byte() = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(RetSTR)

        With fromSCENE
            ' first save CHANNELvalues and flags
            Dim idx As Integer = 0
            Dim chIDX As Integer = 0
            While (idx < (DMX_LIMIT_SCENE * 2))
                ' Each channel is a pair of bytes: the value, then a flag. A non-zero flag byte
                ' marks the channel as set. For example, the pair (200, 1) gives flag 1 and value
                ' 200, while (200, 0) gives flag 0 and value 0.
                If (BAdata(idx + 1) <> 0) Then
                    .CHANNELflag(chIDX) = 1
                    .CHANNELvalue(chIDX) = BAdata(idx)
                Else
                    .CHANNELflag(chIDX) = 0
                    .CHANNELvalue(chIDX) = 0
                End If
                chIDX += 1
                idx += 2
            End While

            ' xFADE to NON_TEL format (1/100 do 1/10
            .FADEtime = CONVERT_DMXfaceToFade10tel(BAdata(RECVDlen + 0), DMXFACEconsole.DMXface.Version)

            ' Trailer offsets from RECVDlen are: 0 fade, 1-2 outport 1, 3 timer hold time, 6 timer
            ' number, 7 timer action, 8 audio trigger, 9 sequence, 10-11 outport 2, 12 big-scene
            ' flag, 13 first channel and 15 last channel.
            .OUTPORT1_mask = BAdata(RECVDlen + 1)
            .OUTPORT1_value = BAdata(RECVDlen + 2)

            ' version 2
            .TIMERholdtime = ToWord(BAdata, RECVDlen + 3)
            .TIMERnumber = BAdata(RECVDlen + 6)
            .TIMERaction = BAdata(RECVDlen + 7)

            ' version 3
            .AUDIOtrigger = BAdata(RECVDlen + 8)
            .SEQUENCE_OBJECT = CType(SEQUENCEOLDtoOBJECT(BAdata(RECVDlen + 9)), ObjectNr)

            ' version 4
            .OUTPORT2_mask = BAdata(RECVDlen + 10) ' and value

            .OUTPORT2_value = BAdata(RECVDlen + 11)
            ' see if we have big scene memory capability
            .BIG_SCENE_FLAGS = BAdata(RECVDlen + 12)
            ' Any big-scene flag value other than 1 is reduced to 0.
            If (.BIG_SCENE_FLAGS <> 1) Then
                .BIG_SCENE_FLAGS = 0
            End If
            .DMXfirstCHANNEL = ToWord(BAdata, RECVDlen + 13)
            .DMXlastCHANNEL = ToWord(BAdata, RECVDlen + 15)
            ' A last channel of 224 or less turns big-scene mode off, even when the flag byte was
            ' 1.
            If (.DMXlastCHANNEL <= 224) Then
                .BIG_SCENE_FLAGS = 0
            End If

            ' RESERVED is reset to 8 zeroed elements, the size that COPY_SCENE expects.
            ReDim .RESERVED(7)
            ' Timer control and call fields are read only when the reply is longer than RECVDlen +
            ' 47 bytes. Shorter replies leave these fields unchanged and skip the big-scene
            ' request.
            If (BAdata.Length > RECVDlen + 47) Then
                .TIMER_CTRL = BAdata(RECVDlen + 25)
                .TIMER_RUNS = BAdata(RECVDlen + 26)

                '5.4d
                .CLEAR_CALLS()
                For i As Integer = 0 To .TIMER_CALL_OBJECTS.Length - 1
                    Dim idx2 As Integer = RECVDlen + 27 + i
                    ' The first TIMER_CALLS_LEN entries are converted from the reply bytes
                    ' starting at RECVDlen + 27. Any remaining slots are set to &HFFFF.
                    If (i < .TIMER_CALLS_LEN) Then
                        .TIMER_CALL_OBJECTS(i) = CallOldToObject(BAdata(idx2), ObjectNr.NOTHNG)
                    Else
                        .TIMER_CALL_OBJECTS(i) = &HFFFF
                    End If
                Next

                ' READ SCENE BIG flags and data
                '---------------------------------------
                If (.BIG_SCENE_FLAGS = 1) Then
                    ' The big-scene data needs a second request: "S", 0, 1, then the index plus
                    ' one. Its reply replaces RetSTR and is passed on for decoding.
                    Dim ERR2 As COMM_ERRORS = MyCOMM.SEND("S" & Chr(&H0) & Chr(&H1) & Chr(SceneINDEX + 1) _
                         , RetSTR _
                         , 500 _
                         , MyBUSADDRESS)

                    ' A failed second request returns before HasChanged is cleared, so the scene
                    ' keeps its flag.
                    If ERR2 Then Return ERR2
                    SCENE_READ_FLAGS_AND_DATA(SceneINDEX + 1, RetSTR)
                Else
                    .BIG_SCENE_FLAGS = 0
                End If
            End If

            ' signal that we have loaded all data and all data is current
            fromSCENE.HasChanged = False
            ' also copy to current scene (used by function key and display upon recall)
            If (COPYtoCURRENTscene) Then COPY_SCENE(fromSCENE, currentSCENE)

        End With
        Return COMM_ERRORS.OK
    End Function

End Class
