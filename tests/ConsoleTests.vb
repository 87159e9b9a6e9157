''' <summary>The live console and scenes of the start form (J6-J8, J13), offline.</summary>
Public Class ConsoleTests
    <Fact>
    Public Sub J7_J13_J6_FaderValueSavedToASceneAndPlayedBack()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 ' Fader moves are written straight into currentSCENE, which is checked before any
                 ' save.
                 Fader(main, 0).Value = 100
                 Fader(main, 2).Value = 30
                 Assert.Equal(100, dmx.currentSCENE.CHANNELvalue(0))
                 main.txtFADEtime.Text = "0"
                 main.cmdSAVEchanges.PerformClick()
                 ' Saving and then pressing CHB4 stores the console values into scene index 4,
                 ' which is shown as scene 5.
                 Press(Find(Of SCENEbutton)(main, "CHB4"))
                 Assert.True(dmx.SCENE(4).CHANNELvalue(0) = 100, "saved scene 5: " & dmx.SCENE(4).CHANNELvalue(0))
                 Assert.Equal(30, dmx.SCENE(4).CHANNELvalue(2))
                 ' Text input forms left open by the save are closed so they do not catch later
                 ' presses.
                 Application.OpenForms.OfType(Of frmTEXTinput)().ToList().ForEach(Sub(f) f.Close())

                 main.cmdALLOFF.PerformClick()
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE = 0, 5000))
                 ' After All Off, recalling scene 5 must bring back both saved channels.
                 Press(Find(Of SCENEbutton)(main, "CHB4"))
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE = 100 AndAlso dmx.DMX_Channels(2).VALUE = 30, 8000))
                 CloseMain(main)
             End Sub)
    End Sub
End Class
