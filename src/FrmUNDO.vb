''' <summary>
''' Lists the undo history and lets the user restore, delete, clear, export, save or load its
''' entries. SHOW_UNDO refills LstUndo through UNDO_ToList and records in HasEntries whether real
''' entries exist, because an empty history is shown as a placeholder row. A restore applies an
''' entry before removing it, then refreshes the list and the affected object's form. Saving writes
''' a header and then a pair of lines for each entry, and loading reads that pair back as a
''' restore-target line followed by a data line.
''' </summary>
Public Class FrmUNDO
    ''' <summary>
    ''' True only while the list holds real entries; the placeholder row makes LstUndo.Items.Count
    ''' unusable for this test.
    ''' </summary>
    Private HasEntries As Boolean = False

    Private Sub FrmUNDO_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        SHOW_UNDO()
    End Sub


    ''' <summary>
    ''' Any answer except Cancel clears the whole undo history, then the list is redrawn so the
    ''' placeholder appears.
    ''' </summary>
    Private Sub CmdUndoClear_Click(sender As System.Object, e As System.EventArgs) Handles CmdUndoClear.Click
        If MsgBox("Shure to clear all undo steps ?", vbOKCancel) <> MsgBoxResult.Cancel Then
            UNDO_CLEAR_ALL()
            SHOW_UNDO()
        End If
    End Sub
    ''' <summary>
    ''' After UNDO_ToList fills the list, an item count of zero means no history, so a placeholder
    ''' row is added and HasEntries is cleared.
    ''' </summary>
    Public Sub SHOW_UNDO()
        UNDO_ToList(LstUndo, ObjectNr.NOTHNG)
        HasEntries = True
        If LstUndo.Items.Count = 0 Then
            LstUndo.Items.Add("No undo steps available")
            HasEntries = False
        End If
    End Sub
    Private Sub LstUndo_DoubleClick(sender As System.Object, e As System.EventArgs) Handles LstUndo.DoubleClick
        Dim TXT As String
        Dim OBJ As UShort
        If LstUndo.SelectedIndex >= 0 Then
            TXT = LstUndo.Items(LstUndo.SelectedIndex)
            ' The selected row's text is the key for the entry, and the entry is restored before
            ' UNDO_Remove drops it. The returned object number tells REFRESH_FORM_BY_OBJECT which
            ' form to update.
            OBJ = UNDO_Restore(TXT)
            UNDO_Remove(TXT)
            SHOW_UNDO()
            REFRESH_FORM_BY_OBJECT(OBJ)
        End If
    End Sub
    ''' <summary>
    ''' Delete discards the selected entry without restoring it.
    ''' </summary>
    Private Sub LstUndo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles LstUndo.KeyDown
        If LstUndo.SelectedIndex >= 0 Then
            If (e.KeyCode = Keys.Delete) Then
                ' Eintrag löschen
                UNDO_Remove(LstUndo.Items(LstUndo.SelectedIndex))
                SHOW_UNDO()
            End If
        End If
    End Sub

    Private Sub CmdCreateSetup_Click(sender As System.Object, e As System.EventArgs) Handles CmdCreateSetup.Click
        Dim result As String
        Dim FileName As String

        ' With only the placeholder row showing, there is nothing to export.
        If Not HasEntries Then Exit Sub
        Sdlg.FileName = ""
        Sdlg.Title = "Create Setup from undo steps"
        FileName = ""
        If Sdlg.ShowDialog() = DialogResult.OK Then
            FileName = Sdlg.FileName
            ' An extension is added only when none is typed: "scenes" becomes "scenes.dmxface",
            ' while "scenes.txt" is kept as it is.
            If System.IO.Path.GetExtension(FileName) = "" Then
                FileName = FileName & ".dmxface"
            End If
            ' A non-empty return string is an error message; an empty string means success.
            result = UNDO_ToSetupFile(FileName, "")
            If result <> "" Then
                MsgBox("Error: " & result, MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    Private Sub CmdSaveUndo_Click(sender As System.Object, e As System.EventArgs) Handles CmndSaveUndo.Click
        Dim result As String
        Dim FileName As String

        If Not HasEntries Then Exit Sub
        Sdlg.FileName = ""
        Sdlg.Title = "Save Undo List to file"
        FileName = ""
        If Sdlg.ShowDialog() = DialogResult.OK Then
            FileName = Sdlg.FileName
            If System.IO.Path.GetExtension(FileName) = "" Then
                FileName = FileName & ".dmxface"
            End If
            result = UNDO_ToSetupFile(FileName, "")
            If result <> "" Then
                MsgBox("Error: " & result, MsgBoxStyle.Critical)
            End If
            ' Opening with append set to False replaces the file's contents with the undo-list
            ' format: a "Created:", a "DMXface:" and a "MSG:" header line.
            Dim out_File As New System.IO.StreamWriter(FileName, False)
            out_File.WriteLine("Created:" & Now.ToString())
            out_File.WriteLine("DMXface:" & DMXFACEconsole.DMXface.DMXfaceModell.ToString())
            out_File.WriteLine("MSG:This is a saved undo list!")
            ' Each entry becomes two lines: "UND" plus the ID as 16-bit hex, a colon and the entry
            ' text, then the raw data line. CmdLoadUndo reads this pairing back.
            For i = 0 To UNDO.Length - 1
                out_File.WriteLine("UND" & INTtoHEX16(UNDO(i).ID) & ":" & UNDO(i).TEXT)
                out_File.WriteLine(UNDO(i).DATA)
            Next
            out_File.Close()
        End If
    End Sub
    Private Sub CmdLoadUndo_Click(sender As System.Object, e As System.EventArgs) Handles CmdLoadUndo.Click
        Dim FileName As String
        Dim ID As UShort
        Dim RestoreToObject As String = ""

        ID = ObjectNr.NOTHNG                   ' NOTHING
        ' Answering No empties the current history first, so the file replaces it instead of being
        ' appended.
        If HasEntries Then
            ' Ask for User adding or clear
            If MsgBox("Add file to current undo list", vbYesNo) = MsgBoxResult.No Then
                UNDO_CLEAR_ALL()
                HasEntries = False
                SHOW_UNDO()
            End If
        End If
        Odlg.FileName = ""
        Odlg.Title = "Load Undo List from file"
        FileName = ""
        If Odlg.ShowDialog() = DialogResult.OK Then
            FileName = Odlg.FileName
            Dim in_File As New System.IO.StreamReader(FileName)
            Dim line As String
            Dim out_Text As String = ""
            While in_File.EndOfStream = False
                line = in_File.ReadLine()
                ' GetObjectNrFromSetupString classifies each line and returns extra text through
                ' out_Text; header lines that yield NOTHNG are ignored. Each data line is stored
                ' with the current restore target and also loaded into its object.
                ID = GetObjectNrFromSetupString(line, out_Text)
                If ID <> ObjectNr.NOTHNG Then
                    ' An UND line sets the restore target for every following entry until the
                    ' next UND line. Lines that give NOTHNG are skipped.
                    If ID = ObjectNr.UNDOTEXT Then
                        RestoreToObject = out_Text
                    Else
                        UNDO_AddData(line, ID, RestoreToObject)
                        DMXFACEconsole.DMXface.LOAD_OBJECT(ID, True)
                    End If
                End If
            End While
            in_File.Close()
            ' display in list
            UNDO_ToList(LstUndo, ObjectNr.NOTHNG)
            ' The list is refilled directly rather than through SHOW_UNDO, and HasEntries is set
            ' only if the loaded history is non-empty.
            If UNDO.Count > 0 Then HasEntries = True
        End If
    End Sub
End Class
