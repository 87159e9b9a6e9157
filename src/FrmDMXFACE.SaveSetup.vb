' Saves the interface's whole configuration to a text file chosen by the user. Save_Setup checks
' the link, asks for a path, stops the console timer and refreshes all object data through
' LOAD_ALL. It then writes the basic setup, followed by one record per scene, program, trigger,
' sequence, data table, timeline and LCD page. ForOldVersions switches to the older record formats
' and to a block of TXT name lines in place of the per-port records. A Finally block disposes the
' writer, deletes a file that was not finished, and restarts the timer whenever a path was chosen.
Option Strict On
Option Explicit On
Imports System.IO
Imports VelvaLin.DMXfaceLIB
Imports SPAL.Fader
Imports System.Threading
Imports System.Net.IPAddress
Imports System.Net.Sockets
Imports VelvaLin.ClsDMXface

Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form

#Region "AUTOMATIC CODE AREA"

    ''' <summary>
    ''' Objects are written in a fixed order that reading code can rely on: basic setup, scenes,
    ''' programs, triggers, sequences, tables, timelines, LCD pages, then names or ports, network
    ''' and element page.
    ''' </summary>
    Private Sub Save_Setup(Optional ByVal ForOldVersions As Boolean = False)
        Dim PATH As String
        Dim TEXT As String

        Dim CharCount1 As Integer

        ' In offline mode the connection check is skipped, so a setup can be saved without a live
        ' interface.
        If DMXFACEconsole.DMXface.OfflineMode = False Then
            If DMXFACEconsole.CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.OPEN Then
                MsgBox("No Communication !", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        ' An empty SCENE array is treated as no data loaded from the interface, and nothing is
        ' written.
        If DMXFACEconsole.DMXface.SCENE.Length = 0 Then
            MsgBox("No communication or wrong version of interface !", MsgBoxStyle.Critical)
            Exit Sub
        End If

        SDLG.FileName = ""
        SDLG.Title = "Save DMXface setup"

        PATH = ""

        If SDLG.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PATH = SDLG.FileName
            ' The extension is added only when none is given, so "show" becomes "show.dmxface"
            ' while "show.txt" is kept as it is.
            If System.IO.Path.GetExtension(PATH) = "" Then PATH += ".dmxface"


            ' The timer stays stopped while LOAD_ALL and all writes run, and only the Finally
            ' block starts it again.
            DMXFACEconsole.EndTIMER()

            Dim MyStreamWriter As StreamWriter = Nothing
            ' Saved becomes True only after Close succeeds, and the Finally block uses it to
            ' remove an incomplete file.
            Dim Saved As Boolean = False
            Try
            ' All object arrays are refreshed before writing, with progress reported through
            ' SHOW_PROGRESS. If this throws, the writer is still Nothing, so no file is deleted,
            ' but the timer is still restarted.
            DMXFACEconsole.DMXface.LOAD_ALL(AddressOf SHOW_PROGRESS)

            ' The False argument overwrites an existing file instead of appending to it.
            MyStreamWriter = New StreamWriter(PATH, False)
            MyStreamWriter.WriteLine("Created:" & Now.ToString)
            MyStreamWriter.WriteLine("DMXface:" & DMXFACEconsole.DMXface.DMXfaceModell.ToString)


            ' Write is used instead of WriteLine, so the setup string's own line breaks decide
            ' whether the end marker starts on a new line.
            TEXT = DMXFACEconsole.DMXface.CreateSetupStringFromSetup(DMXFACEconsole.DMXface.SETUP, False, True)
            MyStreamWriter.Write(TEXT)
            MyStreamWriter.WriteLine("********** BASIC SETUP END")


            ' Called twice with 120 before the object records, and twice with 5 after the file is
            ' closed.
            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(120)


            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(120)

            Dim I As Integer

            MyStreamWriter.WriteLine("********** DMXface program and text data according to standard from Rev. 5.60 -- [Objecttype and Index Hex] [:] [Program Data Hex Bytes] [;] [Objects Name]")


            ' Application.DoEvents lets txtINFO repaint during the loop, and the label shows a
            ' 1-based number.
            For I = 0 To DMXFACEconsole.DMXface.SCENE.Count - 1
                txtINFO.Text = "Save scene " & (I + 1).ToString
                Application.DoEvents()

                ' The old format writes one line per scene. It writes a second line, made with
                ' True, only when BIG_SCENE_FLAGS is nonzero.
                If ForOldVersions = False Then
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromScene(DMXFACEconsole.DMXface.SCENE(I), True))
                Else
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateFILEstringfromSCENEold(I, False))
                    If DMXFACEconsole.DMXface.SCENE(I).BIG_SCENE_FLAGS <> 0 Then MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateFILEstringfromSCENEold(I, True))
                End If
            Next


            ' For programs, triggers, sequences, timelines and LCD pages, the same method is
            ' called with the Boolean set to the opposite of ForOldVersions.
            For I = 0 To DMXFACEconsole.DMXface.PROGRAM.Count - 1
                txtINFO.Text = "Save program " & (I + 1).ToString

                Application.DoEvents()
                If ForOldVersions = False Then
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromProgram(DMXFACEconsole.DMXface.PROGRAM(I), True))
                Else
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromProgram(DMXFACEconsole.DMXface.PROGRAM(I), False))
                End If
            Next


            For I = 0 To DMXFACEconsole.DMXface.TRIGGER.Count - 1
                txtINFO.Text = "Save trigger " & (I + 1).ToString

                Application.DoEvents()
                If ForOldVersions = False Then
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromTrigger(DMXFACEconsole.DMXface.TRIGGER(I), True))
                Else
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromTrigger(DMXFACEconsole.DMXface.TRIGGER(I), False))
                End If
            Next

            For I = 0 To DMXFACEconsole.DMXface.SEQUENCE.Count - 1
                txtINFO.Text = "Save sequence " & (I + 1).ToString

                Application.DoEvents()
                If ForOldVersions = False Then
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromSequence(DMXFACEconsole.DMXface.SEQUENCE(I), True))
                Else
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromSequence(DMXFACEconsole.DMXface.SEQUENCE(I), False))
                End If
            Next

            For I = 0 To DMXFACEconsole.DMXface.DATA_TABLE.Count - 1
                txtINFO.Text = "Save datatable " & (I + 1).ToString

                Application.DoEvents()
                If ForOldVersions = False Then
                    ' Tables pass False in both branches; only the chosen method differs between
                    ' the formats.
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromTable(DMXFACEconsole.DMXface.DATA_TABLE(I), False))
                Else
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromTableOld(DMXFACEconsole.DMXface.DATA_TABLE(I), False))
                End If
            Next

            For I = 0 To DMXFACEconsole.DMXface.TIMELINE.Count - 1
                txtINFO.Text = "Save timeline " & (I + 1).ToString

                Application.DoEvents()
                If ForOldVersions = False Then
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromTimeline(DMXFACEconsole.DMXface.TIMELINE(I), True))
                Else
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromTimeline(DMXFACEconsole.DMXface.TIMELINE(I), False))
                End If
            Next

            For I = 0 To DMXFACEconsole.DMXface.LCD_DATA.LCDpage.Count - 1
                txtINFO.Text = "Save lcdpage " & (I + 1).ToString

                Application.DoEvents()
                If ForOldVersions = False Then
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromLcdPage(DMXFACEconsole.DMXface.LCD_DATA.LCDpage(I), True))
                Else
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromLcdPage(DMXFACEconsole.DMXface.LCD_DATA.LCDpage(I), False))
                End If
            Next

            ' The new format stores DMX channel, inport, busport and outport records. Timer and
            ' char buffer records are added only for interface versions 5.5 and above.
            If ForOldVersions = False Then
                txtINFO.Text = "Save Out- / Inport Names "
                Application.DoEvents()
                Dim indx As Integer

                For I = 0 To DMXFACEconsole.DMXface.DMX_Channels.Count - 1
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromDMXOUT(DMXFACEconsole.DMXface.DMX_Channels(I), True))
                Next

                For indx = 0 To DMXFACEconsole.DMXface.INPORT.Count - 1
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromINPORT(DMXFACEconsole.DMXface.INPORT(indx), True))
                Next
                For indx = 0 To DMXFACEconsole.DMXface.BUSPORT.Count - 1
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromBUSPORT(DMXFACEconsole.DMXface.BUSPORT(indx), True))
                Next
                For indx = 0 To DMXFACEconsole.DMXface.OUTPORT.Count - 1
                    MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromOUTPORT(DMXFACEconsole.DMXface.OUTPORT(indx), True))
                Next
                ' The comparison uses Single, so a version of 5.5 exactly includes the timer and
                ' char buffer records.
                If DMXFACEconsole.DMXface.Version >= 5.5F Then
                    For indx = 0 To DMXFACEconsole.DMXface.TIMER.Count - 1
                        MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromTimer(DMXFACEconsole.DMXface.TIMER(indx), True))
                    Next

                    For indx = 0 To DMXFACEconsole.DMXface.CHARbuffer.Count - 1
                        MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateSetupStringFromCharBuffer(DMXFACEconsole.DMXface.CHARbuffer(indx), True))
                    Next
                End If


            Else
                txtINFO.Text = "Save text data to file "
                Application.DoEvents()

                Dim index As Integer


                ' The old format writes each object name as "TXT" plus a 16-bit hex index from
                ' INTtoHEX16. Each object kind gets its own base offset into one shared index
                ' space.
                CharCount1 = 0

                MyStreamWriter.WriteLine("********** DMX CHANNEL NAMES 1 to 256 into TXT0000 to 00FF and DMX 257 to 544 into TXT0400 to TXT051F")

                For I = 0 To DMXFACEconsole.DMXface.DMX_Channels.Count - 1
                    ' The first 256 channels map one-to-one, and later channels move up to 1024.
                    ' For example, I=255 gives 255, I=256 gives 1024, and I=300 gives 1068.
                    If I <= 255 Then
                        CharCount1 = (I + 0)
                    Else
                        CharCount1 = (I - 256 + 1024)
                    End If

                    MyStreamWriter.WriteLine("TXT" & DMXfaceLIB.INTtoHEX16(CharCount1) & ":" & DMXFACEconsole.DMXface.DMX_Channels(I).TEXT)

                Next

                MyStreamWriter.WriteLine("********** SCENE NAMES 1 to " & CStr(DMXFACEconsole.DMXface.SCENE.Count))
                For index = 0 To DMXFACEconsole.DMXface.SCENE.Length - 1
                    ' Scene names start at 256, so scene index 3 is written at index 259.
                    CharCount1 = (index) + 256

                    MyStreamWriter.WriteLine("TXT" & DMXfaceLIB.INTtoHEX16(CharCount1) & ":" & DMXFACEconsole.DMXface.SCENE(index).TEXT)
                Next

                MyStreamWriter.WriteLine("********** TRIGGER NAMES 1 to " & CStr(DMXFACEconsole.DMXface.TRIGGER.Count))
                For index = 0 To DMXFACEconsole.DMXface.TRIGGER.Length - 1
                    ' Trigger names start at 512, leaving 128 slots before the inport base of 640.
                    CharCount1 = (index) + 512

                    MyStreamWriter.WriteLine("TXT" & DMXfaceLIB.INTtoHEX16(CharCount1) & ":" & DMXFACEconsole.DMXface.TRIGGER(index).TEXT)
                Next


                MyStreamWriter.WriteLine("********** INPORT NAMES 1 to " & CStr(DMXFACEconsole.DMXface.INPORT.Count))
                For index = 0 To DMXFACEconsole.DMXface.INPORT.Length - 1
                    ' Inport names start at 640, with 24 slots before the busport base.
                    CharCount1 = (index) + 512 + 128

                    MyStreamWriter.WriteLine("TXT" & DMXfaceLIB.INTtoHEX16(CharCount1) & ":" & DMXFACEconsole.DMXface.INPORT(index).TEXT)
                Next

                MyStreamWriter.WriteLine("********** BUS NAMES 1 to " & CStr(DMXFACEconsole.DMXface.BUSPORT.Count))
                For index = 0 To DMXFACEconsole.DMXface.BUSPORT.Length - 1
                    ' Busport names start at 664, so busport index 2 is written at 666.
                    CharCount1 = (index) + 512 + 128 + 24

                    MyStreamWriter.WriteLine("TXT" & DMXfaceLIB.INTtoHEX16(CharCount1) & ":" & DMXFACEconsole.DMXface.BUSPORT(index).TEXT)
                Next

                MyStreamWriter.WriteLine("********** OUTPORT NAMES 1 to " & CStr(DMXFACEconsole.DMXface.OUTPORT.Count))
                For index = 0 To DMXFACEconsole.DMXface.OUTPORT.Length - 1
                    ' Outport names start at 768, with 32 slots before the program base of 800.
                    CharCount1 = (index) + 512 + 256

                    MyStreamWriter.WriteLine("TXT" & DMXfaceLIB.INTtoHEX16(CharCount1) & ":" & DMXFACEconsole.DMXface.OUTPORT(index).TEXT)
                Next

                MyStreamWriter.WriteLine("********** PROGRAM NAMES 1 to " & CStr(DMXFACEconsole.DMXface.PROGRAM.Count))
                For index = 0 To DMXFACEconsole.DMXface.PROGRAM.Length - 1
                    ' Program names start at 800, with 64 slots before the sequence base.
                    CharCount1 = (index) + 512 + 256 + 32

                    MyStreamWriter.WriteLine("TXT" & DMXfaceLIB.INTtoHEX16(CharCount1) & ":" & DMXFACEconsole.DMXface.PROGRAM(index).TEXT)
                Next

                MyStreamWriter.WriteLine("********** SEQUENCE NAMES 1 to " & CStr(DMXFACEconsole.DMXface.SEQUENCE.Count))
                For index = 0 To DMXFACEconsole.DMXface.SEQUENCE.Length - 1
                    ' Sequence names start at 864, so sequence index 10 is written at 874.
                    CharCount1 = (index) + 512 + 256 + 64 + 32

                    MyStreamWriter.WriteLine("TXT" & DMXfaceLIB.INTtoHEX16(CharCount1) & ":" & DMXFACEconsole.DMXface.SEQUENCE(index).TEXT)
                Next

                ' The header shows the 0-based LCD page range, unlike the 1-based headers above
                ' it.
                MyStreamWriter.WriteLine("********** LCD PAGE NAMES 0 to " & CStr(DMXFACEconsole.DMXface.LCD_DATA.LCDpage.Length - 1))
                For index = 0 To DMXFACEconsole.DMXface.LCD_DATA.LCDpage.Length - 1
                    ' LCD page names start at 1408, above the second channel range, which ends at
                    ' 1311 when 544 channels are present.
                    CharCount1 = (index) + 1024 + 256 + 128

                    MyStreamWriter.WriteLine("TXT" & DMXfaceLIB.INTtoHEX16(CharCount1) & ":" & DMXFACEconsole.DMXface.LCD_DATA.LCDpage(index).TEXT)
                Next


                MyStreamWriter.WriteLine("********** END OF TEXTS")
            End If

            ' The network block is written in both formats, but only when the interface reports
            ' LAN support.
            If DMXFACEconsole.DMXface.LANintegrated Then
                txtINFO.Text = "Save netowork setup "
                Application.DoEvents()

                ' TEXT is cleared before the call, so if the call leaves TEXT unchanged, an empty
                ' line is written.
                TEXT = ""
                DMXFACEconsole.DMXface.CreateSetupStringFromNetworkSetup(TEXT)
                MyStreamWriter.WriteLine(TEXT)
            End If

            ' The element page line is written only in the old format, after the network block.
            If ForOldVersions = True Then
                txtINFO.Text = "Saving myCONTROL setup"
                Application.DoEvents()
                MyStreamWriter.WriteLine(DMXFACEconsole.DMXface.CreateFILESTRINGfromELEMENTPAGE())
            End If


            txtINFO.Text = "Setup saved:" & PATH

            ' Close runs before Saved is set, so an exception while flushing still removes the
            ' partial file.
            MyStreamWriter.Close()
            Saved = True

            ' These calls come after Saved is set, so an exception here keeps the finished file.
            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(5)
            DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(5)

            Finally
                ' Deletion happens only when a writer was created, because only then can the file
                ' exist. Dispose after a successful Close has no further effect.
                If MyStreamWriter IsNot Nothing Then
                    MyStreamWriter.Dispose()
                    If Not Saved Then File.Delete(PATH)
                End If
                ' With no Catch, any exception still reaches the caller, but only after the timer
                ' has been restarted.
                DMXFACEconsole.StartTIMER()
            End Try

        End If


    End Sub


#End Region

End Class
