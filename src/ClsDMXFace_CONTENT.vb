''' <summary>
''' Holds one bus device's address, name, availability, load and reload flags and its element
''' descriptions; the constructor runs INITIALIZE, which resets everything to the unloaded defaults.
''' </summary>
Public Class ClsDMXFace_CONTENT

    Public Property RELOADcontent As Boolean

    Public Property CONTENTloaded As Boolean
    Public Property BUSADDRESS As Integer

    Public Property IS_AVAILABLE As Boolean
    Public Property BUS_NAME As String

    Public ELEMENT() As _ELEMENT_DESC

    Public Structure _ELEMENT_DESC
        Public ELEM_TYPE As ElementsOld
        Public ELEM_NR As Integer
        Public ELEM_DISP As ElementDisplayOld
        Public ELEM_NAME As String
    End Structure

    Public Sub New()
        INITIALIZE()
    End Sub

    Public Sub INITIALIZE()
        RELOADcontent = False
        CONTENTloaded = False
        BUSADDRESS = -1
        BUS_NAME = ""
        IS_AVAILABLE = False
        ' ReDim to -1 leaves an empty array with Length 0, not Nothing.
        ReDim ELEMENT(-1)
    End Sub

End Class
