Imports VelvaLin.DMXfaceLIB


Partial Public Class ClsDMXface

    ''' <summary>
    ''' Waits ms milliseconds and then throws away whatever arrived on an open channel, so a late
    ''' answer is not read as the reply to the next command. Nothing is sent, and a closed channel
    ''' is not opened again.
    ''' </summary>
    Public Sub LCD_SEND_SHUTUP(ByVal ms As Integer)
        If OfflineMode Or IsNothing(MyCOMM) Then Exit Sub
        If MyCOMM.CONN_STATUS <> G_STATUS.OPEN Then Exit Sub
        System.Threading.Thread.Sleep(ms)
        MyCOMM.CLEAR_RX_BUFFER()
    End Sub

#Region "LCD PAGES"
    '===========================================================================
    Public Function LOAD_LCDpage(ByVal INDEX As Integer) As COMM_ERRORS
        Dim ANSWER As String = ""

        If (INDEX < 0 Or INDEX >= LCD_DATA.LCDpage.Length) Then Return COMM_ERRORS.INVALID_ARGS
        If (OfflineMode) Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        ' LCD pages sit at 0xB000 + index, so page 5 is 0xB005, read like a timeline.
        Dim LCDADR As Integer = ObjectNr.LCDPAGE + INDEX
        Dim S As COMM_ERRORS = MyCOMM.SEND("(" & Chr(160) & Chr(LCDADR >> 8) & Chr(LCDADR And 255), ANSWER, 500, MyBUSADDRESS)
        If (S <> COMM_ERRORS.OK) Then Return S

        ' The answer is a 4-byte header and 40 bytes per object; a shorter answer leaves the page
        ' as it was.
        If (ANSWER.Length >= 4 + 40) Then LCD_DATA.LcdPageFromRxString(Mid(ANSWER, 5), LCD_DATA.LCDpage(INDEX))
        LCD_DATA.LCDpage(INDEX).HasChanged = False
        Return COMM_ERRORS.OK
    End Function
    '===========================================================================
    Public Function SAVE_LCDPAGE(ByVal INDEX As Integer) As COMM_ERRORS
        Dim ANSWER As String = ""

        If (INDEX >= LCD_DATA.LCDpage.Length) Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
        If (INDEX < 0) Then Return COMM_ERRORS.INVALID_ARGS
        If (OfflineMode) Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        Dim LCDADR As Integer = ObjectNr.LCDPAGE + INDEX
        Dim CMD As String = ")" & Chr(160) & Chr(LCDADR >> 8) & Chr(LCDADR And 255)
        CMD &= LCD_DATA.LcdPageToTxString(LCD_DATA.LCDpage(INDEX))
        Dim S As COMM_ERRORS = MyCOMM.SEND(CMD, ANSWER, 500, MyBUSADDRESS)
        If (S = COMM_ERRORS.OK) Then LCD_DATA.LCDpage(INDEX).HasChanged = False
        Return S
    End Function
    '===========================================================================
    Public Sub COPY_LCDPAGE(ByVal FromIDX As Integer, ByVal ToIDX As Integer)
        ' The target keeps its own index, and HasChanged marks it for the next save.
        Dim FROMp As ClsLCD_DATA.ClsLCDpage = LCD_DATA.LCDpage(FromIDX)
        Dim T As ClsLCD_DATA.ClsLCDpage = LCD_DATA.LCDpage(ToIDX)
        T.Intialize(-1)
        T.TEXT = FROMp.TEXT
        For C As Integer = 0 To FROMp.OBJ.Length - 1
            Dim O As ClsLCD_DATA.ClsObject = T.OBJ(C)
            With FROMp.OBJ(C)
                O.OBJECT_TYPE = .OBJECT_TYPE
                O.TEXT = .TEXT
                O.OBJ_CONTROL = .OBJ_CONTROL
                O.OBJ_SHOW = .OBJ_SHOW
                O.INVERT_SHOWVALUE = .INVERT_SHOWVALUE
                O.FX_WORD = .FX_WORD
                O.COLOR_BASE = .COLOR_BASE
                O.COLOR_BACK_NORMAL = .COLOR_BACK_NORMAL
                O.COLOR_BACK_HIGHLITE = .COLOR_BACK_HIGHLITE
                O.COLOR_TXT = .COLOR_TXT
                O.COLOR_ON = .COLOR_ON
                O.COLOR_OFF = .COLOR_OFF
                O.MIN_VALUE = .MIN_VALUE
                O.MAX_VALUE = .MAX_VALUE
                O.COLOR_BY_SHOWOBJ = .COLOR_BY_SHOWOBJ
            End With
        Next
    End Sub
    '===========================================================================
    Public Function LOAD_LCDPAGE_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        ' The same three formats by version as SAVE_LCDPAGE_TEXTS.
        If Version >= 5.5F Then
            Return LOAD_ALL_OBJECT_TEXTS(&HB000, LCD_DATA.LCDpage)
        ElseIf Version >= 5.4F Then
            Return LOAD_TEXTPAGE_OBJECT(&HB82C, LCD_DATA.LCDpage, 0, -1, Nothing)
        ElseIf Version >= 5.14F Then
            Dim TEXT As String = ""
            For I As Integer = 0 To LCD_DATA.LCDpage.Count - 1 Step 4
                Dim R As COMM_ERRORS = LOAD_TEXTPAGE(&H160 + (I >> 2), TEXT)
                If R <> COMM_ERRORS.OK Then Return R
                If TEXT.Length >= 128 Then SPLITtextPAGE(TEXT, LCD_DATA.LCDpage, I)
            Next
        End If
        Return COMM_ERRORS.OK
    End Function
    '===========================================================================
    Public Function SAVE_LCDPAGE_TEXT(ByVal INDEX As Integer, ByVal newTEXT As String) As COMM_ERRORS
        ' The text is stored locally first, so offline edits are kept.
        If INDEX < 0 Or INDEX >= LCD_DATA.LCDpage.Length Then Return COMM_ERRORS.Invalid_Index
        LCD_DATA.LCDpage(INDEX).TEXT = FORMAT_OBJECT_TEXT(newTEXT, False, 32)

        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        If Version >= 5.5F Then Return SAVE_OBJECT_TEXT(CUShort(&HB000 + INDEX), LCD_DATA.LCDpage(INDEX).TEXT)
        ' Older firmware keeps the page texts in blocks, so all of them are written again.
        Return SAVE_LCDPAGE_TEXTS()
    End Function
    '=========================================================================================================
    Public Function CreateSetupStringFromLcdPage(ByRef FromPage As ClsLCD_DATA.ClsLCDpage, Optional ByVal WithText As Boolean = False) As String
        ' "LCD", four hex digits of the index, ":", the page data in hex, then optionally ";" and
        ' the page name.
        Dim S As String = "LCD" & INTtoHEX16(FromPage.MyIndex) & ":"
        Dim T As String = ""
        STRINGtoHEX(LCD_DATA.LcdPageToTxString(FromPage), T, False)
        S &= T
        If WithText Then S &= ";" & FORMAT_OBJECT_TEXT(FromPage.TEXT, False, 32)
        Return S
    End Function
    '=========================================================================================================
    Public Function CreateLcdPagefromSetupString(ByRef FILEstring As String, ByRef PAGEindex As Integer, Optional ByRef ToPage As ClsLCD_DATA.ClsLCDpage = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim PAGE As ClsLCD_DATA.ClsLCDpage

        If Not IsNothing(ToPage) Then
            PAGE = ToPage
        Else
            PAGEindex = Val("&H" & Mid$(FILEstring, 4, 4))
            If (PAGEindex < 0) Then Return COMM_ERRORS.Invalid_Index
            If (PAGEindex >= LCD_DATA.LCDpage.Length) Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            PAGE = LCD_DATA.LCDpage(PAGEindex)
        End If

        If InStr(FILEstring, ";") > 0 Then
            Dim Q() As String = FILEstring.Split(";")
            If (Q.Length = 2) Then FILEstring = Q(0)
            If Not IsNothing(SetupText) Then SetupText = Q(1) Else PAGE.TEXT = FORMAT_OBJECT_TEXT(Q(1), False, 32)
        End If

        ' Skips the 8-character header: three letters, four hex digits and the colon.
        Dim T As String = ""
        HEXtoSTRING(Mid$(FILEstring, 9), T)
        Return LCD_DATA.LcdPageFromRxString(T, PAGE)
    End Function
#End Region

#Region "TIMELINES"
    '=========================================================================================================
    Public Sub COPY_TIMELINE(ByVal FromIDX As Integer, ByVal ToIDX As Integer)
        ' The target keeps its own index, and HasChanged marks it for the next save.
        Dim T As ClsTIMELINE = TIMELINE(ToIDX)
        T.Text = TIMELINE(FromIDX).Text
        For C As Integer = 0 To T.ENTRY.Length - 1
            T.ENTRY(C) = TIMELINE(FromIDX).ENTRY(C)
        Next
        T.HasChanged = True
    End Sub
    '=========================================================================================================
    Public Function CreateSetupStringFromTimeline(ByRef FromTimeline As ClsTIMELINE, Optional ByVal WithText As Boolean = False) As String
        ' "TML", four hex digits of the index, ":", the 1024 timeline bytes in hex, then optionally
        ' ";" and the text.
        Dim S As String = "TML" & INTtoHEX16(FromTimeline.myINDEX) & ":"
        Dim T As String = ""
        STRINGtoHEX(FromTimeline.TimelineToTxString(0, 255), T, False)
        S &= T
        If WithText Then S &= ";" & FORMAT_OBJECT_TEXT(FromTimeline.Text, False, 32)
        Return S
    End Function
    '=========================================================================================================
    Public Function CreateTimelineFromSetupString(ByRef FILEstring As String, ByRef TIMELINEindex As Integer, Optional ByVal ToTimeline As ClsTIMELINE = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim TL As ClsTIMELINE

        If Not IsNothing(ToTimeline) Then
            TL = ToTimeline
        Else
            TIMELINEindex = Val("&H" & Mid$(FILEstring, 4, 4))
            If (TIMELINEindex < 0) Then Return COMM_ERRORS.Invalid_Index
            If (TIMELINEindex >= TIMELINE.Length) Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            TL = TIMELINE(TIMELINEindex)
        End If

        If InStr(FILEstring, ";") > 0 Then
            Dim Q() As String = FILEstring.Split(";")
            If (Q.Length = 2) Then FILEstring = Q(0)
            If Not IsNothing(SetupText) Then SetupText = Q(1) Else TL.Text = FORMAT_OBJECT_TEXT(Q(1), False, 32)
        End If

        Dim T As String = ""
        HEXtoSTRING(Mid$(FILEstring, 9), T)
        TL.TimelineFromRxString(T)
        Return COMM_ERRORS.OK
    End Function
    '=========================================================================================================
    Public Function LOAD_TIMELINE_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        ' Timeline texts are objects from &H4000 up, from version 5.5 on.
        If Version >= 5.5F Then Return LOAD_ALL_OBJECT_TEXTS(&H4000, TIMELINE)
        Return COMM_ERRORS.OK
    End Function
    '=========================================================================================================
    Public Function SAVE_TIMELINE_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        If Version >= 5.5F Then Return SAVE_ALL_OBJECT_TEXTS(&H4000, TIMELINE)
        Return COMM_ERRORS.OK
    End Function
    '=========================================================================================================
    Public Function SAVE_TIMELINE_TEXT(ByVal INDEX As Integer, ByVal newTEXT As String) As COMM_ERRORS
        ' The text is stored locally first, so offline edits are kept.
        If INDEX < 0 Or INDEX >= TIMELINE.Length Then Return COMM_ERRORS.Invalid_Index
        TIMELINE(INDEX).Text = FORMAT_OBJECT_TEXT(newTEXT, False, 32)

        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        If Version >= 5.5F Then Return SAVE_OBJECT_TEXT(CUShort(&H4000 + INDEX), TIMELINE(INDEX).Text)
        Return COMM_ERRORS.OK
    End Function
#End Region

#Region "TIMELINE PLAYER"
    ' Online the player is driven through the object commands: ")" 01 with an object number and
    ' no data calls the object, ")" 01 with data writes it, and "(" 00 reads it (4 header bytes,
    ' then the data). Timeline INDEX is object &H4000 + INDEX; &H4FFD is the player itself
    ' (TIMELINE_PLAY), &H4FFE stops and &H4FFF resets it.
    '=========================================================================================================
    Public Function TIMELINE_START(ByVal INDEX As Integer) As COMM_ERRORS
        If (INDEX < 0 Or INDEX >= TIMELINE.Length) Then Return COMM_ERRORS.INVALID_ARGS
        ' The offline player counts timelines from 1, and 0 means stopped.
        If OfflineMode Then OFFLINE.TIMELINE_START(INDEX + 1) : Return COMM_ERRORS.OK
        Return TIMELINE_PLAYER_CMD(ObjectNr.TIMELINE + INDEX, "")
    End Function
    '=========================================================================================================
    Public Function TIMELINE_STOP() As COMM_ERRORS
        If OfflineMode Then OFFLINE.TIMELINE_STOP() : Return COMM_ERRORS.OK
        Return TIMELINE_PLAYER_CMD(ObjectNr.TIMELINE_STOP, "")
    End Function
    '=========================================================================================================
    Public Function TIMELINE_RESET() As COMM_ERRORS
        If OfflineMode Then OFFLINE.TIMELINE_RESET() : Return COMM_ERRORS.OK
        Return TIMELINE_PLAYER_CMD(ObjectNr.TIMELINE_RESET, "")
    End Function
    '=========================================================================================================
    Public Function TIMELINE_SETTIME(ByVal NEWtime As Integer) As COMM_ERRORS
        ' The time counts in 1/20 s and goes high byte first.
        If (NEWtime < 0 Or NEWtime > 65535) Then Return COMM_ERRORS.INVALID_ARGS
        If OfflineMode Then OFFLINE.TIMELINE_SETTIME(NEWtime) : Return COMM_ERRORS.OK
        Return TIMELINE_PLAYER_CMD(ObjectNr.TIMELINE_PLAY, Chr(NEWtime >> 8) & Chr(NEWtime And 255))
    End Function
    '=========================================================================================================
    ''' <summary>
    ''' Returns the player's time in 1/20 s, the last line it called (65535 = none yet) and its
    ''' status: 0 stopped, else the playing timeline counted from 1.
    ''' </summary>
    Public Function TIMELINE_GETTIME(ByRef currentTIME As Integer, ByRef lastLINEcalled As Integer, ByRef STATUS As Integer) As COMM_ERRORS
        If OfflineMode Then
            OFFLINE.TIMELINE_GETTIME(currentTIME, lastLINEcalled, STATUS)
            Return COMM_ERRORS.OK
        End If
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        ' The answer is the 4-byte header, then time hi/lo, line hi/lo and status.
        Dim ANSWER As String = ""
        Dim CMD As String = "(" & Chr(0) & Chr(ObjectNr.TIMELINE_PLAY >> 8) & Chr(ObjectNr.TIMELINE_PLAY And 255)
        Dim R As COMM_ERRORS = MyCOMM.SEND(CMD, ANSWER, 100, MyBUSADDRESS)
        If R <> COMM_ERRORS.OK Then Return R
        If ANSWER.Length < 9 Then Return COMM_ERRORS.Non_Expected_Data_Received
        currentTIME = (Asc(ANSWER.Chars(4)) << 8) + Asc(ANSWER.Chars(5))
        lastLINEcalled = (Asc(ANSWER.Chars(6)) << 8) + Asc(ANSWER.Chars(7))
        STATUS = Asc(ANSWER.Chars(8))
        Return COMM_ERRORS.OK
    End Function
    '=========================================================================================================
    Private Function TIMELINE_PLAYER_CMD(ByVal OBJNR As Integer, ByVal DATA As String) As COMM_ERRORS
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim ANSWER As String = ""
        Return MyCOMM.SEND(")" & Chr(1) & Chr(OBJNR >> 8) & Chr(OBJNR And 255) & DATA, ANSWER, 100, MyBUSADDRESS)
    End Function
#End Region

End Class
