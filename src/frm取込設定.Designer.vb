<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm取込設定
    Inherits frmベース

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm取込設定))
        Me.grp取込設定 = New System.Windows.Forms.GroupBox
        Me.lblホストデータファイル = New System.Windows.Forms.Label
        Me.txtホストデータファイル = New System.Windows.Forms.TextBox
        Me.lblレコード長 = New System.Windows.Forms.Label
        Me.txtレコード長 = New System.Windows.Forms.TextBox
        Me.lbl改行コード有無 = New System.Windows.Forms.Label
        Me.cbo改行コード有無 = New System.Windows.Forms.ComboBox
        Me.lblファイル形式 = New System.Windows.Forms.Label
        Me.cboファイル形式 = New System.Windows.Forms.ComboBox
        Me.lbl文字コード = New System.Windows.Forms.Label
        Me.cbo文字コード = New System.Windows.Forms.ComboBox
        Me.lbl日付エラーシステム修正 = New System.Windows.Forms.Label
        Me.cbo日付エラーシステム修正 = New System.Windows.Forms.ComboBox
        Me.lbl住所１分割 = New System.Windows.Forms.Label
        Me.cbo住所１分割 = New System.Windows.Forms.ComboBox
        Me.grp取込項目 = New System.Windows.Forms.GroupBox
        Me.opt新規用 = New System.Windows.Forms.RadioButton
        Me.opt異動用 = New System.Windows.Forms.RadioButton
        Me.elt取込項目 = New GrapeCity.Win.ElTabelle.Sheet
        Me.cmd登録 = New System.Windows.Forms.Button
        Me.cmd戻る = New System.Windows.Forms.Button
        Me.grp取込設定.SuspendLayout()
        Me.grp取込項目.SuspendLayout()
        CType(Me.elt取込項目, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grp取込設定
        '
        Me.grp取込設定.Controls.Add(Me.lblホストデータファイル)
        Me.grp取込設定.Controls.Add(Me.txtホストデータファイル)
        Me.grp取込設定.Controls.Add(Me.lblレコード長)
        Me.grp取込設定.Controls.Add(Me.txtレコード長)
        Me.grp取込設定.Controls.Add(Me.lbl改行コード有無)
        Me.grp取込設定.Controls.Add(Me.cbo改行コード有無)
        Me.grp取込設定.Controls.Add(Me.lblファイル形式)
        Me.grp取込設定.Controls.Add(Me.cboファイル形式)
        Me.grp取込設定.Controls.Add(Me.lbl文字コード)
        Me.grp取込設定.Controls.Add(Me.cbo文字コード)
        Me.grp取込設定.Controls.Add(Me.lbl日付エラーシステム修正)
        Me.grp取込設定.Controls.Add(Me.cbo日付エラーシステム修正)
        Me.grp取込設定.Controls.Add(Me.lbl住所１分割)
        Me.grp取込設定.Controls.Add(Me.cbo住所１分割)
        Me.grp取込設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp取込設定.Location = New System.Drawing.Point(12, 12)
        Me.grp取込設定.Name = "grp取込設定"
        Me.grp取込設定.Size = New System.Drawing.Size(860, 150)
        Me.grp取込設定.TabIndex = 0
        Me.grp取込設定.TabStop = False
        Me.grp取込設定.Text = "取込設定"
        '
        'lblホストデータファイル
        '
        Me.lblホストデータファイル.AutoSize = True
        Me.lblホストデータファイル.Location = New System.Drawing.Point(12, 32)
        Me.lblホストデータファイル.Name = "lblホストデータファイル"
        Me.lblホストデータファイル.TabIndex = 0
        Me.lblホストデータファイル.Text = "ホストデータファイル"
        '
        'txtホストデータファイル
        '
        Me.txtホストデータファイル.Location = New System.Drawing.Point(200, 28)
        Me.txtホストデータファイル.Name = "txtホストデータファイル"
        Me.txtホストデータファイル.Size = New System.Drawing.Size(560, 24)
        Me.txtホストデータファイル.TabIndex = 1
        '
        'lblレコード長
        '
        Me.lblレコード長.AutoSize = True
        Me.lblレコード長.Location = New System.Drawing.Point(12, 62)
        Me.lblレコード長.Name = "lblレコード長"
        Me.lblレコード長.TabIndex = 2
        Me.lblレコード長.Text = "レコード長"
        '
        'txtレコード長
        '
        Me.txtレコード長.Location = New System.Drawing.Point(200, 58)
        Me.txtレコード長.Name = "txtレコード長"
        Me.txtレコード長.Size = New System.Drawing.Size(80, 24)
        Me.txtレコード長.TabIndex = 3
        '
        'lbl改行コード有無
        '
        Me.lbl改行コード有無.AutoSize = True
        Me.lbl改行コード有無.Location = New System.Drawing.Point(440, 62)
        Me.lbl改行コード有無.Name = "lbl改行コード有無"
        Me.lbl改行コード有無.TabIndex = 4
        Me.lbl改行コード有無.Text = "改行コード有無"
        '
        'cbo改行コード有無
        '
        Me.cbo改行コード有無.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo改行コード有無.Location = New System.Drawing.Point(630, 58)
        Me.cbo改行コード有無.Name = "cbo改行コード有無"
        Me.cbo改行コード有無.Size = New System.Drawing.Size(150, 24)
        Me.cbo改行コード有無.TabIndex = 5
        '
        'lblファイル形式
        '
        Me.lblファイル形式.AutoSize = True
        Me.lblファイル形式.Location = New System.Drawing.Point(12, 92)
        Me.lblファイル形式.Name = "lblファイル形式"
        Me.lblファイル形式.TabIndex = 6
        Me.lblファイル形式.Text = "ファイル形式"
        '
        'cboファイル形式
        '
        Me.cboファイル形式.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboファイル形式.Location = New System.Drawing.Point(200, 88)
        Me.cboファイル形式.Name = "cboファイル形式"
        Me.cboファイル形式.Size = New System.Drawing.Size(150, 24)
        Me.cboファイル形式.TabIndex = 7
        '
        'lbl文字コード
        '
        Me.lbl文字コード.AutoSize = True
        Me.lbl文字コード.Location = New System.Drawing.Point(440, 92)
        Me.lbl文字コード.Name = "lbl文字コード"
        Me.lbl文字コード.TabIndex = 8
        Me.lbl文字コード.Text = "文字コード"
        '
        'cbo文字コード
        '
        Me.cbo文字コード.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo文字コード.Location = New System.Drawing.Point(630, 88)
        Me.cbo文字コード.Name = "cbo文字コード"
        Me.cbo文字コード.Size = New System.Drawing.Size(200, 24)
        Me.cbo文字コード.TabIndex = 9
        '
        'lbl日付エラーシステム修正
        '
        Me.lbl日付エラーシステム修正.AutoSize = True
        Me.lbl日付エラーシステム修正.Location = New System.Drawing.Point(12, 122)
        Me.lbl日付エラーシステム修正.Name = "lbl日付エラーシステム修正"
        Me.lbl日付エラーシステム修正.TabIndex = 10
        Me.lbl日付エラーシステム修正.Text = "日付エラーシステム修正"
        '
        'cbo日付エラーシステム修正
        '
        Me.cbo日付エラーシステム修正.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo日付エラーシステム修正.Location = New System.Drawing.Point(200, 118)
        Me.cbo日付エラーシステム修正.Name = "cbo日付エラーシステム修正"
        Me.cbo日付エラーシステム修正.Size = New System.Drawing.Size(150, 24)
        Me.cbo日付エラーシステム修正.TabIndex = 11
        '
        'lbl住所１分割
        '
        Me.lbl住所１分割.AutoSize = True
        Me.lbl住所１分割.Location = New System.Drawing.Point(440, 122)
        Me.lbl住所１分割.Name = "lbl住所１分割"
        Me.lbl住所１分割.TabIndex = 12
        Me.lbl住所１分割.Text = "住所１分割"
        '
        'cbo住所１分割
        '
        Me.cbo住所１分割.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo住所１分割.Location = New System.Drawing.Point(630, 118)
        Me.cbo住所１分割.Name = "cbo住所１分割"
        Me.cbo住所１分割.Size = New System.Drawing.Size(150, 24)
        Me.cbo住所１分割.TabIndex = 13
        '
        'grp取込項目
        '
        Me.grp取込項目.Controls.Add(Me.opt新規用)
        Me.grp取込項目.Controls.Add(Me.opt異動用)
        Me.grp取込項目.Controls.Add(Me.elt取込項目)
        Me.grp取込項目.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp取込項目.Location = New System.Drawing.Point(12, 170)
        Me.grp取込項目.Name = "grp取込項目"
        Me.grp取込項目.Size = New System.Drawing.Size(860, 460)
        Me.grp取込項目.TabIndex = 1
        Me.grp取込項目.TabStop = False
        Me.grp取込項目.Text = "取込項目"
        '
        'opt新規用
        '
        Me.opt新規用.AutoSize = True
        Me.opt新規用.Checked = True
        Me.opt新規用.Location = New System.Drawing.Point(12, 26)
        Me.opt新規用.Name = "opt新規用"
        Me.opt新規用.TabIndex = 14
        Me.opt新規用.TabStop = True
        Me.opt新規用.Text = "新規用"
        Me.opt新規用.UseVisualStyleBackColor = True
        '
        'opt異動用
        '
        Me.opt異動用.AutoSize = True
        Me.opt異動用.Location = New System.Drawing.Point(120, 26)
        Me.opt異動用.Name = "opt異動用"
        Me.opt異動用.TabIndex = 15
        Me.opt異動用.Text = "異動用"
        Me.opt異動用.UseVisualStyleBackColor = True
        '
        'elt取込項目
        '
        Me.elt取込項目.Data = CType(resources.GetObject("elt取込項目.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.elt取込項目.Location = New System.Drawing.Point(12, 56)
        Me.elt取込項目.Name = "elt取込項目"
        Me.elt取込項目.Size = New System.Drawing.Size(836, 392)
        Me.elt取込項目.TabIndex = 16
        '
        'cmd登録
        '
        Me.cmd登録.BackColor = System.Drawing.Color.White
        Me.cmd登録.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd登録.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd登録.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd登録.Enabled = False
        Me.cmd登録.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd登録.Image = My.Resources.Resources.更新
        Me.cmd登録.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd登録.Location = New System.Drawing.Point(884, 12)
        Me.cmd登録.Name = "cmd登録"
        Me.cmd登録.Size = New System.Drawing.Size(88, 59)
        Me.cmd登録.TabIndex = 17
        Me.cmd登録.Text = "登録"
        Me.cmd登録.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd登録.UseVisualStyleBackColor = False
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
        Me.cmd戻る.Location = New System.Drawing.Point(884, 571)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(88, 59)
        Me.cmd戻る.TabIndex = 18
        Me.cmd戻る.Text = "戻る"
        Me.cmd戻る.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'frm取込設定
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(984, 642)
        Me.Controls.Add(Me.grp取込設定)
        Me.Controls.Add(Me.grp取込項目)
        Me.Controls.Add(Me.cmd登録)
        Me.Controls.Add(Me.cmd戻る)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm取込設定"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "取込設定"
        Me.grp取込設定.ResumeLayout(False)
        Me.grp取込設定.PerformLayout()
        Me.grp取込項目.ResumeLayout(False)
        Me.grp取込項目.PerformLayout()
        CType(Me.elt取込項目, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp取込設定 As System.Windows.Forms.GroupBox
    Friend WithEvents lblホストデータファイル As System.Windows.Forms.Label
    Friend WithEvents txtホストデータファイル As System.Windows.Forms.TextBox
    Friend WithEvents lblレコード長 As System.Windows.Forms.Label
    Friend WithEvents txtレコード長 As System.Windows.Forms.TextBox
    Friend WithEvents lbl改行コード有無 As System.Windows.Forms.Label
    Friend WithEvents cbo改行コード有無 As System.Windows.Forms.ComboBox
    Friend WithEvents lblファイル形式 As System.Windows.Forms.Label
    Friend WithEvents cboファイル形式 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl文字コード As System.Windows.Forms.Label
    Friend WithEvents cbo文字コード As System.Windows.Forms.ComboBox
    Friend WithEvents lbl日付エラーシステム修正 As System.Windows.Forms.Label
    Friend WithEvents cbo日付エラーシステム修正 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl住所１分割 As System.Windows.Forms.Label
    Friend WithEvents cbo住所１分割 As System.Windows.Forms.ComboBox
    Friend WithEvents grp取込項目 As System.Windows.Forms.GroupBox
    Friend WithEvents opt新規用 As System.Windows.Forms.RadioButton
    Friend WithEvents opt異動用 As System.Windows.Forms.RadioButton
    Friend WithEvents elt取込項目 As GrapeCity.Win.ElTabelle.Sheet
    Friend WithEvents cmd登録 As System.Windows.Forms.Button
    Friend WithEvents cmd戻る As System.Windows.Forms.Button
End Class
