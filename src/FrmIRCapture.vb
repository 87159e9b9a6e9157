''' <summary>
''' Edits the infrared code of one device sequence as two buffers, each drawn as a pulse trace in
''' its own picture box. On load, READ_SEQUENCE_DATA splits the sequence at SEQ_IDX into the two
''' buffers. Every change to a buffer (capture, cut, delete, exchange) ends in SEQUENCEtoIMAGE,
''' which recomputes the scale and each entry's pixel position and edge flag that the mouse and cut
''' handlers later read. A capture click asks the device to record, a 200 ms timer polls the device
''' status, and the received string is moved into the buffer chosen by CAPTUREonoff. Saving packs
''' both buffers back into the device sequence and raises IR_DATA_DONE with whether the data
''' changed.
''' </summary>
Public Class FrmIRcapture

    ''' <summary>
    ''' 0 means no capture is pending; 1 or 2 means the device is recording into buffer 0 or 1, so
    ''' the tick handler uses CAPTUREonoff - 1 as the buffer index.
    ''' </summary>
    Public CAPTUREonoff As Integer
    ''' <summary>
    ''' -1 leaves both buffers empty on load; it must name a valid sequence before saving, because
    ''' CREATE_SEQUENCE_DATA writes to that index without a range check.
    ''' </summary>
    Public SEQ_IDX As Integer = -1

    ''' <summary>
    ''' Raised once per save; HasChanges is False only when the packed data equals what the sequence
    ''' already holds and its type is already IR code.
    ''' </summary>
    Public Event IR_DATA_DONE(ByVal SEQ_IDX As Integer, ByVal HasChanges As Boolean)

    Private TIMER1 As Timer

    ''' <summary>
    ''' Index 0 and 1 match the controls with suffix 1 and 2.
    ''' </summary>
    Private IRdata(1) As _IRdaten
    Private RESOLUTIONus As Single = 42.68      'resolution of IR data
    ''' <summary>
    ''' Kept after drawing so the mouse handler can paint markers onto the same trace.
    ''' </summary>
    Private BITMAPsequenz(1) As Bitmap

    ''' <summary>
    ''' Upper limit for the entry count read from a length byte; larger counts are clipped to it.
    ''' </summary>
    Private Const IRSIZE As Integer = 254

    ''' <summary>
    ''' Left margin in pixels where time zero sits; the grid and every entry position are offset by
    ''' it.
    ''' </summary>
    Private POS_START As Integer = 50
    ''' <summary>
    ''' Y of the high level; smaller Y is higher in the picture, so the two level lines sit 100
    ''' pixels apart.
    ''' </summary>
    Private BITpos1 As Integer = 10
    Private BITpos0 As Integer = 110
    ''' <summary>
    ''' Control arrays let the shared handlers address controls by buffer number.
    ''' </summary>
    Private lbTIME(1) As Label
    Private picCAPTURE(1) As PictureBox
    Private cmdCAPTURE(1) As Button


    Public Sub New(Optional ByVal STARTpositionX As Integer = 0, Optional ByVal STARTpositionY As Integer = 0)

        InitializeComponent()

        lbTIME(0) = lbTIME1
        lbTIME(1) = lbTIME2
        picCAPTURE(0) = picCAPTURE1
        picCAPTURE(1) = picCAPTURE2
        cmdCAPTURE(0) = cmdCAPTURE1
        cmdCAPTURE(1) = cmdCAPTURE2

    End Sub

    Private Sub FrmIRcapture_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Initialize allocates DATEN; until it runs the entry arrays do not exist.
        ReDim IRdata(1)
        IRdata(0).Initialize()
        IRdata(1).Initialize()

        If SEQ_IDX >= 0 Then
            READ_SEQUENCE_DATA()
        End If

        Call SEQUENCEtoIMAGE(0)
        Call SEQUENCEtoIMAGE(1)

        lbTIME1.Text = ""
        lbTIME2.Text = ""

        ' The timer is created here, not in the constructor, so the capture and closing handlers
        ' rely on Load having run.
        TIMER1 = New Timer()
        AddHandler TIMER1.Tick, AddressOf TIMER1_TICK

    End Sub

    ''' <summary>
    ''' Parses the string read from the device: character 0 must have code 1, character 1 holds the
    ''' entry count, and each later character is one raw time byte. A string shorter than two
    ''' characters or with another first code leaves the buffer untouched. Example: codes 1, 3, 120,
    ''' 60, 242 give LÄNGE 3 and entries 120, 60, 242.
    ''' </summary>
    Private Sub MOVEstringtoARRAY(ByVal SEQstring As String, ByVal toSEQARRAY As Integer)

        Dim WERT As Integer

        If SEQstring.Length < 2 Then Exit Sub
        If Asc(SEQstring(0)) <> 1 Then Exit Sub

        IRdata(toSEQARRAY).Initialize()
        IRdata(toSEQARRAY).RESET_MARKERS()

        IRdata(toSEQARRAY).SEQUENZtyp = SEQtype.IR_CODE
        WERT = Asc(SEQstring(1))
        If WERT > IRSIZE Then WERT = IRSIZE
        IRdata(toSEQARRAY).LÄNGE = WERT

        ' Reads characters 2 to WERT+1, so the string must carry at least WERT characters after
        ' the header; later entries stay zero from Initialize and end the trace.
        For I As Integer = 0 To WERT - 1
            IRdata(toSEQARRAY).DATEN(I).ZEIT = Asc(SEQstring(I + 2))
        Next

    End Sub
    ''' <summary>
    ''' Unpacks the stored sequence in the layout CREATE_SEQUENCE_DATA writes: elements 0 and 1 are
    ''' type and count of buffer 0 and elements 2 to 255 its entries; elements 256 and 257 are type
    ''' and count of buffer 1 and 258 onward its entries. Example: Data {IR_CODE, 2, 90, 45} fills
    ''' buffer 0 with two entries and leaves buffer 1 unused.
    ''' </summary>
    Private Sub READ_SEQUENCE_DATA()

        IRdata(0).Initialize()
        IRdata(1).Initialize()

        With DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX)
            ' Any other sequence type, or empty data, leaves both buffers empty.
            If .SequenceType <> SEQtype.IR_CODE Then Exit Sub

            If .Data.Length < 1 Then Exit Sub

            For I As Integer = 0 To .Data.Length - 1
                If I > 255 Then
                    If I = 256 Then
                        IRdata(1).SEQUENZtyp = .Data(I)
                    ElseIf I = 257 Then
                        IRdata(1).LÄNGE = .Data(I)
                        If IRdata(1).LÄNGE > IRSIZE Then IRdata(1).LÄNGE = IRSIZE
                        ' Once its count element is read, a buffer is treated as IR code whatever
                        ' element 256 held.
                        IRdata(1).SEQUENZtyp = SEQtype.IR_CODE
                    Else
                        IRdata(1).DATEN(I - 258).ZEIT = .Data(I)
                    End If
                    ' The loop stops after element 513 has been handled.
                    If I > 512 Then Exit For
                Else
                    If I = 0 Then
                        IRdata(0).SEQUENZtyp = .Data(I)
                    ElseIf I = 1 Then
                        IRdata(0).LÄNGE = .Data(I)
                        If IRdata(0).LÄNGE > IRSIZE Then IRdata(0).LÄNGE = IRSIZE
                        IRdata(0).SEQUENZtyp = SEQtype.IR_CODE
                    Else
                        IRdata(0).DATEN(I - 2).ZEIT = .Data(I)
                    End If
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Redraws one buffer into a new bitmap and refreshes each drawn entry's POS_X, edge flag and
    ''' REAL_TIME; indexes other than 0 and 1 are ignored.
    ''' </summary>
    Private Sub SEQUENCEtoIMAGE(ByVal SEQtoSHOW As Integer)

        If SEQtoSHOW < 0 Or SEQtoSHOW > 1 Then Exit Sub

        If SEQtoSHOW = 0 Then
            BITMAPsequenz(0) = New Bitmap(picCAPTURE1.Width, picCAPTURE1.Height)
        Else
            BITMAPsequenz(1) = New Bitmap(picCAPTURE2.Width, picCAPTURE2.Height)
        End If

        Dim PICbild As Bitmap = BITMAPsequenz(SEQtoSHOW)

        Dim GRAFICbereich As Graphics = Graphics.FromImage(PICbild)

        Dim idx As Integer = BITpos1
        Dim ALLZEIT As Double = 0
        Dim ACHTUNG As Double
        Dim ALTEpunkt As Integer = 0
        Dim POS As Integer = 0
        Dim WERT As Byte
        Dim ERF_ZEIT As Integer
        Dim SKIP As Boolean
        Dim JDX As Integer

        Dim BUFFERnumber As Integer = 0

        IRdata(SEQtoSHOW).TOTAL_TIME = 0
        IRdata(SEQtoSHOW).RESET_MARKERS()

        'POSITIONSdaten zurücksetzen

        BUFFERnumber = 0
        ' Sums every entry before the first zero. Bytes below 240 count as ticks of RESOLUTIONus;
        ' bytes above 240 add their low four bits times 10000 µs, e.g. 243 adds 30000 µs, and the
        ' byte after it is counted as ticks on the next pass.
        Do
            WERT = IRdata(SEQtoSHOW).DATEN(BUFFERnumber).ZEIT

            If WERT = 0 Then Exit Do
            If WERT > 0 AndAlso WERT < 240 Then
                IRdata(SEQtoSHOW).TOTAL_TIME += IRdata(SEQtoSHOW).DATEN(BUFFERnumber).ZEIT * RESOLUTIONus
            ElseIf WERT > 240 Then
                ERF_ZEIT = IRdata(SEQtoSHOW).DATEN(BUFFERnumber).ZEIT
                ERF_ZEIT = ERF_ZEIT And &HF
                IRdata(SEQtoSHOW).TOTAL_TIME += ERF_ZEIT * 10000
            End If
            BUFFERnumber += 1
        Loop While BUFFERnumber < 254

        ' Picks the full-scale time in µs as the next step above the total from a fixed series;
        ' e.g. a total of 120000 µs gives SKALA 250000.
        Select Case IRdata(SEQtoSHOW).TOTAL_TIME
            Case Is > 1000000
                IRdata(SEQtoSHOW).SKALA = 5000000
            Case Is > 500000
                IRdata(SEQtoSHOW).SKALA = 1000000
            Case Is > 250000
                IRdata(SEQtoSHOW).SKALA = 500000
            Case Is > 100000
                IRdata(SEQtoSHOW).SKALA = 250000
            Case Is > 50000
                IRdata(SEQtoSHOW).SKALA = 100000
            Case Else
                IRdata(SEQtoSHOW).SKALA = 50000
        End Select

        Dim schwarz As New Pen(Color.Gray, 1)
        Dim blau As New Pen(Color.Blue, 1)
        Dim griun As New Pen(Color.LimeGreen, 1)

        GRAFICbereich.DrawRectangle(schwarz, 0, 0, PICbild.Width - 1, PICbild.Height - 1)
        GRAFICbereich.DrawLine(schwarz, 0, BITpos0, PICbild.Width, BITpos0)

        ' A zero first entry means no pulses; only the message is drawn, so every POS_X stays 0
        ' from RESET_MARKERS and no click can find an edge.
        If IRdata(SEQtoSHOW).DATEN(0).ZEIT = 0 Then
            Dim f1 As New Font("Arial", 20, FontStyle.Bold)
            Dim sb As New SolidBrush(Color.White)
            Dim p1 As New Point(80, 20)
            Dim text As String = "No data to show, memory empty"

            GRAFICbereich.DrawString(text, f1, sb, p1)
            picCAPTURE(SEQtoSHOW).Image = PICbild
            f1.Dispose()
            sb.Dispose()
            GRAFICbereich.Dispose()
            schwarz.Dispose()
            blau.Dispose()
            griun.Dispose()
            Exit Sub
        End If
        GRAFICbereich.DrawLine(griun, 0, BITpos1, POS_START, BITpos1)

        For i = 0 To 10
            GRAFICbereich.DrawLine(schwarz, POS_START + i * 100, 0, POS_START + i * 100, PICbild.Height - 18)
            Dim f1 As New Font("Arial", 8)
            Dim sb As New SolidBrush(Color.Gray)
            Dim p1 As New Point(POS_START - 15 + i * 100, PICbild.Height - 15)

            Dim text As String = CStr(IRdata(SEQtoSHOW).SKALA / 10000 * i) & "ms"

            GRAFICbereich.DrawString(text, f1, sb, p1)
            f1.Dispose()
            sb.Dispose()
        Next

        ' Each pulse flips idx between the two levels; the first pulse is flagged POS_FLANKE and
        ' drawn on BITpos0, and from then on rising and falling flags alternate.
        SKIP = False
        For JDX = 0 To 253
            IRdata(SEQtoSHOW).DATEN(JDX).POS_FLANKE = False
            IRdata(SEQtoSHOW).DATEN(JDX).NEG_FLANKE = False
            IRdata(SEQtoSHOW).DATEN(JDX).MARKIERT = False
            WERT = IRdata(SEQtoSHOW).DATEN(JDX).ZEIT

            If WERT = 0 Then
                GRAFICbereich.DrawLine(griun, ALTEpunkt + POS_START, BITpos0, ALTEpunkt + POS_START, BITpos1)
                GRAFICbereich.DrawLine(griun, ALTEpunkt + POS_START, BITpos1, PICbild.Width, BITpos1)
                Exit For
            ElseIf WERT > 0 AndAlso WERT < 240 Then
                ACHTUNG = IRdata(SEQtoSHOW).DATEN(JDX).ZEIT * RESOLUTIONus
            ElseIf WERT < 256 AndAlso WERT > 239 Then
                ACHTUNG = (IRdata(SEQtoSHOW).DATEN(JDX).ZEIT And &HF) * 10000
                ACHTUNG += IRdata(SEQtoSHOW).DATEN(JDX + 1).ZEIT * RESOLUTIONus
                SKIP = True
            End If

            If idx = BITpos1 Then
                idx = BITpos0
                IRdata(SEQtoSHOW).DATEN(JDX).POS_FLANKE = True
            Else
                idx = BITpos1
                IRdata(SEQtoSHOW).DATEN(JDX).NEG_FLANKE = True
            End If

            ALLZEIT += ACHTUNG
            IRdata(SEQtoSHOW).DATEN(JDX).REAL_TIME = ALLZEIT

            ' Maps cumulative time to pixels so SKALA spans the width minus both margins; e.g.
            ' width 1100 and SKALA 100000 give 100 µs per pixel, so 4268 µs lands at POS 43 and X
            ' 93.
            POS = ALLZEIT / (IRdata(SEQtoSHOW).SKALA / (PICbild.Width - POS_START * 2))

            ' Pulses past the right edge are not drawn, keep POS_X 0, and leave ALTEpunkt at the
            ' last drawn point.
            If POS < PICbild.Width Then
                IRdata(SEQtoSHOW).DATEN(JDX).POS_X = POS + POS_START
                GRAFICbereich.DrawLine(griun, ALTEpunkt + POS_START, idx, POS + POS_START, idx)
                GRAFICbereich.DrawLine(griun, ALTEpunkt + POS_START, BITpos0, ALTEpunkt + POS_START, BITpos1)
                ALTEpunkt = POS
            End If
            If SKIP = True Then
                JDX += 1
                SKIP = False
            End If

        Next
        ' JDX exceeds 253 only when the loop ran out without meeting a zero entry, since Exit For
        ' leaves it at the terminator.
        If JDX > 253 Then
            Dim f1 As New Font("Arial", 8)
            Dim sb As New SolidBrush(Color.Yellow)
            Dim p1 As New Point(POS + POS_START + 5, 75)
            Dim text As String = "End, buffer full"

            GRAFICbereich.DrawString(text, f1, sb, p1)
            f1.Dispose()
            sb.Dispose()
        End If

        picCAPTURE(SEQtoSHOW).Image = PICbild
        GRAFICbereich.Dispose()
        schwarz.Dispose()
        blau.Dispose()
        griun.Dispose()

    End Sub

    ''' <summary>
    ''' When idle, the device is asked to enable capture and only a return of 0 starts polling. A
    ''' second click on the same button cancels on the device; a click on the other button retargets
    ''' the pending capture to this buffer without re-enabling the device and resets the first
    ''' button.
    ''' </summary>
    Private Sub CmdCAPTURE1_Click(sender As Object, e As EventArgs) Handles cmdCAPTURE1.Click, cmdCAPTURE2.Click

        Dim STARTindex As Integer = 0      'choose buffer1 for upload
        If sender.name = "cmdCAPTURE2" Then STARTindex = 1          'choose buffer2 for upload

        If CAPTUREonoff = 0 Then
            If DMXFACEconsole.DMXface.SET_IRsequenceCaptureEnable() = 0 Then
                cmdCAPTURE(STARTindex).Text = "Waiting for IR data"
                cmdCAPTURE(STARTindex).BackgroundImage = My.Resources.Button_Rot
                TIMER1.Interval = 200
                TIMER1.Enabled = True
                CAPTUREonoff = STARTindex + 1
            End If
        Else
            If CAPTUREonoff = STARTindex + 1 Then
                DMXFACEconsole.DMXface.RESET_IRcapture()
                cmdCAPTURE(STARTindex).Text = "Start capture"
                cmdCAPTURE(STARTindex).BackgroundImage = My.Resources.Button_Grün
                TIMER1.Enabled = False
                CAPTUREonoff = 0
            Else
                cmdCAPTURE(STARTindex).Text = "Waiting for IR data"
                cmdCAPTURE(1 - STARTindex).Text = "Start capture"
                cmdCAPTURE(STARTindex).BackgroundImage = My.Resources.Button_Rot
                cmdCAPTURE(1 - STARTindex).BackgroundImage = My.Resources.Button_Grün
                TIMER1.Interval = 200
                TIMER1.Enabled = True
                CAPTUREonoff = STARTindex + 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs every 200 ms while a capture is pending.
    ''' </summary>
    Private Sub TIMER1_TICK()

        Dim STATUSflag As Integer = 0

        DMXFACEconsole.DMXface.GET_IRstatus(STATUSflag)

        Dim FARBEstring As String = ""
        ' A clear bit 16 (capture busy) is taken as capture finished. The timer is then stopped before the
        ' data is read into the waiting buffer.
        If (STATUSflag And 16) = 0 Then
            'readout data
            DMXFACEconsole.DMXface.GET_IRsequenceDATA(FARBEstring)
            TIMER1.Enabled = False

            ' The data goes to the buffer selected when the capture started or was last
            ' retargeted.
            If CAPTUREonoff > 0 Then
                Call MOVEstringtoARRAY(FARBEstring, CAPTUREonoff - 1)
                cmdCAPTURE(CAPTUREonoff - 1).Text = "Start capture"
                cmdCAPTURE(CAPTUREonoff - 1).BackgroundImage = My.Resources.Button_Grün
                Call SEQUENCEtoIMAGE(CAPTUREonoff - 1)
            End If
            CAPTUREonoff = 0
        End If

    End Sub

    ''' <summary>
    ''' Shows the clicked time and marks the two edges around it. The time formula assumes SKALA
    ''' spread over 1000 pixels, e.g. SKALA 100000 and X 150 give 10000 µs, shown as 10ms.
    ''' </summary>
    Private Sub PicCAPTURE1_MouseDown(sender As Object, e As MouseEventArgs) Handles picCAPTURE1.MouseDown, picCAPTURE2.MouseDown

        Dim STARTindex As Integer = 0      'buffer selection
        If sender.name = "picCAPTURE2" Then STARTindex = 1          'buffer2 selection


        Dim zeit As Single = IRdata(STARTindex).SKALA / 1000 * (e.Location.X - POS_START)

        lbTIME(STARTindex).Text = "Timepoint:" & (zeit / 1000) & "ms"


        Dim PICbild As Bitmap = BITMAPsequenz(STARTindex)

        Dim GRAFICbereich As Graphics = Graphics.FromImage(PICbild)

        Dim griun As New Pen(Color.LimeGreen, 1)
        Dim rot As New Pen(Color.Red, 1)
        Dim blau As New Pen(Color.Blue, 1)

        'Markierungen zürucksetzen
        For JDX As Integer = 0 To 253   'BUGFIX version: begin with 0 instead of 1
            ' Old marks are erased by redrawing their lines in the trace colour.
            If IRdata(STARTindex).DATEN(JDX).MARKIERT = True Then
                GRAFICbereich.DrawLine(griun, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos0, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos1)
                IRdata(STARTindex).DATEN(JDX).MARKIERT = False
            End If
        Next

        Dim FIND_DATEN As Integer = -1
        ' Finds the last entry drawn at or left of the click. Entries with POS_X 0 (second bytes
        ' of long pulses, undrawn or unused entries) are passed over; a click left of the first
        ' edge gives -1 and no marks.
        For JDX As Integer = 0 To 252
            If IRdata(STARTindex).DATEN(JDX).POS_X = e.Location.X Then
                FIND_DATEN = JDX
                Exit For
            ElseIf IRdata(STARTindex).DATEN(JDX).POS_X > e.Location.X Then
                FIND_DATEN = JDX - 1
                Exit For
            ElseIf IRdata(STARTindex).DATEN(JDX).POS_X > 0 Then
                FIND_DATEN = JDX
            End If
        Next

        If FIND_DATEN >= 0 Then
            ' Walks left to the nearest flagged edge and marks it, blue for falling, red for
            ' rising.
            For JDX As Integer = FIND_DATEN To 0 Step -1
                If IRdata(STARTindex).DATEN(JDX).NEG_FLANKE = True Then
                    IRdata(STARTindex).DATEN(JDX).MARKIERT = True
                    GRAFICbereich.DrawLine(blau, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos0, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos1)
                    Exit For
                ElseIf IRdata(STARTindex).DATEN(JDX).POS_FLANKE = True Then
                    IRdata(STARTindex).DATEN(JDX).MARKIERT = True
                    GRAFICbereich.DrawLine(rot, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos0, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos1)
                    Exit For
                End If
            Next

            ' Marks the first flagged edge right of the found entry the same way.
            For JDX As Integer = FIND_DATEN + 1 To 252
                If IRdata(STARTindex).DATEN(JDX).NEG_FLANKE = True Then
                    IRdata(STARTindex).DATEN(JDX).MARKIERT = True
                    GRAFICbereich.DrawLine(blau, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos0, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos1)
                    Exit For
                ElseIf IRdata(STARTindex).DATEN(JDX).POS_FLANKE = True Then
                    IRdata(STARTindex).DATEN(JDX).MARKIERT = True
                    GRAFICbereich.DrawLine(rot, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos0, IRdata(STARTindex).DATEN(JDX).POS_X, BITpos1)
                    Exit For
                End If
            Next
        End If
        picCAPTURE(STARTindex).Image = PICbild
        GRAFICbereich.Dispose()
        griun.Dispose()
        rot.Dispose()
        blau.Dispose()

    End Sub

    ''' <summary>
    ''' Truncates after a marked rising edge by zeroing the next entry, which SEQUENCEtoIMAGE treats
    ''' as end of data. The redraw clears all marks through RESET_MARKERS, so at most one cut
    ''' happens per click.
    ''' </summary>
    Private Sub CmdCUT1_Click(sender As Object, e As EventArgs) Handles cmdCUT1.Click, cmdCUT2.Click

        Dim STARTindex As Integer = 0      'buffer selection
        If sender.name = "cmdCUT2" Then STARTindex = 1          'buffer2 selection

        For JDX As Integer = 0 To 252   'BUGFIX version: begin with 0 instead of 1

            If IRdata(STARTindex).DATEN(JDX).MARKIERT = True And IRdata(STARTindex).DATEN(JDX).POS_FLANKE = True Then
                'markierte Flanke gefunden, die nachfolgenden Flanken löschen
                IRdata(STARTindex).DATEN(JDX + 1).ZEIT = 0
                Call SEQUENCEtoIMAGE(STARTindex)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Drops every entry up to and including the first marked falling edge and shifts the rest down
    ''' to index 0; e.g. a mark at index 3 moves entry 4 to 0 and entry 5 to 1. A falling edge ends
    ''' an even number of pulses, so the remaining pulses keep their levels.
    ''' </summary>
    Private Sub CmdCUTleft1_Click(sender As Object, e As EventArgs) Handles cmdCUTleft1.Click, cmdCUTleft2.Click

        Dim STARTindex As Integer = 0      'buffer selection
        If sender.name = "cmdCUTleft2" Then STARTindex = 1          'buffer2 selection

        Dim JDX As Integer
        Dim NEXTmarkiertPosFlanke As Boolean = False
        Dim IDX As Integer
        For JDX = 0 To 252   'BUGFIX version: begin with 0 instead of 1

            If IRdata(STARTindex).DATEN(JDX).MARKIERT = True And IRdata(STARTindex).DATEN(JDX).NEG_FLANKE = True Then
                'markierte Flanke gefunden, die vorhergehenden Flanken löschen
                NEXTmarkiertPosFlanke = True
                Exit For
            End If
        Next

        If NEXTmarkiertPosFlanke = True Then
            IDX = 0
            For IDX2 As Integer = JDX + 1 To 254
                IRdata(STARTindex).DATEN(IDX).ZEIT = IRdata(STARTindex).DATEN(IDX2).ZEIT
                IDX += 1
            Next
            Call SEQUENCEtoIMAGE(STARTindex)
        End If

    End Sub

    ''' <summary>
    ''' Zeroing the first entry empties the buffer for drawing and saving; the other entries, type
    ''' and LÄNGE are left as they are.
    ''' </summary>
    Private Sub CmdDELETE1_Click(sender As Object, e As EventArgs) Handles cmdDELETE1.Click, cmdDELETE2.Click

        Dim STARTindex As Integer = 0      'buffer selection
        If sender.name = "cmdDELETE2" Then STARTindex = 1          'buffer2 selection

        IRdata(STARTindex).DATEN(0).ZEIT = 0
        Call SEQUENCEtoIMAGE(STARTindex)

    End Sub

    Private Sub CmdSAVE_Click(sender As Object, e As EventArgs) Handles cmdSAVE.Click

        CREATE_SEQUENCE_DATA()


    End Sub

    ''' <summary>
    ''' Packs both buffers into a UInt16 array in the layout READ_SEQUENCE_DATA reads and stores it
    ''' in sequence SEQ_IDX when it differs.
    ''' </summary>
    Private Sub CREATE_SEQUENCE_DATA()
        ' LÄNGE is set only by loading, capture or exchange; if buffer 0 never got data and buffer
        ' 1 holds IR code, the buffers are swapped so the data fills the first block.
        If IRdata(0).LÄNGE = 0 And IRdata(1).SEQUENZtyp = SEQtype.IR_CODE Then CmdEXCHANGE_Click(Nothing, Nothing)

        Dim SEQUENCE() As UInt16 = {}       'Array SEQUENCE to empty

        ' Two unused buffers clear the sequence and report a change.
        If IRdata(0).SEQUENZtyp = SEQtype.NOT_USED And IRdata(1).SEQUENZtyp = SEQtype.NOT_USED Then

            DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).CLEAR()
            RaiseEvent IR_DATA_DONE(SEQ_IDX, True)
            Exit Sub

        End If

        ReDim SEQUENCE(0 To 1)
        SEQUENCE(0) = SEQtype.IR_CODE

        ' Entries are appended up to the first zero and element 1 counts them; e.g. entries 90,
        ' 45, 0 give {IR_CODE, 2, 90, 45}.
        For idx As Integer = 0 To IRdata(0).DATEN.Length - 1
            If IRdata(0).DATEN(idx).ZEIT <= 0 Then Exit For
            SEQUENCE(1) += 1
            ReDim Preserve SEQUENCE(SEQUENCE.Length)
            SEQUENCE(SEQUENCE.Length - 1) = IRdata(0).DATEN(idx).ZEIT
        Next

        If IRdata(1).SEQUENZtyp = SEQtype.IR_CODE Then
            ' Growing to 258 elements pads the rest of the first block with zeros so buffer 1
            ' starts at element 256.
            ReDim Preserve SEQUENCE(0 To 257)
            SEQUENCE(256) = SEQtype.IR_CODE
            For idx As Integer = 0 To IRdata(1).DATEN.Length - 1
                If IRdata(1).DATEN(idx).ZEIT <= 0 Then Exit For
                SEQUENCE(257) += 1
                ReDim Preserve SEQUENCE(SEQUENCE.Length)
                SEQUENCE(SEQUENCE.Length - 1) = IRdata(1).DATEN(idx).ZEIT
            Next
        End If

        If SEQUENCE.Length = 0 Then
            DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).CLEAR()
            RaiseEvent IR_DATA_DONE(SEQ_IDX, True)
        ElseIf Compare_Array(DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data, SEQUENCE) = True AndAlso DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SEQtype.IR_CODE Then
            RaiseEvent IR_DATA_DONE(SEQ_IDX, False)
        Else
            If SEQUENCE.Length <> 0 Then
                DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SEQtype.IR_CODE
                Copy_Array(SEQUENCE, DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data)
            End If
            RaiseEvent IR_DATA_DONE(SEQ_IDX, True)
        End If

    End Sub

    Private Sub CmdEXCHANGE_Click(sender As Object, e As EventArgs) Handles cmdEXCHANGE.Click

        Dim TEMPdata As _IRdaten

        ' TEMPdata needs its own DATEN array because COPY_DATA writes into it entry by entry.
        TEMPdata.Initialize()

        Call COPY_DATA(IRdata(0), TEMPdata)
        Call COPY_DATA(IRdata(1), IRdata(0))
        Call COPY_DATA(TEMPdata, IRdata(1))

        Call SEQUENCEtoIMAGE(0)
        Call SEQUENCEtoIMAGE(1)

    End Sub

    ''' <summary>
    ''' Copies entry by entry into DEST's own array; assigning the structure would copy only the
    ''' DATEN reference and leave two buffers sharing one array. DEST.DATEN must be at least as long
    ''' as SOURCE.DATEN.
    ''' </summary>
    Private Sub COPY_DATA(ByRef SOURCE As _IRdaten, ByRef DEST As _IRdaten)

        DEST.LÄNGE = SOURCE.LÄNGE
        DEST.SEQUENZtyp = SOURCE.SEQUENZtyp
        DEST.TOTAL_TIME = SOURCE.TOTAL_TIME
        DEST.SKALA = SOURCE.SKALA

        For I As Integer = 0 To SOURCE.DATEN.Length - 1
            DEST.DATEN(I).ZEIT = SOURCE.DATEN(I).ZEIT
            DEST.DATEN(I).POS_X = SOURCE.DATEN(I).POS_X
            DEST.DATEN(I).MARKIERT = SOURCE.DATEN(I).MARKIERT
            DEST.DATEN(I).POS_FLANKE = SOURCE.DATEN(I).POS_FLANKE
            DEST.DATEN(I).NEG_FLANKE = SOURCE.DATEN(I).NEG_FLANKE
            DEST.DATEN(I).REAL_TIME = SOURCE.DATEN(I).REAL_TIME
        Next

    End Sub

    Private Sub FrmIRcapture_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Stopping the timer first keeps a pending tick from touching controls being disposed.
        TIMER1.Enabled = False
        CAPTUREonoff = 0

        MyBase.Dispose()

    End Sub

    ''' <summary>
    ''' One raw time byte plus the drawing state SEQUENCEtoIMAGE derives from it.
    ''' </summary>
    Structure EINTRAG
        ''' <summary>
        ''' 0 ends the data, 1 to 239 are ticks, 240 to 255 start a two-byte pulse.
        ''' </summary>
        Dim ZEIT As Byte
        Dim POS_X As Integer
        Dim MARKIERT As Boolean
        Dim POS_FLANKE As Boolean
        Dim NEG_FLANKE As Boolean
        ''' <summary>
        ''' Cumulative µs from the start of the trace to the end of this pulse.
        ''' </summary>
        Dim REAL_TIME As Single
        ''' <summary>
        ''' Leaves REAL_TIME unchanged.
        ''' </summary>
        Public Sub INITALIZE()
            ZEIT = 0
            POS_X = 0
            MARKIERT = False
            POS_FLANKE = False
            NEG_FLANKE = False
        End Sub
    End Structure

    Structure _IRdaten
        Dim SEQUENZtyp As SEQtype
        Dim LÄNGE As Integer
        Dim DATEN() As EINTRAG
        Dim TOTAL_TIME As Single
        Dim SKALA As Integer

        Sub Initialize()

            SEQUENZtyp = SEQtype.NOT_USED
            LÄNGE = 0
            ' Gives 255 zeroed entries, one more than IRSIZE, so after Initialize a full-length
            ' buffer is still followed by a zero entry.
            ReDim DATEN(254)

        End Sub
        ''' <summary>
        ''' Clears only the drawing state; ZEIT and REAL_TIME are kept.
        ''' </summary>
        Sub RESET_MARKERS()
            For idx As Integer = 0 To DATEN.Length - 1
                DATEN(idx).MARKIERT = False
                DATEN(idx).POS_X = 0
                DATEN(idx).POS_FLANKE = False
                DATEN(idx).NEG_FLANKE = False
            Next
        End Sub
    End Structure

End Class
