''' <summary>
''' Checks that the system and default settings come back unchanged after a save and a load. It also
''' checks that the Setting and DefaultSetting windows copy their controls into the shared setting
''' data on OK, and that AutoLoad opens and starts each listed file. The state lives in shared
''' globals: SystemSettingData, AutoLoadList, DefaultSettingData and DefaultFilter. Each test fills
''' them directly or through a window, saves or clears them, then reads them back.
''' </summary>
Public Class SettingTests
    <Fact>
    Public Sub SystemSettingIsKeptAcrossRuns()
        Run(Sub()
                SystemSettingData = New SystemSettingType With {.AutoLoad = True, .AutoLoad_Count = 2, .WorkingDirectory = "/tmp/work", .Log = True, .LogMode = True, .LogPath = "/tmp/r.log", .Log_TCPConnection = True, .Log_UDPData = False, .Log_Error = True, .Log_SystemEvent = False}
                AutoLoadList.AddRange({"/tmp/a.TRD", "/tmp/b.URD"})
                ' Saved keeps what was written, to compare with what the load brings back.
                Dim Saved As SystemSettingType = SystemSettingData
                Save_SystemSetting()
                ' Both the setting and the list are reset before loading, so the values can only
                ' come from what was saved.
                SystemSettingData = New SystemSettingType
                AutoLoadList.Clear()
                Load_SystemSetting()
                Assert.Equal(Saved, SystemSettingData)
                ' The paths come back in the order they were added.
                Assert.Equal({"/tmp/a.TRD", "/tmp/b.URD"}, AutoLoadList.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub DefaultSettingIsKeptAcrossRuns()
        Run(Sub()
                ' Filter_ItemCount matches the two rules added on the next line.
                DefaultSettingData = New DefaultSettingType With {.TCP_AutoClose = 45, .Filter_Mode = 2, .Filter_ItemCount = 2}
                DefaultFilter.AddRange({"IP: Any Port: 80", "Simple: 10.0.0.5:80"})
                Save_DefaultSetting()
                DefaultSettingData = New DefaultSettingType
                DefaultFilter.Clear()
                Load_DefaultSetting()
                ' A fresh value with the same fields is the expected result, so every saved field
                ' must come back.
                Assert.Equal(New DefaultSettingType With {.TCP_AutoClose = 45, .Filter_Mode = 2, .Filter_ItemCount = 2}, DefaultSettingData)
                Assert.Equal({"IP: Any Port: 80", "Simple: 10.0.0.5:80"}, DefaultFilter.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingWindowOKWritesBackWhatItHolds()
        Run(Sub()
                MF.MenuItem5.PerformClick()
                Dim Window As Setting = SettingWindow
                Window.CheckBox1.Checked = True
                Window.ListBox1.Items.Add("/tmp/a.TRD")
                Window.TextBox1.Text = "/tmp/work"
                Window.CheckBox2.Checked = True
                Window.RadioButton1.Checked = True
                Window.TextBox2.Text = "/tmp/r.log"
                Window.CheckBox3.Checked = True
                Window.CheckBox5.Checked = True
                ' OK closes the window, which clears SettingLoaded, and copies the controls into
                ' SystemSettingData.
                Window.OKButton.PerformClick()
                Assert.False(SettingLoaded)
                ' AutoLoad_Count is 1 for the single path in ListBox1, and with RadioButton1
                ' checked LogMode is expected to stay False.
                Assert.Equal(New SystemSettingType With {.AutoLoad = True, .AutoLoad_Count = 1, .WorkingDirectory = "/tmp/work", .Log = True, .LogPath = "/tmp/r.log", .Log_TCPConnection = True, .Log_SystemEvent = True}, SystemSettingData)
                Assert.Equal({"/tmp/a.TRD"}, AutoLoadList.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub DefaultSettingWindowOKFeedsTheDefaultFilter()
        Run(Sub()
                MF.MenuItem13.PerformClick()
                Dim Window As DefaultSetting = DefaultSettingWindow
                Window.AutoClose.Value = 60
                Window.FilterMode.SelectedIndex = 1
                Window.FilterList.Items.Add("IP: 127.0.0.1 Port: Any")
                Window.OKButton.PerformClick()
                Assert.False(DefaultSettingLoaded)
                Assert.Equal(New DefaultSettingType With {.TCP_AutoClose = 60, .Filter_Mode = 1, .Filter_ItemCount = 1}, DefaultSettingData)

                ' The new service window is expected to take the default filter just saved, so the
                ' local client's connection is dropped.
                Dim Service As TCPService = NewTCPWindow(StartEchoServer())
                Service.StartButton.PerformClick()
                Assert.True(HasEvent(Service.EventList, "Service Started."))
                ' Nothing from Talk means the proxy closed the connection instead of forwarding
                ' it.
                Assert.Null(Talk(Connect(CInt(Service.ListenPort.Value)), "hello"))
                Assert.True(HasEvent(Service.EventList, "Dropped by filter."))
                Service.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoLoadOpensAndStartsEveryListedFile()
        Run(Sub()
                Dim TCPPort As Integer = FreePort()
                Dim TCPFile As String = NewFile(".TRD")
                ' The first four lines are the listen address and port and the out address and
                ' port, so the window must listen on TCPPort and forward to the echo server.
                IO.File.WriteAllLines(TCPFile, {"127.0.0.1", CStr(TCPPort), "127.0.0.1", CStr(StartEchoServer()), "0", "0", "-1", "0", "False"})
                Dim UDPFile As String = NewFile(".URD")
                IO.File.WriteAllLines(UDPFile, {"127.0.0.1", CStr(FreePort()), "127.0.0.1", CStr(StartUDPEchoServer()), "0", "False"})
                AutoLoadList.AddRange({TCPFile, UDPFile})
                ' AutoLoad_Count is set to the number of paths in the list.
                SystemSettingData.AutoLoad_Count = 2
                AutoLoad()
                ' Single fails unless exactly one window was opened for each file.
                Dim TCPWindow As TCPService = MF.MdiChildren.OfType(Of TCPService)().Single(Function(Child) Child.FileName = TCPFile)
                Dim UDPWindow As UDPService = MF.MdiChildren.OfType(Of UDPService)().Single(Function(Child) Child.FileName = UDPFile)
                Assert.True(HasEvent(TCPWindow.EventList, "Service Started."))
                Assert.True(HasEvent(UDPWindow.EventList, "Service Started."))
                ' Start is disabled, which shows that AutoLoad started the service and did not
                ' only open the window.
                Assert.False(TCPWindow.StartButton.Enabled)
                Assert.Equal("hello", Talk(Connect(TCPPort), "hello"))
                TCPWindow.Close()
                UDPWindow.Close()
            End Sub)
    End Sub
End Class
