Partial Class frmホストデータ取込

    Friend WithEvents opt名簿データ As System.Windows.Forms.RadioButton
    Friend WithEvents opt異動データ As System.Windows.Forms.RadioButton
    Friend WithEvents lbl名簿登録日 As System.Windows.Forms.Label
    Friend WithEvents dtp名簿登録日 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl登録区分 As System.Windows.Forms.Label
    Friend WithEvents cbo登録区分 As System.Windows.Forms.ComboBox
    Friend WithEvents cmd取込実行 As System.Windows.Forms.Button
    Friend WithEvents cmd戻る As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.opt名簿データ = New System.Windows.Forms.RadioButton
        Me.opt異動データ = New System.Windows.Forms.RadioButton
        Me.lbl名簿登録日 = New System.Windows.Forms.Label
        Me.dtp名簿登録日 = New System.Windows.Forms.DateTimePicker
        Me.lbl登録区分 = New System.Windows.Forms.Label
        Me.cbo登録区分 = New System.Windows.Forms.ComboBox
        Me.cmd取込実行 = New System.Windows.Forms.Button
        Me.cmd戻る = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'opt名簿データ
        '
        Me.opt名簿データ.Checked = True
        Me.opt名簿データ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt名簿データ.Location = New System.Drawing.Point(25, 25)
        Me.opt名簿データ.Name = "opt名簿データ"
        Me.opt名簿データ.Size = New System.Drawing.Size(200, 26)
        Me.opt名簿データ.TabIndex = 0
        Me.opt名簿データ.TabStop = True
        Me.opt名簿データ.Text = "名簿データ（新規登録）"
        '
        'opt異動データ
        '
        Me.opt異動データ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt異動データ.Location = New System.Drawing.Point(240, 25)
        Me.opt異動データ.Name = "opt異動データ"
        Me.opt異動データ.Size = New System.Drawing.Size(200, 26)
        Me.opt異動データ.TabIndex = 1
        Me.opt異動データ.Text = "異動データ"
        '
        'lbl名簿登録日
        '
        Me.lbl名簿登録日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl名簿登録日.Location = New System.Drawing.Point(25, 70)
        Me.lbl名簿登録日.Name = "lbl名簿登録日"
        Me.lbl名簿登録日.Size = New System.Drawing.Size(110, 23)
        Me.lbl名簿登録日.TabIndex = 10
        Me.lbl名簿登録日.Text = "名簿登録日"
        Me.lbl名簿登録日.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtp名簿登録日
        '
        Me.dtp名簿登録日.CustomFormat = "yyyy年MM月dd日"
        Me.dtp名簿登録日.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dtp名簿登録日.CalendarFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dtp名簿登録日.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp名簿登録日.Location = New System.Drawing.Point(140, 70)
        Me.dtp名簿登録日.Name = "dtp名簿登録日"
        Me.dtp名簿登録日.Size = New System.Drawing.Size(166, 23)
        Me.dtp名簿登録日.TabIndex = 2
        '
        'lbl登録区分
        '
        Me.lbl登録区分.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl登録区分.Location = New System.Drawing.Point(25, 110)
        Me.lbl登録区分.Name = "lbl登録区分"
        Me.lbl登録区分.Size = New System.Drawing.Size(110, 23)
        Me.lbl登録区分.TabIndex = 11
        Me.lbl登録区分.Text = "登録区分"
        Me.lbl登録区分.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbo登録区分
        '
        Me.cbo登録区分.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo登録区分.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo登録区分.Location = New System.Drawing.Point(140, 110)
        Me.cbo登録区分.Name = "cbo登録区分"
        Me.cbo登録区分.Size = New System.Drawing.Size(166, 23)
        Me.cbo登録区分.TabIndex = 3
        '
        'cmd取込実行
        '
        Me.cmd取込実行.BackColor = System.Drawing.Color.White
        Me.cmd取込実行.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd取込実行.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd取込実行.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd取込実行.Enabled = False
        Me.cmd取込実行.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd取込実行.Image = My.Resources.Resources.取り込み
        Me.cmd取込実行.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd取込実行.Location = New System.Drawing.Point(260, 160)
        Me.cmd取込実行.Name = "cmd取込実行"
        Me.cmd取込実行.Size = New System.Drawing.Size(88, 59)
        Me.cmd取込実行.TabIndex = 4
        Me.cmd取込実行.Text = "取込実行"
        Me.cmd取込実行.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd取込実行.UseVisualStyleBackColor = False
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.White
        Me.cmd戻る.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd戻る.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd戻る.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd戻る.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.Image = My.Resources.Resources.戻る小
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd戻る.Location = New System.Drawing.Point(360, 160)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(88, 59)
        Me.cmd戻る.TabIndex = 5
        Me.cmd戻る.Text = "戻る"
        Me.cmd戻る.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'frmホストデータ取込
        '
        Me.AcceptButton = Me.cmd取込実行
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(473, 240)
        Me.Controls.Add(Me.opt名簿データ)
        Me.Controls.Add(Me.opt異動データ)
        Me.Controls.Add(Me.lbl名簿登録日)
        Me.Controls.Add(Me.dtp名簿登録日)
        Me.Controls.Add(Me.lbl登録区分)
        Me.Controls.Add(Me.cbo登録区分)
        Me.Controls.Add(Me.cmd取込実行)
        Me.Controls.Add(Me.cmd戻る)
        Me.MaximizeBox = False
        Me.Name = "frmホストデータ取込"
        Me.Text = "ホストデータ取込"
        Me.ResumeLayout(False)

    End Sub

End Class
