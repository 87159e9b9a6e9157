Public Class ClsDMXchannel
    Public MyIndex As Integer   'Own index
    '
    Public TEXT As String       'channel name
    Public VALUE As Integer     'Last Value
    '
    ' special flags
    Public SENDFLAG As Boolean  ' used for fade

#Region "INITIALIZE"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' An index below zero, including the default -1, keeps the current MyIndex; only name, value
    ''' and flag are reset.
    ''' </summary>
    Public Sub INITIALIZE(Optional Index As Integer = -1)
        If (Index >= 0) Then MyIndex = Index
        '
        TEXT = ""
        VALUE = 0
        SENDFLAG = False
    End Sub
#End Region

End Class
