<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilterRule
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
        Me.SimpleRule = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.IPAny = New System.Windows.Forms.RadioButton
        Me.IPOne = New System.Windows.Forms.RadioButton
        Me.IPRange = New System.Windows.Forms.RadioButton
        Me.IPFrom = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.IPTo = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PortAny = New System.Windows.Forms.RadioButton
        Me.PortOne = New System.Windows.Forms.RadioButton
        Me.PortRange = New System.Windows.Forms.RadioButton
        Me.PortFrom = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.PortTo = New System.Windows.Forms.NumericUpDown
        Me.OKButton = New System.Windows.Forms.Button
        Me.CancelRuleButton = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PortFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PortTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SimpleRule
        '
        Me.SimpleRule.Location = New System.Drawing.Point(12, 12)
        Me.SimpleRule.Name = "SimpleRule"
        Me.SimpleRule.Size = New System.Drawing.Size(300, 20)
        Me.SimpleRule.Text = "Simple rule: the IP and the port below, exactly"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.IPAny)
        Me.GroupBox1.Controls.Add(Me.IPOne)
        Me.GroupBox1.Controls.Add(Me.IPRange)
        Me.GroupBox1.Controls.Add(Me.IPFrom)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.IPTo)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(300, 80)
        Me.GroupBox1.Text = "IP"
        '
        'IPAny
        '
        Me.IPAny.Checked = True
        Me.IPAny.Location = New System.Drawing.Point(8, 20)
        Me.IPAny.Name = "IPAny"
        Me.IPAny.Size = New System.Drawing.Size(50, 20)
        Me.IPAny.Text = "Any"
        '
        'IPOne
        '
        Me.IPOne.Location = New System.Drawing.Point(62, 20)
        Me.IPOne.Name = "IPOne"
        Me.IPOne.Size = New System.Drawing.Size(50, 20)
        Me.IPOne.Text = "One"
        '
        'IPRange
        '
        Me.IPRange.Location = New System.Drawing.Point(116, 20)
        Me.IPRange.Name = "IPRange"
        Me.IPRange.Size = New System.Drawing.Size(100, 20)
        Me.IPRange.Text = "From .. To"
        '
        'IPFrom
        '
        Me.IPFrom.Location = New System.Drawing.Point(8, 48)
        Me.IPFrom.Name = "IPFrom"
        Me.IPFrom.Size = New System.Drawing.Size(120, 20)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(134, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 16)
        Me.Label1.Text = "To"
        '
        'IPTo
        '
        Me.IPTo.Location = New System.Drawing.Point(162, 48)
        Me.IPTo.Name = "IPTo"
        Me.IPTo.Size = New System.Drawing.Size(120, 20)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PortAny)
        Me.GroupBox2.Controls.Add(Me.PortOne)
        Me.GroupBox2.Controls.Add(Me.PortRange)
        Me.GroupBox2.Controls.Add(Me.PortFrom)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.PortTo)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 124)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 80)
        Me.GroupBox2.Text = "Port"
        '
        'PortAny
        '
        Me.PortAny.Checked = True
        Me.PortAny.Location = New System.Drawing.Point(8, 20)
        Me.PortAny.Name = "PortAny"
        Me.PortAny.Size = New System.Drawing.Size(50, 20)
        Me.PortAny.Text = "Any"
        '
        'PortOne
        '
        Me.PortOne.Location = New System.Drawing.Point(62, 20)
        Me.PortOne.Name = "PortOne"
        Me.PortOne.Size = New System.Drawing.Size(50, 20)
        Me.PortOne.Text = "One"
        '
        'PortRange
        '
        Me.PortRange.Location = New System.Drawing.Point(116, 20)
        Me.PortRange.Name = "PortRange"
        Me.PortRange.Size = New System.Drawing.Size(100, 20)
        Me.PortRange.Text = "From .. To"
        '
        'PortFrom
        '
        Me.PortFrom.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.PortFrom.Location = New System.Drawing.Point(8, 48)
        Me.PortFrom.Name = "PortFrom"
        Me.PortFrom.Size = New System.Drawing.Size(120, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(134, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.Text = "To"
        '
        'PortTo
        '
        Me.PortTo.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.PortTo.Location = New System.Drawing.Point(162, 48)
        Me.PortTo.Name = "PortTo"
        Me.PortTo.Size = New System.Drawing.Size(120, 20)
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(156, 212)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 24)
        Me.OKButton.Text = "OK"
        '
        'CancelRuleButton
        '
        Me.CancelRuleButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelRuleButton.Location = New System.Drawing.Point(237, 212)
        Me.CancelRuleButton.Name = "CancelRuleButton"
        Me.CancelRuleButton.Size = New System.Drawing.Size(75, 24)
        Me.CancelRuleButton.Text = "Cancel"
        '
        'FilterRule
        '
        Me.AcceptButton = Me.OKButton
        Me.CancelButton = Me.CancelRuleButton
        Me.ClientSize = New System.Drawing.Size(324, 248)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter Rule"
        Me.Controls.Add(Me.SimpleRule)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelRuleButton)
        Me.Name = "FilterRule"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PortFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PortTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SimpleRule As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents IPAny As System.Windows.Forms.RadioButton
    Friend WithEvents IPOne As System.Windows.Forms.RadioButton
    Friend WithEvents IPRange As System.Windows.Forms.RadioButton
    Friend WithEvents IPFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents IPTo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PortAny As System.Windows.Forms.RadioButton
    Friend WithEvents PortOne As System.Windows.Forms.RadioButton
    Friend WithEvents PortRange As System.Windows.Forms.RadioButton
    Friend WithEvents PortFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PortTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelRuleButton As System.Windows.Forms.Button
End Class
