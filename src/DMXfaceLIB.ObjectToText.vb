' Turns a 16-bit object number into a display label. A few fixed numbers map directly to
' predefined texts. Every other number is split by its top hex digit into a section (scenes,
' programs, DMX output and input, timelines, sequences, triggers, outports, input and bus ports,
' timers, char buffers, LCD pages, tables). The offset inside that section becomes a short label
' such as "S3". Unless SUPRESSname is set, the user text from the matching DMXFACEconsole.DMXface
' collection is added in parentheses. ADDtext is put in front of the result, and a number in an
' unlisted section yields an empty string.
Partial Module DMXfaceLIB

    ' #################################################################################################################
    Public Function OBJECTtoTEXT(ByVal OBJECTnumber As Integer, Optional ByVal SUPRESSname As Boolean = False, Optional ByVal ADDtext As String = "", Optional ByVal ReturnNothingBlank As Boolean = False) As String
        '
        Select Case OBJECTnumber
            ' predefined
            Case 4094           ' 0FFEh
                OBJECTtoTEXT = psALLOFF
            Case 4095           ' 0FFFh
                OBJECTtoTEXT = psDONOTHING
            Case 65535 '&HFFFF
                ' With ReturnNothingBlank set, the caller gets an empty string for 0xFFFF instead
                ' of the literal "Undefined / Nothing" text.
                If Not ReturnNothingBlank Then OBJECTtoTEXT = "Undefined / Nothing" Else OBJECTtoTEXT = ""
            Case 44288          ' 0xAD00  lastreceived, special for an empty ProgrammStep
                OBJECTtoTEXT = psLASTRECEIVED
            Case 65534 '&HFFfe                ' special definition for userfeedback (EMPTY object)
                OBJECTtoTEXT = psEMPTY
            Case 44672                                  ' special function not assigned to the group-object selection menu
                OBJECTtoTEXT = psSETUP                  ' this is for buildin defined functions
            Case 44720                                  ' special function for the SetupWizzard
                OBJECTtoTEXT = "Tasks"
            Case Else
                Dim USERobjectText As String = ""
                Dim OBJECTnumberString As String = ""
                ' Masking with &HF000 keeps only the top hex digit as the section; for example
                ' 0x1023 gives section 0x1000. The special numbers above are matched first, so
                ' 0x0FFE, 0x0FFF and 0xAD00 never reach the scene or char buffer sections.
                Dim SECTIONnumber As Integer = OBJECTnumber And &HF000
                Select Case SECTIONnumber
                    Case &H0             ' scenes           0x0000 = 0
                        Dim I As Integer = OBJECTnumber - &H0
                        ' The index is checked against Count before the lookup, so a scene beyond
                        ' the list still gets its "S" label, just without a name.
                        If I < DMXFACEconsole.DMXface.SCENE.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.SCENE(I).TEXT
                        OBJECTnumberString = "S" & (I + 1).ToString
                    Case &H1000             ' programs         0x1000 = 4096
                        Dim PRG As Integer = OBJECTnumber - &H1000
                        ' The program offset packs the step into its low 4 bits. For 0x1023 the
                        ' offset is 0x23, giving STP = 3 and PRG = 2, so the label is "P3.4". Step
                        ' 0 gives the plain "P3", which allows 16 steps per program.
                        Dim STP As Integer = PRG And 15                         ' Step
                        PRG >>= 4                                               ' Programm
                        If PRG < DMXFACEconsole.DMXface.PROGRAM.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.PROGRAM(PRG).TEXT
                        OBJECTnumberString = "P" & (PRG + 1).ToString
                        If STP > 0 Then OBJECTnumberString = OBJECTnumberString & "." & (STP + 1).ToString
                    Case &H2000             ' DMX output    0x2000 = 8192
                        Dim I As Integer = OBJECTnumber - &H2000
                        If I <= DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then
                            Try
                                ' Any exception while reading the channel name is caught and
                                ' leaves the name empty, so the number label is still returned.
                                If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.DMX_Channels(I).TEXT
                            Catch
                                USERobjectText = ""
                            End Try
                        End If
                        OBJECTnumberString = psDMXOUT & (I + 1).ToString
                    Case &H3000             ' DMX input    0x3000 = 12288
                        ' DMX inputs carry no user name here, so only the number label is built.
                        Dim I As Integer = OBJECTnumber - &H3000
                        OBJECTnumberString = psDMXIN & (I + 1).ToString
                    Case &H4000             ' timeline         0x4000 = 16384
                        Dim I As Integer = OBJECTnumber - &H4000
                        OBJECTnumberString = psTIMELINE & (I + 1).ToString
                        If I < DMXFACEconsole.DMXface.TIMELINE.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.TIMELINE(I).Text
                    Case &H5000             '  sequencer trigger      0x5000 = 20480
                        Dim I As Integer = OBJECTnumber - &H5000
                        If I < DMXFACEconsole.DMXface.SEQUENCE.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.SEQUENCE(I).TEXT
                        OBJECTnumberString = psSEQUENCE & (I + 1).ToString
                    Case &H7000             ' special IO-functions, FPanel   0x7000 = 28672
                        Dim I As Integer = OBJECTnumber - &H7000
                        If I < DMXFACEconsole.DMXface.OUTPORT.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.OUTPORT(I).TEXT
                        OBJECTnumberString = psOUTPORT & (I + 1).ToString
                    ' Case order has no effect because the section values are distinct; triggers
                    ' get the fixed prefix "T".
                    Case &H6000                         ' trigger   0x6000 = 24576
                        Dim T As Integer = OBJECTnumber - &H6000
                        If T < DMXFACEconsole.DMXface.TRIGGER.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.TRIGGER(T).TEXT
                        OBJECTnumberString = "T" & (T + 1).ToString
                    Case &H8000             ' input-ports          0x8000 = 32768
                        Dim I As Integer = 0
                        ' This section is subdivided by its second hex digit: 0x80xx digital
                        ' ports, 0x82xx analog ports, 0x88xx bus ports, 0x8Axx bus analog values.
                        ' For 0x8205 the offset is 5 and the label is psINPORT_AD followed by "6".
                        ' Any other sub-range matches no case, so the result is ADDtext alone.
                        Select Case OBJECTnumber And &HFF00
                            Case &H8000     ' ports
                                I = OBJECTnumber - &H8000
                                OBJECTnumberString = psINPORT & (I + 1).ToString
                                If I < DMXFACEconsole.DMXface.INPORT.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.INPORT(I).TEXT
                            Case &H8200     ' analog ports
                                I = OBJECTnumber - &H8200
                                OBJECTnumberString = psINPORT_AD & (I + 1).ToString
                                ' Analog ports take their name from the same INPORT entry as the
                                ' digital port with that index.
                                If I < DMXFACEconsole.DMXface.INPORT.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.INPORT(I).TEXT
                            Case &H8800     ' internal-port
                                I = OBJECTnumber - &H8800
                                OBJECTnumberString = psBUSPORT & (I + 1).ToString
                                If I < DMXFACEconsole.DMXface.BUSPORT.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.BUSPORT(I).TEXT
                            Case &H8A00     ' bus port special access to analog values
                                I = OBJECTnumber - &H8A00
                                OBJECTnumberString = psBUSPORT_AD & (I + 1).ToString
                                ' Bus analog values share their names with the BUSPORT entries in
                                ' the same way.
                                If I < DMXFACEconsole.DMXface.BUSPORT.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.BUSPORT(I).TEXT
                        End Select
                    Case &H9000             ' timer         0x9000 = 36864
                        Dim I As Integer = OBJECTnumber - &H9000
                        OBJECTnumberString = psTIMER & (I + 1).ToString
                        If I < DMXFACEconsole.DMXface.TIMER.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.TIMER(I).TEXT
                    Case &HA000             ' charbuffer    0xA000 = 40960
                        Dim I As Integer = OBJECTnumber - &HA000
                        OBJECTnumberString = psCHARBUFFER & (I + 1).ToString
                        If I < DMXFACEconsole.DMXface.CHARbuffer.Count Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.CHARbuffer(I).TEXT
                    Case &HB000             ' lcd page      0xB000 = 45056
                        Dim L As Integer = OBJECTnumber - &HB000
                        If L < DMXFACEconsole.DMXface.LCD_MAX_PAGES Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.LCD_DATA.LCDpage(L).TEXT
                        ' Unlike the other sections, the LCD page number is shown zero-based, so
                        ' 0xB000 is labelled page 0.
                        OBJECTnumberString = psLCDPAGE & L.ToString
                    Case &HC000             ' table         0xC000 = 49152
                        Dim L As Integer = OBJECTnumber - &HC000
                        If L < DMXFACEconsole.DMXface.DATA_TABLE_LAST_IDX Then If Not SUPRESSname Then USERobjectText = DMXFACEconsole.DMXface.DATA_TABLE(L).TEXT
                        OBJECTnumberString = psDATATABLE & (L + 1).ToString
                    ' Sections with no case here (0xD000, 0xE000 and the parts of 0xF000 not
                    ' handled as special numbers) return an empty string, without ADDtext.
                    Case Else
                        Return ""
                End Select
                ' The result is ADDtext, then the label, then the name in parentheses if one was
                ' found. For example, scene 0x0002 named "Intro" with no ADDtext gives "S3
                ' (Intro)". When SUPRESSname is set, or the index is past the list, only the label
                ' is returned.
                If USERobjectText = "" Then
                    Return ADDtext & OBJECTnumberString
                Else
                    Return ADDtext & OBJECTnumberString & " (" & USERobjectText & ")"
                End If
        End Select
    End Function
    '
End Module
