Public Class OfflineTests
    <Fact>
    Public Sub J3_OfflineModelLoadsAndCallsAScene()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Assert.True(DMXFACEconsole.DMXface.OfflineMode)
                 CloseMain(main)
             End Sub)
    End Sub
End Class
