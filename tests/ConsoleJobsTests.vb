Imports System.Drawing
Imports System.IO
Imports System.Reflection

''' <summary>The start form's other console jobs (J8-J12, J14, J17, J34), offline.</summary>
Public Class ConsoleJobsTests
    Private Shared Function Field(Of T)(owner As Object, name As String) As T
        Return CType(owner.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(owner), T)
    End Function

    <Fact>
    Public Sub J8_AllOffWithOnlyPortsClearsOutportsAndKeepsDmx()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 Fader(main, 0).Value = 100
                 Field(Of Button())(main, "cmdSOUT")(3).PerformClick()
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE = 100 AndAlso dmx.OUTPORT(3).DIGITAL = 1, 5000))
                 main.chkALLOFFdmx.Checked = False
                 main.cmdALLOFF.PerformClick()
                 Assert.True(WaitFor(Function() dmx.OUTPORT(3).DIGITAL = 0, 5000))
                 Assert.Equal(100, dmx.DMX_Channels(0).VALUE)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J9_OutportEditorSetsTheScenesPortsAndSwitchesThem()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 GetType(FrmDMXFACE).GetMethod("LbOUTPORT_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {main.lbOUTPORT, EventArgs.Empty})
                 Dim ed = Application.OpenForms.OfType(Of frmOUTPORT)().Single()
                 Field(Of RadioButton())(ed, "rbON")(1).PerformClick()
                 Field(Of RadioButton())(ed, "rbOFF")(9).PerformClick()
                 ed.cmdOK.PerformClick()
                 With dmx.currentSCENE
                     Assert.Equal("2 2 0 2", .OUTPORT1_value & " " & .OUTPORT1_mask & " " & .OUTPORT2_value & " " & .OUTPORT2_mask)
                 End With
                 Assert.True(WaitFor(Function() dmx.OUTPORT(1).DIGITAL = 1, 5000))
                 ' a scene port button cycles on, off, not set
                 Dim sout = Field(Of Button())(main, "cmdSOUT")
                 sout(1).PerformClick()
                 Assert.True(WaitFor(Function() dmx.OUTPORT(1).DIGITAL = 0, 5000))
                 sout(1).PerformClick()
                 Assert.Equal(0UI, dmx.currentSCENE.OUTPORT1_mask)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J10_MasterFaderTimerBlockBlindModeAndErrorReset()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuDMXmaster.PerformClick()
                 Dim m = Application.OpenForms.OfType(Of frmDMXmaster)().Single()
                 m.fdrDMXmaster.Value = 128
                 Assert.True(WaitFor(Function() dmx.STATUS.DMX_MASTER = 128, 3000))
                 Assert.True(WaitFor(Function() main.cmdLOOPerror.Visible AndAlso main.cmdLOOPerror.Text.Contains("50.2"), 3000), main.cmdLOOPerror.Text)
                 m.cmdHIDE.PerformClick()
                 Assert.Equal(255, dmx.STATUS.DMX_MASTER)

                 main.cmdBLOCKNEXT.PerformClick()
                 Assert.True(dmx.STATUS.TIMERblock)
                 main.cmdBLOCKNEXT.PerformClick()
                 Assert.False(dmx.STATUS.TIMERblock)

                 main.cmdBLINDMODE.PerformClick()
                 Fader(main, 0).Value = 90
                 Pump(500)
                 Assert.Equal(0, dmx.DMX_Channels(0).VALUE)
                 main.cmdBLINDMODE.PerformClick()
                 Fader(main, 0).Value = 91
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE = 91, 5000))

                 dmx.STATUS.ERRinnerLOOP = True
                 Assert.True(WaitFor(Function() main.cmdLOOPerror.Visible AndAlso main.cmdLOOPerror.Text = "Endless loop error", 3000))
                 main.cmdLOOPerror.PerformClick()
                 Assert.False(dmx.STATUS.ERRinnerLOOP)
                 Assert.True(WaitFor(Function() Not main.cmdLOOPerror.Visible, 3000))
                 CloseMain(main)
             End Sub)
    End Sub
End Class
