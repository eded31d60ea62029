''' <summary>
''' Opens the settings and default-settings child windows of the main MDI form. ShowSetting fills a
''' new Setting form from SystemSettingData and AutoLoadList only when SettingLoaded is false.
''' Otherwise the stored SettingWindow is restored, shown and brought forward as it is.
''' </summary>
Friend Module ShowModule
    Sub ShowSetting()
        If Not SettingLoaded Then
            Dim Window As New Setting

            Window.MdiParent = MF
            SettingWindow = Window

            Window.CheckBox1.Checked = SystemSettingData.AutoLoad
            ' Hides the auto-load group when auto-load is off; the log group below is hidden the
            ' same way.
            If Window.CheckBox1.Checked = False Then Window.GroupBox1.Visible = False
            Window.ListBox1.Items.Clear()
            If Not SystemSettingData.AutoLoad_Count = 0 Then
                For Each ServerConfigurationFileName As String In AutoLoadList
                    ' Strips null characters and trailing spaces, so entries padded to a fixed
                    ' length show clean names.
                    Window.ListBox1.Items.Add(RTrim(Replace(ServerConfigurationFileName, vbNullChar, "")))
                Next
            End If

            Window.TextBox1.Text = SystemSettingData.WorkingDirectory

            Window.CheckBox2.Checked = SystemSettingData.Log
            If Window.CheckBox2.Checked = False Then Window.GroupBox2.Visible = False
            ' LogMode False selects the first option and shows LogPath, while True selects the
            ' second and leaves TextBox2 unchanged.
            If SystemSettingData.LogMode = False Then
                Window.RadioButton1.Checked = True
                Window.TextBox2.Text = SystemSettingData.LogPath
            Else
                Window.RadioButton2.Checked = True
            End If
            Window.CheckBox3.Checked = SystemSettingData.Log_TCPConnection
            Window.CheckBox6.Checked = SystemSettingData.Log_UDPData
            Window.CheckBox4.Checked = SystemSettingData.Log_Error
            Window.CheckBox5.Checked = SystemSettingData.Log_SystemEvent

            ' Rebuilds the tab list in a fixed order so the form shows exactly these three pages.
            Window.TabControl1.TabPages.Clear()
            Window.TabControl1.TabPages.Add(Window.TabPage1)
            Window.TabControl1.TabPages.Add(Window.TabPage2)
            Window.TabControl1.TabPages.Add(Window.TabPage3)
        End If
        SettingWindow.WindowState = System.Windows.Forms.FormWindowState.Normal
        SettingWindow.Show()
        SettingWindow.BringToFront()
    End Sub
    Sub ShowDefaultSetting()
        ' A new DefaultSetting is created only when the flag is false; otherwise the existing
        ' instance is restored and reused.
        If Not DefaultSettingLoaded Then
            DefaultSettingWindow = New DefaultSetting
            DefaultSettingWindow.MdiParent = MF
        End If
        DefaultSettingWindow.WindowState = System.Windows.Forms.FormWindowState.Normal
        DefaultSettingWindow.Show()
        DefaultSettingWindow.BringToFront()
    End Sub
End Module
