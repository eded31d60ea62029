<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DefaultSetting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.AutoClose = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.FilterMode = New System.Windows.Forms.ComboBox
        Me.FilterList = New System.Windows.Forms.ListBox
        Me.AddRule = New System.Windows.Forms.Button
        Me.RemoveRule = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.CancelSettingButton = New System.Windows.Forms.Button
        CType(Me.AutoClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 16)
        Me.Label1.Text = "TCP auto-close (seconds)"
        '
        'AutoClose
        '
        Me.AutoClose.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.AutoClose.Location = New System.Drawing.Point(170, 8)
        Me.AutoClose.Name = "AutoClose"
        Me.AutoClose.Size = New System.Drawing.Size(80, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 16)
        Me.Label2.Text = "Default filter"
        '
        'FilterMode
        '
        Me.FilterMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterMode.Items.AddRange(New Object() {"Off", "Block list", "Allow list"})
        Me.FilterMode.Location = New System.Drawing.Point(170, 34)
        Me.FilterMode.Name = "FilterMode"
        Me.FilterMode.Size = New System.Drawing.Size(100, 21)
        '
        'FilterList
        '
        Me.FilterList.Location = New System.Drawing.Point(8, 60)
        Me.FilterList.Name = "FilterList"
        Me.FilterList.Size = New System.Drawing.Size(300, 108)
        '
        'AddRule
        '
        Me.AddRule.Location = New System.Drawing.Point(316, 60)
        Me.AddRule.Name = "AddRule"
        Me.AddRule.Size = New System.Drawing.Size(72, 24)
        Me.AddRule.Text = "Add..."
        '
        'RemoveRule
        '
        Me.RemoveRule.Location = New System.Drawing.Point(316, 88)
        Me.RemoveRule.Name = "RemoveRule"
        Me.RemoveRule.Size = New System.Drawing.Size(72, 24)
        Me.RemoveRule.Text = "Remove"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(232, 176)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 24)
        Me.OKButton.Text = "OK"
        '
        'CancelSettingButton
        '
        Me.CancelSettingButton.Location = New System.Drawing.Point(313, 176)
        Me.CancelSettingButton.Name = "CancelSettingButton"
        Me.CancelSettingButton.Size = New System.Drawing.Size(75, 24)
        Me.CancelSettingButton.Text = "Cancel"
        '
        'DefaultSetting
        '
        Me.AcceptButton = Me.OKButton
        Me.CancelButton = Me.CancelSettingButton
        Me.ClientSize = New System.Drawing.Size(396, 208)
        Me.Text = "Default Setting"
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AutoClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.FilterMode)
        Me.Controls.Add(Me.FilterList)
        Me.Controls.Add(Me.AddRule)
        Me.Controls.Add(Me.RemoveRule)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelSettingButton)
        Me.Name = "DefaultSetting"
        CType(Me.AutoClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AutoClose As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FilterMode As System.Windows.Forms.ComboBox
    Friend WithEvents FilterList As System.Windows.Forms.ListBox
    Friend WithEvents AddRule As System.Windows.Forms.Button
    Friend WithEvents RemoveRule As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelSettingButton As System.Windows.Forms.Button
End Class
