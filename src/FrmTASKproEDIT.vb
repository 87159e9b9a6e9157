' Edits the four timed task slots of the device setup, where each slot pairs a program object with
' a repeat time. The constructor builds one row of controls per slot, and showing the form loads
' the tasks and fills those rows. Saving records an undo entry, turns each row's text back into an
' object and a time fitted to the firmware's time unit, writes the tasks, raises TASKsetupSAVED
' and disposes the form.
Option Explicit On
Imports System.Windows.Forms
Imports VelvaLin.DMXFACEconsole

Public Class FrmTASKproEDIT
    Const OFFSET = 30

    ''' <summary>
    ''' Four rows, indexes 0 to 3, are created in New, so SHOW_TASKS can only run after
    ''' construction.
    ''' </summary>
    Dim lbNR(3) As Label
    Dim txtPROG(3) As TextBox
    Dim txtTIME(3) As TextBox
    Dim lbREF As Label
    Public Event TASKsetupSAVED()

    Private Sub FrmTASKproEDIT_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The rows are filled only when loading returns 0; on any other result they stay empty.
        If DMXFACEconsole.DMXface.LOAD_TASKS(DMXFACEconsole.DMXface.SETUP) = 0 Then SHOW_TASKS()
    End Sub

    Public Sub SHOW_TASKS()
        For i As Int32 = 0 To 3
            ' &HFFFF marks an unused slot, which is shown as "OFF" with no time.
            If DMXFACEconsole.DMXface.SETUP.TASK_OBJECT(i) = &HFFFF Then
                txtPROG(i).Text = "OFF"
                txtTIME(i).Text = ""
            Else
                txtPROG(i).Text = OBJECTtoTEXT(DMXFACEconsole.DMXface.SETUP.TASK_OBJECT(i), False, "", False)
                ' Times under one second are shown in msec; larger ones are shown in seconds, so
                ' 2500 becomes "2.5 Sec.", which the save parser reads back as 2500.
                If DMXFACEconsole.DMXface.SETUP.TASK_TIME(i) < 1000 Then
                    txtTIME(i).Text = DMXFACEconsole.DMXface.SETUP.TASK_TIME(i) & " msec."
                Else
                    txtTIME(i).Text = DMXFACEconsole.DMXface.SETUP.TASK_TIME(i) / 1000 & " Sec."
                End If
            End If
        Next
    End Sub

    Private Sub CmdCLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCLOSE.Click
        Me.Dispose()
    End Sub

    Private Sub CmdSAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSAVE.Click
        Dim bits As ClsSETUP.SetupBits
        ' Save Undo information:
        bits = DMXFACEconsole.DMXface.SETUP.ChangeBits
        ' ChangeBits is set to Tasks only while the undo entry is added, and the caller's bits are
        ' put back afterwards.
        DMXFACEconsole.DMXface.SETUP.ChangeBits = ClsSETUP.SetupBits.Tasks
        UNDO_Add(ObjectNr.TASKS, " Change of ")
        DMXFACEconsole.DMXface.SETUP.ChangeBits = bits

        Dim iTime As Integer
        Dim oObject As UShort
        Dim uTime As Integer = 50 ' unit at firmwares before V5.14 = time (50 ms)
        If DMXFACEconsole.DMXface.Version >= 5.14F Then uTime = 25 ' unit at firmwares with V5.14 = time (25 ms)

        For i As Integer = 0 To 3
            iTime = ToInteger(txtTIME(i).Text.Trim.ToUpper, 0, Integer.MaxValue, 0, True)
            ' An "S" without "MS" means seconds, so "1.5 Sec." becomes 1500. "msec." stays in
            ' milliseconds.
            If InStr(txtTIME(i).Text.Trim.ToUpper, "MS") = 0 And InStr(txtTIME(i).Text.Trim.ToUpper, "S") <> 0 Then iTime = ToSingle(txtTIME(i).Text, False) * 1000 ' transform sec to msec.

            oObject = TEXTtoOBJECT(txtPROG(i).Text, txtPROG(i).Text, "", ALLOW_PROGRAM_ONLY, "P", False)

            If iTime < 0 Then iTime = 0
            If oObject = &HFFFF Then iTime = 0 ' OFF ???
            ' A zero time or object 0 switches the slot off.
            If iTime = 0 Or oObject = 0 Then
                DMXFACEconsole.DMXface.SETUP.TASK_OBJECT(i) = &HFFFF
                DMXFACEconsole.DMXface.SETUP.TASK_TIME(i) = 0
            Else
                If iTime = 0 Then iTime = 1
                If DMXFACEconsole.DMXface.Version >= 5.14F Then
                    ' V5.14++ unit 25 ms, max. value = 1600000 ms.
                    If iTime > 1600000 Then iTime = 1600000
                    If iTime < 25 Then iTime = 25
                Else ' OLD until V5.13
                    If iTime > 12000 Then iTime = 12000
                    If iTime < 50 Then iTime = 50
                End If
                ' Times are rounded to the firmware unit. On V5.14 or later, 1010 ms / 25 = 40.4,
                ' which rounds to 40 and is stored as 1000; older firmware gives 1010 / 50 = 20.2,
                ' which rounds to 20 and is also stored as 1000.
                iTime = iTime / uTime
                DMXFACEconsole.DMXface.SETUP.TASK_TIME(i) = iTime * uTime
                DMXFACEconsole.DMXface.SETUP.TASK_OBJECT(i) = oObject ' Definition of TASKS (PROGRAM 1...  AKTION  AKTION-event))
            End If
        Next

        ' The event is raised and the form is disposed even when saving reports a problem.
        If DMXFACEconsole.DMXface.SAVE_TASKS(DMXFACEconsole.DMXface.SETUP) <> 0 Then MsgBox("Problem to save data!")
        'Close form *****
        RaiseEvent TASKsetupSAVED()
        Me.Dispose()
    End Sub

    ' Clear Screen:
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        For i As Integer = 0 To 3
            txtPROG(i).Text = ""
            txtTIME(i).Text = ""
        Next
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        For i As Int32 = 0 To 3
            ' Each row copies the designer template controls and sits 30 pixels lower than the one
            ' before, so Task3 (i = 2) is at the template Y + 60.
            lbNR(i) = New Label
            CopyLABEL(dlbNR, lbNR(i), Me, i.ToString, "Task" & (i + 1).ToString)
            lbNR(i).Location = New Point(dlbNR.Location.X, dlbNR.Location.Y + i * OFFSET)
            txtPROG(i) = New TextBox
            CopyTEXTBOX(dtxtPROG, txtPROG(i), Me, i.ToString, "")
            txtPROG(i).Location = New Point(dtxtPROG.Location.X, dtxtPROG.Location.Y + i * OFFSET)
            txtTIME(i) = New TextBox
            CopyTEXTBOX(dtxtTIME, txtTIME(i), Me, i.ToString, "")
            txtTIME(i).Location = New Point(dtxtTIME.Location.X, dtxtTIME.Location.Y + i * OFFSET)
        Next
    End Sub
End Class
