''' <summary>
''' Edits the LCD pages of the connected device, one grid row per page object with its type, text,
''' linked control and show objects, FX word, font and colour bytes. Picking a page in the combo box
''' loads it through DMXFACEconsole.DMXface into the shared LCD_DATA model, and SHOW_PAGE fills the
''' grid from it. Save runs COMPILE_PAGE back into that model, sends the page and its name, then
''' redraws through REFRESH_LCDPAGE. EditorHasChanged, kept by SHOWCHANGED, tracks unsaved edits and
''' makes page switches and reloads ask first. FX and font cells are edited in child windows whose
''' events write back into the row and column they were opened for, and a page can also be written
''' to or read from a one-line setup file.
''' </summary>
Public Class FrmDISPLAY
    '###################################################################################################################################
    '####  FORM LCD pages: one grid row per object of the selected page ################################################################
    '###################################################################################################################################

    Dim isSHOWN As Boolean = False
    ''' <summary>
    ''' -1 means no page is loaded yet; every button handler leaves at once while it is negative,
    ''' and the first selection made in Load always differs from it, so page 0 gets loaded.
    ''' </summary>
    Dim IDX_PAGE As Integer = -1                    'page shown in the editor
    ''' <summary>
    ''' Set only through SHOWCHANGED.
    ''' </summary>
    Dim EditorHasChanged As Boolean = False         'editor holds changes not saved to the page

    ''' <summary>
    ''' Declared WithEvents so each new window assigned in DG_CellDoubleClick is hooked to the
    ''' handlers below, and the window assigned before it is unhooked.
    ''' </summary>
    Dim WithEvents FONTform As frmDISPLAY_FONT
    Dim WithEvents FXform As FrmDISPLAY_FX

    ''' <summary>
    ''' The objects an LCD object can control or show; these are the ones ClsLCD_DATA can send.
    ''' </summary>
    Dim ALLOW_LCD_LINK() As ObjectNr = {ObjectNr.SCENE, ObjectNr.PROGRAM, ObjectNr.DMXOUT, ObjectNr.SEQUENCE, ObjectNr.TRIGGER, ObjectNr.OUTPORT, ObjectNr.PORTS, ObjectNr.INPORT_AD, ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD, ObjectNr.BUFFERS, ObjectNr.LCDPAGE}

    ' grid columns
    Const COL_POS As Integer = 0
    ''' <summary>
    ''' These indexes must match the order in which FrmDISPLAY_Load adds the columns, and COL_BACK
    ''' to COL_BY_SHOW must stay consecutive because Load sizes them in one loop.
    ''' </summary>
    Const COL_TYPE As Integer = 1
    Const COL_TEXT As Integer = 2
    Const COL_CONTROL As Integer = 3
    Const COL_SHOW As Integer = 4
    Const COL_INVERT As Integer = 5
    Const COL_FX As Integer = 6
    Const COL_FONT As Integer = 7
    Const COL_BACK As Integer = 8
    Const COL_BACK_HIGH As Integer = 9
    Const COL_TXT As Integer = 10
    Const COL_ON As Integer = 11
    Const COL_OFF As Integer = 12
    Const COL_MIN As Integer = 13
    Const COL_MAX As Integer = 14
    Const COL_BY_SHOW As Integer = 15


    Private Sub FrmDISPLAY_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The type combo lists the LCD_OBJECTtypes names; SHOW_PAGE may add more items for type
        ' values that have no name.
        Dim TYPECOL As New DataGridViewComboBoxColumn
        TYPECOL.Items.AddRange([Enum].GetNames(GetType(LCD_OBJECTtypes)))
        TYPECOL.FlatStyle = FlatStyle.Flat

        With DG
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersVisible = False
            .Columns.Clear()
            .Columns.Add("Pos", "Row/Col")
            ' Inserting at COL_TYPE puts the combo right after Pos, so the columns added next land
            ' at index 2 onward.
            .Columns.Insert(COL_TYPE, TYPECOL)
            .Columns(COL_TYPE).HeaderText = "Type"
            .Columns.Add("Text", "Text")
            .Columns.Add("Control", "Control object")
            .Columns.Add("Show", "Show object")
            .Columns.Add(New DataGridViewCheckBoxColumn)
            .Columns(COL_INVERT).HeaderText = "Inv."
            .Columns.Add("FX", "FX")
            .Columns.Add("Font", "Font")
            .Columns.Add("Back", "Back")
            .Columns.Add("BackHigh", "Back high")
            .Columns.Add("Txt", "Text col.")
            .Columns.Add("On", "On")
            .Columns.Add("Off", "Off")
            .Columns.Add("Min", "Min")
            .Columns.Add("Max", "Max")
            .Columns.Add("ByShow", "Col. by show")

            .Columns(COL_POS).Width = 60
            .Columns(COL_POS).ReadOnly = True
            .Columns(COL_TYPE).Width = 150
            .Columns(COL_TEXT).Width = 140
            ' Matches the cut to 20 characters in COMPILE_PAGE.
            CType(.Columns(COL_TEXT), DataGridViewTextBoxColumn).MaxInputLength = 20
            .Columns(COL_CONTROL).Width = 150
            .Columns(COL_SHOW).Width = 150
            .Columns(COL_INVERT).Width = 35
            ' FX and font are picked in their own windows by a double click.
            .Columns(COL_FX).Width = 50
            .Columns(COL_FX).ReadOnly = True
            .Columns(COL_FONT).Width = 100
            .Columns(COL_FONT).ReadOnly = True
            For C As Integer = COL_BACK To COL_BY_SHOW
                .Columns(C).Width = 50
            Next
        End With

        cmbPAGE.Items.Clear()
        ' One combo entry per page in the model, so a combo index equals a page index, which
        ' LOAD_PAGE and REFRESH_LCDPAGE rely on.
        For I As Integer = 0 To DMXFACEconsole.DMXface.LCD_DATA.LCDpage.Length - 1
            cmbPAGE.Items.Add(OBJECTtoTEXT(ObjectNr.LCDPAGE + I, False, "", False))
        Next
        ' Setting the index fires CmbPAGE_SelectedIndexChanged, which loads page 0.
        If cmbPAGE.Items.Count > 0 Then cmbPAGE.SelectedIndex = 0

    End Sub

    Private Sub FrmDISPLAY_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'show last window position
        SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_LCD_SETUP)
        isSHOWN = True
    End Sub

    Private Sub FrmDISPLAY_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Moves made before Shown, including the one made by SET_WINDOW_LOCATION, are not written
        ' to the settings.
        If Not isSHOWN Then Exit Sub
        My.Settings.frmLOCATION_LCD_SETUP = Me.Location
    End Sub

    Private Sub CmbPAGE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPAGE.SelectedIndexChanged
        ' Also ends the second run caused by resetting SelectedIndex below, so cancelling leaves
        ' the grid and its edits untouched.
        If cmbPAGE.SelectedIndex = IDX_PAGE Then Exit Sub
        If EditorHasChanged Then
            If MsgBox("Editor contains non saved changes!", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                cmbPAGE.SelectedIndex = IDX_PAGE
                Exit Sub
            End If
        End If
        LOAD_PAGE(cmbPAGE.SelectedIndex)
    End Sub

    Private Sub CmdLOAD_Click(sender As Object, e As EventArgs) Handles cmdLOAD.Click
        If IDX_PAGE < 0 Then Exit Sub
        If EditorHasChanged Then
            If MsgBox("Editor contains non saved changes!", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
        End If
        ' Reloading the same page discards the edits in the grid.
        LOAD_PAGE(IDX_PAGE)
    End Sub

    ''' <summary>
    ''' Reads the page from the device (offline the model is kept) and shows it.
    ''' </summary>
    Private Sub LOAD_PAGE(ByVal INDEX As Integer)
        ' Even when the read fails, the index is taken and the grid filled, so IDX_PAGE always
        ' names the page on screen.
        If DMXFACEconsole.DMXface.LOAD_LCDpage(INDEX) <> COMM_ERRORS.OK Then
            MsgBox("Problem to load LCD page data", MsgBoxStyle.OkOnly)
        End If
        IDX_PAGE = INDEX
        SHOW_PAGE(DMXFACEconsole.DMXface.LCD_DATA.LCDpage(INDEX))
        ' SHOW_PAGE sets txtNAME, whose TextChanged marks the editor changed, so the flag is
        ' cleared afterwards.
        SHOWCHANGED(False)
    End Sub

    Private Sub CmdSAVE_Click(sender As Object, e As EventArgs) Handles cmdSAVE.Click
        Dim RESULT As COMM_ERRORS

        If IDX_PAGE < 0 Then Exit Sub
        ' EndEdit moves a cell still being edited into its value before the grid is compiled.
        DG.EndEdit()

        ' The undo snapshot is taken before the page is changed.
        UNDO_Add(CType(ObjectNr.LCDPAGE + IDX_PAGE, ObjectNr), " Change of ")

        COMPILE_PAGE(DMXFACEconsole.DMXface.LCD_DATA.LCDpage(IDX_PAGE))
        ' The name is only sent when the page data was accepted; the first failing result is shown
        ' by its name.
        RESULT = DMXFACEconsole.DMXface.SAVE_LCDPAGE(IDX_PAGE)
        If RESULT = COMM_ERRORS.OK Then RESULT = DMXFACEconsole.DMXface.SAVE_LCDPAGE_TEXT(IDX_PAGE, txtNAME.Text)
        If RESULT <> COMM_ERRORS.OK Then MsgBox(RESULT.ToString, MsgBoxStyle.OkOnly)

        ' Rebuilds the combo entry and the grid from the model and clears the changed flag,
        ' whether or not the device accepted the save.
        REFRESH_LCDPAGE(ObjectNr.LCDPAGE + IDX_PAGE)
    End Sub

    ''' <summary>
    ''' Shows a page again after it was changed from outside, e.g. by an undo.
    ''' </summary>
    Public Sub REFRESH_LCDPAGE(OBJNR As UShort)
        ' For example ObjectNr.LCDPAGE + 3 gives index 3; numbers outside the pages in the combo
        ' are ignored.
        Dim INDEX As Integer = CInt(OBJNR) - ObjectNr.LCDPAGE
        If INDEX < 0 Or INDEX >= cmbPAGE.Items.Count Then Exit Sub
        cmbPAGE.Items(INDEX) = OBJECTtoTEXT(OBJNR, False, "", False)
        ' The combo text is updated for any page, but the grid only for the shown one, where it
        ' replaces unsaved edits.
        If INDEX <> IDX_PAGE Then Exit Sub
        SHOW_PAGE(DMXFACEconsole.DMXface.LCD_DATA.LCDpage(INDEX))
        SHOWCHANGED(False)
    End Sub

    ''' <summary>
    ''' One row per object. Objects are placed four to a display row; devices below 5.55 take only
    ''' the first 12.
    ''' </summary>
    Private Sub SHOW_PAGE(ByRef PAGE As ClsLCD_DATA.ClsLCDpage)
        Dim COUNT As Integer = PAGE.maxOBJECTS
        ' Version is compared as a Single, so 5.5 gives 12 rows and 5.55 gives maxOBJECTS rows.
        If DMXFACEconsole.DMXface.Version < 5.55F Then COUNT = 12

        txtNAME.Text = PAGE.TEXT
        DG.Rows.Clear()
        For I As Integer = 0 To COUNT - 1
            With PAGE.OBJ(I)
                Dim TYP As String = .OBJECT_TYPE.ToString
                Dim TYPECOL As DataGridViewComboBoxColumn = DG.Columns(COL_TYPE)
                ' A type value without an enum name turns into a number string; it is added as an
                ' item because a combo cell whose value is not among its items raises a DataError.
                If Not TYPECOL.Items.Contains(TYP) Then TYPECOL.Items.Add(TYP)
                Dim FX As String = ""
                ' An FX word of 0 shows an empty cell; &H1A shows 001A.
                If .FX_WORD > 0 Then FX = Hex(.FX_WORD).PadLeft(4, "0"c)
                ' Objects run four to a display row, so I = 5 gives R2 / C2 and I = 11 gives R3 /
                ' C4.
                DG.Rows.Add("R" & (I \ 4 + 1) & " / C" & (I Mod 4 + 1), TYP, .TEXT,
                            LINKtoTEXT(.OBJ_CONTROL), LINKtoTEXT(.OBJ_SHOW), .INVERT_SHOWVALUE, FX,
                            GET_FONT_STRING_FROM_VALUE(.COLOR_BASE), .COLOR_BACK_NORMAL, .COLOR_BACK_HIGHLITE,
                            .COLOR_TXT, .COLOR_ON, .COLOR_OFF, .MIN_VALUE, .MAX_VALUE, .COLOR_BY_SHOWOBJ)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Writes the grid rows and the name into PAGE; objects without a row keep their data.
    ''' </summary>
    Private Sub COMPILE_PAGE(ByRef PAGE As ClsLCD_DATA.ClsLCDpage)
        PAGE.TEXT = FORMAT_OBJECT_TEXT(txtNAME.Text, False, 32)
        PAGE.HasChanged = True
        For I As Integer = 0 To DG.Rows.Count - 1
            Dim CELLS As DataGridViewCellCollection = DG.Rows(I).Cells
            With PAGE.OBJ(I)
                Dim TYP As LCD_OBJECTtypes = LCD_OBJECTtypes.EMPTY
                ' Enum.TryParse also takes a numeric string, so a type that SHOW_PAGE added as a
                ' number is written back as the same value.
                [Enum].TryParse(CStr(CELLS(COL_TYPE).Value), TYP)
                .OBJECT_TYPE = TYP
                .TEXT = Mid(CStr(CELLS(COL_TEXT).Value), 1, 20)
                .OBJ_CONTROL = TEXTtoLINK(CStr(CELLS(COL_CONTROL).Value))
                .OBJ_SHOW = TEXTtoLINK(CStr(CELLS(COL_SHOW).Value))
                .INVERT_SHOWVALUE = CBool(CELLS(COL_INVERT).Value)
                .FX_WORD = 0
                ' The hex text from the FX window or SHOW_PAGE, e.g. 001A, is read back as 26; an
                ' empty cell gives 0.
                If CStr(CELLS(COL_FX).Value) <> "" Then .FX_WORD = Convert.ToUInt32(CStr(CELLS(COL_FX).Value), 16)
                ' The font is kept in the object's base colour byte.
                .COLOR_BASE = READ_FONT_FROM_STRING(CStr(CELLS(COL_FONT).Value), 0)
                ' Each colour and limit is read with the bounds 0 and 255; the last argument is 0
                ' for backgrounds, min and colour-by-show, and 255 for text, on, off and max.
                .COLOR_BACK_NORMAL = ToInteger(CStr(CELLS(COL_BACK).Value), 0, 255, 0)
                .COLOR_BACK_HIGHLITE = ToInteger(CStr(CELLS(COL_BACK_HIGH).Value), 0, 255, 0)
                .COLOR_TXT = ToInteger(CStr(CELLS(COL_TXT).Value), 0, 255, 255)
                .COLOR_ON = ToInteger(CStr(CELLS(COL_ON).Value), 0, 255, 255)
                .COLOR_OFF = ToInteger(CStr(CELLS(COL_OFF).Value), 0, 255, 255)
                .MIN_VALUE = ToInteger(CStr(CELLS(COL_MIN).Value), 0, 255, 0)
                .MAX_VALUE = ToInteger(CStr(CELLS(COL_MAX).Value), 0, 255, 255)
                .COLOR_BY_SHOWOBJ = ToInteger(CStr(CELLS(COL_BY_SHOW).Value), 0, 255, 0)
            End With
        Next
    End Sub

    ''' <summary>
    ''' A linked object as text; one without a name is shown by its number, e.g. "&amp;HF0C0".
    ''' </summary>
    Private Function LINKtoTEXT(ByVal OBJNR As UShort) As String
        Dim TEXT As String = OBJECTtoTEXT(OBJNR, False, "", True)
        ' &HFFFF is the not-linked value and stays empty; TEXTtoLINK turns empty text back into
        ' &HFFFF and "&HF0C0" back into 61632.
        If TEXT = "" And OBJNR <> &HFFFF Then TEXT = "&H" & Hex(OBJNR)
        Return TEXT
    End Function

    Private Function TEXTtoLINK(ByVal TEXT As String) As UShort
        If IsNothing(TEXT) OrElse TEXT.Trim = "" Then Return &HFFFF
        ' Text after the &H prefix is read as hex, so number-only links made by LINKtoTEXT come
        ' back unchanged on compile.
        If TEXT.StartsWith("&H") Then Return Convert.ToUInt16(Mid(TEXT, 3), 16)
        ' Text that names no allowed object becomes "not linked".
        Return TEXTtoOBJECT(TEXT, "", "", ALLOW_LCD_LINK, "", False)
    End Function

    Private Sub DG_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case COL_FX
                ' Row and column travel with the data so the reply can find its cell; a new window
                ' per double click replaces the WithEvents target.
                FXform = New FrmDISPLAY_FX
                FXform.setDATA(CStr(DG.Rows(e.RowIndex).Cells(COL_FX).Value), e.RowIndex, COL_FX)
                FXform.Show(Me)
            Case COL_FONT
                FONTform = New frmDISPLAY_FONT
                FONTform.SETdata(CStr(DG.Rows(e.RowIndex).Cells(COL_FONT).Value), e.RowIndex, COL_FONT)
                FONTform.Show(Me)
        End Select
    End Sub

    Private Sub FXform_BUTTON_OK(FX_WORD As String, ROW As Integer, COL As Integer) Handles FXform.BUTTON_OK
        ' Skips a reply whose row no longer exists because the grid was rebuilt with fewer rows
        ' while the window was open.
        If ROW >= DG.Rows.Count Then Exit Sub
        DG.Rows(ROW).Cells(COL).Value = FX_WORD
        SHOWCHANGED(True)
    End Sub

    ''' <summary>
    ''' This event hands the column before the row, the reverse of the FX event.
    ''' </summary>
    Private Sub FONTform_FONT_SELECTED(FONT_STRING As String, returnCOL As Integer, returnROW As Integer) Handles FONTform.FONT_SELECTED
        If returnROW >= DG.Rows.Count Then Exit Sub
        DG.Rows(returnROW).Cells(returnCOL).Value = FONT_STRING
        SHOWCHANGED(True)
    End Sub

    Private Sub DG_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellValueChanged
        ' FX and font cells are skipped because their window handlers mark the change themselves.
        If e.RowIndex >= 0 And e.ColumnIndex <> COL_FX And e.ColumnIndex <> COL_FONT Then SHOWCHANGED(True)
    End Sub

    Private Sub DG_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DG.CurrentCellDirtyStateChanged
        ' Type and invert take effect at once, not only when the cell is left.
        If DG.IsCurrentCellDirty AndAlso DG.CurrentCell.ColumnIndex <> COL_TEXT Then DG.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub TxtNAME_TextChanged(sender As Object, e As EventArgs) Handles txtNAME.TextChanged
        SHOWCHANGED(True)
    End Sub

    ''' <summary>
    ''' Sets EditorHasChanged; the save button shows Button_Gelb while edits are pending and
    ''' Button_Grün otherwise.
    ''' </summary>
    Private Sub SHOWCHANGED(ByVal CHANGEstate As Boolean)
        EditorHasChanged = CHANGEstate
        If EditorHasChanged Then
            cmdSAVE.BackgroundImage = My.Resources.Button_Gelb
        Else
            cmdSAVE.BackgroundImage = My.Resources.Button_Grün
        End If
    End Sub

    '########################################################################################################################################################
    '## Save page to FILE: one setup line as in the setup file
    '########################################################################################################################################################
    Private Sub CmdSAVEfile_Click(sender As Object, e As EventArgs) Handles cmdSAVEfile.Click
        If IDX_PAGE < 0 Then Exit Sub
        DG.EndEdit()

        ' A fresh page initialized for the shown index receives the compiled rows, so neither the
        ' model nor the device is touched; below 5.55 only the first 12 objects come from the
        ' grid.
        Dim PAGE As New ClsLCD_DATA.ClsLCDpage
        PAGE.Intialize(IDX_PAGE)
        COMPILE_PAGE(PAGE)

        dlgSAVE.InitialDirectory = My.Settings.PATH_DEFAULT_LCD
        dlgSAVE.FileName = ""
        If dlgSAVE.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The chosen folder becomes the start folder of both file dialogs.
        My.Settings.PATH_DEFAULT_LCD = IO.Path.GetDirectoryName(dlgSAVE.FileName)
        ' One setup line plus CRLF is written; the load handler trims the text again before
        ' checking it.
        IO.File.WriteAllText(dlgSAVE.FileName, DMXFACEconsole.DMXface.CreateSetupStringFromLcdPage(PAGE, True) & vbCrLf)
    End Sub

    '########################################################################################################################################################
    '## Load page from FILE: only shown, it reaches the page with Save
    '########################################################################################################################################################
    Private Sub CmdLOADfile_Click(sender As Object, e As EventArgs) Handles cmdLOADfile.Click
        If IDX_PAGE < 0 Then Exit Sub

        dlgLOAD.InitialDirectory = My.Settings.PATH_DEFAULT_LCD
        dlgLOAD.FileName = ""
        If dlgLOAD.ShowDialog() <> DialogResult.OK Then Exit Sub
        My.Settings.PATH_DEFAULT_LCD = IO.Path.GetDirectoryName(dlgLOAD.FileName)

        Dim LINE As String = IO.File.ReadAllText(dlgLOAD.FileName).Trim
        ' Only text starting with LCD is parsed; anything else leaves the grid as it was.
        If Mid(LINE, 1, 3) <> "LCD" Then
            MsgBox("No LCD page data in " & dlgLOAD.FileName, MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        Dim PAGE As New ClsLCD_DATA.ClsLCDpage
        ' The line is parsed into a fresh page initialized for the shown index rather than into
        ' the model, so the device copy changes only when Save is used.
        PAGE.Intialize(IDX_PAGE)
        DMXFACEconsole.DMXface.CreateLcdPagefromSetupString(LINE, 0, PAGE, Nothing)
        SHOW_PAGE(PAGE)
        ' Marks pending edits so Save is offered and switching page asks first.
        SHOWCHANGED(True)
    End Sub

    Private Sub CmdCLOSE_Click(sender As Object, e As EventArgs) Handles cmdCLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ctrl+Z opens the undo window of FrmDMXFACE.
    ''' </summary>
    Private Sub FrmDISPLAY_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'UNDO : Strg-Z
        If e.KeyCode = Keys.Z And e.Control Then FrmDMXFACE.UNDO_FORM_SHOW(Nothing, Nothing)
    End Sub

End Class
