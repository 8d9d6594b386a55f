''' <summary>
''' 詳細設定画面。データベースの詳細設定と eturan.ini の詳細設定を変更します。
''' </summary>
Public Class frm詳細設定

    ''' <summary>
    ''' Created by 詳細設定表示 when the form is shown and reused by 詳細設定登録, which writes the screen
    ''' values into this same instance before saving, so settings the screen does not show keep the
    ''' values that 詳細設定検索 loaded.
    ''' </summary>
    Private mobj詳細設定管理 As C詳細設定管理

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    Private Sub frm詳細設定_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim strメッセージ As String = ""

        Me.Cursor = Cursors.WaitCursor
        ' On failure 詳細設定表示 has set strメッセージ and cmd登録 is not enabled here; on success it is
        ' enabled only if the current user may update the database.
        If 詳細設定表示(strメッセージ) Then
            '管理者モードの場合登録可能
            cmd登録.Enabled = gobjユーザー.IsＤＢ更新可
        Else
            メッセージ表示_エラー(strメッセージ, "")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmd登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd登録.Click
        Dim strメッセージ As String = ""

        strメッセージ = "詳細設定データの登録を行います。よろしいですか？"
        ' Declining the confirmation returns before anything is written.
        If メッセージ表示_確認(strメッセージ, "") = False Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        ' The cursor is reset in both branches before the message box appears.
        If 詳細設定登録(strメッセージ) Then
            Me.Cursor = Cursors.Default
            メッセージ表示_情報(strメッセージ, "")
        Else
            Me.Cursor = Cursors.Default
            メッセージ表示_エラー(strメッセージ, "")
        End If
    End Sub

    ''' <summary>
    ''' データベースの詳細設定と、読み込み済みの eturan.ini（gobjIni情報）の詳細設定を表示します。
    ''' </summary>
    Private Function 詳細設定表示(ByRef strメッセージ As String) As Boolean
        詳細設定表示 = False

        mobj詳細設定管理 = New C詳細設定管理
        With mobj詳細設定管理
            If .詳細設定検索() = False Then
                strメッセージ = "詳細設定情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Exit Function
            End If

            表示方法コンボ設定(cbo表示方法_ＤＶ, .表示方法_ＤＶ)
            表示方法コンボ設定(cbo表示方法_１１条, .表示方法_１１条)
            表示方法コンボ設定(cbo表示方法_抹消者, .表示方法_抹消者)
            表示方法コンボ設定(cbo表示方法_転出者, .表示方法_転出者)
            ' Stored values go into the text boxes as they are; 詳細設定登録 trims them back without any
            ' range or number check in this form.
            txt閲覧最大頁数.Text = .閲覧最大頁数
            txt使用者ログ時間.Text = .使用者ログ時間
            txtログファイル出力先.Text = .ログファイル出力先
            txt公開ファイル出力先.Text = .公開ファイル出力先
            txt閲覧画面一覧表示件数.Text = .閲覧画面一覧表示件数
            txt名簿データ１頁行数.Text = .名簿データ１頁行数
            コンボ設定(cbo行番号も附番, .行番号も附番, "附番しない", C詳細設定管理.機能使用_使用しない, "附番する", C詳細設定管理.機能使用_使用する)
            コンボ設定(cbo閲覧日付書式, .閲覧日付書式, "和暦年月日", C詳細設定管理.閲覧日付書式_１, _
                       "西暦スラッシュ", C詳細設定管理.閲覧日付書式_２, "西暦区切なし", C詳細設定管理.閲覧日付書式_３)
            機能使用コンボ設定(cbo閲覧検索条件_簿冊番号, .閲覧検索条件_簿冊番号)
            機能使用コンボ設定(cbo閲覧検索条件_町丁目, .閲覧検索条件_町丁目)
            機能使用コンボ設定(cbo閲覧検索条件_枝番, .閲覧検索条件_枝番)
        End With

        ' The ini values are taken from gobjIni情報 as already loaded, not reread from eturan.ini
        ' here.
        With gobjIni情報
            txtDefaultPrint.Text = .DefaultPrint
            txtDefaultFileSave.Text = .DefaultFileSave
            txtExcelFolder.Text = .ExcelFolder
            txt市情報.Text = .市情報
            txt帳票ファイル保存フォルダ.Text = .帳票ファイル保存フォルダ
            txtホストデータ取込先フォルダ.Text = .ホストデータ取込先フォルダ
        End With

        詳細設定表示 = True
    End Function

    ''' <summary>
    ''' 画面の値をデータベースの詳細設定に登録し、続けて eturan.ini の詳細設定に書き込みます。
    ''' </summary>
    Private Function 詳細設定登録(ByRef strメッセージ As String) As Boolean
        詳細設定登録 = False

        With mobj詳細設定管理
            ' Each combo is read through コンボ値, which is also given the loaded value of the same
            ' setting.
            .表示方法_ＤＶ = コンボ値(cbo表示方法_ＤＶ, .表示方法_ＤＶ)
            .表示方法_１１条 = コンボ値(cbo表示方法_１１条, .表示方法_１１条)
            .表示方法_抹消者 = コンボ値(cbo表示方法_抹消者, .表示方法_抹消者)
            .表示方法_転出者 = コンボ値(cbo表示方法_転出者, .表示方法_転出者)
            .閲覧最大頁数 = txt閲覧最大頁数.Text.Trim
            .使用者ログ時間 = txt使用者ログ時間.Text.Trim
            .ログファイル出力先 = txtログファイル出力先.Text.Trim
            .公開ファイル出力先 = txt公開ファイル出力先.Text.Trim
            .閲覧画面一覧表示件数 = txt閲覧画面一覧表示件数.Text.Trim
            .名簿データ１頁行数 = txt名簿データ１頁行数.Text.Trim
            .行番号も附番 = コンボ値(cbo行番号も附番, .行番号も附番)
            .閲覧日付書式 = コンボ値(cbo閲覧日付書式, .閲覧日付書式)
            .閲覧検索条件_簿冊番号 = コンボ値(cbo閲覧検索条件_簿冊番号, .閲覧検索条件_簿冊番号)
            .閲覧検索条件_町丁目 = コンボ値(cbo閲覧検索条件_町丁目, .閲覧検索条件_町丁目)
            .閲覧検索条件_枝番 = コンボ値(cbo閲覧検索条件_枝番, .閲覧検索条件_枝番)

            ' The database is saved first; if that fails the method returns before anything is
            ' written to eturan.ini.
            If .詳細設定登録() = False Then
                strメッセージ = "詳細設定データの登録でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Exit Function
            End If
        End With

        With gobjIni情報
            ' AndAlso stops at the first 出力 that returns False, so later keys are not written
            ' while earlier ones and the database update already are; for example a failure on
            ' ExcelFolder leaves DefaultPrint and DefaultFileSave changed.
            If Not (.出力(CIni情報.項目enum.DefaultPrint, txtDefaultPrint.Text.Trim) AndAlso _
                    .出力(CIni情報.項目enum.DefaultFileSave, txtDefaultFileSave.Text.Trim) AndAlso _
                    .出力(CIni情報.項目enum.ExcelFolder, txtExcelFolder.Text.Trim) AndAlso _
                    .出力(CIni情報.項目enum.市情報, txt市情報.Text.Trim) AndAlso _
                    .出力(CIni情報.項目enum.帳票ファイル保存フォルダ, txt帳票ファイル保存フォルダ.Text.Trim) AndAlso _
                    .出力(CIni情報.項目enum.ホストデータ取込先フォルダ, txtホストデータ取込先フォルダ.Text.Trim)) Then
                ' Unlike the database error, this message has no エラー内容 appended.
                strメッセージ = "eturan.iniへの詳細設定の書き込みでエラーが発生しました。"
                Exit Function
            End If
        End With

        strメッセージ = "詳細設定データを登録しました。"
        詳細設定登録 = True
    End Function

    ''' <summary>
    ''' Display-method combos offer three choices, each paired with a C詳細設定管理 constant: 表示しない, 表示する
    ''' and 空白表示.
    ''' </summary>
    Private Sub 表示方法コンボ設定(ByVal cbo As ComboBox, ByVal str値 As String)
        コンボ設定(cbo, str値, "表示しない", C詳細設定管理.表示方法_表示しない, _
                   "表示する", C詳細設定管理.表示方法_表示する, "空白表示", C詳細設定管理.表示方法_空白表示)
    End Sub

    ''' <summary>
    ''' Feature combos offer two choices, 使用しない and 使用する.
    ''' </summary>
    Private Sub 機能使用コンボ設定(ByVal cbo As ComboBox, ByVal str値 As String)
        コンボ設定(cbo, str値, "使用しない", C詳細設定管理.機能使用_使用しない, "使用する", C詳細設定管理.機能使用_使用する)
    End Sub

End Class
