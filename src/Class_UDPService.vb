' Relays UDP datagrams between local clients and one server endpoint on a background thread.
' StartService seeds the reply target and launches StartServiceThread, which binds a UdpClient to
' Address and loops on Receive. A datagram whose sender equals OutData goes to LastInData. Any
' other sender must pass FilterCheck, then becomes LastInData, and its datagram goes to OutData.
' StopService sets WannaStop and closes the socket, which makes the blocked Receive throw and ends
' the loop.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading



Public Class Class_UDPService
    ''' <summary>
    ''' Codes raised here are 4 for service status, 3 for errors with the exception message, and 2
    ''' for each forwarded or dropped datagram. Handlers raised from the loop run on the service
    ''' thread.
    ''' </summary>
    Event NewEvent(ByVal EventClass As Short, ByVal ExtraData As String)
    Dim ServiceThread As Thread
    Dim FilterCheck As New FilterCheckClass

    Dim SocketLink As UdpClient
    ''' <summary>
    ''' StopService sets this before closing the socket, so the resulting Receive exception is
    ''' treated as a requested stop rather than reported as an error.
    ''' </summary>
    Dim WannaStop As Boolean = False
    ''' <summary>
    ''' This nested structure shadows System.Net.IPAddress inside the class, which is why the code
    ''' spells out System.Net.IPAddress wherever it means the framework type.
    ''' </summary>
    Structure IPAddress
        Dim Address As IPEndPoint

        Dim OutData As IPEndPoint
        ''' <summary>
        ''' Holds the most recently accepted client; server replies are sent here.
        ''' </summary>
        Dim LastInData As IPEndPoint

        Dim SystemFilter As Boolean
        Dim FilterMode As Short
        Dim FilterList As ArrayList
    End Structure
    Dim Setting As New IPAddress
    Public Property LastInDataIP() As IPEndPoint
        Get
            Return Me.Setting.LastInData
        End Get
        Set(ByVal Value As IPEndPoint)

            Me.Setting.LastInData = Value
        End Set
    End Property
    Public Property Address() As IPEndPoint
        Get
            Return Me.Setting.Address
        End Get
        Set(ByVal Value As IPEndPoint)

            Me.Setting.Address = Value
        End Set
    End Property

    Public Property OutDataIP() As IPEndPoint
        Get
            Return Me.Setting.OutData
        End Get
        Set(ByVal Value As IPEndPoint)
            Me.Setting.OutData = Value
        End Set
    End Property

    Public Property SystemFilter() As Boolean
        Get
            Return Me.Setting.SystemFilter
        End Get
        Set(ByVal Value As Boolean)
            Me.Setting.SystemFilter = Value
        End Set
    End Property

    Public Property FilterMode() As Short
        Get
            Return Me.Setting.FilterMode
        End Get
        Set(ByVal Value As Short)
            Me.Setting.FilterMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored ArrayList reference itself, so changes a caller makes are seen by the
    ''' running filter check.
    ''' </summary>
    Public Function GetFilterList() As ArrayList
        Return Me.Setting.FilterList
    End Function

    Public Sub SetFilterList(ByVal List As ArrayList)
        Me.Setting.FilterList = List
    End Sub

    Public Function StartService() As Boolean
        Try
            ' Seeding LastInData with OutData gives the reply path a target before any client has
            ' been accepted.
            Setting.LastInData = Setting.OutData
            ServiceThread = New System.Threading.Thread(AddressOf StartServiceThread)
            With ServiceThread
                .Priority = ThreadPriority.Lowest
                .Start()
            End With
            ' True only means the thread was started; a later bind failure is reported through
            ' event code 3.
            StartService = True
        Catch ex As Exception
            StartService = False
        End Try
    End Function

    Private Sub StartServiceThread()
        WannaStop = False
        RaiseEvent NewEvent(4, "Service Starting...")
        ' ServerIP is built from OutData before the loop starts. Equals compares address and port,
        ' so only datagrams from the server's exact port count as replies.
        Dim ServerIP As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(IPCheckModule.IPConv(Setting.OutData.Address.Address)), Setting.OutData.Port)
        Try
            Dim NewInString As String = IPCheckModule.IPConv(Setting.Address.Address.Address)
            Dim NewPort As Integer = Setting.Address.Port
            Dim NewIP As System.Net.IPAddress = System.Net.IPAddress.Parse(NewInString)
            Dim NewEP As New System.Net.IPEndPoint(NewIP, NewPort)
            ' If binding fails here, the catch reports it and jumps straight to cleanup without
            ' entering the loop.
            SocketLink = New System.Net.Sockets.UdpClient(NewEP)

            NewInString = IPCheckModule.IPConv(Setting.OutData.Address.Address)
            NewPort = Setting.OutData.Port
            NewIP = System.Net.IPAddress.Parse(NewInString)
            NewEP = New System.Net.IPEndPoint(NewIP, NewPort)

            Setting.OutData = NewEP

            RaiseEvent NewEvent(4, "Service Started.")
        Catch ex As Exception
            RaiseEvent NewEvent(3, "Service Error.  " & vbNewLine & ex.Message)
            GoTo ServiceStop

        End Try
        While True
            Windows.Forms.Application.DoEvents()
            Try
                Dim GotIP As New IPEndPoint(System.Net.IPAddress.Any, 0)

                ' Blocks until a datagram arrives and fills GotIP with the sender.
                Dim GotData() As Byte = SocketLink.Receive(GotIP)
                If GotIP.Equals(ServerIP) Then
                    SocketLink.Send(GotData, UBound(GotData) + 1, Setting.LastInData)
                    RaiseEvent NewEvent(2, "UDP Data: From " & GotIP.Address.ToString & ":" & Format(GotIP.Port) & " To " & Setting.LastInData.Address.ToString & ":" & Format(Setting.LastInData.Port))
                Else
                    If FilterCheck.FilterCheck(GotIP, Setting.FilterMode, Setting.FilterList, Setting.SystemFilter) Then
                        ' Each accepted sender replaces the previous one, so replies reach only
                        ' the latest client.
                        Setting.LastInData = GotIP
                        SocketLink.Send(GotData, UBound(GotData) + 1, Setting.OutData)
                        RaiseEvent NewEvent(2, "UDP Data: From " & GotIP.Address.ToString & ":" & Format(GotIP.Port) & " To " & Setting.OutData.Address.ToString & ":" & Format(Setting.OutData.Port))
                    Else
                        RaiseEvent NewEvent(2, "UDP Data: From " & GotIP.Address.ToString & ":" & Format(GotIP.Port) & " Dropped by filter.")
                    End If
                End If

            Catch ex As Exception
                ' A Close from StopService makes Receive throw; that case stays silent.
                If WannaStop = False Then
                    RaiseEvent NewEvent(3, "Service Error.  " & vbNewLine & ex.Message)

                End If
                GoTo ServiceStop
            End Try
        End While

ServiceStop:
        Try
            ' SocketLink may already be closed by StopService, so any error from Close is ignored.
            SocketLink.Close()
        Catch ex As Exception
        End Try
        SocketLink = Nothing
        ' A stop that StopService asked for is reported there.
        If Not WannaStop Then RaiseEvent NewEvent(4, "Service Stopped.")
    End Sub

    Friend Sub StopService()

        WannaStop = True
        ' Errors such as SocketLink already being Nothing are skipped, so the stop message below
        ' is still raised.
        On Error Resume Next
        SocketLink.Close()

        ' Abort is attempted only when the thread reports Running.
        If ServiceThread.ThreadState = ThreadState.Running Then ServiceThread.Abort()
        RaiseEvent NewEvent(4, "Service Stopped.")

    End Sub

End Class
