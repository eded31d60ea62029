Option Strict On
Option Explicit On
Friend Module CreateTCPModule

    ''' <summary>
    ''' LoadedTCP keeps one window per file. The name is added before the form is built and removed
    ''' again if any step throws, and the reason is shown, so a failed load can be retried.
    ''' </summary>
    Public Sub CreateTCPService(ByVal FileName As String, Optional ByVal NewFile As Boolean = False)
        Dim ChildForm As TCPService
        If LoadedServices.LoadedTCP.Contains(FileName) Then
            ShowError("This file is loaded.", "Cannot Load Service")
            Exit Sub
        End If
        Try
            LoadedServices.LoadedTCP.Add(FileName)
            ChildForm = New TCPService
            ChildForm.MdiParent = MF
            ChildForm.FileName = FileName
            ' NewFile applies the default settings instead of reading the file.
            If NewFile Then ChildForm.ApplyDefaultSetting() Else ChildForm.LoadFile()
            ChildForm.Show()
        Catch ex As Exception
            ShowError(FileName & vbCrLf & ex.Message, "Cannot Load Service")
            LoadedServices.LoadedTCP.Remove(FileName)
        End Try

    End Sub

End Module
