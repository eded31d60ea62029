''' <summary>
''' Composes one rule in a form that FilterCheckClass.CheckItem reads: "Simple: IP:port", or
''' "IP: x Port: y" where each part is Any, one value or "From a To b".
''' </summary>
Public Class FilterRule
    ''' <summary>
    ''' The rule made by OK.
    ''' </summary>
    Public Rule As String

    ''' <summary>
    ''' Shows the dialog and adds the rule that OK returns to List; Cancel adds nothing.
    ''' </summary>
    Public Shared Sub AddRule(ByVal List As ListBox)
        Using Dialog As New FilterRule
            If Dialog.ShowDialog() = DialogResult.OK Then List.Items.Add(Dialog.Rule)
        End Using
    End Sub

    Private Shared Function RulePart(ByVal IsAny As Boolean, ByVal IsRange As Boolean, ByVal FromText As String, ByVal ToText As String) As String
        If IsAny Then Return "Any"
        If IsRange Then Return "From " & FromText & " To " & ToText
        Return FromText
    End Function

    ''' <summary>
    ''' A bad IP is shown and the dialog stays open.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        If SimpleRule.Checked Then
            If Not ValidIPs(IPFrom.Text) Then Exit Sub
            Rule = "Simple: " & IPFrom.Text & ":" & PortFrom.Value
        Else
            If IPOne.Checked AndAlso Not ValidIPs(IPFrom.Text) Then Exit Sub
            If IPRange.Checked AndAlso Not ValidIPs(IPFrom.Text, IPTo.Text) Then Exit Sub
            Rule = "IP: " & RulePart(IPAny.Checked, IPRange.Checked, IPFrom.Text, IPTo.Text) & " Port: " & RulePart(PortAny.Checked, PortRange.Checked, PortFrom.Value, PortTo.Value)
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
