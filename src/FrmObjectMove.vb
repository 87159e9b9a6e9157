''' <summary>
''' Keeps a grid of object moves: each row has a source object, a target object and a status text.
''' Edited cells are passed through TEXTtoOBJECT and rewritten with the text it returns in
''' ERRORtext. Executing converts both cells of each pending row and calls ReplaceObject with one
''' array shared by all rows and the _ShowProgress callback. _ShowProgress writes to the status cell
''' of the row held in CurrRow. Afterwards, each distinct object left in the array gets one form
''' refresh, and the grid is copied into MoveObjects, which SHOW_MOVES loads back.
''' </summary>
Public Class FrmObjectMove
  ''' <summary>
  ''' Row being executed; set before each ReplaceObject call so _ShowProgress writes to that row's
  ''' status cell.
  ''' </summary>
  Dim CurrRow As Integer = 0

  Private Sub DG_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellEndEdit
    Dim ERRORtext As String = ""
    ' The typed text is replaced by the text that TEXTtoOBJECT returns through ERRORtext.
    Call TEXTtoOBJECT(DG.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, ERRORtext, "", ALLOW_MOVEABLE, "", False)
    DG.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ERRORtext
  End Sub

  Private Sub CmdExecuteMove_Click(sender As System.Object, e As System.EventArgs) Handles CmdExecuteMove.Click
    Dim ERRORtext As String = ""
    Dim ForbiddenObjects() As ObjectNr = {} 'there was an DOUBLE DELETE REPORTED
    Dim FromObject, ToObject As ObjectNr

    For currrow2 = 0 To DG.Rows.Count - 1
      CurrRow = currrow2

      Dim STATEtext As String = ""
      If Not IsNothing(DG.Rows(currrow2).Cells(2).Value) Then
        STATEtext = DG.Rows(currrow2).Cells(2).Value.ToString
      End If
      ' Rows whose status already contains "OK done" are skipped, so running again does not repeat
      ' finished moves, and both object cells must be filled.
      If InStr(STATEtext, "OK done") = 0 And DG.Rows(currrow2).Cells(0).Value <> "" And DG.Rows(currrow2).Cells(1).Value <> "" Then

        FromObject = TEXTtoOBJECT(DG.Rows(currrow2).Cells(0).Value, ERRORtext, "", ALLOW_MOVEABLE, "", False)
        DG.Rows(currrow2).Cells(0).Value = ERRORtext
        ToObject = TEXTtoOBJECT(DG.Rows(currrow2).Cells(1).Value, ERRORtext, "", ALLOW_MOVEABLE, "", False)
        DG.Rows(currrow2).Cells(1).Value = ERRORtext

        ' Skip the row when either side converts to NOTHNG.
        If FromObject = ObjectNr.NOTHNG Or ToObject = ObjectNr.NOTHNG Then Continue For

        Call DMXFACEconsole.DMXface.ReplaceObject(FromObject, ToObject, ForbiddenObjects, AddressOf _ShowProgress)
      End If
    Next

    Dim ForbiddenObjects2() As ObjectNr = {} 'there was an DOUBLE CHANGE reported
    ' Refresh each object only once, e.g. an array holding A, B, A refreshes A and B.
    For Index As Integer = 0 To ForbiddenObjects.Count - 1
      If Array.IndexOf(ForbiddenObjects2, ForbiddenObjects(Index)) < 0 Then
        Call AddObjectToArray(ForbiddenObjects(Index), ForbiddenObjects2)
        Call REFRESH_FORM_BY_OBJECT(ForbiddenObjects(Index))
      End If
    Next

    ' Persist the grid, including the new status texts.
    Call SAVE_MOVES()
  End Sub

  Sub _ShowProgress(ByVal TEXT As String)
    DG.Rows(CurrRow).Cells(2).Value = TEXT
    ' Lets the grid repaint during the long replace loop.
    Application.DoEvents()
  End Sub

  Private Sub FrmObjectMove_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Call SAVE_MOVES()
  End Sub

  Private Sub FrmObjectMove_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
  End Sub


  Private Sub SAVE_MOVES()
    ReDim MoveObjects(-1)
    For I = 0 To DG.Rows.Count - 1
      ' Rows with at least one object cell filled are kept, and rows where both cells are empty
      ' are dropped.
      If DG.Rows(I).Cells(0).Value <> "" Or DG.Rows(I).Cells(1).Value <> "" Then
        ReDim Preserve MoveObjects(MoveObjects.Count)
        MoveObjects(MoveObjects.Count - 1).FromObject = DG.Rows(I).Cells(0).Value
        MoveObjects(MoveObjects.Count - 1).ToObject = DG.Rows(I).Cells(1).Value
        MoveObjects(MoveObjects.Count - 1).TEXT = DG.Rows(I).Cells(2).Value
      End If
    Next
  End Sub


  Public Sub SHOW_MOVES()
    DG.Rows.Clear()
    For I = 0 To MoveObjects.Count - 1
      DG.Rows.Add()
      DG.Rows(I).Cells(0).Value = MoveObjects(I).FromObject
      DG.Rows(I).Cells(1).Value = MoveObjects(I).ToObject
      DG.Rows(I).Cells(2).Value = MoveObjects(I).TEXT
    Next
  End Sub

  Private Sub CmdClearList_Click(sender As Object, e As EventArgs) Handles CmdClearList.Click
    DG.Rows.Clear()
    ReDim MoveObjects(-1)
  End Sub


End Class
