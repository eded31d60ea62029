''' <summary>
''' Checks that service events reach the log file or the system event log as SystemSettingData's log
''' switches say. Each test sets the settings, starts a TCP window that forwards to a local echo
''' server, and drives it through its buttons. It then closes the window and reads back what was
''' written.
''' </summary>
Public Class LogTests
    <Fact>
    Public Sub FileGetsTheLinesOfTickedClassesOnly()
        Run(Sub()
                ' Only TCP connections are ticked, so "Service Started." shows in the window but
                ' must stay out of the file.
                SystemSettingData = New SystemSettingType With {.Log = True, .LogPath = NewFile(".log"), .Log_TCPConnection = True}
                Dim Window As TCPService = NewTCPWindow(StartEchoServer())
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                Assert.Equal("one", Talk(Connect(CInt(Window.ListenPort.Value)), "one"))
                Assert.True(HasEvent(Window.EventList, "TCP Connection: From"))
                ' Turning the switch off between the two connections shows that it is read at each
                ' event, not once at start.
                SystemSettingData.Log_TCPConnection = False
                Assert.Equal("two", Talk(Connect(CInt(Window.ListenPort.Value)), "two"))
                ' The second connection still lists in the window, and waiting for both lines
                ' makes sure it was handled before the file is read.
                Assert.True(WaitFor(Function() Window.EventList.Items.Cast(Of String)().Count(Function(Line) Line.Contains("TCP Connection: From")) = 2))
                Window.Close()
                Dim Lines() As String = IO.File.ReadAllLines(SystemSettingData.LogPath)
                ' The file holds the first connection alone, without the start event or the second
                ' connection.
                Assert.Single(Lines)
                ' Each written line holds the window's file name, two spaces, then the event text.
                Assert.Contains(Window.FileName & "  TCP Connection: From 127.0.0.1", Lines(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub EventLogGetsTheServiceStart()
        Run(Sub()
                Dim Folder As String = NewFile("")
                ' Mono's event log is pointed at the temporary folder, so its entries can be read
                ' back as files.
                Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & Folder)
                ' LogMode is set and no LogPath is given, so the start event is looked for in the
                ' event log.
                SystemSettingData = New SystemSettingType With {.Log = True, .LogMode = True, .Log_SystemEvent = True}
                Dim Window As TCPService = NewTCPWindow(StartEchoServer())
                Window.StartButton.PerformClick()
                Assert.True(HasEvent(Window.EventList, "Service Started."))
                Window.Close()
                Dim Entries As IEnumerable(Of String) = IO.Directory.GetFiles(Folder, "*", IO.SearchOption.AllDirectories).Select(Function(File) IO.File.ReadAllText(File))
                Assert.Contains(Entries, Function(Entry) Entry.Contains(Window.FileName & "  Service Started."))
            End Sub)
    End Sub
End Class
