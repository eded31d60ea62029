' Relays TCP connections from a local listening endpoint to a fixed outbound endpoint.
' Class_TCPListener accepts sockets on its own thread and applies the link limit and the address
' filter. It gives each accepted socket to a new Class_TCPService, setting Father, TCPClient and
' both countdowns before calling StartClient. Each service connects out to Father.OutAddress and
' then runs three threads: one copies client bytes out, one copies replies back, and one watches
' for idle time and a closed peer. Any of them ends the link through CloseLink, and every thread
' is registered in Father.Host.ThreadArray.
Option Strict On
Option Explicit On
Imports System.net
''' <summary>
''' One relayed connection. Its three threads share the two sockets, CountDownDTO and WannaStop, and
''' all of them end through CloseLink.
''' </summary>
Public Class Class_TCPService
    Inherits System.ComponentModel.Component

#Region " Component Designer 產生的程式碼 "

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        '有關連接到 Windows.Forms 組件設計工具的必要項
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        '這一行為 Component 設計工具所必要的。
        InitializeComponent()

        '在 InitializeComponent() 呼叫之後加入任何初始設定

    End Sub

    '元件覆寫 Dispose 以清除元件清單。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Component 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下的程序為 Component 設計工具所需要的。
    '可以使用 Component 設計工具修改這個程序。
    '請不要使用程式碼編輯器進行修改。
    Friend WithEvents ConnectionTimeOut As System.Windows.Forms.Timer
    Friend WithEvents DataTimeOut As System.Windows.Forms.Timer
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ConnectionTimeOut = New System.Windows.Forms.Timer(Me.components)
        Me.DataTimeOut = New System.Windows.Forms.Timer(Me.components)
        '
        'ConnectionTimeOut
        '
        Me.ConnectionTimeOut.Interval = 1000
        '
        'DataTimeOut
        '
        Me.DataTimeOut.Interval = 1000

    End Sub
#End Region

    ''' <summary>
    ''' Set once by CloseLink. It makes later CloseLink calls return at once and keeps errors caused
    ''' by the shutdown itself from being reported.
    ''' </summary>
    Private WannaStop As Boolean = False

    Friend CheckUse As Boolean = False
    ''' <summary>
    ''' Seconds left for the outbound connect. It is copied from the listener's ConnectionTimeout
    ''' before StartClient and lowered by ConnectionTimeOut_Tick.
    ''' </summary>
    Friend CountDownCTO As Int16
    ''' <summary>
    ''' Seconds of idle time left. Each forwarded chunk in either direction sets it back to
    ''' DTOReset, and DataTimeOutThread lowers it by one per pass.
    ''' </summary>
    Friend CountDownDTO As Int16
    Friend Description As String
    ''' <summary>
    ''' StartClient sets this from Father.DataTimeout, or from TCP_AutoClose when that is -1; for
    ''' any other value it keeps its default of zero.
    ''' </summary>
    Private DTOReset As Int16
    ''' <summary>
    ''' Owning listener, which supplies OutAddress, DataTimeout, the Host thread list and the
    ''' events.
    ''' </summary>
    Friend Father As Class_TCPListener
    Friend TCPClient As Sockets.Socket
    Friend TCPOut As Sockets.Socket
    ''' <summary>
    ''' Each thread object is built with the instance and can be started once. ServiceThread
    ''' connects and copies client to out, ServiceThreadB copies out to client, and ServiceThreadC
    ''' is the watchdog.
    ''' </summary>
    Friend ServiceThread As Threading.Thread = New Threading.Thread(AddressOf ClientThread)
    Friend ServiceThreadB As Threading.Thread = New Threading.Thread(AddressOf OutThread)
    Friend ServiceThreadC As Threading.Thread = New Threading.Thread(AddressOf DataTimeOutThread)


    ''' <summary>
    ''' Only ServiceThread is started here; it starts the other two after the outbound connect
    ''' succeeds. Father must be set before the call, and any failure closes the link and disposes
    ''' the component.
    ''' </summary>
    Friend Sub StartClient()
        Try

            ' Example: DataTimeout 30 gives DTOReset 30.
            If Father.DataTimeout > 0 Then
                DTOReset = Father.DataTimeout
            ElseIf Father.DataTimeout = -1 Then
                DTOReset = DefaultSettingModule.DefaultSettingData.TCP_AutoClose
            End If
            ServiceThread.Priority = Threading.ThreadPriority.BelowNormal
            Father.Host.ThreadArray.Add(ServiceThread)
            ServiceThread.Start()

        Catch ex As Exception
            CloseLink()
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Copies bytes from the outbound socket to the client until the thread is aborted. Send
    ''' forwards exactly the count Receive returned, up to BufferLong bytes. A zero length only
    ''' sleeps 500 ms; DataTimeOutThread is what notices a closed peer.
    ''' </summary>
    Private Sub OutThread()
        Dim Buffer(MainModule.BufferLong) As Byte
        Dim Length As Int16
        While True
            Application.DoEvents()
            Try
                Length = CShort(TCPOut.Receive(Buffer, 0, MainModule.BufferLong, Sockets.SocketFlags.Partial))
            Catch
                ' A failed receive has nothing to forward; the last length would send old bytes again.
                Length = 0
            End Try
            If Length <> 0 Then
                CountDownDTO = DTOReset
                Try
                    TCPClient.Send(Buffer, Length, Sockets.SocketFlags.None)
                Catch ex As Exception
                    CloseLink()
                End Try
            Else
                Threading.Thread.Sleep(500)
            End If
        End While
    End Sub
    
    ''' <summary>
    ''' Runs in three stages: connect out, start the watchdog and the reverse thread, then copy
    ''' client bytes to the outbound socket for the rest of the link's life.
    ''' </summary>
    Private Sub ClientThread()
        Dim Buffer(MainModule.BufferLong) As Byte
        TCPClient.Blocking = True
        Dim tmpAddress As String = IPCheckModule.IPConv(Father.OutAddress.Address.Address)
        Dim tmpPort As Integer = Father.OutAddress.Port
        Dim tmpIP As IPAddress = IPAddress.Parse(tmpAddress)
        Dim tmpIPP As New IPEndPoint(tmpIP, tmpPort)
        ' InterNetwork limits the outbound side to IPv4. TCPOut is set before the connect for
        ' ConnectionTimeOut_Tick, which runs on this thread while it waits for the connect.
        TCPOut = New Sockets.Socket(Sockets.AddressFamily.InterNetwork, Sockets.SocketType.Stream, Sockets.ProtocolType.Tcp)
        ' The connection countdown runs only when a positive value was given. DoEvents first gives
        ' this thread the message queue that the timer ticks on.
        If CountDownCTO > 0 Then
            Application.DoEvents()
            ConnectionTimeOut.Enabled = True
        End If
        ' A refused or ended connect closes the link.
        Try
            Dim Connecting As IAsyncResult = TCPOut.BeginConnect(tmpIPP, Nothing, Nothing)
            While Not Connecting.IsCompleted
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            End While
            ' EndConnect rethrows a connect error, which the Catch turns into an error event and a
            ' closed link.
            TCPOut.EndConnect(Connecting)
        Catch ex As Exception
            If Not WannaStop Then Father.RaiseNewEvent(3, "Service Error.  " & vbCrLf & ex.Message)
            CloseLink()
            Exit Sub
        End Try
        ConnectionTimeOut.Enabled = False
        ServiceThreadC.Priority = Threading.ThreadPriority.Lowest
        Father.Host.ThreadArray.Add(ServiceThreadC)
        ServiceThreadC.Start()
        ' Example: DTOReset 30 with no traffic is lowered 30 times, one per pass of about a
        ' second, and the link closes on the 31st pass.
        CountDownDTO = DTOReset
        DataTimeOut.Enabled = True
        Dim Length As Int16
        Try
            ServiceThreadB.Priority = Threading.ThreadPriority.BelowNormal
            ServiceThreadB.Start()
        Catch ex As Exception
            If Not WannaStop Then
                Father.RaiseNewEvent(3, "Service Error.  " & vbCrLf & ex.Message)
                Exit Sub
            End If
        End Try
        Father.Host.ThreadArray.Add(ServiceThreadB)
        Application.DoEvents()
        TCPOut.Blocking = True
        TCPClient.Blocking = True
        ' This loop never ends on its own; it leaves only when CloseLink aborts this thread.
        While True
            Application.DoEvents()
            Try
                Length = CShort(TCPClient.Receive(Buffer, 0, MainModule.BufferLong, Sockets.SocketFlags.Partial))
            Catch
                ' A failed receive has nothing to forward; the last length would send old bytes again.
                Length = 0
            End Try
            If Length <> 0 Then
                CountDownDTO = DTOReset
                Try
                    TCPOut.Send(Buffer, Length, Sockets.SocketFlags.None)
                Catch ex As Exception
                    CloseLink()
                End Try
            Else
                Threading.Thread.Sleep(500)
            End If
        End While
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets every step run even if an earlier one fails. Closing the sockets
    ''' before aborting makes any blocked Receive or Poll in the other threads return. When one of
    ''' the link's own threads calls this, it is aborted last, after the others.
    ''' </summary>
    Friend Sub CloseLink()
        If WannaStop Then Exit Sub
        On Error Resume Next
        WannaStop = True
        ConnectionTimeOut.Enabled = False
        DataTimeOut.Enabled = False
        ' RemoteActive listeners hear about this service before any socket or thread is stopped.
        Father.RaiseRemoteActive(Me)
        ' Under On Error Resume Next, a socket that is Nothing or already closed is skipped.
        TCPClient.Shutdown(Sockets.SocketShutdown.Both)
        TCPOut.Shutdown(Sockets.SocketShutdown.Both)
        TCPClient.Close()
        TCPOut.Close()
        Dim Caller As Threading.Thread = Threading.Thread.CurrentThread
        If ServiceThread.IsAlive And Not ServiceThread Is Caller Then
            ServiceThread.Priority = Threading.ThreadPriority.Highest
            ServiceThread.Abort()
            Father.Host.ThreadArray.Remove(ServiceThread)
        End If
        If ServiceThreadB.IsAlive And Not ServiceThreadB Is Caller Then
            ServiceThreadB.Priority = Threading.ThreadPriority.Highest
            ServiceThreadB.Abort()
            Father.Host.ThreadArray.Remove(ServiceThreadB)
        End If
        If ServiceThreadC.IsAlive And Not ServiceThreadC Is Caller Then
            ServiceThreadC.Priority = Threading.ThreadPriority.Highest
            ServiceThreadC.Abort()
            Father.Host.ThreadArray.Remove(ServiceThreadC)
        End If
        If Caller Is ServiceThread Or Caller Is ServiceThreadB Or Caller Is ServiceThreadC Then
            Father.Host.ThreadArray.Remove(Caller)
            Caller.Abort()
        End If
    End Sub

    ''' <summary>
    ''' While TCPOut is not connected, this counts CountDownCTO down once per second. At zero it
    ''' closes the link only while the link thread runs and the reverse thread has not started.
    ''' </summary>
    Private Sub ConnectionTimeOut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectionTimeOut.Tick
        ' Example: CountDownCTO 5 is lowered on ticks one to five and the link closes on the
        ' sixth, about six seconds after the timer starts.
        If TCPOut.Connected Then
            ConnectionTimeOut.Enabled = False
        Else
            If CountDownCTO <= 0 Then
                ' The tick runs on ServiceThread itself during DoEvents, so that thread reads
                ' Running here. Once ServiceThreadB has started, the connect phase is over.
                If ServiceThread.ThreadState = Threading.ThreadState.Running And ServiceThreadB.ThreadState = Threading.ThreadState.Unstarted Then
                    CloseLink()
                End If
            Else
                CountDownCTO = CType(CountDownCTO - 1, Int16)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Watchdog: each pass checks both sockets for a closed peer, sleeps a second, then lowers
    ''' CountDownDTO. Poll errors, such as on a socket CloseLink already closed, are ignored, so the
    ''' loop runs until CloseLink aborts it.
    ''' </summary>
    Private Sub DataTimeOutThread()
        Dim ClientClosed, OutClosed As Integer
        While True
            Try
                ' Readable with nothing to read means the other side has closed, unless a pump took
                ' the data between Poll and Available, so it must be seen on two passes in a row.
                If TCPClient.Poll(50, Sockets.SelectMode.SelectRead) And TCPClient.Available = 0 Then ClientClosed += 1 Else ClientClosed = 0
                If TCPOut.Poll(50, Sockets.SelectMode.SelectRead) And TCPOut.Available = 0 Then OutClosed += 1 Else OutClosed = 0
                If ClientClosed > 1 Or OutClosed > 1 Then CloseLink()
            Catch ex As Exception

            End Try
            Threading.Thread.Sleep(1000)
            If CountDownDTO <= 0 Then
                CloseLink()
            Else
                CountDownDTO = CType(CountDownDTO - 1, Int16)
            End If
        End While
    End Sub

End Class

''' <summary>
''' Listens on ListenerAddress on its own thread and makes one Class_TCPService for each accepted
''' connection that passes the link limit and the filter. Services read its settings through Father.
''' </summary>
Public Class Class_TCPListener

    ''' <summary>
    ''' Raised from CloseLink, through RaiseRemoteActive, when a service begins to shut down.
    ''' </summary>
    Public Event RemoteActive(ByVal Service As Class_TCPService)
    Public Event NewActive(ByVal Description As String, ByVal Service As Class_TCPService)
    ''' <summary>
    ''' In this file, code 1 logs a connection, 3 an error and 4 a change of service state.
    ''' </summary>
    Public Event NewEvent(ByVal EventClass As Int16, ByVal ExtraData As String)
    Private ListenerThread As Threading.Thread
    Private WannaStop As Boolean = False
    Private ListenerService As Sockets.TcpListener
    Private FilterCheck As FilterCheckClass = New FilterCheckClass
    Friend Host As TCPService
    Private ServiceData As ListenerUse

    Public Structure ListenerUse
        Dim ListenerAddress As IPEndPoint
        Dim OutAddress As IPEndPoint
        Dim MaxLink As Int16
        Dim ConnectionTimeout As Int16
        Dim DataTimeOut As Int16
        Dim FilterMode As Int16
        Dim SystemFilter As Boolean
        Dim FilterList As ArrayList
        Dim FileName As String
    End Structure

    Property FileName() As String
        Get
            FileName = ServiceData.FileName
        End Get
        Set(ByVal Value As String)
            ServiceData.FileName = Value
        End Set
    End Property

    Property ListenerAddress() As IPEndPoint
        Get
            ListenerAddress = ServiceData.ListenerAddress
        End Get
        Set(ByVal Value As IPEndPoint)
            ServiceData.ListenerAddress = Value
        End Set
    End Property

    Property OutAddress() As IPEndPoint
        Get
            OutAddress = ServiceData.OutAddress
        End Get
        Set(ByVal Value As IPEndPoint)
            ServiceData.OutAddress = Value
        End Set
    End Property

    Property MaxLink() As Int16
        Get
            MaxLink = ServiceData.MaxLink
        End Get
        Set(ByVal Value As Int16)
            ServiceData.MaxLink = Value
        End Set
    End Property

    Property ConnectionTimeout() As Int16
        Get
            ConnectionTimeout = ServiceData.ConnectionTimeout
        End Get
        Set(ByVal Value As Int16)
            ServiceData.ConnectionTimeout = Value
        End Set
    End Property

    Property DataTimeout() As Int16
        Get
            DataTimeout = ServiceData.DataTimeOut
        End Get
        Set(ByVal Value As Int16)
            ServiceData.DataTimeOut = Value
        End Set
    End Property
    
    Property FilterMode() As Int16
        Get
            FilterMode = ServiceData.FilterMode
        End Get
        Set(ByVal Value As Int16)
            ServiceData.FilterMode = Value
        End Set
    End Property

    Property SystemFilter() As Boolean
        Get
            SystemFilter = ServiceData.SystemFilter
        End Get
        Set(ByVal Value As Boolean)
            ServiceData.SystemFilter = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the given list itself, so later changes to it are seen by the next filter check.
    ''' </summary>
    Sub SetFilterList(ByVal FilterList As ArrayList)
        ServiceData.FilterList = FilterList
    End Sub

    Function GetFilterList() As ArrayList
        GetFilterList = ServiceData.FilterList
    End Function

    ''' <summary>
    ''' Accepts in a loop until anything throws, which ListenerService.Stop in StopService causes.
    ''' Every exit goes to AbortLoop, which stops and clears the listener.
    ''' </summary>
    Private Sub ServiceThread()
        Dim TmpIPE As IPEndPoint
        WannaStop = False
        Dim tmpAddress As String
        Dim tmpPort As Integer
        Dim tmpIPP As IPEndPoint
        Dim tmpIP As IPAddress
        Try
            RaiseEvent NewEvent(4, "Service Starting...")
            tmpAddress = IPCheckModule.IPConv(ServiceData.ListenerAddress.Address.Address)
            tmpPort = ServiceData.ListenerAddress.Port
            tmpIP = IPAddress.Parse(tmpAddress)
            tmpIPP = New IPEndPoint(tmpIP, tmpPort)
            ListenerService = New Sockets.TcpListener(tmpIPP)
            ListenerService.Start()
            RaiseEvent NewEvent(4, "Service Started.")
        Catch ex As Exception
            RaiseEvent NewEvent(3, "Service Error.  " & vbCrLf & ex.Message)
            GoTo AbortLoop
        End Try
        While True
            Try
                Dim Allow As Boolean = False
                Dim TmpSocket As Sockets.Socket = ListenerService.AcceptSocket
                ' MaxLink 0 means no limit. Otherwise a link is allowed while
                ' Host.ActiveList.Count is below MaxLink: with MaxLink 3 and three entries, the
                ' new socket is closed and reported.
                If ServiceData.MaxLink = 0 Then Allow = True
                If ServiceData.MaxLink > Host.ActiveList.Count Then Allow = True
                If Allow Then
                    TmpIPE = CType(TmpSocket.RemoteEndPoint, IPEndPoint)
                    If FilterCheck.FilterCheck(TmpIPE, ServiceData.FilterMode, ServiceData.FilterList, ServiceData.SystemFilter) Then
                        Dim TmpTCP As New Class_TCPService
                        ' Every field that StartClient and ClientThread read must be set before
                        ' StartClient starts the service's first thread.
                        TmpTCP.Father = Me
                        TmpTCP.TCPClient = TmpSocket
                        TmpTCP.CountDownCTO = ServiceData.ConnectionTimeout
                        TmpTCP.CountDownDTO = ServiceData.DataTimeOut
                        TmpTCP.Description = "TCP Connection: From " & TmpIPE.Address.ToString & ":" & Format(TmpIPE.Port, "")
                        TmpTCP.StartClient()
                        RaiseEvent NewActive(TmpTCP.Description, TmpTCP)
                        RaiseEvent NewEvent(1, "TCP Connection: From " & TmpIPE.Address.ToString & ":" & Format(TmpIPE.Port, ""))
                    Else
                        TmpSocket.Close()
                        RaiseEvent NewEvent(1, "TCP Connection: From " & TmpIPE.Address.ToString & ":" & Format(TmpIPE.Port, "") & " Dropped by filter.")
                    End If
                Else
                    TmpIPE = CType(TmpSocket.RemoteEndPoint, IPEndPoint)
                    TmpSocket.Close()
                    RaiseEvent NewEvent(1, "TCP Connection: From " & TmpIPE.Address.ToString & ":" & Format(TmpIPE.Port, "") & " Dropped by TCP-link maximum filter.")
                End If
            Catch ex As Exception
                ' After StopService the error from the stopped listener is expected and not
                ' reported.
                If Not WannaStop Then
                    RaiseEvent NewEvent(3, "Service Error.  " & vbCrLf & ex.Message)
                End If
                GoTo AbortLoop
            End Try
        End While
AbortLoop:
        Try
            ListenerService.Stop()
        Catch ex As Exception
        End Try
        ListenerService = Nothing
        ' A stop that StopService asked for is reported there.
        If Not WannaStop Then RaiseEvent NewEvent(4, "Service Stopped.")
    End Sub

    ''' <summary>
    ''' A new thread is made on each call. True means only that the thread started; a bind failure
    ''' is reported later through NewEvent.
    ''' </summary>
    Friend Function StartListener() As Boolean
        Try
            ListenerThread = New Threading.Thread(AddressOf ServiceThread)
            ListenerThread.Priority = Threading.ThreadPriority.AboveNormal
            ListenerThread.Start()
            StartListener = True
        Catch ex As Exception
            StartListener = False
        End Try
    End Function

    ''' <summary>
    ''' WannaStop is set first so the accept error caused by Stop is neither reported nor followed
    ''' by a second stopped message. An error at any step skips the steps after it.
    ''' </summary>
    Friend Sub StopService()
        Try
            WannaStop = True
            RaiseEvent NewEvent(4, "Service Stopped.")
            Application.DoEvents()
            ListenerService.Stop()
            Host.CloseThread()
            Host.RefreshActive()
            If Not ListenerThread Is Nothing Then
                ' Aborted only when its state is exactly Running; otherwise it is left to leave
                ' through AbortLoop.
                If ListenerThread.ThreadState = Threading.ThreadState.Running Then ListenerThread.Abort()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Visual Basic lets only the declaring class raise its events, so these wrappers let
    ''' Class_TCPService raise them through the listener.
    ''' </summary>
    Friend Sub RaiseNewEvent(ByVal EventClass As Int16, ByVal ExtraData As String)
        RaiseEvent NewEvent(EventClass, ExtraData)
    End Sub

    Friend Sub RaiseNewActive(ByVal Description As String, ByVal Service As Class_TCPService)
        RaiseEvent NewActive(Description, Service)
    End Sub

    Friend Sub RaiseRemoteActive(ByVal Service As Class_TCPService)
        RaiseEvent RemoteActive(Service)
    End Sub

End Class
