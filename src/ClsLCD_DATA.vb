' Keeps an array of LCD pages, each with 24 display objects, and converts a page to and from a
' transfer string of 40 characters per object. LcdPageFromRxString resets a page and refills it
' from consecutive records, while LcdPageToTxString writes the reverse. Object links are stored as
' 16-bit object numbers but travel as an element type plus high and low number bytes, translated
' by ElementToObject and ObjectToElement.
Imports VelvaLin.DMXfaceLIB
Imports VelvaLin.DMXFACEconsole

Public Class ClsLCD_DATA
    ' class designed to handle LCD OBJECT data

    Public LCDpage() As ClsLCDpage

    Public Class ClsLCDpage
        Public HasChanged As Boolean
        Public MyIndex As Integer  '  0..n

        Public maxOBJECTS
        Public REVISION As String
        Public VERSION As Single
        Public TEXT As String
        Public OBJ() As ClsObject

        Public Sub New()
            ' called upon object creation 
        End Sub

        ''' <summary>
        ''' Resets the page to 24 fresh objects and sets HasChanged. Called without an index
        ''' (default -1), it keeps MyIndex, which lets LcdPageFromRxString reset a page in place.
        ''' </summary>
        Public Sub Intialize(Optional ByVal INDEX As Integer = -1)
            If INDEX >= 0 Then MyIndex = INDEX
            HasChanged = True
            maxOBJECTS = 24
            ReDim OBJ(maxOBJECTS - 1)
            For i As Integer = 0 To (maxOBJECTS - 1)
                OBJ(i) = New ClsObject
                OBJ(i).INITIALIZE()
            Next
        End Sub

        ''' <summary>
        ''' Repoints every control or show link equal to oldOBJECT, so one call can change several
        ''' objects and both links of the same object. Returns True if any link changed; HasChanged
        ''' is not touched.
        ''' </summary>
        Public Function REPLACE_OBJECT(oldOBJECT As ObjectNr, newOBJECT As ObjectNr) As Boolean
            Dim REPLACEDone As Boolean = False
            For i As Object = 0 To maxOBJECTS - 1
                If OBJ(i).OBJ_CONTROL = oldOBJECT Then
                    OBJ(i).OBJ_CONTROL = newOBJECT
                    REPLACEDone = True
                End If
                If OBJ(i).OBJ_SHOW = oldOBJECT Then
                    OBJ(i).OBJ_SHOW = newOBJECT
                    REPLACEDone = True
                End If
            Next
            Return REPLACEDone
        End Function

    End Class

    Public Class ClsObject
        Public OBJECT_TYPE As LCD_OBJECTtypes
        Public TEXT As String
        Public OBJ_CONTROL As UShort
        Public OBJ_SHOW As UShort
        Public INVERT_SHOWVALUE As Boolean
        Public FX_WORD As UInt32
        Public COLOR_BASE As Integer
        Public COLOR_BACK_NORMAL As Integer
        Public COLOR_BACK_HIGHLITE As Integer
        Public COLOR_TXT As Integer
        Public COLOR_ON As Integer
        Public COLOR_OFF As Integer
        Public MIN_VALUE As Integer
        Public MAX_VALUE As Integer
        Public COLOR_BY_SHOWOBJ As Integer

        ''' <summary>
        ''' &amp;HFFFF in both link fields is what ObjectToElement treats as no link.
        ''' </summary>
        Public Sub INITIALIZE()
            OBJECT_TYPE = LCD_OBJECTtypes.EMPTY
            TEXT = ""
            OBJ_CONTROL = &HFFFF
            OBJ_SHOW = &HFFFF
            INVERT_SHOWVALUE = False
            FX_WORD = 0
            COLOR_BASE = 0
            COLOR_BACK_NORMAL = 0
            COLOR_BACK_HIGHLITE = 0
            COLOR_TXT = 255
            COLOR_ON = 255
            COLOR_OFF = 255
            MIN_VALUE = 0
            MAX_VALUE = 255
            COLOR_BY_SHOWOBJ = 0
        End Sub
    End Class

    ''' <summary>
    ''' Every object occupies exactly this many characters in both received and transmitted strings.
    ''' </summary>
    Const LCD_RX_OBJ_LENGTH = 40

    ''' <summary>
    ''' Creates NRofPAGES pages numbered 0..NRofPAGES-1; a count of 0 gives an empty array.
    ''' </summary>
    Public Sub New(ByVal NRofPAGES As Integer)
        ReDim LCDpage(NRofPAGES - 1)
        For i As Integer = 0 To LCDpage.Count - 1
            LCDpage(i) = New ClsLCDpage
            LCDpage(i).Intialize(i)
        Next
    End Sub

    Public Sub INITIALIZE()
        For i As Integer = 0 To LCDpage.Count - 1
            LCDpage(i).Intialize(i)
        Next
    End Sub

    ''' <summary>
    ''' Takes DATA 40 characters at a time, one record per slot, until fewer than 40 remain or all
    ''' slots are filled. A record whose first character is 0, or 255 or above, or whose last is 255
    ''' or above, leaves its slot at the Intialize defaults. Always returns COMM_ERRORS.OK.
    ''' </summary>
    Public Function LcdPageFromRxString(ByVal DATA As String, toLCDPAGE As ClsLCDpage) As COMM_ERRORS
        Dim RxOBJCount As Integer = 0
        toLCDPAGE.Intialize()

        While DATA.Length >= LCD_RX_OBJ_LENGTH And RxOBJCount < toLCDPAGE.OBJ.Length
            With toLCDPAGE.OBJ(RxOBJCount)
                If (Asc(DATA(0)) < 255 And Asc(DATA(0)) > 0) AndAlso
                   (Asc(DATA(39)) < 255) Then                       ' >> NO 2nd BYTE CHECK

                    .OBJECT_TYPE = Asc(DATA(0))
                    ' Bytes 1 and 6 are the high and low byte of the control number, and byte 5 is
                    ' its element type; bytes 2, 8 and 7 do the same for the show link. E.g. bytes
                    ' 0x00 and 0x05 give 5.
                    Dim OBJNRLow As UInt16 = (Asc(DATA(1)) << 8) + Asc(DATA(6))
                    Dim SHOWNRLow As UInt16 = (Asc(DATA(2)) << 8) + Asc(DATA(8))

                    ' Bit 15 of the show number is the invert flag written by LcdPageToTxString.
                    ' It is stripped before conversion, so 0x8003 sets the flag and leaves 3.
                    If SHOWNRLow And &H8000 Then
                        .INVERT_SHOWVALUE = True
                        SHOWNRLow = SHOWNRLow And &H7FFF
                    End If


                    .OBJ_CONTROL = ElementToObject(Asc(DATA(5)), OBJNRLow)
                    .OBJ_SHOW = ElementToObject(Asc(DATA(7)), SHOWNRLow)
                    .FX_WORD = (Asc(DATA(3)) << 8) + Asc(DATA(4))

                    .COLOR_BASE = Asc(DATA(9))
                    .COLOR_BACK_NORMAL = Asc(DATA(10))
                    .COLOR_BACK_HIGHLITE = Asc(DATA(11))
                    .COLOR_TXT = Asc(DATA(12))
                    .COLOR_ON = Asc(DATA(13))
                    .COLOR_OFF = Asc(DATA(14))
                    .MIN_VALUE = Asc(DATA(15))
                    .MAX_VALUE = Asc(DATA(16))
                    .COLOR_BY_SHOWOBJ = Asc(DATA(17))

                    .TEXT = MidReplace0(DATA, 19, 20, True)
                End If
            End With
            ' The record is dropped even when it was skipped, so it still uses up a slot.
            DATA = Mid(DATA, LCD_RX_OBJ_LENGTH + 1)
            RxOBJCount += 1
        End While

        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' LCDpage here is the parameter, not the class's page array. Objects 0..11 are always sent;
    ''' higher slots are sent up to the highest one with a non-zero OBJECT_TYPE, unless
    ''' DMXface.Version is below 5.55.
    ''' </summary>
    Public Function LcdPageToTxString(ByRef LCDpage As ClsLCDpage) As String

        Dim DATAstring As String = ""
        Dim BUFFER As String = ""
        Dim MAX_LCDOBJ As Integer = 11    ' stop at 11 if RX Obj Max = 11 for older DMXface Versions
        ' Example: if only slot 15 is used above 11, MAX_LCDOBJ becomes 15 and 16 records are
        ' sent; if slots 12..23 are all empty it stays 11.
        For i As Integer = LCDpage.maxOBJECTS - 1 To 12 Step -1
            If LCDpage.OBJ(i).OBJECT_TYPE Then
                MAX_LCDOBJ = i
                Exit For
            End If
        Next
        If DMXFACEconsole.DMXface.Version < 5.55F Then MAX_LCDOBJ = 11

        For i As Integer = 0 To MAX_LCDOBJ
            DATAstring = ""
            Dim LCDOBJ As ClsObject = LCDpage.OBJ(i)

            Dim ShowNrHigh, ShowNrLow, TypOfShow As Byte
            Dim ContrNrHigh, ContrNrLow, TypOfContr As Byte

            Call ObjectToElement(LCDOBJ.OBJ_CONTROL, TypOfContr, ContrNrHigh, ContrNrLow)
            Call ObjectToElement(LCDOBJ.OBJ_SHOW, TypOfShow, ShowNrHigh, ShowNrLow)

            ' The invert flag goes into bit 7 of the show high byte and is read back as bit 15.
            If LCDOBJ.INVERT_SHOWVALUE Then ShowNrHigh = ShowNrHigh Or &H80

            DATAstring += Chr(LCDOBJ.OBJECT_TYPE) '         'Objtyp 0
            DATAstring += Chr(ContrNrHigh)
            DATAstring += Chr(ShowNrHigh)
            DATAstring += Chr(LCDOBJ.FX_WORD >> 8)
            DATAstring += Chr(LCDOBJ.FX_WORD And &HFF)
            DATAstring += Chr(TypOfContr)
            DATAstring += Chr(ContrNrLow)
            DATAstring += Chr(TypOfShow)
            DATAstring += Chr(ShowNrLow)
            DATAstring += Chr(LCDOBJ.COLOR_BASE)
            DATAstring += Chr(LCDOBJ.COLOR_BACK_NORMAL)
            DATAstring += Chr(LCDOBJ.COLOR_BACK_HIGHLITE)
            DATAstring += Chr(LCDOBJ.COLOR_TXT)
            DATAstring += Chr(LCDOBJ.COLOR_ON)
            DATAstring += Chr(LCDOBJ.COLOR_OFF)
            DATAstring += Chr(LCDOBJ.MIN_VALUE)
            DATAstring += Chr(LCDOBJ.MAX_VALUE)
            DATAstring += Chr(LCDOBJ.COLOR_BY_SHOWOBJ)

            ' Index 18 is a zero separator, followed by at most 20 text characters; padding with
            ' zeros makes the record exactly 40 characters.
            DATAstring += Chr(0)
            DATAstring += Mid(LCDOBJ.TEXT, 1, 20)
            DATAstring = DATAstring.PadRight(LCD_RX_OBJ_LENGTH, Chr(0))
            BUFFER += DATAstring
        Next

        ' The extended form is a fixed block: the records padded to 1022 characters, plus the
        ' record byte count with the high byte first. Example: 16 records are 640 characters,
        ' giving the trailer Chr(2) Chr(128) and a total of 1024. Twelve records return just their
        ' 480 characters.
        If MAX_LCDOBJ > 11 Then
            BUFFER = BUFFER.PadRight(1022, Chr(0))
            Dim DataSize As Integer = (MAX_LCDOBJ + 1) * LCD_RX_OBJ_LENGTH
            BUFFER += Chr(DataSize >> 8)
            BUFFER += Chr(DataSize And &HFF)
        End If
        Return BUFFER
    End Function


    ''' <summary>
    ''' Subtracts 1 from the 1-based number and adds a base that depends on the type. A number of 0
    ''' or less, NOT_SET or an unknown type gives &amp;HFFFF. Example: OUTPORT 5 gives &amp;H7004.
    ''' </summary>
    Private Function ElementToObject(ByVal ELEMENTtype As ElementsOld, ByVal NumberBase1 As Integer) As UInt16

        Select Case ELEMENTtype
            Case ElementsOld.NOT_SET
                Return &HFFFF
            Case ElementsOld.SCENE '  SCENE
                If NumberBase1 <= 0 Then Return &HFFFF
                Return CType(NumberBase1 - 1, UInt16)
            Case ElementsOld.DMX_CHANNEL '             ; DMX_CHANNEL
                ' >> OLD STA_DATA: control DMX CH 0 (1..512)
                If NumberBase1 <= 0 Then Return &HFFFF
                Return CType(NumberBase1 - 1, UInt16) + &H2000S ' DMX channel Address Base0
            Case ElementsOld.PROGRAM '           ; PROGRAM
                ' >> OLD STA_DATA : Offset Base1 ( DMXADR
                If NumberBase1 <= 0 Then Return &HFFFF
                ' Shift binds looser than subtraction, so this is (number - 1) << 4, which spaces
                ' programs 16 apart: PROGRAM 3 gives &H1020.
                Return CType(NumberBase1 - 1 << 4, UInt16) + &H1000US
            Case ElementsOld.OUTPORT '                ; OUTPORT
                If NumberBase1 <= 0 Then Return &HFFFF
                Return CType(NumberBase1 - 1, UInt16) + &H7000S
            Case ElementsOld.INPORT '               ; INPORT
                If NumberBase1 <= 0 Then Return &HFFFF
                Return CType(NumberBase1 - 1 + &H8000, UInt16)
            Case ElementsOld.TRIGGER '           ; TRIGGER
                If NumberBase1 <= 0 Then Return &HFFFF
                Return CType(NumberBase1 - 1, UInt16) + &H6000S
            Case ElementsOld.BUSPORT         '            ; BUSPORT
                If NumberBase1 <= 0 Then Return &HFFFF
                Return CType(NumberBase1 - 25 + &H8800, UInt16)
            Case ElementsOld.SEQUENZ                       ' SEQ
                If NumberBase1 <= 0 Then Return &HFFFF
                Return CType(NumberBase1 - 1, UInt16) + &H5000S
            Case ElementsOld.LCD_PAGE                     ' LCD_PAGE
                ' LCD pages count from 0, so 0 is accepted and maps to &HB000.
                If NumberBase1 < 0 Then Return &HFFFF
                Return CType(NumberBase1 + &HB000, UInt16)
            Case ElementsOld.TIMEDATE ' TIMEDATE
                If NumberBase1 <= 0 Then Return &HFFFF
                Return CType(NumberBase1 - 1 + &HF0C0, UInt16)
            Case ElementsOld.CHAR_BUFFER ' ; BUFFERS
                If NumberBase1 <= 0 Then Return &HFFFF
                Return CType(NumberBase1 - 1 + &HA000, UInt16)
            Case Else
                Return &HFFFF
        End Select

    End Function

    ''' <summary>
    ''' Reverse of ElementToObject: TYPEofOBJECT picks the range, the base is subtracted and the
    ''' element's numbering restored, and the result is then split into two bytes. Example:
    ''' &amp;H1020 gives PROGRAM with (&amp;H20 &gt;&gt; 4) + 1 = 3.
    ''' </summary>
    Private Sub ObjectToElement(ByVal OBJNR As UInt16,
                                ByRef Element As ElementsOld,
                                ByRef NrHigh As Byte,
                                ByRef NrLow As Byte)
        Dim NrBase0 As UInt16

        Select Case OBJNR
            Case &HFFE, &HFFF, &HFFFF
                Element = ElementsOld.NOT_SET
                NrHigh = 0
                NrLow = 0
                Exit Sub
        End Select

        Select Case TYPEofOBJECT(OBJNR, 0)
            Case ObjectNr.SCENE  ' SCENE
                Element = ElementsOld.SCENE ' SCENE
                NrBase0 = (OBJNR - &H0S) + 1
            Case ObjectNr.DMXOUT '           ; DMX_CHANNEL
                Element = ElementsOld.DMX_CHANNEL '  DMX_CHANNEL
                NrBase0 = (OBJNR - &H2000S) + 1 ' DMX channel Address Base0
            Case ObjectNr.PROGRAM '     ; PROGRAM
                Element = ElementsOld.PROGRAM  '  ; PROGRAM
                NrBase0 = (OBJNR - &H1000S)
                NrBase0 >>= 4
                NrBase0 += 1
            Case ObjectNr.OUTPORT '      ; OUTPORT
                Element = ElementsOld.OUTPORT '   ; OUTPORT
                NrBase0 = (OBJNR - &H7000S) + 1
            Case ObjectNr.PORTS  '     ; INPORT
                Element = ElementsOld.INPORT '  INPORT
                NrBase0 = (OBJNR - &H8000) + 1
            ' Both the &H8000 and the &H8200 ranges come out as INPORT, so passing the result back
            ' through ElementToObject gives the &H8000-based number.
            Case ObjectNr.INPORT_AD
                Element = ElementsOld.INPORT '  INPORT
                NrBase0 = (OBJNR - &H8200) + 1
            Case ObjectNr.TRIGGER '           ; TRIGGER
                Element = ElementsOld.TRIGGER
                NrBase0 = (OBJNR - &H6000S) + 1
            Case ObjectNr.BUSPORT '         ; BUSPORT
                Element = ElementsOld.BUSPORT
                NrBase0 = (OBJNR - &H8800) + 25
            Case ObjectNr.BUSPORT_AD '      ; BUSPORT
                Element = ElementsOld.BUSPORT
                NrBase0 = (OBJNR - &H8A00) + 25
            Case ObjectNr.SEQUENCE
                Element = ElementsOld.SEQUENZ                       ' SEQ
                NrBase0 = (OBJNR - &H5000S) + 1
            Case ObjectNr.LCDPAGE
                Element = ElementsOld.LCD_PAGE                     ' LCD_PAGE
                NrBase0 = (OBJNR - &HB000)
            Case ObjectNr.BUFFERS
                Element = ElementsOld.CHAR_BUFFER ' ; BUFFERS
                NrBase0 = (OBJNR - &HA000) + 1
            Case ObjectNr.TIMEFORMAT
                Element = ElementsOld.TIMEDATE ' TIMEDATE
                NrBase0 = (OBJNR - &HF0C0) + 1
            ' NrBase0 is still 0 here, so the split below also gives zeros.
            Case Else
                Element = ElementsOld.NOT_SET
                NrHigh = 0
                NrLow = 0
        End Select

        NrHigh = CByte(NrBase0 >> 8)
        NrLow = CByte(NrBase0 And 255)

    End Sub
End Class
