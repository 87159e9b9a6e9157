''' <summary>J3: the offline controller (DMXfaceOFFLINE) fades a called scene in over its fade time.</summary>
Public Class OfflineTests
    <Fact>
    Public Sub J3_OfflineControllerFadesACalledScene()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 Assert.True(dmx.OfflineMode)
                 ' Output channel 0 is checked against this 200, and flag 1 is set with it so the
                 ' scene includes the channel.
                 dmx.SCENE(0).CHANNELvalue(0) = 200 : dmx.SCENE(0).CHANNELflag(0) = 1
                 dmx.SCENE(0).FADEtime = 20
                 Press(Find(Of SCENEbutton)(main, "CHB0"))
                 ' Passing only when a value strictly between 0 and 200 is seen proves that the
                 ' output moves through in-between values rather than jumping straight to 200.
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE > 0 AndAlso dmx.DMX_Channels(0).VALUE < 200, 3000), "fading")
                 ' The longer 5 second limit allows the fade to finish.
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE = 200, 5000), "faded in")
                 CloseMain(main)
             End Sub)
    End Sub
End Class
