''' <summary>
''' Holds one 128-character table record and converts it to and from its wire form: a function byte,
''' a 20-character name, the KOMMAS byte, three 8-character texts, 16 object slots and five
''' 10-character value/text entries. TableFromRxString resets everything through INITIALIZE, reads
''' each field from its fixed offset, and decodes the object slots with ChannelsToObject.
''' TableToString writes the same layout with each object as two big-endian bytes. TableToOldString
''' writes the slots in the letter-coded form built by ObjectsToOldString. UShort.MaxValue marks an
''' empty object slot throughout.
''' </summary>
Public Class ClsTABLE 'uses 128 Bytes

    ''' <summary>
    ''' Character offsets inside the 128-character record: each field ends where the next begins,
    ''' and the five 10-character entries starting at 78 end at 127.
    ''' </summary>
    Private Const POS_FUNCTION As Integer = 0
    Private Const POS_NAME As Integer = 1
    Private Const POS_KOMMA As Integer = 21
    Private Const POS_UNIT As Integer = 22
    Private Const POS_LOW As Integer = 30
    Private Const POS_HIGH As Integer = 38
    Private Const POS_OBJECTS As Integer = 46
    Private Const POS_TBL0 As Integer = 78
    Private Const POS_TBL1 As Integer = 88
    Private Const POS_TBL2 As Integer = 98
    Private Const POS_TBL3 As Integer = 108
    Private Const POS_TBL4 As Integer = 118
    Private Const TBL_WORD As Integer = 0
    Private Const TBL_STRNG As Integer = 2


    Public HasChanged As Boolean
    Public MyIndex As Integer

    Public FUNKTION As Byte
    Public TEXT As String
    Public KOMMAS As Byte
    Public UNIT As String
    Public highRESPONSE As String
    Public lowRESPONSE As String
    Public OBJ_ADDED() As UShort
    Public TABELLE() As ClsENTRY


    ''' <summary>
    ''' One value/text entry stored as 10 characters: WERT as two bytes, then TEXT padded to 8.
    ''' </summary>
    Public Structure ClsENTRY
        Public USED As Boolean
        Public WERT As Integer
        Public TEXT As String
        '____________________________________________________
        Public Sub INITIALIZE()
            USED = False
            WERT = 0
            TEXT = ""
        End Sub
        Public Sub CREATEbySTRING(ByVal txtDATEN As String) 'as Onput recieves 10 chars without a jump at all
            ' Fewer than 10 characters, or a first character of code 255 (which READtoSTRING
            ' writes for an unused entry), leaves the entry reset.
            If txtDATEN.Length < 10 Or Asc(txtDATEN.Chars(0)) = 255 Then
                INITIALIZE()
                Exit Sub
            End If
            USED = True
            ' The first two characters are WERT's high byte then its low byte, so codes 1 and 44
            ' give 300.
            WERT = (Asc(txtDATEN.Chars(0)) * 256) + Asc(txtDATEN.Chars(1))
            TEXT = DMXfaceLIB.MidReplace0(txtDATEN, 2, 8, False)
        End Sub
        Public Function READtoSTRING() As String
            ' Ten Chr(255) characters mark an unused entry, so CREATEbySTRING resets it when the
            ' string is read back.
            If Not USED Then Return New String(Chr(255), 10)
            Return Chr(WERT >> 8) & Chr(WERT And 255) & TEXT.PadRight(8, Chr(0))
        End Function '(10 chars)

    End Structure


    '____________________________________________________
    Public Sub INITIALIZE(Optional ByVal Index As Integer = -1)
        ' A negative Index keeps the current MyIndex, which lets TableFromRxString clear the
        ' content without losing the table's position.
        If Index >= 0 Then MyIndex = Index

        HasChanged = True
        FUNKTION = 0
        KOMMAS = 0
        TEXT = ""
        ReDim OBJ_ADDED(15)
        For cntr As Integer = 0 To OBJ_ADDED.Length - 1
            OBJ_ADDED(cntr) = UShort.MaxValue
        Next
        UNIT = ""
        highRESPONSE = ""
        lowRESPONSE = ""
        ReDim TABELLE(4)
        For cntr As Integer = 0 To 4
            TABELLE(cntr).INITIALIZE()
        Next
    End Sub


    '____________________________________________________
    Public Sub TableFromRxString(ByVal TBLdata As String)
        HasChanged = True
        INITIALIZE(-1)
        ' Shorter input leaves the table just as INITIALIZE made it.
        If TBLdata.Length < 128 Then Exit Sub

        FUNKTION = Asc(TBLdata.Chars(POS_FUNCTION))
        ' Only function values 1 and 2 are accepted; anything else, including 0, leaves the table
        ' reset.
        If FUNKTION <= 0 Or FUNKTION > 2 Then
            INITIALIZE(-1)
            Exit Sub
        End If

        TEXT = DMXfaceLIB.MidReplace0(TBLdata, POS_NAME, 20, False)
        KOMMAS = Asc(TBLdata.Chars(POS_KOMMA))
        UNIT = DMXfaceLIB.MidReplace0(TBLdata, POS_UNIT, 8, False)
        lowRESPONSE = DMXfaceLIB.MidReplace0(TBLdata, POS_LOW, 8, False)
        highRESPONSE = DMXfaceLIB.MidReplace0(TBLdata, POS_HIGH, 8, False)
        ' The 32 object characters become bytes through the current ANSI code page, the same one
        ' Asc and Chr use, so codes above 127 come back as the values that were written.
        Dim CHANNELS() As Byte = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(TBLdata.ToCharArray, POS_OBJECTS, 32)
        ChannelsToObject(CHANNELS)

        ' Mid counts from 1, hence the +1 on each 0-based offset.
        TABELLE(0).CREATEbySTRING(Mid(TBLdata, POS_TBL0 + 1, 10))
        TABELLE(1).CREATEbySTRING(Mid(TBLdata, POS_TBL1 + 1, 10))
        TABELLE(2).CREATEbySTRING(Mid(TBLdata, POS_TBL2 + 1, 10))
        TABELLE(3).CREATEbySTRING(Mid(TBLdata, POS_TBL3 + 1, 10))
        TABELLE(4).CREATEbySTRING(Mid(TBLdata, POS_TBL4 + 1, 10))
    End Sub


    '____________________________________________________
    Public Function TableToOldString() As String 'converts outgoing FILE string
        Dim retSTR As String

        retSTR = Chr(FUNKTION)
        retSTR &= TEXT.PadRight(20, Chr(0))
        retSTR &= Chr(KOMMAS)
        retSTR &= UNIT.PadRight(8, Chr(0))
        retSTR &= lowRESPONSE.PadRight(8, Chr(0))
        retSTR &= highRESPONSE.PadRight(8, Chr(0))
        ' The object slots go out letter-coded by ObjectsToOldString instead of as raw numbers.
        retSTR &= ObjectsToOldString()

        For cntr As Integer = 0 To 4
            retSTR &= TABELLE(cntr).READtoSTRING()
        Next
        Return retSTR
    End Function


    '____________________________________________________
    Public Function TableToString() As String 'converts outgoing FILE string
        Dim retSTR As String

        retSTR = Chr(FUNKTION)
        retSTR &= TEXT.PadRight(20, Chr(0))
        retSTR &= Chr(KOMMAS)
        retSTR &= UNIT.PadRight(8, Chr(0))
        retSTR &= lowRESPONSE.PadRight(8, Chr(0))
        retSTR &= highRESPONSE.PadRight(8, Chr(0))
        ' Each slot is two characters, high byte first, so object 8448 gives codes 33 and 0, and
        ' an empty slot gives two Chr(255).
        For cntr As Integer = 0 To 15
            retSTR &= Chr(OBJ_ADDED(cntr) >> 8)
            retSTR &= Chr(OBJ_ADDED(cntr) And &HFF)
        Next

        For cntr As Integer = 0 To 4
            retSTR &= TABELLE(cntr).READtoSTRING()
        Next
        Return retSTR
    End Function


    '____________________________________________________
    Private Sub ChannelsToObject(ByVal CHANNELS() As Byte)
        ' Each slot reads two bytes, either a letter with a 1-based channel or a raw big-endian
        ' object number; slots with no bytes left stay empty.
        ReDim OBJ_ADDED(15)
        For cntr As Integer = 0 To 15
            Dim NrPos As Integer = cntr << 1
            If CHANNELS.Length > NrPos + 1 Then
                Select Case CHANNELS(NrPos)
                    Case Asc("D")
                        ' D, E and F each cover 255 channels from base 8192: D1 gives 8192, E1
                        ' gives 8447, F1 gives 8702 and F255 gives 8956.
                        OBJ_ADDED(cntr) = 8192 + CHANNELS(NrPos + 1) - 1
                    Case Asc("E")
                        OBJ_ADDED(cntr) = 8192 + CHANNELS(NrPos + 1) + 254
                    Case Asc("F")
                        OBJ_ADDED(cntr) = 8192 + CHANNELS(NrPos + 1) + 509
                    Case Asc("I")
                        ' The 1-based port number is made 0-based before
                        ' DMXfaceLIB.PortOldToObject converts it.
                        OBJ_ADDED(cntr) = DMXfaceLIB.PortOldToObject(CHANNELS(NrPos + 1) - 1S, True)
                    Case Else
                        Dim kkk As Integer = CHANNELS(NrPos)
                        kkk = (kkk << 8) + CHANNELS(NrPos + 1)
                        ' Two zero bytes read back as empty; ObjectsToOldString writes these for
                        ' slots it does not letter-code.
                        If kkk = 0 Then
                            OBJ_ADDED(cntr) = &HFFFFUS
                        Else
                            OBJ_ADDED(cntr) = kkk
                        End If
                End Select
            Else
                OBJ_ADDED(cntr) = &HFFFFUS
            End If
        Next
    End Sub


    '____________________________________________________
    Private Function ObjectsToOldString() As String
        Dim retSTR As String = ""
        For cntr As Integer = 0 To 15
            ' Reverses ChannelsToObject's letter coding for input-port and DMX-output objects, and
            ' other types become two Chr(0).
            Select Case DMXfaceLIB.TYPEofOBJECT(OBJ_ADDED(cntr), 0)
                Case ObjectNr.INPORT_AD, ObjectNr.BUSPORT_AD
                    retSTR &= "I" & Chr(DMXfaceLIB.ObjectToPortOld(OBJ_ADDED(cntr)) + 1)
                Case ObjectNr.DMXOUT
                    ' Converts the object to a 1-based channel and picks the letter by range:
                    ' object 8448 gives 257, so E with code 2.
                    Dim kkk As UShort = OBJ_ADDED(cntr) - 8192UI
                    kkk += 1
                    Select Case kkk
                        Case 1 To 255
                            retSTR &= "D" & Chr(kkk)
                        Case 256 To &H1FEUS
                            retSTR &= "E" & Chr(kkk - 255UI)
                        Case 511UI To 765
                            retSTR &= "F" & Chr(kkk - 510UI)
                    End Select
                Case Else
                    retSTR &= vbNullChar & vbNullChar
            End Select
        Next
        Return retSTR
    End Function


    ' B166 TABLE related
    Public Function REPLACE_OBJECT(ByVal oldOBJECT As UShort, ByVal newOBJECT As UShort) As Boolean
        'replaces any existing oldOBJECT by newOBJECT
        'returns true if any object was replaced
        Dim retBOOL As Boolean = False
        ' Every matching slot is replaced, not just the first, and HasChanged is left as it is.
        For cntr As Integer = 0 To OBJ_ADDED.Count - 1
            If OBJ_ADDED(cntr) = oldOBJECT Then
                OBJ_ADDED(cntr) = newOBJECT
                retBOOL = True
            End If
        Next
        Return retBOOL
    End Function
End Class
