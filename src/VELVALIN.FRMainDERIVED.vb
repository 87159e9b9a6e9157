''' <summary>
''' Records incoming DMX channel levels from the interface on a timer, turns each channel's level
''' changes into fade rows (start time, fade length, start and end value) shown in a grid, and
''' builds scenes and a timeline in DMXFACEconsole.DMXface from those rows. While recording, raw
''' replies and their times collect in dataTIMES and dataCHANNELS. On stop, DATACHECKER replays them
''' through a per-channel state machine that calls CHANNELtoOUT for each finished fade. The grid is
''' the editable hand-off: GRIDtoBUFFER reads it into OUTPUT, BUFFERsorting orders it and
''' BUFFERtoGRID writes it back. Scene creation groups rows that share start and fade, reuses
''' similar scenes and fills a timeline, which CmdWRITE_Click then saves.
''' </summary>
Public Class FrmDMXINtoSCENE
    ''' <summary>
    ''' Time of the first stored sample; CHANNELtoOUT measures every start time from it.
    ''' </summary>
    Dim timeRECORDstart As Double
    Dim timeCURRENT As Double
    ''' <summary>
    ''' Time of the previous sample while DATACHECKER walks the data, so a change is dated to the
    ''' last read that still showed the old level.
    ''' </summary>
    Dim timeLAST As Double
    ''' <summary>
    ''' DMXIn tracks each channel's fade, BUFFER holds each channel's level from the previous sample
    ''' and IGNORE_CHANNELS marks channels DATACHECKER skips; CmdSTART_Click sizes all three to
    ''' recordCHANNELS.
    ''' </summary>
    Dim DMXIn() As _DMXin
    Dim OUTPUT() As _OUTPUT
    Dim BUFFER() As Integer
    Dim IGNORE_CHANNELS() As Boolean
    ''' <summary>
    ''' Next grid row CHANNELtoOUT fills; DATACHECKER resets it together with the grid, so it
    ''' matches DG's row count.
    ''' </summary>
    Dim cPTR As Integer = 0
    ''' <summary>
    ''' 1-based number of the last scene made by CmdSZENES_Click; 0 means nothing to write, and
    ''' GRIDtoBUFFER sets it back to 0.
    ''' </summary>
    Dim lastCREATEDscene As Integer = 0
    ''' <summary>
    ''' Parallel capture arrays holding the sample time in milliseconds of the day and the raw reply
    ''' string, indexed 0 to 50000 by dataPTR.
    ''' </summary>
    Dim dataTIMES(50000) As Double
    Dim dataCHANNELS(50000) As String
    Dim dataPTR As Integer = 0
    Dim dataDISPLAYtmr As Double
    Dim STARTtimeFRAMEberechnung As Double = 0
    ''' <summary>
    ''' Number of consecutive unchanged samples after which a rising or falling channel counts as
    ''' settled; CmdSTART_Click replaces it.
    ''' </summary>
    Dim maxDECAYS As Integer = 60
    Dim recordCHANNELS As Integer = 64
    ''' <summary>
    ''' Upper bound for recordCHANNELS; the constructor raises it to 512 when the interface's total
    ''' limit allows it.
    ''' </summary>
    Dim LIMITchannels As Integer = 224
    Dim DATAreadCOMMAND As String
    Dim LASTtimeline As Integer = 4
    Dim firstSCENEnr As Integer = 1
    Dim TIMELINEnr As Integer = 1
    ''' <summary>
    ''' Tracking state of one channel: the direction, the start and end level and time of the
    ''' current fade, and how many unchanged samples have followed it.
    ''' </summary>
    Public Structure _DMXin
        Dim STATUS As DSTATUS
        Dim endVALUE As Integer
        Dim startVALUE As Integer
        Dim startTIME As Double
        Dim ENDtime As Double
        Dim DECAYs As Integer
    End Structure
    Public Enum DSTATUS
        STAY = 0
        RISING = 1
        FALLING = 2
        WAIT = 3
    End Enum
    ''' <summary>
    ''' One fade row with times in seconds, a 0-based channel, levels, the scene number given to it
    ''' (0 for none, -1 while being grouped) and its timeline position text.
    ''' </summary>
    Public Structure _OUTPUT
        Dim SZENEout As Integer
        Dim TLentry As String
        Dim CHANNEL As Integer
        Dim STARTtime As Double
        Dim FADEtime As Double
        Dim startVALUE As Integer
        Dim endVALUE As Integer

    End Structure
    ''' <summary>
    ''' Builds the seven-column grid in the cell order that CHANNELtoOUT, GRIDtoBUFFER and
    ''' BUFFERtoGRID rely on, then takes the channel and timeline limits from the interface's
    ''' properties.
    ''' </summary>
    Sub New()

        ' Der Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        With DG
            .Font = New Font("ARAIAL", 10, FontStyle.Regular)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            DG.Rows.Clear()
            DG.Columns.Clear()
            .ColumnCount = 7
            .Columns(0).Name = "Time"
            .Columns(0).Width = 24 + 80 + 16
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(0).DefaultCellStyle.Font = New Font("ARIAL", 10, FontStyle.Bold)

            .Columns(1).Name = "Fade"
            .Columns(1).Width = 24 + 80 + 16
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(1).DefaultCellStyle.Font = New Font("ARIAL", 10, FontStyle.Bold)

            .Columns(2).Name = "Channel"
            .Columns(2).Width = 20 + 80 + 0
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(3).Name = "Value Start"
            .Columns(3).Width = 20 + 80 + 0
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(4).Name = "Value End"
            .Columns(4).Width = 20 + 80 + 0
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns(5).Name = "Scene"
            .Columns(5).Width = 20 + 80 + 0
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns(6).Name = "Timeline datapoint"
            .Columns(6).Width = 20 + 80 + 0
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Rows.Clear()
        End With
        If DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL >= 512 Then LIMITchannels = 512
        LBchannelLIMIT.Text = "max." & LIMITchannels.ToString & " channels"
        If DMXFACEconsole.DMXface.DMX_PRO_EDITION Then LASTtimeline = 8
    End Sub
    ''' <summary>
    ''' Validates the inputs, builds the read command and the per-channel arrays, and starts the
    ''' read timer; setting dataPTR to 0 drops any earlier recording.
    ''' </summary>
    Private Sub CmdSTART_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSTART.Click
        maxDECAYS = CInt(txtDECAYS.Text)
        If maxDECAYS > 10000 Then maxDECAYS = 10000
        If maxDECAYS < 200 Then maxDECAYS = 200
        txtDECAYS.Text = maxDECAYS.ToString
        ' Turns the entered value into a sample count: 1000 becomes 30, because 1000/33 is rounded
        ' to an Integer, and the clamped range gives about 6 to 303.
        maxDECAYS /= 33

        ' The channel count is clamped to 1 through LIMITchannels, and the text box shows the
        ' clamped value.
        recordCHANNELS = CInt(txtDMXchannels.Text)
        If recordCHANNELS < 1 Then
            recordCHANNELS = 1
            txtDMXchannels.Text = recordCHANNELS.ToString
        End If
        If recordCHANNELS > LIMITchannels Then recordCHANNELS = LIMITchannels
        txtDMXchannels.Text = recordCHANNELS.ToString

        ' The command is a fixed lead byte and a zero, then the channel count as low byte and high
        ' byte, each preceded by a zero; for example, 300 channels give 44 and 1.
        DATAreadCOMMAND = Chr(23) & Chr(0) & Chr(recordCHANNELS And 255) & Chr(0) & Chr(recordCHANNELS >> 8)

        ReDim DMXIn(0 To recordCHANNELS - 1)
        ReDim BUFFER(0 To recordCHANNELS - 1)
        ReDim IGNORE_CHANNELS(0 To recordCHANNELS - 1)
        Dim txt() As String = txtIGNORE_CHANNELS.Text.Split(",")
        For I = 0 To txt.Length - 1
            ' Val reads each comma-separated piece, so spaces and non-numeric text are tolerated,
            ' and the result is kept within 0 to 65535 before CInt.
            Dim IP As Integer = CInt(Math.Max(0, Math.Min(65535, Val(txt(I)))))
            ' Channel numbers are 1-based here; 0 and values above the channel count are passed
            ' over. For example, "3,10" with 64 channels sets indexes 2 and 9.
            If IP > 0 And IP <= IGNORE_CHANNELS.Length Then
                IGNORE_CHANNELS(IP - 1) = True
            End If
        Next

        RESET_BUFFERS()

        ' Each 35 ms tick sends one read request.
        tmrREAD.Interval = 35
        tmrREAD.Enabled = True
        dataPTR = 0
        lbSTATUS.Text = "Recording"
        ' Ticks divided by 10000 gives milliseconds, so the first tick already refreshes the
        ' status label.
        dataDISPLAYtmr = Now.Ticks / 10000.0
        STARTtimeFRAMEberechnung = dataDISPLAYtmr
    End Sub
    Private Sub CmdSTOP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSTOP.Click

        tmrREAD.Enabled = False
        FrmDMXFACE.tmrABFRAGEN.Enabled = True
        ' DATACHECKER only fills the grid, so the grid is read back into OUTPUT, sorted and
        ' redrawn before the user edits it.
        DATACHECKER()
        GRIDtoBUFFER()
        BUFFERsorting()
        BUFFERtoGRID()
        STARTtimeFRAMEberechnung = (Now.TimeOfDay.TotalMilliseconds - STARTtimeFRAMEberechnung) / 1000
        ' The frame rate is the record count divided by the computed span, rounded to one decimal;
        ' a span of zero or less shows 0.
        If STARTtimeFRAMEberechnung > 0 Then
            STARTtimeFRAMEberechnung = Math.Round(dataPTR / STARTtimeFRAMEberechnung, 1)
        Else
            STARTtimeFRAMEberechnung = 0
        End If
        lbSTATUS.Text = "Recorded:" & dataPTR & " (" & STARTtimeFRAMEberechnung & " Fps)"
    End Sub
    Private Sub TmrREAD_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrREAD.Tick
        Dim BLOCKBUFFER As String = ""
        ' The reply arrives in BLOCKBUFFER. Only an OK reply is stored, with the time taken right
        ' after the call, so a failed read leaves a time gap and does not advance dataPTR.
        Dim blockERROR As COMM_ERRORS = DMXFACEconsole.DMXface.SAY(DATAreadCOMMAND, BLOCKBUFFER, 100)
        timeCURRENT = Now.TimeOfDay.TotalMilliseconds
        If blockERROR = COMM_ERRORS.OK Then
            dataTIMES(dataPTR) = timeCURRENT
            dataCHANNELS(dataPTR) = BLOCKBUFFER
            dataPTR += 1
        End If
        ' The record count on the label is refreshed at most once per second.
        If Now.Ticks / 10000.0 > dataDISPLAYtmr Then
            lbSTATUS.Text = "Records:" & dataPTR
            dataDISPLAYtmr = Now.Ticks / 10000.0 + 1000
        End If
        ' The arrays end at index 50000, so recording stops right after the last slot is filled.
        If dataPTR > 50000 Then
            MsgBox("Maximum Records!")
            CmdSTOP_Click(Nothing, Nothing)
        End If
    End Sub
    Private Sub RESET_BUFFERS()
        ' BUFFER is Nothing until the first start, so there is nothing to reset then.
        If IsNothing(BUFFER) = True Then Exit Sub
        For I = 0 To BUFFER.Length - 1
            ' Starting every level at 0 makes a channel that is already up when recording begins
            ' show as a rise from 0 in the first sample.
            BUFFER(I) = 0
        Next
        For I = 0 To DMXIn.Length - 1
            DMXIn(I).STATUS = DSTATUS.STAY
            DMXIn(I).DECAYs = 0
        Next
    End Sub
    ''' <summary>
    ''' Replays the stored samples in order, and for each channel follows a STAY/RISING/FALLING
    ''' state. CHANNELtoOUT emits a row when a fade stays unchanged for maxDECAYS samples or
    ''' reverses direction.
    ''' </summary>
    Private Sub DATACHECKER()
        Dim changeVAL As Integer
        Dim changeSTA As DSTATUS
        'PREPARE BUFFERS AND ETC.

        timeRECORDstart = dataTIMES(0)
        ' Both time references start at the first sample, so a fade that begins at once gets
        ' offset 0.
        timeLAST = dataTIMES(0)
        ' Clearing the grid and cPTR together keeps CHANNELtoOUT's row index in step with the
        ' rows.
        DG.Rows.Clear()
        cPTR = 0
        RESET_BUFFERS()

        'ANALYSE DATA
        For DPTR = 0 To dataPTR - 1
            timeCURRENT = dataTIMES(DPTR)
            For I = 0 To dataCHANNELS(DPTR).Length - 3
                If IGNORE_CHANNELS(I) Then Continue For
                changeVAL = Asc(dataCHANNELS(DPTR).Chars(I))
                changeSTA = DSTATUS.STAY
                If changeVAL > BUFFER(I) Then
                    changeSTA = DSTATUS.RISING
                ElseIf changeVAL < BUFFER(I) Then
                    changeSTA = DSTATUS.FALLING
                End If
                Select Case DMXIn(I).STATUS
                    Case DSTATUS.STAY
                        ' A move from rest starts at the previous level and the previous sample's
                        ' time, the last point at which the channel was still steady.
                        If changeSTA <> DSTATUS.STAY Then
                            DMXIn(I).startVALUE = BUFFER(I)
                            DMXIn(I).STATUS = changeSTA
                            DMXIn(I).startTIME = timeLAST
                            DMXIn(I).DECAYs = 0
                        End If
                    Case DSTATUS.RISING
                        If changeSTA = DSTATUS.STAY Then
                            ' The first unchanged sample fixes the fade's end at the last changed
                            ' level and time; later unchanged samples only add to the count.
                            If DMXIn(I).DECAYs = 0 Then
                                DMXIn(I).ENDtime = timeLAST
                                DMXIn(I).endVALUE = BUFFER(I)
                            End If
                            DMXIn(I).DECAYs += 1
                            ' With maxDECAYS 30, a ramp that stops at 180 is emitted after 30
                            ' steady samples with endVALUE 180, and the channel returns to STAY.
                            If DMXIn(I).DECAYs >= maxDECAYS Then
                                CHANNELtoOUT(I)
                                DMXIn(I).STATUS = DSTATUS.STAY
                                DMXIn(I).DECAYs = 0
                                DMXIn(I).startTIME = timeLAST
                            End If
                        ElseIf changeSTA = DSTATUS.FALLING Then
                            ' A reversal ends the fade at once at the previous level, without
                            ' waiting for maxDECAYS, and opens the opposite fade from that same
                            ' level and time. For example, the levels 0, 50, 100, 60 emit 0 to
                            ' 100, then start falling from 100.
                            DMXIn(I).endVALUE = BUFFER(I)
                            DMXIn(I).DECAYs = 0
                            CHANNELtoOUT(I)
                            DMXIn(I).STATUS = DSTATUS.FALLING
                            DMXIn(I).startTIME = timeLAST
                            DMXIn(I).startVALUE = BUFFER(I)
                        Else
                            ' While the channel keeps moving in the same direction, the end time
                            ' follows the latest change and any steady count so far is dropped.
                            DMXIn(I).ENDtime = timeLAST
                            DMXIn(I).DECAYs = 0
                        End If
                    Case DSTATUS.FALLING
                        If changeSTA = DSTATUS.STAY Then

                            If DMXIn(I).DECAYs = 0 Then
                                DMXIn(I).ENDtime = timeCURRENT
                                DMXIn(I).endVALUE = BUFFER(I)
                            End If
                            DMXIn(I).DECAYs += 1
                            If DMXIn(I).DECAYs >= maxDECAYS Then
                                CHANNELtoOUT(I)
                                DMXIn(I).STATUS = DSTATUS.STAY
                                DMXIn(I).DECAYs = 0
                                DMXIn(I).startTIME = timeLAST
                                DMXIn(I).startVALUE = BUFFER(I)

                            End If

                        ElseIf changeSTA = DSTATUS.RISING Then

                            DMXIn(I).endVALUE = BUFFER(I)
                            DMXIn(I).DECAYs = 0
                            CHANNELtoOUT(I)
                            DMXIn(I).STATUS = DSTATUS.RISING
                            DMXIn(I).startTIME = timeLAST
                            DMXIn(I).startVALUE = BUFFER(I)

                        Else
                            DMXIn(I).ENDtime = timeLAST
                            DMXIn(I).DECAYs = 0
                        End If

                End Select
                BUFFER(I) = changeVAL
            Next
            timeLAST = timeCURRENT
        Next
    End Sub
    ''' <summary>
    ''' Converts a channel's finished fade into a new grid row, with start time and fade length in
    ''' seconds.
    ''' </summary>
    Private Sub CHANNELtoOUT(ByVal CHANNEL As Integer)
        Dim time As Double
        Dim fade As Double
        DMXIn(CHANNEL).DECAYs = 0
        ' Rounds to 50 ms steps: a start 1234 ms after the first sample gives 1234/50 = 24.68,
        ' rounded to 25, then 25/20 = 1.25 s.
        time = Math.Round((DMXIn(CHANNEL).startTIME - timeRECORDstart) / 50, 0)
        time /= 20
        ' A fade of 2340 ms gives 2.34, minus 0.1 gives 2.24, rounded to 2.2; negative results
        ' become 0.
        fade = Math.Round(((DMXIn(CHANNEL).ENDtime - DMXIn(CHANNEL).startTIME) / 1000), 3)
        fade -= 0.1
        If fade < 0 Then fade = 0
        fade = Math.Round(fade, 1)
        ' Growing RowCount adds the row that cPTR now points to.
        DG.RowCount += 1
        Dim ROW As DataGridViewRow = DG.Rows(cPTR)
        ROW.Cells(0).Value = time.ToString
        ' Fades longer than 10 s are shown in whole seconds.
        If fade > 10 Then fade = Math.Round(fade, 0)
        ROW.Cells(1).Value = fade.ToString
        ROW.Cells(2).Value = (CHANNEL + 1).ToString
        ROW.Cells(3).Value = DMXIn(CHANNEL).startVALUE.ToString
        ROW.Cells(4).Value = DMXIn(CHANNEL).endVALUE.ToString
        ROW.Cells(5).Value = ""
        cPTR += 1
        lbSTATUS.Text = DG.Rows.Count
    End Sub
    Private Sub FrmDMXINtoSCENE_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        tmrREAD.Enabled = False
        FrmDMXFACE.tmrABFRAGEN.Enabled = True
    End Sub
    Private Sub CmdSORTING_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSORTING.Click
        GRIDtoBUFFER()
        BUFFERsorting()
        BUFFERtoGRID()
    End Sub
    ''' <summary>
    ''' Rebuilds OUTPUT from the grid as the user left it, so grid edits, deletions and a CUT row
    ''' take effect.
    ''' </summary>
    Private Sub GRIDtoBUFFER()
        lastCREATEDscene = 0
        ' A fresh array leaves SZENEout at 0 and TLentry empty for every row, so earlier scene
        ' assignments are dropped.
        ReDim OUTPUT(0 To DG.Rows.Count - 1)
        Dim OACTIVE As Integer = 0
        For I = 0 To DG.Rows.Count - 1
            With DG.Rows(I)
                ' Rows with an empty time are skipped, and a time of CUT in any letter case stops
                ' reading, so every row below it is discarded.
                If Trim(.Cells(0).Value) <> "" Then
                    If .Cells(0).Value.ToString.ToUpper = "CUT" Then
                        Exit For
                    End If
                    ' Val reads the point as decimal separator in every culture; a comma (as Format
                    ' writes it where the comma is the decimal separator) is turned into a point.
                    OUTPUT(OACTIVE).STARTtime = Val(Replace(.Cells(0).Value, ",", "."))
                    OUTPUT(OACTIVE).FADEtime = Val(Replace(.Cells(1).Value, ",", "."))
                    ' Grid channels are 1-based and converted to 0-based; a 0 stays 0.
                    OUTPUT(OACTIVE).CHANNEL = .Cells(2).Value
                    If OUTPUT(OACTIVE).CHANNEL > 0 Then OUTPUT(OACTIVE).CHANNEL -= 1
                    OUTPUT(OACTIVE).startVALUE = .Cells(3).Value
                    OUTPUT(OACTIVE).endVALUE = .Cells(4).Value
                    OACTIVE += 1
                End If
            End With
        Next
        ' Shrinks OUTPUT to the number of rows actually read.
        ReDim Preserve OUTPUT(OACTIVE - 1)
    End Sub
    ''' <summary>
    ''' Redraws the grid from OUTPUT, showing each row's scene and its timeline position.
    ''' </summary>
    Private Sub BUFFERtoGRID()
        Dim I As Integer
        Dim kolor As Integer = 0
        Dim zuvor As Integer = -1
        DG.Rows.Clear()

        DG.RowCount = OUTPUT.Count
        For I = 0 To OUTPUT.Count - 1
            With DG.Rows(I)
                ' Fixed formats pad the values, for example 1.25 becomes 0001.25 and 2.2 becomes
                ' 02.2; GRIDtoBUFFER reads them back.
                .Cells(0).Value = Format(OUTPUT(I).STARTtime, "0000.00")
                .Cells(1).Value = Format(OUTPUT(I).FADEtime, "00.0")
                .Cells(2).Value = (OUTPUT(I).CHANNEL + 1).ToString
                .Cells(3).Value = OUTPUT(I).startVALUE.ToString
                .Cells(4).Value = OUTPUT(I).endVALUE.ToString
                If OUTPUT(I).SZENEout > 0 Then
                    .Cells(5).Value = OUTPUT(I).SZENEout.ToString
                    ' The colour changes whenever the scene number differs from the previous scene
                    ' row. Scenes 3, 3, 4, 3 give blue, blue, yellow, blue; rows without a scene
                    ' are white.
                    If zuvor <> OUTPUT(I).SZENEout Then
                        kolor += 1
                        zuvor = OUTPUT(I).SZENEout
                    End If
                    If (kolor And 1) <> 0 Then
                        .DefaultCellStyle.BackColor = Color.LightBlue
                    Else
                        .DefaultCellStyle.BackColor = Color.LightYellow
                    End If
                Else
                    .Cells(5).Value = ""
                    .DefaultCellStyle.BackColor = Color.White
                End If
                .Cells(6).Value = OUTPUT(I).TLentry

            End With
        Next
    End Sub
    ''' <summary>
    ''' Bubble sort by start time, then by fade length on equal starts; Count-1 passes over adjacent
    ''' pairs are enough to order every row.
    ''' </summary>
    Private Sub BUFFERsorting()
        For K = 0 To OUTPUT.Count - 2
            For I = 1 To OUTPUT.Count - 1
                If OUTPUT(I - 1).STARTtime > OUTPUT(I).STARTtime Then
                    ExgOUTPUT(I - 1, I)
                ElseIf OUTPUT(I - 1).STARTtime = OUTPUT(I).STARTtime Then
                    If OUTPUT(I - 1).FADEtime > OUTPUT(I).FADEtime Then
                        ExgOUTPUT(I - 1, I)
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Swaps only the five fields filled from the grid; SZENEout and TLentry stay at their index.
    ''' </summary>
    Private Sub ExgOUTPUT(ByVal i As Integer, ByVal y As Integer)
        Dim bufferDBL As Double
        Dim bufferINT As Integer

        bufferDBL = OUTPUT(i).STARTtime
        OUTPUT(i).STARTtime = OUTPUT(y).STARTtime
        OUTPUT(y).STARTtime = bufferDBL

        bufferDBL = OUTPUT(i).FADEtime
        OUTPUT(i).FADEtime = OUTPUT(y).FADEtime
        OUTPUT(y).FADEtime = bufferDBL

        bufferINT = OUTPUT(i).CHANNEL
        OUTPUT(i).CHANNEL = OUTPUT(y).CHANNEL
        OUTPUT(y).CHANNEL = bufferINT

        bufferINT = OUTPUT(i).startVALUE
        OUTPUT(i).startVALUE = OUTPUT(y).startVALUE
        OUTPUT(y).startVALUE = bufferINT

        bufferINT = OUTPUT(i).endVALUE
        OUTPUT(i).endVALUE = OUTPUT(y).endVALUE
        OUTPUT(y).endVALUE = bufferINT
    End Sub
    ''' <summary>
    ''' Turns the sorted rows into scenes and one timeline. Rows with equal start and fade form one
    ''' scene, a similar scene from this run is reused, and the timeline calls each scene at its
    ''' start time.
    ''' </summary>
    Private Sub CmdSZENES_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSZENES.Click
        Dim U As Integer
        Dim SAME As Boolean
        Dim ZIEL As Integer
        ' The first scene is clamped to the scene count, and the timeline number to 1 through
        ' LASTtimeline.
        firstSCENEnr = DMXfaceLIB.ToInteger(txtFIRSTscene.Text, 0, Integer.MaxValue, 0, True)
        If firstSCENEnr < 1 Then firstSCENEnr = 1
        If firstSCENEnr > DMXFACEconsole.DMXface.SCENE.Count Then firstSCENEnr = DMXFACEconsole.DMXface.SCENE.Count
        txtFIRSTscene.Text = firstSCENEnr
        TIMELINEnr = DMXfaceLIB.ToInteger(txtTIMELINE.Text, 0, Integer.MaxValue, 0, True)
        If TIMELINEnr > LASTtimeline Then TIMELINEnr = LASTtimeline
        If TIMELINEnr < 1 Then TIMELINEnr = 1
        txtTIMELINE.Text = TIMELINEnr.ToString
        lbSTATUS.Text = "Create scenes"
        Application.DoEvents()
        ' S is a 0-based scene index; it starts two below the first number so that the first
        ' group's increment lands on index firstSCENEnr-1.
        Dim S As Integer = firstSCENEnr - 2
        ' Reading the grid back also resets lastCREATEDscene and every SZENEout.
        CmdSORTING_Click(Nothing, Nothing)
        Dim zeit As Double = -1
        Dim fade As Double = -1
        Dim BufferScene As New ClsSCENE
        BufferScene.Initialize(DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL, -1)
        ' Tolerances are integers: an entry of 5000 for channels gives 5, and an entry of 300 for
        ' fade gives 3.
        Dim channelABWEICHUNG As Integer = CDbl(txtCHANNELvalue.Text) / 1000
        Dim fadeABWEICHUNG As Integer = CInt(txtSCENEfade.Text) / 100
        U = 0
        While U < OUTPUT.Count
            OUTPUT(U).SZENEout = 0
            ' A differing start or fade opens a new scene slot with an empty buffer scene.
            If (zeit <> OUTPUT(U).STARTtime) Or (fade <> OUTPUT(U).FADEtime) Then
                S += 1
                fade = OUTPUT(U).FADEtime
                zeit = OUTPUT(U).STARTtime
                BufferScene.Clear()
            End If
            SAME = False
zaehlen:
            If zeit = OUTPUT(U).STARTtime And fade = OUTPUT(U).FADEtime Then
                ' Every row of the group adds its channel and end level to the buffer scene; the
                ' -1 marks rows that wait for their final scene number.
                DMXFACEconsole.DMXface.GetFade10telByString(OUTPUT(U).FADEtime.ToString, BufferScene.FADEtime)
                BufferScene.CHANNELflag(OUTPUT(U).CHANNEL) = 1
                BufferScene.CHANNELvalue(OUTPUT(U).CHANNEL) = OUTPUT(U).endVALUE
                OUTPUT(U).SZENEout = -1

                SAME = True
                U += 1
                ' The inner loop runs over rows with the same start and fade; at the end of OUTPUT
                ' it jumps past the step back.
                If U <= OUTPUT.Count - 1 Then GoTo zaehlen
                GoTo nachzaehlen
            End If
            ' U then points at the first row of the next group, so stepping back lets the U += 1
            ' below return to it.
            If SAME Then U -= 1
nachzaehlen:
            ZIEL = -1
            ' Only scenes made in this run, from firstSCENEnr-1 up to S-1, are compared.
            If S > 0 And S < DMXFACEconsole.DMXface.SCENE.Count Then
                For J = firstSCENEnr - 1 To S - 1
                    If CHECKsimilarSCENE(BufferScene, DMXFACEconsole.DMXface.SCENE(J), channelABWEICHUNG, fadeABWEICHUNG) Then
                        ZIEL = J
                        Exit For
                    End If
                Next
            End If
            ' A new scene is copied into SCENE(S). A match gives its rows the matching scene
            ' number and frees slot S again by decrementing it.
            If ZIEL = -1 Then
                DMXFACEconsole.DMXface.COPY_SCENE(BufferScene, DMXFACEconsole.DMXface.SCENE(S))
                ReplaceOUTPUTscene(S + 1)
            Else
                ReplaceOUTPUTscene(ZIEL + 1)
                S -= 1
            End If

            U += 1
        End While
        ' S + 1 is the 1-based number of the last scene written.
        lastCREATEDscene = S + 1
        If IsNothing(DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1)) Then
            DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1) = New ClsTIMELINE
        End If
        DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).Initialize(-1)

        Dim timepoint As Integer = 0
        Dim objects As Integer = 0
        ' EVENT_TIME counts twentieths of a second, so 1.25 s becomes 25.
        DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY(timepoint).EVENT_TIME = CInt(OUTPUT(0).STARTtime * 20)
        DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY(timepoint).CALL_OBJECTS0 = DMXfaceLIB.CallOldToObject(OUTPUT(0).SZENEout, ObjectNr.NOTHNG)
        OUTPUT(0).TLentry = timepoint.ToString & "." & objects.ToString
        objects += 1


        For U = 1 To OUTPUT.Count - 1
            ' Only a change of scene number between adjacent rows produces a timeline call, so
            ' repeated rows of one scene get no TLentry.
            If OUTPUT(U).SZENEout <> OUTPUT(U - 1).SZENEout Then
                If OUTPUT(U).STARTtime = OUTPUT(U - 1).STARTtime Then
                    ' An entry holds two calls, in CALL_OBJECTS0 and CALL_OBJECTS1; a third call
                    ' at the same time moves on to the next entry.
                    If objects = 2 Then
                        timepoint += 1
                        objects = 0
                    End If
                    ' Past the last entry nothing is written, but the row still receives its
                    ' position text.
                    If timepoint < DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY.Count Then
                        If objects = 0 Then
                            DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY(timepoint).CALL_OBJECTS0 = DMXfaceLIB.CallOldToObject(OUTPUT(U).SZENEout, ObjectNr.NOTHNG)
                        Else
                            DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY(timepoint).CALL_OBJECTS1 = DMXfaceLIB.CallOldToObject(OUTPUT(U).SZENEout, ObjectNr.NOTHNG)
                        End If
                        DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY(timepoint).EVENT_TIME = CInt(OUTPUT(U).STARTtime * 20)
                    End If
                    OUTPUT(U).TLentry = timepoint.ToString & "." & objects.ToString
                    objects += 1
                Else
                    ' A new start time always opens the next entry, so objects is 0 and slot 0 is
                    ' used.
                    timepoint += 1
                    objects = 0
                    If timepoint < DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY.Count Then
                        DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY(timepoint).EVENT_TIME = CInt(OUTPUT(U).STARTtime * 20)
                        If objects = 0 Then
                            DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY(timepoint).CALL_OBJECTS0 = DMXfaceLIB.CallOldToObject(OUTPUT(U).SZENEout, ObjectNr.NOTHNG)
                        Else
                            DMXFACEconsole.DMXface.TIMELINE(TIMELINEnr - 1).ENTRY(timepoint).CALL_OBJECTS1 = DMXfaceLIB.CallOldToObject(OUTPUT(U).SZENEout, ObjectNr.NOTHNG)

                        End If

                    End If
                    ' TLentry reads as entry.slot, for example 3.1 for the second call of entry 3.
                    OUTPUT(U).TLentry = timepoint.ToString & "." & objects.ToString
                    objects += 1
                End If
            End If
        Next

        BUFFERtoGRID()
        lbSTATUS.Text = "Create scenes done"
    End Sub
    ''' <summary>
    ''' Scenes are similar when their fade times differ by at most FADEdeviation, the same channels
    ''' are flagged, and every flagged value differs by at most CHANNELdeviation. For example, 100
    ''' and 104 with a deviation of 5 match.
    ''' </summary>
    Public Function CHECKsimilarSCENE(ByRef SCENEa As ClsSCENE, ByRef SCENEb As ClsSCENE, Optional ByVal CHANNELdeviation As Integer = 0, Optional FADEdeviation As Integer = 0) As Boolean
        Dim U As Integer
        Dim DIFF As Integer
        DIFF = SCENEa.FADEtime - SCENEb.FADEtime
        If DIFF < 0 Then DIFF = DIFF * -1
        If DIFF > FADEdeviation Then Return False
        ' Scenes of different channel counts never match.
        If SCENEa.CHANNELflag.Count <> SCENEb.CHANNELflag.Count Then Return False
        For U = 0 To SCENEa.CHANNELflag.Count - 1
            If SCENEa.CHANNELflag(U) <> SCENEb.CHANNELflag(U) Then Return False
            If SCENEa.CHANNELflag(U) = 1 Then
                DIFF = SCENEa.CHANNELvalue(U) - SCENEb.CHANNELvalue(U)
                If DIFF < 0 Then DIFF = DIFF * -1
                If DIFF > CHANNELdeviation Then Return False
            End If
        Next
        Return True

    End Function
    ''' <summary>
    ''' Gives every row still marked -1, which is the current group, its final 1-based scene number.
    ''' </summary>
    Private Sub ReplaceOUTPUTscene(ByVal newNUMBER As Integer)
        For I = 0 To OUTPUT.Count - 1
            If OUTPUT(I).SZENEout = -1 Then OUTPUT(I).SZENEout = newNUMBER
        Next
    End Sub
    ''' <summary>
    ''' Snaps nearby start times, and then nearby fade times, to a shared value so more rows fall
    ''' into one scene.
    ''' </summary>
    Private Sub CmdEGALIZE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEGALIZE.Click
        lbSTATUS.Text = "Data reduction"
        Dim timeGRENZE As Double
        Dim fadeGRENZE As Double
        ' Entries are in thousandths, so 100 gives 0.1 s.
        timeGRENZE = DMXfaceLIB.ToSingle(txtEGtime.Text, False) / 1000
        fadeGRENZE = DMXfaceLIB.ToSingle(txtEGfade.Text, False) / 1000
        Dim timeBUFFER As Double = OUTPUT(0).STARTtime
        Dim fadeBUFFER As Double = OUTPUT(0).FADEtime
        Dim DIFFtime As Double
        Dim DIFFfade As Double
        Dim geaendert As Boolean = False
        ' The reference moves only when a row lies outside the limit. With a limit of 0.1, the
        ' times 1.00, 1.05, 1.12 and 1.30 become 1.00, 1.00, 1.12 and 1.30.
        For I = 1 To OUTPUT.Count - 1
            geaendert = False
            DIFFtime = timeBUFFER - OUTPUT(I).STARTtime
            If DIFFtime < 0 Then DIFFtime *= -1
            If DIFFtime <= timeGRENZE Then
                geaendert = True
                OUTPUT(I).STARTtime = timeBUFFER
            End If
            If Not geaendert Then timeBUFFER = OUTPUT(I).STARTtime
        Next
        ' The fade pass runs on rows sorted by their snapped start times.
        BUFFERsorting()
        For I = 1 To OUTPUT.Count - 1
            geaendert = False
            DIFFfade = fadeBUFFER - OUTPUT(I).FADEtime
            If DIFFfade < 0 Then DIFFfade *= -1
            If DIFFfade <= fadeGRENZE Then
                geaendert = True
                OUTPUT(I).FADEtime = fadeBUFFER
            End If
            If Not geaendert Then fadeBUFFER = OUTPUT(I).FADEtime
        Next
        BUFFERsorting()
        BUFFERtoGRID()
        lbSTATUS.Text = "Done"
    End Sub
    ''' <summary>
    ''' Sends the scenes of the last CmdSZENES run, their texts and the timeline to the interface,
    ''' counting every failed save.
    ''' </summary>
    Private Sub CmdWRITE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdWRITE.Click
        ' lastCREATEDscene is 0 before scene creation and again after any grid reload, so writing
        ' needs a fresh CmdSZENES run.
        If lastCREATEDscene = 0 Then
            MsgBox("Nothing to write")
            Exit Sub
        End If
        Dim errCOUNT As Integer = 0
        lbSTATUS.Text = "Write scenes"
        ' SCENE indexes are 0-based, and lastCREATEDscene is the 1-based number of the last scene.
        For SNR = firstSCENEnr - 1 To lastCREATEDscene - 1
            ' Each written scene is named after its 1-based number.
            DMXFACEconsole.DMXface.SCENE(SNR).TEXT = "Scene " & CStr(SNR + 1)
            lbSTATUS.Text = "Write scene " & CStr(SNR + 1)
            Application.DoEvents()
            If DMXFACEconsole.DMXface.SAVE_SCENE(SNR) <> COMM_ERRORS.OK Then errCOUNT += 1
        Next
        lbSTATUS.Text = "Write text "
        Application.DoEvents()
        If DMXFACEconsole.DMXface.SAVE_SCENE_TEXTS() <> COMM_ERRORS.OK Then errCOUNT += 1

        lbSTATUS.Text = "Write timeline "
        Application.DoEvents()
        If DMXFACEconsole.DMXface.SAVE_TIMELINE(TIMELINEnr - 1) <> COMM_ERRORS.OK Then errCOUNT += 1

        ' A nonzero count converts to True.
        If errCOUNT Then
            lbSTATUS.Text = "Write errors"
        Else
            lbSTATUS.Text = "Data written"
        End If
        FrmDMXFACE.RELOAD_TEXTtoOBJECTS()
    End Sub
    Private Sub Label5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label5.Click
    End Sub
End Class
