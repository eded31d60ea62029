Friend Module DefaultSettingModule
    Public Structure DefaultSettingType
        ''' <summary>
        ''' Seconds without data before a TCP link closes, for services whose data timeout is -1.
        ''' </summary>
        Public TCP_AutoClose As Int16
        ''' <summary>
        ''' 0 off, 1 block list, 2 allow list.
        ''' </summary>
        Public Filter_Mode As Int16
        ''' <summary>
        ''' The number of rules in DefaultFilter.
        ''' </summary>
        Public Filter_ItemCount As Integer
    End Structure

    Public DefaultSettingData As DefaultSettingType
    ''' <summary>
    ''' The default filter's rules, for services that use the default filter.
    ''' </summary>
    Public DefaultFilter As New ArrayList
    Public DefaultSettingLoaded As Boolean = False
    Public DefaultSettingWindow As DefaultSetting

    Sub Load_DefaultSetting()
        With DefaultSettingData
            .TCP_AutoClose = CShort(KeptSetting("TCP_AutoClose", 300))
            .Filter_Mode = CShort(KeptSetting("Filter_Mode", 0))
            .Filter_ItemCount = CInt(KeptSetting("Filter_ItemCount", 0))
            LoadList("Filter_", .Filter_ItemCount, DefaultFilter)
        End With
    End Sub

    Sub Save_DefaultSetting()
        With DefaultSettingData
            KeepSetting("TCP_AutoClose", .TCP_AutoClose)
            KeepSetting("Filter_Mode", .Filter_Mode)
            KeepSetting("Filter_ItemCount", .Filter_ItemCount)
            KeepList("Filter_", .Filter_ItemCount, DefaultFilter)
        End With
    End Sub
End Module
