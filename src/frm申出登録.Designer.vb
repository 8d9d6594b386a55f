<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm申出登録
    Inherits EturanKanri.frmベース

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm申出登録))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt申請日 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl申請連番 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt申出者氏名 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt申出者電話番号 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt申出者住所 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbo閲覧目的 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbo閲覧方法 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt閲覧事項利用目的 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt閲覧対象者範囲 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt責任者氏名 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt責任者住所 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt閲覧者事項 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt備考 = New System.Windows.Forms.TextBox()
        Me.cmd投票区選択 = New System.Windows.Forms.Button()
        Me.txt閲覧範囲_投票区 = New System.Windows.Forms.TextBox()
        Me.cmd町丁目選択 = New System.Windows.Forms.Button()
        Me.txt閲覧範囲_町丁目 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.elt閲覧者 = New GrapeCity.Win.ElTabelle.Sheet()
        Me.cmd登録 = New System.Windows.Forms.Button()
        Me.cmd戻る = New System.Windows.Forms.Button()
        CType(Me.elt閲覧者, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "申請日"
        '
        'txt申請日
        '
        Me.txt申請日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt申請日.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt申請日.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt申請日.Location = New System.Drawing.Point(160, 15)
        Me.txt申請日.MaxLength = 15
        Me.txt申請日.Name = "txt申請日"
        Me.txt申請日.Size = New System.Drawing.Size(150, 23)
        Me.txt申請日.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(340, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "申請連番"
        '
        'lbl申請連番
        '
        Me.lbl申請連番.BackColor = System.Drawing.Color.White
        Me.lbl申請連番.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl申請連番.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl申請連番.Location = New System.Drawing.Point(420, 15)
        Me.lbl申請連番.Name = "lbl申請連番"
        Me.lbl申請連番.Size = New System.Drawing.Size(60, 23)
        Me.lbl申請連番.TabIndex = 150
        Me.lbl申請連番.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 104
        Me.Label3.Text = "申出者氏名"
        '
        'txt申出者氏名
        '
        Me.txt申出者氏名.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt申出者氏名.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt申出者氏名.Location = New System.Drawing.Point(160, 50)
        Me.txt申出者氏名.Name = "txt申出者氏名"
        Me.txt申出者氏名.Size = New System.Drawing.Size(300, 23)
        Me.txt申出者氏名.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(480, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 106
        Me.Label4.Text = "電話番号"
        '
        'txt申出者電話番号
        '
        Me.txt申出者電話番号.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt申出者電話番号.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt申出者電話番号.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt申出者電話番号.Location = New System.Drawing.Point(560, 50)
        Me.txt申出者電話番号.Name = "txt申出者電話番号"
        Me.txt申出者電話番号.Size = New System.Drawing.Size(200, 23)
        Me.txt申出者電話番号.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(17, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 108
        Me.Label5.Text = "申出者住所"
        '
        'txt申出者住所
        '
        Me.txt申出者住所.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt申出者住所.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt申出者住所.Location = New System.Drawing.Point(160, 85)
        Me.txt申出者住所.Name = "txt申出者住所"
        Me.txt申出者住所.Size = New System.Drawing.Size(600, 23)
        Me.txt申出者住所.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(17, 123)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 110
        Me.Label6.Text = "閲覧目的"
        '
        'cbo閲覧目的
        '
        Me.cbo閲覧目的.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo閲覧目的.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo閲覧目的.FormattingEnabled = True
        Me.cbo閲覧目的.Location = New System.Drawing.Point(160, 120)
        Me.cbo閲覧目的.Name = "cbo閲覧目的"
        Me.cbo閲覧目的.Size = New System.Drawing.Size(200, 24)
        Me.cbo閲覧目的.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(480, 123)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 112
        Me.Label7.Text = "閲覧方法"
        '
        'cbo閲覧方法
        '
        Me.cbo閲覧方法.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo閲覧方法.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo閲覧方法.FormattingEnabled = True
        Me.cbo閲覧方法.Location = New System.Drawing.Point(560, 120)
        Me.cbo閲覧方法.Name = "cbo閲覧方法"
        Me.cbo閲覧方法.Size = New System.Drawing.Size(200, 24)
        Me.cbo閲覧方法.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(17, 158)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 16)
        Me.Label8.TabIndex = 114
        Me.Label8.Text = "閲覧事項利用目的"
        '
        'txt閲覧事項利用目的
        '
        Me.txt閲覧事項利用目的.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt閲覧事項利用目的.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt閲覧事項利用目的.Location = New System.Drawing.Point(160, 155)
        Me.txt閲覧事項利用目的.Multiline = True
        Me.txt閲覧事項利用目的.Name = "txt閲覧事項利用目的"
        Me.txt閲覧事項利用目的.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt閲覧事項利用目的.Size = New System.Drawing.Size(840, 46)
        Me.txt閲覧事項利用目的.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(17, 213)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 16)
        Me.Label9.TabIndex = 116
        Me.Label9.Text = "閲覧対象者範囲"
        '
        'txt閲覧対象者範囲
        '
        Me.txt閲覧対象者範囲.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt閲覧対象者範囲.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt閲覧対象者範囲.Location = New System.Drawing.Point(160, 210)
        Me.txt閲覧対象者範囲.Name = "txt閲覧対象者範囲"
        Me.txt閲覧対象者範囲.Size = New System.Drawing.Size(840, 23)
        Me.txt閲覧対象者範囲.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(17, 248)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 118
        Me.Label10.Text = "責任者氏名"
        '
        'txt責任者氏名
        '
        Me.txt責任者氏名.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt責任者氏名.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt責任者氏名.Location = New System.Drawing.Point(160, 245)
        Me.txt責任者氏名.Name = "txt責任者氏名"
        Me.txt責任者氏名.Size = New System.Drawing.Size(300, 23)
        Me.txt責任者氏名.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(17, 283)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 120
        Me.Label11.Text = "責任者住所"
        '
        'txt責任者住所
        '
        Me.txt責任者住所.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt責任者住所.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt責任者住所.Location = New System.Drawing.Point(160, 280)
        Me.txt責任者住所.Name = "txt責任者住所"
        Me.txt責任者住所.Size = New System.Drawing.Size(600, 23)
        Me.txt責任者住所.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(17, 318)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "閲覧者事項"
        '
        'txt閲覧者事項
        '
        Me.txt閲覧者事項.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt閲覧者事項.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt閲覧者事項.Location = New System.Drawing.Point(160, 315)
        Me.txt閲覧者事項.Name = "txt閲覧者事項"
        Me.txt閲覧者事項.Size = New System.Drawing.Size(840, 23)
        Me.txt閲覧者事項.TabIndex = 10
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(17, 353)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.TabIndex = 124
        Me.Label13.Text = "備考"
        '
        'txt備考
        '
        Me.txt備考.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt備考.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt備考.Location = New System.Drawing.Point(160, 350)
        Me.txt備考.Name = "txt備考"
        Me.txt備考.Size = New System.Drawing.Size(840, 23)
        Me.txt備考.TabIndex = 11
        '
        'cmd投票区選択
        '
        Me.cmd投票区選択.BackColor = System.Drawing.Color.White
        Me.cmd投票区選択.BackgroundImage = My.Resources.管理ボタン背景_青033_
        Me.cmd投票区選択.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd投票区選択.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd投票区選択.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd投票区選択.Image = My.Resources.選択
        Me.cmd投票区選択.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd投票区選択.Location = New System.Drawing.Point(17, 390)
        Me.cmd投票区選択.Name = "cmd投票区選択"
        Me.cmd投票区選択.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd投票区選択.Size = New System.Drawing.Size(130, 33)
        Me.cmd投票区選択.TabIndex = 12
        Me.cmd投票区選択.Text = "   投票区選択"
        Me.cmd投票区選択.UseVisualStyleBackColor = False
        '
        'txt閲覧範囲_投票区
        '
        Me.txt閲覧範囲_投票区.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt閲覧範囲_投票区.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt閲覧範囲_投票区.Location = New System.Drawing.Point(160, 390)
        Me.txt閲覧範囲_投票区.Multiline = True
        Me.txt閲覧範囲_投票区.Name = "txt閲覧範囲_投票区"
        Me.txt閲覧範囲_投票区.ReadOnly = True
        Me.txt閲覧範囲_投票区.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt閲覧範囲_投票区.Size = New System.Drawing.Size(330, 46)
        Me.txt閲覧範囲_投票区.TabIndex = 13
        '
        'cmd町丁目選択
        '
        Me.cmd町丁目選択.BackColor = System.Drawing.Color.White
        Me.cmd町丁目選択.BackgroundImage = My.Resources.管理ボタン背景_青033_
        Me.cmd町丁目選択.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd町丁目選択.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd町丁目選択.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd町丁目選択.Image = My.Resources.選択
        Me.cmd町丁目選択.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd町丁目選択.Location = New System.Drawing.Point(510, 390)
        Me.cmd町丁目選択.Name = "cmd町丁目選択"
        Me.cmd町丁目選択.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd町丁目選択.Size = New System.Drawing.Size(130, 33)
        Me.cmd町丁目選択.TabIndex = 14
        Me.cmd町丁目選択.Text = "   町丁目選択"
        Me.cmd町丁目選択.UseVisualStyleBackColor = False
        '
        'txt閲覧範囲_町丁目
        '
        Me.txt閲覧範囲_町丁目.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt閲覧範囲_町丁目.ForeColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(69, Byte), Integer))
        Me.txt閲覧範囲_町丁目.Location = New System.Drawing.Point(650, 390)
        Me.txt閲覧範囲_町丁目.Multiline = True
        Me.txt閲覧範囲_町丁目.Name = "txt閲覧範囲_町丁目"
        Me.txt閲覧範囲_町丁目.ReadOnly = True
        Me.txt閲覧範囲_町丁目.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt閲覧範囲_町丁目.Size = New System.Drawing.Size(350, 46)
        Me.txt閲覧範囲_町丁目.TabIndex = 15
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(17, 450)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 16)
        Me.Label14.TabIndex = 130
        Me.Label14.Text = "閲覧者"
        '
        'elt閲覧者
        '
        Me.elt閲覧者.Data = CType(resources.GetObject("elt閲覧者.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.elt閲覧者.Location = New System.Drawing.Point(17, 470)
        Me.elt閲覧者.Name = "elt閲覧者"
        Me.elt閲覧者.Size = New System.Drawing.Size(983, 205)
        Me.elt閲覧者.TabIndex = 16
        '
        'cmd登録
        '
        Me.cmd登録.BackColor = System.Drawing.Color.White
        Me.cmd登録.BackgroundImage = My.Resources.管理ボタン背景_青044_
        Me.cmd登録.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd登録.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd登録.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd登録.Image = My.Resources.更新
        Me.cmd登録.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd登録.Location = New System.Drawing.Point(10, 687)
        Me.cmd登録.Name = "cmd登録"
        Me.cmd登録.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd登録.Size = New System.Drawing.Size(193, 44)
        Me.cmd登録.TabIndex = 17
        Me.cmd登録.Text = "     登録"
        Me.cmd登録.UseVisualStyleBackColor = False
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.White
        Me.cmd戻る.BackgroundImage = My.Resources.管理ボタン背景_青044_
        Me.cmd戻る.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd戻る.CausesValidation = False
        Me.cmd戻る.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmd戻る.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.Image = My.Resources.戻る小
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd戻る.Location = New System.Drawing.Point(921, 687)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd戻る.Size = New System.Drawing.Size(88, 44)
        Me.cmd戻る.TabIndex = 18
        Me.cmd戻る.Text = "  戻る"
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'frm申出登録
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1018, 743)
        Me.Controls.Add(Me.cmd戻る)
        Me.Controls.Add(Me.cmd登録)
        Me.Controls.Add(Me.elt閲覧者)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txt閲覧範囲_町丁目)
        Me.Controls.Add(Me.cmd町丁目選択)
        Me.Controls.Add(Me.txt閲覧範囲_投票区)
        Me.Controls.Add(Me.cmd投票区選択)
        Me.Controls.Add(Me.txt備考)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txt閲覧者事項)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txt責任者住所)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txt責任者氏名)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt閲覧対象者範囲)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txt閲覧事項利用目的)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbo閲覧方法)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbo閲覧目的)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt申出者住所)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt申出者電話番号)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt申出者氏名)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbl申請連番)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt申請日)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.Name = "frm申出登録"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "閲覧申出登録"
        CType(Me.elt閲覧者, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt申請日 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl申請連番 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt申出者氏名 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt申出者電話番号 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt申出者住所 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbo閲覧目的 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbo閲覧方法 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt閲覧事項利用目的 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt閲覧対象者範囲 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt責任者氏名 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt責任者住所 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt閲覧者事項 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt備考 As System.Windows.Forms.TextBox
    Friend WithEvents cmd投票区選択 As System.Windows.Forms.Button
    Friend WithEvents txt閲覧範囲_投票区 As System.Windows.Forms.TextBox
    Friend WithEvents cmd町丁目選択 As System.Windows.Forms.Button
    Friend WithEvents txt閲覧範囲_町丁目 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents elt閲覧者 As GrapeCity.Win.ElTabelle.Sheet
    Friend WithEvents cmd登録 As System.Windows.Forms.Button
    Friend WithEvents cmd戻る As System.Windows.Forms.Button
End Class
