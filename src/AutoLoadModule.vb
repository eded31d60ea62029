''' <summary>
''' Starts saved server services at startup by walking the auto-load list and opening each
''' configuration file as a UDP or TCP service window inside the main MDI form. The last three
''' characters of the file name choose the kind, and names ending in neither are skipped. Each run
''' helper records the file in its loaded-services set before building the window, so a second
''' request for the same file is refused. If loading or starting throws, the helper removes the file
''' from that set again.
''' </summary>
Friend Module AutoLoadModule
    Sub AutoLoad()
        Dim i As Integer
        ' Iterates by the stored count rather than the list's own size, so that count must not
        ' exceed the entries in AutoLoadList.
        For i = 0 To SystemSettingData.AutoLoad_Count - 1
            Dim ServerConfigurationFileName As String = AutoLoadList.Item(i)
            If Right(ServerConfigurationFileName, 3) = "URD" Then
                RunUDPService(ServerConfigurationFileName)
            ElseIf Right(ServerConfigurationFileName, 3) = "TRD" Then
                RunTCPService(ServerConfigurationFileName)
            End If
            ' Lets the UI process pending messages between services so the main window stays
            ' responsive while several start.
            Application.DoEvents()
        Next
    End Sub
    Private Sub RunUDPService(ByVal FileName As String)
        If LoadedServices.LoadedUDP.Contains(FileName) Then
            ShowError("This file is loaded.", "Cannot Load Service")
            Exit Sub
        End If

        Try
            ' Recorded before the window is built so that any failure below is undone by the
            ' Catch, leaving the file loadable again.
            LoadedServices.LoadedUDP.Add(FileName)
            Dim Window As New UDPService
            Window.MdiParent = MF
            Window.FileName = FileName
            Window.LoadFile()
            Window.Show()
            ' Settings are locked only after the file is loaded and the window shown, and the
            ' service starts last.
            Window.DisableSetting()
            Window.StartService()
        Catch ex As Exception
            ShowError(FileName & vbCrLf & ex.Message, "Cannot Load Service")
            LoadedServices.LoadedUDP.Remove(FileName)
        End Try
    End Sub
    Private Sub RunTCPService(ByVal FileName As String)
        If LoadedServices.LoadedTCP.Contains(FileName) Then
            ShowError("This file is loaded.", "Cannot Load Service")
            Exit Sub
        End If

        Try
            LoadedServices.LoadedTCP.Add(FileName)
            Dim Window As New TCPService
            Window.MdiParent = MF
            Window.FileName = FileName
            Window.LoadFile()
            Window.Show()
            Window.DisableSetting()
            Window.StartService()
        Catch ex As Exception
            ShowError(FileName & vbCrLf & ex.Message, "Cannot Load Service")
            LoadedServices.LoadedTCP.Remove(FileName)
        End Try
    End Sub
End Module
