''' <summary>
''' System Setting. ShowModule.ShowSetting fills the controls; OK writes them back.
''' </summary>
Public Class Setting
    Private Sub Setting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SettingLoaded = True
    End Sub

    Private Sub Setting_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        SettingLoaded = False
    End Sub

    ''' <summary>
    ''' In OK, CheckBox1 sets AutoLoad and CheckBox2 sets Log. Their groups are only hidden, not
    ''' cleared, so the hidden values are still written back.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        GroupBox1.Visible = CheckBox1.Checked
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        GroupBox2.Visible = CheckBox2.Checked
    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        ' Clearing FileName stops the last pick from being offered again. A cancelled dialog adds
        ' nothing.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = SystemSettingData.WorkingDirectory
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then ListBox1.Items.Add(OpenFileDialog1.FileName)
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        ListBox1.Items.Remove(ListBox1.SelectedItem)
    End Sub

    ''' <summary>
    ''' AutoLoadList is rebuilt from the list box, and AutoLoad_Count is taken from its count, so
    ''' KeepList and LoadList walk the same entries. Save_SystemSetting keeps them; OK itself does
    ''' not.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        With SystemSettingData
            .AutoLoad = CheckBox1.Checked
            AutoLoadList.Clear()
            AutoLoadList.AddRange(ListBox1.Items)
            .AutoLoad_Count = AutoLoadList.Count
            .WorkingDirectory = TextBox1.Text
            .Log = CheckBox2.Checked
            ' RadioButton2 selects the system event log. With RadioButton1 checked, the log goes
            ' to the file instead.
            .LogMode = RadioButton2.Checked
            ' The path box is filled only for file logging, so an empty one keeps the old path.
            If RadioButton1.Checked Then .LogPath = TextBox2.Text
            ' The boxes map to WriteLog's event classes as follows: CheckBox3 is class 1,
            ' CheckBox6 class 2, CheckBox4 class 3 and CheckBox5 class 4.
            .Log_TCPConnection = CheckBox3.Checked
            .Log_UDPData = CheckBox6.Checked
            .Log_Error = CheckBox4.Checked
            .Log_SystemEvent = CheckBox5.Checked
        End With
        Close()
    End Sub

    Private Sub CancelSettingButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelSettingButton.Click
        Close()
    End Sub
End Class
