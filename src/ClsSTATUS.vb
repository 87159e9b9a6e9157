''' <summary>
''' Holds runtime flags and last-scene counters. New calls INITALIZE, which clears them and sets
''' DMX_MASTER to 255. DMXreadNOTavailable is not reset there and keeps its value across INITALIZE
''' calls.
''' </summary>
Public Class ClsSTATUS
    Public DMXreadMODE As Boolean
    Public DMXreadNOTavailable As Boolean
    Public TIMERblock As Boolean
    Public ERRinnerLOOP As Boolean
    Public ERRflashWRITE As Boolean
    '
    Public LAST_SCENE_TRIG As Integer
    Public LAST_SCENE_TMR As Integer
    Public LAST_SCENE_PG As Integer
    Public TIMER_STATUS As Integer
    Public DMX_MASTER As Integer

    Public Sub New()
        INITALIZE()
    End Sub
    Public Sub INITALIZE()
        DMXreadMODE = False
        TIMERblock = False
        ERRinnerLOOP = False
        ERRflashWRITE = False
        LAST_SCENE_TRIG = 0
        LAST_SCENE_TMR = 0
        LAST_SCENE_PG = 0
        TIMER_STATUS = 0
        DMX_MASTER = 255
    End Sub
End Class
