Imports System.IO
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's start form as Main does (the default instance My.Forms.FrmDMXFACE), with its
''' data folder in a fresh temp folder, and runs each test body on one UI thread that pumps messages.
''' </summary>
Public Module Program

    Public Function NewDataPath(Optional lastConnection As String = Nothing) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "velvalin-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        If lastConnection IsNot Nothing Then File.WriteAllText(Path.Combine(dir, "lastCONNECTION.txt"), lastConnection)
        Return dir
    End Function

    ''' <summary>The lines INTERFACES.SAVEconnection writes for a LAN controller.</summary>
    Public Function LanConnection(port As Integer) As String
        Return "CONNTYP:LAN_PORT" & vbCrLf & "DMXFACE" & vbCrLf & "BUS_ADR:0" & vbCrLf & "IP__ADR:127.0.0.1" & vbCrLf &
               "PORTADR:" & port & vbCrLf & "SERIALN:" & vbCrLf
    End Function

    ''' <summary>The one thread that runs the test bodies, as the program has one UI thread; a blocked one is left behind.</summary>
    Private UiWork As Concurrent.BlockingCollection(Of Action)

    ''' <summary>Runs body on the UI thread (forms belong to the thread that makes them) and rethrows its failure.</summary>
    Public Sub OnUi(body As Action)
        If UiWork Is Nothing Then
            Dim work As New Concurrent.BlockingCollection(Of Action)
            Dim t As New Thread(Sub()
                                    For Each item In work.GetConsumingEnumerable()
                                        item()
                                    Next
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            UiWork = work
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        UiWork.Add(Sub()
                       Try
                           body()
                       Catch ex As Exception
                           failure = ex
                       Finally
                           done.Set()
                       End Try
                   End Sub)
        ' A modal message box would block the thread for good: such a test fails after a minute.
        If Not done.Wait(60000) Then
            UiWork = Nothing
            Throw New TimeoutException("the UI thread is blocked (a message box?); open: " &
                                       String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name & " '" & f.Text & "'")) &
                                       vbLf & ThreadDump())
        End If
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Declare Function dup Lib "libc" (fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc" (fd As Integer, fd2 As Integer) As Integer

    ''' <summary>The frames of the program and of Windows Forms in each thread, from Mono's thread dump (SIGQUIT, written to standard output).</summary>
    Private Function ThreadDump() As String
        Dim file As String = Path.GetTempFileName()
        Using fs As New FileStream(file, FileMode.Create)
            Console.Out.Flush()
            Dim saved As Integer = dup(1)
            dup2(CInt(fs.SafeFileHandle.DangerousGetHandle()), 1)
            Diagnostics.Process.Start("kill", "-QUIT " & Diagnostics.Process.GetCurrentProcess().Id).WaitForExit()
            Thread.Sleep(2000)
            dup2(saved, 1)
        End Using
        Return String.Join(vbLf, IO.File.ReadAllLines(file).Where(Function(l) l.StartsWith("""") OrElse l.Contains("VelvaLin") OrElse l.Contains("Forms.") OrElse l.Contains("Monitor")))
    End Function

    ' Waits are timed by a Stopwatch, not the wall clock, which a machine may set forward while the tests run.
    Public Sub Pump(ms As Integer)
        Dim clock = Diagnostics.Stopwatch.StartNew()
        While clock.ElapsedMilliseconds < ms
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    Public Function WaitFor(cond As Func(Of Boolean), Optional ms As Integer = 10000) As Boolean
        Dim clock = Diagnostics.Stopwatch.StartNew()
        While clock.ElapsedMilliseconds < ms
            Application.DoEvents()
            If cond() Then Return True
            Thread.Sleep(5)
        End While
        Return cond()
    End Function

    ''' <summary>Shows the start form with DATAPATH set to dataPath and waits until it has loaded the controller's data.</summary>
    Public Function StartMain(dataPath As String) As FrmDMXFACE
        DMXFACEconsole.DATAPATH = dataPath
        Dim main As FrmDMXFACE = Global.VelvaLin.My.MyProject.Forms.FrmDMXFACE
        ' The display's pointer starts at its centre, over a fader, whose hover text would replace
        ' the status line (txtINFO) that tests read.
        Cursor.Position = Drawing.Point.Empty
        main.Show()
        Return main
    End Function

    ''' <summary>Picks the offline model as the connection dialog's "OFFLINE EDIT" entry does, and waits for the data.</summary>
    Public Sub GoOffline(main As FrmDMXFACE, model As DMXfaceTYPES)
        main.mnuCOM.PerformClick()
        Dim dlg As FrmCONNECTION = Application.OpenForms.OfType(Of FrmCONNECTION)().First()
        Assert.True(WaitFor(Function() dlg.tvCONNECTIONS.Nodes.ContainsKey("OFL" & CInt(model)), 5000))
        Dim node As TreeNode = dlg.tvCONNECTIONS.Nodes("OFL" & CInt(model))
        dlg.GetType().GetMethod("TvCONNECTIONS_AfterSelect", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(dlg, {dlg.tvCONNECTIONS, New TreeViewEventArgs(node, TreeViewAction.ByMouse)})
        Assert.True(WaitFor(Function() DMXFACEconsole.DMXface.DMXface_PROPERTYS_LOADED AndAlso main.mnuEditProgramms.Enabled, 15000))
    End Sub

    Public Sub CloseMain(main As FrmDMXFACE)
        main.Close()
        Dim forms As List(Of Form) = Nothing
        Do
            Try
                forms = Application.OpenForms.Cast(Of Form)().ToList()
            Catch ex As InvalidOperationException   ' changed meanwhile by a form made on another thread
            End Try
        Loop While forms Is Nothing
        For Each f As Form In forms
            f.Dispose()
        Next
        ' As the start form's closing does: the offline controller's threads end, or the test host can't exit.
        If DMXFACEconsole.DMXface IsNot Nothing AndAlso DMXFACEconsole.DMXface.OFFLINE IsNot Nothing Then DMXFACEconsole.DMXface.OFFLINE.STOP_THREADS()
        Pump(50)
    End Sub
End Module

Public Module Ui
    ''' <summary>A control of the form found by name anywhere below it.</summary>
    Public Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).First(), T)
    End Function

    ''' <summary>Presses the mouse on a control as a click on it does (MouseDown, then MouseUp).</summary>
    Public Sub Press(ctl As Control)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(Control).GetMethod("OnMouseDown", flags).Invoke(ctl, {e})
        GetType(Control).GetMethod("OnMouseUp", flags).Invoke(ctl, {e})
        Application.DoEvents()
    End Sub

    Public Function Fader(main As FrmDMXFACE, index As Integer) As SPaLFADER
        Return Find(Of SPaLFADER)(main.Controls.Find("pnlFADER" & index, True).First(), index.ToString)
    End Function
End Module

Public Module Device
    ''' <summary>Starts the device stand-in on 127.0.0.1 (a free TCP port, UDP search port 50001) and points the program's search at it.</summary>
    Public Function StartDevice() As DeviceStandIn.DeviceServer
        Dim dev As New DeviceStandIn.DeviceServer
        dev.Start(0, 50001)
        Global.VelvaLin.My.MySettings.Default.UDP_BROADCAST_ADDRESS = "127.0.0.1"
        Return dev
    End Function

    ''' <summary>Runs body on the UI thread with the device stand-in started, and stops the stand-in after it.</summary>
    Public Sub WithDevice(body As Action(Of DeviceStandIn.DeviceServer))
        Dim dev = StartDevice()
        Try
            OnUi(Sub() body(dev))
        Finally
            dev.Stop()
        End Try
    End Sub

    ''' <summary>Starts the program with lastCONNECTION.txt pointing at the stand-in, and waits until it has loaded the controller's data.</summary>
    Public Function StartOnline(dev As DeviceStandIn.DeviceServer, Optional data As String = Nothing) As FrmDMXFACE
        If data Is Nothing Then data = NewDataPath(LanConnection(dev.Port))
        Dim main = StartMain(data)
        Assert.True(WaitFor(Function() DMXFACEconsole.DMXface.DMXface_PROPERTYS_LOADED AndAlso main.mnuEditProgramms.Enabled, 20000), "connected")
        Return main
    End Function
End Module
