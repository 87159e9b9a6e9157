''' <summary>
''' Keeps an in-memory library of DMX device definitions, fixtures patched at DMX start channels,
''' named fixture groups and a protection list, and saves it to or loads it from a tagged text file.
''' All collections are arrays that start empty in the constructor and grow by one with ReDim
''' Preserve; several lists reuse a slot with an empty name before growing. Patch methods check
''' channel ranges against DMXpatch, and DMXcontrolADDfixture turns chosen fixtures into a map from
''' channel function name to DMX channels. With scenes enabled, SAVEallTOfile reads scene data from
''' DMXFACEconsole.DMXface and skips protected scenes, and LOADfromFILE hands old-style scene lines
''' back to it.
''' </summary>
Public Class ClsDMXlibrary
    ''' <summary>
    ''' Device definitions: a name plus an ordered list of channel functions. AddDEVICEtoPATCH
    ''' copies from here into DMXpatch.
    ''' </summary>
    Public DEVICElist() As StrDMXdevice
    ''' <summary>
    ''' Patched fixtures. Each holds a fixture name, the device name it came from, its DMX start
    ''' channel and a copy of the device's channel functions, so channel offset o sits at start + o.
    ''' </summary>
    Public DMXpatch() As StrDMXdevice
    ''' <summary>
    ''' Groups whose MEMBERS hold fixture names; ChangeFIXTUREname keeps these in step with
    ''' DMXpatch.
    ''' </summary>
    Public DMXgroups() As StrDMXdeviceGROUP
    ''' <summary>
    ''' Channel function name mapped to every DMX channel that carries it, built by
    ''' DMXcontrolADDfixture.
    ''' </summary>
    Public DMXpatchCHANNELS() As StrPATCHchannels
    ''' <summary>
    ''' Fixture names already merged into DMXpatchCHANNELS, used to refuse adding the same fixture
    ''' twice.
    ''' </summary>
    Public DMXpatchFIXTURES() As String
    ''' <summary>
    ''' Entries whose ITEM is NOT_USED are free slots that the ITEM_PROTECTION setter fills before
    ''' it grows the array.
    ''' </summary>
    Public PROTECT_LIST() As StrPROTECTION
    ''' <summary>
    ''' Default property, so callers can write lib(item, number) to read or set the protection of
    ''' one item.
    ''' </summary>
    Default Public Property ITEM_PROTECTION( _
        ByVal destITEM As PROTECT_ITEMS, _
        ByVal destNUMBER As Integer) As PROTECT_STATUS
        Get
            ' Linear search where the first entry matching both item and number wins; an empty
            ' list or no match reads as NOT_PROTECTED.
            For i As Integer = 0 To PROTECT_LIST.Count - 1
                If PROTECT_LIST(i).ITEM = destITEM And _
                    PROTECT_LIST(i).NUMBER = destNUMBER Then
                    Return PROTECT_LIST(i).Protection
                End If
            Next
            Return PROTECT_STATUS.NOT_PROTECTED
        End Get
        Set(ByVal value As PROTECT_STATUS)
            ' Remembers the last NOT_USED slot seen during the scan, so a new entry can reuse it
            ' instead of growing the array.
            Dim newIDX As Integer = -1

            For i As Integer = 0 To PROTECT_LIST.Count - 1
                If PROTECT_LIST(i).ITEM = PROTECT_ITEMS.NOT_USED Then
                    newIDX = i
                End If
                If PROTECT_LIST(i).ITEM = destITEM And _
                    PROTECT_LIST(i).NUMBER = destNUMBER Then
                    'already in list!
                    If value = PROTECT_STATUS.NOT_PROTECTED Then
                        ' Clearing an entry marks the slot NOT_USED rather than shrinking the
                        ' array, so indexes of the other entries stay valid.
                        PROTECT_LIST(i).ITEM = PROTECT_ITEMS.NOT_USED
                        PROTECT_LIST(i).NUMBER = 0
                        PROTECT_LIST(i).Protection = PROTECT_STATUS.NOT_PROTECTED
                    Else
                        PROTECT_LIST(i).Protection = value
                    End If
                    ' The item was found and handled, so the add step below must not run.
                    Exit Property
                End If
            Next
            'not in list, add it
            If value <> PROTECT_STATUS.NOT_PROTECTED Then
                If newIDX = -1 Then
                    ' The new upper bound equals the old count, which grows the array by one: with
                    ' 3 entries (0..2) the bound becomes 3, and newIDX is 3.
                    ReDim Preserve PROTECT_LIST(PROTECT_LIST.Count)
                    newIDX = PROTECT_LIST.Count - 1
                End If
                PROTECT_LIST(newIDX).Protection = value
                PROTECT_LIST(newIDX).ITEM = destITEM
                PROTECT_LIST(newIDX).NUMBER = destNUMBER
            End If
        End Set
    End Property

    Public Sub SCENE_PROTECT_RESET()
        ' Leaves an empty array with Count 0 rather than Nothing, so every loop over PROTECT_LIST
        ' still runs zero times safely.
        ReDim PROTECT_LIST(-1)
    End Sub

    Public LASTpatchedCHANNEL As Integer = -1
    ''' <summary>
    ''' Filled by LOADfromFILE with the name and 1-based number of each old-style scene that is
    ''' followed by a TXT line.
    ''' </summary>
    Public SCENEupdateLIST() As StrSCENEupdateLIST

    ''' <summary>
    ''' Every list is created empty here so Count and ReDim Preserve work on first use.
    ''' SCENEupdateLIST is first created by LOADfromFILE.
    ''' </summary>
    Public Sub New(Optional ByVal SZcount As Integer = 180)
        ReDim DEVICElist(-1)
        ReDim DMXpatch(-1)
        ReDim DMXgroups(-1)
        ReDim DMXpatchCHANNELS(-1)
        ReDim DMXpatchFIXTURES(-1)
        ReDim PROTECT_LIST(-1)
    End Sub

    ''' <summary>
    ''' Writes only the device section. Blank-named slots are written too, unlike in SAVEallTOfile.
    ''' </summary>
    Public Function SAVEdevicesTOfile(ByVal FileName As String) As DMXlibSTATES
        Dim FS As System.IO.StreamWriter = Nothing
        Try

            ' False makes the writer overwrite any existing file instead of appending to it.
            FS = New System.IO.StreamWriter(FileName, False)
            For i As Integer = 0 To DEVICElist.Count - 1
                FS.WriteLine("#newDEVICE:" & DEVICElist(i).DEVICEname)
                For o As Integer = 0 To DEVICElist(i).CHANNELfunction.Count - 1
                    FS.WriteLine("#CHANNELfunction:" & DEVICElist(i).CHANNELfunction(o))
                Next
            Next
            FS.Close()
            Return DMXlibSTATES.OK
        Catch
            ' On any error the stream is closed if it was opened, errors from Close are ignored,
            ' and the caller receives FILEwriteERROR.
            If FS IsNot Nothing Then
                Try
                    FS.Close()
                Catch

                End Try
            End If
            Return DMXlibSTATES.FILEwriteERROR
        End Try
    End Function


    ''' <summary>
    ''' Writes sections in a fixed order: devices, fixtures, groups, protections, then scenes if
    ''' asked. LOADfromFILE attaches each detail line to the most recent header of its kind, so
    ''' detail lines must follow their header.
    ''' </summary>
    Public Function SAVEallTOfile(ByVal FileName As String, Optional ByVal SAVEszenes As Boolean = False) As DMXlibSTATES
        Dim i As Integer, o As Integer
        Dim FS As System.IO.StreamWriter = Nothing

        Try
            FS = New System.IO.StreamWriter(FileName, False)

            For i = 0 To DEVICElist.Count - 1
                ' Skips empty names, which mark freed slots.
                If DEVICElist(i).DEVICEname <> "" Then
                    FS.WriteLine("#newDEVICE:" & DEVICElist(i).DEVICEname)
                    For o = 0 To DEVICElist(i).CHANNELfunction.Count - 1
                        FS.WriteLine("#CHANNELfunction:" & DEVICElist(i).CHANNELfunction(o))
                    Next
                End If
            Next

            For i = 0 To DMXpatch.Count - 1
                If DMXpatch(i).FIXTUREname <> "" Then
                    FS.WriteLine("#newFIXTURE:" & DMXpatch(i).FIXTUREname)
                    ' The start channel goes straight after the fixture header, because the loader
                    ' sets it on the most recently created fixture.
                    FS.WriteLine("#startDMX:" & DMXpatch(i).DMXstartCHANNEL.ToString)
                    FS.WriteLine("#fixtureDEVICE:" & DMXpatch(i).DEVICEname)
                    For o = 0 To DMXpatch(i).CHANNELfunction.Count - 1
                        FS.WriteLine("#FIXTUREfunction:" & DMXpatch(i).CHANNELfunction(o))
                    Next
                End If
            Next

            For i = 0 To DMXgroups.Count - 1
                If DMXgroups(i).GROUPname <> "" Then
                    FS.WriteLine("#newGROUP:" & DMXgroups(i).GROUPname)
                    For o = 0 To DMXgroups(i).MEMBERS.Count - 1
                        FS.WriteLine("#MEMBER:" & DMXgroups(i).MEMBERS(o))
                    Next
                End If
            Next

            Dim SAVEcommand As String
            For i = 0 To PROTECT_LIST.Count - 1
                Select Case PROTECT_LIST(i).ITEM
                    Case PROTECT_ITEMS.SCENE
                        ' Each line is "#PROTECT_SCENE,number,status", and the enum is written as
                        ' its number. LOADfromFILE splits on commas and reads the status back with
                        ' CInt, so exactly three fields are required.
                        SAVEcommand = "#PROTECT_SCENE," & PROTECT_LIST(i).NUMBER & "," & PROTECT_LIST(i).Protection
                    Case PROTECT_ITEMS.TIMER
                        SAVEcommand = "#PROTECT_TIMER," & PROTECT_LIST(i).NUMBER & "," & PROTECT_LIST(i).Protection
                    Case PROTECT_ITEMS.SCENEGROUP
                        SAVEcommand = "#PROTECT_GROUP," & PROTECT_LIST(i).NUMBER & "," & PROTECT_LIST(i).Protection
                    Case PROTECT_ITEMS.OUTPORT
                        SAVEcommand = "#PROTECT_OUTPT," & PROTECT_LIST(i).NUMBER & "," & PROTECT_LIST(i).Protection
                    ' NOT_USED and any other item kinds give an empty command and are not written.
                    Case Else
                        SAVEcommand = ""
                End Select
                If SAVEcommand <> "" Then
                    FS.WriteLine(SAVEcommand)
                End If
            Next


            If SAVEszenes Then
                Dim SXnot As Boolean = False

                ' The CHN line must come before any scene line, because the loader only parses
                ' scenes once it has read this channel limit.
                FS.WriteLine("CHN:" & DMXFACEconsole.DMXface.DMX_LIMIT_SCENE.ToString)
                For i = 0 To DMXFACEconsole.DMXface.SCENE.Count - 1
                    ' A scene is written only if it has text and neither its scene group nor the
                    ' scene itself is protected.
                    SXnot = True
                    If DMXFACEconsole.DMXface.SCENE(i).TEXT = "" Then
                        SXnot = False
                    End If
                    ' Scene index picks the group: 0-59 is group 1, 60-119 is group 2 and 120
                    ' onward is group 3. For example, i = 65 checks group 2 and then scene 66.
                    Select Case i
                        Case 0 To 59
                            If Me.ITEM_PROTECTION(PROTECT_ITEMS.SCENEGROUP, 1) <> PROTECT_STATUS.NOT_PROTECTED Then
                                SXnot = False
                            End If
                        Case 60 To 119
                            If Me.ITEM_PROTECTION(PROTECT_ITEMS.SCENEGROUP, 2) <> PROTECT_STATUS.NOT_PROTECTED Then
                                SXnot = False
                            End If
                        Case 120 To 180
                            If Me.ITEM_PROTECTION(PROTECT_ITEMS.SCENEGROUP, 3) <> PROTECT_STATUS.NOT_PROTECTED Then
                                SXnot = False
                            End If
                    End Select
                    ' Protection numbers for scenes are 1-based, so index i is checked as scene i
                    ' + 1.
                    If Me.ITEM_PROTECTION(PROTECT_ITEMS.SCENE, i + 1) <> PROTECT_STATUS.NOT_PROTECTED Then
                        SXnot = False
                    End If
                    If SXnot Then
                        'check if protected end
                        DMXFACEconsole.DMXface.LOAD_SCENE(DMXFACEconsole.DMXface.SCENE(i), False)
                        Dim SAVEstring As String = DMXFACEconsole.DMXface.CreateFILEstringfromSCENEold(i, False)
                        FS.WriteLine(SAVEstring)
                        ' Writes the scene's text on its own TXT line straight after its data
                        ' line. The loader reads that next line as the scene name.
                        FS.WriteLine("TXT" & INTtoHEX16(i + 256) & ":" & DMXFACEconsole.DMXface.SCENE(i).TEXT)
                    End If

                Next
            End If

            FS.Close()
            Return DMXlibSTATES.OK
        Catch
            Try
                FS.Close()
            Catch

            End Try
            Return DMXlibSTATES.FILEwriteERROR
        End Try
    End Function


    ''' <summary>
    ''' Reads the file line by line and dispatches on the tag found anywhere in the line. The first
    ''' header of each kind clears that list, so kinds missing from the file keep their current
    ''' contents. Device lines are used only when LOADwithDEVICES is True.
    ''' </summary>
    Public Function LOADfromFILE(ByVal FileName As String, ByVal LOADwithDEVICES As Boolean) As DMXlibSTATES
        Dim RDline As String
        Dim NewGroup As Boolean = True
        Dim idxGROUP As Integer = -1
        Dim NewFixture As Boolean = True
        Dim idxFIXTURE As Integer = -1
        Dim NewDevice As Boolean = True
        Dim idxDEVICE As Integer = -1
        Dim FS As System.IO.StreamReader = Nothing
        Dim firstPROTECTION As Boolean = True
        Dim countPROTECTION As Integer = 0
        Dim maxDMX As Integer = 0
        Dim CP() As String

        ' Scene names found by this load replace any from an earlier load.
        ReDim SCENEupdateLIST(-1)
        Try

            FS = New System.IO.StreamReader(FileName, False)
            While Not FS.EndOfStream
                RDline = FS.ReadLine
' Jump target used after a scene line, so a following line that is not a TXT line is still handled
' by the checks below.
scanTXTLINES:
                If LOADwithDEVICES Then
                    ' The Mid offsets skip exactly the tag length: "#newDEVICE:" is 11 characters,
                    ' so the name starts at 12. This assumes the tag starts the line.
                    If InStr(RDline, "#newDEVICE:") <> 0 Then
                        ' Clears the list only on the first device header, so the file replaces
                        ' the devices instead of appending to them.
                        If NewDevice Then
                            ReDim DEVICElist(-1)
                            NewDevice = False
                        End If
                        ReDim Preserve DEVICElist(DEVICElist.Count)
                        idxDEVICE = DEVICElist.Count - 1
                        DEVICElist(idxDEVICE).INITIALIZE()
                        DEVICElist(idxDEVICE).DEVICEname = Mid(RDline, 12)
                    ElseIf InStr(RDline, "#CHANNELfunction:") <> 0 Then
                        ' "#CHANNELfunction:" is 17 characters. The function is added to the most
                        ' recent device, so a preceding #newDEVICE line is needed or the index -1
                        ' raises and the load fails.
                        DEVICElist(idxDEVICE).ADDchannel(Mid(RDline, 18))
                    End If
                End If
                ' Fixture, group, protection and scene lines are parsed whatever LOADwithDEVICES
                ' is. Tag lengths: "#newFIXTURE:" 12, "#startDMX:" 10, "#fixtureDEVICE:" 15,
                ' "#FIXTUREfunction:" 17, "#newGROUP:" 10, "#MEMBER:" 8.
                If InStr(RDline, "#newFIXTURE:") <> 0 Then
                    If NewFixture Then
                        ReDim DMXpatch(-1)
                        NewFixture = False
                    End If
                    ReDim Preserve DMXpatch(DMXpatch.Count)
                    idxFIXTURE = DMXpatch.Count - 1
                    DMXpatch(idxFIXTURE).INITIALIZE()
                    DMXpatch(idxFIXTURE).FIXTUREname = Mid(RDline, 13)
                ElseIf InStr(RDline, "#startDMX:") <> 0 Then
                    DMXpatch(idxFIXTURE).DMXstartCHANNEL = _
                        ToInteger(Mid(RDline, 11), 0, Integer.MaxValue, 0, True)
                ElseIf InStr(RDline, "#fixtureDEVICE:") <> 0 Then
                    DMXpatch(idxFIXTURE).DEVICEname = Mid(RDline, 16)
                ElseIf InStr(RDline, "#FIXTUREfunction:") <> 0 Then
                    DMXpatch(idxFIXTURE).ADDchannel(Mid(RDline, 18))
                ElseIf InStr(RDline, "#newGROUP:") <> 0 Then
                    If NewGroup Then
                        ReDim DMXgroups(-1)
                        NewGroup = False
                    End If
                    ReDim Preserve DMXgroups(DMXgroups.Count)
                    idxGROUP = DMXgroups.Count - 1
                    DMXgroups(idxGROUP).INITIALIZE()
                    DMXgroups(idxGROUP).GROUPname = Mid(RDline, 11)
                ElseIf InStr(RDline, "#MEMBER:") <> 0 Then
                    DMXgroups(idxGROUP).ADDMEMBER(Mid(RDline, 9))
                ElseIf InStr(RDline, "#PROTECT_") <> 0 Then
                    ' Counted so that the check after the loop can tell whether the file held any
                    ' protection at all.
                    countPROTECTION += 1
                    If firstPROTECTION Then
                        ' The first protection line clears the list, so the file's protections
                        ' replace the current ones.
                        SCENE_PROTECT_RESET()
                        firstPROTECTION = False
                    End If
                    ' For example, "#PROTECT_SCENE,12,1" splits into three parts: the tag, number
                    ' 12 and status 1. Lines with any other part count are ignored.
                    CP = Split(RDline, ",")
                    If CP.Count = 3 Then
                        Dim destITEM As PROTECT_ITEMS
                        Dim destNUMBER As Integer = -1
                        ' destNUMBER stays -1 when no known keyword is found, and the check below
                        ' then skips the line.
                        If InStr(CP(0), "SCENE") <> 0 Then
                            destITEM = PROTECT_ITEMS.SCENE
                            destNUMBER = ToInteger(CP(1), 0, Integer.MaxValue, 0, True)
                        ElseIf InStr(CP(0), "TIMER") <> 0 Then
                            destITEM = PROTECT_ITEMS.TIMER
                            destNUMBER = ToInteger(CP(1), 0, Integer.MaxValue, 0, True)
                        ElseIf InStr(CP(0), "GROUP") <> 0 Then
                            destITEM = PROTECT_ITEMS.SCENEGROUP
                            destNUMBER = ToInteger(CP(1), 0, Integer.MaxValue, 0, True)
                        ElseIf InStr(CP(0), "OUTPT") <> 0 Then
                            destITEM = PROTECT_ITEMS.OUTPORT
                            destNUMBER = ToInteger(CP(1), 0, Integer.MaxValue, 0, True)
                        End If
                        If destNUMBER >= 0 Then
                            ' A third field that is not numeric makes CInt raise, which ends the
                            ' load with FILEreadERROR.
                            Dim act_PROTECTION As PROTECT_STATUS = CInt(CP(2))
                            ' Goes through the property setter, so a NOT_PROTECTED status adds no
                            ' entry.
                            Me.ITEM_PROTECTION(destITEM, destNUMBER) = act_PROTECTION
                        End If
                    End If
                ElseIf InStr(RDline, "CHN") <> 0 Then
                    ' Mid from 5 skips "CHN:", and Val reads the leading number as the scene
                    ' channel limit.
                    maxDMX = CInt(Val(Mid(RDline, 5)))
                ElseIf InStr(RDline, "SZxxxx") <> 0 Then  ' old archive style
                    Dim SZNR As Integer = 0
                    ' SZNR starts at 0. Its value after the call, plus one, is stored as the scene
                    ' number below.
                    If maxDMX > 0 Then
                        DMXFACEconsole.DMXface.CreateSZENEfromFILEstringOld(RDline, maxDMX, SZNR, 5.2F)
                    End If
                    ' Reads ahead for the scene's TXT line. Any other line jumps back to be
                    ' processed as normal, so it is not lost.
                    RDline = FS.ReadLine
                    If Mid(RDline, 1, 3) <> "TXT" Then GoTo scanTXTLINES
                    ReDim Preserve SCENEupdateLIST(SCENEupdateLIST.Count)
                    SCENEupdateLIST(SCENEupdateLIST.Count - 1).SZname = Mid(RDline, 8)
                    SCENEupdateLIST(SCENEupdateLIST.Count - 1).SZnumber = SZNR + 1
                End If
            End While
            ' When the file replaced the device list but held no protection lines, the protection
            ' list is cleared as well.
            If countPROTECTION = 0 And Not NewDevice Then
                SCENE_PROTECT_RESET()
            End If
            FS.Close()
            Return DMXlibSTATES.OK
        Catch
            Try
                FS.Close()
            Catch ex As Exception

            End Try
            Return DMXlibSTATES.FILEreadERROR
        End Try
    End Function

    ''' <summary>
    ''' The duplicate check is case-insensitive and runs over all groups before anything changes.
    ''' The last blank-named slot is reused if there is one.
    ''' </summary>
    Public Function AddToGroup(ByVal addDEVICES() As String, ByVal newGROUPNAME As String) As DMXlibSTATES
        Dim idxFreeGROUP As Integer = -1
        For i As Integer = 0 To DMXgroups.Count - 1
            If DMXgroups(i).GROUPname.ToUpper = newGROUPNAME.ToUpper Then
                Return DMXlibSTATES.GROUPalreadyEXISTS
            End If
            If DMXgroups(i).GROUPname = "" Then
                idxFreeGROUP = i
            End If
        Next
        If idxFreeGROUP = -1 Then
            'create new group:
            ReDim Preserve DMXgroups(DMXgroups.Count)
            idxFreeGROUP = DMXgroups.Count - 1
        End If
        ' With acts on the array element itself, so INITIALIZE and the members change the stored
        ' group.
        With DMXgroups(idxFreeGROUP)
            .INITIALIZE()
            .GROUPname = newGROUPNAME
            For i As Integer = 0 To addDEVICES.Count - 1
                .ADDMEMBER(addDEVICES(i))
            Next
        End With
        Return DMXlibSTATES.OK
    End Function

    ''' <summary>
    ''' Exact, case-sensitive match, unlike the duplicate check in AddToGroup. Returns the first
    ''' index, or -1.
    ''' </summary>
    Public Function GetGroupIndexByName(ByVal chkGroupName As String) As Integer
        For i As Integer = 0 To DMXgroups.Count - 1
            If DMXgroups(i).GROUPname = chkGroupName Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Renames every group with that exact name and returns OK even if none matched. Member lists
    ''' are not touched.
    ''' </summary>
    Public Function ChangeGROUPname(ByVal oldNAME As String, ByVal newNAME As String) As DMXlibSTATES
        For i As Integer = 0 To DMXgroups.Count - 1
            If DMXgroups(i).GROUPname = oldNAME Then
                DMXgroups(i).GROUPname = newNAME
            End If
        Next
        Return DMXlibSTATES.OK
    End Function


#Region "DMXcontrolPATCH"

    ''' <summary>
    ''' Resets the control map and its fixture list together, so DMXcontrolADDfixture can rebuild
    ''' both from scratch.
    ''' </summary>
    Public Sub ClearDMXpatchCHANNELS()
        ReDim DMXpatchCHANNELS(-1)
        ReDim DMXpatchFIXTURES(-1)
    End Sub

    ''' <summary>
    ''' Merges one fixture's channels into DMXpatchCHANNELS by function name. Example: a fixture at
    ''' 10 with Dimmer and Pan gives Dimmer 10 and Pan 11; a second at 20 with Dimmer adds 20 to
    ''' Dimmer. An unknown name still returns OK and changes nothing.
    ''' </summary>
    Public Function DMXcontrolADDfixture(ByVal addFixturename As String) As DMXlibSTATES
        Dim i As Integer, o As Integer, s As Integer
        Dim actDMXchannel As Integer
        Dim newCHANNELNAME As Boolean

        For i = 0 To DMXpatchFIXTURES.Count - 1
            If addFixturename = DMXpatchFIXTURES(i) Then
                Return DMXlibSTATES.FIXTUREalreadyINcontrol
            End If
        Next

        'search for fixture:
        For i = 0 To DMXpatch.Count - 1
            If DMXpatch(i).FIXTUREname = addFixturename Then
                ReDim Preserve DMXpatchFIXTURES(DMXpatchFIXTURES.Count)
                DMXpatchFIXTURES(DMXpatchFIXTURES.Count - 1) = addFixturename

                For o = 0 To DMXpatch(i).CHANNELfunction.Count - 1
                    newCHANNELNAME = False
                    ' newCHANNELNAME becomes True when the name already exists, and Exit For
                    ' leaves s on that entry for the ADDchannel below.
                    For s = 0 To DMXpatchCHANNELS.Count - 1
                        If DMXpatchCHANNELS(s).PATCHchannelNAME = DMXpatch(i).CHANNELfunction(o) Then
                            newCHANNELNAME = True
                            Exit For
                        End If
                    Next
                    ' Absolute channel is the fixture start plus the function's position, e.g.
                    ' start 10 and offset 2 gives 11 + 1 = 12.
                    actDMXchannel = DMXpatch(i).DMXstartCHANNEL + o
                    If newCHANNELNAME Then
                        'add channel to existing channel-name
                        DMXpatchCHANNELS(s).ADDchannel(actDMXchannel)
                    Else
                        'new channel-name
                        ReDim Preserve DMXpatchCHANNELS(DMXpatchCHANNELS.Count)
                        DMXpatchCHANNELS(DMXpatchCHANNELS.Count - 1).INITIALIZE()
                        DMXpatchCHANNELS(DMXpatchCHANNELS.Count - 1).PATCHchannelNAME = DMXpatch(i).CHANNELfunction(o)
                        DMXpatchCHANNELS(DMXpatchCHANNELS.Count - 1).ADDchannel(actDMXchannel)
                    End If
                Next
                ' Only the first fixture with this name is merged.
                Exit For
            End If
        Next
        Return DMXlibSTATES.OK
    End Function


    ''' <summary>
    ''' Space needed is the device's channel count times DEVICEcount. Two ranges are clear only if
    ''' one ends before the other starts. Example: a fixture at 10 with 4 channels covers 10-13;
    ''' planning 12 for 2 channels overlaps, while 14 is clear.
    ''' </summary>
    Public Function CheckDEVICEtoPATCH(ByVal DEVICEidx As Integer, ByVal plannedDMX As Integer, _
                    Optional ByVal DEVICEcount As Integer = 1) As DMXlibSTATES
        Dim reqCHANNELS As Integer = DEVICElist(DEVICEidx).CHANNELfunction.Count * DEVICEcount
        Dim not_overlap As Boolean

        For i As Integer = 0 To DMXpatch.Count - 1
            not_overlap = False
            If DMXpatch(i).DMXstartCHANNEL + DMXpatch(i).CHANNELfunction.Count - 1 < plannedDMX Then
                not_overlap = True
            ElseIf DMXpatch(i).DMXstartCHANNEL > plannedDMX + reqCHANNELS - 1 Then
                not_overlap = True
            End If
            If Not not_overlap Then
                Return DMXlibSTATES.DMXchannelOVERLAPS
            End If
        Next
        Return DMXlibSTATES.OK
    End Function


    ''' <summary>
    ''' Same range test as CheckDEVICEtoPATCH, with the channel count given directly.
    ''' </summary>
    Public Function CheckPatchForFreeChannels(ByVal plannedDMX As Integer, _
                    ByVal RequiredChannels As Integer) As DMXlibSTATES
        Dim not_overlap As Boolean

        For i As Integer = 0 To DMXpatch.Count - 1
            not_overlap = False
            If DMXpatch(i).DMXstartCHANNEL + DMXpatch(i).CHANNELfunction.Count - 1 < plannedDMX Then
                not_overlap = True
            ElseIf DMXpatch(i).DMXstartCHANNEL > plannedDMX + RequiredChannels - 1 Then
                not_overlap = True
            End If
            If Not not_overlap Then
                Return DMXlibSTATES.DMXchannelOVERLAPS
            End If
        Next
        Return DMXlibSTATES.OK
    End Function

    Public Function GetFreeDMXchannel(ByVal DMXspacerequired As Integer) As Integer
        Dim not_overlap As Boolean
        Dim chkDMXstart As Integer

        ' First fit from channel 1 upward. Starts tried run from 1 to 513 minus the required
        ' count, so for 4 channels the last start tried is 509.
        For i As Integer = 1 To 513 - DMXspacerequired
            chkDMXstart = i
            Dim free_CHANNEL As Boolean = True
            For o As Integer = 0 To DMXpatch.Count - 1
                not_overlap = False
                ' Existing fixture ends before the candidate start, or starts after the
                ' candidate's last channel (start + required - 1).
                If DMXpatch(o).DMXstartCHANNEL + DMXpatch(o).CHANNELfunction.Count - 1 < chkDMXstart Then
                    not_overlap = True
                ElseIf DMXpatch(o).DMXstartCHANNEL > chkDMXstart + DMXspacerequired - 1 Then
                    not_overlap = True
                End If
                If Not not_overlap Then
                    free_CHANNEL = False
                    Exit For
                End If
            Next

            If free_CHANNEL Then
                Return i
            End If
        Next

        ' 0 means no gap was found, since valid starts begin at 1.
        Return 0
    End Function

    ''' <summary>
    ''' Adds without testing channels; CheckDEVICEtoPATCH or GetFreeDMXchannel give that answer
    ''' beforehand. Fixture names must be unique, checked case-sensitively.
    ''' </summary>
    Public Function AddDEVICEtoPATCH(ByVal DEVICEidx As Integer, ByVal plannedDMX As Integer, _
                    Optional ByVal newNAME As String = "") As DMXlibSTATES
        Dim idxPATCHLIST As Integer
        Dim chkNAME As String = newNAME
        ' The device name becomes the fixture name when none is given, so adding the same device
        ' twice without a new name fails.
        If chkNAME = "" Then chkNAME = DEVICElist(DEVICEidx).DEVICEname
        For i As Integer = 0 To DMXpatch.Count - 1
            If DMXpatch(i).FIXTUREname = chkNAME Then
                Return DMXlibSTATES.PATCHnameEXISTS
            End If
        Next


        idxPATCHLIST = -1
        For i As Integer = 0 To DMXpatch.Count - 1
            ' A slot with an empty device name counts as free, and the last such slot is reused.
            If DMXpatch(i).DEVICEname = "" Then
                idxPATCHLIST = i
            End If
        Next
        If idxPATCHLIST = -1 Then
            ReDim Preserve DMXpatch(DMXpatch.Count)
            idxPATCHLIST = DMXpatch.Count - 1
        End If

        With DMXpatch(idxPATCHLIST)
            .INITIALIZE()
            .DEVICEname = DEVICElist(DEVICEidx).DEVICEname
            If newNAME = "" Then
                .FIXTUREname = DEVICElist(DEVICEidx).DEVICEname
            Else
                .FIXTUREname = newNAME
            End If
            ' Channel functions are copied in device order, which keeps offset o at DMX channel
            ' plannedDMX + o.
            .DMXstartCHANNEL = plannedDMX
            For i As Integer = 0 To DEVICElist(DEVICEidx).CHANNELfunction.Count - 1
                .ADDchannel(DEVICElist(DEVICEidx).CHANNELfunction(i))
            Next
        End With
        Return DMXlibSTATES.OK
    End Function

    ''' <summary>
    ''' Counts fixtures made from the given device by exact device name; 0 if none.
    ''' </summary>
    Public Function CountOFdevicesINpatch(ByVal searchDEVICEname As String) As Integer
        Dim returnVALUE As Integer = 0

        For i As Integer = 0 To DMXpatch.Count - 1
            If DMXpatch(i).DEVICEname = searchDEVICEname Then
                returnVALUE += 1
            End If
        Next
        Return returnVALUE
    End Function

    ''' <summary>
    ''' First exact, case-sensitive fixture name match, or -1.
    ''' </summary>
    Public Function GetPATCHlistINDEXbyNAME(ByVal findFIXTUREname As String) As Integer
        For i As Integer = 0 To DMXpatch.Count - 1
            If DMXpatch(i).FIXTUREname = findFIXTUREname Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Renames matching fixtures and every group member that refers to the old name, so groups keep
    ''' pointing at the fixture.
    ''' </summary>
    Public Sub ChangeFIXTUREname(ByVal oldNAME As String, ByVal newNAME As String)
        For i As Integer = 0 To DMXpatch.Count - 1
            If DMXpatch(i).FIXTUREname = oldNAME Then
                DMXpatch(i).FIXTUREname = newNAME
            End If
        Next
        For i As Integer = 0 To DMXgroups.Count - 1
            For o As Integer = 0 To DMXgroups(i).MEMBERS.Count - 1
                If DMXgroups(i).MEMBERS(o) = oldNAME Then
                    DMXgroups(i).MEMBERS(o) = newNAME
                End If
            Next
        Next
    End Sub

#End Region

#Region "DMXdevice"

    ''' <summary>
    ''' The name check is case-insensitive and the last blank-named slot is reused. Channel
    ''' functions are copied one by one into the stored entry.
    ''' </summary>
    Public Function ADDdeviceTOdevicelist(ByVal DMXdevice As StrDMXdevice) As DMXlibSTATES
        Dim idxfreeDEVICE As Integer = -1
        For i As Integer = 0 To DEVICElist.Count - 1
            If DEVICElist(i).DEVICEname.ToUpper = DMXdevice.DEVICEname.ToUpper Then
                Return DMXlibSTATES.DEVICEalreadyEXISTS
            End If
            If DEVICElist(i).DEVICEname = "" Then
                idxfreeDEVICE = i
            End If
        Next
        If idxfreeDEVICE = -1 Then
            'create new device:
            ReDim Preserve DEVICElist(DEVICElist.Count)
            idxfreeDEVICE = DEVICElist.Count - 1
        End If
        With DEVICElist(idxfreeDEVICE)
            .INITIALIZE()
            .DEVICEname = DMXdevice.DEVICEname
            For i As Integer = 0 To DMXdevice.CHANNELfunction.Count - 1
                .ADDchannel(DMXdevice.CHANNELfunction(i))
            Next
        End With
        Return DMXlibSTATES.OK

    End Function


    ''' <summary>
    ''' Matching entries are reset with INITIALIZE in place instead of removed, so the array length
    ''' and other indexes stay as they were. Always returns OK.
    ''' </summary>
    Public Function REMOVEdeviceFROMdevicelist(ByVal findDEvicename As String) As DMXlibSTATES
        For i As Integer = 0 To DEVICElist.Count - 1
            If DEVICElist(i).DEVICEname = findDEvicename Then
                DEVICElist(i).INITIALIZE()
            End If
        Next
        Return DMXlibSTATES.OK
    End Function

    ''' <summary>
    ''' First exact, case-sensitive device name match, or -1.
    ''' </summary>
    Public Function GetDEVICElistINDEXbyNAME(ByVal findDEVICEname As String) As Integer
        For i As Integer = 0 To DEVICElist.Count - 1
            If DEVICElist(i).DEVICEname = findDEVICEname Then
                Return i
            End If
        Next
        Return -1
    End Function

#End Region


End Class
