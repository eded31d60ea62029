Option Strict On
Option Explicit On
Friend Module CreateUDPModule

    ''' <summary>
    ''' LoadedUDP keeps one window per file. The name is added before the form is built and removed
    ''' again if any step throws, and the reason is shown, so a failed load can be retried.
    ''' </summary>
    Public Sub CreateUDPService(ByVal FileName As String, Optional ByVal NewFile As Boolean = False)
        Dim ChildForm As UDPService
        If LoadedServices.LoadedUDP.Contains(FileName) Then
            ShowError("This file is loaded.", "Cannot Load Service")
            Exit Sub
        End If
        Try
            LoadedServices.LoadedUDP.Add(FileName)
            ChildForm = New UDPService
            ChildForm.MdiParent = MF
            ChildForm.FileName = FileName
            ' NewFile applies the default settings instead of reading the file.
            If NewFile Then ChildForm.ApplyDefaultSetting() Else ChildForm.LoadFile()
            ChildForm.Show()
        Catch ex As Exception
            ShowError(FileName & vbCrLf & ex.Message, "Cannot Load Service")
            LoadedServices.LoadedUDP.Remove(FileName)
        End Try

    End Sub

End Module
