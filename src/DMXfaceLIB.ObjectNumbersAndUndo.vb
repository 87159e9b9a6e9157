' Converts between packed 16-bit ObjectNr values and older numbering schemes for calls, ports, DMX
' channels and sequences, splits object numbers into a type base and an array index, reads object
' numbers from setup-file lines, and keeps an undo list of setup-string snapshots. TYPEofOBJECT
' does the splitting that OBJECTtoDMXOLD, ISofOBJECTS, GetSetupStringByObjectNr and UNDO_ToList
' rely on. UNDO_Add serializes an object's current state through GetSetupStringByObjectNr and
' passes it to UNDO_AddData, which appends to the shared UNDO array and numbers it from the
' UNDO_ID counter. UNDO_ToList then shows entries newest first by their text, and UNDO_Remove
' resets entries matched by that same text.
Partial Module DMXfaceLIB

#Region "Undo-System"

    ''' <summary>
    ''' Selects the first list entry that matches TEXT and returns its index, or -1 when nothing
    ''' matches; on no match the current selection is left as it was.
    ''' </summary>
    Public Function SET_LISTBOX(ByRef LISTBX As ListBox, ByVal TEXT As String, Optional ByVal WITH_INSTR As Boolean = False) As Integer
        Select Case TEXT
            ' An empty TEXT clears the selection instead of searching.
            Case "" ' no selection
                LISTBX.SelectedIndex = -1 : Return -1
            Case Else
                For Y As Integer = 0 To LISTBX.Items.Count - 1
                    If Not WITH_INSTR Then
                        If LISTBX.Items.Item(Y) = TEXT Then
                            LISTBX.SelectedIndex = Y
                            Return Y
                        End If
                    Else
                        ' The test is whether the item's text occurs inside TEXT, not the reverse,
                        ' so a longer TEXT such as "Scene 3 (edited)" selects an item "Scene 3".
                        If InStr(TEXT, LISTBX.Items.Item(Y)) <> 0 Then
                            LISTBX.SelectedIndex = Y
                            Return Y
                        End If
                    End If
                Next Y
                Return -1
        End Select
    End Function
    ''' <summary>
    ''' Maps an object number to the one-byte call number used by old program steps; CallOldToObject
    ''' is its inverse for the call ranges.
    ''' </summary>
    Public Function OBJECTtoCALLold(ByVal OBJNR As ObjectNr, Optional ByVal RETURN_OBJNR_NOTHINGas As Byte = 0) As Byte
        ' do not use anymore, compatibility only :
        ' changes objectnumber to old call number for program - used in program step

        'CallNR is between 0 and 198, 199 and 223 for programs, 255 does not call anything
        Select Case OBJNR
            Case ObjectNr.ALLOFF : Return &H0
            ' NOTHNG maps to the caller's choice, 0 by default, so 0 can mean either all-off or
            ' nothing.
            Case ObjectNr.NOTHNG : Return RETURN_OBJNR_NOTHINGas
            Case ObjectNr.DONOTHING : Return &HFF
        End Select
        ' Plain objects use the low byte shifted up by one, because call 0 is reserved for ALLOFF:
        ' object low byte 4 gives call 5.
        If (OBJNR And ObjectNr.VALUE_BYTE) = 0 Then
            Return (OBJNR And &HFF) + 1
        Else
            If (OBJNR And ObjectNr.VALUE_BYTE) = ObjectNr.PROGRAM Then
                ' The program index sits in bits 4 to 11, so PROGRAM + &H60 yields NR 6.
                Dim NR As Byte = (OBJNR And &HFF0US) >> 4
                ' Program indexes 0 to 30 go to 224 to 254 and 31 to 55 go to 199 to 223: index 6
                ' gives 230, index 31 gives 199; higher indexes fall through to &HFF.
                If NR < 31 Then Return NR + 224 ' 224...254 = programs 1...31
                If NR < 56 Then Return NR - 31 + 199 ' 199...223 = programs 32...56
            End If
            Return &HFF
        End If
    End Function
    ''' <summary>
    ''' Inverse of OBJECTtoCALLold: 0 and 255 are special, 1 to 198 are plain objects and the rest
    ''' are programs.
    ''' </summary>
    Public Function CallOldToObject(ByVal CALLold As Byte, Optional ByVal RETURN_ZEROas As ObjectNr = ObjectNr.ALLOFF) As ObjectNr
        ' do not use anymore, compatibility only :
        ' changes call number with 1...199 and 224...254 to objectnumber    ' - used in program step
        ' changes from old objectnumber (00xx) to new ObjectNumber (F0xx)
        Select Case CALLold
            Case &H0 ' 0 does not change the active program
                Return RETURN_ZEROas
            Case &HFF ' 255 does not call any program
                Return ObjectNr.DONOTHING
            Case 1 To 198 ' normal object number, with a change
                ' Call 5 gives object 4, undoing the +1 offset.
                Return CALLold - 1
            Case 199 To 223 ' call program 32...56
                ' Call 199 gives program index 31, stored as PROGRAM + &H1F0.
                Return ((CALLold - 199 + 31) << 4) + ObjectNr.PROGRAM
            Case Else ' 224...254 call program nr 1...31
                ' Call 230 gives program index 6, stored as PROGRAM + &H60.
                Return ((CALLold - 224) << 4) + ObjectNr.PROGRAM
        End Select
    End Function
    ''' <summary>
    ''' Maps an input or bus port object to the old single-byte port number; any other object gives
    ''' 255.
    ''' </summary>
    Public Function ObjectToPortOld(ByVal OBJNR As ObjectNr) As Byte
        'ObjectNr.BUSPORT = $8800 ' BUS
        'ObjectNr.BUSPORT_AD = $8A00 ' BUS_AD
        'ObjectNr.PORTS = $8000 ' IN
        'ObjectNr.INPORT_AD = $8200 ' IN_AD
        ' do not use anymore, compatibility only :
        '
        'old port number 00...39 is for out-ports $00...$23 (0...35) and in-ports $27...$2F (=36...55)
        Dim LO As Byte = OBJNR And 255
        ' Only the high byte decides the port kind; the low byte is the port index.
        Select Case (OBJNR And &HFF00US)
            Case &H8800US, &H8A00US ' BUS
                ' Bus ports follow the 24 input ports in the old numbering and are capped at 55:
                ' bus index 5 gives 29.
                LO += 24 : If LO > 55 Then LO = 55
                Return LO
            Case &H8000US, &H8200US ' IN
                Return LO
            Case Else : Return 255
        End Select
    End Function
    ''' <summary>
    ''' Inverse of ObjectToPortOld: 0 to 23 become input ports and 24 to 55 become bus ports, with
    ''' asADport choosing the analog variant.
    ''' </summary>
    Public Function PortOldToObject(ByVal Portnr0 As Byte, Optional ByVal asADport As Boolean = False) As ObjectNr
        ' do not use anymore, compatibility only :
        '
        'old port number 00...39 is for out-ports $00...$23 (0...35) and in-ports $27...$2F (=36...55)
        If Portnr0 > 55 Then Portnr0 = 55
        If Portnr0 < 0 Then Portnr0 = 0
        If Portnr0 < 24 Then ' normal port
            If Not asADport Then
                Return Portnr0 + &H8000US
            Else
                Return Portnr0 + &H8200US
            End If
        Else ' BUS port
            ' Old 30 becomes bus index 6, so the result is &H8806 or &H8A06.
            Portnr0 -= 24
            If Not asADport Then
                Return Portnr0 + &H8800US
            Else
                Return Portnr0 + &H8A00US
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the 1-based old DMX channel number, or 0 when the object is not a DMX output.
    ''' </summary>
    Public Function OBJECTtoDMXOLD(OBJNR As ObjectNr) As Integer
        ' do not use anymore, compatibility only :
        Dim idx As Integer
        If TYPEofOBJECT(OBJNR, idx) <> ObjectNr.DMXOUT Then Return 0
        ' The offset from DMXOUT plus one: DMXOUT + 9 gives channel 10.
        Return (OBJNR - ObjectNr.DMXOUT) + 1
    End Function
    ''' <summary>
    ''' Old channel 0 means no channel; channel 10 gives DMXOUT + 9.
    ''' </summary>
    Public Function DMXOLDtoOBJECT(DMX As Integer) As ObjectNr
        ' do not use anymore, compatibility only :
        If DMX = 0 Then Return ObjectNr.NOTHNG
        Return CType(DMX - 1 + ObjectNr.DMXOUT, ObjectNr)
    End Function
    ''' <summary>
    ''' Old sequence numbers are 1-based; 0 means none.
    ''' </summary>
    Public Function SEQUENCEOLDtoOBJECT(SEQU_NR As Byte) As ObjectNr
        ' do not use anymore, compatibility only :
        If SEQU_NR = 0 Then Return ObjectNr.NOTHNG
        Return (ObjectNr.SEQUENCE + SEQU_NR) - 1
    End Function
    ''' <summary>
    ''' Returns the 1-based old sequence number, or 0 for NOTHNG and for offsets below 0 or above
    ''' the sequence count.
    ''' </summary>
    Public Function OBJECTtoSEQENCEOLD(SEQUENCE_OBJECT As ObjectNr) As Byte
        ' do not use anymore, compatibility only :
        If SEQUENCE_OBJECT = ObjectNr.NOTHNG Then Return 0
        SEQUENCE_OBJECT -= ObjectNr.SEQUENCE
        If SEQUENCE_OBJECT < 0 Then Return 0
        If SEQUENCE_OBJECT > DMXFACEconsole.DMXface.SEQUENCE.Count Then Return 0
        SEQUENCE_OBJECT += 1
        Return SEQUENCE_OBJECT
    End Function
    ''' <summary>
    ''' Overwrites every element with OBJ_NR, NOTHNG by default, without changing the array length;
    ''' a Nothing array becomes an empty one.
    ''' </summary>
    Public Sub INITIALIZE_OBJECTS(ByRef OBJ_ARRAY() As ObjectNr, Optional ByVal OBJ_NR As ObjectNr = ObjectNr.NOTHNG)
        If IsNothing(OBJ_ARRAY) Then OBJ_ARRAY = {}
        For IDX As Integer = 0 To OBJ_ARRAY.Length - 1
            OBJ_ARRAY(IDX) = OBJ_NR
        Next IDX
    End Sub
    ''' <summary>
    ''' Returns the type base of an object number and writes its array index to IDX; special and
    ''' setup objects are returned unchanged and leave IDX untouched.
    ''' </summary>
    Public Function TYPEofOBJECT(ByVal OBJNR As ObjectNr, Optional ByRef IDX As Integer = Nothing) As ObjectNr
        ' Check, if OBJNR is within the object-range, if, returns the object as high-components
        ' e.g. as PORTS, LCDPAGE, PROGRAM,...     IDX contains the Array-IDX
        '
        ' if the object is a setup-object, returns it-self
        '
        Select Case OBJNR
            Case ObjectNr.ALLOFF, ObjectNr.DONOTHING, ObjectNr.SETUP, ObjectNr.TASKS, ObjectNr.EMPTY, ObjectNr.NOTHNG ' SETUP-OBJECTS
                Return OBJNR 'APPERANCES
            Case ObjectNr.TIMELINE_PLAY, ObjectNr.TIMELINE_STOP, ObjectNr.TIMELINE_RESET ' TIMELINE FUNCTION
                Return OBJNR
            Case ObjectNr.LASTRECEIVED, ObjectNr.COM1BUFFER, ObjectNr.COM2BUFFER, ObjectNr.USBBUFFER, ObjectNr.RS485BUFFER, ObjectNr.LANBUFFER, ObjectNr.IRBUFFER
                Return OBJNR
            Case ObjectNr.RTCTIME, ObjectNr.DMXMASTER
                Return OBJNR
        End Select
        ' The top four bits select the object family.
        Dim TYPE As ObjectNr = OBJNR And &HF000US
        If TYPE = ObjectNr.PORTS Then ' port object
            ' Ports keep nine index bits and four subtype bits, so &H8A05 returns &H8A00 with IDX
            ' 5, separating IN, IN_AD, BUS and BUS_AD.
            If Not IsNothing(IDX) Then IDX = OBJNR And &H1FFUS
            Return OBJNR And &HFE00US
        End If
        If TYPE = ObjectNr.LCDPAGE Then ' LCD page-object
            If Not IsNothing(IDX) Then IDX = OBJNR And &HFFUS
            ' LCD pages narrow the type to the top five bits and then continue into the program
            ' test below.
            TYPE = OBJNR And &HF800US
        End If

        If TYPE = ObjectNr.PROGRAM Then ' program-object
            ' Programs are spaced 16 apart, so PROGRAM + &H60 gives IDX 6.
            If Not IsNothing(IDX) Then IDX = (OBJNR And &HFFFUS) >> 4
            TYPE = OBJNR And &HF800US
            Return TYPE
        Else
            ' Other objects use the low twelve bits as index and the top nibble as type.
            If Not IsNothing(IDX) Then IDX = OBJNR And &HFFFUS
            Return TYPE ' other objects
        End If

    End Function
    ''' <summary>
    ''' True when OBJNR itself or its type from TYPEofOBJECT appears in COMPARE_ARRAY, so a list may
    ''' hold exact objects or whole families; an empty array gives False.
    ''' </summary>
    Public Function ISofOBJECTS(ByVal OBJNR As ObjectNr, ByVal COMPARE_ARRAY() As ObjectNr) As Boolean
        '  check if v is any of x1 or x2...
        Dim TYPE As ObjectNr = TYPEofOBJECT(OBJNR)
        Dim IDX As Integer

        For IDX = 0 To COMPARE_ARRAY.Length - 1
            If OBJNR = COMPARE_ARRAY(IDX) Or TYPE = COMPARE_ARRAY(IDX) Then
                Return True
            End If
        Next IDX
        Return False
    End Function
    ''' <summary>
    ''' Appends OBJNR by growing the array one slot; a Nothing array is left as Nothing and nothing
    ''' is added.
    ''' </summary>
    Public Sub AddObjectToArray(ByVal OBJNR As ObjectNr, ByRef OBJARRAY() As ObjectNr)
        If Not IsNothing(OBJARRAY) Then
            ReDim Preserve OBJARRAY(OBJARRAY.Length)
            OBJARRAY(OBJARRAY.Length - 1) = OBJNR
        End If
    End Sub
    ''' <summary>
    ''' Reads the three-letter prefix of a setup line and returns the object it describes, or NOTHNG
    ''' for unknown prefixes and on any exception; when DataString is passed as a non-Nothing string
    ''' it receives the text after the object part.
    ''' </summary>
    Public Function GetObjectNrFromSetupString(ByVal SetupString As String, Optional ByRef DataString As String = Nothing) As ObjectNr
        ' Lines with an object number carry prefix plus four hex digits, so their data starts at
        ' character 9.
        Const LOADED_LENGTH As Integer = 9
        Dim DATAINDEX As Integer = LOADED_LENGTH : Dim NR As Integer
        Try
            Dim SERIES As String = Mid(SetupString, 1, 3)
            Select Case SERIES
                ' Setup-type lines share the single number &HAE80, and their data starts right
                ' after the prefix.
                Case "SYN", "SYA", "STM", "TPR", "RGB", "PWM", "TTS", "RS2", "SP2", "ACS", "DAL", "LED"
                    NR = &HAE80
                    DATAINDEX = 4

                Case "SZD", "SZN", "SZU"
                    ' Starting at -1 turns the 1-based hex number into a 0-based one: "SZD0003"
                    ' gives 2, and "SZD0000" gives -1, which the final mask makes &HFFFF.
                    NR = -1
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case "TXT" 'NA
                    Return ObjectNr.NOTHNG
                Case "TRG" 'triggers
                    NR = ObjectNr.TRIGGER
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case "PRG" 'NA
                    NR = ObjectNr.PROGRAM
                    ' Program numbers are shifted into bits 4 and up: "PRG0006" gives PROGRAM +
                    ' &H60.
                    NR += Val("&H" + Mid(SetupString, 4, 4)) << 4
                Case pfSEQUENCE
                    NR = ObjectNr.SEQUENCE
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case "TBL", "TBD"
                    NR = ObjectNr.DATATABLE
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case "TML" 'NA
                    NR = ObjectNr.TIMELINE
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case pfLCDPAGE
                    NR = ObjectNr.LCDPAGE
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case pfDMXOUT
                    ' The file header line "DMXface:<model>" starts like a DMX line but names no object.
                    If Mid(SetupString, 4, 4) = "face" Then Return ObjectNr.NOTHNG
                    NR = ObjectNr.DMXOUT
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case "INP"
                    NR = ObjectNr.PORTS
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case "BUP" 'NA
                    NR = ObjectNr.BUSPORT
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case "OUP"
                    NR = ObjectNr.OUTPORT
                    NR += Val("&H" + Mid(SetupString, 4, 4))
                Case "UND" 'NA
                    NR = &HFFFD
                Case Else
                    Return ObjectNr.NOTHNG
            End Select
            If Not IsNothing(DataString) Then
                DataString = Mid(SetupString, DATAINDEX)
            End If
        Catch ex As Exception
            Return ObjectNr.NOTHNG
        End Try

        ' Masking to 16 bits keeps negative sums such as -1 inside the UShort range as &HFFFF.
        Return CUShort(NR And UShort.MaxValue)
    End Function
    ''' <summary>
    ''' Serializes the current state of the object into a setup string; types without a case here
    ''' give an empty string.
    ''' </summary>
    Private Function GetSetupStringByObjectNr(OBJNR As ObjectNr) As String
        Dim TYPE As ObjectNr = TYPEofOBJECT(OBJNR)
        Dim setupstring As String = ""
        Select Case TYPE
            Case ObjectNr.SCENE
                Dim X As Integer = OBJNR - ObjectNr.SCENE
                ' For a changed scene the string is built from a fresh scene filled by LOAD_SCENE
                ' that keeps only the edited TEXT, not from the changed in-memory scene.
                If DMXFACEconsole.DMXface.SCENE(X).HasChanged Then
                    Dim loadScene As New ClsSCENE
                    loadScene.Initialize(DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL, X)
                    loadScene.TEXT = DMXFACEconsole.DMXface.SCENE(X).TEXT
                    DMXFACEconsole.DMXface.LOAD_SCENE(loadScene, False)
                    setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromScene(loadScene, True)
                Else
                    setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromScene(DMXFACEconsole.DMXface.SCENE(X), True)
                End If
            Case ObjectNr.PROGRAM
                ' The program index is the offset shifted down by 4, matching the 16-step spacing.
                Dim Y As Integer = ((OBJNR - ObjectNr.PROGRAM) >> 4)
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromProgram(DMXFACEconsole.DMXface.PROGRAM(Y), True)
            Case ObjectNr.SEQUENCE
                Dim X As Integer = OBJNR - ObjectNr.SEQUENCE
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromSequence(DMXFACEconsole.DMXface.SEQUENCE(X), True)
            Case ObjectNr.TRIGGER
                Dim X As Integer = OBJNR - ObjectNr.TRIGGER
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromTrigger(DMXFACEconsole.DMXface.TRIGGER(X), True)
            Case ObjectNr.DATATABLE
                Dim X As Integer = OBJNR - ObjectNr.DATATABLE
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromTable(DMXFACEconsole.DMXface.DATA_TABLE(X), True)
            Case ObjectNr.LCDPAGE
                Dim X As Integer = OBJNR - ObjectNr.LCDPAGE
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromLcdPage(DMXFACEconsole.DMXface.LCD_DATA.LCDpage(X), True)
            Case ObjectNr.TIMELINE
                Dim X As Integer = OBJNR - ObjectNr.TIMELINE
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromTimeline(DMXFACEconsole.DMXface.TIMELINE(X), True)
            Case ObjectNr.SETUP, ObjectNr.TASKS
                ' SETUP and TASKS both serialize the whole setup.
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromSetup(DMXFACEconsole.DMXface.SETUP, True, False)
            Case ObjectNr.DMXOUT
                Dim X As Integer = OBJNR - ObjectNr.DMXOUT
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromDMXOUT(DMXFACEconsole.DMXface.DMX_Channels(X), True)
            Case ObjectNr.OUTPORT
                Dim X As Integer = OBJNR - ObjectNr.OUTPORT
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromOUTPORT(DMXFACEconsole.DMXface.OUTPORT(X), True)
            Case ObjectNr.PORTS
                Dim X As Integer = OBJNR - ObjectNr.PORTS
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromINPORT(DMXFACEconsole.DMXface.INPORT(X), True)
            Case ObjectNr.INPORT_AD
                Dim X As Integer = OBJNR - ObjectNr.INPORT_AD
                ' Analog inputs share the INPORT array with plain inputs, and likewise BUSPORT_AD
                ' below shares BUSPORT.
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromINPORT(DMXFACEconsole.DMXface.INPORT(X), True)
            Case ObjectNr.BUSPORT
                Dim X As Integer = OBJNR - ObjectNr.BUSPORT
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromBUSPORT(DMXFACEconsole.DMXface.BUSPORT(X), True)
            Case ObjectNr.BUSPORT_AD
                Dim X As Integer = OBJNR - ObjectNr.BUSPORT_AD
                setupstring = DMXFACEconsole.DMXface.CreateSetupStringFromBUSPORT(DMXFACEconsole.DMXface.BUSPORT(X), True)
        End Select
        Return setupstring
    End Function
    ''' <summary>
    ''' Records an undo step holding the object's setup string as it is at the moment of the call,
    ''' labelled with the time to the second and the object's name.
    ''' </summary>
    Public Sub UNDO_Add(OBJNR As ObjectNr, Optional InfoText As String = "")
        Dim data As String = GetSetupStringByObjectNr(OBJNR)

        If InfoText = "" Then InfoText = "  Change of "
        InfoText = Format(Now, "HH:mm:ss") + "  " + InfoText + "  " + OBJECTtoTEXT(OBJNR, False, "", False)
        UNDO_AddData(data, OBJNR, InfoText)
        ' Refreshes the undo window only when it is open.
        If Not IsNothing(My.Forms.FrmDMXFACE.FRM_UNDO) Then My.Forms.FrmDMXFACE.FRM_UNDO.SHOW_UNDO()
    End Sub
    ''' <summary>
    ''' Appends one undo entry with a new ID; NOTHNG objects and empty setup strings add nothing,
    ''' which includes types GetSetupStringByObjectNr does not serialize.
    ''' </summary>
    Public Sub UNDO_AddData(ByVal SetupString As String, ByVal OBJNR As ObjectNr, Optional ByVal InfoText As String = "")
        If OBJNR = ObjectNr.NOTHNG Then Exit Sub
        If InfoText = "" Then InfoText = OBJECTtoTEXT(OBJNR, True, "Unnamed undo step : ", False)
        ' The array is created before the empty-string test, so after this call UNDO is never
        ' Nothing.
        If IsNothing(UNDO) Then UNDO = {}
        If SetupString = "" Then Exit Sub

        Dim IDX As Integer = UNDO.Length
        ReDim Preserve UNDO(IDX)
        UNDO(IDX).ID = UNDO_ID
        ' IDs rise by one per entry and are never reused here.
        UNDO_ID += 1
        UNDO(IDX).OBJNR = OBJNR
        UNDO(IDX).DATA = SetupString
        UNDO(IDX).TEXT = InfoText
    End Sub
    ''' <summary>
    ''' Fills the list with undo texts newest first; a ForOBJNR other than NOTHNG is compared
    ''' against each entry's type, so it should be a type base such as PROGRAM.
    ''' </summary>
    Public Sub UNDO_ToList(ByRef List As ListBox, Optional ByVal ForOBJNR As ObjectNr = ObjectNr.NOTHNG)
        List.Items.Clear()
        If IsNothing(UNDO) Then Exit Sub
        For Y As Integer = UNDO.Length - 1 To 0 Step -1
            Dim ADDITEM As Boolean = True
            If UNDO(Y).OBJNR = ObjectNr.NOTHNG Then ADDITEM = False
            If Not ForOBJNR = ObjectNr.NOTHNG Then
                If TYPEofOBJECT(UNDO(Y).OBJNR) <> ForOBJNR Then ADDITEM = False
            End If
            ' Only the text is listed, and UNDO_Remove finds entries by that same text.
            If ADDITEM Then List.Items.Add(UNDO(Y).TEXT)
        Next Y
    End Sub
    ''' <summary>
    ''' Resets every undo entry whose text matches instead of shrinking the array, so two entries
    ''' with equal text, such as the same change twice within one second, are reset together.
    ''' </summary>
    Public Sub UNDO_Remove(ByVal Undo_Text As String)
        For IDX As Integer = UNDO.Length - 1 To 0 Step -1
            If UNDO(IDX).OBJNR <> ObjectNr.NOTHNG AndAlso UNDO(IDX).TEXT = Undo_Text Then
                UNDO(IDX).INITIALIZE()
            End If
        Next IDX
    End Sub
#End Region

End Module
