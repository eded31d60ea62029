''' <summary>
''' Drives TCPService windows against local echo servers. The tests cover forwarding, stopping and
''' closing, saving and reloading a .TRD file, the link maximum, a reset from either side,
''' unreachable or stalled targets, and block rules. Links run on other threads, so each check on
''' EventList, ActiveList, LinkList or ThreadArray waits through WaitFor or HasEvent rather than
''' reading the state at once.
''' </summary>
Public Class TCPServiceTests
    <Fact>
    Public Sub ForwardsAClientThatSendsAtOnceUntilStopped()
        Run(Sub()
                Dim Window As TCPService = NewTCPWindow(StartEchoServer())
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                Dim Client As Socket = Connect(CInt(Window.ListenPort.Value))
                Assert.Equal("hello", Talk(Client, "hello"))
                Assert.True(HasEvent(Window.EventList, "TCP Connection: From 127.0.0.1"))
                ' The link appears in LinkList only once it is set up, so the count is waited for.
                Assert.True(WaitFor(Function() Window.LinkList.Items.Count = 1))
                Window.StopButton.PerformClick()
                ' Stop empties the active links and their list before it returns, so no wait is
                ' needed here.
                Assert.Empty(Window.ActiveList)
                Assert.Empty(Window.LinkList.Items)
                ' Stop closed the client's connection, so Talk gets Nothing.
                Assert.Null(Talk(Client, "again"))
                Assert.True(Window.StartButton.Enabled)
                Window.Close()
                ' Closing the window removes its file from LoadedTCP.
                Assert.DoesNotContain(Window.FileName, LoadedServices.LoadedTCP.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveThenLoadFileGivesBackEverySetting()
        Run(Sub()
                ' Port 8080 is only stored and compared, since this service is never started.
                Dim Window As TCPService = NewTCPWindow(8080)
                Window.MaxLink.Value = 3
                Window.ConnectionTimeout.Value = 5
                Window.DataTimeout.Value = 30
                Window.FilterMode.SelectedIndex = 2
                Window.SystemFilter.Checked = False
                Window.FilterList.Items.AddRange({"IP: Any Port: 80", "Simple: 10.0.0.5:80"})
                Window.SaveButton.PerformClick()
                Window.Close()
                ' Given the file name alone, CreateTCPService opens a new window from the saved
                ' file.
                CreateTCPService(Window.FileName)
                Dim Loaded As TCPService = MF.MdiChildren.OfType(Of TCPService)().Single(Function(Child) Child.FileName = Window.FileName)
                Assert.Equal({"127.0.0.1", "127.0.0.1"}, {Loaded.ListenIP.Text, Loaded.OutIP.Text})
                ' The literals are Decimal to match NumericUpDown.Value, and the listen port is
                ' the free port that NewTCPWindow picked.
                Assert.Equal({Window.ListenPort.Value, 8080D, 3D, 5D, 30D}, {Loaded.ListenPort.Value, Loaded.OutPort.Value, Loaded.MaxLink.Value, Loaded.ConnectionTimeout.Value, Loaded.DataTimeout.Value})
                Assert.Equal(2, Loaded.FilterMode.SelectedIndex)
                Assert.False(Loaded.SystemFilter.Checked)
                Assert.Equal({"IP: Any Port: 80", "Simple: 10.0.0.5:80"}, Loaded.FilterList.Items.Cast(Of String)())
                Loaded.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ConnectionOverMaxLinkIsDroppedWhileTheOthersWork()
        Run(Sub()
                Dim Window As TCPService = NewTCPWindow(StartEchoServer())
                ' A maximum of 1 lets the first link through and turns the second away.
                Window.MaxLink.Value = 1
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                Dim First As Socket = Connect(CInt(Window.ListenPort.Value))
                Assert.Equal("one", Talk(First, "one"))
                ' The test waits until the first link counts as active, so the second one arrives
                ' over the maximum.
                Assert.True(WaitFor(Function() Window.ActiveList.Count = 1))
                Assert.Null(Talk(Connect(CInt(Window.ListenPort.Value)), "two"))
                Assert.True(HasEvent(Window.EventList, "Dropped by TCP-link maximum filter."))
                ' The first link still forwards after the second was refused.
                Assert.Equal("three", Talk(First, "three"))
                Window.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub EitherSideResettingEndsTheWholeLinkWithoutRepeatingData()
        Run(Sub()
                ' The server resets each connection right after its first answer.
                Dim Window As TCPService = NewTCPWindow(StartEchoServer(ResetAfterAnswer:=True))
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                Dim Client As Socket = Connect(CInt(Window.ListenPort.Value))
                Assert.Equal("hello", Talk(Client, "hello"))
                ' The reset must not bring "hello" again, and the send to the reset server fails on the
                ' client's pump thread, which must still end the link's other threads.
                Assert.Null(Talk(Client, "again"))
                ' ThreadArray empties only when every thread of the link has ended.
                Assert.True(WaitFor(Function() Window.ThreadArray.Count = 0))
                Window.Close()

                Dim Heard As New Text.StringBuilder
                Window = NewTCPWindow(StartEchoServer(Heard))
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                Client = Connect(CInt(Window.ListenPort.Value))
                Assert.Equal("hello", Talk(Client, "hello"))
                ' The client resets; the server must not hear "hello" again.
                Client.LingerState = New LingerOption(True, 0)
                Client.Close()
                Assert.True(WaitFor(Function() Window.ThreadArray.Count = 0))
                ' Heard holds one "hello", so nothing was sent to the server twice.
                Assert.Equal("hello", Heard.ToString())
                Window.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub LinkToAServerThatCannotBeReachedIsClosed()
        Run(Sub()
                ' FreePort stops its probe listener, so nothing answers the link's connect on that
                ' port.
                Dim Window As TCPService = NewTCPWindow(FreePort())
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                Assert.Null(Talk(Connect(CInt(Window.ListenPort.Value)), "hello"))
                Assert.True(HasEvent(Window.EventList, "Service Error."))
                ' Both the link and its threads must be gone after the error.
                Assert.True(WaitFor(Function() Window.ActiveList.Count = 0 And Window.ThreadArray.Count = 0))
                Window.Close()

                ' Full's backlog holds only Waiting, so the link's connect waits until the connection
                ' timeout ends the link.
                Dim Full As New TcpListener(IPAddress.Loopback, 0)
                Full.Start(0)
                Dim Waiting As Socket = Connect(CType(Full.LocalEndpoint, IPEndPoint).Port)
                Window = NewTCPWindow(CType(Full.LocalEndpoint, IPEndPoint).Port)
                ' A connection timeout of 1 keeps the stalled connect short.
                Window.ConnectionTimeout.Value = 1
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                ' Talk gets Nothing once the timeout ends the link and closes the client's
                ' connection.
                Assert.Null(Talk(Connect(CInt(Window.ListenPort.Value)), "hello"))
                Window.Close()
                Full.Stop()
            End Sub)
    End Sub

    <Fact>
    Public Sub ClientMatchedByABlockRuleIsDropped()
        Run(Sub()
                Dim Window As TCPService = NewTCPWindow(StartEchoServer())
                Window.FilterMode.SelectedIndex = 1
                ' Mode index 1 with this rule matches the local client on any port.
                Window.FilterList.Items.Add("IP: 127.0.0.1 Port: Any")
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                Assert.Null(Talk(Connect(CInt(Window.ListenPort.Value)), "hello"))
                ' The drop is logged even though the client only sees the connection close.
                Assert.True(HasEvent(Window.EventList, "Dropped by filter."))
                Window.Close()
            End Sub)
    End Sub
End Class
