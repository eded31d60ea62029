Friend Module MainModule
    ''' <summary>
    ''' The main window: the MDI parent of every service, setting and about window.
    ''' </summary>
    Public MF As MainForm
    ''' <summary>
    ''' Bound of the TCP pump's buffer. The pumps keep the received length in an Int16, so it stays
    ''' at most 32767.
    ''' </summary>
    Public BufferLong As Int16 = 8192
    Public AboutLoaded As Boolean = False
    Public AboutWindow As About
    Public AboutFamilyLoaded As Boolean = False
    Public AboutFamilyWindow As AboutFamily

    Sub ShowError(ByVal Message As String, ByVal Title As String)
        MessageBox.Show(Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' True for OK, False for Cancel.
    ''' </summary>
    Function ShowAskOC(ByVal Message As String, ByVal Title As String) As Boolean
        Return MessageBox.Show(Message, Title, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
    End Function

    ''' <summary>
    ''' Checks each address with IPCheck. The first bad one is shown with ShowError and gives False.
    ''' </summary>
    Function ValidIPs(ByVal ParamArray IPs() As String) As Boolean
        For Each IP As String In IPs
            If Not IPCheckModule.IPCheck(IP) Then
                ShowError("""" & IP & """ is not a valid IP address.", "Invalid IP Address")
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Runs Work on the thread that owns Window. The services report on their own threads, and a
    ''' failing report (the window closing, a log that cannot be written) must not end them, so
    ''' it is dropped.
    ''' </summary>
    Sub RunOnWindow(ByVal Window As Control, ByVal Work As MethodInvoker)
        Try
            If Window.InvokeRequired Then Window.Invoke(Work) Else Work()
        Catch ex As Exception
        End Try
    End Sub

    Sub Main()
        Load_SystemSetting()
        Load_DefaultSetting()
        MF = New MainForm
        ' MenuItem14_Click keeps "1" while starting minimized is ticked.
        MF.MenuItem14.Checked = (KeptSetting("Minimized", "0") = "1")
        Application.Run(MF)
    End Sub
End Module
