' Lets the user pick a saved redirector file in an open dialog that starts in the working
' directory. It hands the file to the TCP or UDP loader according to its extension, with NewFile
' False so the settings are read from the file.
Option Strict On
Option Explicit On
Public Class LoadFromFileClass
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

    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog
        Me.FileDialog.Filter = "TCP Redirector|*.TRD|UDP Redirector|*.URD"

    End Sub

#End Region

    Sub LoadFromFile()
        FileDialog.FileName = ""
        FileDialog.InitialDirectory = SystemSettingModule.SystemSettingData.WorkingDirectory
        FileDialog.ShowDialog()
        If FileDialog.FileName <> "" Then
            ' The type comes from the last three characters of the path: "b.URD" gives "URD". A
            ' name ending in neither URD nor TRD loads nothing.
            If Right(FileDialog.FileName, 3) = "URD" Then
                CreateUDPModule.CreateUDPService(FileDialog.FileName, False)
            ElseIf Right(FileDialog.FileName, 3) = "TRD" Then
                CreateTCPModule.CreateTCPService(FileDialog.FileName, False)
            End If
        End If
    End Sub

End Class
