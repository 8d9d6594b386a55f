Partial Class frm名簿データ一括更新
    Inherits EturanKanri.frmベース

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm名簿データ一括更新))
        Me.elt名簿 = New GrapeCity.Win.ElTabelle.Sheet()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbo名簿登録日 = New System.Windows.Forms.ComboBox()
        Me.cmd照合 = New System.Windows.Forms.Button()
        Me.cmd戻る = New System.Windows.Forms.Button()
        Me.cmd更新 = New System.Windows.Forms.Button()
        Me.opt１１条 = New System.Windows.Forms.RadioButton()
        Me.optＤＶ = New System.Windows.Forms.RadioButton()
        Me.cmd検索 = New System.Windows.Forms.Button()
        Me.cmd貼り付け = New System.Windows.Forms.Button()
        Me.lbl非合致 = New System.Windows.Forms.Label()
        Me.cmd全て解除 = New System.Windows.Forms.Button()
        Me.cmd全て選択 = New System.Windows.Forms.Button()
        Me.cmdコピー = New System.Windows.Forms.Button()
        CType(Me.elt名簿, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'elt名簿
        '
        Me.elt名簿.Data = CType(resources.GetObject("elt名簿.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.elt名簿.Location = New System.Drawing.Point(12, 60)
        Me.elt名簿.Name = "elt名簿"
        Me.elt名簿.Size = New System.Drawing.Size(994, 628)
        Me.elt名簿.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "名簿登録日"
        '
        'cbo名簿登録日
        '
        Me.cbo名簿登録日.BackColor = System.Drawing.Color.White
        Me.cbo名簿登録日.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo名簿登録日.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo名簿登録日.ForeColor = System.Drawing.Color.FromArgb(11, 35, 69)
        Me.cbo名簿登録日.FormattingEnabled = True
        Me.cbo名簿登録日.Items.AddRange(New Object() {"平成１９年６月２日", "平成１９年３月２日", "平成１８年１２月２日"})
        Me.cbo名簿登録日.Location = New System.Drawing.Point(113, 18)
        Me.cbo名簿登録日.Name = "cbo名簿登録日"
        Me.cbo名簿登録日.Size = New System.Drawing.Size(166, 24)
        Me.cbo名簿登録日.TabIndex = 0
        '
        'cmd照合
        '
        Me.cmd照合.BackColor = System.Drawing.Color.White
        Me.cmd照合.BackgroundImage = My.Resources.管理ボタン背景_青034_
        Me.cmd照合.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd照合.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd照合.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd照合.Image = My.Resources.検索小
        Me.cmd照合.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd照合.Location = New System.Drawing.Point(452, 13)
        Me.cmd照合.Name = "cmd照合"
        Me.cmd照合.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd照合.Size = New System.Drawing.Size(125, 34)
        Me.cmd照合.TabIndex = 3
        Me.cmd照合.Text = "  照合"
        Me.cmd照合.UseVisualStyleBackColor = False
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.White
        Me.cmd戻る.BackgroundImage = My.Resources.管理ボタン背景_青034_
        Me.cmd戻る.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd戻る.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd戻る.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.Image = My.Resources.戻る小
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd戻る.Location = New System.Drawing.Point(887, 699)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd戻る.Size = New System.Drawing.Size(118, 34)
        Me.cmd戻る.TabIndex = 8
        Me.cmd戻る.Text = "  戻る"
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'cmd更新
        '
        Me.cmd更新.BackColor = System.Drawing.Color.White
        Me.cmd更新.BackgroundImage = My.Resources.管理ボタン背景_青034_
        Me.cmd更新.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd更新.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd更新.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd更新.Image = My.Resources.更新
        Me.cmd更新.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd更新.Location = New System.Drawing.Point(461, 699)
        Me.cmd更新.Name = "cmd更新"
        Me.cmd更新.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd更新.Size = New System.Drawing.Size(125, 34)
        Me.cmd更新.TabIndex = 7
        Me.cmd更新.Text = "  更新"
        Me.cmd更新.UseVisualStyleBackColor = False
        '
        'opt１１条
        '
        Me.opt１１条.AutoSize = True
        Me.opt１１条.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt１１条.Location = New System.Drawing.Point(298, 20)
        Me.opt１１条.Name = "opt１１条"
        Me.opt１１条.Size = New System.Drawing.Size(64, 20)
        Me.opt１１条.TabIndex = 1
        Me.opt１１条.TabStop = True
        Me.opt１１条.Text = "１１条"
        Me.opt１１条.UseVisualStyleBackColor = True
        '
        'optＤＶ
        '
        Me.optＤＶ.AutoSize = True
        Me.optＤＶ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optＤＶ.Location = New System.Drawing.Point(381, 20)
        Me.optＤＶ.Name = "optＤＶ"
        Me.optＤＶ.Size = New System.Drawing.Size(49, 20)
        Me.optＤＶ.TabIndex = 2
        Me.optＤＶ.TabStop = True
        Me.optＤＶ.Text = "ＤＶ"
        Me.optＤＶ.UseVisualStyleBackColor = True
        '
        'cmd検索
        '
        Me.cmd検索.BackColor = System.Drawing.Color.White
        Me.cmd検索.BackgroundImage = My.Resources.管理ボタン背景_青034_
        Me.cmd検索.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd検索.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd検索.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd検索.Image = My.Resources.検索小
        Me.cmd検索.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd検索.Location = New System.Drawing.Point(868, 13)
        Me.cmd検索.Name = "cmd検索"
        Me.cmd検索.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd検索.Size = New System.Drawing.Size(138, 34)
        Me.cmd検索.TabIndex = 4
        Me.cmd検索.Text = "  設定済検索"
        Me.cmd検索.UseVisualStyleBackColor = False
        '
        'cmd貼り付け
        '
        Me.cmd貼り付け.BackColor = System.Drawing.Color.White
        Me.cmd貼り付け.BackgroundImage = My.Resources.管理ボタン背景_青034_
        Me.cmd貼り付け.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd貼り付け.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd貼り付け.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd貼り付け.Image = My.Resources.貼り付け
        Me.cmd貼り付け.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd貼り付け.Location = New System.Drawing.Point(11, 699)
        Me.cmd貼り付け.Name = "cmd貼り付け"
        Me.cmd貼り付け.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd貼り付け.Size = New System.Drawing.Size(111, 34)
        Me.cmd貼り付け.TabIndex = 6
        Me.cmd貼り付け.Text = "   貼り付け"
        Me.cmd貼り付け.UseVisualStyleBackColor = False
        '
        'lbl非合致
        '
        Me.lbl非合致.AutoSize = True
        Me.lbl非合致.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl非合致.ForeColor = System.Drawing.Color.Red
        Me.lbl非合致.Location = New System.Drawing.Point(583, 22)
        Me.lbl非合致.Name = "lbl非合致"
        Me.lbl非合致.Size = New System.Drawing.Size(113, 16)
        Me.lbl非合致.TabIndex = 142
        Me.lbl非合致.Text = "合致しない件数"
        '
        'cmd全て解除
        '
        Me.cmd全て解除.BackColor = System.Drawing.Color.White
        Me.cmd全て解除.BackgroundImage = My.Resources.管理ボタン背景_青033_
        Me.cmd全て解除.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd全て解除.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd全て解除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd全て解除.Image = My.Resources.消しゴム
        Me.cmd全て解除.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd全て解除.Location = New System.Drawing.Point(311, 699)
        Me.cmd全て解除.Name = "cmd全て解除"
        Me.cmd全て解除.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd全て解除.Size = New System.Drawing.Size(107, 34)
        Me.cmd全て解除.TabIndex = 144
        Me.cmd全て解除.Text = "全て解除"
        Me.cmd全て解除.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd全て解除.UseVisualStyleBackColor = False
        '
        'cmd全て選択
        '
        Me.cmd全て選択.BackColor = System.Drawing.Color.White
        Me.cmd全て選択.BackgroundImage = My.Resources.管理ボタン背景_青033_
        Me.cmd全て選択.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd全て選択.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd全て選択.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd全て選択.Image = My.Resources.鉛筆
        Me.cmd全て選択.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd全て選択.Location = New System.Drawing.Point(161, 699)
        Me.cmd全て選択.Name = "cmd全て選択"
        Me.cmd全て選択.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd全て選択.Size = New System.Drawing.Size(107, 34)
        Me.cmd全て選択.TabIndex = 143
        Me.cmd全て選択.Text = "全て選択"
        Me.cmd全て選択.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd全て選択.UseVisualStyleBackColor = False
        '
        'cmdコピー
        '
        Me.cmdコピー.BackColor = System.Drawing.Color.White
        Me.cmdコピー.BackgroundImage = My.Resources.管理ボタン背景_青034_
        Me.cmdコピー.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdコピー.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdコピー.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdコピー.Image = My.Resources.コピー
        Me.cmdコピー.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdコピー.Location = New System.Drawing.Point(634, 699)
        Me.cmdコピー.Name = "cmdコピー"
        Me.cmdコピー.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdコピー.Size = New System.Drawing.Size(111, 34)
        Me.cmdコピー.TabIndex = 145
        Me.cmdコピー.Text = "   コピー"
        Me.cmdコピー.UseVisualStyleBackColor = False
        '
        'frm名簿データ一括更新
        '
        Me.AcceptButton = Me.cmd照合
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(188, 215, 238)
        Me.ClientSize = New System.Drawing.Size(1018, 743)
        Me.Controls.Add(Me.cmdコピー)
        Me.Controls.Add(Me.cmd全て解除)
        Me.Controls.Add(Me.cmd全て選択)
        Me.Controls.Add(Me.lbl非合致)
        Me.Controls.Add(Me.cmd貼り付け)
        Me.Controls.Add(Me.cmd検索)
        Me.Controls.Add(Me.optＤＶ)
        Me.Controls.Add(Me.opt１１条)
        Me.Controls.Add(Me.cmd更新)
        Me.Controls.Add(Me.elt名簿)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbo名簿登録日)
        Me.Controls.Add(Me.cmd照合)
        Me.Controls.Add(Me.cmd戻る)
        Me.MaximizeBox = False
        Me.Name = "frm名簿データ一括更新"
        Me.Text = "11条・ＤＶ等　一括更新"
        CType(Me.elt名簿, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents cmd戻る As System.Windows.Forms.Button
    Public WithEvents cmd照合 As System.Windows.Forms.Button
    Friend WithEvents cbo名簿登録日 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmd更新 As System.Windows.Forms.Button
    Friend WithEvents opt１１条 As System.Windows.Forms.RadioButton
    Friend WithEvents optＤＶ As System.Windows.Forms.RadioButton
    Public WithEvents cmd検索 As System.Windows.Forms.Button
    Public WithEvents cmd貼り付け As System.Windows.Forms.Button
    Friend WithEvents lbl非合致 As System.Windows.Forms.Label
    Friend WithEvents cmd全て解除 As System.Windows.Forms.Button
    Friend WithEvents cmd全て選択 As System.Windows.Forms.Button
    Public WithEvents cmdコピー As System.Windows.Forms.Button
    Friend WithEvents elt名簿 As GrapeCity.Win.ElTabelle.Sheet
End Class
