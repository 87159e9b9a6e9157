' Sends direct commands to a DMX interface and moves its data tables and timelines between the
' device and local arrays. Each method builds a short command string from a code, element numbers
' packed as single characters and an optional payload, then sends it with MyCOMM.SEND using a
' timeout and MyBUSADDRESS; the answer fills ByRef outputs or the shared DATA_TABLE and TIMELINE
' arrays. Most methods first check OfflineMode, where they return OK or work on the OFFLINE state
' instead of the device. Firmware Version thresholds (5.31, 5.41, 5.5, 5.55) choose between older
' letter-coded commands and newer address-based block reads "(" and writes ")" that carry
' Chr(160). Tables also round-trip through hex setup strings with a "TBL" or "TBD" header.
Imports System.IO.Ports
Imports System.Threading.Thread
Imports SPaL_FADERcontrol

Partial Public Class ClsDMXface
    '==============================================================================================
    Public Function GetUNITelementnames(ByRef DATA_ARRAY As ClsDMXFace_CONTENT) As COMM_ERRORS
        Dim ANSWER$ = ""
        Dim CMD$ = ""
        Dim i As Integer

        ' From version 5.55 this returns OK at once and sends nothing, so every ELEM_NAME keeps
        ' its current value.
        If (Version >= 5.55F) Then
            Return COMM_ERRORS.OK
        End If
        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        'get element names
        Dim R As COMM_ERRORS
        ' Each element gets its own request: "O", a type letter, the element number as one
        ' character, then "N". The first failed send ends the loop and returns its code, so
        ' elements already handled keep their new names and later ones stay untouched.
        For i = 0 To DATA_ARRAY.ELEMENT.Count - 1
            With DATA_ARRAY.ELEMENT(i)
                Select Case .ELEM_TYPE
                    Case ElementsOld.SCENE
                        CMD = "OS" & Chr(.ELEM_NR) & "N"
                    Case ElementsOld.DMX_CHANNEL
                        CMD = "OD" & Chr(.ELEM_NR) & "N"
                    Case ElementsOld.PROGRAM
                        CMD = "OP" & Chr(.ELEM_NR) & "N"
                    Case ElementsOld.OUTPORT
                        CMD = "OO" & Chr(.ELEM_NR) & "N"
                    Case ElementsOld.INPORT
                        CMD = "OI" & Chr(.ELEM_NR) & "N"
                    Case ElementsOld.TRIGGER
                        CMD = "OT" & Chr(.ELEM_NR) & "N"
                End Select
                R = MyCOMM.SEND(CMD, ANSWER, 100, MyBUSADDRESS)
                ' The answer passes through REMOVE_CMD_REFLECT and then TrimAndRemoveCHR0 before
                ' it is stored as the element name.
                If (R = COMM_ERRORS.OK) Then REMOVE_CMD_REFLECT(ANSWER) : .ELEM_NAME = TrimAndRemoveCHR0(ANSWER) Else Return R
            End With
        Next

        Return COMM_ERRORS.OK
    End Function
    '==============================================================================================
    Public Function CallSCENE(ByVal SCENEnumber As Integer) As COMM_ERRORS
        Dim CMD As String = ""
        Dim ANSWER As String = ""

        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            OFFLINE.CALL_SCENE(SCENEnumber)
            Return COMM_ERRORS.OK
        End If

        If Version >= 5.55F Then
            ' Newer firmware takes the scene number minus one as a 16-bit value, split into high
            ' and low bytes after ")" Chr(1). Scene 1 becomes 0 and gives bytes 0,0. Scene 0
            ' becomes 4094 and gives bytes 15,254.
            If (SCENEnumber = 0) Then SCENEnumber = 4094 Else SCENEnumber -= 1
            CMD = ")" & Chr(1) & Chr(SCENEnumber >> 8) & Chr(SCENEnumber And &HFF)
            Return MyCOMM.SEND(CMD, ANSWER, 100, MyBUSADDRESS)
        Else
            If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
            ' Older firmware sends the scene as one byte after "P". CallPROGRAM uses "P" bytes 199
            ' to 254 for programs, so scene numbers stop below 199.
            If (SCENEnumber >= 199) Then Return COMM_ERRORS.Invalid_Scene_Number
            CMD = "P" & Chr(SCENEnumber)
            Return MyCOMM.SEND(CMD, ANSWER, 100, MyBUSADDRESS)
        End If
    End Function
    '==============================================================================================
    Public Function CallSceneWithSubmaster(ByVal SceneNumber As Integer, Optional ByVal Brightness As Integer = 255, Optional ByVal FadeTime As Integer = 0) As COMM_ERRORS
        Dim CMD$ = ""
        Dim ANSWER$ = ""

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        If (SceneNumber >= 199) Then Return COMM_ERRORS.Invalid_Scene_Number
        If (SceneNumber < 0) Then Return COMM_ERRORS.Invalid_Scene_Number
        If (FadeTime < 0 Or FadeTime > 255) Then Return COMM_ERRORS.Invalid_Parameter
        If (Brightness < 0 Or Brightness > 255) Then Return COMM_ERRORS.Invalid_Parameter

        ' Five characters go out: a space, 0, then scene, brightness and fade time, each as one
        ' byte, so every value was checked to fit 0 to 255 (scene 0 to 198). This path has no
        ' version or offline branch.
        CMD = " " & Chr(0) & Chr(SceneNumber) & Chr(Brightness) & Chr(FadeTime)
        Return MyCOMM.SEND(CMD, ANSWER, 100, MyBUSADDRESS)
    End Function
    '==============================================================================================
    Public Function SAVE_DMXtoSCENE(ByVal SCENEnumber As Integer) As COMM_ERRORS
        Dim CMD$ = ""
        Dim ANSWER$ = ""

        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        ' The upper scene limit comes from the scene list of DMXFACEconsole.DMXface, not from this
        ' instance. Saving uses a longer 200 timeout.
        If (SCENEnumber >= DMXFACEconsole.DMXface.SCENE.Count) Then Return COMM_ERRORS.Invalid_Scene_Number

        CMD = "OS" & Chr(SCENEnumber) & "S"
        Return MyCOMM.SEND(CMD, ANSWER, 200, MyBUSADDRESS)
    End Function
    '==============================================================================================
    Public Function CallPROGRAM(ByVal ProgramNumber As Integer) As COMM_ERRORS
        Dim CMD As String
        Dim ANSWER As String

        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        ' Programs are mapped onto the "P" byte range above the scenes. Programs 1 to 31 become
        ' 224 to 254, and programs 32 to 56 become 199 to 223. For example, program 1 gives 224,
        ' program 32 gives 199 and program 56 gives 223.
        Select Case ProgramNumber
            Case 1 To 31
                ProgramNumber += 224 - 1
            Case 32 To 56
                ProgramNumber += 199 - 32
            Case Else
                Return COMM_ERRORS.Invalid_Program_Number
        End Select

        CMD = ""
        ANSWER = ""
        CMD = "P" & Chr(ProgramNumber)
        Return MyCOMM.SEND(CMD, ANSWER, 100, MyBUSADDRESS)
    End Function
    '==============================================================================================
    Public Function GetDMXCHANNEL(ByVal DMXchannelnumber As Integer, ByRef DMXvalue As Integer) As COMM_ERRORS
        Dim CMD As String = "" : Dim ANSWER As String = ""
        Dim R As COMM_ERRORS

        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        If (DMXchannelnumber < 1) Then Return COMM_ERRORS.Invalid_DMX_Channel_Number
        If (DMXchannelnumber > DMX_LIMIT_TOTAL) Then Return COMM_ERRORS.Invalid_DMX_Channel_Number

        ' The value read back is the character code of the answer's first character. In offline
        ' mode DMXvalue is left as the caller passed it.
        CMD = "OD" & Chr(DMXchannelnumber) & "R"
        R = MyCOMM.SEND(CMD, ANSWER, 100, MyBUSADDRESS)
        If (R = COMM_ERRORS.OK) Then DMXvalue = Asc(ANSWER.Chars(0))
        Return R
    End Function
    '==============================================================================================
    Public Function GetINPORTvalue(ByVal InportNumber As Integer, ByRef DIGITALstate As Boolean, ByRef ANALOGvalue As Integer) As COMM_ERRORS
        Dim CMD As String = "" : Dim ANSWER As String = ""
        Dim R As COMM_ERRORS

        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            DIGITALstate = False : ANALOGvalue = 0
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        If (InportNumber < 1) Then Return COMM_ERRORS.Invalid_Inport_Number
        If (InportNumber > 56) Then Return COMM_ERRORS.Invalid_Inport_Number
        ' In the answer, a nonzero first character means digital on, and the second character's
        ' code is the analog value. The answer must hold at least two characters.
        CMD = "OI" & Chr(InportNumber) & "R"
        R = MyCOMM.SEND(CMD, ANSWER, 100, MyBUSADDRESS)
        If (R = COMM_ERRORS.OK) Then
            If (Asc(ANSWER.Chars(0)) > 0) Then DIGITALstate = True Else DIGITALstate = False
            ANALOGvalue = Asc(ANSWER.Chars(1))
        End If
        Return R
    End Function
    '==============================================================================================
    Public Function GET_DMXfaceName(ByRef SYSTEMname As String) As COMM_ERRORS
        Dim CMD As String = ""
        Dim ANSWER As String = ""
        Dim R As COMM_ERRORS

        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            SYSTEMname = "Offline Edit-" & DMXfaceModell
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        ' The name is requested with "M" and Chr(0) and a short 60 timeout. It is trimmed before
        ' REMOVE_CMD_REFLECT runs, and on failure the output is set to an empty string.
        CMD = "M" & Chr(0)
        R = MyCOMM.SEND(CMD, ANSWER, 60, MyBUSADDRESS)
        If (R = COMM_ERRORS.OK) Then
            SYSTEMname = Trim(ANSWER)
            REMOVE_CMD_REFLECT(SYSTEMname)
        Else
            SYSTEMname = ""
        End If
        Return R
    End Function
    '==============================================================================================
    Public Function SetOUTPORT(ByVal OutportNumber As Integer, ByVal DIGITALvalue As Boolean) As COMM_ERRORS
        Dim I As Integer

        Dim TXstring As String = ""
        Dim ANSWER As String = ""

        If (OutportNumber < 1 Or OutportNumber > 24) Then Return COMM_ERRORS.Invalid_Outport_Number

        If OfflineMode Then
            ' Offline, the 24 outports live as bits of OFFLINE.OUTPORT, with port n in bit n-1.
            ' Port 3 uses mask 4. Clearing also masks the result to the low 24 bits.
            Dim BIT As Integer = 1 << (OutportNumber - 1)
            If DIGITALvalue Then
                OFFLINE.OUTPORT = OFFLINE.OUTPORT Or BIT
            Else
                OFFLINE.OUTPORT = (OFFLINE.OUTPORT And (Not BIT)) And (&HFFFFFF)
            End If
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        If DIGITALvalue Then I = 1
        TXstring = "Oo" & Chr(OutportNumber) & Chr(I)
        Return MyCOMM.SEND(TXstring, ANSWER, 100, MyBUSADDRESS)
    End Function
    '==============================================================================================
    Public Function GetOUTPORTvalue(ByVal OutportNumber As Integer, ByRef DIGITALvalue As Boolean) As COMM_ERRORS

        Dim CMD As String = ""
        Dim ANSWER As String = ""
        Dim R As COMM_ERRORS

        If (OutportNumber < 1 Or OutportNumber > 24) Then Return COMM_ERRORS.Invalid_Outport_Number

        If (OfflineMode) Then
            Dim BIT As Integer = 1 << (OutportNumber - 1)
            ' The same bit mask as in SetOUTPORT is tested, and a nonzero result counts as True.
            If (OFFLINE.OUTPORT And BIT) Then DIGITALvalue = True Else DIGITALvalue = False
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        CMD = "OO" & Chr(OutportNumber) & "R"
        R = MyCOMM.SEND(CMD, ANSWER, 100, MyBUSADDRESS)
        If (R = COMM_ERRORS.OK) Then
            If (Asc(ANSWER.Chars(0)) > 0) Then DIGITALvalue = True Else DIGITALvalue = False
        End If
        Return R
    End Function
    '==============================================================================================
    Public Function SetDATETIMEtoALL() As COMM_ERRORS
        Dim CMD As String = ""
        Dim ANSWER As String = ""
        Dim TXT As String = ""

        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        '=== Zeit Setzen
        TXT = Chr(Val("&H" & Now.Second.ToString))
        TXT &= Chr(Val("&H" & Now.Minute.ToString))
        TXT &= Chr(Val("&H" & Now.Hour.ToString))
        Dim WT As Integer
        WT = Now.DayOfWeek
        ' DayOfWeek gives 0 for Sunday, which is sent as 7, so the weekday byte runs 1 to 7 with
        ' Monday as 1.
        If (WT = 0) Then WT = 7
        TXT &= Chr(WT)
        TXT &= Chr(Val("&H" & Now.Day))
        TXT &= Chr(Val("&H" & Now.Month))
        Dim WERT As Integer
        WERT = Now.Year
        ' A four-digit year has 2000 subtracted and then goes through the same BCD step, so a year
        ' ending in 31 is sent as byte 0x31. The result is clamped so it never goes below 0.
        If (WERT > 99) Then WERT = WERT - 2000
        If (WERT < 0) Then WERT = 0
        TXT &= Chr(Val("&H" & WERT))
        CMD = "ZS" & TXT
        ' Unlike the other commands, this uses bus address 255 instead of MyBUSADDRESS and a
        ' timeout of 0.
        Return MyCOMM.SEND(CMD, ANSWER, 0, 255)
    End Function
    '===========================================================================
    Public Function LOAD_TABLE(ByVal TABLEindex As Integer, Optional ByVal COUNT As Integer = 1) As COMM_ERRORS
        Dim ANSWER As String = ""

        If (OfflineMode) Then Return COMM_ERRORS.OK

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        ' The range check runs before COUNT is forced to 1 on older firmware. COUNT 0 passes both
        ' checks, and then the newer path asks for zero tables and fills none.
        If ((TABLEindex + COUNT - 1) > DATA_TABLE_LAST_IDX) Then Return COMM_ERRORS.INVALID_ARGS
        If (COUNT < 0 Or COUNT > 8) Then Return COMM_ERRORS.INVALID_ARGS
        If (Version < 5.5F) Then COUNT = 1
        If (Version < 5.31F) Then
            ' Before 5.31, a table is read with "F" and the index mirrored as 255 minus the index,
            ' so index 3 sends byte 252. An answer shorter than 128 characters leaves the table
            ' untouched. This path neither initializes the table nor resets HasChanged.
            Dim R As COMM_ERRORS = MyCOMM.SEND("F" & Chr(255 - TABLEindex), ANSWER, 200, MyBUSADDRESS)
            If (R <> COMM_ERRORS.OK) Then Return R
            If (ANSWER.Length < 128) Then Exit Function
            DATA_TABLE(TABLEindex).TableFromRxString(ANSWER)
        Else
            ' Newer firmware addresses tables at &HC000 plus the index, sent high byte first.
            ' Index 5 gives &HC005, which is bytes 192 and 5, followed by 0 and the table count.
            Dim TABL_ADR As Integer = TABLEindex + &HC000
            Dim K As COMM_ERRORS
            K = MyCOMM.SEND("(" & Chr(160) & Chr(TABL_ADR >> 8) & Chr(TABL_ADR And 255) & Chr(0) & Chr(COUNT), ANSWER, 300, MyBUSADDRESS)
            If (K <> COMM_ERRORS.OK) Then Return K
            ' The answer has a 4-character header, then 128 characters per table. Table C is read
            ' from position 5+C*128 (Mid is 1-based). A short answer stops the loop, and tables
            ' parsed so far are kept.
            For C As Integer = 0 To COUNT - 1
                If ANSWER.Length < ((C + 1) * 128 + 4) Then Exit For
                If (IsNothing(DATA_TABLE(TABLEindex + C))) Then DATA_TABLE(TABLEindex + C) = New ClsTABLE
                ' INITIALIZE resets the slot before parsing. Clearing HasChanged afterwards marks
                ' the loaded data as matching the device.
                DATA_TABLE(TABLEindex + C).INITIALIZE(TABLEindex + C)
                DATA_TABLE(TABLEindex + C).TableFromRxString(Mid$(ANSWER, 5 + C * 128, 128))
                DATA_TABLE(TABLEindex + C).HasChanged = False
            Next
        End If
        Return COMM_ERRORS.OK
    End Function
    '===========================================================================
    Public Function SAVE_TABLE(ByVal TABLEindex As Integer, Optional ByVal COUNT As Integer = 1) As COMM_ERRORS
        Dim ANSWER As String = ""

        If (OfflineMode) Then Return COMM_ERRORS.OK

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        ' Here COUNT is forced to 1 before validation, the reverse of LOAD_TABLE's order, and any
        ' value outside 1 to 8 is rejected.
        If Version < 5.5F Then COUNT = 1
        If COUNT > 8 Or COUNT < 1 Then Return COMM_ERRORS.INVALID_ARGS
        If ((TABLEindex + COUNT - 1) > DATA_TABLE_LAST_IDX) Then Return COMM_ERRORS.INVALID_ARGS

        Dim T$ = "", R As COMM_ERRORS

        ' Tables are joined into one payload, and a missing slot is filled with 128 &HFF
        ' characters. The old format assigns T instead of appending, which is enough because COUNT
        ' was forced to 1 below 5.5.
        For C As Integer = 0 To COUNT - 1
            If Not IsNothing(DATA_TABLE(TABLEindex + C)) Then
                If (Version >= 5.5F) Then
                    T &= DATA_TABLE(TABLEindex + C).TableToString
                Else
                    T = DATA_TABLE(TABLEindex + C).TableToOldString
                End If
            Else
                T &= New String(Chr(&HFF), 128)
            End If
        Next

        ' Before 5.31 the write uses "E" and the same 255-minus-index byte as the old read. Newer
        ' firmware uses ")" Chr(160) and the &HC000-based address with no count byte. HasChanged
        ' is not reset here.
        If (Version < 5.31F) Then
            R = MyCOMM.SEND("E" & Chr(255 - TABLEindex) & T, ANSWER, 200, MyBUSADDRESS)
        Else
            Dim TABL_ADR As Integer = &HC000 + TABLEindex
            R = MyCOMM.SEND(")" & Chr(160) & Chr(TABL_ADR >> 8) & Chr(TABL_ADR And 255) & T, ANSWER, 300, MyBUSADDRESS)
        End If
        Return R
    End Function
    '==========================================================================================================
    Public Sub COPY_TABLE(ByVal FromIDX As Integer, ByVal ToIDX As Integer)


        ' Fields are copied into the existing target object, so the target keeps its own MyIndex.
        ' Both slots must already hold tables, and the target's OBJ_ADDED and TABELLE arrays must
        ' be at least as long as the source's.
        Dim FROMt As ClsTABLE = DATA_TABLE(FromIDX)
        Dim T As ClsTABLE = DATA_TABLE(ToIDX)
        T.FUNKTION = FROMt.FUNKTION
        ' The copy marks the target as changed, unlike loads, which clear the flag.
        T.HasChanged = True
        T.highRESPONSE = FROMt.highRESPONSE
        T.KOMMAS = FROMt.KOMMAS
        T.lowRESPONSE = FROMt.lowRESPONSE
        T.TEXT = FROMt.TEXT
        T.UNIT = FROMt.UNIT

        For C As Integer = 0 To FROMt.OBJ_ADDED.Length - 1
            T.OBJ_ADDED(C) = FROMt.OBJ_ADDED(C)
        Next
        For C As Integer = 0 To FROMt.TABELLE.Length - 1
            T.TABELLE(C).USED = FROMt.TABELLE(C).USED
            T.TABELLE(C).TEXT = FROMt.TABELLE(C).TEXT
            T.TABELLE(C).WERT = FROMt.TABELLE(C).WERT
        Next
    End Sub
    '==========================================================================================================

    Public Function CLEAR_TABLES() As COMM_ERRORS
        ' Missing slots are created, and every slot from 0 to DATA_TABLE_LAST_IDX is
        ' re-initialized with its own index.
        For C As Integer = 0 To DATA_TABLE_LAST_IDX
            If (IsNothing(DATA_TABLE(C))) Then DATA_TABLE(C) = New ClsTABLE
            DATA_TABLE(C).INITIALIZE(C)
        Next
        Return COMM_ERRORS.OK
    End Function

    '=========================================================================================================
    Public Function CreateSetupStringFromTableOld(ByRef FromTable As ClsTABLE, Optional ByVal WithText As Boolean = False) As String
        ' The result has the form "TBL", four hex digits of the index, ":", the hex of the
        ' old-format table data, and optionally ";" with the table text. If serialization throws,
        ' 128 null characters take the place of the hex part.
        Dim S As String = "TBL" & INTtoHEX16(FromTable.MyIndex) & ":"
        Dim T As String = ""
        Try
            Dim K As String = FromTable.TableToOldString
            STRINGtoHEX(K, T, False)
        Catch
            T = New String(vbNullChar, 128)
        End Try
        S &= T
        If WithText Then S &= ";" & FromTable.TEXT
        Return S
    End Function
    '=========================================================================================================
    Public Function CreateSetupStringFromTable(ByRef FromTable As ClsTABLE, Optional ByVal WithText As Boolean = False) As String
        ' This matches CreateSetupStringFromTableOld, but with the "TBD" header and the newer
        ' TableToString data.
        Dim S As String = "TBD" & INTtoHEX16(FromTable.MyIndex) & ":"
        Dim T As String = ""
        Try
            Dim K As String = FromTable.TableToString
            STRINGtoHEX(K, T, False)
        Catch
            T = New String(vbNullChar, 128)
        End Try
        S &= T
        If WithText Then S &= ";" & FromTable.TEXT
        Return S
    End Function
    '=========================================================================================================
    Public Function CreateTableFromSetupString(ByRef FILEstring As String, ByRef TABLEindex As Integer, Optional ByRef ToTable As ClsTABLE = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim TAB As ClsTABLE
        ' Characters 4 to 7 hold the index in hex, so "TBD000A:..." gives 10. The three-letter
        ' header is not checked, and both formats are parsed with TableFromRxString.
        TABLEindex = Val("&H" & Mid$(FILEstring, 4, 4))

        ' A caller-supplied ToTable is filled without any index range check. Otherwise the
        ' DATA_TABLE slot is checked, and created and initialized if it is empty.
        If Not IsNothing(ToTable) Then
            TAB = ToTable
        Else
            If (TABLEindex > DATA_TABLE_LAST_IDX) Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            If (TABLEindex < 0) Then Return COMM_ERRORS.Invalid_Index
            If IsNothing(DATA_TABLE(TABLEindex)) Then DATA_TABLE(TABLEindex) = New ClsTABLE : DATA_TABLE(TABLEindex).INITIALIZE(TABLEindex)
            TAB = DATA_TABLE(TABLEindex)
        End If

        ' FILEstring is shortened to the part before ";" only when exactly two parts exist, and
        ' the caller sees this because it is passed ByRef. The text goes to SetupText if the
        ' caller passed a non-Nothing string, otherwise it goes to TAB.TEXT.
        If InStr(FILEstring, ";") > 0 Then
            Dim Q() As String = FILEstring.Split(";")
            If (Q.Length = 2) Then FILEstring = Q(0)
            If Not IsNothing(SetupText) Then SetupText = Q(1) Else TAB.TEXT = Q(1)
        End If

        Dim T$ 'TABLE ohne headerinfo
        ' The hex data starts at character 9, after the three-letter header, four index digits and
        ' ":".
        T = "" : Dim ww = Mid$(FILEstring, 9)
        HEXtoSTRING(ww, T)
        TAB.TableFromRxString(T)

        Return COMM_ERRORS.OK
    End Function
    '===========================================================================
    Public Function LOAD_TIMELINE(ByVal INDEX As Integer) As COMM_ERRORS
        Dim ANSWER As String
        Dim CMD As String

        If (INDEX > 7 Or INDEX < 0) Then Return COMM_ERRORS.INVALID_ARGS

        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        ANSWER = ""
        ' The version threshold here is read from DMXFACEconsole.DMXface, not from this instance's
        ' Version.
        If (DMXFACEconsole.DMXface.Version < 5.41F) Then
            ' Older firmware sends a timeline as two 512-character blocks, numbered 2*INDEX and
            ' 2*INDEX+1 after Chr(&H19) Chr(0). Index 3 reads blocks 6 and 7, which are joined
            ' into 1024 characters.
            Dim I As Integer = INDEX * 2
            Dim STR As String = ""
            CMD = Chr(&H19) & Chr(0) & Chr(I)
            Dim S As COMM_ERRORS
            S = MyCOMM.SEND(CMD, ANSWER, 500, MyBUSADDRESS)
            If (S <> COMM_ERRORS.OK) Then Return S
            STR = Mid$(ANSWER, 1, 512)
            CMD = Chr(&H19) & Chr(0) & Chr(I + 1)
            S = MyCOMM.SEND(CMD, ANSWER, 500, MyBUSADDRESS)
            If (S <> COMM_ERRORS.OK) Then Return S
            STR &= Mid$(ANSWER, 1, 512)
            TIMELINE(INDEX).TimelineFromRxString(STR)
        Else
            ' Newer firmware addresses timelines at &H4000 plus the index and skips the
            ' 4-character answer header. An answer under 1028 characters leaves the timeline
            ' unchanged, yet HasChanged is still cleared below.
            Dim TRADR As Integer = &H4000 + INDEX
            CMD = "(" & Chr(160) & Chr(TRADR >> 8) & Chr(TRADR And 255)

            Dim S As COMM_ERRORS
            S = MyCOMM.SEND(CMD, ANSWER, 500, MyBUSADDRESS)
            If (S <> COMM_ERRORS.OK) Then Return S

            If (ANSWER.Length >= (1024 + 4)) Then
                TIMELINE(INDEX).TimelineFromRxString(Mid(ANSWER, 5))
            End If
        End If
        TIMELINE(INDEX).HasChanged = False
        Return COMM_ERRORS.OK
    End Function
    '=========================================================================================================
    Public Function SAVE_TIMELINE(ByVal INDEX As Integer) As COMM_ERRORS
        Dim ANSWER As String
        Dim CMD As String

        '--- TEST OFFLINE ----- 
        If (OfflineMode) Then
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        ' An empty timeline slot counts as nothing to save and returns OK without sending.
        If IsNothing(TIMELINE(INDEX)) Then
            Return COMM_ERRORS.OK
        End If

        ANSWER = ""
        If (INDEX < 0 Or INDEX > 7) Then Return COMM_ERRORS.INVALID_ARGS

        Dim S As COMM_ERRORS
        If (Version < 5.41F) Then
            ' Older firmware writes the two halves with Chr(&H19) Chr(1): entries 0 to 127 go to
            ' block 2*INDEX and entries 128 to 255 to block 2*INDEX+1. A failed first half stops
            ' before the second is sent.
            Dim CMDlo As String = Chr(&H19) & Chr(1) & Chr(INDEX * 2)
            Dim CMDhi As String = Chr(&H19) & Chr(1) & Chr(INDEX * 2 + 1)
            CMDlo &= TIMELINE(INDEX).TimelineToTxString(0, 127)
            CMDhi &= TIMELINE(INDEX).TimelineToTxString(128, 255)

            S = MyCOMM.SEND(CMDlo, ANSWER, 500, MyBUSADDRESS)
            If (S <> COMM_ERRORS.OK) Then Return S
            S = MyCOMM.SEND(CMDhi, ANSWER, 500, MyBUSADDRESS)
            If (S <> COMM_ERRORS.OK) Then Return S
        Else
            Dim TRADR As Integer = &H4000 + INDEX
            CMD = ")" & Chr(160) & Chr(TRADR >> 8) & Chr(TRADR And 255)
            CMD &= TIMELINE(INDEX).TimelineToTxString(0, 255)
            S = MyCOMM.SEND(CMD, ANSWER, 500, MyBUSADDRESS)
        End If
        ' HasChanged is cleared only after a successful send, so a failed save leaves the timeline
        ' marked as changed.
        If (S = COMM_ERRORS.OK) Then TIMELINE(INDEX).HasChanged = False
        Return S
    End Function

End Class
