Public Class About
    ' AboutLoaded tells MainForm to reuse this window while it is open.
    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AboutLoaded = True
    End Sub

    Private Sub About_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        AboutLoaded = False
    End Sub
End Class
