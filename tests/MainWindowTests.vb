''' <summary>
''' Checks the main window MF as built, and that its About menu items reuse an open window. A new
''' window is made only after the old one closes, which is tracked through AboutWindow,
''' AboutFamilyWindow and their Loaded flags.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub MainWindowIsBuiltWithItsResources()
        Run(Sub()
                Assert.NotNull(MF.Icon)
                Assert.NotNull(MF.NotifyIcon1.Icon)
                Assert.True(MF.IsMdiContainer)
                ' The top menu items are compared in order, ampersands included.
                Assert.Equal({"&System", "Ser&vice", "&Windows"}, MF.Menu.MenuItems.Cast(Of MenuItem)().Select(Function(Item) Item.Text))
                Assert.Equal(6, MF.ToolBar1.Buttons.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub AboutWindowsAreReusedWhileOpen()
        Run(Sub()
                MF.MenuItem3.PerformClick()
                Dim First As About = AboutWindow
                MF.MenuItem3.PerformClick()
                ' A second click while the window is open gives back the same instance.
                Assert.Same(First, AboutWindow)
                AboutWindow.Close()
                ' Closing clears the flag, so the next click builds a new window.
                Assert.False(AboutLoaded)
                MF.MenuItem3.PerformClick()
                Assert.NotSame(First, AboutWindow)
                AboutWindow.Close()

                MF.MenuItem15.PerformClick()
                Dim Family As AboutFamily = AboutFamilyWindow
                MF.MenuItem15.PerformClick()
                Assert.Same(Family, AboutFamilyWindow)
                Assert.Contains("UDP", Family.Label1.Text)
                Family.Close()
                Assert.False(AboutFamilyLoaded)
            End Sub)
    End Sub
End Class
