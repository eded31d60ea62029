Friend Module SystemSettingModule
    Public Structure SystemSettingType
        Public AutoLoad As Boolean
        ''' <summary>
        ''' The number of entries in AutoLoadList.
        ''' </summary>
        Public AutoLoad_Count As Integer
        ''' <summary>
        ''' Where the file dialogs open.
        ''' </summary>
        Public WorkingDirectory As String
        Public Log As Boolean
        ''' <summary>
        ''' False writes the log to the file at LogPath, True to the system event log.
        ''' </summary>
        Public LogMode As Boolean
        Public LogPath As String
        ''' <summary>
        ''' Event class 1.
        ''' </summary>
        Public Log_TCPConnection As Boolean
        ''' <summary>
        ''' Event class 2.
        ''' </summary>
        Public Log_UDPData As Boolean
        ''' <summary>
        ''' Event class 3.
        ''' </summary>
        Public Log_Error As Boolean
        ''' <summary>
        ''' Event class 4: starting, started and stopped.
        ''' </summary>
        Public Log_SystemEvent As Boolean
    End Structure

    Public SystemSettingData As SystemSettingType
    ''' <summary>
    ''' Paths of the .TRD and .URD files opened and started at start-up.
    ''' </summary>
    Public AutoLoadList As New ArrayList
    Public SettingLoaded As Boolean = False
    Public SettingWindow As Setting

    ''' <summary>
    ''' Both settings are kept where MenuItem14_Click keeps "Minimized".
    ''' </summary>
    Friend Sub KeepSetting(ByVal Key As String, ByVal Value As Object)
        SaveSetting("CYLABEX", "Redirector", Key, Value)
    End Sub

    Friend Function KeptSetting(ByVal Key As String, ByVal DefaultValue As Object) As String
        Return GetSetting("CYLABEX", "Redirector", Key, DefaultValue)
    End Function

    ''' <summary>
    ''' Keeps the first Count items of List as Prefix0, Prefix1, ...
    ''' </summary>
    Friend Sub KeepList(ByVal Prefix As String, ByVal Count As Integer, ByVal List As ArrayList)
        For i As Integer = 0 To Count - 1
            KeepSetting(Prefix & i, List(i))
        Next
    End Sub

    Friend Sub LoadList(ByVal Prefix As String, ByVal Count As Integer, ByVal List As ArrayList)
        List.Clear()
        For i As Integer = 0 To Count - 1
            List.Add(KeptSetting(Prefix & i, ""))
        Next
    End Sub

    Sub Load_SystemSetting()
        With SystemSettingData
            .AutoLoad = CBool(KeptSetting("AutoLoad", False))
            .AutoLoad_Count = CInt(KeptSetting("AutoLoad_Count", 0))
            .WorkingDirectory = KeptSetting("WorkingDirectory", "")
            .Log = CBool(KeptSetting("Log", False))
            .LogMode = CBool(KeptSetting("LogMode", False))
            .LogPath = KeptSetting("LogPath", IO.Path.Combine(Application.StartupPath, "Redirector.log"))
            .Log_TCPConnection = CBool(KeptSetting("Log_TCPConnection", True))
            .Log_UDPData = CBool(KeptSetting("Log_UDPData", True))
            .Log_Error = CBool(KeptSetting("Log_Error", True))
            .Log_SystemEvent = CBool(KeptSetting("Log_SystemEvent", True))
            LoadList("AutoLoad_", .AutoLoad_Count, AutoLoadList)
        End With
    End Sub

    Sub Save_SystemSetting()
        With SystemSettingData
            KeepSetting("AutoLoad", .AutoLoad)
            KeepSetting("AutoLoad_Count", .AutoLoad_Count)
            KeepSetting("WorkingDirectory", .WorkingDirectory)
            KeepSetting("Log", .Log)
            KeepSetting("LogMode", .LogMode)
            KeepSetting("LogPath", .LogPath)
            KeepSetting("Log_TCPConnection", .Log_TCPConnection)
            KeepSetting("Log_UDPData", .Log_UDPData)
            KeepSetting("Log_Error", .Log_Error)
            KeepSetting("Log_SystemEvent", .Log_SystemEvent)
            KeepList("AutoLoad_", .AutoLoad_Count, AutoLoadList)
        End With
    End Sub
End Module
