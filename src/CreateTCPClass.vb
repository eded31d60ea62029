' Asks for a new .TRD file name in a save dialog that opens in the configured working directory.
' It passes the name to CreateTCPService with NewFile True, so the window starts from default
' settings.
Option Strict On
Option Explicit On
Public Class CreateTCPClass
    Inherits System.ComponentModel.Component


#Region " Component Designer 產生的程式碼 "

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        '有關連接到 Windows.Forms 組件設計工具的必要項
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        '這一行為 Component 設計工具所必要的。
        InitializeComponent()

        '在 InitializeComponent() 呼叫之後加入任何初始設定

    End Sub

    'Component 覆寫 Dispose 以清除元件清單。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Component 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FileDialog As System.Windows.Forms.SaveFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FileDialog = New System.Windows.Forms.SaveFileDialog
        Me.FileDialog.Filter = "TCP Redirector|*.TRD"

    End Sub

#End Region

    Public Sub CreateTCPFile()
        'module
        FileDialog.FileName = ""
        FileDialog.InitialDirectory = SystemSettingModule.SystemSettingData.WorkingDirectory
        FileDialog.ShowDialog()
        ' The name was cleared before the dialog, so an empty name means none was chosen and
        ' nothing is created.
        If FileDialog.FileName = "" Then Exit Sub
        CreateTCPModule.CreateTCPService(FileDialog.FileName, True)
    End Sub

End Class
