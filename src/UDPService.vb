''' <summary>
''' One UDP service and its .URD file: one line each for the listen IP and port, the server IP and
''' port, FilterMode and SystemFilter, then one line a rule.
''' </summary>
Public Class UDPService
    Public FileName As String
    Private WithEvents Service As Class_UDPService

    Private Sub UDPService_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "UDP Redirector - " & FileName
    End Sub

    ''' <summary>
    ''' A new service: listen on every address, use the default filter, no own filter.
    ''' </summary>
    Sub ApplyDefaultSetting()
        ListenIP.Text = "0.0.0.0"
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
        FilterMode.SelectedIndex = CInt(Lines(4))
        SystemFilter.Checked = CBool(Lines(5))
        FilterList.Items.Clear()
        For i As Integer = 6 To Lines.Length - 1
            FilterList.Items.Add(Lines(i))
        Next
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        If Not ValidIPs(ListenIP.Text, OutIP.Text) Then Exit Sub
        Dim Lines As New ArrayList(New Object() {ListenIP.Text, ListenPort.Value, OutIP.Text, OutPort.Value, FilterMode.SelectedIndex, SystemFilter.Checked})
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
    ''' The endpoints are built from IPConv's number, which the service turns back with
    ''' IPConv(...Address.Address).
    ''' </summary>
    Sub StartService()
        If Not ValidIPs(ListenIP.Text, OutIP.Text) Then
            EnableSetting()
            Exit Sub
        End If
        Service = New Class_UDPService
        Service.Address = New Net.IPEndPoint(IPCheckModule.IPConv(ListenIP.Text), CInt(ListenPort.Value))
        Service.OutDataIP = New Net.IPEndPoint(IPCheckModule.IPConv(OutIP.Text), CInt(OutPort.Value))
        Service.FilterMode = CShort(FilterMode.SelectedIndex)
        Service.SystemFilter = SystemFilter.Checked
        Service.SetFilterList(New ArrayList(FilterList.Items))
        Service.StartService()
    End Sub

    Private Sub StopService()
        If Service Is Nothing Then Exit Sub
        Service.StopService()
        Service = Nothing
        EnableSetting()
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

    Private Sub Service_NewEvent(ByVal EventClass As Short, ByVal ExtraData As String) Handles Service.NewEvent
        ShowEvent(Me, EventList, EventClass, FileName, ExtraData)
    End Sub

    ''' <summary>
    ''' Closing the window stops its service; the file can then be opened again.
    ''' </summary>
    Private Sub UDPService_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        StopService()
        LoadedServices.LoadedUDP.Remove(FileName)
    End Sub
End Class
