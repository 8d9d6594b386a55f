<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm帳票
    Inherits EturanKanri.frmベース

    Private Sub InitializeComponent()
        Me.opt選挙人名簿閲覧状況一覧 = New System.Windows.Forms.RadioButton
        Me.opt公示用閲覧状況一覧 = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt日付開始 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt日付終了 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt公示日 = New System.Windows.Forms.TextBox
        Me.cmd印刷 = New System.Windows.Forms.Button
        Me.cmdプレビュー = New System.Windows.Forms.Button
        Me.cmd保存 = New System.Windows.Forms.Button
        Me.cmd戻る = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'opt選挙人名簿閲覧状況一覧
        '
        Me.opt選挙人名簿閲覧状況一覧.AutoSize = True
        Me.opt選挙人名簿閲覧状況一覧.Checked = True
        Me.opt選挙人名簿閲覧状況一覧.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt選挙人名簿閲覧状況一覧.Location = New System.Drawing.Point(20, 20)
        Me.opt選挙人名簿閲覧状況一覧.Name = "opt選挙人名簿閲覧状況一覧"
        Me.opt選挙人名簿閲覧状況一覧.Size = New System.Drawing.Size(200, 20)
        Me.opt選挙人名簿閲覧状況一覧.TabIndex = 0
        Me.opt選挙人名簿閲覧状況一覧.TabStop = True
        Me.opt選挙人名簿閲覧状況一覧.Text = "選挙人名簿閲覧状況一覧"
        Me.opt選挙人名簿閲覧状況一覧.UseVisualStyleBackColor = True
        '
        'opt公示用閲覧状況一覧
        '
        Me.opt公示用閲覧状況一覧.AutoSize = True
        Me.opt公示用閲覧状況一覧.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt公示用閲覧状況一覧.Location = New System.Drawing.Point(260, 20)
        Me.opt公示用閲覧状況一覧.Name = "opt公示用閲覧状況一覧"
        Me.opt公示用閲覧状況一覧.Size = New System.Drawing.Size(200, 20)
        Me.opt公示用閲覧状況一覧.TabIndex = 1
        Me.opt公示用閲覧状況一覧.Text = "公示用閲覧状況一覧"
        Me.opt公示用閲覧状況一覧.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "閲覧日"
        '
        'txt日付開始
        '
        Me.txt日付開始.BackColor = System.Drawing.Color.White
        Me.txt日付開始.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt日付開始.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt日付開始.Location = New System.Drawing.Point(90, 64)
        Me.txt日付開始.MaxLength = 15
        Me.txt日付開始.Name = "txt日付開始"
        Me.txt日付開始.Size = New System.Drawing.Size(138, 23)
        Me.txt日付開始.TabIndex = 2
        Me.txt日付開始.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt日付開始.WordWrap = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(236, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "～"
        '
        'txt日付終了
        '
        Me.txt日付終了.BackColor = System.Drawing.Color.White
        Me.txt日付終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt日付終了.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt日付終了.Location = New System.Drawing.Point(264, 64)
        Me.txt日付終了.MaxLength = 15
        Me.txt日付終了.Name = "txt日付終了"
        Me.txt日付終了.Size = New System.Drawing.Size(138, 23)
        Me.txt日付終了.TabIndex = 3
        Me.txt日付終了.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt日付終了.WordWrap = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(20, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 103
        Me.Label3.Text = "公示日"
        '
        'txt公示日
        '
        Me.txt公示日.BackColor = System.Drawing.Color.White
        Me.txt公示日.Enabled = False
        Me.txt公示日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt公示日.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt公示日.Location = New System.Drawing.Point(90, 104)
        Me.txt公示日.MaxLength = 15
        Me.txt公示日.Name = "txt公示日"
        Me.txt公示日.Size = New System.Drawing.Size(138, 23)
        Me.txt公示日.TabIndex = 4
        Me.txt公示日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt公示日.WordWrap = False
        '
        'cmd印刷
        '
        Me.cmd印刷.BackColor = System.Drawing.Color.White
        Me.cmd印刷.BackgroundImage = My.Resources.管理ボタン背景_青044_
        Me.cmd印刷.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd印刷.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd印刷.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd印刷.Image = My.Resources.プリンタ
        Me.cmd印刷.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd印刷.Location = New System.Drawing.Point(20, 160)
        Me.cmd印刷.Name = "cmd印刷"
        Me.cmd印刷.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd印刷.Size = New System.Drawing.Size(120, 44)
        Me.cmd印刷.TabIndex = 5
        Me.cmd印刷.Text = "     印刷"
        Me.cmd印刷.UseVisualStyleBackColor = False
        '
        'cmdプレビュー
        '
        Me.cmdプレビュー.BackColor = System.Drawing.Color.White
        Me.cmdプレビュー.BackgroundImage = My.Resources.管理ボタン背景_青044_
        Me.cmdプレビュー.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdプレビュー.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdプレビュー.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdプレビュー.Image = My.Resources.プレビュー
        Me.cmdプレビュー.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdプレビュー.Location = New System.Drawing.Point(150, 160)
        Me.cmdプレビュー.Name = "cmdプレビュー"
        Me.cmdプレビュー.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdプレビュー.Size = New System.Drawing.Size(140, 44)
        Me.cmdプレビュー.TabIndex = 6
        Me.cmdプレビュー.Text = "     プレビュー"
        Me.cmdプレビュー.UseVisualStyleBackColor = False
        '
        'cmd保存
        '
        Me.cmd保存.BackColor = System.Drawing.Color.White
        Me.cmd保存.BackgroundImage = My.Resources.管理ボタン背景_青044_
        Me.cmd保存.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd保存.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd保存.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd保存.Image = My.Resources.ＦＤ
        Me.cmd保存.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd保存.Location = New System.Drawing.Point(300, 160)
        Me.cmd保存.Name = "cmd保存"
        Me.cmd保存.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd保存.Size = New System.Drawing.Size(120, 44)
        Me.cmd保存.TabIndex = 7
        Me.cmd保存.Text = "     保存"
        Me.cmd保存.UseVisualStyleBackColor = False
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.White
        Me.cmd戻る.BackgroundImage = My.Resources.管理ボタン背景_青044_
        Me.cmd戻る.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd戻る.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd戻る.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.Image = My.Resources.戻る小
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd戻る.Location = New System.Drawing.Point(452, 160)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd戻る.Size = New System.Drawing.Size(88, 44)
        Me.cmd戻る.TabIndex = 8
        Me.cmd戻る.Text = "  戻る"
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'frm帳票
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(560, 224)
        Me.Controls.Add(Me.cmd戻る)
        Me.Controls.Add(Me.cmd保存)
        Me.Controls.Add(Me.cmdプレビュー)
        Me.Controls.Add(Me.cmd印刷)
        Me.Controls.Add(Me.txt公示日)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt日付終了)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt日付開始)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.opt公示用閲覧状況一覧)
        Me.Controls.Add(Me.opt選挙人名簿閲覧状況一覧)
        Me.Name = "frm帳票"
        Me.Text = "帳票"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents opt選挙人名簿閲覧状況一覧 As System.Windows.Forms.RadioButton
    Friend WithEvents opt公示用閲覧状況一覧 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt日付開始 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt日付終了 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt公示日 As System.Windows.Forms.TextBox
    Friend WithEvents cmd印刷 As System.Windows.Forms.Button
    Friend WithEvents cmdプレビュー As System.Windows.Forms.Button
    Friend WithEvents cmd保存 As System.Windows.Forms.Button
    Friend WithEvents cmd戻る As System.Windows.Forms.Button
End Class
