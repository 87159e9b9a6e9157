' Reads a text file of hex-addressed TXT and SEQ lines into 48 name/data slots, lists the slots
' that have both a name and a non-zero first data character, and raises an event carrying the
' picked entry. The form reads the last used file on load and again whenever the user opens
' another one. Each pick sends RETURN_INDEX and then advances it, so consecutive clicks fill
' consecutive target sequences.
Imports System.IO
Imports VelvaLin.DMXfaceLIB

Public Class frmSEQUENZ_IMPORT
    Private SEQ_TEXTE(47) As String
    Private SEQ_DATEN(47) As String
    Public RETURN_INDEX As Integer = -1

    Public Event SEQEUENCE_SELECTED(ByVal NAME As String, ByVal DATA As String, ByVal RETURN_INDEX As Integer)


    Private Sub FrmSEQUENZ_IMPORT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        READfile(My.Settings.SEQimportFILE)
        Me.Text = "Import to sequence:" & RETURN_INDEX + 1
    End Sub

    Private Sub CmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click

        If dlgOPEN.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim FILENAME As String = dlgOPEN.FileName
            lbINFO.Text = "Read:" & FILENAME

            READfile(FILENAME)

        Else
            lbINFO.Text = ("")
        End If

    End Sub

    Private Sub READfile(ByVal Filename As String)

        If Filename = "" Then lbINFO.Text = ("No file selected") : Exit Sub

        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(Filename) 'Datei zum lesen öffnen
            Array.Clear(SEQ_TEXTE, 0, SEQ_TEXTE.Length)
            Array.Clear(SEQ_DATEN, 0, SEQ_DATEN.Length)
            Me.lstSEQUENCES.Items.Clear()
            Dim line As String
            ' TXT addresses are shifted by this offset, so "TXT0361" gives 865 - 864 = slot 1; TXT
            ' lines that land outside 0..47 are skipped.
            Dim offset As Integer = &H360
            Dim ZW_Value As Integer
            Dim ZW_INT As Integer
            Dim Valid_Sequence_Count As Integer


            While (Not sr.EndOfStream)

                line = sr.ReadLine

                Select Case Mid(line, 1, 3)

                    Case "TXT"
                        ZW_Value = Val("&H" & Mid(line, 4, 4)) - offset
                        If ZW_Value >= 0 And ZW_Value < 48 Then
                            SEQ_TEXTE(ZW_Value) = (Mid(line, 9))
                        End If


                    Case "SEQ"
                        ' SEQ addresses are used without offset or range check, so an address of
                        ' 48 or more raises an exception that the Catch reports as a read error.
                        ZW_Value = Val("&H" & Mid(line, 4, 4))

                        HEXtoSTRING(Mid(line, 9), SEQ_DATEN(ZW_Value))

                    Case Else
                        ' nix tun

                End Select

            End While

            sr.Close()


            Valid_Sequence_Count = 0

            ' Valid entries are moved to the front, so a list index equals its SEQ_DATEN index;
            ' for example, valid slots 2 and 5 become data entries 0 and 1.
            For ZW_INT = 0 To SEQ_DATEN.Count - 1

                If IsNothing(SEQ_DATEN(ZW_INT)) Then Continue For

                ' ungleich null makieren
                If Asc(SEQ_DATEN(ZW_INT)(0)) > 0 AndAlso Trim(SEQ_TEXTE(ZW_INT)) <> "" Then

                    SEQ_DATEN(Valid_Sequence_Count) = SEQ_DATEN(ZW_INT)
                    ' Kopie in Liste
                    Me.lstSEQUENCES.Items.Add(SEQ_TEXTE(ZW_INT))
                    Valid_Sequence_Count += 1
                End If


            Next

        Catch
            ' The list may already be cleared or partly filled here, and the settings keep the
            ' previous file.
            If sr IsNot Nothing Then sr.Close()
            lbINFO.Text = ("Error reading file")
            Exit Sub
        End Try

        lbINFO.Text = (Filename)
        ' This line is reached only after a successful read, so the next Load reopens this file.
        My.Settings.SEQimportFILE = Filename
        My.Settings.Save()

    End Sub


    Private Sub LstSEQUENCES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSEQUENCES.Click

        If lstSEQUENCES.SelectedIndex >= 0 Then
            RaiseEvent SEQEUENCE_SELECTED(lstSEQUENCES.Items(lstSEQUENCES.SelectedIndex), SEQ_DATEN(lstSEQUENCES.SelectedIndex), RETURN_INDEX)

            ' The index stops at the last sequence, so further clicks keep targeting that
            ' sequence.
            If RETURN_INDEX < DMXFACEconsole.DMXface.SEQUENCE.Count - 1 Then RETURN_INDEX += +1
            Me.Text = "Inport to sequence " & RETURN_INDEX + 1

        End If

    End Sub
End Class
