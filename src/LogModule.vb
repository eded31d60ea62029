Friend Module LogModule
    ''' <summary>
    ''' Called by the service windows with each event. When logging and the event's class (1 TCP
    ''' connections, 2 UDP data, 3 errors, 4 system events) are ticked in System Setting, a line
    ''' with the time, the service's file and the text goes to LogPath, or with LogMode True to the
    ''' system event log.
    ''' </summary>
    Sub WriteLog(ByVal EventClass As Int16, ByVal FileName As String, ByVal ExtraData As String)
        With SystemSettingData
            If Not .Log Then Exit Sub
            Select Case EventClass
                Case 1 : If Not .Log_TCPConnection Then Exit Sub
                Case 2 : If Not .Log_UDPData Then Exit Sub
                Case 3 : If Not .Log_Error Then Exit Sub
                Case 4 : If Not .Log_SystemEvent Then Exit Sub
            End Select
            If .LogMode Then
                EventLog.WriteEntry("Redirector", FileName & "  " & ExtraData, If(EventClass = 3, EventLogEntryType.Error, EventLogEntryType.Information))
            Else
                IO.File.AppendAllText(.LogPath, Format(Now, "yyyy/MM/dd HH:mm:ss") & "  " & FileName & "  " & ExtraData & vbCrLf)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows a service's event in its window's List, on the window's thread, and logs it.
    ''' </summary>
    Sub ShowEvent(ByVal Window As Control, ByVal List As ListBox, ByVal EventClass As Int16, ByVal FileName As String, ByVal ExtraData As String)
        RunOnWindow(Window, Sub()
                                List.Items.Add(Format(Now, "HH:mm:ss") & "  " & ExtraData)
                                WriteLog(EventClass, FileName, ExtraData)
                            End Sub)
    End Sub
End Module
