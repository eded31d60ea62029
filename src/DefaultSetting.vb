''' <summary>
''' Default Setting: the TCP auto-close seconds and the default filter. OK writes them back.
''' </summary>
Public Class DefaultSetting
    ''' <summary>
    ''' The controls get copies of the in-memory settings and rules, so nothing reaches
    ''' DefaultSettingData or DefaultFilter until OK is pressed.
    ''' </summary>
    Private Sub DefaultSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DefaultSettingLoaded = True
        AutoClose.Value = DefaultSettingData.TCP_AutoClose
        FilterMode.SelectedIndex = DefaultSettingData.Filter_Mode
        FilterList.Items.AddRange(DefaultFilter.ToArray())
    End Sub

    Private Sub DefaultSetting_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        DefaultSettingLoaded = False
    End Sub

    Private Sub AddRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddRule.Click
        FilterRule.AddRule(FilterList)
    End Sub

    Private Sub RemoveRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveRule.Click
        FilterList.Items.Remove(FilterList.SelectedItem)
    End Sub

    ''' <summary>
    ''' OK replaces DefaultFilter with the list box's rules and sets Filter_ItemCount from the new
    ''' count, so that Save_DefaultSetting keeps exactly those rules. Nothing is written to storage
    ''' here.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        DefaultSettingData.TCP_AutoClose = CShort(AutoClose.Value)
        DefaultSettingData.Filter_Mode = CShort(FilterMode.SelectedIndex)
        DefaultFilter.Clear()
        DefaultFilter.AddRange(FilterList.Items)
        DefaultSettingData.Filter_ItemCount = DefaultFilter.Count
        Close()
    End Sub

    ''' <summary>
    ''' Cancel leaves DefaultSettingData and DefaultFilter as they were, so any edits made in the
    ''' window are dropped.
    ''' </summary>
    Private Sub CancelSettingButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelSettingButton.Click
        Close()
    End Sub
End Class
