<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmカレンダー
    Inherits frmベース

    Friend WithEvents cal日付 As System.Windows.Forms.MonthCalendar
    Friend WithEvents cmd選択 As System.Windows.Forms.Button
    Friend WithEvents cmdキャンセル As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cal日付 = New System.Windows.Forms.MonthCalendar
        Me.cmd選択 = New System.Windows.Forms.Button
        Me.cmdキャンセル = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cal日付
        '
        Me.cal日付.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cal日付.Location = New System.Drawing.Point(12, 12)
        Me.cal日付.MaxSelectionCount = 1
        Me.cal日付.Name = "cal日付"
        Me.cal日付.TabIndex = 0
        '
        'cmd選択
        '
        Me.cmd選択.Location = New System.Drawing.Point(12, 190)
        Me.cmd選択.Name = "cmd選択"
        Me.cmd選択.Size = New System.Drawing.Size(90, 30)
        Me.cmd選択.TabIndex = 1
        Me.cmd選択.Text = "選択"
        '
        'cmdキャンセル
        '
        Me.cmdキャンセル.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdキャンセル.Location = New System.Drawing.Point(140, 190)
        Me.cmdキャンセル.Name = "cmdキャンセル"
        Me.cmdキャンセル.Size = New System.Drawing.Size(90, 30)
        Me.cmdキャンセル.TabIndex = 2
        Me.cmdキャンセル.Text = "キャンセル"
        '
        'frmカレンダー
        '
        Me.AcceptButton = Me.cmd選択
        Me.CancelButton = Me.cmdキャンセル
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.ClientSize = New System.Drawing.Size(260, 232)
        Me.Controls.Add(Me.cal日付)
        Me.Controls.Add(Me.cmd選択)
        Me.Controls.Add(Me.cmdキャンセル)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmカレンダー"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "カレンダー"
        Me.ResumeLayout(False)

    End Sub

End Class
