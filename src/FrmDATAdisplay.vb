' Lets the user edit a 64-row table of display elements (DMX channels, scenes, programs, triggers,
' outports, inports and busports), each paired with a display action, and move that table between
' the device memory and grid DG. On load, DATAtable is created, the setup is loaded if needed,
' SHOWitems reads memory into DATAtable and shows it, and FillLISTBOX offers channels and actions
' for the checked radio button. Add, insert, remove and move buttons only edit grid columns 1 to
' 3; column 0 keeps the fixed numbers 1 to 64. Save parses the grid text back into element type,
' number and action, packs the filled rows into DATAtable and writes them to memory. It then
' redisplays that same DATAtable without reading memory again.
Imports System.ComponentModel
Imports System.Threading.Thread

Public Class FrmDATAdisplay
    ''' <summary>
    ''' Builds the grid in code rather than in the designer: four read-only columns addressed by
    ''' index everywhere else. Column 0 is the row number, 1 the channel label that Save parses, 2
    ''' the name and 3 the action text.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        With DG
            .Font = New Font("ARAIAL", 10, FontStyle.Regular)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            ' Rows and columns are cleared first so that setting ColumnCount to 4 leaves exactly
            ' the four columns configured below.
            DG.Rows.Clear()
            DG.Columns.Clear()
            Dim i As Integer
            i = 0
            .ColumnCount = 4
            .Columns(i).Name = "Nr."
            .Columns(i).Width = 50
            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(i).ReadOnly = True
            i = 1
            .Columns(i).Name = "Channel"
            .Columns(i).DefaultCellStyle.Font = New Font("ARIAL", 10, FontStyle.Bold)
            .Columns(i).Width = 110
            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns(i).ReadOnly = True
            i = 2
            .Columns(i).Name = "Name"
            .Columns(i).Width = 250
            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(i).ReadOnly = True
            i = 3
            .Columns(i).Name = "Action"
            .Columns(i).Width = 175
            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(i).ReadOnly = True

        End With
    End Sub
    'Read ACTUAL datatable from MEMORY structure
    Private DATAtable As ClsDMXFace_CONTENT
    ''' <summary>
    ''' DATAtable must exist before SHOWitems, because SHOWitems passes it to GetELEMENTSfromMEMORY
    ''' and then reads its ELEMENT array.
    ''' </summary>
    Private Sub FrmSCENENwahl_Load(sender As Object, e As EventArgs) Handles Me.Load
        '
        DATAtable = New ClsDMXFace_CONTENT
        ' The name lookups in SHOWitems and FillLISTBOX read DMX_Channels, SCENE, PROGRAM and the
        ' other arrays, so the setup is loaded once before either runs.
        If Not DMXFACEconsole.DMXface.SETUP.setupLOADED Then DMXFACEconsole.DMXface.LOAD_SETUP(DMXFACEconsole.DMXface.SETUP)
        SHOWitems()
        FillLISTBOX()
        '
    End Sub

    ''' <summary>
    ''' Always rebuilds 64 numbered rows. With RELOAD True it fills them only when the memory read
    ''' returns 0; on any other return the rows stay numbered but empty. With RELOAD False it shows
    ''' whatever DATAtable already holds.
    ''' </summary>
    Public Sub SHOWitems(Optional ByVal RELOAD As Boolean = True)
        '
        DG.Rows.Clear()
        ' The 64 rows match the 64 slots that Save allocates with ReDim ELEMENT(63).
        DG.RowCount = 64
        For CH = 0 To DG.RowCount - 1
            DG.Rows(CH).Cells(0).Value = (CH + 1).ToString
        Next
        ' OrElse short-circuits, so with RELOAD False memory is not read and the in-memory
        ' DATAtable is shown as it is.
        If Not RELOAD OrElse DMXFACEconsole.DMXface.GetELEMENTSfromMEMORY(DATAtable) = 0 Then
            With DG
                ' Element CH goes to grid row CH, so the saved elements appear packed from the top
                ' row down.
                For CH = 0 To DATAtable.ELEMENT.Count - 1
                    ' (CH And 1) is nonzero for odd indexes, so rows 1, 3, 5 are shaded, which
                    ' show Nr. 2, 4, 6.
                    If (CH And 1) Then .Rows(CH).DefaultCellStyle.BackColor = Color.Lavender
                    ' The empty Catch skips an element whose number falls outside a name array.
                    ' For example, ELEM_NR 0 gives index -1, so the row keeps the label already
                    ' written to column 1 while the name and action stay blank, and the loop goes
                    ' on.
                    Try
                        Select Case DATAtable.ELEMENT(CH).ELEM_TYPE
                            Case ElementsOld.DMX_CHANNEL
                                ' ELEM_NR is 1-based and the name arrays are 0-based, hence the
                                ' -1. The "DMX", "S", "P", "T" and "OUT" prefixes are what
                                ' GetTYPEfromOBJname recognises on save.
                                .Rows(CH).Cells(1).Value = "DMX" & DATAtable.ELEMENT(CH).ELEM_NR
                                .Rows(CH).Cells(2).Value = DMXFACEconsole.DMXface.DMX_Channels(DATAtable.ELEMENT(CH).ELEM_NR - 1).TEXT
                                .Rows(CH).Cells(3).Value = DATAtable.ELEMENT(CH).ELEM_DISP
                            Case ElementsOld.SCENE
                                .Rows(CH).Cells(1).Value = "S" & DATAtable.ELEMENT(CH).ELEM_NR
                                .Rows(CH).Cells(2).Value = DMXFACEconsole.DMXface.SCENE(DATAtable.ELEMENT(CH).ELEM_NR - 1).TEXT
                                .Rows(CH).Cells(3).Value = DATAtable.ELEMENT(CH).ELEM_DISP
                            Case ElementsOld.PROGRAM
                                .Rows(CH).Cells(1).Value = "P" & DATAtable.ELEMENT(CH).ELEM_NR
                                .Rows(CH).Cells(2).Value = DMXFACEconsole.DMXface.PROGRAM(DATAtable.ELEMENT(CH).ELEM_NR - 1).TEXT
                                .Rows(CH).Cells(3).Value = DATAtable.ELEMENT(CH).ELEM_DISP
                            Case ElementsOld.TRIGGER
                                .Rows(CH).Cells(1).Value = "T" & DATAtable.ELEMENT(CH).ELEM_NR
                                .Rows(CH).Cells(2).Value = DMXFACEconsole.DMXface.TRIGGER(DATAtable.ELEMENT(CH).ELEM_NR - 1).TEXT
                                .Rows(CH).Cells(3).Value = DATAtable.ELEMENT(CH).ELEM_DISP
                            Case ElementsOld.OUTPORT
                                .Rows(CH).Cells(1).Value = "OUT" & DATAtable.ELEMENT(CH).ELEM_NR
                                .Rows(CH).Cells(2).Value = DMXFACEconsole.DMXface.OUTPORT(DATAtable.ELEMENT(CH).ELEM_NR - 1).TEXT
                                .Rows(CH).Cells(3).Value = DATAtable.ELEMENT(CH).ELEM_DISP
                            Case ElementsOld.INPORT
                                ' The inport label comes from OBJECTtoTEXT on the port converted
                                ' by PortOldToObject, passed as a 0-based byte.
                                .Rows(CH).Cells(1).Value = OBJECTtoTEXT(PortOldToObject(CByte(DATAtable.ELEMENT(CH).ELEM_NR - 1), False), False, "", False)
                                ' Numbers 1 to 24 are inports and higher numbers are busports. For
                                ' example, ELEM_NR 27 shows BUSPORT(27 - 1 - 24) = BUSPORT(2).
                                ' This mirrors the +24 in GetINPORTfromNAME.
                                If DATAtable.ELEMENT(CH).ELEM_NR <= 24 Then
                                    .Rows(CH).Cells(2).Value = DMXFACEconsole.DMXface.INPORT(DATAtable.ELEMENT(CH).ELEM_NR - 1).TEXT
                                Else
                                    .Rows(CH).Cells(2).Value = DMXFACEconsole.DMXface.BUSPORT(DATAtable.ELEMENT(CH).ELEM_NR - 1 - 24).TEXT
                                End If

                                .Rows(CH).Cells(3).Value = DATAtable.ELEMENT(CH).ELEM_DISP
                        End Select
                    Catch
                    End Try
                Next
            End With
        End If
    End Sub
    Private Sub FrmSCENENwahl_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    Private Sub CheckTEXTchanges()
        Dim DGIDX As Integer
        DGIDX = 0
        For i As Integer = 0 To DMXFACEconsole.DMXface.SCENE.Count - 1
            ' Column 0 holds the 1-based row number, so subtracting 1 gives a 0-based index.
            DGIDX = ToInteger(CStr(DG.Rows(i).Cells(0).Value), 0, Integer.MaxValue, 0, True) - 1
            If DG.Rows(i).Cells(1).Value <> (DMXFACEconsole.DMXface.SCENE(DGIDX).TEXT) Then
            End If
        Next
    End Sub
    ''' <summary>
    ''' Puts the selected channel and action into the first empty row counting from the top, not at
    ''' the cursor; Insert is used to open a row at a chosen position.
    ''' </summary>
    Private Sub CmdADD_Click(sender As Object, e As EventArgs) Handles cmdADD.Click
        Dim CHANNEL As Object
        Dim ROWidx As Integer
        '
        ROWidx = GetEMPTYidx()
        If ROWidx = -1 Then
            MsgBox("Can not add new line")
            Exit Sub
        End If
        If lstACTION.SelectedIndex = -1 Then
            ' When only one action is offered, such as CALL_ELEMENT for programs, it is selected
            ' automatically instead of asking the user.
            If lstACTION.Items.Count = 1 Then
                lstACTION.SelectedIndex = 0
            Else
                MsgBox("No action selected !", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        If lstCHANNELS.SelectedIndex < 0 Then
            MsgBox("No channel selected!", MsgBoxStyle.Information)
            Exit Sub
        End If
        'INSERT ON ACTUAL POSITION
        CHANNEL = GetCHANNELfromLIST(lstCHANNELS.SelectedIndex)
        DG.Rows(ROWidx).Cells(1).Value = CHANNEL
        CHANNEL = GetNAMEfromLIST(lstCHANNELS.SelectedIndex)
        DG.Rows(ROWidx).Cells(2).Value = CHANNEL
        DG.Rows(ROWidx).Cells(3).Value = lstACTION.Items(lstACTION.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Shifts every row below the current one up by one and blanks the last row. The row count
    ''' stays 64 and the column 0 numbers stay in place.
    ''' </summary>
    Private Sub CmdREMOVE_Click(sender As Object, e As EventArgs) Handles cmdREMOVE.Click
        Dim ROWidx As Integer
        '
        Dim INDEX As Integer
        'Get current index
        ROWidx = DG.CurrentRow.Index
        'SHIFT
        For INDEX = ROWidx To DG.Rows.Count - 2
            DG.Rows(INDEX).Cells(1).Value = DG.Rows(INDEX + 1).Cells(1).Value
            DG.Rows(INDEX).Cells(2).Value = DG.Rows(INDEX + 1).Cells(2).Value
            DG.Rows(INDEX).Cells(3).Value = DG.Rows(INDEX + 1).Cells(3).Value
        Next
        DG.Rows(DG.Rows.Count - 1).Cells(1).Value = ""
        DG.Rows(DG.Rows.Count - 1).Cells(2).Value = ""
        DG.Rows(DG.Rows.Count - 1).Cells(3).Value = ""
    End Sub
    ''' <summary>
    ''' Opens a blank row at the current position by shifting rows down into the nearest empty row
    ''' at or below it, so no filled row is lost. For example, with current row 3 and empty row 6,
    ''' rows 5→6, 4→5 and 3→4 are copied and row 3 is blanked.
    ''' </summary>
    Private Sub CmdINSERT_Click(sender As Object, e As EventArgs) Handles cmdINSERT.Click
        Dim ROWidx As Integer
        Dim EMPTYidx As Integer
        Dim INDEX As Integer
        'Get current index
        ROWidx = DG.CurrentRow.Index
        If ROWidx < 0 Then ROWidx = 0
        'find nearest EMPTY CELL
        EMPTYidx = GetEMPTYidx(ROWidx)
        If EMPTYidx = -1 Then
            MsgBox("Cannot insert line", MsgBoxStyle.Information)
            Exit Sub
        End If

        'so cell EMPTYidx must be shifted to CurrentRow
        For INDEX = EMPTYidx To ROWidx + 1 Step -1
            DG.Rows(INDEX).Cells(1).Value = DG.Rows(INDEX - 1).Cells(1).Value
            DG.Rows(INDEX).Cells(2).Value = DG.Rows(INDEX - 1).Cells(2).Value
            DG.Rows(INDEX).Cells(3).Value = DG.Rows(INDEX - 1).Cells(3).Value
        Next
        DG.Rows(ROWidx).Cells(1).Value = ""
        DG.Rows(ROWidx).Cells(2).Value = ""
        DG.Rows(ROWidx).Cells(3).Value = ""
    End Sub
    ''' <summary>
    ''' Rebuilds DATAtable from the grid in row order and skips rows with an empty column 1. The
    ''' filled rows become consecutive elements, which are then saved and redisplayed.
    ''' </summary>
    Private Sub CmdSAVE_Click(sender As Object, e As EventArgs) Handles cmdSAVE.Click
        Dim CHANGENR As Integer
        Dim IDX As Integer
        Dim ChannelNR As Integer
        Dim newTYPE As ElementsOld
        CHANGENR = 0
        ' Sixty-four slots, at most one per grid row; the array is trimmed after the loop.
        ReDim DATAtable.ELEMENT(63)
        ChannelNR = 0
        newTYPE = ElementsOld.NOT_SET
        For IDX = 0 To DG.Rows.Count - 1
            'only write if filled data
            If DG.Rows(IDX).Cells(1).Value <> "" Then
                ChannelNR = ToInteger(DG.Rows(IDX).Cells(1).Value, 0, Integer.MaxValue, 0, True)
                'filter type and name from string
                newTYPE = GetTYPEfromOBJname(DG.Rows(IDX).Cells(1).Value)
                Select Case newTYPE
                    Case ElementsOld.DMX_CHANNEL
                        DATAtable.ELEMENT(CHANGENR).ELEM_NR = ChannelNR
                        DATAtable.ELEMENT(CHANGENR).ELEM_TYPE = ElementsOld.DMX_CHANNEL
                        DATAtable.ELEMENT(CHANGENR).ELEM_DISP = GetENUMfromTEXT(CStr(DG.Rows(IDX).Cells(3).Value))
                        CHANGENR += 1
                    Case ElementsOld.SCENE
                        DATAtable.ELEMENT(CHANGENR).ELEM_NR = ChannelNR
                        DATAtable.ELEMENT(CHANGENR).ELEM_TYPE = ElementsOld.SCENE
                        DATAtable.ELEMENT(CHANGENR).ELEM_DISP = GetENUMfromTEXT(CStr(DG.Rows(IDX).Cells(3).Value))
                        CHANGENR += 1
                    Case ElementsOld.PROGRAM
                        DATAtable.ELEMENT(CHANGENR).ELEM_NR = ChannelNR
                        DATAtable.ELEMENT(CHANGENR).ELEM_TYPE = ElementsOld.PROGRAM
                        DATAtable.ELEMENT(CHANGENR).ELEM_DISP = GetENUMfromTEXT(CStr(DG.Rows(IDX).Cells(3).Value))
                        CHANGENR += 1
                    Case ElementsOld.TRIGGER
                        DATAtable.ELEMENT(CHANGENR).ELEM_NR = ChannelNR
                        DATAtable.ELEMENT(CHANGENR).ELEM_TYPE = ElementsOld.TRIGGER
                        DATAtable.ELEMENT(CHANGENR).ELEM_DISP = GetENUMfromTEXT(CStr(DG.Rows(IDX).Cells(3).Value))
                        CHANGENR += 1
                    Case ElementsOld.OUTPORT
                        DATAtable.ELEMENT(CHANGENR).ELEM_NR = ChannelNR
                        DATAtable.ELEMENT(CHANGENR).ELEM_TYPE = ElementsOld.OUTPORT
                        DATAtable.ELEMENT(CHANGENR).ELEM_DISP = GetENUMfromTEXT(CStr(DG.Rows(IDX).Cells(3).Value))
                        CHANGENR += 1
                    Case ElementsOld.INPORT
                        DATAtable.ELEMENT(CHANGENR).ELEM_NR = ChannelNR
                        DATAtable.ELEMENT(CHANGENR).ELEM_TYPE = ElementsOld.INPORT
                        DATAtable.ELEMENT(CHANGENR).ELEM_DISP = GetENUMfromTEXT(CStr(DG.Rows(IDX).Cells(3).Value))
                        CHANGENR += 1
                    Case ElementsOld.BUSPORT
                        ' Busports are stored as INPORT with a number offset past the 24 inports,
                        ' which SHOWitems turns back into a BUSPORT lookup.
                        DATAtable.ELEMENT(CHANGENR).ELEM_NR = GetINPORTfromNAME(CStr(DG.Rows(IDX).Cells(1).Value))
                        DATAtable.ELEMENT(CHANGENR).ELEM_TYPE = ElementsOld.INPORT
                        DATAtable.ELEMENT(CHANGENR).ELEM_DISP = GetENUMfromTEXT(CStr(DG.Rows(IDX).Cells(3).Value))
                        CHANGENR += 1
                End Select
            End If
        Next
        ' Trims to the filled count. With no filled rows CHANGENR is 0, and ELEMENT(-1) gives an
        ' empty array.
        ReDim Preserve DATAtable.ELEMENT(CHANGENR - 1)
        DMXFACEconsole.DMXface.SaveELEMENTStoMEMORY(DATAtable)
        ' RELOAD False shows the DATAtable just saved, so the grid is packed to the top rows in
        ' the same order.
        SHOWitems(False)
    End Sub
    'convert text to enum
    Private Function GetENUMfromTEXT(TEXT As String) As ElementDisplayOld
        If TEXT.Length = 1 Then
            Return CType(ToInteger(TEXT, 0, Integer.MaxValue, 0, True), ElementDisplayOld)
        ElseIf TEXT = ElementDisplayOld.ADJUST_TIME.ToString Then
            Return ElementDisplayOld.ADJUST_TIME
        ElseIf TEXT = ElementDisplayOld.CALL_ELEMENT.ToString Then
            Return ElementDisplayOld.CALL_ELEMENT
        ElseIf TEXT = ElementDisplayOld.DISPLAY_OFF_ON.ToString Then
            Return ElementDisplayOld.DISPLAY_OFF_ON
        ElseIf TEXT = ElementDisplayOld.DISPLAY_VALUE.ToString Then
            Return ElementDisplayOld.DISPLAY_VALUE
        ElseIf TEXT = ElementDisplayOld.FADER.ToString Then
            Return ElementDisplayOld.FADER
        ElseIf TEXT = ElementDisplayOld.OFF_ON.ToString Then
            Return ElementDisplayOld.OFF_ON
        ElseIf TEXT = ElementDisplayOld.OFF_ON_PLUS_MINUS.ToString Then
            Return ElementDisplayOld.OFF_ON_PLUS_MINUS
        ElseIf TEXT = ElementDisplayOld.CALL_AND_SAVE.ToString Then
            Return ElementDisplayOld.CALL_AND_SAVE
        Else
            Return ElementDisplayOld.NOT_SET
        End If
    End Function
    'find empty celll
    Private Function GetEMPTYidx(Optional ByVal STARTindex As Integer = 0) As Integer
        Dim ROWIDX As Integer
        '
        ROWIDX = STARTindex
        For INDEX = ROWIDX To DG.Rows.Count - 1
            'FIND EMPTY CELL
            If DG.Rows(INDEX).Cells(1).Value = "" Then
                Return INDEX
            End If
        Next
        Return -1
    End Function
    Private Function GetCHANNELfromLIST(ByVal listindex As Integer) As Object
        Dim name As String
        Dim idx As Integer
        '
        name = CStr(lstCHANNELS.Items(listindex))
        ' InStr is 1-based and returns 0 when "(" is absent; If idx treats any nonzero result as
        ' True, and then the whole trimmed item is returned.
        idx = InStr(name, "(")
        If idx Then
            name = Mid(name, 1, idx - 1)
        End If
        Return name.Trim
    End Function
    ''' <summary>
    ''' Takes the text after "(" and drops the last character, the closing bracket. For example,
    ''' "DMX 5 (Spot)" gives "Spot". An item without "(" is returned whole.
    ''' </summary>
    Private Function GetNAMEfromLIST(ByVal Listindex As Integer) As Object
        Dim name As String
        Dim idx As Integer
        '
        name = CStr(lstCHANNELS.Items(Listindex))
        idx = InStr(name, "(")
        If idx Then
            name = Mid(name, idx + 1)
            name = Mid(name, 1, name.Length - 1)
        End If
        Return name.Trim
    End Function
    'FILL LISTBOX DEPENBING ON SELECTED RADIObUtton
    Private Sub FillLISTBOX()
        Dim IDX As Integer
        lstCHANNELS.Items.Clear()
        lstACTION.Items.Clear()
        If rbDMXchannels.Checked Then
            ' Only named DMX channels up to DMX_LIMIT_SCENE are listed, in the "DMX n (text)" form
            ' that GetCHANNELfromLIST and GetNAMEfromLIST split.
            For IDX = 0 To DMXFACEconsole.DMXface.DMX_LIMIT_SCENE - 1
                If DMXFACEconsole.DMXface.DMX_Channels(IDX).TEXT <> "" Then lstCHANNELS.Items.Add("DMX " & (IDX + 1).ToString & " (" & DMXFACEconsole.DMXface.DMX_Channels(IDX).TEXT & ")")
            Next
            lstACTION.Items.Add(ElementDisplayOld.FADER.ToString)
            lstACTION.Items.Add(ElementDisplayOld.DISPLAY_OFF_ON.ToString)
            lstACTION.Items.Add(ElementDisplayOld.DISPLAY_VALUE.ToString)
            lstACTION.Items.Add(ElementDisplayOld.OFF_ON_PLUS_MINUS.ToString)
            lstACTION.Items.Add(ElementDisplayOld.OFF_ON)
        ElseIf rbINPORTS.Checked Then
            OBJECTStoLISTBOX(lstCHANNELS, {ObjectNr.INPORT, ObjectNr.BUSPORT}, "", "", Nothing)
            lstACTION.Items.Add(ElementDisplayOld.DISPLAY_OFF_ON.ToString)
            lstACTION.Items.Add(ElementDisplayOld.DISPLAY_VALUE.ToString)
        ElseIf rbOUTPORTS.Checked Then
            OBJECTStoLISTBOX(lstCHANNELS, ALLOW_OUTPORT, "", "", Nothing)
            lstACTION.Items.Add(ElementDisplayOld.DISPLAY_OFF_ON.ToString)
            lstACTION.Items.Add(ElementDisplayOld.OFF_ON)
        ElseIf rbPROGRAMS.Checked Then
            OBJECTStoLISTBOX(lstCHANNELS, {ObjectNr.PROGRAM}, "", "", Nothing)
            lstACTION.Items.Add(ElementDisplayOld.CALL_ELEMENT)
        ElseIf rbSCENES.Checked Then
            OBJECTStoLISTBOX(lstCHANNELS, {ObjectNr.SCENE}, "", "", Nothing)
            lstACTION.Items.Add(ElementDisplayOld.CALL_ELEMENT)

            ' CALL_AND_SAVE is offered only when the device Version is greater than 5.
            If DMXFACEconsole.DMXface.Version > 5 Then
                lstACTION.Items.Add(ElementDisplayOld.CALL_AND_SAVE)
            End If

        ElseIf rbTRIGGERS.Checked Then
            OBJECTStoLISTBOX(lstCHANNELS, {ObjectNr.TRIGGER}, "", "", Nothing)
            lstACTION.Items.Add(ElementDisplayOld.CALL_ELEMENT)
            lstACTION.Items.Add(ElementDisplayOld.ADJUST_TIME)
        End If
    End Sub

    Private Sub DG_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellDoubleClick
    End Sub

    Private Sub Frm_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Me.Visible Then
        End If
    End Sub

    ''' <summary>
    ''' Hide keeps the form instance and its unsaved grid contents.
    ''' </summary>
    Private Sub CmdCLOSE_Click(sender As Object, e As EventArgs)
        Me.Hide()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being unchecked and for the one being checked, so a
    ''' switch refills the lists twice; the second fill sees the final state.
    ''' </summary>
    Private Sub RbDMXchannels_CheckedChanged(sender As Object, e As EventArgs) Handles rbDMXchannels.CheckedChanged
        FillLISTBOX()
    End Sub

    Private Sub RbSCENES_CheckedChanged(sender As Object, e As EventArgs) Handles rbSCENES.CheckedChanged
        FillLISTBOX()
    End Sub

    Private Sub RbINPORTS_CheckedChanged(sender As Object, e As EventArgs) Handles rbINPORTS.CheckedChanged
        FillLISTBOX()
    End Sub

    Private Sub RbPROGRAMS_CheckedChanged(sender As Object, e As EventArgs) Handles rbPROGRAMS.CheckedChanged
        FillLISTBOX()
    End Sub

    Private Sub RbTRIGGERS_CheckedChanged(sender As Object, e As EventArgs) Handles rbTRIGGERS.CheckedChanged
        FillLISTBOX()
    End Sub

    Private Sub RbOUTPORTS_CheckedChanged(sender As Object, e As EventArgs) Handles rbOUTPORTS.CheckedChanged
        FillLISTBOX()
    End Sub

    ''' <summary>
    ''' Blanks columns 1 to 3 only, so the 64 numbered rows remain.
    ''' </summary>
    Private Sub ClearTABLE()
        For i As Integer = 0 To DG.Rows.Count - 1
            DG.Rows(i).Cells(1).Value = ""
            DG.Rows(i).Cells(2).Value = ""
            DG.Rows(i).Cells(3).Value = ""
        Next
    End Sub

    ''' <summary>
    ''' Rereads memory, which discards grid edits that were not saved.
    ''' </summary>
    Private Sub CmdRELOAD_Click(sender As Object, e As EventArgs) Handles cmdRELOAD.Click
        SHOWitems()
    End Sub

    ''' <summary>
    ''' Swaps columns 1 to 3 with the row above and moves the current cell along with them, so
    ''' repeated clicks keep moving the same entry. The top row cannot move up.
    ''' </summary>
    Private Sub CmdMOVEUP_Click(sender As Object, e As EventArgs) Handles cmdMOVEUP.Click
        '
        Dim ROWidx As Integer
        Dim STR(2) As String
        Dim COLidx As Integer
        'Get current index
        ROWidx = DG.CurrentRow.Index

        If ROWidx <= 0 Then Exit Sub
        STR(0) = DG.Rows(ROWidx - 1).Cells(1).Value
        STR(1) = DG.Rows(ROWidx - 1).Cells(2).Value
        STR(2) = DG.Rows(ROWidx - 1).Cells(3).Value

        DG.Rows(ROWidx - 1).Cells(1).Value = DG.Rows(ROWidx).Cells(1).Value
        DG.Rows(ROWidx - 1).Cells(2).Value = DG.Rows(ROWidx).Cells(2).Value
        ' If(value, "") turns Nothing into "" before ToString, so an empty action cell swaps
        ' without raising an exception.
        DG.Rows(ROWidx - 1).Cells(3).Value = If(DG.Rows(ROWidx).Cells(3).Value, "").ToString
        DG.Rows(ROWidx).Cells(1).Value = STR(0)
        DG.Rows(ROWidx).Cells(2).Value = STR(1)
        DG.Rows(ROWidx).Cells(3).Value = STR(2)
        COLidx = DG.CurrentCell.ColumnIndex
        DG.CurrentCell = DG.Item(COLidx, ROWidx - 1)
    End Sub

    Private Sub CmdMOVEDOWN_Click(sender As Object, e As EventArgs) Handles cmdMOVEDOWN.Click
        '
        Dim ROWidx As Integer
        Dim STR(2) As String
        Dim COLidx As Integer
        'Get current index
        ROWidx = DG.CurrentRow.Index

        If ROWidx < 0 Then Exit Sub
        ' The last row has no row below it, so it stays in place.
        If ROWidx = DG.Rows.Count - 1 Then Exit Sub
        '
        STR(0) = DG.Rows(ROWidx + 1).Cells(1).Value
        STR(1) = DG.Rows(ROWidx + 1).Cells(2).Value
        STR(2) = DG.Rows(ROWidx + 1).Cells(3).Value

        DG.Rows(ROWidx + 1).Cells(1).Value = DG.Rows(ROWidx).Cells(1).Value
        DG.Rows(ROWidx + 1).Cells(2).Value = DG.Rows(ROWidx).Cells(2).Value
        DG.Rows(ROWidx + 1).Cells(3).Value = If(DG.Rows(ROWidx).Cells(3).Value, "").ToString
        DG.Rows(ROWidx).Cells(1).Value = STR(0)
        DG.Rows(ROWidx).Cells(2).Value = STR(1)
        DG.Rows(ROWidx).Cells(3).Value = STR(2)
        COLidx = DG.CurrentCell.ColumnIndex
        DG.CurrentCell = DG.Item(COLidx, ROWidx + 1)
    End Sub
    ''' <summary>
    ''' The test order decides the type. For example, "DMXIN" is checked before "DMX", "BUS" before
    ''' "IN" and "SEQ" before "S". An "OUT" label contains both "O" and "T", and "O" is tested
    ''' first, so it maps to OUTPORT.
    ''' </summary>
    Private Function GetTYPEfromOBJname(ByRef INDATA As String) As ElementsOld
        '
        Dim DATASTR As String
        Dim RETELEM As ElementsOld
        Dim STARTIDX As Integer
        '
        DATASTR = INDATA.Trim.ToUpper
        STARTIDX = InStr(INDATA, "(")
        ' The label is uppercased, and any text from "(" on is cut off, so names in brackets
        ' cannot match a type letter.
        If STARTIDX Then DATASTR = Mid(DATASTR, 1, STARTIDX - 1)
        If InStr(DATASTR, "DATE-TIME") Then
            RETELEM = ElementsOld.TIMEDATE
        ElseIf InStr(DATASTR, "POSITION") Then
            RETELEM = ElementsOld.NOT_SET
        ElseIf InStr(DATASTR, "DMXIN") Then
            RETELEM = ElementsOld.NOT_SET
        ElseIf InStr(DATASTR, "DMX") Then
            RETELEM = ElementsOld.DMX_CHANNEL
        ElseIf InStr(DATASTR, "BUS") Then
            RETELEM = ElementsOld.BUSPORT
        ElseIf InStr(DATASTR, "IN") Then
            RETELEM = ElementsOld.INPORT
        ElseIf InStr(DATASTR, "SEQ") Then
            RETELEM = ElementsOld.SEQUENZ
        ElseIf InStr(DATASTR, "S") Then
            RETELEM = ElementsOld.SCENE
        ElseIf InStr(DATASTR, "P") Then
            RETELEM = ElementsOld.PROGRAM
        ElseIf InStr(DATASTR, "O") Then
            RETELEM = ElementsOld.OUTPORT
        ElseIf InStr(DATASTR, "T") Then
            RETELEM = ElementsOld.TRIGGER
        ElseIf InStr(DATASTR, "BUFFER") Then
            RETELEM = ElementsOld.CHAR_BUFFER
        Else
            RETELEM = ElementsOld.NOT_SET
        End If
        Return RETELEM
    End Function
    'convert text to INPORT index
    Private Function GetINPORTfromNAME(ByVal Inportstring As String) As Integer
        '
        Dim BRACKET As Integer
        '
        Inportstring = Inportstring.ToUpper
        BRACKET = InStr(Inportstring, "(")
        If BRACKET Then Inportstring = Mid(Inportstring, 1, BRACKET - 1)
        ' A label that is empty, or empty before the "(", gives 0.
        If Inportstring = "" Then
            Return 0
        End If
        If InStr(Inportstring, "BUS") Then
            Return ToInteger(Inportstring, 0, Integer.MaxValue, 0, True) + 24
        Else
            Return ToInteger(Inportstring, 0, Integer.MaxValue, 0, True)
        End If
    End Function

End Class
