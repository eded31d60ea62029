''' <summary>
''' Checks that FilterCheckClass.FilterCheck reads each rule form and applies the off, block-list
''' and allow-list modes. It also checks that the default filter is applied ahead of a service's own
''' list. The FilterRule dialog is driven through its OK button to show that it writes rules in
''' exactly the form the filter accepts. Passes builds the endpoint and rule list, so each assertion
''' is one check of a source address and port. IPCheck and IPConv are tested directly because the
''' services build their endpoints from IPConv.
''' </summary>
Public Class FilterTests
    Private Shared Function Passes(ByVal IP As String, ByVal Port As Integer, ByVal Mode As Integer, ByVal UseDefault As Boolean, ByVal ParamArray Rules() As String) As Boolean
        ' Mode takes 0 for off, 1 for a block list and 2 for an allow list. UseDefault brings in
        ' DefaultFilter under DefaultSettingData.Filter_Mode.
        Return New FilterCheckClass().FilterCheck(New IPEndPoint(IPAddress.Parse(IP), Port), Mode, New ArrayList(Rules), UseDefault)
    End Function

    <Fact>
    Public Sub EachRuleFormMatchesWhatItNames()
        Run(Sub()
                Assert.True(Passes("10.0.0.5", 80, 2, False, "Simple: 10.0.0.5:80"))
                Assert.False(Passes("10.0.0.5", 81, 2, False, "Simple: 10.0.0.5:80"))
                Assert.True(Passes("192.168.100.200", 5, 2, False, "IP: Any Port: Any"))
                Assert.True(Passes("10.0.0.5", 80, 2, False, "IP: 10.0.0.5 Port: 80"))
                Assert.False(Passes("10.0.0.6", 80, 2, False, "IP: 10.0.0.5 Port: 80"))
                Assert.False(Passes("10.0.0.5", 8080, 2, False, "IP: 10.0.0.5 Port: 80"))
                Assert.True(Passes("10.0.0.9", 1000, 2, False, "IP: From 10.0.0.1 To 10.0.0.9 Port: From 1000 To 2000"))
                Assert.True(Passes("10.0.0.1", 2000, 2, False, "IP: From 10.0.0.1 To 10.0.0.9 Port: From 1000 To 2000"))
                Assert.False(Passes("10.0.0.10", 1500, 2, False, "IP: From 10.0.0.1 To 10.0.0.9 Port: From 1000 To 2000"))
                Assert.False(Passes("10.0.0.5", 2001, 2, False, "IP: From 10.0.0.1 To 10.0.0.9 Port: From 1000 To 2000"))
                Assert.True(Passes("10.0.0.5", 7, 2, False, "IP: 10.0.0.5 Port: Any"))
                Assert.True(Passes("172.16.0.1", 1500, 2, False, "IP: Any Port: From 1000 To 2000"))
                Assert.False(Passes("172.16.0.1", 999, 2, False, "IP: Any Port: From 1000 To 2000"))
            End Sub)
    End Sub

    <Fact>
    Public Sub BlockAndAllowListsWithTheDefaultFilterFirst()
        Run(Sub()
                Assert.True(Passes("10.0.0.5", 80, 0, False, "IP: Any Port: Any"))
                Assert.False(Passes("10.0.0.5", 80, 1, False, "IP: 10.0.0.5 Port: Any"))
                Assert.True(Passes("10.0.0.6", 80, 1, False, "IP: 10.0.0.5 Port: Any"))
                ' An allow list with no rules lets nothing through.
                Assert.False(Passes("10.0.0.5", 80, 2, False))
                ' DefaultFilter and DefaultSettingData are module-level, so these lines set the
                ' default filter as DefaultSetting's OK would leave it: one rule with a count of
                ' 1.
                DefaultFilter.Add("IP: 10.0.0.5 Port: Any")
                DefaultSettingData.Filter_ItemCount = 1
                DefaultSettingData.Filter_Mode = 1
                Assert.False(Passes("10.0.0.5", 80, 2, True, "IP: Any Port: Any"))
                Assert.True(Passes("10.0.0.5", 80, 2, False, "IP: Any Port: Any"))
                DefaultSettingData.Filter_Mode = 2
                ' As an allow list, the default filter rejects any other address even with the
                ' service's filter off. An address it matches must still pass the service's own
                ' block list.
                Assert.False(Passes("10.0.0.6", 80, 0, True))
                Assert.False(Passes("10.0.0.5", 80, 1, True, "IP: Any Port: 80"))
                Assert.True(Passes("10.0.0.5", 80, 0, True))
            End Sub)
    End Sub

    <Fact>
    Public Sub IPCheckAndIPConv()
        Assert.True(IPCheckModule.IPCheck("10.0.0.255"))
        Assert.False(IPCheckModule.IPCheck("10.0.0.256"))
        Assert.False(IPCheckModule.IPCheck("10.0.0"))
        ' 16909060 is 1×16777216 + 2×65536 + 3×256 + 4, so the first octet is the highest byte.
        ' The Long overload turns the number back into dotted text.
        Assert.Equal(16909060L, IPCheckModule.IPConv("1.2.3.4"))
        Assert.Equal("1.2.3.4", IPCheckModule.IPConv(16909060L))
    End Sub

    ''' <summary>
    ''' Fills the rule dialog as a user would and presses OK.
    ''' </summary>
    Private Shared Function MakeRule(ByVal Fill As Action(Of FilterRule)) As String
        Using Dialog As New FilterRule
            ' Button.PerformClick raises Click only when the button can be selected, which needs
            ' the form to be shown.
            Dialog.Show()
            Fill(Dialog)
            Dialog.OKButton.PerformClick()
            Return Dialog.Rule
        End Using
    End Function

    <Fact>
    Public Sub RuleDialogMakesEachFormAsTheFilterReadsIt()
        Run(Sub()
                Dim Simple As String = MakeRule(Sub(D)
                                                    D.SimpleRule.Checked = True
                                                    D.IPFrom.Text = "10.0.0.5"
                                                    D.PortFrom.Value = 80
                                                End Sub)
                Assert.True(Passes("10.0.0.5", 80, 2, False, Simple))
                Assert.False(Passes("10.0.0.5", 81, 2, False, Simple))
                Assert.True(Passes("10.0.0.5", 80, 2, False, MakeRule(Sub(D) D.IPAny.Checked = True)))
                Dim One As String = MakeRule(Sub(D)
                                                 D.IPOne.Checked = True
                                                 D.IPFrom.Text = "10.0.0.5"
                                                 D.PortOne.Checked = True
                                                 D.PortFrom.Value = 80
                                             End Sub)
                Assert.True(Passes("10.0.0.5", 80, 2, False, One))
                Assert.False(Passes("10.0.0.6", 80, 2, False, One))
                Dim Range As String = MakeRule(Sub(D)
                                                   D.IPRange.Checked = True
                                                   D.IPFrom.Text = "10.0.0.1"
                                                   D.IPTo.Text = "10.0.0.9"
                                                   D.PortRange.Checked = True
                                                   D.PortFrom.Value = 1000
                                                   D.PortTo.Value = 2000
                                               End Sub)
                ' The text is checked word for word, so any change to RulePart's output must still
                ' be accepted by FilterCheck.
                Assert.Equal("IP: From 10.0.0.1 To 10.0.0.9 Port: From 1000 To 2000", Range)
                Assert.True(Passes("10.0.0.9", 2000, 2, False, Range))
                Assert.False(Passes("10.0.0.9", 2001, 2, False, Range))
            End Sub)
    End Sub
End Class
