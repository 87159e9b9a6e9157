''' <summary>
''' Holds one trigger's settings: its text, input port number, value and time, the fixed-length IR,
''' MIDI, serial and DALI strings, routing and socket numbers, a timer and four call objects.
''' Initialize must run before CLEAR or REPLACE_OBJECT, because it creates CALL_OBJECTS. CLEAR
''' resets the same settings but keeps TEXT, MyIndex and HasChanged. The nested ClsTimerData
''' converts between an 8-character register string and editable time, date and weekday text.
''' DATAtoREGISTERS fills the text from tmrDATA, and REGISTERStoDATA normalizes the text and returns
''' a new register string.
''' </summary>
Public Class ClsTRIGGER

    Public HasChanged As Boolean
    Public MyIndex As Integer
    Public TEXT As String
    Public INPORTnumber As Integer
    Public INPORTvalue As Integer
    Public INPORTtime As Integer
    Public CALL_OBJECTS() As UShort
    Public IRCODE As String
    ''' <summary>
    ''' The timer is created together with the trigger, so TIMER.INITIALIZE works in both Initialize
    ''' and CLEAR.
    ''' </summary>
    Public TIMER As New ClsTimerData
    Public MIDI As String
    Public SERIAL As String
    Public DALI As String
    Public TRIG_ROUTING As Integer
    Public COM_SELECT As Integer
    Public LAN_SOCKET As Integer

    Public Sub Initialize(Optional Index As Integer = -1)
        If (Index >= 0) Then MyIndex = Index
        HasChanged = True
        ReDim CALL_OBJECTS(3)
        DMXfaceLIB.INITIALIZE_OBJECTS(CALL_OBJECTS, ObjectNr.NOTHNG)
        TEXT = ""
        ' These strings are rebuilt at fixed lengths filled with Chr(0): 9 for IRCODE, 3 for MIDI
        ' and DALI, and 17 for SERIAL.
        IRCODE = New String(Chr(0), 9)
        TIMER.INITIALIZE()
        MIDI = New String(Chr(0), 3)
        SERIAL = New String(Chr(0), 17)
        COM_SELECT = 0
        DALI = New String(Chr(0), 3)
        INPORTnumber = 0
        INPORTtime = 0
        INPORTvalue = 0
        TRIG_ROUTING = 0
        LAN_SOCKET = 0
    End Sub

    ''' <summary>
    ''' HasChanged is not set here, unlike in Initialize, so callers must mark the change themselves
    ''' if they need it.
    ''' </summary>
    Public Sub CLEAR()
        IRCODE = New String(Chr(0), 9)
        MIDI = New String(Chr(0), 3)
        TIMER.INITIALIZE()
        COM_SELECT = 0
        SERIAL = New String(Chr(0), 17)
        DALI = New String(Chr(0), 3)
        DMXfaceLIB.INITIALIZE_OBJECTS(CALL_OBJECTS, ObjectNr.NOTHNG)
        INPORTnumber = 0
        INPORTtime = 0
        INPORTvalue = 0
        TRIG_ROUTING = 0
        LAN_SOCKET = 0
    End Sub

    ''' <summary>
    ''' Swaps every CALL_OBJECTS entry equal to oldOBJECT, then updates INPORTnumber when oldOBJECT
    ''' maps to the port it holds.
    ''' </summary>
    Public Function REPLACE_OBJECT(oldOBJECT As UShort, newOBJECT As UShort) As Boolean
        Dim IX As Integer
        Dim REPLACED As Boolean = False
        Dim OPORT As Integer

        For IX = 0 To CALL_OBJECTS.Length - 1
            If (CALL_OBJECTS(IX) = oldOBJECT) Then
                CALL_OBJECTS(IX) = newOBJECT
                REPLACED = True
            End If
        Next
        '
        OPORT = DMXfaceLIB.ObjectToPortOld(oldOBJECT)
        ' A mapping of 255 or more means oldOBJECT is not a port, so no port reference can match
        ' it.
        If (OPORT >= 255) Then Return REPLACED
        ' INPORTnumber is 1-based, so port 0 from ObjectToPortOld matches an INPORTnumber of 1.
        OPORT = OPORT + 1
        If (INPORTnumber = OPORT) Then
            ' A new object that is not a port gives 255, which wraps to 0 (no input port).
            INPORTnumber = (DMXfaceLIB.ObjectToPortOld(newOBJECT) + 1) And 255
            REPLACED = True
        End If
        Return REPLACED
    End Function

    ''' <summary>
    ''' Each time and date part is two decimal digits packed into one byte as hex digits, with bit 7
    ''' marking the part as used; for example, minutes "30" become &amp;H30 Or &amp;H80 = 176. A
    ''' byte without bit 7 reads back as "XX".
    ''' </summary>
    Public Class ClsTimerData

        ''' <summary>
        ''' "XX" marks an unused time or date part, and EMPTYtime and EMPTYdate are the forms where
        ''' every part is unused.
        ''' </summary>
        Private Const NOTUSED As String = "XX"
        Private Const EMPTYtime As String = NOTUSED & ":" & NOTUSED & ":" & NOTUSED
        Private Const EMPTYdate As String = NOTUSED & "." & NOTUSED & "." & NOTUSED
        ''' <summary>
        ''' The eight characters are: 0 the active flag (bit 7), 1 seconds, 2 minutes, 3 hours, 4
        ''' the weekday mask, 5 day, 6 month and 7 year.
        ''' </summary>
        Public tmrDATA As String
        Public tmrACTIVE As Boolean
        Public tmrTIME As String
        Public tmrDATE As String
        Public tmrDAYS As String
        Public tmrHASDATA As Boolean
        ''' <summary>
        ''' Normalizes tmrTIME, tmrDATE and tmrDAYS in place, sets tmrHASDATA and may clear
        ''' tmrACTIVE, then returns the packed string without storing it in tmrDATA. None of the
        ''' three text fields may be Nothing, because Trim and ToUpper are called on them;
        ''' INITIALIZE sets them to empty strings.
        ''' </summary>
        Public Function REGISTERStoDATA() As String
            Dim X As String
            Dim I As Integer
            Dim RGDATA(7) As Byte

            tmrHASDATA = False

            If (tmrACTIVE) Then
                RGDATA(0) = 128
            Else
                RGDATA(0) = 0
            End If

            tmrTIME = FORMATdatetimeDATA(tmrTIME, False)
            ' An active timer keeps at least one time part, so a time with every part unused
            ' becomes midnight.
            If (tmrACTIVE = True AndAlso tmrTIME = EMPTYtime) Then tmrTIME = "00:00:00"
            ' check seconds
            X = Mid(tmrTIME, 7, 2)
            If (X = NOTUSED) Then
                RGDATA(1) = 0
            Else
                ' Val("&H" & X) reads the two decimal digits as hex, which gives the packed form;
                ' for example, "45" becomes &H45 = 69, and 197 once bit 7 is added.
                RGDATA(1) = CByte(Val("&H" & X))
                RGDATA(1) = RGDATA(1) Or &H80
                tmrHASDATA = True
            End If
            ' check minutes
            X = Mid(tmrTIME, 4, 2)
            If (X = NOTUSED) Then
                RGDATA(2) = 0
            Else
                RGDATA(2) = CByte(Val("&H" & X))
                RGDATA(2) = RGDATA(2) Or &H80
                tmrHASDATA = True
            End If
            ' check hour
            X = Mid(tmrTIME, 1, 2)
            If (X = NOTUSED) Then
                RGDATA(3) = 0
            Else
                RGDATA(3) = CByte(Val("&H" & X))
                RGDATA(3) = RGDATA(3) Or &H80
                tmrHASDATA = True
            End If
            ' --- Check DATE 
            tmrDATE = FORMATdatetimeDATA(tmrDATE, True)
            ' FORMATdatetimeDATA returns "" for a date with every part unused, so all three date
            ' bytes become 0.
            If (tmrDATE = "") Then
                RGDATA(7) = 0
                RGDATA(6) = 0
                RGDATA(5) = 0
            Else
                ' check year
                X = Mid(tmrDATE, 7, 2)
                If (X = NOTUSED) Then
                    RGDATA(7) = 0
                Else
                    RGDATA(7) = CByte(Val("&H" & X))
                    RGDATA(7) = RGDATA(7) Or &H80
                    tmrHASDATA = True
                End If
                ' check month
                X = Mid(tmrDATE, 4, 2)
                If (X = NOTUSED) Then
                    RGDATA(6) = 0
                Else
                    RGDATA(6) = CByte(Val("&H" & X))
                    RGDATA(6) = RGDATA(6) Or &H80
                    tmrHASDATA = True
                End If
                ' check day
                X = Mid(tmrDATE, 1, 2)
                If (X = NOTUSED) Then
                    RGDATA(5) = 0
                Else
                    RGDATA(5) = CByte(Val("&H" & X))
                    RGDATA(5) = RGDATA(5) Or &H80
                    tmrHASDATA = True
                End If
            End If
            '
            ' --- CHECK DAYS 
            Dim NWstr As String
            NWstr = ""
            ' Days are found as two-letter substrings in any order and with any separator, then
            ' rewritten in a fixed Monday-first order; for example, "fr, mo" becomes "MOFR" with
            ' mask 17.
            tmrDAYS = tmrDAYS.ToUpper
            RGDATA(4) = 0
            If InStr(tmrDAYS, "MO") Then
                NWstr = NWstr & "MO"
                RGDATA(4) = RGDATA(4) Or 1
            End If
            If InStr(tmrDAYS, "TU") Then
                NWstr = NWstr & "TU"
                RGDATA(4) = RGDATA(4) Or 2
            End If
            If InStr(tmrDAYS, "WE") Then
                NWstr = NWstr & "WE"
                RGDATA(4) = RGDATA(4) Or 4
            End If
            If InStr(tmrDAYS, "TH") Then
                NWstr = NWstr & "TH"
                RGDATA(4) = RGDATA(4) Or 8
            End If
            If InStr(tmrDAYS, "FR") Then
                NWstr = NWstr & "FR"
                RGDATA(4) = RGDATA(4) Or 16
            End If
            If InStr(tmrDAYS, "SA") Then
                NWstr = NWstr & "SA"
                RGDATA(4) = RGDATA(4) Or 32
            End If
            If InStr(tmrDAYS, "SU") Then
                NWstr = NWstr & "SU"
                RGDATA(4) = RGDATA(4) Or 64
            End If
            tmrDAYS = NWstr
            ' All seven days give 127, which is kept without bit 7; DATAtoREGISTERS reads 127
            ' through its bit tests as every day.
            If (RGDATA(4) = 127) Or (RGDATA(4) = 255) Then
                tmrDAYS = "MOTUWETHFRSASU"
            Else
                If (RGDATA(4) = 0) Then
                    ' no days active
                    If (tmrACTIVE) Then
                        ' ... but active so set ALL
                        tmrDAYS = "MOTUWETHFRSASU"
                    Else
                        ' .. and inactive = default
                        tmrDAYS = ""
                    End If
                Else
                    ' Bit 7 marks a partial day selection; for example, 17 becomes 145.
                    RGDATA(4) = RGDATA(4) Or 128
                End If
            End If
            '
            ' --- CHECK IF ANY data is set --- (minimum used=> daymask must be set)
            If (RGDATA(5) And RGDATA(6) And RGDATA(7) And &H80) = &H80 Then
                ' if all date parts are active
                RGDATA(4) = 0
            End If
            ' Byte 0 is left out, so the active flag alone does not count. If no byte from 1 to 7
            ' has bit 7 set, the timer is switched off.
            Dim ALLBITS As Integer
            For I = 1 To 7
                ALLBITS = ALLBITS Or RGDATA(I)
            Next I
            If (ALLBITS And &H80) = 0 Then
                tmrACTIVE = False
            End If
            ' --- resod DATA 
            REGISTERStoDATA = ""
            ' Each byte becomes one character through Chr, so the result has eight characters.
            For I = 0 To RGDATA.Length - 1
                REGISTERStoDATA = REGISTERStoDATA & Chr(RGDATA(I))
            Next

        End Function
        ''' <summary>
        ''' Turns free time or date text into the form "hh:mm:ss" or "dd.mm.yy", accepting ":" or
        ''' "." as separators. Each number is clamped to its range (hours 0-23, minutes and seconds
        ''' 0-59, day 1-31, month 1-12, year 0-79) and padded to two digits. Parts past the third
        ''' are dropped; for example, the time "25:7" gives "23:07:00" and the date "5.13" gives
        ''' "05.12.XX".
        ''' </summary>
        Public Function FORMATdatetimeDATA(Indata As String, Optional asDATE As Boolean = False) As String

            Dim OUTresult As String, IArray() As String, sMin() As Integer, sMax() As Integer
            Dim NewNumber As Boolean, N As Integer

            Indata = Indata.Trim
            ' An empty time means midnight, while an empty date falls through and comes back as
            ' "".
            If (asDATE = False AndAlso Indata = "") Then Indata = "00:00:00"
            'Replace all : in TIME or . in DATE with a Comma 
            Indata = Replace(Indata, ":", ",")
            Indata = Replace(Indata, ".", ",")
            '
            Try
                IArray = Indata.Split(CChar(","))
            Catch
            End Try
            ' Exactly three parts are kept; missing entries are Nothing, which the = comparison
            ' below treats as equal to "".
            ReDim Preserve IArray(2)
            'Check if each array element is a number
            ' ------------------------------------------
            ReDim sMin(2)
            ReDim sMax(2)
            If asDATE = True Then
                sMin(0) = 1
                sMax(0) = 31
                sMin(1) = 1
                sMax(1) = 12
                sMin(2) = 0
                sMax(2) = 79
            Else
                sMin(0) = 0
                sMax(0) = 23
                sMin(1) = 0
                sMax(1) = 59
                sMin(2) = 0
                sMax(2) = 59
            End If
            NewNumber = False
            For N = 0 To 2
                If (IArray(N) = "") Then IArray(N) = NOTUSED
                If IsNumeric(IArray(N)) Then
                    NewNumber = True
                    Dim Dint As Integer
                    Dint = DMXfaceLIB.ToInteger(IArray(N), 0, Integer.MaxValue, 0, True)
                    If Dint < sMin(N) Then Dint = sMin(N)
                    If Dint > sMax(N) Then Dint = sMax(N)
                    IArray(N) = Dint.ToString
                    If (IArray(N).Length < 2) Then IArray(N) = "0" & IArray(N)
                Else
                    'Only Treat non-numerical values for day,month and year or hour
                    '...for times Treat >seconds< and >minutes< separately
                    If (asDATE = False) Then
                        ' In a time, a non-numeric part after a numeric one becomes "00", but
                        ' before any number it stays "XX"; for example, "XX:30" gives "XX:30:00".
                        If (NewNumber = True) Then
                            IArray(N) = "00"
                        Else
                            IArray(N) = NOTUSED
                        End If
                    Else
                        IArray(N) = NOTUSED
                    End If
                End If
            Next N
            'Rebuild the array into output string Put in 'leading 0
            '---------------------------------------------------------
            OUTresult = ""
            For N = 0 To 2
                OUTresult = OUTresult & IArray(N)
                If N < 2 Then
                    If (asDATE) Then
                        OUTresult = OUTresult & "."
                    Else
                        OUTresult = OUTresult & ":"
                    End If
                End If
            Next
            If OUTresult = EMPTYdate Then OUTresult = ""
            Return OUTresult
        End Function
        ''' <summary>
        ''' Works as the inverse of REGISTERStoDATA: it fills tmrACTIVE, tmrTIME, tmrDAYS, tmrDATE
        ''' and tmrHASDATA from tmrDATA, which must not be Nothing.
        ''' </summary>
        Public Sub DATAtoREGISTERS()
            Dim I As Integer

            tmrHASDATA = False
            ' A string shorter than 8 characters resets the whole timer, including tmrDATA,
            ' instead of being read.
            If (tmrDATA.Length < 8) Then
                INITIALIZE()
                Exit Sub
            End If
            I = 0
            If (Asc(tmrDATA.Chars(0)) And &H80) <> 0 Then
                tmrACTIVE = True
            Else
                tmrACTIVE = False
            End If
            I = Asc(tmrDATA.Chars(1))
            If (I And &H80) = &H80 Then
                tmrTIME = TMtoSTRING(I And &H7F, 2)
                tmrHASDATA = True
            Else
                tmrTIME = NOTUSED
            End If
            ' The time is built from the seconds outward, prepending each part and its ":", so the
            ' result reads hours first.
            tmrTIME = ":" & tmrTIME
            I = Asc(tmrDATA.Chars(2))
            If (I And &H80) = &H80 Then
                tmrTIME = TMtoSTRING(I And &H7F, 2) & tmrTIME
                tmrHASDATA = True
            Else
                tmrTIME = NOTUSED & tmrTIME
            End If
            tmrTIME = ":" & tmrTIME
            I = Asc(tmrDATA.Chars(3))
            If (I And &H80) = &H80 Then
                tmrTIME = TMtoSTRING(I And &H7F, 2) & tmrTIME
                tmrHASDATA = True
            Else
                tmrTIME = NOTUSED & tmrTIME
            End If
            I = Asc(tmrDATA.Chars(4))
            ' A mask of 0 depends on tmrACTIVE, 128 and 255 mean every day, and any other value is
            ' read bit by bit; for example, 145 gives "MOFR".
            Select Case I
                Case 0
                    If (tmrACTIVE) Then
                        tmrDAYS = "MOTUWETHFRSASU"
                    Else
                        tmrDAYS = ""
                    End If
                Case 128, 255
                    tmrDAYS = "MOTUWETHFRSASU"
                Case Else
                    tmrDAYS = ""
                    If (I And 1) Then tmrDAYS = tmrDAYS & "MO"
                    If (I And 2) Then tmrDAYS = tmrDAYS & "TU"
                    If (I And 4) Then tmrDAYS = tmrDAYS & "WE"
                    If (I And 8) Then tmrDAYS = tmrDAYS & "TH"
                    If (I And 16) Then tmrDAYS = tmrDAYS & "FR"
                    If (I And 32) Then tmrDAYS = tmrDAYS & "SA"
                    If (I And 64) Then tmrDAYS = tmrDAYS & "SU"
            End Select
            ' --- DATE
            I = Asc(tmrDATA.Chars(7))
            If (I And &H80) = &H80 Then
                tmrDATE = TMtoSTRING(I And &H7F, 2)
                tmrHASDATA = True
            Else
                tmrDATE = NOTUSED
            End If
            tmrDATE = "." & tmrDATE
            I = Asc(tmrDATA.Chars(6))
            If (I And &H80) = &H80 Then
                ' The month is masked with &H1F rather than &H7F, and the packed months &H01 to
                ' &H12 fit in those five bits.
                tmrDATE = TMtoSTRING(I And &H1F, 2) & tmrDATE
                tmrHASDATA = True
            Else
                tmrDATE = NOTUSED & tmrDATE
            End If
            tmrDATE = "." & tmrDATE
            I = Asc(tmrDATA.Chars(5))
            If (I And &H80) = &H80 Then
                tmrDATE = TMtoSTRING(I And &H7F, 2) & tmrDATE
                tmrHASDATA = True
            Else
                tmrDATE = NOTUSED & tmrDATE
            End If
            ' A date with every part unused becomes "" to match FORMATdatetimeDATA, while a time
            ' with every part unused stays "XX:XX:XX".
            If tmrDATE = EMPTYdate Then tmrDATE = ""
        End Sub
        ''' <summary>
        ''' Resets the text fields to empty, clears the flags and sets tmrDATA to eight Chr(0)
        ''' characters. DATAtoREGISTERS reads that back as an inactive timer with every part unused.
        ''' </summary>
        Public Sub INITIALIZE()
            tmrACTIVE = False
            tmrTIME = ""
            tmrDATE = ""
            tmrDAYS = ""
            tmrDATA = New String(Chr(0), 8)
            tmrHASDATA = False
        End Sub
        ''' <summary>
        ''' Only the first character of Indata is used, as a digit; for example, "7x" with LENGTH 2
        ''' gives "07".
        ''' </summary>
        Private Function TMtoSTRING(Indata As String, Optional LENGTH As Integer = 0) As String
            Dim I As Integer
            I = Val(Mid(Indata, 1, 1))
            TMtoSTRING = Val("&H" & I.ToString)
            If LENGTH > 0 Then
                Do Until Len(TMtoSTRING) >= LENGTH
                    TMtoSTRING = "0" & TMtoSTRING
                Loop
            End If
            Return TMtoSTRING
        End Function
        Private Function TMtoSTRING(Indata As Integer, Optional LENGTH As Integer = 0) As String
            ' Hex turns a packed byte back into its digits; for example, &H45 (69) gives "45".
            ' LENGTH pads the result with leading zeros, so 0 becomes "00".
            TMtoSTRING = Hex(Indata)
            If LENGTH > 0 Then
                Do Until Len(TMtoSTRING) >= LENGTH
                    TMtoSTRING = "0" & TMtoSTRING
                Loop
            End If
            Return TMtoSTRING
        End Function
    End Class

End Class
