''' <summary>
''' Keeps the device setup values in memory, fills them with defaults and re-points references when
''' an object number changes. The constructor calls SET_DEFAULT, so every array exists before any
''' other member runs. REPLACE_OBJECT updates StartObject and TASK_OBJECT without asking. Before it
''' touches RGBstartDMX, OutportToDMX or the serial DMX start values, it asks the user through
''' message boxes. It raises HasChanged only when something was actually changed.
''' </summary>
Public Class ClsSETUP
    ''' <summary>
    ''' Each member is a distinct power of two, so several can be OR-ed together into ChangeBits;
    ''' for example, LedSetup Or Tasks gives 132.
    ''' </summary>
    Public Enum SetupBits
        NoChange = 0
        DMXfaceName = 1
        StartObject = 2
        LedSetup = 4
        BusAddress = 8
        TriggerSetup = 16
        RGBsetup = 32
        OutportToDMX = 64
        Tasks = 128
        SerialPort1 = 256
        SerialPort2 = 512
        ActiveSend = 1024
    End Enum
    Public HasChanged As Boolean
    Public ChangeBits As SetupBits
    '
    Public Const TriggerSetupBit_TIMECOUNT As Integer = 1
    Public Const TriggerSetupBit_AllCalls As Integer = 2
    Public Const TriggerSetupBit_ObjectMode As Integer = 4
    '
    Public Const FadeSetupBit_LOWresolution As Integer = 128
    '
    Public setupLOADED As Boolean
    '
    Public DMXfaceName As String
    '
    Public StartObject As UShort
    '
    Public LEDorange As Integer
    Public LEDgreen As Integer
    Public LEDblue As Integer
    '
    Public BUSaddress As Integer
    '
    Public TriggerSetup As Integer
    '
    Public RGBstartDMX As UShort
    Public RGBclkDIVIDER As Integer
    '
    Public OutportToDMX() As UShort
    '
    Public TASK_TIME() As Integer
    Public TASK_OBJECT() As UShort
    '
    Public SerialPort1_BAUD As Integer
    Public SerialPort1_PARITY As Integer
    Public SerialPort1_MODE As Integer
    Public SerialPort1_DMXSTART As Integer
    Public SerialPort1_DMX_WINDOW As Integer
    Public SerialPort2_BAUD As Integer
    Public SerialPort2_PARITY As Integer
    Public SerialPort2_MODE As Integer
    Public SerialPort2_DMXSTART As Integer
    Public SerialPort2_DMX_WINDOW As Integer
    '
    Public ACTIVE_SEND_MODE
    Public ACTIVE_SEND_ITEM
    Public ACTIVE_SEND_ADR
    '
    Public RTC_DATESTRING As String

#Region "INITIALIZE"
    Public Sub New()
        SET_DEFAULT()
    End Sub
    ''' <summary>
    ''' Calling this with no name keeps the current DMXfaceName, so when New calls it the name stays
    ''' Nothing.
    ''' </summary>
    Public Sub SET_DEFAULT(Optional ByVal NewDMXfaceName As String = Nothing)
        Dim IX As Integer



        HasChanged = True ' because there is no setup loaded

        IX = 0

        setupLOADED = False
        '
        If Not IsNothing(NewDMXfaceName) Then DMXfaceName = NewDMXfaceName
        '
        StartObject = 4094
        LEDorange = 254
        LEDgreen = 255
        LEDblue = 255
        BUSaddress = 0
        TriggerSetup = 0
        RGBstartDMX = 8192
        RGBclkDIVIDER = 0
        ReDim OutportToDMX(7)
        For IX = 0 To 7
            OutportToDMX(IX) = 0
        Next
        SerialPort1_BAUD = 4
        SerialPort1_MODE = 1
        SerialPort1_PARITY = 0
        SerialPort1_DMXSTART = 0
        SerialPort1_DMX_WINDOW = 0
        SerialPort2_BAUD = 4
        SerialPort2_MODE = 0
        SerialPort2_PARITY = 0
        SerialPort2_DMXSTART = 0
        SerialPort2_DMX_WINDOW = 0
        ' There are four task slots: the objects start at 65535 and TASK_TIME is re-created as
        ' four zeros, so both arrays have the same length after a reset.
        TASK_OBJECT = New UShort() {65535, 65535, 65535, 65535}
        ReDim TASK_TIME(3)
        '
        ACTIVE_SEND_ADR = 0
        ACTIVE_SEND_ITEM = 0
        ACTIVE_SEND_MODE = 0
        '
    End Sub
#End Region

#Region "REPLACE_OBJECT"
    ''' <summary>
    ''' Callers can use the return value, or HasChanged, to know whether to save. Answering No in a
    ''' prompt leaves that field unchanged and does not count as a replacement.
    ''' </summary>
    Public Function REPLACE_OBJECT(oldOBJECT As UShort, newOBJECT As UShort) As Boolean
        '/ <summary>
        '/ Check if 'oldOBJECT' is used in Setup and replace by 'newOBJECT'
        '/ </summary>
        '/ <returns>True if replaced</returns>

        ' replace as the outputs
        Dim IX As Integer
        Dim I1 As UShort
        Dim I2 As Integer
        Dim ANSWER As MsgBoxResult
        Dim REPLACED As Boolean = False
        Dim OPORT As Integer

        ' replace all started object for faders
        If (StartObject = oldOBJECT) Then
            StartObject = newOBJECT
            REPLACED = True
        End If

        For IX = 0 To TASK_OBJECT.Length - 1
            If (TASK_OBJECT(IX) = oldOBJECT) Then
                TASK_OBJECT(IX) = newOBJECT
                REPLACED = True
            End If
        Next
        '
        If (RGBstartDMX = oldOBJECT) Then
            ' Unlike StartObject and the tasks, this field changes only after the user confirms.
            ANSWER = MsgBox("Should I also change the value in the setup 'RGB outputs PWM - DMX address'", MsgBoxStyle.YesNo)
            If (ANSWER = MsgBoxResult.Yes) Then
                RGBstartDMX = newOBJECT
                REPLACED = True
            End If
        End If

        ' replace DMX ouput
        I1 = oldOBJECT
        ' The port-numbered fields below are checked only when TYPEofOBJECT classifies oldOBJECT
        ' as DMXOUT.
        If (DMXfaceLIB.TYPEofOBJECT(I1, I2) = ObjectNr.DMXOUT) Then
            ' --- oldObject is a DMX output;
            OPORT = CUShort(oldOBJECT - 8192) + 1
            ' Both objects become 1-based numbers by subtracting 8192 and adding 1; for example,
            ' oldOBJECT 8200 gives OPORT 9.
            I1 = CUShort(newOBJECT - 8192) + 1
            '
            For IX = 0 To OutportToDMX.Length - 1
                ' Only the low 15 bits are compared, and bit 15 (32768) is kept as it was on
                ' replace; for example, 32777 matches OPORT 9 and, with a new value of 12, becomes
                ' 32780.
                If ((OutportToDMX(IX) And 32767) = OPORT) Then
                    ANSWER = MsgBox("Should I also change the value in the setup 'Control Outport " & IX + 1.ToString & " by DMX'", MsgBoxStyle.YesNo)
                    If (ANSWER = MsgBoxResult.Yes) Then
                        OutportToDMX(IX) = (OutportToDMX(IX) And 32768) + I1
                        REPLACED = True
                    End If
                End If
            Next
            '
            If SerialPort1_DMXSTART = OPORT Then
                ' The serial DMX start values use the same 1-based numbering as OPORT, so they are
                ' compared with it directly.
                ANSWER = MsgBox("Should I also change the value in the setup 'Serial PORT 1 setup , DMX start'", MsgBoxStyle.YesNo)
                If (ANSWER = MsgBoxResult.Yes) Then
                    SerialPort1_DMXSTART = I1
                    REPLACED = True
                End If
            End If
            If SerialPort2_DMXSTART = OPORT Then
                ANSWER = MsgBox("Should I also change the value in the setup 'Serial PORT 2 setup , DMX start'", MsgBoxStyle.YesNo)
                If (ANSWER = MsgBoxResult.Yes) Then
                    SerialPort2_DMXSTART = I1
                    REPLACED = True
                End If
            End If
        End If
        '
        If REPLACED Then HasChanged = True
        Return (REPLACED)
    End Function
#End Region

End Class
