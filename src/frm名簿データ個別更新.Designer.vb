Partial Class frm名簿データ個別更新
    Inherits EturanKanri.frmベース

    Private Sub InitializeComponent()
        Me.txt生年月日 = New System.Windows.Forms.TextBox()
        Me.txt氏名漢字 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt個人番号 = New System.Windows.Forms.TextBox()
        Me.opt性別_女 = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbo名簿登録日 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.opt性別_男 = New System.Windows.Forms.RadioButton()
        Me.txt氏名カナ = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt世帯コード = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl性別 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt選管異動日１ = New System.Windows.Forms.TextBox()
        Me.chkDV = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt簿冊 = New System.Windows.Forms.TextBox()
        Me.txt頁 = New System.Windows.Forms.TextBox()
        Me.txt行 = New System.Windows.Forms.TextBox()
        Me.txt転出異動日 = New System.Windows.Forms.TextBox()
        Me.txt選管異動日２ = New System.Windows.Forms.TextBox()
        Me.txt住基異動日 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txt転入届出日 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.chk新有権者 = New System.Windows.Forms.CheckBox()
        Me.lbl処理モード = New System.Windows.Forms.Label()
        Me.txt異動先住所郵便番号２ = New System.Windows.Forms.TextBox()
        Me.txt異動先自治体コード = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt異動先住所郵便番号１ = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt異動先住所２ = New System.Windows.Forms.TextBox()
        Me.txt異動先住所１ = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cbo町丁目 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt現住所枝番 = New System.Windows.Forms.TextBox()
        Me.txt現住所号 = New System.Windows.Forms.TextBox()
        Me.txt現住所番地 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt現住所郵便番号２ = New System.Windows.Forms.TextBox()
        Me.txt自治体コード = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt現住所郵便番号１ = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt現住所２ = New System.Windows.Forms.TextBox()
        Me.txt現住所１ = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cbo選挙人属性 = New System.Windows.Forms.ComboBox()
        Me.cbo続柄 = New System.Windows.Forms.ComboBox()
        Me.cbo転出異動事由 = New System.Windows.Forms.ComboBox()
        Me.cbo選管異動事由１ = New System.Windows.Forms.ComboBox()
        Me.cbo選管異動事由２ = New System.Windows.Forms.ComboBox()
        Me.cbo住基異動事由 = New System.Windows.Forms.ComboBox()
        Me.cbo投票区 = New System.Windows.Forms.ComboBox()
        Me.lbl年齢 = New System.Windows.Forms.Label()
        Me.pnl住所 = New System.Windows.Forms.Panel()
        Me.pnlその他２ = New System.Windows.Forms.Panel()
        Me.pnl異動事由 = New System.Windows.Forms.Panel()
        Me.pnl異動先 = New System.Windows.Forms.Panel()
        Me.pnl基本 = New System.Windows.Forms.Panel()
        Me.pnlその他１ = New System.Windows.Forms.Panel()
        Me.cmd削除 = New System.Windows.Forms.Button()
        Me.cmd生年月日 = New System.Windows.Forms.Button()
        Me.cmd住基異動日 = New System.Windows.Forms.Button()
        Me.cmd選管異動日２ = New System.Windows.Forms.Button()
        Me.cmd選管異動日１ = New System.Windows.Forms.Button()
        Me.cmd転出異動日 = New System.Windows.Forms.Button()
        Me.cmd転入届出日 = New System.Windows.Forms.Button()
        Me.cmd条件クリア = New System.Windows.Forms.Button()
        Me.cmd照合 = New System.Windows.Forms.Button()
        Me.cmd戻る = New System.Windows.Forms.Button()
        Me.cmd更新 = New System.Windows.Forms.Button()
        Me.pnl住所.SuspendLayout()
        Me.pnlその他２.SuspendLayout()
        Me.pnl異動事由.SuspendLayout()
        Me.pnl異動先.SuspendLayout()
        Me.pnl基本.SuspendLayout()
        Me.pnlその他１.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt生年月日
        '
        Me.txt生年月日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt生年月日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt生年月日.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt生年月日.Location = New System.Drawing.Point(571, 66)
        Me.txt生年月日.MaxLength = 15
        Me.txt生年月日.Name = "txt生年月日"
        Me.txt生年月日.Size = New System.Drawing.Size(137, 23)
        Me.txt生年月日.TabIndex = 11
        Me.txt生年月日.Text = "S37.08.20"
        Me.txt生年月日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt生年月日.WordWrap = False
        '
        'txt氏名漢字
        '
        Me.txt氏名漢字.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt氏名漢字.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt氏名漢字.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt氏名漢字.Location = New System.Drawing.Point(133, 95)
        Me.txt氏名漢字.MaxLength = 30
        Me.txt氏名漢字.Name = "txt氏名漢字"
        Me.txt氏名漢字.Size = New System.Drawing.Size(245, 23)
        Me.txt氏名漢字.TabIndex = 9
        Me.txt氏名漢字.Text = "山田　太郎"
        Me.txt氏名漢字.WordWrap = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(55, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 86
        Me.Label5.Text = "カナ氏名"
        '
        'txt個人番号
        '
        Me.txt個人番号.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt個人番号.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt個人番号.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt個人番号.Location = New System.Drawing.Point(133, 37)
        Me.txt個人番号.MaxLength = 12
        Me.txt個人番号.Name = "txt個人番号"
        Me.txt個人番号.Size = New System.Drawing.Size(109, 23)
        Me.txt個人番号.TabIndex = 7
        Me.txt個人番号.Text = "123456789012"
        Me.txt個人番号.WordWrap = False
        '
        'opt性別_女
        '
        Me.opt性別_女.AutoSize = True
        Me.opt性別_女.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.opt性別_女.Location = New System.Drawing.Point(551, 96)
        Me.opt性別_女.Name = "opt性別_女"
        Me.opt性別_女.Size = New System.Drawing.Size(42, 20)
        Me.opt性別_女.TabIndex = 13
        Me.opt性別_女.TabStop = True
        Me.opt性別_女.Text = "女"
        Me.opt性別_女.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(21, 26)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 16)
        Me.Label14.TabIndex = 137
        Me.Label14.Text = "名簿登録日"
        '
        'cbo名簿登録日
        '
        Me.cbo名簿登録日.BackColor = System.Drawing.Color.White
        Me.cbo名簿登録日.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo名簿登録日.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo名簿登録日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo名簿登録日.FormattingEnabled = True
        Me.cbo名簿登録日.Items.AddRange(New Object() {"平成１９年６月２日", "平成１９年３月２日", "平成１８年１２月２日"})
        Me.cbo名簿登録日.Location = New System.Drawing.Point(115, 21)
        Me.cbo名簿登録日.Name = "cbo名簿登録日"
        Me.cbo名簿登録日.Size = New System.Drawing.Size(166, 24)
        Me.cbo名簿登録日.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(55, 42)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(72, 16)
        Me.Label17.TabIndex = 139
        Me.Label17.Text = "個人番号"
        '
        'opt性別_男
        '
        Me.opt性別_男.AutoSize = True
        Me.opt性別_男.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.opt性別_男.Location = New System.Drawing.Point(503, 96)
        Me.opt性別_男.Name = "opt性別_男"
        Me.opt性別_男.Size = New System.Drawing.Size(42, 20)
        Me.opt性別_男.TabIndex = 12
        Me.opt性別_男.TabStop = True
        Me.opt性別_男.Text = "男"
        Me.opt性別_男.UseVisualStyleBackColor = True
        '
        'txt氏名カナ
        '
        Me.txt氏名カナ.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt氏名カナ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt氏名カナ.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt氏名カナ.Location = New System.Drawing.Point(133, 66)
        Me.txt氏名カナ.MaxLength = 20
        Me.txt氏名カナ.Name = "txt氏名カナ"
        Me.txt氏名カナ.Size = New System.Drawing.Size(245, 23)
        Me.txt氏名カナ.TabIndex = 8
        Me.txt氏名カナ.Text = "ﾔﾏﾀﾞ　ﾀﾛｳ"
        Me.txt氏名カナ.WordWrap = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(70, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "投票区"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(628, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 16)
        Me.Label3.TabIndex = 144
        Me.Label3.Text = "行"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(543, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 16)
        Me.Label4.TabIndex = 145
        Me.Label4.Text = "頁"
        '
        'txt世帯コード
        '
        Me.txt世帯コード.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt世帯コード.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt世帯コード.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt世帯コード.Location = New System.Drawing.Point(133, 6)
        Me.txt世帯コード.MaxLength = 10
        Me.txt世帯コード.Name = "txt世帯コード"
        Me.txt世帯コード.Size = New System.Drawing.Size(87, 23)
        Me.txt世帯コード.TabIndex = 14
        Me.txt世帯コード.Text = "1234567890"
        Me.txt世帯コード.WordWrap = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(66, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 146
        Me.Label7.Text = "世帯CD"
        '
        'lbl性別
        '
        Me.lbl性別.AutoSize = True
        Me.lbl性別.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl性別.ForeColor = System.Drawing.Color.Blue
        Me.lbl性別.Location = New System.Drawing.Point(455, 98)
        Me.lbl性別.Name = "lbl性別"
        Me.lbl性別.Size = New System.Drawing.Size(40, 16)
        Me.lbl性別.TabIndex = 148
        Me.lbl性別.Text = "性別"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(438, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 16)
        Me.Label9.TabIndex = 149
        Me.Label9.Text = "簿冊"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(55, 98)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 151
        Me.Label11.Text = "漢字氏名"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(304, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.TabIndex = 153
        Me.Label15.Text = "続柄"
        '
        'txt選管異動日１
        '
        Me.txt選管異動日１.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt選管異動日１.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt選管異動日１.Location = New System.Drawing.Point(571, 38)
        Me.txt選管異動日１.MaxLength = 15
        Me.txt選管異動日１.Name = "txt選管異動日１"
        Me.txt選管異動日１.Size = New System.Drawing.Size(136, 23)
        Me.txt選管異動日１.TabIndex = 35
        Me.txt選管異動日１.Text = "平成03年02月01日"
        Me.txt選管異動日１.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt選管異動日１.WordWrap = False
        '
        'chkDV
        '
        Me.chkDV.AutoSize = True
        Me.chkDV.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chkDV.Location = New System.Drawing.Point(437, 12)
        Me.chkDV.Name = "chkDV"
        Me.chkDV.Size = New System.Drawing.Size(15, 14)
        Me.chkDV.TabIndex = 28
        Me.chkDV.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(403, 10)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(28, 16)
        Me.Label24.TabIndex = 169
        Me.Label24.Text = "DV"
        '
        'txt簿冊
        '
        Me.txt簿冊.BackColor = System.Drawing.Color.White
        Me.txt簿冊.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt簿冊.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt簿冊.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt簿冊.Location = New System.Drawing.Point(482, 7)
        Me.txt簿冊.MaxLength = 4
        Me.txt簿冊.Name = "txt簿冊"
        Me.txt簿冊.Size = New System.Drawing.Size(36, 23)
        Me.txt簿冊.TabIndex = 4
        Me.txt簿冊.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt簿冊.WordWrap = False
        '
        'txt頁
        '
        Me.txt頁.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt頁.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt頁.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt頁.Location = New System.Drawing.Point(571, 7)
        Me.txt頁.MaxLength = 4
        Me.txt頁.Name = "txt頁"
        Me.txt頁.Size = New System.Drawing.Size(36, 23)
        Me.txt頁.TabIndex = 5
        Me.txt頁.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt頁.WordWrap = False
        '
        'txt行
        '
        Me.txt行.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt行.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt行.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt行.Location = New System.Drawing.Point(658, 7)
        Me.txt行.MaxLength = 5
        Me.txt行.Name = "txt行"
        Me.txt行.Size = New System.Drawing.Size(49, 23)
        Me.txt行.TabIndex = 6
        Me.txt行.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt行.WordWrap = False
        '
        'txt転出異動日
        '
        Me.txt転出異動日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt転出異動日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt転出異動日.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt転出異動日.Location = New System.Drawing.Point(571, 8)
        Me.txt転出異動日.MaxLength = 15
        Me.txt転出異動日.Name = "txt転出異動日"
        Me.txt転出異動日.Size = New System.Drawing.Size(136, 23)
        Me.txt転出異動日.TabIndex = 32
        Me.txt転出異動日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt転出異動日.WordWrap = False
        '
        'txt選管異動日２
        '
        Me.txt選管異動日２.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt選管異動日２.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt選管異動日２.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt選管異動日２.Location = New System.Drawing.Point(571, 68)
        Me.txt選管異動日２.MaxLength = 15
        Me.txt選管異動日２.Name = "txt選管異動日２"
        Me.txt選管異動日２.Size = New System.Drawing.Size(136, 23)
        Me.txt選管異動日２.TabIndex = 38
        Me.txt選管異動日２.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt選管異動日２.WordWrap = False
        '
        'txt住基異動日
        '
        Me.txt住基異動日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt住基異動日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt住基異動日.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt住基異動日.Location = New System.Drawing.Point(571, 97)
        Me.txt住基異動日.MaxLength = 15
        Me.txt住基異動日.Name = "txt住基異動日"
        Me.txt住基異動日.Size = New System.Drawing.Size(136, 23)
        Me.txt住基異動日.TabIndex = 41
        Me.txt住基異動日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt住基異動日.WordWrap = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.Location = New System.Drawing.Point(21, 101)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(104, 16)
        Me.Label29.TabIndex = 187
        Me.Label29.Text = "住基異動事由"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.Location = New System.Drawing.Point(22, 11)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(104, 16)
        Me.Label30.TabIndex = 186
        Me.Label30.Text = "転出異動事由"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label31.Location = New System.Drawing.Point(8, 70)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 16)
        Me.Label31.TabIndex = 185
        Me.Label31.Text = "選管異動事由２"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label32.Location = New System.Drawing.Point(8, 40)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 16)
        Me.Label32.TabIndex = 184
        Me.Label32.Text = "選管異動事由１"
        '
        'txt転入届出日
        '
        Me.txt転入届出日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.txt転入届出日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt転入届出日.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt転入届出日.Location = New System.Drawing.Point(133, 6)
        Me.txt転入届出日.MaxLength = 15
        Me.txt転入届出日.Name = "txt転入届出日"
        Me.txt転入届出日.Size = New System.Drawing.Size(136, 23)
        Me.txt転入届出日.TabIndex = 26
        Me.txt転入届出日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt転入届出日.WordWrap = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label38.Location = New System.Drawing.Point(477, 10)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(88, 16)
        Me.Label38.TabIndex = 200
        Me.Label38.Text = "選挙人属性"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label41.Location = New System.Drawing.Point(281, 10)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 16)
        Me.Label41.TabIndex = 205
        Me.Label41.Text = "新有権者"
        '
        'chk新有権者
        '
        Me.chk新有権者.AutoSize = True
        Me.chk新有権者.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk新有権者.Location = New System.Drawing.Point(359, 12)
        Me.chk新有権者.Name = "chk新有権者"
        Me.chk新有権者.Size = New System.Drawing.Size(15, 14)
        Me.chk新有権者.TabIndex = 27
        Me.chk新有権者.UseVisualStyleBackColor = True
        '
        'lbl処理モード
        '
        Me.lbl処理モード.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.lbl処理モード.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl処理モード.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl処理モード.Location = New System.Drawing.Point(654, 20)
        Me.lbl処理モード.Name = "lbl処理モード"
        Me.lbl処理モード.Size = New System.Drawing.Size(83, 24)
        Me.lbl処理モード.TabIndex = 206
        Me.lbl処理モード.Text = "更　新"
        Me.lbl処理モード.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt異動先住所郵便番号２
        '
        Me.txt異動先住所郵便番号２.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt異動先住所郵便番号２.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt異動先住所郵便番号２.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt異動先住所郵便番号２.Location = New System.Drawing.Point(198, 6)
        Me.txt異動先住所郵便番号２.MaxLength = 4
        Me.txt異動先住所郵便番号２.Name = "txt異動先住所郵便番号２"
        Me.txt異動先住所郵便番号２.Size = New System.Drawing.Size(38, 23)
        Me.txt異動先住所郵便番号２.TabIndex = 43
        Me.txt異動先住所郵便番号２.Text = "1234"
        Me.txt異動先住所郵便番号２.WordWrap = False
        '
        'txt異動先自治体コード
        '
        Me.txt異動先自治体コード.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt異動先自治体コード.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt異動先自治体コード.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt異動先自治体コード.Location = New System.Drawing.Point(350, 6)
        Me.txt異動先自治体コード.MaxLength = 5
        Me.txt異動先自治体コード.Name = "txt異動先自治体コード"
        Me.txt異動先自治体コード.Size = New System.Drawing.Size(46, 23)
        Me.txt異動先自治体コード.TabIndex = 44
        Me.txt異動先自治体コード.Text = "12345"
        Me.txt異動先自治体コード.WordWrap = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(272, 9)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 16)
        Me.Label22.TabIndex = 229
        Me.Label22.Text = "自治体CD"
        '
        'txt異動先住所郵便番号１
        '
        Me.txt異動先住所郵便番号１.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt異動先住所郵便番号１.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt異動先住所郵便番号１.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt異動先住所郵便番号１.Location = New System.Drawing.Point(160, 6)
        Me.txt異動先住所郵便番号１.MaxLength = 3
        Me.txt異動先住所郵便番号１.Name = "txt異動先住所郵便番号１"
        Me.txt異動先住所郵便番号１.Size = New System.Drawing.Size(32, 23)
        Me.txt異動先住所郵便番号１.TabIndex = 42
        Me.txt異動先住所郵便番号１.Text = "123"
        Me.txt異動先住所郵便番号１.WordWrap = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(130, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(24, 16)
        Me.Label18.TabIndex = 227
        Me.Label18.Text = "〒"
        '
        'txt異動先住所２
        '
        Me.txt異動先住所２.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt異動先住所２.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt異動先住所２.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt異動先住所２.Location = New System.Drawing.Point(133, 62)
        Me.txt異動先住所２.MaxLength = 120
        Me.txt異動先住所２.Name = "txt異動先住所２"
        Me.txt異動先住所２.Size = New System.Drawing.Size(574, 23)
        Me.txt異動先住所２.TabIndex = 46
        Me.txt異動先住所２.WordWrap = False
        '
        'txt異動先住所１
        '
        Me.txt異動先住所１.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt異動先住所１.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt異動先住所１.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt異動先住所１.Location = New System.Drawing.Point(133, 35)
        Me.txt異動先住所１.MaxLength = 120
        Me.txt異動先住所１.Name = "txt異動先住所１"
        Me.txt異動先住所１.Size = New System.Drawing.Size(574, 23)
        Me.txt異動先住所１.TabIndex = 45
        Me.txt異動先住所１.WordWrap = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.Location = New System.Drawing.Point(26, 9)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(88, 16)
        Me.Label23.TabIndex = 111
        Me.Label23.Text = "異動先住所"
        '
        'cbo町丁目
        '
        Me.cbo町丁目.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo町丁目.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo町丁目.FormattingEnabled = True
        Me.cbo町丁目.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cbo町丁目.Location = New System.Drawing.Point(350, 6)
        Me.cbo町丁目.Name = "cbo町丁目"
        Me.cbo町丁目.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo町丁目.Size = New System.Drawing.Size(357, 24)
        Me.cbo町丁目.TabIndex = 17
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(574, 123)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 16)
        Me.Label21.TabIndex = 239
        Me.Label21.Text = "枝番"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(416, 123)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 16)
        Me.Label13.TabIndex = 238
        Me.Label13.Text = "号"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(246, 123)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 16)
        Me.Label10.TabIndex = 237
        Me.Label10.Text = "番地"
        '
        'txt現住所枝番
        '
        Me.txt現住所枝番.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt現住所枝番.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt現住所枝番.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt現住所枝番.Location = New System.Drawing.Point(620, 120)
        Me.txt現住所枝番.MaxLength = 10
        Me.txt現住所枝番.Name = "txt現住所枝番"
        Me.txt現住所枝番.Size = New System.Drawing.Size(87, 23)
        Me.txt現住所枝番.TabIndex = 24
        Me.txt現住所枝番.WordWrap = False
        '
        'txt現住所号
        '
        Me.txt現住所号.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt現住所号.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt現住所号.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt現住所号.Location = New System.Drawing.Point(446, 120)
        Me.txt現住所号.MaxLength = 10
        Me.txt現住所号.Name = "txt現住所号"
        Me.txt現住所号.Size = New System.Drawing.Size(87, 23)
        Me.txt現住所号.TabIndex = 23
        Me.txt現住所号.WordWrap = False
        '
        'txt現住所番地
        '
        Me.txt現住所番地.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt現住所番地.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt現住所番地.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt現住所番地.Location = New System.Drawing.Point(292, 120)
        Me.txt現住所番地.MaxLength = 10
        Me.txt現住所番地.Name = "txt現住所番地"
        Me.txt現住所番地.Size = New System.Drawing.Size(87, 23)
        Me.txt現住所番地.TabIndex = 22
        Me.txt現住所番地.Text = "1234567890"
        Me.txt現住所番地.WordWrap = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label35.Location = New System.Drawing.Point(295, 9)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(56, 16)
        Me.Label35.TabIndex = 232
        Me.Label35.Text = "町丁目"
        '
        'txt現住所郵便番号２
        '
        Me.txt現住所郵便番号２.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt現住所郵便番号２.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt現住所郵便番号２.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt現住所郵便番号２.Location = New System.Drawing.Point(198, 35)
        Me.txt現住所郵便番号２.MaxLength = 4
        Me.txt現住所郵便番号２.Name = "txt現住所郵便番号２"
        Me.txt現住所郵便番号２.Size = New System.Drawing.Size(38, 23)
        Me.txt現住所郵便番号２.TabIndex = 19
        Me.txt現住所郵便番号２.Text = "1234"
        Me.txt現住所郵便番号２.WordWrap = False
        '
        'txt自治体コード
        '
        Me.txt自治体コード.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt自治体コード.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt自治体コード.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt自治体コード.Location = New System.Drawing.Point(133, 6)
        Me.txt自治体コード.MaxLength = 16
        Me.txt自治体コード.Name = "txt自治体コード"
        Me.txt自治体コード.Size = New System.Drawing.Size(136, 23)
        Me.txt自治体コード.TabIndex = 16
        Me.txt自治体コード.Text = "1234567890123456"
        Me.txt自治体コード.WordWrap = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(50, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 16)
        Me.Label19.TabIndex = 229
        Me.Label19.Text = "自治体CD"
        '
        'txt現住所郵便番号１
        '
        Me.txt現住所郵便番号１.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt現住所郵便番号１.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt現住所郵便番号１.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt現住所郵便番号１.Location = New System.Drawing.Point(160, 35)
        Me.txt現住所郵便番号１.MaxLength = 3
        Me.txt現住所郵便番号１.Name = "txt現住所郵便番号１"
        Me.txt現住所郵便番号１.Size = New System.Drawing.Size(32, 23)
        Me.txt現住所郵便番号１.TabIndex = 18
        Me.txt現住所郵便番号１.Text = "123"
        Me.txt現住所郵便番号１.WordWrap = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(130, 38)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 16)
        Me.Label25.TabIndex = 227
        Me.Label25.Text = "〒"
        '
        'txt現住所２
        '
        Me.txt現住所２.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt現住所２.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt現住所２.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt現住所２.Location = New System.Drawing.Point(133, 91)
        Me.txt現住所２.MaxLength = 80
        Me.txt現住所２.Name = "txt現住所２"
        Me.txt現住所２.Size = New System.Drawing.Size(574, 23)
        Me.txt現住所２.TabIndex = 21
        Me.txt現住所２.WordWrap = False
        '
        'txt現住所１
        '
        Me.txt現住所１.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt現住所１.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt現住所１.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt現住所１.Location = New System.Drawing.Point(133, 64)
        Me.txt現住所１.MaxLength = 80
        Me.txt現住所１.Name = "txt現住所１"
        Me.txt現住所１.Size = New System.Drawing.Size(574, 23)
        Me.txt現住所１.TabIndex = 20
        Me.txt現住所１.WordWrap = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.Location = New System.Drawing.Point(82, 38)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 16)
        Me.Label27.TabIndex = 223
        Me.Label27.Text = "住所"
        '
        'cbo選挙人属性
        '
        Me.cbo選挙人属性.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo選挙人属性.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo選挙人属性.FormattingEnabled = True
        Me.cbo選挙人属性.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cbo選挙人属性.Location = New System.Drawing.Point(571, 6)
        Me.cbo選挙人属性.Name = "cbo選挙人属性"
        Me.cbo選挙人属性.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo選挙人属性.Size = New System.Drawing.Size(136, 24)
        Me.cbo選挙人属性.TabIndex = 29
        '
        'cbo続柄
        '
        Me.cbo続柄.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo続柄.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo続柄.FormattingEnabled = True
        Me.cbo続柄.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cbo続柄.Location = New System.Drawing.Point(350, 6)
        Me.cbo続柄.Name = "cbo続柄"
        Me.cbo続柄.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo続柄.Size = New System.Drawing.Size(158, 24)
        Me.cbo続柄.TabIndex = 15
        '
        'cbo転出異動事由
        '
        Me.cbo転出異動事由.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo転出異動事由.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo転出異動事由.FormattingEnabled = True
        Me.cbo転出異動事由.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cbo転出異動事由.Location = New System.Drawing.Point(133, 7)
        Me.cbo転出異動事由.Name = "cbo転出異動事由"
        Me.cbo転出異動事由.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo転出異動事由.Size = New System.Drawing.Size(216, 24)
        Me.cbo転出異動事由.TabIndex = 30
        '
        'cbo選管異動事由１
        '
        Me.cbo選管異動事由１.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo選管異動事由１.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo選管異動事由１.FormattingEnabled = True
        Me.cbo選管異動事由１.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cbo選管異動事由１.Location = New System.Drawing.Point(133, 37)
        Me.cbo選管異動事由１.Name = "cbo選管異動事由１"
        Me.cbo選管異動事由１.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo選管異動事由１.Size = New System.Drawing.Size(216, 24)
        Me.cbo選管異動事由１.TabIndex = 33
        '
        'cbo選管異動事由２
        '
        Me.cbo選管異動事由２.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo選管異動事由２.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo選管異動事由２.FormattingEnabled = True
        Me.cbo選管異動事由２.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cbo選管異動事由２.Location = New System.Drawing.Point(133, 68)
        Me.cbo選管異動事由２.Name = "cbo選管異動事由２"
        Me.cbo選管異動事由２.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo選管異動事由２.Size = New System.Drawing.Size(216, 24)
        Me.cbo選管異動事由２.TabIndex = 36
        '
        'cbo住基異動事由
        '
        Me.cbo住基異動事由.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo住基異動事由.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo住基異動事由.FormattingEnabled = True
        Me.cbo住基異動事由.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cbo住基異動事由.Location = New System.Drawing.Point(133, 98)
        Me.cbo住基異動事由.Name = "cbo住基異動事由"
        Me.cbo住基異動事由.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo住基異動事由.Size = New System.Drawing.Size(216, 24)
        Me.cbo住基異動事由.TabIndex = 39
        '
        'cbo投票区
        '
        Me.cbo投票区.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo投票区.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cbo投票区.FormattingEnabled = True
        Me.cbo投票区.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cbo投票区.Location = New System.Drawing.Point(133, 6)
        Me.cbo投票区.Name = "cbo投票区"
        Me.cbo投票区.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo投票区.Size = New System.Drawing.Size(246, 24)
        Me.cbo投票区.TabIndex = 3
        '
        'lbl年齢
        '
        Me.lbl年齢.AutoSize = True
        Me.lbl年齢.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl年齢.Location = New System.Drawing.Point(632, 98)
        Me.lbl年齢.Name = "lbl年齢"
        Me.lbl年齢.Size = New System.Drawing.Size(40, 16)
        Me.lbl年齢.TabIndex = 243
        Me.lbl年齢.Text = "年齢"
        '
        'pnl住所
        '
        Me.pnl住所.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl住所.Controls.Add(Me.cbo町丁目)
        Me.pnl住所.Controls.Add(Me.Label19)
        Me.pnl住所.Controls.Add(Me.Label21)
        Me.pnl住所.Controls.Add(Me.Label27)
        Me.pnl住所.Controls.Add(Me.Label13)
        Me.pnl住所.Controls.Add(Me.txt現住所１)
        Me.pnl住所.Controls.Add(Me.Label10)
        Me.pnl住所.Controls.Add(Me.txt現住所２)
        Me.pnl住所.Controls.Add(Me.txt現住所枝番)
        Me.pnl住所.Controls.Add(Me.Label25)
        Me.pnl住所.Controls.Add(Me.txt現住所号)
        Me.pnl住所.Controls.Add(Me.txt現住所郵便番号１)
        Me.pnl住所.Controls.Add(Me.txt現住所番地)
        Me.pnl住所.Controls.Add(Me.txt自治体コード)
        Me.pnl住所.Controls.Add(Me.Label35)
        Me.pnl住所.Controls.Add(Me.txt現住所郵便番号２)
        Me.pnl住所.Location = New System.Drawing.Point(13, 225)
        Me.pnl住所.Name = "pnl住所"
        Me.pnl住所.Size = New System.Drawing.Size(724, 155)
        Me.pnl住所.TabIndex = 16
        '
        'pnlその他２
        '
        Me.pnlその他２.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlその他２.Controls.Add(Me.txt転入届出日)
        Me.pnlその他２.Controls.Add(Me.cmd転入届出日)
        Me.pnlその他２.Controls.Add(Me.chkDV)
        Me.pnlその他２.Controls.Add(Me.cbo選挙人属性)
        Me.pnlその他２.Controls.Add(Me.Label41)
        Me.pnlその他２.Controls.Add(Me.Label38)
        Me.pnlその他２.Controls.Add(Me.Label24)
        Me.pnlその他２.Controls.Add(Me.chk新有権者)
        Me.pnlその他２.Location = New System.Drawing.Point(13, 379)
        Me.pnlその他２.Name = "pnlその他２"
        Me.pnlその他２.Size = New System.Drawing.Size(724, 38)
        Me.pnlその他２.TabIndex = 25
        '
        'pnl異動事由
        '
        Me.pnl異動事由.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl異動事由.Controls.Add(Me.Label30)
        Me.pnl異動事由.Controls.Add(Me.txt選管異動日１)
        Me.pnl異動事由.Controls.Add(Me.cmd住基異動日)
        Me.pnl異動事由.Controls.Add(Me.txt転出異動日)
        Me.pnl異動事由.Controls.Add(Me.cmd選管異動日２)
        Me.pnl異動事由.Controls.Add(Me.cbo住基異動事由)
        Me.pnl異動事由.Controls.Add(Me.cmd選管異動日１)
        Me.pnl異動事由.Controls.Add(Me.txt選管異動日２)
        Me.pnl異動事由.Controls.Add(Me.cmd転出異動日)
        Me.pnl異動事由.Controls.Add(Me.cbo選管異動事由２)
        Me.pnl異動事由.Controls.Add(Me.Label29)
        Me.pnl異動事由.Controls.Add(Me.txt住基異動日)
        Me.pnl異動事由.Controls.Add(Me.Label31)
        Me.pnl異動事由.Controls.Add(Me.cbo選管異動事由１)
        Me.pnl異動事由.Controls.Add(Me.cbo転出異動事由)
        Me.pnl異動事由.Controls.Add(Me.Label32)
        Me.pnl異動事由.Location = New System.Drawing.Point(13, 415)
        Me.pnl異動事由.Name = "pnl異動事由"
        Me.pnl異動事由.Size = New System.Drawing.Size(724, 131)
        Me.pnl異動事由.TabIndex = 30
        '
        'pnl異動先
        '
        Me.pnl異動先.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl異動先.Controls.Add(Me.txt異動先住所郵便番号２)
        Me.pnl異動先.Controls.Add(Me.Label23)
        Me.pnl異動先.Controls.Add(Me.txt異動先自治体コード)
        Me.pnl異動先.Controls.Add(Me.txt異動先住所１)
        Me.pnl異動先.Controls.Add(Me.Label22)
        Me.pnl異動先.Controls.Add(Me.txt異動先住所２)
        Me.pnl異動先.Controls.Add(Me.txt異動先住所郵便番号１)
        Me.pnl異動先.Controls.Add(Me.Label18)
        Me.pnl異動先.Location = New System.Drawing.Point(13, 545)
        Me.pnl異動先.Name = "pnl異動先"
        Me.pnl異動先.Size = New System.Drawing.Size(724, 94)
        Me.pnl異動先.TabIndex = 42
        '
        'pnl基本
        '
        Me.pnl基本.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl基本.Controls.Add(Me.Label1)
        Me.pnl基本.Controls.Add(Me.txt簿冊)
        Me.pnl基本.Controls.Add(Me.txt頁)
        Me.pnl基本.Controls.Add(Me.txt個人番号)
        Me.pnl基本.Controls.Add(Me.Label9)
        Me.pnl基本.Controls.Add(Me.txt生年月日)
        Me.pnl基本.Controls.Add(Me.txt行)
        Me.pnl基本.Controls.Add(Me.Label17)
        Me.pnl基本.Controls.Add(Me.Label4)
        Me.pnl基本.Controls.Add(Me.Label5)
        Me.pnl基本.Controls.Add(Me.Label3)
        Me.pnl基本.Controls.Add(Me.opt性別_女)
        Me.pnl基本.Controls.Add(Me.cbo投票区)
        Me.pnl基本.Controls.Add(Me.lbl年齢)
        Me.pnl基本.Controls.Add(Me.txt氏名漢字)
        Me.pnl基本.Controls.Add(Me.opt性別_男)
        Me.pnl基本.Controls.Add(Me.txt氏名カナ)
        Me.pnl基本.Controls.Add(Me.cmd生年月日)
        Me.pnl基本.Controls.Add(Me.lbl性別)
        Me.pnl基本.Controls.Add(Me.Label11)
        Me.pnl基本.Location = New System.Drawing.Point(13, 61)
        Me.pnl基本.Name = "pnl基本"
        Me.pnl基本.Size = New System.Drawing.Size(724, 129)
        Me.pnl基本.TabIndex = 3
        '
        'pnlその他１
        '
        Me.pnlその他１.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlその他１.Controls.Add(Me.Label7)
        Me.pnlその他１.Controls.Add(Me.Label15)
        Me.pnlその他１.Controls.Add(Me.txt世帯コード)
        Me.pnlその他１.Controls.Add(Me.cbo続柄)
        Me.pnlその他１.Location = New System.Drawing.Point(13, 189)
        Me.pnlその他１.Name = "pnlその他１"
        Me.pnlその他１.Size = New System.Drawing.Size(724, 37)
        Me.pnlその他１.TabIndex = 14
        '
        'cmd削除
        '
        Me.cmd削除.BackColor = System.Drawing.Color.White
        Me.cmd削除.BackgroundImage = My.Resources.Resources.管理ボタン背景_青053_
        Me.cmd削除.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd削除.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd削除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd削除.ForeColor = System.Drawing.Color.Red
        Me.cmd削除.Image = My.Resources.Resources._stop
        Me.cmd削除.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd削除.Location = New System.Drawing.Point(137, 651)
        Me.cmd削除.Name = "cmd削除"
        Me.cmd削除.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd削除.Size = New System.Drawing.Size(97, 53)
        Me.cmd削除.TabIndex = 207
        Me.cmd削除.Text = "削除"
        Me.cmd削除.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd削除.UseVisualStyleBackColor = False
        Me.cmd削除.Visible = False
        '
        'cmd生年月日
        '
        Me.cmd生年月日.BackColor = System.Drawing.Color.White
        Me.cmd生年月日.BackgroundImage = My.Resources.Resources.管理ボタン背景_水028_
        Me.cmd生年月日.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd生年月日.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd生年月日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd生年月日.ForeColor = System.Drawing.Color.Blue
        Me.cmd生年月日.Image = My.Resources.Resources.カレンダー
        Me.cmd生年月日.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd生年月日.Location = New System.Drawing.Point(446, 63)
        Me.cmd生年月日.Name = "cmd生年月日"
        Me.cmd生年月日.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd生年月日.Size = New System.Drawing.Size(113, 28)
        Me.cmd生年月日.TabIndex = 10
        Me.cmd生年月日.Tag = ""
        Me.cmd生年月日.Text = "生年月日"
        Me.cmd生年月日.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd生年月日.UseVisualStyleBackColor = False
        '
        'cmd住基異動日
        '
        Me.cmd住基異動日.BackColor = System.Drawing.Color.White
        Me.cmd住基異動日.BackgroundImage = My.Resources.Resources.管理ボタン背景_水028_
        Me.cmd住基異動日.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd住基異動日.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd住基異動日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd住基異動日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cmd住基異動日.Image = My.Resources.Resources.カレンダー
        Me.cmd住基異動日.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd住基異動日.Location = New System.Drawing.Point(419, 95)
        Me.cmd住基異動日.Name = "cmd住基異動日"
        Me.cmd住基異動日.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd住基異動日.Size = New System.Drawing.Size(140, 28)
        Me.cmd住基異動日.TabIndex = 40
        Me.cmd住基異動日.Tag = ""
        Me.cmd住基異動日.Text = "住基異動日"
        Me.cmd住基異動日.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd住基異動日.UseVisualStyleBackColor = False
        '
        'cmd選管異動日２
        '
        Me.cmd選管異動日２.BackColor = System.Drawing.Color.White
        Me.cmd選管異動日２.BackgroundImage = My.Resources.Resources.管理ボタン背景_水028_
        Me.cmd選管異動日２.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd選管異動日２.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd選管異動日２.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd選管異動日２.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cmd選管異動日２.Image = My.Resources.Resources.カレンダー
        Me.cmd選管異動日２.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd選管異動日２.Location = New System.Drawing.Point(419, 65)
        Me.cmd選管異動日２.Name = "cmd選管異動日２"
        Me.cmd選管異動日２.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd選管異動日２.Size = New System.Drawing.Size(140, 28)
        Me.cmd選管異動日２.TabIndex = 37
        Me.cmd選管異動日２.Tag = ""
        Me.cmd選管異動日２.Text = "選管異動日２"
        Me.cmd選管異動日２.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd選管異動日２.UseVisualStyleBackColor = False
        '
        'cmd選管異動日１
        '
        Me.cmd選管異動日１.BackColor = System.Drawing.Color.White
        Me.cmd選管異動日１.BackgroundImage = My.Resources.Resources.管理ボタン背景_水028_
        Me.cmd選管異動日１.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd選管異動日１.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd選管異動日１.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd選管異動日１.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cmd選管異動日１.Image = My.Resources.Resources.カレンダー
        Me.cmd選管異動日１.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd選管異動日１.Location = New System.Drawing.Point(419, 34)
        Me.cmd選管異動日１.Name = "cmd選管異動日１"
        Me.cmd選管異動日１.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd選管異動日１.Size = New System.Drawing.Size(140, 28)
        Me.cmd選管異動日１.TabIndex = 34
        Me.cmd選管異動日１.Tag = ""
        Me.cmd選管異動日１.Text = "選管異動日１"
        Me.cmd選管異動日１.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd選管異動日１.UseVisualStyleBackColor = False
        '
        'cmd転出異動日
        '
        Me.cmd転出異動日.BackColor = System.Drawing.Color.White
        Me.cmd転出異動日.BackgroundImage = My.Resources.Resources.管理ボタン背景_水028_
        Me.cmd転出異動日.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd転出異動日.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd転出異動日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd転出異動日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cmd転出異動日.Image = My.Resources.Resources.カレンダー
        Me.cmd転出異動日.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd転出異動日.Location = New System.Drawing.Point(419, 5)
        Me.cmd転出異動日.Name = "cmd転出異動日"
        Me.cmd転出異動日.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd転出異動日.Size = New System.Drawing.Size(140, 28)
        Me.cmd転出異動日.TabIndex = 31
        Me.cmd転出異動日.Tag = ""
        Me.cmd転出異動日.Text = "転出異動日"
        Me.cmd転出異動日.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd転出異動日.UseVisualStyleBackColor = False
        '
        'cmd転入届出日
        '
        Me.cmd転入届出日.BackColor = System.Drawing.Color.White
        Me.cmd転入届出日.BackgroundImage = My.Resources.Resources.管理ボタン背景_水028_
        Me.cmd転入届出日.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd転入届出日.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd転入届出日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd転入届出日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.cmd転入届出日.Image = My.Resources.Resources.カレンダー
        Me.cmd転入届出日.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd転入届出日.Location = New System.Drawing.Point(3, 3)
        Me.cmd転入届出日.Name = "cmd転入届出日"
        Me.cmd転入届出日.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd転入届出日.Size = New System.Drawing.Size(125, 28)
        Me.cmd転入届出日.TabIndex = 25
        Me.cmd転入届出日.Tag = ""
        Me.cmd転入届出日.Text = "転入届出日"
        Me.cmd転入届出日.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd転入届出日.UseVisualStyleBackColor = False
        '
        'cmd条件クリア
        '
        Me.cmd条件クリア.BackColor = System.Drawing.Color.White
        Me.cmd条件クリア.BackgroundImage = My.Resources.Resources.管理ボタン背景_水028_
        Me.cmd条件クリア.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd条件クリア.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd条件クリア.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd条件クリア.ForeColor = System.Drawing.Color.Blue
        Me.cmd条件クリア.Image = My.Resources.Resources.消しゴム
        Me.cmd条件クリア.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd条件クリア.Location = New System.Drawing.Point(487, 14)
        Me.cmd条件クリア.Name = "cmd条件クリア"
        Me.cmd条件クリア.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd条件クリア.Size = New System.Drawing.Size(120, 37)
        Me.cmd条件クリア.TabIndex = 2
        Me.cmd条件クリア.Tag = ""
        Me.cmd条件クリア.Text = "条件クリア"
        Me.cmd条件クリア.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd条件クリア.UseVisualStyleBackColor = False
        '
        'cmd照合
        '
        Me.cmd照合.BackColor = System.Drawing.Color.White
        Me.cmd照合.BackgroundImage = My.Resources.Resources.管理ボタン背景_水028_
        Me.cmd照合.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd照合.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd照合.Enabled = False
        Me.cmd照合.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd照合.ForeColor = System.Drawing.Color.Blue
        Me.cmd照合.Image = My.Resources.Resources.検索小1
        Me.cmd照合.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd照合.Location = New System.Drawing.Point(298, 14)
        Me.cmd照合.Name = "cmd照合"
        Me.cmd照合.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd照合.Size = New System.Drawing.Size(120, 37)
        Me.cmd照合.TabIndex = 1
        Me.cmd照合.Tag = ""
        Me.cmd照合.Text = "  照合"
        Me.cmd照合.UseVisualStyleBackColor = False
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.White
        Me.cmd戻る.BackgroundImage = My.Resources.Resources.管理ボタン背景_青053_
        Me.cmd戻る.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd戻る.CausesValidation = False
        Me.cmd戻る.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd戻る.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd戻る.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.Image = My.Resources.Resources.戻る小
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd戻る.Location = New System.Drawing.Point(640, 650)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd戻る.Size = New System.Drawing.Size(97, 53)
        Me.cmd戻る.TabIndex = 48
        Me.cmd戻る.Text = "戻る"
        Me.cmd戻る.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'cmd更新
        '
        Me.cmd更新.BackColor = System.Drawing.Color.White
        Me.cmd更新.BackgroundImage = My.Resources.Resources.管理ボタン背景_青053_
        Me.cmd更新.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd更新.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd更新.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd更新.Image = My.Resources.Resources.更新
        Me.cmd更新.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd更新.Location = New System.Drawing.Point(13, 651)
        Me.cmd更新.Name = "cmd更新"
        Me.cmd更新.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd更新.Size = New System.Drawing.Size(97, 53)
        Me.cmd更新.TabIndex = 47
        Me.cmd更新.Text = "更新"
        Me.cmd更新.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd更新.UseVisualStyleBackColor = False
        '
        'frm名簿データ個別更新
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(753, 717)
        Me.Controls.Add(Me.cmd削除)
        Me.Controls.Add(Me.pnlその他１)
        Me.Controls.Add(Me.pnl基本)
        Me.Controls.Add(Me.pnl異動先)
        Me.Controls.Add(Me.pnl異動事由)
        Me.Controls.Add(Me.pnlその他２)
        Me.Controls.Add(Me.pnl住所)
        Me.Controls.Add(Me.cmd条件クリア)
        Me.Controls.Add(Me.lbl処理モード)
        Me.Controls.Add(Me.cmd照合)
        Me.Controls.Add(Me.cbo名簿登録日)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmd戻る)
        Me.Controls.Add(Me.cmd更新)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frm名簿データ個別更新"
        Me.Text = "個別変更"
        Me.pnl住所.ResumeLayout(False)
        Me.pnl住所.PerformLayout()
        Me.pnlその他２.ResumeLayout(False)
        Me.pnlその他２.PerformLayout()
        Me.pnl異動事由.ResumeLayout(False)
        Me.pnl異動事由.PerformLayout()
        Me.pnl異動先.ResumeLayout(False)
        Me.pnl異動先.PerformLayout()
        Me.pnl基本.ResumeLayout(False)
        Me.pnl基本.PerformLayout()
        Me.pnlその他１.ResumeLayout(False)
        Me.pnlその他１.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
