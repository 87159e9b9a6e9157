''' <summary>J5: the device password (frmPASSWORD) against the device stand-in.</summary>
Public Class PasswordTests
    <Fact>
    Public Sub J5_LockedDeviceOpensOnlyWithItsPassword_AndANewOneCanBeSet()
        WithDevice(Sub(dev)
                       ' Because the device server holds a password, the program has to ask for it
                       ' before it may load the controller's data.
                       dev.State.Password = "secret"
                       Dim main = StartMain(NewDataPath(LanConnection(dev.Port)))
                       Dim pw As frmPASSWORD = Nothing
                       ' The prompt only opens once the connection is made, so the test keeps
                       ' checking OpenForms while pumping messages instead of looking right after
                       ' StartMain.
                       Assert.True(WaitFor(Function()
                                               pw = Application.OpenForms.OfType(Of frmPASSWORD)().FirstOrDefault()
                                               Return pw IsNot Nothing
                                           End Function), "password asked")
                       pw.txtPASSWORD.Text = "wrong"
                       pw.cmdOK.PerformClick()
                       ' Pump gives the wrong password time to be rejected. A form that stays open
                       ' and data that is still not loaded are the two signs checked for that.
                       Pump(1500)
                       Assert.True(pw.isOPEN)
                       Assert.False(DMXFACEconsole.DMXface.DMXface_PROPERTYS_LOADED)
                       pw.txtPASSWORD.Text = "secret"
                       pw.cmdOK.PerformClick()
                       Assert.True(WaitFor(Function() DMXFACEconsole.DMXface.DMXface_PROPERTYS_LOADED AndAlso main.mnuEditProgramms.Enabled, 20000), "unlocked")
                       Assert.False(pw.isOPEN)

                       main.mnuPASSWORT.PerformClick()
                       ' One form type serves both logging in and setting a password, and more
                       ' than one may be listed in OpenForms. The isOPEN filter picks the one just
                       ' opened.
                       Dim setPw = Application.OpenForms.OfType(Of frmPASSWORD)().First(Function(f) f.isOPEN)
                       ' An empty entry should remove the password, which the test reads back from
                       ' dev.State.Password.
                       setPw.txtPASSWORD.Text = ""
                       setPw.cmdOK.PerformClick()
                       Assert.True(WaitFor(Function() dev.State.Password = "", 3000), "password removed")
                       CloseMain(main)
                   End Sub)
    End Sub
End Class
