''' <summary>
''' Checks UDPService windows against a local UDP echo server. A datagram must be forwarded and its
''' reply brought back, and stopping then closing must remove the window from LoadedUDP. A .URD file
''' must save and reload every setting, and a datagram from a blocked sender must be dropped. State
''' is read from the window's EventList through HasEvent, which waits for the line.
''' </summary>
Public Class UDPServiceTests
    <Fact>
    Public Sub ForwardsADatagramAndBringsTheReplyBack()
        Run(Sub()
                Dim Window As UDPService = NewUDPWindow(StartUDPEchoServer())
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                ' Binding to loopback port 0 gives the client a free port, where the reply comes
                ' back through the service.
                Using Client As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
                    Assert.Equal("hello", TalkUDP(Client, CInt(Window.ListenPort.Value), "hello"))
                End Using
                Assert.True(HasEvent(Window.EventList, "UDP Data: From 127.0.0.1"))
                Window.StopButton.PerformClick()
                ' Stop logs its own event, which is waited for before the window closes.
                Assert.True(HasEvent(Window.EventList, "Service Stopped."))
                Window.Close()
                ' Closing the window removes its file from LoadedUDP.
                Assert.DoesNotContain(Window.FileName, LoadedServices.LoadedUDP.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveThenLoadFileGivesBackEverySetting()
        Run(Sub()
                ' Port 5353 is only stored and compared, since nothing is sent there.
                Dim Window As UDPService = NewUDPWindow(5353)
                Window.FilterMode.SelectedIndex = 1
                Window.SystemFilter.Checked = False
                Window.FilterList.Items.AddRange({"IP: Any Port: 80", "Simple: 10.0.0.5:80"})
                Window.SaveButton.PerformClick()
                Window.Close()
                ' Given the file name alone, CreateUDPService opens a new window from the saved
                ' file.
                CreateUDPService(Window.FileName)
                Dim Loaded As UDPService = MF.MdiChildren.OfType(Of UDPService)().Single(Function(Child) Child.FileName = Window.FileName)
                Assert.Equal({"127.0.0.1", "127.0.0.1"}, {Loaded.ListenIP.Text, Loaded.OutIP.Text})
                ' The literal is Decimal to match NumericUpDown.Value.
                Assert.Equal({Window.ListenPort.Value, 5353D}, {Loaded.ListenPort.Value, Loaded.OutPort.Value})
                Assert.Equal(1, Loaded.FilterMode.SelectedIndex)
                Assert.False(Loaded.SystemFilter.Checked)
                Assert.Equal({"IP: Any Port: 80", "Simple: 10.0.0.5:80"}, Loaded.FilterList.Items.Cast(Of String)())
                Loaded.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub DatagramFromABlockedClientIsDropped()
        Run(Sub()
                Dim Window As UDPService = NewUDPWindow(StartUDPEchoServer())
                Window.FilterMode.SelectedIndex = 1
                Window.FilterList.Items.Add("IP: 127.0.0.1 Port: Any")
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                Using Client As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
                    Client.Send({1}, 1, New IPEndPoint(IPAddress.Loopback, CInt(Window.ListenPort.Value)))
                    Assert.True(HasEvent(Window.EventList, "Dropped by filter."))
                    ' This is read after the drop is logged, so a count of zero means no reply
                    ' reached the client.
                    Assert.Equal(0, Client.Available)
                End Using
                Window.Close()
            End Sub)
    End Sub
End Class
