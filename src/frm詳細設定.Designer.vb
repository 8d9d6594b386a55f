<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm詳細設定
    Inherits frmベース

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpデータベース = New System.Windows.Forms.GroupBox
        Me.lbl表示方法_ＤＶ = New System.Windows.Forms.Label
        Me.cbo表示方法_ＤＶ = New System.Windows.Forms.ComboBox
        Me.lbl表示方法_１１条 = New System.Windows.Forms.Label
        Me.cbo表示方法_１１条 = New System.Windows.Forms.ComboBox
        Me.lbl表示方法_抹消者 = New System.Windows.Forms.Label
        Me.cbo表示方法_抹消者 = New System.Windows.Forms.ComboBox
        Me.lbl表示方法_転出者 = New System.Windows.Forms.Label
        Me.cbo表示方法_転出者 = New System.Windows.Forms.ComboBox
        Me.lbl閲覧最大頁数 = New System.Windows.Forms.Label
        Me.txt閲覧最大頁数 = New System.Windows.Forms.TextBox
        Me.lbl使用者ログ時間 = New System.Windows.Forms.Label
        Me.txt使用者ログ時間 = New System.Windows.Forms.TextBox
        Me.lblログファイル出力先 = New System.Windows.Forms.Label
        Me.txtログファイル出力先 = New System.Windows.Forms.TextBox
        Me.lbl公開ファイル出力先 = New System.Windows.Forms.Label
        Me.txt公開ファイル出力先 = New System.Windows.Forms.TextBox
        Me.lbl閲覧画面一覧表示件数 = New System.Windows.Forms.Label
        Me.txt閲覧画面一覧表示件数 = New System.Windows.Forms.TextBox
        Me.lbl名簿データ１頁行数 = New System.Windows.Forms.Label
        Me.txt名簿データ１頁行数 = New System.Windows.Forms.TextBox
        Me.lbl行番号も附番 = New System.Windows.Forms.Label
        Me.cbo行番号も附番 = New System.Windows.Forms.ComboBox
        Me.lbl閲覧日付書式 = New System.Windows.Forms.Label
        Me.cbo閲覧日付書式 = New System.Windows.Forms.ComboBox
        Me.lbl閲覧検索条件_簿冊番号 = New System.Windows.Forms.Label
        Me.cbo閲覧検索条件_簿冊番号 = New System.Windows.Forms.ComboBox
        Me.lbl閲覧検索条件_町丁目 = New System.Windows.Forms.Label
        Me.cbo閲覧検索条件_町丁目 = New System.Windows.Forms.ComboBox
        Me.lbl閲覧検索条件_枝番 = New System.Windows.Forms.Label
        Me.cbo閲覧検索条件_枝番 = New System.Windows.Forms.ComboBox
        Me.grpIni = New System.Windows.Forms.GroupBox
        Me.lblDefaultPrint = New System.Windows.Forms.Label
        Me.txtDefaultPrint = New System.Windows.Forms.TextBox
        Me.lblDefaultFileSave = New System.Windows.Forms.Label
        Me.txtDefaultFileSave = New System.Windows.Forms.TextBox
        Me.lblExcelFolder = New System.Windows.Forms.Label
        Me.txtExcelFolder = New System.Windows.Forms.TextBox
        Me.lbl市情報 = New System.Windows.Forms.Label
        Me.txt市情報 = New System.Windows.Forms.TextBox
        Me.lbl帳票ファイル保存フォルダ = New System.Windows.Forms.Label
        Me.txt帳票ファイル保存フォルダ = New System.Windows.Forms.TextBox
        Me.lblホストデータ取込先フォルダ = New System.Windows.Forms.Label
        Me.txtホストデータ取込先フォルダ = New System.Windows.Forms.TextBox
        Me.cmd登録 = New System.Windows.Forms.Button
        Me.cmd戻る = New System.Windows.Forms.Button
        Me.grpデータベース.SuspendLayout()
        Me.grpIni.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpデータベース
        '
        Me.grpデータベース.Controls.Add(Me.lbl表示方法_ＤＶ)
        Me.grpデータベース.Controls.Add(Me.cbo表示方法_ＤＶ)
        Me.grpデータベース.Controls.Add(Me.lbl表示方法_１１条)
        Me.grpデータベース.Controls.Add(Me.cbo表示方法_１１条)
        Me.grpデータベース.Controls.Add(Me.lbl表示方法_抹消者)
        Me.grpデータベース.Controls.Add(Me.cbo表示方法_抹消者)
        Me.grpデータベース.Controls.Add(Me.lbl表示方法_転出者)
        Me.grpデータベース.Controls.Add(Me.cbo表示方法_転出者)
        Me.grpデータベース.Controls.Add(Me.lbl閲覧最大頁数)
        Me.grpデータベース.Controls.Add(Me.txt閲覧最大頁数)
        Me.grpデータベース.Controls.Add(Me.lbl使用者ログ時間)
        Me.grpデータベース.Controls.Add(Me.txt使用者ログ時間)
        Me.grpデータベース.Controls.Add(Me.lblログファイル出力先)
        Me.grpデータベース.Controls.Add(Me.txtログファイル出力先)
        Me.grpデータベース.Controls.Add(Me.lbl公開ファイル出力先)
        Me.grpデータベース.Controls.Add(Me.txt公開ファイル出力先)
        Me.grpデータベース.Controls.Add(Me.lbl閲覧画面一覧表示件数)
        Me.grpデータベース.Controls.Add(Me.txt閲覧画面一覧表示件数)
        Me.grpデータベース.Controls.Add(Me.lbl名簿データ１頁行数)
        Me.grpデータベース.Controls.Add(Me.txt名簿データ１頁行数)
        Me.grpデータベース.Controls.Add(Me.lbl行番号も附番)
        Me.grpデータベース.Controls.Add(Me.cbo行番号も附番)
        Me.grpデータベース.Controls.Add(Me.lbl閲覧日付書式)
        Me.grpデータベース.Controls.Add(Me.cbo閲覧日付書式)
        Me.grpデータベース.Controls.Add(Me.lbl閲覧検索条件_簿冊番号)
        Me.grpデータベース.Controls.Add(Me.cbo閲覧検索条件_簿冊番号)
        Me.grpデータベース.Controls.Add(Me.lbl閲覧検索条件_町丁目)
        Me.grpデータベース.Controls.Add(Me.cbo閲覧検索条件_町丁目)
        Me.grpデータベース.Controls.Add(Me.lbl閲覧検索条件_枝番)
        Me.grpデータベース.Controls.Add(Me.cbo閲覧検索条件_枝番)
        Me.grpデータベース.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpデータベース.Location = New System.Drawing.Point(12, 12)
        Me.grpデータベース.Name = "grpデータベース"
        Me.grpデータベース.Size = New System.Drawing.Size(560, 480)
        Me.grpデータベース.TabIndex = 0
        Me.grpデータベース.TabStop = False
        Me.grpデータベース.Text = "詳細設定（データベース）"
        '
        'lbl表示方法_ＤＶ
        '
        Me.lbl表示方法_ＤＶ.AutoSize = True
        Me.lbl表示方法_ＤＶ.Location = New System.Drawing.Point(12, 32)
        Me.lbl表示方法_ＤＶ.Name = "lbl表示方法_ＤＶ"
        Me.lbl表示方法_ＤＶ.TabIndex = 0
        Me.lbl表示方法_ＤＶ.Text = "表示方法（ＤＶ）"
        '
        'cbo表示方法_ＤＶ
        '
        Me.cbo表示方法_ＤＶ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo表示方法_ＤＶ.Location = New System.Drawing.Point(230, 28)
        Me.cbo表示方法_ＤＶ.Name = "cbo表示方法_ＤＶ"
        Me.cbo表示方法_ＤＶ.Size = New System.Drawing.Size(150, 24)
        Me.cbo表示方法_ＤＶ.TabIndex = 1
        '
        'lbl表示方法_１１条
        '
        Me.lbl表示方法_１１条.AutoSize = True
        Me.lbl表示方法_１１条.Location = New System.Drawing.Point(12, 62)
        Me.lbl表示方法_１１条.Name = "lbl表示方法_１１条"
        Me.lbl表示方法_１１条.TabIndex = 2
        Me.lbl表示方法_１１条.Text = "表示方法（１１条）"
        '
        'cbo表示方法_１１条
        '
        Me.cbo表示方法_１１条.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo表示方法_１１条.Location = New System.Drawing.Point(230, 58)
        Me.cbo表示方法_１１条.Name = "cbo表示方法_１１条"
        Me.cbo表示方法_１１条.Size = New System.Drawing.Size(150, 24)
        Me.cbo表示方法_１１条.TabIndex = 3
        '
        'lbl表示方法_抹消者
        '
        Me.lbl表示方法_抹消者.AutoSize = True
        Me.lbl表示方法_抹消者.Location = New System.Drawing.Point(12, 92)
        Me.lbl表示方法_抹消者.Name = "lbl表示方法_抹消者"
        Me.lbl表示方法_抹消者.TabIndex = 4
        Me.lbl表示方法_抹消者.Text = "表示方法（抹消者）"
        '
        'cbo表示方法_抹消者
        '
        Me.cbo表示方法_抹消者.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo表示方法_抹消者.Location = New System.Drawing.Point(230, 88)
        Me.cbo表示方法_抹消者.Name = "cbo表示方法_抹消者"
        Me.cbo表示方法_抹消者.Size = New System.Drawing.Size(150, 24)
        Me.cbo表示方法_抹消者.TabIndex = 5
        '
        'lbl表示方法_転出者
        '
        Me.lbl表示方法_転出者.AutoSize = True
        Me.lbl表示方法_転出者.Location = New System.Drawing.Point(12, 122)
        Me.lbl表示方法_転出者.Name = "lbl表示方法_転出者"
        Me.lbl表示方法_転出者.TabIndex = 6
        Me.lbl表示方法_転出者.Text = "表示方法（転出者）"
        '
        'cbo表示方法_転出者
        '
        Me.cbo表示方法_転出者.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo表示方法_転出者.Location = New System.Drawing.Point(230, 118)
        Me.cbo表示方法_転出者.Name = "cbo表示方法_転出者"
        Me.cbo表示方法_転出者.Size = New System.Drawing.Size(150, 24)
        Me.cbo表示方法_転出者.TabIndex = 7
        '
        'lbl閲覧最大頁数
        '
        Me.lbl閲覧最大頁数.AutoSize = True
        Me.lbl閲覧最大頁数.Location = New System.Drawing.Point(12, 152)
        Me.lbl閲覧最大頁数.Name = "lbl閲覧最大頁数"
        Me.lbl閲覧最大頁数.TabIndex = 8
        Me.lbl閲覧最大頁数.Text = "閲覧最大頁数"
        '
        'txt閲覧最大頁数
        '
        Me.txt閲覧最大頁数.Location = New System.Drawing.Point(230, 148)
        Me.txt閲覧最大頁数.Name = "txt閲覧最大頁数"
        Me.txt閲覧最大頁数.Size = New System.Drawing.Size(80, 24)
        Me.txt閲覧最大頁数.TabIndex = 9
        '
        'lbl使用者ログ時間
        '
        Me.lbl使用者ログ時間.AutoSize = True
        Me.lbl使用者ログ時間.Location = New System.Drawing.Point(12, 182)
        Me.lbl使用者ログ時間.Name = "lbl使用者ログ時間"
        Me.lbl使用者ログ時間.TabIndex = 10
        Me.lbl使用者ログ時間.Text = "使用者ログ時間"
        '
        'txt使用者ログ時間
        '
        Me.txt使用者ログ時間.Location = New System.Drawing.Point(230, 178)
        Me.txt使用者ログ時間.Name = "txt使用者ログ時間"
        Me.txt使用者ログ時間.Size = New System.Drawing.Size(80, 24)
        Me.txt使用者ログ時間.TabIndex = 11
        '
        'lblログファイル出力先
        '
        Me.lblログファイル出力先.AutoSize = True
        Me.lblログファイル出力先.Location = New System.Drawing.Point(12, 212)
        Me.lblログファイル出力先.Name = "lblログファイル出力先"
        Me.lblログファイル出力先.TabIndex = 12
        Me.lblログファイル出力先.Text = "ログファイル出力先"
        '
        'txtログファイル出力先
        '
        Me.txtログファイル出力先.Location = New System.Drawing.Point(230, 208)
        Me.txtログファイル出力先.Name = "txtログファイル出力先"
        Me.txtログファイル出力先.Size = New System.Drawing.Size(300, 24)
        Me.txtログファイル出力先.TabIndex = 13
        '
        'lbl公開ファイル出力先
        '
        Me.lbl公開ファイル出力先.AutoSize = True
        Me.lbl公開ファイル出力先.Location = New System.Drawing.Point(12, 242)
        Me.lbl公開ファイル出力先.Name = "lbl公開ファイル出力先"
        Me.lbl公開ファイル出力先.TabIndex = 14
        Me.lbl公開ファイル出力先.Text = "公開ファイル出力先"
        '
        'txt公開ファイル出力先
        '
        Me.txt公開ファイル出力先.Location = New System.Drawing.Point(230, 238)
        Me.txt公開ファイル出力先.Name = "txt公開ファイル出力先"
        Me.txt公開ファイル出力先.Size = New System.Drawing.Size(300, 24)
        Me.txt公開ファイル出力先.TabIndex = 15
        '
        'lbl閲覧画面一覧表示件数
        '
        Me.lbl閲覧画面一覧表示件数.AutoSize = True
        Me.lbl閲覧画面一覧表示件数.Location = New System.Drawing.Point(12, 272)
        Me.lbl閲覧画面一覧表示件数.Name = "lbl閲覧画面一覧表示件数"
        Me.lbl閲覧画面一覧表示件数.TabIndex = 16
        Me.lbl閲覧画面一覧表示件数.Text = "閲覧画面一覧表示件数"
        '
        'txt閲覧画面一覧表示件数
        '
        Me.txt閲覧画面一覧表示件数.Location = New System.Drawing.Point(230, 268)
        Me.txt閲覧画面一覧表示件数.Name = "txt閲覧画面一覧表示件数"
        Me.txt閲覧画面一覧表示件数.Size = New System.Drawing.Size(80, 24)
        Me.txt閲覧画面一覧表示件数.TabIndex = 17
        '
        'lbl名簿データ１頁行数
        '
        Me.lbl名簿データ１頁行数.AutoSize = True
        Me.lbl名簿データ１頁行数.Location = New System.Drawing.Point(12, 302)
        Me.lbl名簿データ１頁行数.Name = "lbl名簿データ１頁行数"
        Me.lbl名簿データ１頁行数.TabIndex = 18
        Me.lbl名簿データ１頁行数.Text = "名簿データ１頁行数"
        '
        'txt名簿データ１頁行数
        '
        Me.txt名簿データ１頁行数.Location = New System.Drawing.Point(230, 298)
        Me.txt名簿データ１頁行数.Name = "txt名簿データ１頁行数"
        Me.txt名簿データ１頁行数.Size = New System.Drawing.Size(80, 24)
        Me.txt名簿データ１頁行数.TabIndex = 19
        '
        'lbl行番号も附番
        '
        Me.lbl行番号も附番.AutoSize = True
        Me.lbl行番号も附番.Location = New System.Drawing.Point(12, 332)
        Me.lbl行番号も附番.Name = "lbl行番号も附番"
        Me.lbl行番号も附番.TabIndex = 20
        Me.lbl行番号も附番.Text = "行番号も附番"
        '
        'cbo行番号も附番
        '
        Me.cbo行番号も附番.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo行番号も附番.Location = New System.Drawing.Point(230, 328)
        Me.cbo行番号も附番.Name = "cbo行番号も附番"
        Me.cbo行番号も附番.Size = New System.Drawing.Size(150, 24)
        Me.cbo行番号も附番.TabIndex = 21
        '
        'lbl閲覧日付書式
        '
        Me.lbl閲覧日付書式.AutoSize = True
        Me.lbl閲覧日付書式.Location = New System.Drawing.Point(12, 362)
        Me.lbl閲覧日付書式.Name = "lbl閲覧日付書式"
        Me.lbl閲覧日付書式.TabIndex = 22
        Me.lbl閲覧日付書式.Text = "閲覧日付書式"
        '
        'cbo閲覧日付書式
        '
        Me.cbo閲覧日付書式.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo閲覧日付書式.Location = New System.Drawing.Point(230, 358)
        Me.cbo閲覧日付書式.Name = "cbo閲覧日付書式"
        Me.cbo閲覧日付書式.Size = New System.Drawing.Size(150, 24)
        Me.cbo閲覧日付書式.TabIndex = 23
        '
        'lbl閲覧検索条件_簿冊番号
        '
        Me.lbl閲覧検索条件_簿冊番号.AutoSize = True
        Me.lbl閲覧検索条件_簿冊番号.Location = New System.Drawing.Point(12, 392)
        Me.lbl閲覧検索条件_簿冊番号.Name = "lbl閲覧検索条件_簿冊番号"
        Me.lbl閲覧検索条件_簿冊番号.TabIndex = 24
        Me.lbl閲覧検索条件_簿冊番号.Text = "閲覧検索条件（簿冊番号）"
        '
        'cbo閲覧検索条件_簿冊番号
        '
        Me.cbo閲覧検索条件_簿冊番号.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo閲覧検索条件_簿冊番号.Location = New System.Drawing.Point(230, 388)
        Me.cbo閲覧検索条件_簿冊番号.Name = "cbo閲覧検索条件_簿冊番号"
        Me.cbo閲覧検索条件_簿冊番号.Size = New System.Drawing.Size(150, 24)
        Me.cbo閲覧検索条件_簿冊番号.TabIndex = 25
        '
        'lbl閲覧検索条件_町丁目
        '
        Me.lbl閲覧検索条件_町丁目.AutoSize = True
        Me.lbl閲覧検索条件_町丁目.Location = New System.Drawing.Point(12, 422)
        Me.lbl閲覧検索条件_町丁目.Name = "lbl閲覧検索条件_町丁目"
        Me.lbl閲覧検索条件_町丁目.TabIndex = 26
        Me.lbl閲覧検索条件_町丁目.Text = "閲覧検索条件（町丁目）"
        '
        'cbo閲覧検索条件_町丁目
        '
        Me.cbo閲覧検索条件_町丁目.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo閲覧検索条件_町丁目.Location = New System.Drawing.Point(230, 418)
        Me.cbo閲覧検索条件_町丁目.Name = "cbo閲覧検索条件_町丁目"
        Me.cbo閲覧検索条件_町丁目.Size = New System.Drawing.Size(150, 24)
        Me.cbo閲覧検索条件_町丁目.TabIndex = 27
        '
        'lbl閲覧検索条件_枝番
        '
        Me.lbl閲覧検索条件_枝番.AutoSize = True
        Me.lbl閲覧検索条件_枝番.Location = New System.Drawing.Point(12, 452)
        Me.lbl閲覧検索条件_枝番.Name = "lbl閲覧検索条件_枝番"
        Me.lbl閲覧検索条件_枝番.TabIndex = 28
        Me.lbl閲覧検索条件_枝番.Text = "閲覧検索条件（枝番）"
        '
        'cbo閲覧検索条件_枝番
        '
        Me.cbo閲覧検索条件_枝番.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo閲覧検索条件_枝番.Location = New System.Drawing.Point(230, 448)
        Me.cbo閲覧検索条件_枝番.Name = "cbo閲覧検索条件_枝番"
        Me.cbo閲覧検索条件_枝番.Size = New System.Drawing.Size(150, 24)
        Me.cbo閲覧検索条件_枝番.TabIndex = 29
        '
        'grpIni
        '
        Me.grpIni.Controls.Add(Me.lblDefaultPrint)
        Me.grpIni.Controls.Add(Me.txtDefaultPrint)
        Me.grpIni.Controls.Add(Me.lblDefaultFileSave)
        Me.grpIni.Controls.Add(Me.txtDefaultFileSave)
        Me.grpIni.Controls.Add(Me.lblExcelFolder)
        Me.grpIni.Controls.Add(Me.txtExcelFolder)
        Me.grpIni.Controls.Add(Me.lbl市情報)
        Me.grpIni.Controls.Add(Me.txt市情報)
        Me.grpIni.Controls.Add(Me.lbl帳票ファイル保存フォルダ)
        Me.grpIni.Controls.Add(Me.txt帳票ファイル保存フォルダ)
        Me.grpIni.Controls.Add(Me.lblホストデータ取込先フォルダ)
        Me.grpIni.Controls.Add(Me.txtホストデータ取込先フォルダ)
        Me.grpIni.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpIni.Location = New System.Drawing.Point(582, 12)
        Me.grpIni.Name = "grpIni"
        Me.grpIni.Size = New System.Drawing.Size(520, 210)
        Me.grpIni.TabIndex = 1
        Me.grpIni.TabStop = False
        Me.grpIni.Text = "詳細設定（eturan.ini）"
        '
        'lblDefaultPrint
        '
        Me.lblDefaultPrint.AutoSize = True
        Me.lblDefaultPrint.Location = New System.Drawing.Point(12, 32)
        Me.lblDefaultPrint.Name = "lblDefaultPrint"
        Me.lblDefaultPrint.TabIndex = 30
        Me.lblDefaultPrint.Text = "DefaultPrint"
        '
        'txtDefaultPrint
        '
        Me.txtDefaultPrint.Location = New System.Drawing.Point(240, 28)
        Me.txtDefaultPrint.Name = "txtDefaultPrint"
        Me.txtDefaultPrint.Size = New System.Drawing.Size(270, 24)
        Me.txtDefaultPrint.TabIndex = 31
        '
        'lblDefaultFileSave
        '
        Me.lblDefaultFileSave.AutoSize = True
        Me.lblDefaultFileSave.Location = New System.Drawing.Point(12, 62)
        Me.lblDefaultFileSave.Name = "lblDefaultFileSave"
        Me.lblDefaultFileSave.TabIndex = 32
        Me.lblDefaultFileSave.Text = "DefaultFileSave"
        '
        'txtDefaultFileSave
        '
        Me.txtDefaultFileSave.Location = New System.Drawing.Point(240, 58)
        Me.txtDefaultFileSave.Name = "txtDefaultFileSave"
        Me.txtDefaultFileSave.Size = New System.Drawing.Size(270, 24)
        Me.txtDefaultFileSave.TabIndex = 33
        '
        'lblExcelFolder
        '
        Me.lblExcelFolder.AutoSize = True
        Me.lblExcelFolder.Location = New System.Drawing.Point(12, 92)
        Me.lblExcelFolder.Name = "lblExcelFolder"
        Me.lblExcelFolder.TabIndex = 34
        Me.lblExcelFolder.Text = "ExcelFolder"
        '
        'txtExcelFolder
        '
        Me.txtExcelFolder.Location = New System.Drawing.Point(240, 88)
        Me.txtExcelFolder.Name = "txtExcelFolder"
        Me.txtExcelFolder.Size = New System.Drawing.Size(270, 24)
        Me.txtExcelFolder.TabIndex = 35
        '
        'lbl市情報
        '
        Me.lbl市情報.AutoSize = True
        Me.lbl市情報.Location = New System.Drawing.Point(12, 122)
        Me.lbl市情報.Name = "lbl市情報"
        Me.lbl市情報.TabIndex = 36
        Me.lbl市情報.Text = "市情報"
        '
        'txt市情報
        '
        Me.txt市情報.Location = New System.Drawing.Point(240, 118)
        Me.txt市情報.Name = "txt市情報"
        Me.txt市情報.Size = New System.Drawing.Size(270, 24)
        Me.txt市情報.TabIndex = 37
        '
        'lbl帳票ファイル保存フォルダ
        '
        Me.lbl帳票ファイル保存フォルダ.AutoSize = True
        Me.lbl帳票ファイル保存フォルダ.Location = New System.Drawing.Point(12, 152)
        Me.lbl帳票ファイル保存フォルダ.Name = "lbl帳票ファイル保存フォルダ"
        Me.lbl帳票ファイル保存フォルダ.TabIndex = 38
        Me.lbl帳票ファイル保存フォルダ.Text = "帳票ファイル保存フォルダ"
        '
        'txt帳票ファイル保存フォルダ
        '
        Me.txt帳票ファイル保存フォルダ.Location = New System.Drawing.Point(240, 148)
        Me.txt帳票ファイル保存フォルダ.Name = "txt帳票ファイル保存フォルダ"
        Me.txt帳票ファイル保存フォルダ.Size = New System.Drawing.Size(270, 24)
        Me.txt帳票ファイル保存フォルダ.TabIndex = 39
        '
        'lblホストデータ取込先フォルダ
        '
        Me.lblホストデータ取込先フォルダ.AutoSize = True
        Me.lblホストデータ取込先フォルダ.Location = New System.Drawing.Point(12, 182)
        Me.lblホストデータ取込先フォルダ.Name = "lblホストデータ取込先フォルダ"
        Me.lblホストデータ取込先フォルダ.TabIndex = 40
        Me.lblホストデータ取込先フォルダ.Text = "ホストデータ取込先フォルダ"
        '
        'txtホストデータ取込先フォルダ
        '
        Me.txtホストデータ取込先フォルダ.Location = New System.Drawing.Point(240, 178)
        Me.txtホストデータ取込先フォルダ.Name = "txtホストデータ取込先フォルダ"
        Me.txtホストデータ取込先フォルダ.Size = New System.Drawing.Size(270, 24)
        Me.txtホストデータ取込先フォルダ.TabIndex = 41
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
        Me.cmd登録.Location = New System.Drawing.Point(1114, 12)
        Me.cmd登録.Name = "cmd登録"
        Me.cmd登録.Size = New System.Drawing.Size(88, 59)
        Me.cmd登録.TabIndex = 42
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
        Me.cmd戻る.Location = New System.Drawing.Point(1114, 440)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(88, 59)
        Me.cmd戻る.TabIndex = 43
        Me.cmd戻る.Text = "戻る"
        Me.cmd戻る.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'frm詳細設定
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1214, 511)
        Me.Controls.Add(Me.grpデータベース)
        Me.Controls.Add(Me.grpIni)
        Me.Controls.Add(Me.cmd登録)
        Me.Controls.Add(Me.cmd戻る)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm詳細設定"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "詳細設定"
        Me.grpデータベース.ResumeLayout(False)
        Me.grpデータベース.PerformLayout()
        Me.grpIni.ResumeLayout(False)
        Me.grpIni.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpデータベース As System.Windows.Forms.GroupBox
    Friend WithEvents lbl表示方法_ＤＶ As System.Windows.Forms.Label
    Friend WithEvents cbo表示方法_ＤＶ As System.Windows.Forms.ComboBox
    Friend WithEvents lbl表示方法_１１条 As System.Windows.Forms.Label
    Friend WithEvents cbo表示方法_１１条 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl表示方法_抹消者 As System.Windows.Forms.Label
    Friend WithEvents cbo表示方法_抹消者 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl表示方法_転出者 As System.Windows.Forms.Label
    Friend WithEvents cbo表示方法_転出者 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl閲覧最大頁数 As System.Windows.Forms.Label
    Friend WithEvents txt閲覧最大頁数 As System.Windows.Forms.TextBox
    Friend WithEvents lbl使用者ログ時間 As System.Windows.Forms.Label
    Friend WithEvents txt使用者ログ時間 As System.Windows.Forms.TextBox
    Friend WithEvents lblログファイル出力先 As System.Windows.Forms.Label
    Friend WithEvents txtログファイル出力先 As System.Windows.Forms.TextBox
    Friend WithEvents lbl公開ファイル出力先 As System.Windows.Forms.Label
    Friend WithEvents txt公開ファイル出力先 As System.Windows.Forms.TextBox
    Friend WithEvents lbl閲覧画面一覧表示件数 As System.Windows.Forms.Label
    Friend WithEvents txt閲覧画面一覧表示件数 As System.Windows.Forms.TextBox
    Friend WithEvents lbl名簿データ１頁行数 As System.Windows.Forms.Label
    Friend WithEvents txt名簿データ１頁行数 As System.Windows.Forms.TextBox
    Friend WithEvents lbl行番号も附番 As System.Windows.Forms.Label
    Friend WithEvents cbo行番号も附番 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl閲覧日付書式 As System.Windows.Forms.Label
    Friend WithEvents cbo閲覧日付書式 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl閲覧検索条件_簿冊番号 As System.Windows.Forms.Label
    Friend WithEvents cbo閲覧検索条件_簿冊番号 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl閲覧検索条件_町丁目 As System.Windows.Forms.Label
    Friend WithEvents cbo閲覧検索条件_町丁目 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl閲覧検索条件_枝番 As System.Windows.Forms.Label
    Friend WithEvents cbo閲覧検索条件_枝番 As System.Windows.Forms.ComboBox
    Friend WithEvents grpIni As System.Windows.Forms.GroupBox
    Friend WithEvents lblDefaultPrint As System.Windows.Forms.Label
    Friend WithEvents txtDefaultPrint As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultFileSave As System.Windows.Forms.Label
    Friend WithEvents txtDefaultFileSave As System.Windows.Forms.TextBox
    Friend WithEvents lblExcelFolder As System.Windows.Forms.Label
    Friend WithEvents txtExcelFolder As System.Windows.Forms.TextBox
    Friend WithEvents lbl市情報 As System.Windows.Forms.Label
    Friend WithEvents txt市情報 As System.Windows.Forms.TextBox
    Friend WithEvents lbl帳票ファイル保存フォルダ As System.Windows.Forms.Label
    Friend WithEvents txt帳票ファイル保存フォルダ As System.Windows.Forms.TextBox
    Friend WithEvents lblホストデータ取込先フォルダ As System.Windows.Forms.Label
    Friend WithEvents txtホストデータ取込先フォルダ As System.Windows.Forms.TextBox
    Friend WithEvents cmd登録 As System.Windows.Forms.Button
    Friend WithEvents cmd戻る As System.Windows.Forms.Button
End Class
