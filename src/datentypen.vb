''' <summary>
''' Three structures each hold a growable array: a device's channel functions, a group's member
''' device names, and a patch channel's DMX channel numbers. INITIALIZE must run before any ADD
''' method, because it turns the array from Nothing into an empty array whose Count is zero.
''' </summary>
Public Structure StrDMXdevice           'Führungsfunktionen (Fader, ..) aller DMX-Geräte
    Dim DEVICEname As String            '--> Führungsfunktion Gerätename
    Dim FIXTUREname As String           '--> Führungsfunktion Typbezeichnung des Gerätes (z.B. Dimmer, RGB, Stroboskop,...)
    Dim CHANNELfunction() As String
    Dim DMXstartCHANNEL As Integer
    Dim SELECTEDchannels As Integer     '--> SelectBit --> Flag für selektierte Kanäle

    Public Sub INITIALIZE()
        ' Assigning Nothing to an Integer gives 0, so the start channel and the selection flag
        ' both reset to zero.
        DMXstartCHANNEL = Nothing
        DEVICEname = ""
        FIXTUREname = ""
        ' An upper bound of -1 makes a zero-length array, so the first ADDchannel writes to index
        ' 0.
        ReDim Me.CHANNELfunction(-1)
        SELECTEDchannels = Nothing
    End Sub

    Public Sub ADDchannel(ByVal FUNKTION As String)
        ' With two functions stored, Count is 2, so ReDim Preserve grows the array to upper bound
        ' 2 (three slots) and the new function lands at index 2.
        ReDim Preserve Me.CHANNELfunction(Me.CHANNELfunction.Count)
        Me.CHANNELfunction(Me.CHANNELfunction.Count - 1) = FUNKTION
    End Sub

End Structure

Public Structure StrDMXdeviceGROUP         'Führungsfunktionen (Fader, ..) für Geräte-gruppen
    Dim GROUPname As String
    Dim MEMBERS() As String

    Public Sub INITIALIZE()
        GROUPname = ""
        ReDim Me.MEMBERS(-1)
    End Sub
    Public Sub ADDMEMBER(ByVal DEVICENAME As String)
        ' This grows the array in the same way as ADDchannel, so members stay in the order they
        ' were added.
        ReDim Preserve Me.MEMBERS(Me.MEMBERS.Count)
        Me.MEMBERS(Me.MEMBERS.Count - 1) = DEVICENAME
    End Sub
End Structure


Public Structure StrPATCHchannels
    Dim PATCHchannelNAME As String
    Dim PATCHchannelTOdmx() As Integer

    Public Sub INITIALIZE()
        PATCHchannelNAME = ""
        ReDim Me.PATCHchannelTOdmx(-1)
    End Sub

    Public Sub ADDchannel(ByVal CHnumber As Integer)
        ' Channel numbers are appended in call order, and duplicates are stored again.
        ReDim Preserve Me.PATCHchannelTOdmx(Me.PATCHchannelTOdmx.Count)
        Me.PATCHchannelTOdmx(Me.PATCHchannelTOdmx.Count - 1) = CHnumber
    End Sub
End Structure
