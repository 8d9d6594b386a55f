<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmメインメニュー
    Inherits frmベース

    Friend WithEvents cmd申出一覧 As System.Windows.Forms.Button
    Friend WithEvents cmd使用者閲覧詳細ログ As System.Windows.Forms.Button
    Friend WithEvents cmd名簿データ参照 As System.Windows.Forms.Button
    Friend WithEvents cmd名簿データ個別更新 As System.Windows.Forms.Button
    Friend WithEvents cmd名簿データ一括更新 As System.Windows.Forms.Button
    Friend WithEvents cmd名簿データ削除 As System.Windows.Forms.Button
    Friend WithEvents cmd名簿登録日変更 As System.Windows.Forms.Button
    Friend WithEvents cmdホストデータ取込 As System.Windows.Forms.Button
    Friend WithEvents cmd期日前投票システム取込 As System.Windows.Forms.Button
    Friend WithEvents cmd名簿管理システム取込 As System.Windows.Forms.Button
    Friend WithEvents cmd帳票 As System.Windows.Forms.Button
    Friend WithEvents cmd項目名登録 As System.Windows.Forms.Button
    Friend WithEvents cmdレイアウト設定 As System.Windows.Forms.Button
    Friend WithEvents cmd詳細設定 As System.Windows.Forms.Button
    Friend WithEvents cmd取込設定 As System.Windows.Forms.Button
    Friend WithEvents cmd終了 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmd申出一覧 = New System.Windows.Forms.Button
        Me.cmd使用者閲覧詳細ログ = New System.Windows.Forms.Button
        Me.cmd名簿データ参照 = New System.Windows.Forms.Button
        Me.cmd名簿データ個別更新 = New System.Windows.Forms.Button
        Me.cmd名簿データ一括更新 = New System.Windows.Forms.Button
        Me.cmd名簿データ削除 = New System.Windows.Forms.Button
        Me.cmd名簿登録日変更 = New System.Windows.Forms.Button
        Me.cmdホストデータ取込 = New System.Windows.Forms.Button
        Me.cmd期日前投票システム取込 = New System.Windows.Forms.Button
        Me.cmd名簿管理システム取込 = New System.Windows.Forms.Button
        Me.cmd帳票 = New System.Windows.Forms.Button
        Me.cmd項目名登録 = New System.Windows.Forms.Button
        Me.cmdレイアウト設定 = New System.Windows.Forms.Button
        Me.cmd詳細設定 = New System.Windows.Forms.Button
        Me.cmd取込設定 = New System.Windows.Forms.Button
        Me.cmd終了 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmd申出一覧
        '
        Me.cmd申出一覧.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd申出一覧.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd申出一覧.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd申出一覧.Location = New System.Drawing.Point(20, 20)
        Me.cmd申出一覧.Name = "cmd申出一覧"
        Me.cmd申出一覧.Size = New System.Drawing.Size(210, 38)
        Me.cmd申出一覧.TabIndex = 0
        Me.cmd申出一覧.Text = "閲覧申出一覧"
        Me.cmd申出一覧.UseVisualStyleBackColor = False
        '
        'cmd使用者閲覧詳細ログ
        '
        Me.cmd使用者閲覧詳細ログ.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd使用者閲覧詳細ログ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd使用者閲覧詳細ログ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd使用者閲覧詳細ログ.Location = New System.Drawing.Point(250, 20)
        Me.cmd使用者閲覧詳細ログ.Name = "cmd使用者閲覧詳細ログ"
        Me.cmd使用者閲覧詳細ログ.Size = New System.Drawing.Size(210, 38)
        Me.cmd使用者閲覧詳細ログ.TabIndex = 1
        Me.cmd使用者閲覧詳細ログ.Text = "使用者閲覧詳細ログ"
        Me.cmd使用者閲覧詳細ログ.UseVisualStyleBackColor = False
        '
        'cmd名簿データ参照
        '
        Me.cmd名簿データ参照.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd名簿データ参照.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd名簿データ参照.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd名簿データ参照.Location = New System.Drawing.Point(20, 70)
        Me.cmd名簿データ参照.Name = "cmd名簿データ参照"
        Me.cmd名簿データ参照.Size = New System.Drawing.Size(210, 38)
        Me.cmd名簿データ参照.TabIndex = 2
        Me.cmd名簿データ参照.Text = "名簿データ参照"
        Me.cmd名簿データ参照.UseVisualStyleBackColor = False
        '
        'cmd名簿データ個別更新
        '
        Me.cmd名簿データ個別更新.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd名簿データ個別更新.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd名簿データ個別更新.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd名簿データ個別更新.Location = New System.Drawing.Point(250, 70)
        Me.cmd名簿データ個別更新.Name = "cmd名簿データ個別更新"
        Me.cmd名簿データ個別更新.Size = New System.Drawing.Size(210, 38)
        Me.cmd名簿データ個別更新.TabIndex = 3
        Me.cmd名簿データ個別更新.Text = "個別変更"
        Me.cmd名簿データ個別更新.UseVisualStyleBackColor = False
        '
        'cmd名簿データ一括更新
        '
        Me.cmd名簿データ一括更新.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd名簿データ一括更新.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd名簿データ一括更新.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd名簿データ一括更新.Location = New System.Drawing.Point(20, 120)
        Me.cmd名簿データ一括更新.Name = "cmd名簿データ一括更新"
        Me.cmd名簿データ一括更新.Size = New System.Drawing.Size(210, 38)
        Me.cmd名簿データ一括更新.TabIndex = 4
        Me.cmd名簿データ一括更新.Text = "11条・ＤＶ等一括更新"
        Me.cmd名簿データ一括更新.UseVisualStyleBackColor = False
        '
        'cmd名簿データ削除
        '
        Me.cmd名簿データ削除.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd名簿データ削除.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd名簿データ削除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd名簿データ削除.Location = New System.Drawing.Point(250, 120)
        Me.cmd名簿データ削除.Name = "cmd名簿データ削除"
        Me.cmd名簿データ削除.Size = New System.Drawing.Size(210, 38)
        Me.cmd名簿データ削除.TabIndex = 5
        Me.cmd名簿データ削除.Text = "名簿データ削除"
        Me.cmd名簿データ削除.UseVisualStyleBackColor = False
        '
        'cmd名簿登録日変更
        '
        Me.cmd名簿登録日変更.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd名簿登録日変更.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd名簿登録日変更.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd名簿登録日変更.Location = New System.Drawing.Point(20, 170)
        Me.cmd名簿登録日変更.Name = "cmd名簿登録日変更"
        Me.cmd名簿登録日変更.Size = New System.Drawing.Size(210, 38)
        Me.cmd名簿登録日変更.TabIndex = 6
        Me.cmd名簿登録日変更.Text = "名簿登録日変更"
        Me.cmd名簿登録日変更.UseVisualStyleBackColor = False
        '
        'cmdホストデータ取込
        '
        Me.cmdホストデータ取込.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmdホストデータ取込.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdホストデータ取込.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmdホストデータ取込.Location = New System.Drawing.Point(250, 170)
        Me.cmdホストデータ取込.Name = "cmdホストデータ取込"
        Me.cmdホストデータ取込.Size = New System.Drawing.Size(210, 38)
        Me.cmdホストデータ取込.TabIndex = 7
        Me.cmdホストデータ取込.Text = "ホストデータ取込"
        Me.cmdホストデータ取込.UseVisualStyleBackColor = False
        '
        'cmd期日前投票システム取込
        '
        Me.cmd期日前投票システム取込.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd期日前投票システム取込.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd期日前投票システム取込.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd期日前投票システム取込.Location = New System.Drawing.Point(20, 220)
        Me.cmd期日前投票システム取込.Name = "cmd期日前投票システム取込"
        Me.cmd期日前投票システム取込.Size = New System.Drawing.Size(210, 38)
        Me.cmd期日前投票システム取込.TabIndex = 8
        Me.cmd期日前投票システム取込.Text = "期日前投票システム取込"
        Me.cmd期日前投票システム取込.UseVisualStyleBackColor = False
        '
        'cmd名簿管理システム取込
        '
        Me.cmd名簿管理システム取込.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd名簿管理システム取込.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd名簿管理システム取込.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd名簿管理システム取込.Location = New System.Drawing.Point(250, 220)
        Me.cmd名簿管理システム取込.Name = "cmd名簿管理システム取込"
        Me.cmd名簿管理システム取込.Size = New System.Drawing.Size(210, 38)
        Me.cmd名簿管理システム取込.TabIndex = 9
        Me.cmd名簿管理システム取込.Text = "名簿管理システム取込"
        Me.cmd名簿管理システム取込.UseVisualStyleBackColor = False
        '
        'cmd帳票
        '
        Me.cmd帳票.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd帳票.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd帳票.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd帳票.Location = New System.Drawing.Point(20, 270)
        Me.cmd帳票.Name = "cmd帳票"
        Me.cmd帳票.Size = New System.Drawing.Size(210, 38)
        Me.cmd帳票.TabIndex = 10
        Me.cmd帳票.Text = "帳票"
        Me.cmd帳票.UseVisualStyleBackColor = False
        '
        'cmd項目名登録
        '
        Me.cmd項目名登録.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd項目名登録.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd項目名登録.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd項目名登録.Location = New System.Drawing.Point(250, 270)
        Me.cmd項目名登録.Name = "cmd項目名登録"
        Me.cmd項目名登録.Size = New System.Drawing.Size(210, 38)
        Me.cmd項目名登録.TabIndex = 11
        Me.cmd項目名登録.Text = "項目名登録"
        Me.cmd項目名登録.UseVisualStyleBackColor = False
        '
        'cmdレイアウト設定
        '
        Me.cmdレイアウト設定.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmdレイアウト設定.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdレイアウト設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmdレイアウト設定.Location = New System.Drawing.Point(20, 320)
        Me.cmdレイアウト設定.Name = "cmdレイアウト設定"
        Me.cmdレイアウト設定.Size = New System.Drawing.Size(210, 38)
        Me.cmdレイアウト設定.TabIndex = 12
        Me.cmdレイアウト設定.Text = "レイアウト設定"
        Me.cmdレイアウト設定.UseVisualStyleBackColor = False
        '
        'cmd詳細設定
        '
        Me.cmd詳細設定.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd詳細設定.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd詳細設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd詳細設定.Location = New System.Drawing.Point(250, 320)
        Me.cmd詳細設定.Name = "cmd詳細設定"
        Me.cmd詳細設定.Size = New System.Drawing.Size(210, 38)
        Me.cmd詳細設定.TabIndex = 13
        Me.cmd詳細設定.Text = "詳細設定"
        Me.cmd詳細設定.UseVisualStyleBackColor = False
        '
        'cmd取込設定
        '
        Me.cmd取込設定.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd取込設定.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd取込設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd取込設定.Location = New System.Drawing.Point(20, 370)
        Me.cmd取込設定.Name = "cmd取込設定"
        Me.cmd取込設定.Size = New System.Drawing.Size(210, 38)
        Me.cmd取込設定.TabIndex = 14
        Me.cmd取込設定.Text = "取込設定"
        Me.cmd取込設定.UseVisualStyleBackColor = False
        '
        'cmd終了
        '
        Me.cmd終了.BackgroundImage = My.Resources.Resources.管理ボタン背景_青074_
        Me.cmd終了.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmd終了.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.cmd終了.Location = New System.Drawing.Point(250, 370)
        Me.cmd終了.Name = "cmd終了"
        Me.cmd終了.Size = New System.Drawing.Size(210, 38)
        Me.cmd終了.TabIndex = 15
        Me.cmd終了.Text = "終了"
        Me.cmd終了.UseVisualStyleBackColor = False
        '
        'frmメインメニュー
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(480, 420)
        Me.Controls.Add(Me.cmd申出一覧)
        Me.Controls.Add(Me.cmd使用者閲覧詳細ログ)
        Me.Controls.Add(Me.cmd名簿データ参照)
        Me.Controls.Add(Me.cmd名簿データ個別更新)
        Me.Controls.Add(Me.cmd名簿データ一括更新)
        Me.Controls.Add(Me.cmd名簿データ削除)
        Me.Controls.Add(Me.cmd名簿登録日変更)
        Me.Controls.Add(Me.cmdホストデータ取込)
        Me.Controls.Add(Me.cmd期日前投票システム取込)
        Me.Controls.Add(Me.cmd名簿管理システム取込)
        Me.Controls.Add(Me.cmd帳票)
        Me.Controls.Add(Me.cmd項目名登録)
        Me.Controls.Add(Me.cmdレイアウト設定)
        Me.Controls.Add(Me.cmd詳細設定)
        Me.Controls.Add(Me.cmd取込設定)
        Me.Controls.Add(Me.cmd終了)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmメインメニュー"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "メインメニュー"
        Me.ResumeLayout(False)

    End Sub

End Class
