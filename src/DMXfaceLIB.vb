' Converts object references typed by the user, such as "P1", "DMX.Out:12" or "TimeLine:3", into
' numeric ObjectNr codes, and holds the shared tables that drive the conversion. Each object kind
' has a display prefix (ps) and an upper-case search token (pf). TEXTtoOBJECT normalises the input
' and reads a number from it. It then tests the permitted kinds in a fixed order, and the first
' kind whose token occurs anywhere in the text decides the result. The code is that kind's base
' ObjectNr plus an offset, and the matching display text is rebuilt through OBJECTtoTEXT so the
' caller can show it back. The ALLOW_ arrays are passed in to limit which kinds a given input may
' resolve to.
Imports SPaL_FADERcontrol.FaderV2
Imports System.IO.Ports

Partial Module DMXfaceLIB
    Public UNDO() As _UNDO
    Public UNDO_ID As Integer = 0
    ''' <summary>
    ''' Declared with upper bound -1, so it starts as a zero-length array rather than Nothing and
    ''' can be grown with ReDim Preserve without a null check.
    ''' </summary>
    Public MoveObjects(-1) As _ObjectMove
    ''' <summary>
    ''' These form references are module-wide and stay Nothing until something assigns them.
    ''' </summary>
    Public RefToMEDIA_PLAYER As FrmMEDIA_PLAYER
    Public RefToTIMELINEeditor As FrmTIMELINE
    ''' <summary>
    ''' Constants come in pairs: the ps value is what ReturnText shows, and the pf value is searched
    ''' for with InStr in the upper-cased, colon-free and dot-free input, so a pf token must be
    ''' upper case and must not contain ":" or ".".
    ''' </summary>
    Public Const psALLOFF As String = "All Off"
    Public Const pfALLOFF As String = "ALL OFF"
    Public Const psDONOTHING As String = "Do Nothing"
    Public Const pfDONOTHING As String = "NOTHING"
    Public Const psEMPTY As String = "Empty"
    Public Const pfEMPTY As String = "EMPTY"
    ''' <summary>
    ''' The scene and program tokens are single letters, and InStr matches substrings, so any text
    ''' that reaches those checks and contains an S or a P is treated as a scene or a program; that
    ''' is why they are tested after the longer tokens.
    ''' </summary>
    Public Const psSCENE As String = "S"
    Public Const pfSCENE As String = "S"
    Public Const psPROGRAM As String = "P"
    Public Const pfPROGRAM As String = "P"
    Public Const psDMXOUT As String = "DMX.Out:"
    Public Const pfDMXOUT As String = "DMX"
    Public Const psDMXIN As String = "DMX.In:"
    Public Const pfDMXIN As String = "DMXIN"
    Public Const psTIMELINE As String = "TimeLine:"
    Public Const pfTIMELINE As String = "TIMELINE"
    Public Const psSEQUENCE As String = "SEQ:"
    Public Const pfSEQUENCE As String = "SEQ"
    Public Const psTRIGGER As String = "T"
    Public Const pfTRIGGER As String = "T"
    Public Const psOUTPORT As String = "OUT:"
    Public Const pfOUTPORT As String = "OUT"
    Public Const psOUTPORT_ALL As String = "All Outports:"
    Public Const pfOUTPORT_ALL As String = "ALL OUT"
    Public Const psINPORT As String = "IN.Dig:"
    Public Const pfINPORT As String = "IN"
    Public Const psINPORT_AD As String = "IN.AD:"
    Public Const pfINPORT_AD As String = "INAD"
    Public Const psBUSPORT As String = "BUS.Dig:"
    Public Const pfBUSPORT As String = "BUS"
    Public Const psBUSPORT_AD As String = "BUS.AD:"
    Public Const pfBUSPORT_AD As String = "BUSAD"
    Public Const psTIMER As String = "Timer:"
    Public Const pfTIMER As String = "TIMER"
    Public Const psCHARBUFFER As String = "CharBuffer:"
    Public Const pfCHARBUFFER As String = "CHAR"
    Public Const psLCDPAGE As String = "LCDpage:"
    Public Const pfLCDPAGE As String = "LCD"
    Public Const psDATATABLE As String = "Table:"
    Public Const pfDATATABLE As String = "TABLE"

    ''' <summary>
    ''' Only matched when the caller's allow list contains LASTRECEIVED, which ALLOW_ALL does not.
    ''' </summary>
    Public Const psLASTRECEIVED As String = "Last received"
    Public Const pfLASTRECEIVED As String = "LAST"

    ''' <summary>
    ''' Only matched when the caller's allow list contains SETUP, which ALLOW_ALL does not.
    ''' </summary>
    Public Const psSETUP As String = "Setup"
    Public Const pfSETUP As String = "SETUP"

    ''' <summary>
    ''' Default filter used when TEXTtoOBJECT gets no list; it has no EMPTY, LASTRECEIVED or SETUP
    ''' entries, so those tokens are ignored unless a caller passes a list that includes them.
    ''' </summary>
    Public ALLOW_ALL() As ObjectNr = {ObjectNr.SCENE, ObjectNr.ALLOFF, ObjectNr.DONOTHING, ObjectNr.PROGRAM, ObjectNr.DMXOUT, ObjectNr.DMXIN, ObjectNr.TIMELINE, ObjectNr.SEQUENCE, ObjectNr.TRIGGER, ObjectNr.OUTPORT, ObjectNr.PORTS, ObjectNr.INPORT_AD, ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD, ObjectNr.TIMER, ObjectNr.BUFFERS, ObjectNr.LCDPAGE, ObjectNr.DATATABLE, ObjectNr.TIMEFORMAT}
    Public ALLOW_SCENE_PROG() As ObjectNr = {ObjectNr.SCENE, ObjectNr.PROGRAM, ObjectNr.DONOTHING, ObjectNr.ALLOFF}
    Public ALLOW_SCENE_ONLY() As ObjectNr = {ObjectNr.SCENE}
    Public ALLOW_SCENE_PROG_ALLOFF() As ObjectNr = {ObjectNr.SCENE, ObjectNr.PROGRAM, ObjectNr.ALLOFF}
    Public ALLOW_SCENE_PROG_SEQUENCE() As ObjectNr = {ObjectNr.SCENE, ObjectNr.PROGRAM, ObjectNr.SEQUENCE, ObjectNr.DONOTHING, ObjectNr.ALLOFF}
    Public ALLOW_PROGRAM_ONLY() As ObjectNr = {ObjectNr.PROGRAM}
    Public ALLOW_READABLE() As ObjectNr = {ObjectNr.DMXOUT, ObjectNr.DMXIN, ObjectNr.BUFFERS, ObjectNr.SEQUENCE, ObjectNr.OUTPORT, ObjectNr.PORTS, ObjectNr.INPORT_AD, ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD, ObjectNr.TIMER, ObjectNr.TIMELINE}
    Public ALLOW_READABLEandEMPTY() As ObjectNr = {ObjectNr.DMXOUT, ObjectNr.DMXIN, ObjectNr.BUFFERS, ObjectNr.SEQUENCE, ObjectNr.OUTPORT, ObjectNr.PORTS, ObjectNr.INPORT_AD, ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD, ObjectNr.TIMER, ObjectNr.TIMELINE, ObjectNr.EMPTY}
    Public ALLOW_WRITEABLE() As ObjectNr = {ObjectNr.DMXOUT, ObjectNr.DMXIN, ObjectNr.BUFFERS, ObjectNr.OUTPORT, ObjectNr.PORTS, ObjectNr.INPORT_AD, ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD, ObjectNr.TIMER, ObjectNr.TIMELINE}
    Public ALLOW_CALLABLE() As ObjectNr = {ObjectNr.SCENE, ObjectNr.ALLOFF, ObjectNr.DONOTHING, ObjectNr.PROGRAM, ObjectNr.TIMELINE, ObjectNr.SEQUENCE, ObjectNr.TRIGGER}
    ''' <summary>
    ''' Assigning one array variable to another shares a single array object, so changing an element
    ''' through either name shows through both.
    ''' </summary>
    Public ALLOW_MOVEABLE() As ObjectNr = ALLOW_ALL
    Public ALLOW_DMXOUT() As ObjectNr = {ObjectNr.DMXOUT}
    Public ALLOW_DMXIN() As ObjectNr = {ObjectNr.DMXIN}
    Public ALLOW_DMXOUTandCHARbuff() As ObjectNr = {ObjectNr.DMXOUT, ObjectNr.BUFFERS}
    Public ALLOW_SCENEandDMXOUT() As ObjectNr = {ObjectNr.SCENE, ObjectNr.DMXOUT}
    Public ALLOW_OUTPORT() As ObjectNr = {ObjectNr.OUTPORT}
    Public ALLOW_INPORT() As ObjectNr = {ObjectNr.PORTS}
    Public ALLOW_INPORTandBUSPORT() As ObjectNr = {ObjectNr.PORTS, ObjectNr.BUSPORT}
    Public ALLOW_INPORT_ADandBUSPORT_AD() As UShort = {ObjectNr.INPORT_AD, ObjectNr.BUSPORT_AD}
    Public ALLOW_TRIGGER() As ObjectNr = {ObjectNr.TRIGGER}
    Public ALLOW_TIMER() As ObjectNr = {ObjectNr.TIMER}
    Public ALLOW_CHARBUFFER() As ObjectNr = {ObjectNr.BUFFERS}
    Public ALLOW_SEQUENCE() As ObjectNr = {ObjectNr.SEQUENCE}
    Public ALLOW_LCDPAGE() As ObjectNr = {ObjectNr.LCDPAGE}

    ''' <summary>
    ''' Returns the ObjectNr for the text and sets ReturnText to either the display text (prefixed
    ''' with ADD_TEXT for numbered kinds and SETUP) or an error text; on every failure path it
    ''' returns ObjectNr.NOTHNG. OBJbyNRonly supplies the kind when the input is a bare number, and
    ''' AllowPGwithSUBSTEP decides whether a program's ".n" substep is kept in the code.
    ''' </summary>
    Public Function TEXTtoOBJECT(ByRef INDATA As String, ByRef ReturnText As String, Optional ByVal ADD_TEXT As String = "", Optional ByVal ALLOW_OBJECTS() As ObjectNr = Nothing, Optional ByVal OBJbyNRonly As String = "", Optional ByVal AllowPGwithSUBSTEP As Boolean = False) As ObjectNr
        '-----------
        'input: "TEXT"
        'output: ObjectNr
        '
        'valid:
        'inputdata are the texts put OR returned by OBJECTtoTEXT Function
        'example: "P1" The Program #1
        '          The Program = "P" and #1
        '-----------
        Dim cINDATA As String
        Dim lPOS As Integer
        Dim cTMP_FULL As String
        Dim cERRTEXT As String
        Dim lNR As Integer
        Dim nX As Integer
        Dim lTMP As ObjectNr
        ' A missing list means everything in ALLOW_ALL is accepted.
        If IsNothing(ALLOW_OBJECTS) Then ALLOW_OBJECTS = DMXfaceLIB.ALLOW_ALL
        ' Null input yields NOTHNG with an empty ReturnText and no error text.
        If IsNothing(INDATA) Then
            ReturnText = ""
            TEXTtoOBJECT = ObjectNr.NOTHNG
            Exit Function
        End If

        ' Upper-casing lets lower-case input such as "dmx.out:5" match the upper-case pf tokens.
        cINDATA = INDATA.Trim.ToUpper

        'kill everything after "("
        lPOS = InStr(cINDATA, "(")
        ' Anything from the first "(" on is dropped, so a text that already carries a note, such
        ' as "P3 (Intro)", parses as "P3 ".
        If lPOS <> 0 Then cINDATA = Mid(cINDATA, 1, lPOS - 1)

        ' Colons are removed first and cTMP_FULL keeps the dots for the program substep; then dots
        ' are removed, e.g. "DMX.Out:12" becomes "DMX.OUT12" in cTMP_FULL and "DMXOUT12" in
        ' cINDATA.
        cINDATA = Replace(cINDATA, ":", "")
        cTMP_FULL = cINDATA
        cINDATA = Replace(cINDATA, ".", "")

        'lNR= 0 can only be produced by illegal inputs
        'the processing from there is same as out of range
        lPOS = InStr(INDATA, "(")
        ' The out-of-range error text is built from the caller's original INDATA, not the
        ' normalised copy, so the user sees their own spelling, e.g. "dmx.out:999(!Err:Out of
        ' range)".
        cERRTEXT = ""
        If lPOS <> 0 Then
            cERRTEXT = Mid(INDATA, 1, lPOS - 1) & "(!Err:Out of range)"
        Else
            cERRTEXT = INDATA & "(!Err:Out of range)"
        End If

        ' The number is read once from the dot-free text and reused by every numbered branch
        ' except PROGRAM, which parses cTMP_FULL again to keep the substep.
        lNR = ToInteger(cINDATA, 0, Integer.MaxValue, 0, True)


        'for objectNR only input mode
        If IsNumeric(cINDATA) Then
            ' For a bare number, the OBJbyNRonly kind is put in front (dots removed, colon kept)
            ' so a token can match: "5" with "DMX.Out:" becomes "DMXOUT:5". lNR is already 5 at
            ' this point. If CInt fails, the empty Catch leaves the text unchanged, so no token
            ' matches and the input falls through to the later error paths.
            Try
                Dim NRcheck As Integer = CInt(cINDATA)
                cINDATA = Replace(OBJbyNRonly, ".", "").ToUpper & cINDATA 'negative and zero result in errtext
            Catch ex As Exception
            End Try
        End If


        ' The keyword checks run first and return the fixed ps text without ADD_TEXT and without
        ' any number.
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.ALLOFF) >= 0 Then
            If InStr(cINDATA, pfALLOFF) <> 0 Then
                ReturnText = psALLOFF
                TEXTtoOBJECT = ObjectNr.ALLOFF
                Exit Function
            End If
        End If

        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.DONOTHING) >= 0 Then
            If InStr(cINDATA, pfDONOTHING) <> 0 Then
                ReturnText = psDONOTHING
                TEXTtoOBJECT = ObjectNr.DONOTHING
                Exit Function
            End If
        End If

        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.EMPTY) >= 0 Then
            If InStr(cINDATA, pfEMPTY) <> 0 Then
                ReturnText = psEMPTY
                TEXTtoOBJECT = ObjectNr.EMPTY
                Exit Function
            End If
        End If

        'TimeLine
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.TIMELINE) >= 0 Then
            ' TIMELINE is tested before the short tokens it contains ("IN", "T"). Numbers are
            ' 1-based: "TimeLine:3" gives lNR 3, which becomes ObjectNr.TIMELINE + 2.
            If InStr(cINDATA, pfTIMELINE) <> 0 Then
                If lNR > 0 And lNR <= DMXFACEconsole.DMXface.TIMELINE_MAX Then
                    lNR = lNR + ObjectNr.TIMELINE - 1
                    ' Rebuilding the text from the code, instead of echoing the input, gives the
                    ' caller the canonical spelling for display and for a later round trip.
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'last received
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.LASTRECEIVED) >= 0 Then
            ' Tested after TIMELINE and before the numbered kinds, so a text containing "LAST"
            ' resolves here only if no earlier token matched.
            If InStr(cINDATA, pfLASTRECEIVED) <> 0 Then
                ReturnText = psLASTRECEIVED
                TEXTtoOBJECT = ObjectNr.LASTRECEIVED
                Exit Function
            End If
        End If

        'charbufer
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.BUFFERS) >= 0 Then
            If InStr(cINDATA, pfCHARBUFFER) <> 0 Then
                ' The upper limit comes from the live CHARbuffer count, so the accepted range
                ' follows how many buffers exist at call time.
                If lNR > 0 And lNR <= DMXFACEconsole.DMXface.CHARbuffer.Count Then
                    lNR = lNR + ObjectNr.BUFFERS - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'lcdpage
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.LCDPAGE) >= 0 Then
            If InStr(cINDATA, pfLCDPAGE) <> 0 Then
                ' LCD pages are 0-based: "LCD0" maps to ObjectNr.LCDPAGE with no -1 offset, and
                ' the valid range is 0 to LCD_MAX_PAGES - 1.
                If lNR >= 0 And lNR < DMXFACEconsole.DMXface.LCD_MAX_PAGES Then
                    lNR = lNR + ObjectNr.LCDPAGE
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'timer
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.TIMER) >= 0 Then
            If InStr(cINDATA, pfTIMER) <> 0 Then
                ' Fixed range of 8 timers: "Timer:8" maps to ObjectNr.TIMER + 7, and "Timer:9"
                ' gives the out-of-range text.
                If lNR > 0 And lNR <= 8 Then
                    lNR = lNR + ObjectNr.TIMER - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'DMXin
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.DMXIN) >= 0 Then
            ' DMXIN is tested before DMX because "DMXIN" contains "DMX"; otherwise DMX input
            ' channels would be read as DMX outputs. The range is 1 to 512.
            If InStr(cINDATA, pfDMXIN) <> 0 Then
                If lNR > 0 And lNR <= 512 Then
                    lNR = lNR + ObjectNr.DMXIN - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'sequence
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.SEQUENCE) >= 0 Then
            ' SEQ is tested before the scene check because "SEQ" contains "S".
            If InStr(cINDATA, pfSEQUENCE) <> 0 Then
                If lNR > 0 And lNR <= DMXFACEconsole.DMXface.SEQUENCE.Count Then
                    lNR = lNR + ObjectNr.SEQUENCE - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'DMX
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.DMXOUT) >= 0 Then
            If InStr(cINDATA, pfDMXOUT) <> 0 Then
                ' The output range is capped by DMX_LIMIT_TOTAL, not by a fixed 512 as for DMX
                ' input.
                If lNR > 0 And lNR <= DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then
                    lNR = lNR + ObjectNr.DMXOUT - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'inports
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.INPORT_AD) >= 0 Then
            ' nX only matters as zero or non-zero. When PORTS is not allowed, a plain "IN" also
            ' counts as an analogue input, so "IN3" maps to INPORT_AD + 2. When PORTS is allowed,
            ' only "INAD" selects the analogue input.
            nX = InStr(cINDATA, pfINPORT_AD)
            If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.PORTS) < 0 Then
                nX = nX + InStr(cINDATA, pfINPORT)
            End If
            If nX <> 0 Then
                If lNR > 0 And lNR <= 24 Then
                    lNR = lNR + ObjectNr.INPORT_AD - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If
        ' "INAD" also contains "IN", so analogue inputs must be resolved in the block above first;
        ' reaching here with "IN5" gives ObjectNr.PORTS + 4 for inputs 1 to 24.
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.PORTS) >= 0 Then
            If InStr(cINDATA, pfINPORT) <> 0 Then
                If lNR > 0 And lNR <= 24 Then
                    lNR = lNR + ObjectNr.PORTS - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'bus
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.BUSPORT_AD) >= 0 Then
            ' Same rule as the inputs: without BUSPORT in the list, "BUS" alone selects the
            ' analogue bus port. The range here is 1 to 32.
            nX = InStr(cINDATA, pfBUSPORT_AD)
            If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.BUSPORT) < 0 Then
                nX = nX + InStr(cINDATA, pfBUSPORT)
            End If
            If nX <> 0 Then
                If lNR > 0 And lNR <= 32 Then
                    lNR = lNR + ObjectNr.BUSPORT_AD - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.BUSPORT) >= 0 Then
            If InStr(cINDATA, pfBUSPORT) <> 0 Then
                If lNR > 0 And lNR <= 32 Then
                    lNR = lNR + ObjectNr.BUSPORT - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'outports
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.OUTPORT) >= 0 Then
            ' "DMXOUT" also contains "OUT", so DMX outputs must have been resolved above first
            ' when DMX is allowed.
            If InStr(cINDATA, pfOUTPORT) <> 0 Then
                If lNR > 0 And lNR <= 24 Then
                    lNR = lNR + ObjectNr.OUTPORT - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'scene
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.SCENE) >= 0 Then
            ' Scene is tested late because its single-letter token occurs inside "SEQ", "BUS",
            ' "SETUP" and others; a text reaching this point that contains S is treated as a scene
            ' number.
            If InStr(cINDATA, pfSCENE) <> 0 Then
                If lNR > 0 And lNR <= DMXFACEconsole.DMXface.SCENE.Count Then
                    lNR = lNR + ObjectNr.SCENE - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'program
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.PROGRAM) >= 0 Then
            ' Programs may carry a substep after a dot, so they are parsed from cTMP_FULL, where
            ' the dots are still present; nSUB defaults to 1 when no dot is given.
            If InStr(cINDATA, pfPROGRAM) <> 0 Then
                Dim P() As String
                Dim nSUB As Integer = 1
                P = cTMP_FULL.Split(".")
                lNR = ToInteger(P(0), 0, Integer.MaxValue, 0, True)
                If P.Count > 1 Then
                    nSUB = ToInteger(P(1), 0, Integer.MaxValue, 0, True)
                End If

                If lNR <= 0 Or lNR > DMXFACEconsole.DMXface.PROGRAM.Count Then
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
                ' The substep is checked against PROGRAM_LINES even when AllowPGwithSUBSTEP is
                ' False, so "P2.0" or an oversized substep is still rejected before it is reset to
                ' 1.
                If nSUB <= 0 Or nSUB > DMXFACEconsole.DMXface.PROGRAM_LINES Then
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
                If AllowPGwithSUBSTEP = False Then nSUB = 1 ' max set to 1 
                ' Each program takes a block of 16 codes, with the substep in the low 4 bits:
                ' "P3.2" with substeps allowed gives ((3-1)<<4) + 2 - 1 = 33, so PROGRAM + 33;
                ' without substeps it gives PROGRAM + 32.
                lTMP = CType(((lNR - 1) << 4) + nSUB - 1 + ObjectNr.PROGRAM, ObjectNr)
                ReturnText = ADD_TEXT & OBJECTtoTEXT(lTMP, False, "", False)
                TEXTtoOBJECT = lTMP
                Exit Function
            End If
        End If

        'tabelle
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.DATATABLE) >= 0 Then
            If InStr(cINDATA, pfDATATABLE) <> 0 Then
                ' Table numbers run from 1 up to the current DATA_TABLE count.
                If lNR > 0 And lNR <= DMXFACEconsole.DMXface.DATA_TABLE.Count Then
                    lNR = lNR + ObjectNr.DATATABLE - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'trigger
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.TRIGGER) >= 0 Then
            ' Trigger is tested last among the numbered kinds because "T" occurs inside many other
            ' tokens.
            If InStr(cINDATA, pfTRIGGER) <> 0 Then
                If lNR > 0 And lNR <= DMXFACEconsole.DMXface.TRIGGER.Count Then
                    lNR = lNR + ObjectNr.TRIGGER - 1
                    ReturnText = ADD_TEXT & OBJECTtoTEXT(lNR, False, "", False)
                    TEXTtoOBJECT = CType(lNR, ObjectNr)
                    Exit Function
                Else
                    ReturnText = cERRTEXT
                    TEXTtoOBJECT = ObjectNr.NOTHNG
                    Exit Function
                End If
            End If
        End If

        'SETUP
        If Array.IndexOf(ALLOW_OBJECTS, ObjectNr.SETUP) >= 0 Then
            ' When SETUP is allowed, any text not matched by an earlier check ends here with the
            ' out-of-range text rather than the illegal-object text.
            If InStr(cINDATA, pfSETUP) <> 0 Then
                ReturnText = ADD_TEXT & psSETUP
                TEXTtoOBJECT = ObjectNr.SETUP
                Exit Function
            End If
            ReturnText = cERRTEXT
            TEXTtoOBJECT = ObjectNr.NOTHNG
            Exit Function
        End If

        '---------
        ' error
        '-----------

        ReturnText = cINDATA & "( " & "!Illegal object)"
        ' Unlike cERRTEXT, the illegal-object text shows the normalised input (upper-cased, cut at
        ' "(", colons and dots removed, possibly with the OBJbyNRonly kind in front), e.g. "xyz"
        ' gives "XYZ( !Illegal object)".
        TEXTtoOBJECT = ObjectNr.NOTHNG
        Exit Function

    End Function

#Region "READ/WRITE command and IR code buffers"
    Private IR_CODEBUFF_A() As String
    Private IR_CODEBUFF_B() As String

#End Region


End Module
