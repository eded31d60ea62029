' Main MDI window of the redirector program, routing menu items, toolbar buttons and the tray icon
' to redirector creation, settings windows and shutdown. Window flags such as AboutLoaded, the MF
' parent form and SystemSettingData are shared state kept outside this class. Timer1 and Timer2
' each fire once to run auto-loading and apply the start-minimized choice. Minimizing hides the
' form behind NotifyIcon1, and closing asks for confirmation, closes child windows, saves settings
' and then ends the process.
Imports System.ComponentModel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'About window
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' An existing About window is reused while AboutLoaded is True; otherwise a new one is
        ' created and parented to MF.
        If AboutLoaded = False Then
            AboutWindow = New About
            AboutWindow.MdiParent = MF
        End If
        AboutWindow.WindowState = FormWindowState.Normal
        AboutWindow.Show()
    End Sub

    'System_Close
    Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling the event keeps the application and all redirectors running when the user
        ' declines.
        If ShowAskOC("Do you really want to close all redirector services and shut down Redirector?", "Close Redirector") = False Then
            e.Cancel = True
        Else
            ' Tool windows are closed first, then every remaining MDI child, and settings are
            ' saved only after all windows have closed.
            If AboutLoaded = True Then AboutWindow.Close()
            If SettingLoaded = True Then SettingWindow.Close()
            If DefaultSettingLoaded = True Then DefaultSettingWindow.Close()
            'Check if there is redirector on screen!
            If MF.MdiChildren.Length <> 0 Then
                Dim MDIs As Form
                For Each MDIs In MF.MdiChildren
                    MDIs.Close()
                Next
            End If
            Save_DefaultSetting()
            Save_SystemSetting()
        End If
    End Sub

    'Exit
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Close()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Buttons are matched by their Text, so renaming a toolbar button silently disables its
        ' action.
        Select Case e.Button.Text
            Case "New TCP Redirector"
                ClickTCP()
            Case "New UDP Redirector"
                ClickUDP()
            Case "Load from File"
                ClickFile()
            Case "Default Setting"
                ClickDefaultSetting()
        End Select
    End Sub

    Private Sub ClickDefaultSetting()
        ShowDefaultSetting()
        ' Shrinking and restoring the width by one pixel raises Resize twice and forces a relayout
        ' with no net size change.
        Me.Width = Me.Width - 1
        Me.Width = Me.Width + 1
    End Sub

    'DefaultSetting
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        ClickDefaultSetting()
    End Sub

    'ShowOption
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ShowSetting()
        Me.Width = Me.Width - 1
        Me.Width = Me.Width + 1
    End Sub


    'Start with minimized window
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        MenuItem14.Checked = Not MenuItem14.Checked
        ' The check mark is toggled before saving, so the stored value "1" or "0" reflects the new
        ' state under CYLABEX, Redirector, Minimized.
        SaveSetting("CYLABEX", "Redirector", "Minimized", IIf(MenuItem14.Checked = True, "1", "0"))
    End Sub

    'AutoLoad
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes this a one-shot, and AutoLoad runs only when
        ' auto-loading is on and the count is not zero.
        Timer1.Enabled = False
        If SystemSettingData.AutoLoad And SystemSettingData.AutoLoad_Count <> 0 Then
            AutoLoad()
        End If
    End Sub

    Private Sub ClickTCP()
        Dim CTCP As New CreateTCPClass
        CTCP.CreateTCPFile()
        ' Same one-pixel width nudge as in ClickDefaultSetting, applied after the new TCP
        ' redirector is created.
        Me.Width = Me.Width - 1
        Me.Width = Me.Width + 1
    End Sub

    Private Sub ClickUDP()
        Dim CUDP As New CreateUDPClass
        CUDP.CreateUDPFile()
        Me.Width = Me.Width - 1
        Me.Width = Me.Width + 1
    End Sub

    Private Sub ClickFile()
        Dim LFile As New LoadFromFileClass
        LFile.LoadFromFile()
        Me.Width = Me.Width - 1
        Me.Width = Me.Width + 1
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        ClickTCP()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        ClickUDP()
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        ClickFile()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        If AboutFamilyLoaded = False Then
            AboutFamilyWindow = New AboutFamily
            AboutFamilyWindow.MdiParent = MF
        End If
        AboutFamilyWindow.WindowState = FormWindowState.Normal
        AboutFamilyWindow.Show()
    End Sub

    Private Sub MainForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The tray icon is hidden before End, because End terminates the process immediately and
        ' skips normal cleanup.
        NotifyIcon1.Visible = False
        End
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Close()
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        ' Restoring from the tray always maximizes, whatever the window state was before
        ' minimizing.
        WindowState = FormWindowState.Maximized
        Me.Visible = True
        NotifyIcon1.Visible = False
    End Sub

    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Select Case WindowState
            ' Minimizing moves the form into the tray, and any other state shows the form and
            ' removes the tray icon.
            Case Is = FormWindowState.Minimized
                NotifyIcon1.Visible = True
                Me.Visible = False
            Case Else
                Me.Visible = True
                NotifyIcon1.Visible = False
        End Select
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Also one-shot; setting Minimized here raises Resize, which hides the form to the tray.
        Timer2.Enabled = False
        If MenuItem14.Checked = True Then
            WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        ' Double-clicking the tray icon restores the form the same way as MenuItem16.
        WindowState = FormWindowState.Maximized
        Me.Visible = True
        NotifyIcon1.Visible = False
    End Sub
End Class
