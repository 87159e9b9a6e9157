''' <summary>
''' Holds a timeline of 256 entries, each an event time and two called objects, and converts it to
''' and from a wire form of 4 characters per entry. Initialize fills every entry with time
''' UShort.MaxValue and no objects, so SORTIEREN, which orders by time, leaves unused entries after
''' used ones. TimelineFromRxString and TimelineToTxString share one layout: time high byte, time
''' low byte, then each object as an old call code through DMXfaceLIB. HasChanged is set by a reset,
''' by parsing and by any successful replacement.
''' </summary>
Public Class ClsTIMELINE

    Public HasChanged As Boolean
    Public myINDEX As Integer

    ''' <summary>
    ''' Fixed at 256 entries; the sort, the default send range and the receive limit all follow its
    ''' length.
    ''' </summary>
    Public ENTRY(0 To 255) As TIMELINE_ENTRY
    Public Text As String

    '____________________________________________________
    Public Sub Initialize(Optional ByVal newINDEX As Integer = -1)
        HasChanged = True
        If newINDEX >= 0 Then myINDEX = newINDEX
        Text = ""
        ReDim ENTRY(255)
        For cntr As Integer = 0 To ENTRY.Count - 1
            ENTRY(cntr).INITIALIZE()
        Next
    End Sub


    '____________________________________________________
    Public Structure TIMELINE_ENTRY
        Public EVENT_TIME As Integer
        Public CALL_OBJECTS0 As ObjectNr
        Public CALL_OBJECTS1 As ObjectNr

        Public Sub INITIALIZE()
            CALL_OBJECTS0 = ObjectNr.NOTHNG
            CALL_OBJECTS1 = ObjectNr.NOTHNG
            ' 65535 is larger than any 16-bit time, so empty entries end up last after sorting.
            EVENT_TIME = UShort.MaxValue
        End Sub
    End Structure


    '____________________________________________________
    Public Sub SORTIEREN() ' call by worker
        Dim iTempTime As Integer
        Dim cINDEX As Integer
        Dim DreheNoch As Boolean
        ' A bubble sort on EVENT_TIME that ends early after a pass with no swap; only strictly
        ' larger times move, so entries with equal times keep their order.
        For P As Integer = 0 To ENTRY.Count
            DreheNoch = False
            For cINDEX = 0 To ENTRY.Count - 2
                If ENTRY(cINDEX).EVENT_TIME > ENTRY(cINDEX + 1).EVENT_TIME Then
                    ' The time and both objects move together, and the ObjectNr values pass
                    ' through the Integer temporary.
                    iTempTime = ENTRY(cINDEX).EVENT_TIME
                    ENTRY(cINDEX).EVENT_TIME = ENTRY(cINDEX + 1).EVENT_TIME
                    ENTRY(cINDEX + 1).EVENT_TIME = iTempTime
                    'swap ENTRY1
                    iTempTime = ENTRY(cINDEX).CALL_OBJECTS0
                    ENTRY(cINDEX).CALL_OBJECTS0 = ENTRY(cINDEX + 1).CALL_OBJECTS0
                    ENTRY(cINDEX + 1).CALL_OBJECTS0 = iTempTime
                    iTempTime = ENTRY(cINDEX).CALL_OBJECTS1
                    ENTRY(cINDEX).CALL_OBJECTS1 = ENTRY(cINDEX + 1).CALL_OBJECTS1
                    ENTRY(cINDEX + 1).CALL_OBJECTS1 = iTempTime
                    DreheNoch = True
                End If
            Next
            If Not DreheNoch Then Exit For
        Next
    End Sub


    '____________________________________________________
    Public Function TimelineToTxString(Optional ByVal STARTINDEX As Integer = 0, _
                                       Optional ByVal ENDINDEX As Integer = -1) As String
        ' Both indices are inclusive; by default all 256 entries go out as 1024 characters.
        If ENDINDEX < 0 Then ENDINDEX = ENTRY.Length - 1

        Dim IDX As Integer
        Dim retSTR As String = ""

        For IDX = STARTINDEX To ENDINDEX
            retSTR &= Chr(ENTRY(IDX).EVENT_TIME >> 8) & Chr(ENTRY(IDX).EVENT_TIME And 255)
            retSTR &= Chr(DMXfaceLIB.OBJECTtoCALLold(ENTRY(IDX).CALL_OBJECTS0, 0))
            retSTR &= Chr(DMXfaceLIB.OBJECTtoCALLold(ENTRY(IDX).CALL_OBJECTS1, 0))
        Next
        Return retSTR
    End Function


    '____________________________________________________
    Public Sub TimelineFromRxString(ByVal INDATA As String)
        Dim ENT As Integer = 0
        Dim cntr As Integer = 0
        ' Reads only complete 4-character groups, up to 256 entries: 10 characters fill entries 0
        ' and 1, and the last 2 are ignored. Entries beyond the data keep their old values.
        While cntr + 3 < INDATA.Length AndAlso ENT < ENTRY.Length
            ENTRY(ENT).EVENT_TIME = (Asc(INDATA.Chars(cntr)) * 256) + Asc(INDATA.Chars(cntr + 1))
            ENTRY(ENT).CALL_OBJECTS0 = DMXfaceLIB.CallOldToObject(Asc(INDATA.Chars(cntr + 2)), ObjectNr.NOTHNG)
            ENTRY(ENT).CALL_OBJECTS1 = DMXfaceLIB.CallOldToObject(Asc(INDATA.Chars(cntr + 3)), ObjectNr.NOTHNG)
            cntr += 4
            ENT += 1
        End While
        HasChanged = True
    End Sub


    '____________________________________________________
    Public Function REPLACE_OBJECT(ByVal OldObject As UShort, ByVal NewObject As UShort) As Boolean
        'replaces any existing oldOBJECT by newOBJECT
        'returns true if any object was replaced
        Dim retBOOL As Boolean = False
        ' One entry can match in both slots, and each match is replaced.
        For cntr As Integer = 0 To ENTRY.Count - 1
            If ENTRY(cntr).CALL_OBJECTS0 = OldObject Then
                ENTRY(cntr).CALL_OBJECTS0 = NewObject
                retBOOL = True
            End If
            If ENTRY(cntr).CALL_OBJECTS1 = OldObject Then
                ENTRY(cntr).CALL_OBJECTS1 = NewObject
                retBOOL = True
            End If
        Next
        If retBOOL Then HasChanged = True
        Return retBOOL
    End Function

End Class
