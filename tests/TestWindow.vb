<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs every test on one thread that owns the main window and the windows it opens, and pumps
''' that thread's messages while a test waits. The main window is never closed: its Closed
''' handler ends the process.
''' </summary>
Friend Module TestWindow
    Private ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly Worker As Threading.Thread = StartWorker()

    Private Function StartWorker() As Threading.Thread
        Dim Thread As New Threading.Thread(Sub()
                                               For Each Item As Action In Work.GetConsumingEnumerable()
                                                   Item()
                                               Next
                                           End Sub)
        Thread.IsBackground = True
        Thread.Start()
        Return Thread
    End Function

    ''' <summary>
    ''' Runs Body on the window thread, with the settings at their defaults.
    ''' </summary>
    Sub Run(ByVal Body As Action)
        Dim Failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Dim Done As New Threading.ManualResetEventSlim
        Work.Add(Sub()
                     Try
                         If MF Is Nothing Then
                             MF = New MainForm
                             MF.Timer1.Enabled = False
                             MF.Timer2.Enabled = False
                             MF.Show()
                         End If
                         SystemSettingData = New SystemSettingType
                         AutoLoadList.Clear()
                         DefaultSettingData = New DefaultSettingType With {.TCP_AutoClose = 300}
                         DefaultFilter.Clear()
                         Body()
                     Catch ex As Exception
                         Failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                     Finally
                         Done.Set()
                     End Try
                 End Sub)
        If Not Done.Wait(60000) Then Throw New TimeoutException("The test did not end; a message box may be waiting.")
        If Failure IsNot Nothing Then Failure.Throw()
    End Sub

    ''' <summary>
    ''' Pumps messages until Condition holds; False after ten seconds.
    ''' </summary>
    Function WaitFor(ByVal Condition As Func(Of Boolean)) As Boolean
        Dim Deadline As Date = Now.AddSeconds(10)
        Do Until Condition()
            If Now > Deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    Function HasEvent(ByVal List As ListBox, ByVal Text As String) As Boolean
        Return WaitFor(Function() List.Items.Cast(Of String)().Any(Function(Line) Line.Contains(Text)))
    End Function

    Function FreePort() As Integer
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        FreePort = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
    End Function

    Function NewFile(ByVal Extension As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & Extension)
    End Function

    Private Sub RunInBackground(ByVal Body As Threading.ThreadStart)
        Dim Thread As New Threading.Thread(Body)
        Thread.IsBackground = True
        Thread.Start()
    End Sub

    ''' <summary>
    ''' A TCP server on 127.0.0.1 that sends back what each connection sends; returns its port.
    ''' Heard, when given, gets all it receives. With ResetAfterAnswer it resets each connection
    ''' after its first answer.
    ''' </summary>
    Function StartEchoServer(Optional ByVal Heard As Text.StringBuilder = Nothing, Optional ByVal ResetAfterAnswer As Boolean = False) As Integer
        Dim Server As New TcpListener(IPAddress.Loopback, 0)
        Server.Start()
        RunInBackground(Sub()
                            Do
                                Dim Client As Socket = Server.AcceptSocket()
                                RunInBackground(Sub()
                                                    Dim Buffer(1023) As Byte
                                                    Try
                                                        Do
                                                            Dim Length As Integer = Client.Receive(Buffer)
                                                            If Length = 0 Then Exit Do
                                                            If Heard IsNot Nothing Then Heard.Append(Text.Encoding.ASCII.GetString(Buffer, 0, Length))
                                                            Client.Send(Buffer, Length, SocketFlags.None)
                                                            If ResetAfterAnswer Then
                                                                Client.LingerState = New LingerOption(True, 0)
                                                                Client.Close()
                                                                Exit Do
                                                            End If
                                                        Loop
                                                    Catch ex As SocketException
                                                    End Try
                                                End Sub)
                            Loop
                        End Sub)
        Return CType(Server.LocalEndpoint, IPEndPoint).Port
    End Function

    ''' <summary>
    ''' A UDP server on 127.0.0.1 that answers each datagram with the same bytes; returns its port.
    ''' </summary>
    Function StartUDPEchoServer() As Integer
        Dim Server As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
        RunInBackground(Sub()
                            Do
                                Dim From As IPEndPoint = Nothing
                                Dim Data() As Byte = Server.Receive(From)
                                Server.Send(Data, Data.Length, From)
                            Loop
                        End Sub)
        Return CType(Server.Client.LocalEndPoint, IPEndPoint).Port
    End Function

    Function Connect(ByVal Port As Integer) As Socket
        Dim Client As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Client.Connect(IPAddress.Loopback, Port)
        Return Client
    End Function

    ''' <summary>
    ''' Sends Text at once and returns the answer: Nothing when the other side closes the
    ''' connection, "" when nothing comes.
    ''' </summary>
    Function Talk(ByVal Client As Socket, ByVal Text As String) As String
        Try
            Client.Send(System.Text.Encoding.ASCII.GetBytes(Text))
            If Not WaitFor(Function() Client.Poll(0, SelectMode.SelectRead)) Then Return ""
            Dim Buffer(1023) As Byte
            Dim Length As Integer = Client.Receive(Buffer)
            If Length = 0 Then Return Nothing
            Return System.Text.Encoding.ASCII.GetString(Buffer, 0, Length)
        Catch ex As SocketException
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends Text to Port from Client and returns the datagram that comes back, "" when none.
    ''' </summary>
    Function TalkUDP(ByVal Client As UdpClient, ByVal Port As Integer, ByVal Text As String) As String
        Client.Send(System.Text.Encoding.ASCII.GetBytes(Text), Text.Length, New IPEndPoint(IPAddress.Loopback, Port))
        If Not WaitFor(Function() Client.Available > 0) Then Return ""
        Return System.Text.Encoding.ASCII.GetString(Client.Receive(Nothing))
    End Function

    ''' <summary>
    ''' Opens a TCP window as F2 does, listening on 127.0.0.1 and forwarding to OutPort there.
    ''' </summary>
    Function NewTCPWindow(ByVal OutPort As Integer) As TCPService
        Dim File As String = NewFile(".TRD")
        CreateTCPService(File, True)
        Dim Window As TCPService = MF.MdiChildren.OfType(Of TCPService)().Single(Function(Child) Child.FileName = File)
        Window.ListenIP.Text = "127.0.0.1"
        Window.ListenPort.Value = FreePort()
        Window.OutIP.Text = "127.0.0.1"
        Window.OutPort.Value = OutPort
        Return Window
    End Function

    ''' <summary>
    ''' Opens a UDP window as F3 does, listening on 127.0.0.1 and forwarding to OutPort there.
    ''' </summary>
    Function NewUDPWindow(ByVal OutPort As Integer) As UDPService
        Dim File As String = NewFile(".URD")
        CreateUDPService(File, True)
        Dim Window As UDPService = MF.MdiChildren.OfType(Of UDPService)().Single(Function(Child) Child.FileName = File)
        Window.ListenIP.Text = "127.0.0.1"
        Window.ListenPort.Value = FreePort()
        Window.OutIP.Text = "127.0.0.1"
        Window.OutPort.Value = OutPort
        Return Window
    End Function
End Module
