''' <summary>
''' Edits the device's data translation tables: each table holds a function mode, a name, decimal
''' places, a unit, lower and upper output limits, five value/output rows and a list of up to 16
''' channel objects. On load the form asks DMXface to load the tables and labels one radio button
''' per table. Selecting a button sets currINDEX and copies that table into the controls through
''' DISPLAYdata. Edits only change the controls and set HasChanged until Save runs CompileInput and
''' SAVE_TABLE. Copy, paste and the file buttons move the same fields as text. Because filling the
''' controls raises change events, HasChanges(False) is always called after a display, never before.
''' </summary>
Public Class FrmDATAtranslation
    '###################################################################################################################################
    '###################################################################################################################################
    '####  FORM DataTranslation Tables #################################################################################################
    '###################################################################################################################################
    '###################################################################################################################################
    Dim currINDEX As Integer = -1                'current Index of the datatable which is selected / displayed
    Dim HasChanged As Boolean = False            'flags if there are unsaved changes
    ''' <summary>
    ''' Five boxes, indexes 0 to 4; box i shows the value of table row i, and txtOUT(i) shows that
    ''' row's output, so both arrays must stay paired index for index.
    ''' </summary>
    Dim txtVALUE(4) As TextBox
    Dim txtOUT(4) As TextBox
    ''' <summary>
    ''' Used as the highest table index, not as a count: every loop runs 0 To TABLEavailable, so 3
    ''' covers four tables and 15 covers sixteen.
    ''' </summary>
    Dim TABLEavailable As Integer = 3            'number of datatables available
    Dim ValueSHOW As frmDATAtranslationSHOW
    ''' <summary>
    ''' Passed to TEXTtoOBJECT when a channel is added, so only these object numbers are accepted
    ''' from the combo box.
    ''' </summary>
    Dim ALLOW_OBJECTS() As UShort = {8192, 35328, 33280}
    ''' <summary>
    ''' Filled in LOADdata with all sixteen buttons, so that the index of a button in this array is
    ''' the index of its table in DATA_TABLE.
    ''' </summary>
    Dim rbTABLE() As RadioButton
    ''' <summary>
    ''' Shared buffer between the text format writer and reader; the file buttons fill it or consume
    ''' it, and it is never kept in step with the controls.
    ''' </summary>
    Dim TBLstring As String
    Dim NameFromTable As Boolean = False      'set while the name box is filled from a table, not typed


    Private Sub FrmDATAtranslation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '########################################################################################################################################################
        '## events handled: -Load = create array txtVALUE / txtOUT / load all tables into memory
        '########################################################################################################################################################

        txtOUT(0) = dtxtOUT0
        txtOUT(1) = dtxtOUT1
        txtOUT(2) = dtxtOUT2
        txtOUT(3) = dtxtOUT3
        txtOUT(4) = dtxtOUT4

        ' These control arrays must be filled before LOADdata and DISPLAYlist run, because
        ' DISPLAYdata and the checks address every row through them.
        txtVALUE(0) = dtxtVALUE0
        txtVALUE(1) = dtxtVALUE1
        txtVALUE(2) = dtxtVALUE2
        txtVALUE(3) = dtxtVALUE3
        txtVALUE(4) = dtxtVALUE4

        ' LOADdata must come first: it fills rbTABLE, and DISPLAYlist indexes that array. At this
        ' point currINDEX is still -1, so no table is shown yet.
        LOADdata()
        DISPLAYlist()

        lbIGNORED.Visible = False


        ' The show button stays hidden in offline mode, so CmdSHOW_Click can only run while a
        ' device is connected.
        If DMXFACEconsole.DMXface.OfflineMode Then
            cmdSHOW.Visible = False
        Else
            cmdSHOW.Visible = True
        End If

        SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_DATA_CONVERSION)


    End Sub

    ''' <summary>
    ''' Decides how many tables the connected firmware offers, loads them, fills the channel combo
    ''' box, hides the radio buttons for tables that do not exist and builds rbTABLE.
    ''' </summary>
    Private Sub LOADdata()
        '########################################################################################################################################################
        '## events handled: -Load
        '########################################################################################################################################################
        Dim FeatureOBJ() As UShort
        Dim i As Integer

        ' Thresholds are checked in rising order, so a later match wins: version 5.40 passes both
        ' tests and ends with 15, which means sixteen tables.
        If DMXFACEconsole.DMXface.Version >= 5.09F Then TABLEavailable = 7

        If DMXFACEconsole.DMXface.Version >= 5.31F Then TABLEavailable = 15

        ' Older firmware gets one LOAD_TABLE call per index with 1 as the second argument. Newer
        ' firmware gets only two calls, at indexes 0 and 8, with 256 \ 32, which is integer
        ' division and gives 8.
        If DMXFACEconsole.DMXface.Version < 5.55F Then
            For i = 0 To TABLEavailable
                DMXFACEconsole.DMXface.LOAD_TABLE(i, 1)
            Next
        Else
            DMXFACEconsole.DMXface.LOAD_TABLE(0, 256 \ 32)
            DMXFACEconsole.DMXface.LOAD_TABLE(8, 256 \ 32)
        End If

        '##fill combobox cmbADDchannels
        cmbADDchannels.Items.Clear()
        ' The same three numbers as ALLOW_OBJECTS, in another order, choose which objects
        ' OBJECTStoLISTBOX puts into the combo box.
        FeatureOBJ = {33280, 8192, 35328}
        OBJECTStoLISTBOX(cmbADDchannels, FeatureOBJ, "", "", Nothing)

        ' Buttons above TABLEavailable are hidden but still stored in rbTABLE below; no loop
        ' reaches them because every loop stops at TABLEavailable.
        If TABLEavailable < 7 Then
            rbTABLE4.Visible = False
            rbTABLE5.Visible = False
            rbTABLE6.Visible = False
            rbTABLE7.Visible = False
        End If

        If TABLEavailable < 15 Then
            rbTABLE8.Visible = False
            rbTABLE9.Visible = False
            rbTABLE10.Visible = False
            rbTABLE11.Visible = False
            rbTABLE12.Visible = False
            rbTABLE13.Visible = False
            rbTABLE14.Visible = False
            rbTABLE15.Visible = False
        End If


        ReDim rbTABLE(15)
        rbTABLE(0) = rbTABLE0
        rbTABLE(1) = rbTABLE1
        rbTABLE(2) = rbTABLE2
        rbTABLE(3) = rbTABLE3
        rbTABLE(4) = rbTABLE4
        rbTABLE(5) = rbTABLE5
        rbTABLE(6) = rbTABLE6
        rbTABLE(7) = rbTABLE7
        rbTABLE(8) = rbTABLE8
        rbTABLE(9) = rbTABLE9
        rbTABLE(10) = rbTABLE10
        rbTABLE(11) = rbTABLE11
        rbTABLE(12) = rbTABLE12
        rbTABLE(13) = rbTABLE13
        rbTABLE(14) = rbTABLE14
        rbTABLE(15) = rbTABLE15

        ' Loading must leave no pending change, so the flag is reset here.
        HasChanged = False

    End Sub

    Private Sub Rb_CheckedChanged(sender As Object, e As EventArgs) Handles rbTABLE1.Click, rbTABLE2.Click, rbTABLE3.Click, rbTABLE0.Click, rbTABLE4.Click, rbTABLE5.Click, rbTABLE6.Click, rbTABLE7.Click, rbTABLE8.Click, rbTABLE9.Click, rbTABLE10.Click, rbTABLE11.Click, rbTABLE12.Click, rbTABLE13.Click, rbTABLE14.Click, rbTABLE15.Click
        '########################################################################################################################################################
        '## events handled: - the radiobuttons rbTABLEx select which datatable is displayed
        '########################################################################################################################################################
        If HasChanged Then
            ' With unsaved edits, Cancel keeps currINDEX and the controls as they are; OK throws
            ' the edits away by showing the newly chosen table.
            If MsgBox("Some changes are not saved to the DMXface", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The table index comes from the clicked control's name through ToInteger, and only a
        ' result of 0 or more selects a table.
        currINDEX = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        If currINDEX >= 0 Then
            DISPLAYdata(DMXFACEconsole.DMXface.DATA_TABLE(currINDEX))
            ' This must come after DISPLAYdata: filling the name box and the function buttons
            ' fires handlers that call HasChanges(True), so resetting earlier would leave the save
            ' button yellow.
            HasChanges(False)
        End If

    End Sub

    Private Sub HasChanges(State As Boolean)
        '########################################################################################################################################################
        '## set flag that something has changed - and set color of cmdSAVE accordingly
        '## events handled: - various controls in this module
        '##                 - the radiobuttons rbTABLEx select which datatable is displayed
        '########################################################################################################################################################

        HasChanged = State
        ' The save button is yellow while edits are pending and green once the controls match the
        ' stored table.
        If HasChanged Then
            cmdSAVE.BackgroundImage = My.Resources.Button_Gelb
        Else
            cmdSAVE.BackgroundImage = My.Resources.Button_Grün
        End If

    End Sub

    Private Sub DISPLAYlist()
        '########################################################################################################################################################
        '## the radiobuttons rbTABLEx show the number and the text of each datatable
        '## events handled: -Load / Save
        '########################################################################################################################################################

        Dim i As Integer

        ' Labels number the tables from 1, so index 0 reads Table1; a table that is Nothing or has
        ' an empty name reads as empty.
        For i = 0 To TABLEavailable


            rbTABLE(i).Checked = False

            If IsNothing(DMXFACEconsole.DMXface.DATA_TABLE(i)) Then
                rbTABLE(i).Text = "Table" & i + 1 & " empty"
            Else
                If DMXFACEconsole.DMXface.DATA_TABLE(i).TEXT = "" Then
                    rbTABLE(i).Text = "Table" & i + 1 & " empty"
                Else
                    rbTABLE(i).Text = "Table" & i + 1 & " (" & DMXFACEconsole.DMXface.DATA_TABLE(i).TEXT & ")"
                End If
            End If


            ' Orange marks a table whose own HasChanged flag is set. This is separate from the
            ' form-level HasChanged, which only tracks edits in the controls.
            If Not IsNothing(DMXFACEconsole.DMXface.DATA_TABLE(i)) AndAlso DMXFACEconsole.DMXface.DATA_TABLE(i).HasChanged Then
                rbTABLE(i).ForeColor = Color.Orange
            Else
                rbTABLE(i).ForeColor = Color.White
            End If

        Next

        ' The loop above unchecks every button, so the current one is checked again and its data
        ' shown again; after Save this redraws the saved values.
        If currINDEX >= 0 Then rbTABLE(currINDEX).Checked = True

        If currINDEX >= 0 Then DISPLAYdata(DMXFACEconsole.DMXface.DATA_TABLE(currINDEX))

    End Sub

    ''' <summary>
    ''' Copies one ClsTABLE into the controls without changing it. Nothing is written back until
    ''' CompileInput runs, so the paste preview and the file load only reach the device through
    ''' Save.
    ''' </summary>
    Private Sub DISPLAYdata(ByRef DATA_TABLE As ClsTABLE)
        '########################################################################################################################################################
        '## this subroutine will display all information about one datatable
        '## events handled: -Load / table selection / Save / Paste
        '########################################################################################################################################################
        Dim i As Integer
        Dim objt As String

        With DATA_TABLE

            ' Function code 1 means interpolate and 2 means text; any other code, including 0,
            ' shows as not used.
            Select Case .FUNKTION
                Case 1
                    rbINTERPOLATE.Checked = True
                Case 2
                    rbTEXT.Checked = True
                Case Else
                    rbNOTused.Checked = True
            End Select
            ' NameFromTable is raised around this assignment so that TxtNAME_TextChanged does not
            ' switch a not-used table to interpolate. It still calls HasChanges(True), so callers
            ' reset the flag afterwards.
            NameFromTable = True
            txtNAME.Text = .TEXT
            NameFromTable = False

            txtKOMMASTELLEN.Text = .KOMMAS.ToString
            ' Unit and both output limits are cut to their first 8 characters, so a longer stored
            ' text shows shortened. The row outputs below are shown in full.
            txtEINHEIT.Text = Mid(TEXTofDATA(.UNIT, TEXTofDATAFormat.MIXED), 1, 8)
            txtLOWEROUT.Text = Mid(TEXTofDATA(.lowRESPONSE, TEXTofDATAFormat.MIXED), 1, 8)
            txtUPPEROUT.Text = Mid(TEXTofDATA(.highRESPONSE, TEXTofDATAFormat.MIXED), 1, 8)


            '##fill in LIST of channels using the selected table
            lstCHANNELS.Items.Clear()
            ' Every OBJ_ADDED slot is tried, and only slots that OBJECTtoTEXT turns into non-empty
            ' text become list entries.
            For i = 0 To .OBJ_ADDED.Length - 1
                objt = OBJECTtoTEXT(.OBJ_ADDED(i), False, "", True)
                If objt <> "" Then lstCHANNELS.Items.Add(objt)
            Next

            For i = 0 To 4
                txtVALUE(i).Text = .TABELLE(i).WERT.ToString
                txtOUT(i).Text = TEXTofDATA(.TABELLE(i).TEXT, TEXTofDATAFormat.MIXED)
            Next

            ' Runs after the rows are filled so that duplicate values are marked for the table
            ' just shown.
            CHECKtableFORidenticalENTRYS()

        End With

    End Sub

    Public Sub REFRESH_TABLE(OBJNR As UShort)
        '########################################################################################################################################################
        '## external sub if a given datatable was somehow modified
        '########################################################################################################################################################
        Dim currTABLE As Integer = CUShort(OBJNR - 49152)

        ' The object number is shifted by 49152 to get the table index (49155 gives 3), the same
        ' offset CmdSAVE_Click adds for UNDO_Add. Only the table being shown is redrawn.
        If currTABLE = currINDEX Then
            DISPLAYdata(DMXFACEconsole.DMXface.DATA_TABLE(currTABLE))
        End If

    End Sub

    Private Sub CmdADDchannel_Click(sender As Object, e As EventArgs) Handles cmdADDchannel.Click
        '########################################################################################################################################################
        '## add selected objacttype to list
        '##                 - CmdADDchannel clicked
        '########################################################################################################################################################
        Dim OBJNR As UShort


        '##do not allow more than 16 entries
        If lstCHANNELS.Items.Count >= 16 Then
            ' The cap of 16 is what lets CompileInput copy the list into OBJ_ADDED, which must
            ' have a slot for every list entry.
            MsgBox("You can not add more than 16 channels to one datatable.")
            Exit Sub
        End If
        '##check if anything is selected in combobox
        If cmbADDchannels.Text = "" Then
            MsgBox("Enter or select a channel number")
            Exit Sub
        Else
            ' A result of 65535 leaves the list unchanged. The combo text is still advanced and
            ' the change flag still set.
            OBJNR = TEXTtoOBJECT(cmbADDchannels.Text, Nothing, "", ALLOW_OBJECTS, "DMX.out", False)
            If OBJNR <> 65535 Then
                lstCHANNELS.Items.Add(OBJECTtoTEXT(OBJNR, False, "", False))
            End If
        End If

        ' The combo text is replaced by GETautoNUMBEREDfromSTRING with 1 as its second argument
        ' before the next click.
        cmbADDchannels.Text = GETautoNUMBEREDfromSTRING(cmbADDchannels.Text, 1)
        HasChanges(True)

    End Sub

    Private Sub CmdSAVE_Click(sender As Object, e As EventArgs) Handles cmdSAVE.Click
        '########################################################################################################################################################
        '## save current settings into selected table and move into device
        '## events handled: - CmdSAVE_Click
        '########################################################################################################################################################

        If currINDEX = -1 Then Exit Sub

        ' The undo entry is created before CompileInput overwrites the table, using the same 49152
        ' offset that REFRESH_TABLE subtracts.
        UNDO_Add(CUShort(currINDEX + 49152), "Change of conversion table ")


        ' CompileInput changes the stored table in place, and SAVE_TABLE then sends that index to
        ' the device; swapping these two would send the old contents.
        CompileInput(DMXFACEconsole.DMXface.DATA_TABLE(currINDEX))

        DMXFACEconsole.DMXface.SAVE_TABLE(currINDEX, 1)

        DISPLAYlist()
        DISPLAYdata(DMXFACEconsole.DMXface.DATA_TABLE(currINDEX))

        ' Comes last because DISPLAYlist and DISPLAYdata refill the name and function controls,
        ' whose handlers set the flag again.
        HasChanges(False)
    End Sub


    ''' <summary>
    ''' Writes every control into DEStable. Save passes the selected table and Copy passes a
    ''' temporary one, so only Save changes stored data.
    ''' </summary>
    Private Sub CompileInput(ByRef DEStable As ClsTABLE)
        '########################################################################################################################################################
        '## Fill data in table accordingly from controls
        '## events handled: - CmdSAVE_Click / CmdCOPY_Click
        '########################################################################################################################################################
        Dim i As Integer
        Dim n As Integer

        With DEStable
            ' CheckINPUTS rewrites the text boxes (limits and sorts them) before they are read.
            ' Saving or copying therefore also changes what the window shows. With no table
            ' selected it returns early and leaves the boxes untouched.
            CheckINPUTS()

            If rbINTERPOLATE.Checked Then
                .FUNKTION = 1
            ElseIf rbTEXT.Checked Then
                .FUNKTION = 2
            Else
                .FUNKTION = 0
            End If
            .TEXT = txtNAME.Text
            ' Decimal places are read with limits 0 and 4 passed to ToInteger; unit and limits go
            ' through DATAofTEXT, the reverse of the TEXTofDATA used for display.
            .KOMMAS = ToInteger(txtKOMMASTELLEN.Text, 0, 4, 0, True)
            .UNIT = DATAofTEXT(txtEINHEIT.Text)
            .lowRESPONSE = DATAofTEXT(txtLOWEROUT.Text)
            .highRESPONSE = DATAofTEXT(txtUPPEROUT.Text)

            '## Fill data into TABLE
            For i = 0 To 4
                ' Each row value is forced into 0 to 255 here, even though CheckINPUTS already
                ' limited the box: 300 becomes 255, and a negative value becomes 0. All five rows
                ' are marked used, empty ones included.
                .TABELLE(i).WERT = ToInteger(txtVALUE(i).Text, 0, Integer.MaxValue, 0, True)
                If .TABELLE(i).WERT > 255 Then .TABELLE(i).WERT = 255
                If .TABELLE(i).WERT < 0 Then .TABELLE(i).WERT = 0
                .TABELLE(i).USED = True
                .TABELLE(i).TEXT = DATAofTEXT(txtOUT(i).Text)
            Next

            '## Fill data of channels into TABLE
            n = 0
            ' Every slot is first set to 65535, then list entries are packed from slot 0. Entries
            ' that TEXTtoOBJECT rejects are skipped without leaving a gap, so three valid channels
            ' fill slots 0 to 2.
            For i = 0 To .OBJ_ADDED.Length - 1
                .OBJ_ADDED(i) = 65535
            Next
            For i = 0 To lstCHANNELS.Items.Count - 1
                Dim OBJNR2 As UShort

                OBJNR2 = TEXTtoOBJECT(lstCHANNELS.Items(i), Nothing, "", Nothing, "", False)
                If OBJNR2 <> 65535 Then
                    .OBJ_ADDED(n) = OBJNR2
                    n = n + 1
                End If
            Next

            ' A named table with its function off only triggers this notice; the data is still
            ' stored with function 0.
            If .TEXT <> "" And .FUNKTION = 0 Then
                MsgBox("The tables function interpolation / textmode is set to OFF!", MsgBoxStyle.Information)
            End If


            CHECKtableFORidenticalENTRYS()

        End With
    End Sub


    ''' <summary>
    ''' Returns False without touching anything when no table is selected; otherwise it limits and
    ''' sorts the boxes and returns True.
    ''' </summary>
    Private Function CheckINPUTS() As Boolean
        '########################################################################################################################################################
        '## check lookup table for too high values (>255) and change the values into right order (increasing)
        '## events handled: - CompileInput
        '########################################################################################################################################################
        Dim i As Integer
        Dim j As Integer
        Dim h As String
        Dim a As String

        '########################################################################################################################################################
        '## check current settings from Customsetuptable
        '########################################################################################################################################################
        If currINDEX = -1 Then Return False


        For i = 0 To 4
            Dim WERT As Integer

            WERT = ToInteger(txtVALUE(i).Text, 0, Integer.MaxValue, 0, True)
            ' Values above 255 are limited to 255, so 300 becomes 255.
            If WERT > 255 Then WERT = 255
            txtVALUE(i).Text = WERT.ToString

            ' Only in interpolate mode are outputs rewritten through ToSingle; in text mode they
            ' stay as typed.
            If rbINTERPOLATE.Checked Then
                txtOUT(i).Text = ToSingle(txtOUT(i).Text, True)
            End If
        Next


        ' Five passes of four neighbour comparisons are enough to sort five rows. Each swap moves
        ' the value and its output together, so values 30, 10, 20 with outputs A, B, C end as 10,
        ' 20, 30 with B, C, A.
        For j = 0 To 4
            '########################################################################################################################################################
            '## bring Values in right order - bubble sort
            '########################################################################################################################################################
            For i = 0 To 3
                ' Val is used here, so an empty box compares as 0 and sorts to the front.
                If Val(txtVALUE(i).Text) > Val(txtVALUE(i + 1).Text) Then
                    '  change VALUE i with VALUE i+1
                    h = txtVALUE(i + 1).Text
                    a = txtOUT(i + 1).Text
                    txtVALUE(i + 1).Text = txtVALUE(i).Text
                    txtOUT(i + 1).Text = txtOUT(i).Text
                    txtVALUE(i).Text = h
                    txtOUT(i).Text = a
                End If
            Next
        Next

        Return True
    End Function

    ''' <summary>
    ''' Only marks rows, never changes them; the result is True when at least one row was marked.
    ''' </summary>
    Private Function CHECKtableFORidenticalENTRYS() As Boolean
        '########################################################################################################################################################
        '## checks current table for identical values
        '########################################################################################################################################################
        Dim i, k As Integer
        Dim HasIgnoredValues As Boolean = False

        'check the table manually
        For i = 0 To 4
            ' Every mark from an earlier check is cleared first, so a resolved duplicate loses its
            ' yellow.
            txtOUT(i).BackColor = Color.White
            txtVALUE(i).BackColor = Color.White
            lbIGNORED.Visible = False
        Next

        ' Each pair is compared once with the higher index i against every lower k. Equal values
        ' with different outputs mark only the lower row k. Values 10, 20, 20, 40, 50 with outputs
        ' 1, 2, 3, 4, 5 mark row 1 and leave row 2 white.
        For i = 4 To 1 Step -1
            '## check if identical values are in the table and the out values are different
            For k = i - 1 To 0 Step -1
                If ToInteger(txtVALUE(i).Text, 0, Integer.MaxValue, 0, True) = ToInteger(txtVALUE(k).Text, 0, Integer.MaxValue, 0, True) Then
                    ' Equal values with equal outputs are not marked, so exact repeats pass.
                    If Val(txtOUT(i).Text) <> Val(txtOUT(k).Text) Then
                        txtVALUE(k).BackColor = Color.Yellow
                        txtOUT(k).BackColor = Color.Yellow
                        lbIGNORED.Visible = True
                        HasIgnoredValues = True
                    End If
                End If
            Next
        Next

        Return HasIgnoredValues

    End Function


    Private Sub CmdCLEARsettings_Click(sender As Object, e As EventArgs) Handles cmdCLEARsettings.Click
        '########################################################################################################################################################
        '## clears all settings 
        '########################################################################################################################################################
        Dim i As Integer


        ' Clearing the name fires TxtNAME_TextChanged while the old function is still set, so it
        ' does not flip the function. rbNOTused is set afterwards so the cleared form always ends
        ' as not used.
        txtEINHEIT.Text = ""
        txtKOMMASTELLEN.Text = ""
        txtLOWEROUT.Text = ""
        txtNAME.Text = ""
        txtUPPEROUT.Text = ""
        lstCHANNELS.Items.Clear()
        For i = 0 To 4
            txtOUT(i).Text = ""
            txtVALUE(i).Text = ""
        Next

        rbNOTused.Checked = True

        ' Only the controls are cleared; the stored table stays unchanged until Save.
        HasChanges(True)

    End Sub


    Private Sub RbNOTused_CheckedChanged(sender As Object, e As EventArgs) Handles rbNOTused.CheckedChanged
        '########################################################################################################################################################
        '##set color of this radiobutton if checked
        '##events handled: radiobutton checked changed
        '########################################################################################################################################################
        If Me.Visible Then

            If rbNOTused.Checked Then
                rbNOTused.BackColor = Color.Red
            Else
                rbNOTused.BackColor = Color.Transparent
            End If
            ' The Me.Visible check keeps changes made while the form is built from marking edits
            ' or recolouring the button.
            HasChanges(True)
        End If
    End Sub

    Private Sub TxtNAME_Enter(sender As Object, e As EventArgs) Handles txtNAME.Enter, txtKOMMASTELLEN.Enter, txtEINHEIT.Enter, txtLOWEROUT.Enter, txtUPPEROUT.Enter
        '########################################################################################################################################################
        '## If no table is selected: ask to select a table first
        '########################################################################################################################################################
        If currINDEX = -1 Then
            MsgBox("Select table from list first!")
        End If

        ' The flag is set on merely entering a box, even with no table selected, so the save
        ' button turns yellow without any typing.
        HasChanges(True)

    End Sub


    '########################################################################################################################################################
    '## copy table to text
    '########################################################################################################################################################
    Private Sub Create_Table_String()
        ' Each line is a 9-character header ending in a colon followed by the raw box text, so
        ' OUT_LOW_ is padded to match. The box contents are written, not the stored table, so
        ' unsaved edits are included.
        TBLstring = ""

        If rbINTERPOLATE.Checked Then
            TBLstring += "FUNCTION:INTERPOLATE" & vbNewLine
        ElseIf rbTEXT.Checked Then
            TBLstring += "FUNCTION:TEXT" & vbNewLine
        Else
            TBLstring += "FUNCTION:NOTUSED" & vbNewLine
        End If

        TBLstring += "TBL_NAME:" & txtNAME.Text & vbNewLine

        TBLstring += "DEZ_PLAC:" & txtKOMMASTELLEN.Text & vbNewLine

        TBLstring += "DISPUNIT:" & txtEINHEIT.Text & vbNewLine

        TBLstring += "OUT_LOW_:" & txtLOWEROUT.Text & vbNewLine

        TBLstring += "OUT_HIGH:" & txtUPPEROUT.Text & vbNewLine

        TBLstring += "TBL_VAL1:" & txtVALUE(0).Text & vbNewLine
        TBLstring += "TBL_VAL2:" & txtVALUE(1).Text & vbNewLine
        TBLstring += "TBL_VAL3:" & txtVALUE(2).Text & vbNewLine
        TBLstring += "TBL_VAL4:" & txtVALUE(3).Text & vbNewLine
        TBLstring += "TBL_VAL5:" & txtVALUE(4).Text & vbNewLine

        TBLstring += "TBL_OUT1:" & txtOUT(0).Text & vbNewLine
        TBLstring += "TBL_OUT2:" & txtOUT(1).Text & vbNewLine
        TBLstring += "TBL_OUT3:" & txtOUT(2).Text & vbNewLine
        TBLstring += "TBL_OUT4:" & txtOUT(3).Text & vbNewLine
        TBLstring += "TBL_OUT5:" & txtOUT(4).Text & vbNewLine

    End Sub

    '########################################################################################################################################################
    '## copy from text to table
    '########################################################################################################################################################
    Private Sub Read_Table_String()
        ' Reads what Create_Table_String writes; lines with unknown or missing headers are
        ' skipped, and boxes without a matching line keep their text.
        If IsNothing(TBLstring) Then Exit Sub

        ' Splitting on CR and then removing LF accepts both CRLF and LF-free text, so the CRLF
        ' lines that CmdLOADtable_Click builds split cleanly.
        Dim line() As String = TBLstring.Split(vbCr)
        Dim i As Integer

        Dim HEADER As String
        Dim VALUE As String

        For i = 0 To line.Count - 1
            line(i) = line(i).Replace(vbLf, "")
            ' The first 9 characters are the header and the rest, from position 10, is the value,
            ' matching the fixed header width used when writing.
            HEADER = Mid(line(i), 1, 9)
            VALUE = Mid(line(i), 10)

            Select Case HEADER
                Case "FUNCTION:"
                    ' INTERPOLATE is tested before TEXT, and any other value, including an empty
                    ' one, selects not used. The values are not checked or sorted here; that
                    ' happens on Save.
                    If InStr(VALUE, "INTERPOLATE") Then
                        rbINTERPOLATE.Checked = True
                    ElseIf InStr(VALUE, "TEXT") Then
                        rbTEXT.Checked = True
                    Else
                        rbNOTused.Checked = True
                    End If
                Case "TBL_NAME:"
                    NameFromTable = True
                    txtNAME.Text = VALUE
                    NameFromTable = False
                Case "DEZ_PLAC:"
                    txtKOMMASTELLEN.Text = VALUE
                Case "DISPUNIT:"
                    txtEINHEIT.Text = VALUE
                Case "OUT_LOW_:"
                    txtLOWEROUT.Text = VALUE
                Case "OUT_HIGH:"
                    txtUPPEROUT.Text = VALUE
                Case "TBL_VAL1:"
                    txtVALUE(0).Text = VALUE
                Case "TBL_VAL2:"
                    txtVALUE(1).Text = VALUE
                Case "TBL_VAL3:"
                    txtVALUE(2).Text = VALUE
                Case "TBL_VAL4:"
                    txtVALUE(3).Text = VALUE
                Case "TBL_VAL5:"
                    txtVALUE(4).Text = VALUE
                Case "TBL_OUT1:"
                    txtOUT(0).Text = VALUE
                Case "TBL_OUT2:"
                    txtOUT(1).Text = VALUE
                Case "TBL_OUT3:"
                    txtOUT(2).Text = VALUE
                Case "TBL_OUT4:"
                    txtOUT(3).Text = VALUE
                Case "TBL_OUT5:"
                    txtOUT(4).Text = VALUE
            End Select

        Next
    End Sub
    '########################################################################################################################################################
    '## Save table to FILE
    '########################################################################################################################################################
    Private Sub CmdSAVEtable_Click(sender As Object, e As EventArgs) Handles cmdSAVEtable.Click
        Dim outputStreamTABLEfile As System.IO.StreamWriter
        Dim FILE As String

        dlgSAVE.FileName = ""
        dlgSAVE.Title = "Save table data"
        FILE = ""
        If dlgSAVE.ShowDialog() = DialogResult.OK Then

            FILE = dlgSAVE.FileName

            ' False overwrites an existing file instead of appending to it.
            outputStreamTABLEfile = New System.IO.StreamWriter(FILE, False)

            Create_Table_String()

            ' WriteLine adds one more line break after the string's own final one, and the
            ' resulting empty line is ignored when read back.
            outputStreamTABLEfile.WriteLine(TBLstring)
            outputStreamTABLEfile.Close()

            MsgBox("Saved to file " + FILE)
        End If
    End Sub

    '########################################################################################################################################################
    '## Load table from FILE
    '########################################################################################################################################################
    Private Sub CmdLOADtable_Click(sender As Object, e As EventArgs) Handles cmdLOADtable.Click

        Dim inputStreamTABLEfile As System.IO.StreamReader
        Dim FILE As String

        dlgLOAD.FileName = ""
        dlgLOAD.Title = "Load table data"
        ' The buffer is emptied first so that lines from an earlier load cannot mix with the new
        ' file.
        TBLstring = ""
        FILE = ""
        If dlgLOAD.ShowDialog() = DialogResult.OK Then

            FILE = dlgLOAD.FileName

            inputStreamTABLEfile = New System.IO.StreamReader(FILE)
            While inputStreamTABLEfile.EndOfStream = False
                ' ReadLine drops the line endings, so vbNewLine is appended again, which gives
                ' Read_Table_String the CR it splits on.
                TBLstring += inputStreamTABLEfile.ReadLine() + vbNewLine
            End While

            inputStreamTABLEfile.Close()

            Read_Table_String()
        End If

    End Sub

    Private Sub LstCHANNELS_KeyDown(sender As Object, e As KeyEventArgs) Handles lstCHANNELS.KeyDown
        '########################################################################################################################################################
        '## Delete selected items from list
        '########################################################################################################################################################
        If e.KeyCode = Keys.Delete Then
            ' The loop walks backwards so that removing an item does not shift the indexes of
            ' items not yet checked.
            For i = lstCHANNELS.Items.Count - 1 To 0 Step -1
                If lstCHANNELS.GetSelected(i) Then
                    lstCHANNELS.Items.RemoveAt(i)
                End If
            Next
        End If
    End Sub

    Private Sub TxtNAME_TextChanged(sender As Object, e As EventArgs) Handles txtNAME.TextChanged
        ' Only a name typed into the box switches a Not used table to Interpolate; one that
        ' DISPLAYdata or Read_Table_String fill in leaves the function as loaded.
        If Not NameFromTable AndAlso rbNOTused.Checked Then rbINTERPOLATE.Checked = True

        ' This also runs for names filled from a table, which is why display callers reset the
        ' flag afterwards.
        HasChanges(True)
    End Sub

    Private Sub CmdCANCEL_Click(sender As Object, e As EventArgs) Handles cmdCANCEL.Click
        ' Closing drops any edits that were not saved, with no prompt; the stored tables change
        ' only through Save.
        Me.Dispose()
    End Sub

    'show selected objects
    Private Sub CmdSHOW_Click(sender As Object, e As EventArgs) Handles cmdSHOW.Click
        If lstCHANNELS.Items.Count <> 0 Then
            ' Each click opens a new window and hands it the list, so several windows can be open
            ' at once.
            ValueSHOW = New frmDATAtranslationSHOW
            ValueSHOW.Show()
            ValueSHOW.SHOW_OBJECTS(lstCHANNELS)
        End If
    End Sub

    Private Sub FrmDATAtranslation_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Only moves made while the form is shown are stored, so placing the window during Load
        ' does not overwrite the saved location.
        If Me.Visible Then
            My.Settings.frmLOCATION_DATA_CONVERSION = Me.Location
        End If
    End Sub

    Private Sub CmdCOPY_Click(sender As Object, e As EventArgs) Handles cmdCOPY.Click
        Dim TBL As New ClsTABLE
        Dim TEXT As String

        ' Copy works on a fresh table, so the selected table is untouched. CompileInput still
        ' sorts and limits the boxes when a table is selected, and may show the function-off
        ' notice.
        TBL.INITIALIZE(255)
        CompileInput(TBL)

        ' The clipboard text is built by CreateSetupStringFromTableOld from the temporary table.
        TEXT = DMXFACEconsole.DMXface.CreateSetupStringFromTableOld(TBL, False)
        Clipboard.SetText(TEXT)

    End Sub

    Private Sub CmdPASTE_Click(sender As Object, e As EventArgs) Handles cmdPASTE.Click
        Dim TEXT = Clipboard.GetText()
        Dim TBL As ClsTABLE
        Dim CurrLine As Integer

        ' Only clipboard text starting with TBL is accepted; anything else leaves the form
        ' unchanged without a message.
        If Mid(TEXT, 1, 3) = "TBL" Then
            TBL = New ClsTABLE
            TBL.INITIALIZE(255)
            ' CurrLine is passed at its default of 0. The parsed table is only displayed, so Save
            ' is needed to store it in the current table.
            DMXFACEconsole.DMXface.CreateTableFromSetupString(TEXT, CurrLine, TBL, Nothing)
            DISPLAYdata(TBL)

            ' Set after DISPLAYdata so the pasted data counts as unsaved.
            HasChanges(True)
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Z opens the undo window of the main form; Z without Ctrl does nothing here.
    ''' </summary>
    Private Sub FrmDATAtranslation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '##########################################################################################################################
        '## Handles UNDO with KEY combination CTRL+Z
        '##########################################################################################################################
        If e.KeyCode = Keys.Z And e.Control Then FrmDMXFACE.UNDO_FORM_SHOW(Nothing, Nothing)
    End Sub
End Class
