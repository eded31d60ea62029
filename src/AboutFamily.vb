Public Class AboutFamily
    ' AboutFamilyLoaded tells MainForm to reuse this window while it is open.
    Private Sub AboutFamily_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AboutFamilyLoaded = True
    End Sub

    Private Sub AboutFamily_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        AboutFamilyLoaded = False
    End Sub
End Class
