<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TCPService
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListenIP = New System.Windows.Forms.TextBox
        Me.ListenPort = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.OutIP = New System.Windows.Forms.TextBox
        Me.OutPort = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.MaxLink = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.ConnectionTimeout = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.DataTimeout = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.FilterMode = New System.Windows.Forms.ComboBox
        Me.SystemFilter = New System.Windows.Forms.CheckBox
        Me.FilterList = New System.Windows.Forms.ListBox
        Me.AddRule = New System.Windows.Forms.Button
        Me.RemoveRule = New System.Windows.Forms.Button
        Me.StartButton = New System.Windows.Forms.Button
        Me.StopButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.EventList = New System.Windows.Forms.ListBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.LinkList = New System.Windows.Forms.ListBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.ListenPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OutPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ListenIP)
        Me.GroupBox1.Controls.Add(Me.ListenPort)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.OutIP)
        Me.GroupBox1.Controls.Add(Me.OutPort)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.MaxLink)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ConnectionTimeout)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.DataTimeout)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.FilterMode)
        Me.GroupBox1.Controls.Add(Me.SystemFilter)
        Me.GroupBox1.Controls.Add(Me.FilterList)
        Me.GroupBox1.Controls.Add(Me.AddRule)
        Me.GroupBox1.Controls.Add(Me.RemoveRule)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(456, 252)
        Me.GroupBox1.Text = "Setting"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 16)
        Me.Label1.Text = "Listen IP and port"
        '
        'ListenIP
        '
        Me.ListenIP.Location = New System.Drawing.Point(160, 20)
        Me.ListenIP.Name = "ListenIP"
        Me.ListenIP.Size = New System.Drawing.Size(140, 20)
        '
        'ListenPort
        '
        Me.ListenPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.ListenPort.Location = New System.Drawing.Point(308, 20)
        Me.ListenPort.Name = "ListenPort"
        Me.ListenPort.Size = New System.Drawing.Size(80, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 16)
        Me.Label2.Text = "Out IP and port"
        '
        'OutIP
        '
        Me.OutIP.Location = New System.Drawing.Point(160, 46)
        Me.OutIP.Name = "OutIP"
        Me.OutIP.Size = New System.Drawing.Size(140, 20)
        '
        'OutPort
        '
        Me.OutPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.OutPort.Location = New System.Drawing.Point(308, 46)
        Me.OutPort.Name = "OutPort"
        Me.OutPort.Size = New System.Drawing.Size(80, 20)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 16)
        Me.Label3.Text = "Max links (0: no limit)"
        '
        'MaxLink
        '
        Me.MaxLink.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.MaxLink.Location = New System.Drawing.Point(160, 72)
        Me.MaxLink.Name = "MaxLink"
        Me.MaxLink.Size = New System.Drawing.Size(80, 20)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 16)
        Me.Label4.Text = "Connection timeout"
        '
        'ConnectionTimeout
        '
        Me.ConnectionTimeout.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.ConnectionTimeout.Location = New System.Drawing.Point(160, 98)
        Me.ConnectionTimeout.Name = "ConnectionTimeout"
        Me.ConnectionTimeout.Size = New System.Drawing.Size(80, 20)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 16)
        Me.Label5.Text = "Data timeout (-1: default)"
        '
        'DataTimeout
        '
        Me.DataTimeout.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.DataTimeout.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.DataTimeout.Location = New System.Drawing.Point(160, 124)
        Me.DataTimeout.Name = "DataTimeout"
        Me.DataTimeout.Size = New System.Drawing.Size(80, 20)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 16)
        Me.Label6.Text = "Filter"
        '
        'FilterMode
        '
        Me.FilterMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterMode.Items.AddRange(New Object() {"Off", "Block list", "Allow list"})
        Me.FilterMode.Location = New System.Drawing.Point(160, 150)
        Me.FilterMode.Name = "FilterMode"
        Me.FilterMode.Size = New System.Drawing.Size(100, 21)
        '
        'SystemFilter
        '
        Me.SystemFilter.Location = New System.Drawing.Point(270, 150)
        Me.SystemFilter.Name = "SystemFilter"
        Me.SystemFilter.Size = New System.Drawing.Size(180, 20)
        Me.SystemFilter.Text = "Use the default filter too"
        '
        'FilterList
        '
        Me.FilterList.Location = New System.Drawing.Point(8, 176)
        Me.FilterList.Name = "FilterList"
        Me.FilterList.Size = New System.Drawing.Size(360, 68)
        '
        'AddRule
        '
        Me.AddRule.Location = New System.Drawing.Point(376, 176)
        Me.AddRule.Name = "AddRule"
        Me.AddRule.Size = New System.Drawing.Size(72, 24)
        Me.AddRule.Text = "Add..."
        '
        'RemoveRule
        '
        Me.RemoveRule.Location = New System.Drawing.Point(376, 204)
        Me.RemoveRule.Name = "RemoveRule"
        Me.RemoveRule.Size = New System.Drawing.Size(72, 24)
        Me.RemoveRule.Text = "Remove"
        '
        'StartButton
        '
        Me.StartButton.Location = New System.Drawing.Point(8, 268)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(75, 24)
        Me.StartButton.Text = "Start"
        '
        'StopButton
        '
        Me.StopButton.Enabled = False
        Me.StopButton.Location = New System.Drawing.Point(89, 268)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(75, 24)
        Me.StopButton.Text = "Stop"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(170, 268)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 24)
        Me.SaveButton.Text = "Save"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 300)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 16)
        Me.Label7.Text = "Events"
        '
        'EventList
        '
        Me.EventList.Location = New System.Drawing.Point(8, 318)
        Me.EventList.Name = "EventList"
        Me.EventList.Size = New System.Drawing.Size(456, 82)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 406)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 16)
        Me.Label8.Text = "Open links"
        '
        'LinkList
        '
        Me.LinkList.Location = New System.Drawing.Point(8, 424)
        Me.LinkList.Name = "LinkList"
        Me.LinkList.Size = New System.Drawing.Size(456, 56)
        '
        'TCPService
        '
        Me.ClientSize = New System.Drawing.Size(472, 488)
        Me.Text = "TCP Redirector"
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.StopButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.EventList)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LinkList)
        Me.Name = "TCPService"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.ListenPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OutPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListenIP As System.Windows.Forms.TextBox
    Friend WithEvents ListenPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OutIP As System.Windows.Forms.TextBox
    Friend WithEvents OutPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MaxLink As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ConnectionTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DataTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents FilterMode As System.Windows.Forms.ComboBox
    Friend WithEvents SystemFilter As System.Windows.Forms.CheckBox
    Friend WithEvents FilterList As System.Windows.Forms.ListBox
    Friend WithEvents AddRule As System.Windows.Forms.Button
    Friend WithEvents RemoveRule As System.Windows.Forms.Button
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents EventList As System.Windows.Forms.ListBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LinkList As System.Windows.Forms.ListBox
End Class
