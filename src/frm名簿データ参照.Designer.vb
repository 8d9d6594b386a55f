Partial Class frm名簿データ参照
    Inherits EturanKanri.frmベース

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm名簿データ参照))
        Me.txt件数 = New System.Windows.Forms.TextBox
        Me.txt開始行 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.elt名簿 = New GrapeCity.Win.ElTabelle.Sheet
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbo名簿登録日 = New System.Windows.Forms.ComboBox
        Me.lblメッセージ = New System.Windows.Forms.Label
        Me.pnl選択 = New System.Windows.Forms.Panel
        Me.cmd選択 = New System.Windows.Forms.Button
        Me.pnl検索 = New System.Windows.Forms.Panel
        Me.cmd表示 = New System.Windows.Forms.Button
        Me.cmd戻る = New System.Windows.Forms.Button
        CType(Me.elt名簿, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl選択.SuspendLayout()
        Me.pnl検索.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt件数
        '
        Me.txt件数.BackColor = System.Drawing.Color.White
        Me.txt件数.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt件数.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt件数.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt件数.Location = New System.Drawing.Point(530, 6)
        Me.txt件数.MaxLength = 4
        Me.txt件数.Name = "txt件数"
        Me.txt件数.Size = New System.Drawing.Size(97, 23)
        Me.txt件数.TabIndex = 2
        Me.txt件数.Text = "1000"
        Me.txt件数.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt件数.WordWrap = False
        '
        'txt開始行
        '
        Me.txt開始行.BackColor = System.Drawing.Color.White
        Me.txt開始行.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt開始行.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt開始行.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt開始行.Location = New System.Drawing.Point(356, 6)
        Me.txt開始行.MaxLength = 6
        Me.txt開始行.Name = "txt開始行"
        Me.txt開始行.Size = New System.Drawing.Size(97, 23)
        Me.txt開始行.TabIndex = 1
        Me.txt開始行.Text = "1"
        Me.txt開始行.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt開始行.WordWrap = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(294, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 141
        Me.Label4.Text = "開始行"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(472, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "件数"
        '
        'elt名簿
        '
        Me.elt名簿.Data = CType(resources.GetObject("elt名簿.Data"), GrapeCity.Win.ElTabelle.SheetData)
        CType(Me.elt名簿, System.Windows.Forms.Control).Location = New System.Drawing.Point(12, 43)
        Me.elt名簿.Name = "elt名簿"
        CType(Me.elt名簿, System.Windows.Forms.Control).Size = New System.Drawing.Size(994, 688)
        CType(Me.elt名簿, System.Windows.Forms.Control).TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 9)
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
        Me.cbo名簿登録日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo名簿登録日.FormattingEnabled = True
        Me.cbo名簿登録日.Items.AddRange(New Object() {"平成１９年６月２日", "平成１９年３月２日", "平成１８年１２月２日"})
        Me.cbo名簿登録日.Location = New System.Drawing.Point(94, 5)
        Me.cbo名簿登録日.Name = "cbo名簿登録日"
        Me.cbo名簿登録日.Size = New System.Drawing.Size(166, 24)
        Me.cbo名簿登録日.TabIndex = 0
        '
        'lblメッセージ
        '
        Me.lblメッセージ.AutoSize = True
        Me.lblメッセージ.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblメッセージ.Location = New System.Drawing.Point(3, 9)
        Me.lblメッセージ.Name = "lblメッセージ"
        Me.lblメッセージ.Size = New System.Drawing.Size(536, 16)
        Me.lblメッセージ.TabIndex = 0
        Me.lblメッセージ.Text = "条件に該当する名簿が複数あります。表示する名簿を選択してください。"
        '
        'pnl選択
        '
        Me.pnl選択.Controls.Add(Me.cmd選択)
        Me.pnl選択.Controls.Add(Me.lblメッセージ)
        Me.pnl選択.Location = New System.Drawing.Point(12, 144)
        Me.pnl選択.Name = "pnl選択"
        Me.pnl選択.Size = New System.Drawing.Size(798, 34)
        Me.pnl選択.TabIndex = 144
        '
        'cmd選択
        '
        Me.cmd選択.BackColor = System.Drawing.Color.White
        Me.cmd選択.BackgroundImage = My.Resources.管理ボタン背景_青034_
        Me.cmd選択.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd選択.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd選択.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd選択.Image = My.Resources.選択
        Me.cmd選択.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd選択.Location = New System.Drawing.Point(648, 0)
        Me.cmd選択.Name = "cmd選択"
        Me.cmd選択.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd選択.Size = New System.Drawing.Size(125, 34)
        Me.cmd選択.TabIndex = 4
        Me.cmd選択.Text = "   選択"
        Me.cmd選択.UseVisualStyleBackColor = False
        '
        'pnl検索
        '
        Me.pnl検索.Controls.Add(Me.cmd表示)
        Me.pnl検索.Controls.Add(Me.Label1)
        Me.pnl検索.Controls.Add(Me.txt件数)
        Me.pnl検索.Controls.Add(Me.Label3)
        Me.pnl検索.Controls.Add(Me.cbo名簿登録日)
        Me.pnl検索.Controls.Add(Me.Label4)
        Me.pnl検索.Controls.Add(Me.txt開始行)
        Me.pnl検索.Location = New System.Drawing.Point(12, 4)
        Me.pnl検索.Name = "pnl検索"
        Me.pnl検索.Size = New System.Drawing.Size(798, 34)
        Me.pnl検索.TabIndex = 145
        '
        'cmd表示
        '
        Me.cmd表示.BackColor = System.Drawing.Color.White
        Me.cmd表示.BackgroundImage = My.Resources.管理ボタン背景_青034_
        Me.cmd表示.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd表示.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd表示.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd表示.Image = My.Resources.検索小
        Me.cmd表示.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd表示.Location = New System.Drawing.Point(648, 0)
        Me.cmd表示.Name = "cmd表示"
        Me.cmd表示.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd表示.Size = New System.Drawing.Size(125, 34)
        Me.cmd表示.TabIndex = 3
        Me.cmd表示.Text = "  表示"
        Me.cmd表示.UseVisualStyleBackColor = False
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
        Me.cmd戻る.Location = New System.Drawing.Point(888, 4)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd戻る.Size = New System.Drawing.Size(118, 34)
        Me.cmd戻る.TabIndex = 4
        Me.cmd戻る.Text = "  戻る"
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'frm名簿データ参照
        '
        Me.AcceptButton = Me.cmd表示
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1018, 743)
        Me.Controls.Add(Me.pnl検索)
        Me.Controls.Add(Me.pnl選択)
        Me.Controls.Add(Me.elt名簿)
        Me.Controls.Add(Me.cmd戻る)
        Me.MaximizeBox = False
        Me.Name = "frm名簿データ参照"
        Me.Text = "名簿データ参照"
        CType(Me.elt名簿, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl選択.ResumeLayout(False)
        Me.pnl選択.PerformLayout()
        Me.pnl検索.ResumeLayout(False)
        Me.pnl検索.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents cmd戻る As System.Windows.Forms.Button
    Public WithEvents cmd表示 As System.Windows.Forms.Button
    Friend WithEvents cbo名簿登録日 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents elt名簿 As GrapeCity.Win.ElTabelle.Sheet
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt開始行 As System.Windows.Forms.TextBox
    Public WithEvents cmd選択 As System.Windows.Forms.Button
    Friend WithEvents lblメッセージ As System.Windows.Forms.Label
    Friend WithEvents pnl選択 As System.Windows.Forms.Panel
    Friend WithEvents pnl検索 As System.Windows.Forms.Panel
    Friend WithEvents txt件数 As System.Windows.Forms.TextBox
End Class
