''' <summary>
''' One TCP service and its .TRD file: one line each for the listen IP and port, the out IP and
''' port, MaxLink, ConnectionTimeout, DataTimeout, FilterMode and SystemFilter, then one line a
''' rule.
''' </summary>
Public Class TCPService
    Public FileName As String
    ''' <summary>
    ''' The threads of the open links. Link threads add and remove their own.
    ''' </summary>
    Public ThreadArray As ArrayList = ArrayList.Synchronized(New ArrayList)
    ''' <summary>
    ''' The open links (Class_TCPService); MaxLink is compared with its Count.
    ''' </summary>
    Public ActiveList As New ArrayList
    Private WithEvents Listener As Class_TCPListener

    Private Sub TCPService_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "TCP Redirector - " & FileName
    End Sub

    ''' <summary>
    ''' A new service: listen on every address, use the default filter and the default data
    ''' timeout, no own filter and no limits.
    ''' </summary>
    Sub ApplyDefaultSetting()
        ListenIP.Text = "0.0.0.0"
        MaxLink.Value = 0
        ConnectionTimeout.Value = 0
        DataTimeout.Value = -1
        FilterMode.SelectedIndex = 0
        SystemFilter.Checked = True
        FilterList.Items.Clear()
    End Sub

    Sub LoadFile()
        Dim Lines() As String = IO.File.ReadAllLines(FileName)
        ListenIP.Text = Lines(0)
        ListenPort.Value = CDec(Lines(1))
        OutIP.Text = Lines(2)
        OutPort.Value = CDec(Lines(3))
        MaxLink.Value = CDec(Lines(4))
        ConnectionTimeout.Value = CDec(Lines(5))
        DataTimeout.Value = CDec(Lines(6))
        FilterMode.SelectedIndex = CInt(Lines(7))
        SystemFilter.Checked = CBool(Lines(8))
        FilterList.Items.Clear()
        For i As Integer = 9 To Lines.Length - 1
            FilterList.Items.Add(Lines(i))
        Next
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        If Not ValidIPs(ListenIP.Text, OutIP.Text) Then Exit Sub
        Dim Lines As New ArrayList(New Object() {ListenIP.Text, ListenPort.Value, OutIP.Text, OutPort.Value, MaxLink.Value, ConnectionTimeout.Value, DataTimeout.Value, FilterMode.SelectedIndex, SystemFilter.Checked})
        Lines.AddRange(FilterList.Items)
        IO.File.WriteAllText(FileName, Join(Lines.ToArray(), vbCrLf) & vbCrLf)
    End Sub

    ''' <summary>
    ''' Locks the setting while the service runs.
    ''' </summary>
    Sub DisableSetting()
        GroupBox1.Enabled = False
        StartButton.Enabled = False
        StopButton.Enabled = True
    End Sub

    Private Sub EnableSetting()
        GroupBox1.Enabled = True
        StartButton.Enabled = True
        StopButton.Enabled = False
    End Sub

    ''' <summary>
    ''' The endpoints are built from IPConv's number, which the listener turns back with
    ''' IPConv(...Address.Address).
    ''' </summary>
    Sub StartService()
        If Not ValidIPs(ListenIP.Text, OutIP.Text) Then
            EnableSetting()
            Exit Sub
        End If
        Listener = New Class_TCPListener
        Listener.Host = Me
        Listener.FileName = FileName
        Listener.ListenerAddress = New Net.IPEndPoint(IPCheckModule.IPConv(ListenIP.Text), CInt(ListenPort.Value))
        Listener.OutAddress = New Net.IPEndPoint(IPCheckModule.IPConv(OutIP.Text), CInt(OutPort.Value))
        Listener.MaxLink = CShort(MaxLink.Value)
        Listener.ConnectionTimeout = CShort(ConnectionTimeout.Value)
        Listener.DataTimeout = CShort(DataTimeout.Value)
        Listener.FilterMode = CShort(FilterMode.SelectedIndex)
        Listener.SystemFilter = SystemFilter.Checked
        Listener.SetFilterList(New ArrayList(FilterList.Items))
        Listener.StartListener()
    End Sub

    Private Sub StopService()
        If Listener Is Nothing Then Exit Sub
        Listener.StopService()
        Listener = Nothing
        EnableSetting()
    End Sub

    ''' <summary>
    ''' Ends every open link; each one aborts its own threads.
    ''' </summary>
    Sub CloseThread()
        For Each Link As Class_TCPService In ActiveList.ToArray()
            Link.CloseLink()
        Next
        ActiveList.Clear()
    End Sub

    Sub RefreshActive()
        LinkList.Items.Clear()
        For Each Link As Class_TCPService In ActiveList
            LinkList.Items.Add(Link.Description)
        Next
    End Sub

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        DisableSetting()
        StartService()
    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        StopService()
    End Sub

    Private Sub AddRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddRule.Click
        FilterRule.AddRule(FilterList)
    End Sub

    Private Sub RemoveRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveRule.Click
        FilterList.Items.Remove(FilterList.SelectedItem)
    End Sub

    Private Sub Listener_NewEvent(ByVal EventClass As Short, ByVal ExtraData As String) Handles Listener.NewEvent
        ShowEvent(Me, EventList, EventClass, FileName, ExtraData)
    End Sub

    Private Sub Listener_NewActive(ByVal Description As String, ByVal Service As Class_TCPService) Handles Listener.NewActive
        RunOnWindow(Me, Sub()
                            ActiveList.Add(Service)
                            RefreshActive()
                        End Sub)
    End Sub

    Private Sub Listener_RemoteActive(ByVal Service As Class_TCPService) Handles Listener.RemoteActive
        RunOnWindow(Me, Sub()
                            ActiveList.Remove(Service)
                            RefreshActive()
                        End Sub)
    End Sub

    ''' <summary>
    ''' Closing the window stops its service; the file can then be opened again.
    ''' </summary>
    Private Sub TCPService_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        StopService()
        LoadedServices.LoadedTCP.Remove(FileName)
    End Sub
End Class
