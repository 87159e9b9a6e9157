''' <summary>
''' A fixed-height grid editor for an ordered list of scene entries: column 0 shows a 1-based call
''' number and column 1 holds the entry text. Callers fill the grid with Transfer_ITEMS_LIST or
''' Transfer_ITEMS_STRING. The user picks entries from a popup list on double-click and reorders
''' rows with the insert, delete, move and exchange buttons. Callers read back the recognised
''' entries through Get_ITEMS_LIST or Get_ITEMS_STRING. DGcurrentROW, set by clicks, is the row the
''' line buttons act on, while lstRETURN_ROW and lstRETURN_COL remember which cell the popup writes
''' into.
''' </summary>
Public Class FrmSCENElist

  ''' <summary>
  ''' Raised from CmdOK_Click with the current RETURN_IDX; that handler does not close the form
  ''' itself, so the grid is still available to the Get_ methods.
  ''' </summary>
  Public Event EDITsceneLISTdone(ByVal ReturnIDX As Integer)
  Public RETURN_IDX As Integer
  '----------------------------------------------------------------------------------------------------
  Public RETURN_OPTION_WITHNAME As Boolean = True
  ''' <summary>
  ''' Read only in Load to fix the grid's row count, so it must be set before the form is first
  ''' shown.
  ''' </summary>
  Public MAX_OBJECTS As Integer = 20
  '-----------------
  Private lstRETURN_COL As Integer = -1   'Tabellenzelle, um Ergebnis der Dropdownliste zurückzugeben
  Private lstRETURN_ROW As Integer = -1
  Private DGcurrentROW As Integer = 0
  Private Const COL_SZENE = 1
  Private Const COL_CALL = 0
  '----------------------------------------------------------------------
  Public ALLOW_ITEMS() As UShort = {0, 4096}

  '-----------------------------------------------------------------------------------------------------
  Private Sub FrmEDITsceneLIST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Rows can't be added or removed, so the count stays at MAX_OBJECTS; the insert and delete
    ' buttons shift cell values rather than rows.
    DG.AllowUserToAddRows = False
    DG.AllowUserToOrderColumns = False
    DG.AllowUserToDeleteRows = False
    DG.RowCount = MAX_OBJECTS
    For I = 0 To DG.Rows.Count - 1
      ' Cells start as empty strings, not Nothing, so the Value.ToString calls in the move and
      ' exchange handlers work on untouched rows.
      DG.Rows(I).Cells(COL_SZENE).Value = ""
      DG.Rows(I).Cells(COL_CALL).Value = (I + 1).ToString
    Next
  End Sub

  Private Sub FrmSCENElist_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

  End Sub

  Private Sub DG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
    ' Stored before the checks, so a header click (RowIndex -1) leaves -1, and the insert, delete
    ' and move buttons then do nothing.
    DGcurrentROW = e.RowIndex
    lstITEMS.Visible = False
    If e.ColumnIndex < 0 Then Exit Sub
    If e.RowIndex < 0 Then Exit Sub
    lstRETURN_COL = e.ColumnIndex
    lstRETURN_ROW = e.RowIndex
  End Sub
  Private Sub DG_CellDBLClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick  'Doppelclick in DG
    ' Only the scene column opens the popup; the call-number column and the row header are
    ' ignored.
    If e.ColumnIndex < COL_SZENE Then Exit Sub
    If e.RowIndex < 0 Then Exit Sub
    Dim Xpos, Ypos As Integer
    DGcurrentROW = e.RowIndex
    lstITEMS.Visible = False
    OBJECTStoLISTBOX(lstITEMS, ALLOW_ITEMS, "", "", Nothing)
    ' Preselects the cell's current value in the popup; a failure is swallowed so the popup still
    ' opens.
    Try
      SET_LISTBOX(lstITEMS, DG.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, False)
    Catch ex As Exception
    End Try
    lstRETURN_COL = e.ColumnIndex
    lstRETURN_ROW = e.RowIndex
    ' Places the popup at the mouse, pulled back to keep margins of 50 and 100; e.g. a form width
    ' of 600, a list width of 200 and a click at X 450 give 700 > 600, so Xpos becomes 350.
    Xpos = Me.PointToClient(MousePosition).X : Ypos = Me.PointToClient(MousePosition).Y
    If Xpos + lstITEMS.Width + 50 > Me.Width Then Xpos = Me.Width - lstITEMS.Width - 50
    If Ypos + lstITEMS.Height + 100 > Me.Height Then Ypos = Me.Height - lstITEMS.Height - 100
    lstITEMS.Location = New Point(Xpos, Ypos)
    ' Choosing this placeholder writes the text "Empty" into the cell like any other item.
    If lstITEMS.Items.Count = 0 Then lstITEMS.Items.Add("Empty")
    lstITEMS.Visible = True
  End Sub
  Private Sub LstITEMS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstITEMS.Click  'Selected input return
    'setzt den Inhalt der tempListe in das letzte angeklickte DG- Feld
    If lstITEMS.SelectedIndex < 0 Then lstITEMS.Visible = False : Exit Sub    'kein Item gewählt
    If (lstRETURN_COL < 0 Or lstRETURN_ROW < 0) Then Exit Sub   'keine DG- Zelle gewählt
    DG.Rows(lstRETURN_ROW).Cells(lstRETURN_COL).Value = lstITEMS.Items(lstITEMS.SelectedIndex)
    lstITEMS.Visible = False
  End Sub
  '-------------------------------------------------------------- Loop lines in DG
  Private Sub CmdDELETEline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDELETEline.Click
    If DGcurrentROW < 0 Then Exit Sub
    ' Shifts entries up over the current row, discarding its entry; with 20 rows and a current row
    ' of 3, rows 3..18 take values from rows 4..19, and then row 19 is cleared. Call numbers never
    ' move.
    For I = DGcurrentROW To (DG.Rows.Count - 2)
      DG.Rows(I).Cells(COL_SZENE).Value = DG.Rows(I + 1).Cells(COL_SZENE).Value
    Next
    DG.Rows(DG.Rows.Count - 1).Cells(COL_SZENE).Value = ""
  End Sub

  Private Sub CmdINSERTline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdINSERTline.Click
    If DGcurrentROW < 0 Then Exit Sub
    ' Runs bottom-up so each value is copied before being overwritten; the last row's entry is
    ' lost, and the current row is left empty.
    For I = (DG.RowCount - 2) To DGcurrentROW Step -1
      DG.Rows(I + 1).Cells(COL_SZENE).Value = DG.Rows(I).Cells(COL_SZENE).Value
    Next
    DG.Rows(DGcurrentROW).Cells(COL_SZENE).Value = ""
  End Sub


  Private Sub CmdMOVEup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMOVEup.Click
    If DGcurrentROW < 1 Then Exit Sub
    Dim IDXup As Integer = DGcurrentROW - 1
    Dim Temp As String = DG.Rows(IDXup).Cells(COL_SZENE).Value.ToString
    DG.Rows(IDXup).Cells(COL_SZENE).Value = DG.Rows(DGcurrentROW).Cells(COL_SZENE).Value
    DG.Rows(DGcurrentROW).Cells(COL_SZENE).Value = Temp
    ' The selection follows the moved entry, so repeated clicks keep moving the same entry upward.
    DGcurrentROW = IDXup
    For I = 0 To DG.Rows.Count - 1
      DG.Rows(I).Selected = False
    Next
    DG.Rows(IDXup).Cells(COL_SZENE).Selected = True
  End Sub

  Private Sub CmdMOVEdown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMOVEdown.Click
    ' The last row cannot move down, and -1 from a header click is rejected.
    If DGcurrentROW >= (DG.Rows.Count - 1) Then Exit Sub
    If DGcurrentROW < 0 Then Exit Sub
    Dim IDXdown As Integer = DGcurrentROW + 1
    Dim Temp As String = DG.Rows(IDXdown).Cells(COL_SZENE).Value.ToString
    DG.Rows(IDXdown).Cells(COL_SZENE).Value = DG.Rows(DGcurrentROW).Cells(COL_SZENE).Value
    DG.Rows(DGcurrentROW).Cells(COL_SZENE).Value = Temp
    DGcurrentROW = IDXdown
    For I = 0 To DG.Rows.Count - 1
      DG.Rows(I).Selected = False
    Next
    DG.Rows(IDXdown).Cells(COL_SZENE).Selected = True
  End Sub
  Private Sub CmdEXCHANGEselected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEXCHANGEselected.Click
    Dim rw, selRW1, selRW2, CNT As Integer
    selRW1 = -1
    selRW2 = -1
    CNT = 0
    For rw = 0 To DG.Rows.Count - 1
      ' A row counts if it is selected whole or through either of its cells; more than two such
      ' rows fail the count check below.
      If DG.Rows(rw).Selected Or DG.Rows(rw).Cells(COL_CALL).Selected Or DG.Rows(rw).Cells(COL_SZENE).Selected Then
        If selRW1 = -1 Then
          selRW1 = rw
        Else
          selRW2 = rw
        End If
        CNT += 1
      End If
    Next
    If CNT <> 2 Then
      MsgBox("You need to select two rows to be exchanged (CTRL + MOUSE)")
      Exit Sub
    End If
    Dim Temp As String = DG.Rows(selRW1).Cells(COL_SZENE).Value.ToString
    DG.Rows(selRW1).Cells(COL_SZENE).Value = DG.Rows(selRW2).Cells(COL_SZENE).Value
    DG.Rows(selRW2).Cells(COL_SZENE).Value = Temp
  End Sub
  '----------------------------------------------------------------------------------------------------
  Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    ' Closes without raising EDITsceneLISTdone, so the caller receives no result.
    Dispose()
  End Sub

  Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    RaiseEvent EDITsceneLISTdone(RETURN_IDX)
  End Sub
  '----------------------------------------------------------------------------------------------------
  Public Sub Transfer_ITEMS_LIST(ByRef SourceLIST As ListBox)
    Dim rw As Integer
    For rw = 0 To DG.Rows.Count - 1
      ' Rows beyond the source's length are cleared. The cell value is handed straight to
      ' TEXTtoOBJECT, and its result isn't checked here.
      If SourceLIST.Items.Count > rw Then
        TEXTtoOBJECT(SourceLIST.Items(rw), DG.Rows(rw).Cells(COL_SZENE).Value, "", ALLOW_ITEMS, "S", False)
      Else
        DG.Rows(rw).Cells(COL_SZENE).Value = ""
      End If
    Next
  End Sub
  '-------------------
  Public Sub Transfer_ITEMS_STRING(ByRef SourceSTRING As String())
    Dim rw As Integer
    For rw = 0 To DG.Rows.Count - 1
      ' Rows beyond the array's length keep their previous contents, unlike Transfer_ITEMS_LIST.
      ' Entries for which TEXTtoOBJECT returns NOTHNG become empty.
      If SourceSTRING.Count > rw Then
        Dim tempSTR As String = ""
        If TEXTtoOBJECT(SourceSTRING(rw), tempSTR, "", ALLOW_ITEMS, "S", False) <> ObjectNr.NOTHNG Then
          DG.Rows(rw).Cells(COL_SZENE).Value = tempSTR
        Else
          DG.Rows(rw).Cells(COL_SZENE).Value = ""
        End If
      End If
    Next
  End Sub
  '-------------------------------------------------------------------------------------------------  GET ITEMS
  '-------------------
  Public Sub Get_ITEMS_LIST(ByRef DestLIST As ListBox)
    Dim rw As Integer
    ' Rows whose conversion returns NOTHNG are skipped, so the output is compacted: entries in
    ' rows 0 and 3 alone give a two-item list.
    DestLIST.Items.Clear()
    For rw = 0 To DG.Rows.Count - 1
      Dim tempSTR As String = ""
      Dim objNr As ObjectNr = TEXTtoOBJECT(DG.Rows(rw).Cells(COL_SZENE).Value, tempSTR, "", ALLOW_ITEMS, "S", False)
      If objNr <> ObjectNr.NOTHNG Then
        DestLIST.Items.Add(tempSTR)
      End If
    Next
  End Sub
  '-------------------
  Public Sub Get_ITEMS_STRING(ByRef DestSTRING As String())
    Dim rw As Integer
    ' ReDim to -1 gives a zero-length array, and each kept entry grows it by one with Preserve.
    ReDim DestSTRING(-1)
    For rw = 0 To DG.Rows.Count - 1
      Dim tempSTR As String = ""
      Dim objNr As ObjectNr = TEXTtoOBJECT(DG.Rows(rw).Cells(COL_SZENE).Value, tempSTR, "", ALLOW_ITEMS, "S", False)
      If objNr <> ObjectNr.NOTHNG Then
        ReDim Preserve DestSTRING(DestSTRING.Count)
        DestSTRING(DestSTRING.Count - 1) = tempSTR
      End If
    Next
  End Sub

  '-------------------------------------------------------------------------------------------------
End Class
