' Fills a list box with selectable device objects and collects their numeric object ids alongside.
' OBJECTStoLISTBOX goes through the requested object kinds in the order given. For each kind it
' scans the matching collection on DMXFACEconsole.DMXface and adds one line per row that has a
' name, or whose name contains the filter text. Each row's id is the kind's base ObjectNr value
' plus the row index (times 16 for programs), and that id goes to AddObjectToArray with the
' caller's ObjectList. Some kinds add only fixed text or a placeholder line, and those lines get
' no id.
Imports System
Imports System.Drawing
Imports VB = Microsoft.VisualBasic
Imports System.Threading
Imports System.Windows.Forms
Imports System.Windows.Forms.Form
Imports System.Data
Imports System.Xml.XPath
Imports System.Runtime.Serialization.Formatters.Binary

Partial Module DMXfaceLIB

#Region "frmMAIN LIBRARY"


    ''' <summary>
    ''' Appends lines to theLISTBOX, grouped by kind in the order of OBJselected. It does not clear
    ''' the box first, so existing items stay above the new ones. theLISTBOX is typed Object, so
    ''' Items.Add is resolved late, at run time. Any object exposing an Items collection with Add
    ''' works. ObjectList is ByRef, so the caller gets back the ids collected here. Placeholder,
    ''' special and fixed lines add no id, so a listbox index matches an ObjectList index only when
    ''' no such line came before it.
    ''' </summary>
    Public Sub OBJECTStoLISTBOX(ByRef theLISTBOX As Object, Optional OBJselected As ObjectNr() = Nothing _
                                , Optional txtFILTER As String = "", Optional ByVal addTEXT As String = "" _
                                , Optional ByRef ObjectList As UShort() = Nothing)
        'STEP 1: FILTER THE OBJECTS  -----------------------
        Dim COUNTER As Integer = 0

        'if all was selected you find it out with this statement -> gets you here an array with all existing objects
        If IsNothing(OBJselected) Then OBJselected = ALLOW_ALL

        ' Gives AddObjectToArray a real, empty array to work with when the caller passed none. The
        ' caller then receives that array through the ByRef parameter.
        If IsNothing(ObjectList) Then ObjectList = New UShort() {}

        ' txtFILTER is passed ByVal, so uppercasing it here leaves the caller's string unchanged.
        ' Each row text is uppercased before InStr, which makes the match case-insensitive. For
        ' example, filter "red" and text "Stage Red" become "RED" and "STAGE RED", and InStr
        ' returns 7.
        txtFILTER = txtFILTER.ToUpper

        'OK ONTO READCONTENTS
        For X As Integer = 0 To OBJselected.Count - 1
            'CHANNELS ------------------------------------------------------------
            If OBJselected(X) = ObjectNr.SCENE Then
                ' The SCENE kind is read from the SCENE list. Its object number is
                ' ObjectNr.SCENE plus the row index, so row 3 gives SCENE + 3.
                Dim MYROW As ClsSCENE
                ' COUNTER records whether anything was listed for this kind, so the loop can fall
                ' back to a placeholder line.
                COUNTER = 0
                For Y As Integer = 0 To DMXFACEconsole.DMXface.SCENE.Count - 1
                    MYROW = DMXFACEconsole.DMXface.SCENE(Y)

                    ' Without a filter, only rows whose TEXT is not empty are listed. Unnamed rows
                    ' are left out entirely.
                    If txtFILTER = "" Then
                        If DMXFACEconsole.DMXface.SCENE(Y).TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.SCENE, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.SCENE, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else

                        ' InStr is 1-based and returns 0 when the filter is not found. The empty
                        ' Then branch therefore skips non-matching rows, and the Else branch lists
                        ' the matches.
                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.SCENE, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.SCENE, UShort), ObjectList)
                        End If
                        ' In the filter branch COUNTER is set to 1 for every row scanned, matching
                        ' or not. As a result the placeholder below is added only when no filter
                        ' is set and no scene has a name.
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next
                ' The placeholder shows the scene kind as a generic entry when no named scene was
                ' listed. It has no ObjectList entry.
                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "S[NR]")
            End If
            'SPECIAL VALUES ----------------------------------------------------------
            'SPECIALS -----------------------------------------------------

            If OBJselected(X) = ObjectNr.ALLOFF Then theLISTBOX.Items.Add(psALLOFF) : AddObjectToArray(CType(ObjectNr.ALLOFF, UShort), ObjectList)
            ' ALLOFF, DONOTHING and LASTRECEIVED are single fixed entries. Their id is the
            ' ObjectNr value itself, with no row offset, and they ignore both the filter and
            ' addTEXT.
            If OBJselected(X) = ObjectNr.DONOTHING Then theLISTBOX.Items.Add(psDONOTHING) : AddObjectToArray(CType(ObjectNr.DONOTHING, UShort), ObjectList)
            ' EMPTY adds a display line but no ObjectList id.
            If OBJselected(X) = ObjectNr.EMPTY Then theLISTBOX.Items.Add(psEMPTY)

            ' DMX input is listed as one generic text line with no id and no per-channel rows.
            If OBJselected(X) = ObjectNr.DMXIN Then theLISTBOX.Items.Add("DMX.In:[CHANNEL]")

            If OBJselected(X) = ObjectNr.TIMER Then
                ' Devices reporting a Version below 5.55 get only the generic timer line. Only
                ' newer versions have their TIMER rows listed by name.
                If DMXFACEconsole.DMXface.Version < 5.55F Then
                    theLISTBOX.Items.Add("Timer:[NR]")
                Else
                    For Y As Integer = 0 To DMXFACEconsole.DMXface.TIMER.Count - 1
                        Dim MYROW As clsTIMER = DMXFACEconsole.DMXface.TIMER(Y)

                        If txtFILTER = "" Then
                            If MYROW.TEXT <> "" Then
                                theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.TIMER, False, "", False))
                                AddObjectToArray(CType(Y + ObjectNr.TIMER, UShort), ObjectList)

                                COUNTER += 1
                            End If
                        Else

                            If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                            Else
                                theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.TIMER, False, "", False))
                                AddObjectToArray(CType(Y + ObjectNr.TIMER, UShort), ObjectList)
                            End If
                            COUNTER = 1
                        End If
                        MYROW = Nothing
                    Next
                    ' The generic line is the fallback when no timer row was listed, as decided by
                    ' COUNTER.
                    If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "Timer:[NR]")

                End If
            End If

            'LAST RECEIVED CHANNEL
            If OBJselected(X) = ObjectNr.LASTRECEIVED Then theLISTBOX.Items.Add(psLASTRECEIVED) : AddObjectToArray(CType(ObjectNr.LASTRECEIVED, UShort), ObjectList)

            'DATA TABLE -------------------------------------------------------------------
            If OBJselected(X) = ObjectNr.DATATABLE Then
                ' Data table rows follow the same pattern as scenes, with id = ObjectNr.DATATABLE
                ' + row index.
                COUNTER = 0
                For Y As Integer = 0 To DMXFACEconsole.DMXface.DATA_TABLE.Count - 1
                    If txtFILTER = "" Then
                        If DMXFACEconsole.DMXface.DATA_TABLE(Y).TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.DATATABLE, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.DATATABLE, UShort), ObjectList)

                            COUNTER += 1
                        End If
                    Else

                        ' Here COUNTER is set to 1 only when a row matches. With a filter and no
                        ' matching row, "Table:[NR]" is still added, which differs from the other
                        ' kinds.
                        If InStr(DMXFACEconsole.DMXface.DATA_TABLE(Y).TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.DATATABLE, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.DATATABLE, UShort), ObjectList)
                            COUNTER = 1
                        End If
                    End If

                Next

                ' This line is added when no row was named (no filter) or no row matched (filter).
                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "Table:[NR]")

            End If

            'PROGRAMS -------------------------------------------------------------------
            If OBJselected(X) = ObjectNr.PROGRAM Then
                Dim MYROW As ClsPROGRAM
                COUNTER = 0
                For Y As Integer = 0 To DMXFACEconsole.DMXface.PROGRAM.Count - 1
                    MYROW = DMXFACEconsole.DMXface.PROGRAM(Y)
                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            ' Each program takes a block of 16 ids. Row Y maps to ObjectNr.PROGRAM
                            ' + Y * 16, so row 2 gives PROGRAM + 32. CType to UShort throws an
                            ' OverflowException if the sum passes 65535.
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y * 16 + ObjectNr.PROGRAM, False, "", False))
                            AddObjectToArray(CType(Y * 16 + ObjectNr.PROGRAM, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else

                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y * 16 + ObjectNr.PROGRAM, False, "", False))
                            AddObjectToArray(CType(Y * 16 + ObjectNr.PROGRAM, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next
                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "P[NR]")

            End If

            'PORTS IN DIGITAL ----------------------------------------------------------
            If OBJselected(X) = ObjectNr.PORTS Then
                COUNTER = 0
                ' Digital input rows: id = ObjectNr.PORTS + row index. They are read from the
                ' INPORT collection.
                For Y As Integer = 0 To DMXFACEconsole.DMXface.INPORT.Count - 1
                    Dim MYROW As ClsPort = DMXFACEconsole.DMXface.INPORT(Y)
                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.PORTS, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.PORTS, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else
                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.PORTS, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.PORTS, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next


                ' The generic digital-input placeholder is added when COUNTER stayed 0.
                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "IN.Dig:[NR]")

            End If

            'PORTS IN ANALOG ----------------------------------------------------------
            If OBJselected(X) = ObjectNr.INPORT_AD Then
                COUNTER = 0
                ' Analog inputs read the same INPORT rows as the digital kind, only with base
                ' ObjectNr.INPORT_AD. If both kinds are selected, each named input appears twice,
                ' once under each base.
                For Y As Integer = 0 To DMXFACEconsole.DMXface.INPORT.Count - 1
                    Dim MYROW As ClsPort = DMXFACEconsole.DMXface.INPORT(Y)
                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.INPORT_AD, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.INPORT_AD, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else
                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.INPORT_AD, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.INPORT_AD, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next


                ' The analog-input placeholder uses the same COUNTER rule as the digital kind.
                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "IN.AD:[NR]")

            End If

            'BUS PORTS IN DIGITAL ----------------------------------------------------------
            If OBJselected(X) = ObjectNr.BUSPORT Then
                COUNTER = 0
                ' Bus digital ports come from the BUSPORT collection, id = ObjectNr.BUSPORT + row
                ' index.
                For Y As Integer = 0 To DMXFACEconsole.DMXface.BUSPORT.Count - 1
                    Dim MYROW As ClsPort = DMXFACEconsole.DMXface.BUSPORT(Y)
                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.BUSPORT, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.BUSPORT, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else
                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.BUSPORT, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.BUSPORT, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next


                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "BUS.Dig:[NR]")

            End If

            'BUS PORTS IN ANALOG ----------------------------------------------------------
            If OBJselected(X) = ObjectNr.BUSPORT_AD Then
                COUNTER = 0
                ' Bus analog ports reuse the BUSPORT rows with base ObjectNr.BUSPORT_AD, mirroring
                ' how the INPORT rows serve both input kinds.
                For Y As Integer = 0 To DMXFACEconsole.DMXface.BUSPORT.Count - 1
                    Dim MYROW As ClsPort = DMXFACEconsole.DMXface.BUSPORT(Y)
                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.BUSPORT_AD, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.BUSPORT_AD, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else
                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.BUSPORT_AD, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.BUSPORT_AD, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next


                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "BUS.AD:[NR]")

            End If

            'PORTS OUT ----------------------------------------------------------
            If OBJselected(X) = ObjectNr.OUTPORT Then
                COUNTER = 0

                ' Output ports: id = ObjectNr.OUTPORT + row index, built from the OUTPORT
                ' collection.
                For Y As Integer = 0 To DMXFACEconsole.DMXface.OUTPORT.Count - 1
                    Dim MYROW As ClsPort = DMXFACEconsole.DMXface.OUTPORT(Y)

                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.OUTPORT, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.OUTPORT, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else
                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.OUTPORT, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.OUTPORT, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next

                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "OUT:[NR]")

            End If

            'DMXCHANNELS OUT -----------------------------------------------------------
            If OBJselected(X) = ObjectNr.DMXOUT Then
                COUNTER = 0

                ' DMX output channels: id = ObjectNr.DMXOUT + row index into DMX_Channels.
                For Y As Integer = 0 To DMXFACEconsole.DMXface.DMX_Channels.Count - 1
                    Dim MYROW As ClsDMXchannel = DMXFACEconsole.DMXface.DMX_Channels(Y)
                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.DMXOUT, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.DMXOUT, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else
                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.DMXOUT, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.DMXOUT, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next
                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "DMX.Out:[NR]")

            End If

            'TRIGGER ------------------------------------------------------------------
            If OBJselected(X) = ObjectNr.TRIGGER Then
                COUNTER = 0

                ' Trigger rows: id = ObjectNr.TRIGGER + row index.
                For Y As Integer = 0 To DMXFACEconsole.DMXface.TRIGGER.Count - 1
                    Dim MYROW As ClsTRIGGER = DMXFACEconsole.DMXface.TRIGGER(Y)
                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.TRIGGER, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.TRIGGER, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else
                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.TRIGGER, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.TRIGGER, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next


                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "T[NR]")

            End If

            'SEQUENCE -----------------------------------------------------------
            If OBJselected(X) = ObjectNr.SEQUENCE Then
                COUNTER = 0

                ' Sequence rows: id = ObjectNr.SEQUENCE + row index, read as ClsSEQUENZ objects.
                For Y As Integer = 0 To DMXFACEconsole.DMXface.SEQUENCE.Count - 1
                    Dim MYROW As ClsSEQUENZ = DMXFACEconsole.DMXface.SEQUENCE(Y)
                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.SEQUENCE, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.SEQUENCE, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else
                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.SEQUENCE, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.SEQUENCE, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next


                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "SEQ:[NR]")

            End If

            'TIMESTAMPS ----------------------------------------------------------------
            If OBJselected(X) = ObjectNr.TIMEFORMAT Then
                'no filter for timeformats so far
                theLISTBOX.Items.Add("1-DATE-TIME (HH:MM)")
                ' The time formats are three fixed lines without the addTEXT prefix and with no
                ' ObjectList ids. The leading digit in each text is the only thing that tells them
                ' apart.
                theLISTBOX.Items.Add("2-DATE-TIME (DD:mm:YY HH:MM)")
                theLISTBOX.Items.Add("3-DATE-TIME (WD DD:mm:YY HH:MM)")

            End If
            'LCD-PAGES -------------------------------------------------------------------
            If OBJselected(X) = ObjectNr.LCDPAGE Then
                ' The loop bound is LCD_MAX_PAGES rather than a collection count. Every page index
                ' from 0 up to that limit is read from LCD_DATA.LCDpage. id = ObjectNr.LCDPAGE +
                ' page index.
                For Y As Integer = 0 To DMXFACEconsole.DMXface.LCD_MAX_PAGES - 1
                    Dim MYROW As ClsLCD_DATA.ClsLCDpage = DMXFACEconsole.DMXface.LCD_DATA.LCDpage(Y)
                    If txtFILTER = "" Then
                        If MYROW.TEXT <> "" Then
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.LCDPAGE, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.LCDPAGE, UShort), ObjectList)
                            COUNTER += 1
                        End If
                    Else

                        If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                        Else
                            theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.LCDPAGE, False, "", False))
                            AddObjectToArray(CType(Y + ObjectNr.LCDPAGE, UShort), ObjectList)
                        End If
                        COUNTER = 1
                    End If
                    MYROW = Nothing
                Next
                If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "LCDpage:[NR]")
            End If

            'TIMELINES ----------------------------------------------------------
            If OBJselected(X) = ObjectNr.TIMELINE Then

                ' As with timers, devices below version 5.55 get only the generic timeline line.
                If DMXFACEconsole.DMXface.Version < 5.55F Then
                    theLISTBOX.Items.Add("TimeLine:[NR]")

                Else

                    Dim NR As Integer = DMXFACEconsole.DMXface.TIMELINE.Count
                    ' When DMX_PRO_EDITION is false, only the first four timeline rows (0 to 3)
                    ' are scanned, whatever TIMELINE.Count is. The pro edition scans every row.
                    If Not DMXFACEconsole.DMXface.DMX_PRO_EDITION Then NR = 4

                    For Y As Integer = 0 To NR - 1
                        ' Timeline rows expose Text rather than TEXT, and have id =
                        ' ObjectNr.TIMELINE + row index.
                        Dim MYROW As ClsTIMELINE = DMXFACEconsole.DMXface.TIMELINE(Y)

                        If txtFILTER = "" Then
                            If MYROW.Text <> "" Then
                                theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.TIMELINE, False, "", False))
                                AddObjectToArray(CType(Y + ObjectNr.TIMELINE, UShort), ObjectList)
                                COUNTER += 1
                            End If
                        Else
                            If InStr(MYROW.Text.ToUpper, txtFILTER) = 0 Then
                            Else
                                theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.TIMELINE, False, "", False))
                                AddObjectToArray(CType(Y + ObjectNr.TIMELINE, UShort), ObjectList)
                            End If
                            COUNTER = 1
                        End If
                        MYROW = Nothing
                    Next
                    If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "TimeLine:[NR]")
                End If
            End If

            'STR.CHARBUFFER ----------------------------------------------------
            If OBJselected(X) = ObjectNr.BUFFERS Then
                If DMXFACEconsole.DMXface.Version < 5.55F Then
                    ' Devices below version 5.55 get one line per buffer, numbered from 1
                    ' (psCHARBUFFER followed by 1, 2, …). These lines ignore the filter and add no
                    ' ObjectList id.
                    For Y As Integer = 1 To DMXFACEconsole.DMXface.CHARbuffer.Count
                        theLISTBOX.Items.Add(addTEXT & psCHARBUFFER & Y)
                    Next
                Else


                    ' Newer versions list the buffers by name, starting at index 0, with id =
                    ' ObjectNr.BUFFERS + index. The numbering therefore runs one lower than the
                    ' old-version text numbering.
                    For Y As Integer = 0 To DMXFACEconsole.DMXface.CHARbuffer.Count - 1
                        Dim MYROW As clsCHARBUFFER = DMXFACEconsole.DMXface.CHARbuffer(Y)

                        If (txtFILTER = "") Then
                            If MYROW.TEXT <> "" Then
                                theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.BUFFERS, False, "", False))
                                AddObjectToArray(CType(Y + ObjectNr.BUFFERS, UShort), ObjectList)
                                COUNTER += 1
                            End If
                        Else

                            If InStr(MYROW.TEXT.ToUpper, txtFILTER) = 0 Then
                            Else
                                theLISTBOX.Items.Add(addTEXT & OBJECTtoTEXT(Y + ObjectNr.BUFFERS, False, "", False))
                                AddObjectToArray(CType(Y + ObjectNr.BUFFERS, UShort), ObjectList)
                            End If
                            COUNTER = 1
                        End If
                        MYROW = Nothing
                    Next
                    ' The generic buffer placeholder is added when COUNTER shows nothing was
                    ' listed.
                    If COUNTER = 0 Then theLISTBOX.Items.Add(addTEXT & "CharBuffer:[NR]")
                End If
            End If

        Next

    End Sub


#End Region


End Module
