' Loads a saved setup text file and pushes its contents to the connected controller, or into the
' model in offline mode. The file is read line by line, and each line is dispatched on its first
' three characters to a DMXface builder that fills the in-memory objects. For scenes, triggers,
' programs, sequences, tables, timelines and LCD pages, the matching SAVE_ call then uploads the
' built item at once. Setup lines collect in the shared SETUP object, and TXT lines trigger a
' second pass over the file, after which the texts of each category are uploaded in a fixed order
' and the network settings are sent last. Items the controller cannot hold are collected in D1 to
' D6 and reported at the end, and every hard failure jumps to LOAD_END, which refreshes the form.
Imports System.IO
Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu handler that runs the whole load. It refuses to start when an online connection is
    ''' missing, and it keeps the console timer stopped and the COM menu disabled until LOAD_END.
    ''' </summary>
    Private Sub MnuLoadSetup_Click(sender As Object, e As EventArgs) Handles mnuLoadSetup.Click
        ' Used only by the SZD branch; the other branches keep their own local result variables.
        Dim RESULT As COMM_ERRORS
        ' Set whenever an item returns DMXFACE_PRO_REQUIRED. The load carries on, and the flag
        ' only decides whether the summary box at the end is shown.
        Dim DOnotUPLOAD As Boolean = False
        ' Becomes True only when SAVE_NETWORK_SETUP fails. At the end it sends the user to the COM
        ' menu and skips the timer restart.
        Dim TerminateCommunication As Boolean = False
        ' In offline mode both connection checks are skipped, so a file can be loaded without an
        ' open channel.
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            If DMXFACEconsole.CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.OPEN Then
                MsgBox("No communication !", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' An empty SCENE array is treated as no communication or an unsupported controller,
            ' and the load stops before any dialog opens.
            If DMXFACEconsole.DMXface.SCENE.Length = 0 Then
                MsgBox("No communication or wrong version of DMXface!", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        Dim FILENAME As String = ""
        ODLG.Title = "Load DMXface setup"
        ODLG.FileName = ""
        ' If the dialog is cancelled, the handler ends with nothing changed and the timer still
        ' running.
        If ODLG.ShowDialog = Windows.Forms.DialogResult.OK Then
            FILENAME = ODLG.FileName
            ' The COM menu stays disabled for the whole upload so the channel cannot be switched
            ' mid-transfer; LOAD_END enables it again.
            mnuCOM.Enabled = False
            FORCE_CLOSE_EDITORS(CLOSEoption.CLOSE_ALL)
            CmdALLOFF_Click(Nothing, Nothing)
            ' The console timer is stopped for the upload and restarted at the end, except when
            ' the network setup failed.
            DMXFACEconsole.EndTIMER()
            ' The reader is not wrapped in Using; the same reader is rewound later for the text
            ' pass.
            Dim MyReader As New StreamReader(FILENAME)
            ' Stays 0 until a VER line is read. It is passed to the old scene decoder and to
            ' CONVERT_TIMER.
            Dim FileVersion As Single = 0.0
            ' Filled from the CHN line and handed to the old-format scene decoder with each SZN
            ' and SZU line; it stays 0 if the file has no CHN line.
            Dim SCENE_NO As Integer = 0
            ' Not touched in the main loop; the text pass reuses it to count TXT lines for the
            ' status text.
            Dim SCENE_COUNT As Integer = 0
            ' Index of the next scene slot. SZN and SZD advance it, including on
            ' DMXFACE_PRO_REQUIRED; SZU saves at the current index without advancing it.
            Dim SCENEMODEL_COUNTER As Integer = 0
            ' Advanced for every TRG line, even when the controller rejects it, so each trigger
            ' keeps the position it has in the file.
            Dim TRIGGERCOUNT As Integer = 0
            Dim PROGRAM_COUNT As Integer = 0
            ' D1 to D6 each keep only the first overflow message of one category: scenes,
            ' programs, triggers, sequences, timelines and LCD pages, in that order.
            Dim D1 As String = ""
            Dim D2 As String = ""
            Dim D3 As String = ""
            Dim D4 As String = ""
            Dim D5 As String = ""
            Dim D6 As String = ""
            ' Holds the raw NWS line. It is applied only after all texts are uploaded, because it
            ' can change the address of the connection.
            Dim LCD_DATA As String = ""
            ' this code is not up to date anymore because of changes in SAVE_TABLE and SAVE TIMELINE.... BE AWARE
            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(120) ' some faster machine needs some more time ....
            ' Called twice with 120 before the upload, again with 90 after the file is read, and
            ' with 5 at the very end.
            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(120)
            ' Counts the lines read and is used for the header check below.
            Dim SETUPstringCounter As Integer = 0
            Dim HeadPassed As Boolean = False
            ' Change tracking is reset here, so after the loop HasChanged reflects only setup
            ' lines from this file and decides whether SAVE_SETUP runs.
            DMXFACEconsole.DMXface.SETUP.HasChanged = False
            DMXFACEconsole.DMXface.SETUP.ChangeBits = ClsSETUP.SetupBits.NoChange
            'DO NOT CLEAR SCENE UNDO INORMATION....BECAUSE THIS DEPENDS ON FACECONSOLE UNDO
            UNDO_CLEAR_ALL()
            ' Any TXT line sets this. Texts are applied in a second pass, after every object they
            ' refer to has been built.
            Dim tmpCREATEtext As Boolean = False ' Create text not yet possible
            While Not MyReader.EndOfStream
                Dim line As String = MyReader.ReadLine()
                SETUPstringCounter += 1
                ' A file without a VER line near the top is rejected before any of its content is
                ' uploaded.
                If Not HeadPassed And SETUPstringCounter > 4 Then
                    MsgBox("This is not a valid DMXface setup file!", MsgBoxStyle.Critical)
                    MyReader.Close()
                    GoTo LOAD_END
                End If
                ' Mid is 1-based and returns fewer characters for short lines. Lines with an
                ' unknown prefix match no Case and are ignored, while Cre, SZC, TGN, PGC and SQC
                ' are accepted and do nothing.
                Select Case Mid(line, 1, 3)
                    ' The text from character 5 on is shown to the user; Cancel aborts the load at
                    ' that point.
                    Case "MSG"
                        Debug.Print("File message:  " & Mid(line, 5))
                        Dim anSwEr As MsgBoxResult = (MsgBox(Mid(line, 5), MsgBoxStyle.OkCancel))
                        If anSwEr = MsgBoxResult.Cancel Then
                            MyReader.Close()
                            GoTo LOAD_END
                        End If
                    Case "Cre" ' file comment
                    Case "VER"
                        Debug.Print("VERSION")
                        ' Val only accepts a dot as the decimal separator, so a comma is replaced
                        ' first. For example, "VER 5,12" becomes "VER 5.12", and Mid from position
                        ' 5 gives 5.12.
                        line = Replace(line, ",", ".")
                        FileVersion = Val(Mid(line, 5))
                        ' A newer file only produces a warning; loading continues.
                        If FileVersion > DMXFACEconsole.DMXface.Version Then
                            MsgBox("The file you are loading was created by an higher DMXface Version. Please note that some functions may not be available or cannot be uploaded!", MsgBoxStyle.Information)
                        End If
                        HeadPassed = True
                    Case "CHN" ' get channels
                        SCENE_NO = Val(Mid(line, 5))
                    Case "SZC"
                    Case "TGN"
                    Case "PGC"
                    Case "SQC"
                    Case "SYN" ' Setup number
                        ' Every setup-type line from SYN to LED is passed whole to the same
                        ' builder, which updates the shared SETUP object. Nothing is sent here;
                        ' the setup is written once after the file is read.
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "SYA"
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "STM" ' Setup timing
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "TPR" ' Setup protection
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "RGB" ' Setup RGB output
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "PWM" ' Setup PWM outputs
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "TTS" ' Setup Textdata
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "RS2" ' Setup Remote Terminal
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "SP2" ' Setup Second serial Port
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "ACS"
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "DAL"
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "LED"
                        DMXFACEconsole.DMXface.CreateSetupFromSetupString(line, DMXFACEconsole.DMXface.SETUP)
                    Case "SZN" ' The scene itself !
                        ' Old-format scene. OK means the scene is converted and uploaded,
                        ' DMXFACE_PRO_REQUIRED is recorded and skipped, and any other code aborts
                        ' the load.
                        Dim ERRCODE As COMM_ERRORS = DMXFACEconsole.DMXface.CreateSZENEfromFILEstringOld(line, SCENE_NO, SCENEMODEL_COUNTER, FileVersion)
                        If ERRCODE = COMM_ERRORS.OK Then ' we got a complete valid scene string
                            txtINFO.Text = "Uploading SCENE " & (SCENEMODEL_COUNTER + 1).ToString
                            Application.DoEvents()
                            ' The timer values are converted from the file version to the device
                            ' version before SAVE_SCENE, so the uploaded scene uses the device's
                            ' format.
                            DMXFACEconsole.DMXface.CONVERT_TIMER(SCENEMODEL_COUNTER, FileVersion, DMXFACEconsole.DMXface.Version)
                            ERRCODE = DMXFACEconsole.DMXface.SAVE_SCENE(SCENEMODEL_COUNTER)
                            If ERRCODE <> COMM_ERRORS.OK Then
                                MsgBox("Problem to upload SCENE:" & (SCENEMODEL_COUNTER + 1).ToString, MsgBoxStyle.Critical)
                                GoTo LOAD_END
                            End If
                        ElseIf ERRCODE = COMM_ERRORS.DMXFACE_PRO_REQUIRED Then
                            DOnotUPLOAD = True
                            If D1 = "" Then D1 = "File contains more than " & DMXFACEconsole.DMXface.SCENE.Count & " scenes."
                        Else
                            MsgBox("Error decoding szenedata from file, possibly the file is corrupted")
                            GoTo LOAD_END
                        End If
                        ' Reached on OK and on DMXFACE_PRO_REQUIRED, so a skipped scene still
                        ' takes up its slot number.
                        SCENEMODEL_COUNTER += 1
                    Case "SZU" ' The upper scene itself !
                        ' Of the decoder results, only DMXFACE_PRO_REQUIRED skips the line. Any
                        ' other result goes on to SAVE_SCENE at the current index, and the counter
                        ' is not advanced.
                        If DMXFACEconsole.DMXface.CreateSZENEfromFILEstringOld(line, SCENE_NO, SCENEMODEL_COUNTER, FileVersion) = COMM_ERRORS.DMXFACE_PRO_REQUIRED Then
                            DOnotUPLOAD = True
                            If D1 = "" Then D1 = "File contains more than " & DMXFACEconsole.DMXface.SCENE.Count & " scenes."
                            Continue While
                        End If
                        Dim RES As COMM_ERRORS
                        RES = DMXFACEconsole.DMXface.SAVE_SCENE(SCENEMODEL_COUNTER)
                        txtINFO.Text = "Uploading upper SCENE " & (SCENEMODEL_COUNTER + 1).ToString
                        Application.DoEvents()
                        If RES <> COMM_ERRORS.OK Then
                            MsgBox("Error decoding szenedata from file", MsgBoxStyle.Critical)
                            GoTo LOAD_END
                        End If
                    Case "SZD" 'The down scene itself !
                        ' Scene in the setup-string format. It uses no FileVersion and no
                        ' CONVERT_TIMER, and otherwise branches like SZN.
                        RESULT = DMXFACEconsole.DMXface.CreateSceneFromSetupString(line, SCENEMODEL_COUNTER, Nothing, Nothing)
                        If RESULT = COMM_ERRORS.OK Then
                            txtINFO.Text = "Uploading SCENE " & (SCENEMODEL_COUNTER + 1).ToString
                            Application.DoEvents()
                            RESULT = DMXFACEconsole.DMXface.SAVE_SCENE(SCENEMODEL_COUNTER)
                            If RESULT <> COMM_ERRORS.OK Then
                                MsgBox("Problem to upload SCENE:" & (SCENEMODEL_COUNTER + 1).ToString, MsgBoxStyle.Critical)
                                GoTo LOAD_END
                            End If
                        ElseIf RESULT = COMM_ERRORS.DMXFACE_PRO_REQUIRED Then
                            DOnotUPLOAD = True
                            If D1 = "" Then D1 = "File contains more than " & DMXFACEconsole.DMXface.SCENE.Count & " scenes."
                        Else
                            MsgBox("Error decoding szenedata from file, possibly the file is corrupted")
                            GoTo LOAD_END
                        End If
                        SCENEMODEL_COUNTER += 1
                    Case "TXT" ' get a text
                        ' Only records that text exists; the TXT lines are parsed in the second
                        ' pass.
                        tmpCREATEtext = True
                    Case "TRG" ' get triggers
                        ' CREATE trigger
                        Dim ERRCODE As COMM_ERRORS
                        ' The builder's result is overwritten by SAVE_TRIGGER, so only the upload
                        ' result decides what happens next.
                        ERRCODE = DMXFACEconsole.DMXface.CreateTriggerfromSetupString(line, TRIGGERCOUNT, Nothing, Nothing)
                        txtINFO.Text = "Uploading Trigger"
                        Application.DoEvents()
                        ' Upload saved trigger
                        ERRCODE = DMXFACEconsole.DMXface.SAVE_TRIGGER(TRIGGERCOUNT)
                        ' An overflow is recorded and the load continues; any other failure aborts
                        ' it.
                        If ERRCODE = COMM_ERRORS.DMXFACE_PRO_REQUIRED Then
                            DOnotUPLOAD = True
                            If D3 = "" Then D3 = "File contains more than " & DMXFACEconsole.DMXface.TRIGGER.Count & " triggers."
                        ElseIf ERRCODE <> COMM_ERRORS.OK Then
                            MsgBox("Problem to upload Trigger", MsgBoxStyle.Critical)
                            GoTo LOAD_END
                        End If
                        TRIGGERCOUNT += 1
                    Case "PRG" ' get programms
                        ' The builder's return value is ignored, and only SAVE_PROGRAM's code is
                        ' checked, the same way as for triggers.
                        DMXFACEconsole.DMXface.CreateProgramfromSetupString(line, PROGRAM_COUNT, Nothing, Nothing)
                        ' Upload saved Program
                        txtINFO.Text = "Uploading Program"
                        Application.DoEvents()
                        Dim ERRCODE As COMM_ERRORS
                        ERRCODE = DMXFACEconsole.DMXface.SAVE_PROGRAM(PROGRAM_COUNT)
                        If ERRCODE = COMM_ERRORS.DMXFACE_PRO_REQUIRED Then
                            If D2 = "" Then D2 = "File contains more than " & DMXFACEconsole.DMXface.PROGRAM.Count & " programs."
                            DOnotUPLOAD = True
                        ElseIf ERRCODE <> COMM_ERRORS.OK Then
                            MsgBox("Problem to upload Program", MsgBoxStyle.Critical)
                            GoTo LOAD_END
                        End If
                        PROGRAM_COUNT += 1
                    Case "SEQ" ' get sequence
                        ' There is no running counter here. SAVE_SEQUENCE and the status text use
                        ' whatever SeqTMP holds after the builder call.
                        Dim SeqTMP As Integer = 0
                        ' A controller without sequences skips SEQ lines silently.
                        If DMXFACEconsole.DMXface.SEQUENCE.Length > 0 Then
                            DMXFACEconsole.DMXface.CreateSequenceFromSetupString(line, SeqTMP, Nothing, Nothing)
                            Dim ERRCODE As COMM_ERRORS = DMXFACEconsole.DMXface.SAVE_SEQUENCE(SeqTMP)
                            If ERRCODE = COMM_ERRORS.DMXFACE_PRO_REQUIRED Then
                                If D4 = "" Then D4 = "File contains more than " & DMXFACEconsole.DMXface.SEQUENCE.Count & " sequences."
                                DOnotUPLOAD = True
                            ElseIf ERRCODE = COMM_ERRORS.OK Then
                                txtINFO.Text = "Uploading Sequence: " & (SeqTMP + 1)
                                Application.DoEvents()
                            Else
                                MsgBox("Problem to upload Sequence", MsgBoxStyle.Critical)
                                GoTo LOAD_END
                            End If
                        End If
                    Case "TBL", "TBD" ' get tables
                        ' TBL and TBD share this handler. SAVE_TABLE gets the index left in
                        ' TABLECOUNTER and a second argument of 1, and its result is not checked,
                        ' so a failed table upload does not stop the load.
                        Dim TABLECOUNTER As Integer
                        DMXFACEconsole.DMXface.CreateTableFromSetupString(line, TABLECOUNTER, Nothing, Nothing)
                        DMXFACEconsole.DMXface.SAVE_TABLE(TABLECOUNTER, 1)
                        txtINFO.Text = "Upload conversion data table " & (TABLECOUNTER + 1).ToString
                        Application.DoEvents()
                    Case "MCM" 'Get myConsole card
                        txtINFO.Text = "Upload myCONTROL setup "
                        Application.DoEvents()
                        ' Only builds the element page in memory; this branch makes no upload
                        ' call.
                        DMXFACEconsole.DMXface.CreateELEMENTPAGEfromFILESTRING(line)
                    Case "TML"
                        ' Timeline lines are skipped completely on controllers below version 5.02.
                        If DMXFACEconsole.DMXface.Version < 5.02F Then
                            Continue While
                        End If
                        txtINFO.Text = "Upload timeline "
                        Application.DoEvents()
                        Dim TlCounter As Integer
                        ' Here the overflow code comes from the builder, not the save, and the
                        ' result of SAVE_TIMELINE is not checked.
                        If DMXFACEconsole.DMXface.CreateTimelineFromSetupString(line, TlCounter, Nothing, Nothing) = COMM_ERRORS.DMXFACE_PRO_REQUIRED Then
                            If D5 = "" Then D5 = "File contains more than 4 timelines."
                            DOnotUPLOAD = True
                            Continue While ' this only happens at std/Pro transfer
                        End If
                        txtINFO.Text = "Upload timeline " & (TlCounter + 1)
                        Application.DoEvents()
                        DMXFACEconsole.DMXface.SAVE_TIMELINE(TlCounter)
                    Case "LCD"
                        ' LCD pages require version 5.04 or newer. An upload failure other than an
                        ' overflow shows a box but does not stop the load.
                        If DMXFACEconsole.DMXface.Version < 5.04F Then
                            Continue While
                        End If
                        Dim LCDCOUNTER As Integer
                        DMXFACEconsole.DMXface.CreateLcdPagefromSetupString(line, LCDCOUNTER, Nothing, Nothing)
                        Dim RES As COMM_ERRORS = DMXFACEconsole.DMXface.SAVE_LCDPAGE(LCDCOUNTER)
                        If RES = COMM_ERRORS.DMXFACE_PRO_REQUIRED Then
                            If D6 = "" Then D6 = "File contains more than 16 lcdpages."
                            DOnotUPLOAD = True
                            Continue While ' this only happens at std/Pro transfer
                        End If
                        If RES = COMM_ERRORS.OK Then
                            txtINFO.Text = "Upload LCD data " & LCDCOUNTER.ToString
                            Application.DoEvents()
                        Else
                            MsgBox("LCDPAGE " & LCDCOUNTER & "upload problem")
                        End If
                    Case "NWS" ' Network socketdata
                        ' Only stored at this point; it is applied after the text uploads.
                        LCD_DATA = line
                    Case "INP" ' INPORT data
                        Dim INPORTCOUNTER As Integer
                        ' The INP, DMX, BUP, OUP, CHA and TMR lines only fill objects in memory;
                        ' this loop sends none of them.
                        DMXFACEconsole.DMXface.CreateINPORTfromSetupString(line, INPORTCOUNTER, Nothing, Nothing)
                    Case "DMX" ' DMX OUT data
                        Dim DMXOUTCOUNTER As Integer
                        DMXFACEconsole.DMXface.CreateDMXOUTfromSetupString(line, DMXOUTCOUNTER, Nothing, Nothing)
                    Case "BUP" ' BUSPORT data
                        Dim BUSPORTCOUNTER As Integer
                        DMXFACEconsole.DMXface.CreateBUSPORTfromSetupString(line, BUSPORTCOUNTER, Nothing, Nothing)
                    Case "OUP" ' OUTPORT data
                        Dim OUTPORTCOUNTER As Integer
                        DMXFACEconsole.DMXface.CreateOUTPORTfromSetupString(line, OUTPORTCOUNTER, Nothing, Nothing)
                    Case "CHA" ' CHARACTER buffer
                        Dim CHARBUFFERCOUNTER As Integer
                        DMXFACEconsole.DMXface.CreateCharbufferfromSetupString(line, CHARBUFFERCOUNTER, Nothing, Nothing)
                    Case "TMR" ' TIMER data
                        Dim TIMERCOUNTER As Integer
                        DMXFACEconsole.DMXface.CreateTimerfromSetupString(line, TIMERCOUNTER, Nothing, Nothing)

                End Select
            End While
            'END OF TEXTFILE ... WHEN CONNECTED...ALL BYTES ARE TRANSFERRED
            If tmpCREATEtext Then
                'NOW READ OUT TEXT LINES
                MyReader.BaseStream.Seek(0, SeekOrigin.Begin)

                ' Second pass over the rewound stream. Only TXT lines are handled, now that every
                ' object exists.
                While Not MyReader.EndOfStream
                    Dim line As String = MyReader.ReadLine()
                    SETUPstringCounter += 1
                    Dim textmode As String = Mid(line, 1, 3)
                    Select Case textmode
                        Case "TXT"
                            txtINFO.Text = "Loading Text " & SCENE_COUNT.ToString
                            Application.DoEvents()
                            ' Positions 4 to 7 hold the index in hex, and the "&H" prefix makes
                            ' Val read it as hex; the text starts at position 9. For example,
                            ' "TXT001A Hello" gives index 26 and the text "Hello".
                            Dim OBJECTinDEX As Integer = Val("&H" & Mid(line, 4, 4))
                            Dim theTEXT As String = Mid(line, 9)
                            DMXFACEconsole.DMXface.SET_OBJECT_TEXT_ByOldIndex(OBJECTinDEX, theTEXT)
                            SCENE_COUNT += 1 'USED AS COUNTER HERE 
                    End Select
                End While
            End If
            MyReader.Close()
            ' These calls run after the file is closed and before the setup and texts are written.
            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(90)
            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(90)
            ' The setup is written only if a setup line marked it changed. A nonzero return is
            ' shown in hex as information and the load continues, and SAVE_TASKS then uses the
            ' same SETUP object.
            If DMXFACEconsole.DMXface.SETUP.HasChanged Then
                Dim ret As Integer = DMXFACEconsole.DMXface.SAVE_SETUP(DMXFACEconsole.DMXface.SETUP, True)
                If ret > 0 Then MsgBox("Setup write returns Code:" & Hex(ret) & vbNewLine & "Check setup, possibly not all parameters are set!", MsgBoxStyle.Information)
                DMXFACEconsole.DMXface.SAVE_TASKS(DMXFACEconsole.DMXface.SETUP)
            End If

            ' Busy-waits about 100 ms of wall-clock time before the text uploads, without pumping
            ' messages.
            Dim startwait As Double = Now().TimeOfDay.TotalMilliseconds
            While (startwait + 100) > Now().TimeOfDay.TotalMilliseconds

                If (startwait - Now().TimeOfDay.TotalMilliseconds) > 100 Then Exit While
            End While
            ' Texts are uploaded in this order: DMX outputs, scenes, triggers, ports, outports,
            ' programs and sequences, then the version-gated groups. The first failure jumps to
            ' LOAD_END with only a status text and no message box.
            txtINFO.Text = "Upload DMX texts "
            Application.DoEvents()
            If DMXFACEconsole.DMXface.SAVE_DMXOUT_TEXTS <> COMM_ERRORS.OK Then
                txtINFO.Text = "Problem to upload DMX texts "
                Application.DoEvents()
                GoTo LOAD_END
            End If
            txtINFO.Text = "Upload Scene texts "
            Application.DoEvents()
            If DMXFACEconsole.DMXface.SAVE_SCENE_TEXTS <> COMM_ERRORS.OK Then
                txtINFO.Text = "Problem to upload scene texts"
                Application.DoEvents()
                GoTo LOAD_END
            End If
            txtINFO.Text = "Upload Trigger texts "
            Application.DoEvents()

            If DMXFACEconsole.DMXface.SAVE_TRIGGER_TEXTS <> COMM_ERRORS.OK Then
                txtINFO.Text = "Problem to upload Trigger texts "
                Application.DoEvents()
                GoTo LOAD_END
            End If
            txtINFO.Text = "Upload Bus / Inport texts "
            Application.DoEvents()
            If DMXFACEconsole.DMXface.SAVE_PORT_TEXTS <> COMM_ERRORS.OK Then
                txtINFO.Text = "Problem to upload BUS / INPORT texts "
                Application.DoEvents()
                GoTo LOAD_END
            End If
            txtINFO.Text = "Upload OUTPORT texts "
            Application.DoEvents()
            If DMXFACEconsole.DMXface.SAVE_OUTPORT_TEXTS <> COMM_ERRORS.OK Then
                txtINFO.Text = "Problem to upload OUTPORT texts "
                Application.DoEvents()
                GoTo LOAD_END
            End If
            txtINFO.Text = "Upload Program texts "
            Application.DoEvents()
            If DMXFACEconsole.DMXface.SAVE_PROGRAM_TEXTS <> COMM_ERRORS.OK Then
                txtINFO.Text = "Problem to upload Program texts "
                Application.DoEvents()
                GoTo LOAD_END
            End If
            txtINFO.Text = "Upload Sequence texts "
            Application.DoEvents()
            If DMXFACEconsole.DMXface.SAVE_SEQUENCE_TEXTS <> COMM_ERRORS.OK Then
                txtINFO.Text = "Problem to upload Sequence texts "
                Application.DoEvents()
                GoTo LOAD_END
            End If
            ' LCD page texts are sent only to controllers newer than version 5.14.
            If DMXFACEconsole.DMXface.Version > 5.14F Then
                txtINFO.Text = "Upload LCD PAGE texts "
                Application.DoEvents()
                If DMXFACEconsole.DMXface.SAVE_LCDPAGE_TEXTS <> COMM_ERRORS.OK Then
                    txtINFO.Text = "Problem to upload LCD PAGE texts "
                    Application.DoEvents()
                    GoTo LOAD_END
                End If
            End If
            '5.55 CHARBUFFER, TIMER, TIMELINE (that depends on scenetexts, timer, program and sequence texts...)
            If DMXFACEconsole.DMXface.Version >= 5.55F Then
                txtINFO.Text = "Upload Timer, Charbuffer and Timeline texts "
                Application.DoEvents()
                ' All three calls always run, since they sit in one expression. Their results are
                ' added, and the step passes only when the sum is zero.
                If 0 + DMXFACEconsole.DMXface.SAVE_CHARBUFFER_TEXTS +
                   DMXFACEconsole.DMXface.SAVE_TIMER_TEXTS +
                   DMXFACEconsole.DMXface.SAVE_TIMELINE_TEXTS <> 0 Then
                    txtINFO.Text = "Problem to upload LCD PAGE texts "
                    Application.DoEvents()
                    GoTo LOAD_END
                End If
            End If


            'here networkdata is sent but before disconnect
            TerminateCommunication = False ' in case of network setting
            ' The network block runs only when the file had an NWS line and the controller has LAN
            ' built in.
            If LCD_DATA <> "" AndAlso DMXFACEconsole.DMXface.LANintegrated Then
                Dim LastIP As String = ""
                Try
                    ' Any exception leaves LastIP empty; it is used only in the confirmation
                    ' prompt.
                    LastIP = DMXFACEconsole.DMXface.MyCOMM.IPADDRESS
                Catch

                End Try
                ' The NWS line is parsed into NETWORK_SETUP; if parsing fails, no socket or setup
                ' is sent.
                If DMXFACEconsole.DMXface.CreateNetworkSetupFromSetupString(LCD_DATA, DMXFACEconsole.DMXface.NETWORK_SETUP) <> COMM_ERRORS.OK Then
                    MsgBox("Networksettings can not be read!")
                Else
                    ' we pass the Networksettings to the device
                    Dim Continuing As Boolean = False
                    ' Continuing is True only when online over a LAN port with the ECP_DEFAULT
                    ' protocol, which means the current link runs through the settings about to
                    ' change.
                    If Not DMXFACEconsole.DMXface.OfflineMode AndAlso (DMXFACEconsole.DMXface.MyCOMM.DEVICEtype = DEVICE_TYPES.LAN_PORT And DMXFACEconsole.DMXface.MyCOMM.PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_DEFAULT) Then
                        Continuing = True
                    End If
                    If Continuing Then
                        'first we have to set up the Portnumber in our window
                        DMXFACEconsole.DMXface.MyCOMM.PORT = DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_PORT(0)
                    End If

                    ' Sockets 6 down to 0, seven in all, are sent. Failures are ignored, and only
                    ' a successful upload updates the status text.
                    For SCKNUM As Integer = 6 To 0 Step -1
                        If DMXFACEconsole.DMXface.SAVE_NETWORK_SOCKET(SCKNUM) = COMM_ERRORS.OK Then
                            txtINFO.Text = "Upload socket " & (SCKNUM + 1) & " settings"
                        End If
                    Next
                    If Continuing Then
                        'NEEDS AN EXTRA TIMER  AND TIMER SHUTDOWN EVENT TO TERMINATE THE DISCONNECT BECAUSE OF END OF CONNECTION
                        'WE SHOULD LET THE SERIAL PORT ENDS IT EVENT SERVICE (with nothing, comdone,error or no response but hanging)
                        '                                NOW ANOTHER MESSAGE OR EVENT IS EXPECTED BECAUSE DMXface reboots
                        DMXFACEconsole.StartTIMER()
                        txtINFO.Text = "Wait, reconnecting "
                        ' Four waits of about 1000 ms each, since Ticks / 10000 gives
                        ' milliseconds. DoEvents keeps the form responsive, and one star is added
                        ' per second.
                        For i As Integer = 0 To 3
                            Dim jetzt As Double = Now().Ticks / 10000.0 + 1000
                            While (jetzt > Now().Ticks / 10000.0)
                                Application.DoEvents()
                            End While
                            txtINFO.Text &= "*"
                        Next
                        DMXFACEconsole.DMXface.GET_NETWORK_STATUS()
                    End If
                    Dim DONOTSENDip As Boolean = False
                    If Continuing Then
                        ' On Cancel, SAVE_NETWORK_SETUP is skipped and the current IP is kept.
                        ' When Continuing is False there is no prompt and the setup is always
                        ' sent.
                        If MsgBox("The IP address of the DMXface connected will be changed to " & DMXFACEconsole.DMXface.NETWORK_SETUP.NW_IPADRESS & vbNewLine _
                                      & "Press OK to set the new IP or cancel to skip the change and keep the current Ip(" & LastIP & ")", MsgBoxStyle.OkCancel Or MsgBoxStyle.ApplicationModal) = MsgBoxResult.Cancel Then
                            DONOTSENDip = True

                        End If
                    End If
                    If Not DONOTSENDip Then
                        ' A failed send marks the connection as lost; it is handled after
                        ' LOAD_END.
                        If DMXFACEconsole.DMXface.SAVE_NETWORK_SETUP() <> COMM_ERRORS.OK Then TerminateCommunication = True
                    End If
                End If
            End If
            'END OF NETWORKCODE

            If DOnotUPLOAD Then
                ' Empty D entries produce blank lines in the box. The order shown is scenes,
                ' triggers, programs, sequences, timelines, then LCD pages.
                MsgBox("DMXface connected, needs more features (PRO/STD Version) to completely load this setup !" & vbNewLine _
                        & "If not loaded contents are unused scenes, triggers, programs... dont care!" & vbNewLine _
                        & "Do not overwrite the file,  PRO contents will be lost!" & vbNewLine _
                        & D1 & vbNewLine _
                        & D3 & vbNewLine _
                        & D2 & vbNewLine _
                        & D4 & vbNewLine _
                        & D5 & vbNewLine _
                        & D6, MsgBoxStyle.Information, "Parts of the setup could not be loaded to this controller")
            End If
            ' This status text is set only when no step jumped to LOAD_END.
            txtINFO.Text = "Upload completed"
' Reached on success and on every abort. Scene buttons, channel data and the sequence combo are
' redrawn from the model, and the COM menu is enabled again.
LOAD_END:
            SHOW_SceneButtons(BTNnormal)
            SHOW_DMX_Channel_Data()
            SEQUENCEStoCOMBO()
            mnuCOM.Enabled = True

            ' After a failed network send, the COM menu is opened and the handler returns without
            ' restarting the timer or making the final calls.
            If TerminateCommunication Then
                MsgBox("The connection IP has changed, reconnect the device by the communication menu!", MsgBoxStyle.Information)
                MnuCOM_Click(Nothing, Nothing)
                Exit Sub
            End If
            ' Restarts the timer stopped at the start of the load.
            DMXFACEconsole.StartTIMER()


            lbCONNECTION.BackColor = Color.Black
            ' The label is refreshed because the connection data may have changed during the load.
            lbCONNECTION.Text = DMXFACEconsole.DMXface.GET_CONNECTIONasString
            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(5)
            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(5)
        End If
    End Sub

End Class
