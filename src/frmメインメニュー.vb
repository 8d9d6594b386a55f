''' <summary>
''' メインメニュー。ログイン後に表示し、各画面をモーダルで開きます。閉じると Sub Main に戻ります。
''' </summary>
Public Class frmメインメニュー

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Both import buttons follow the same update-rights flag as host data import. All other
    ''' buttons keep the enabled state set in the designer.
    ''' </summary>
    Private Sub frmメインメニュー_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '外部の取込も名簿を更新するので、ホストデータ取込と同じく更新権限のあるユーザーだけ実行できる
        Me.cmd期日前投票システム取込.Enabled = gobjユーザー.IsＤＢ更新可
        Me.cmd名簿管理システム取込.Enabled = gobjユーザー.IsＤＢ更新可

    End Sub

    ''' <summary>
    ''' 画面をモーダルで表示し、閉じたら破棄します。
    ''' </summary>
    Private Sub 画面表示(ByVal frm画面 As System.Windows.Forms.Form)

        ' ShowDialog(Me) blocks until the child form closes, so Dispose runs only after the user
        ' is done with it. A form shown modally is not disposed when it closes, so this call
        ' releases it; that is why every menu button passes a newly created form.
        With frm画面
            .ShowDialog(Me)
            .Dispose()
        End With

    End Sub

    Private Sub cmd申出一覧_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd申出一覧.Click
        Call 画面表示(New frm申出一覧)
    End Sub

    Private Sub cmd使用者閲覧詳細ログ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd使用者閲覧詳細ログ.Click
        Call 画面表示(New frm使用者閲覧詳細ログ)
    End Sub

    Private Sub cmd名簿データ参照_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd名簿データ参照.Click
        Call 画面表示(New frm名簿データ参照)
    End Sub

    Private Sub cmd名簿データ個別更新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd名簿データ個別更新.Click
        Call 画面表示(New frm名簿データ個別更新)
    End Sub

    Private Sub cmd名簿データ一括更新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd名簿データ一括更新.Click
        Call 画面表示(New frm名簿データ一括更新)
    End Sub

    Private Sub cmd名簿データ削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd名簿データ削除.Click
        Call 画面表示(New frm名簿データ削除)
    End Sub

    Private Sub cmd名簿登録日変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd名簿登録日変更.Click
        Call 画面表示(New frm名簿登録日変更)
    End Sub

    Private Sub cmd項目名登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd項目名登録.Click
        Call 画面表示(New frm項目名登録)
    End Sub

    Private Sub cmdレイアウト設定_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdレイアウト設定.Click
        Call 画面表示(New frmレイアウト設定)
    End Sub

    Private Sub cmdホストデータ取込_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdホストデータ取込.Click
        Call 画面表示(New frmホストデータ取込)
    End Sub

    Private Sub cmd期日前投票システム取込_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd期日前投票システム取込.Click
        ' The EXE path comes from the ini settings object. The system name is used only to build
        ' the messages shown afterwards.
        Call 取込プログラム実行(gobjIni情報.Import_EXE_Kijitsu, "期日前投票システム")
    End Sub

    Private Sub cmd名簿管理システム取込_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd名簿管理システム取込.Click
        Call 取込プログラム実行(gobjIni情報.Import_EXE_MeiboKanri, "名簿管理システム")
    End Sub

    ''' <summary>
    ''' 外部の取込プログラム（eturan.ini [Import] のEXE）を実行し、終わるのを待って結果を表示します。
    ''' </summary>
    Private Sub 取込プログラム実行(ByVal strEXE As String, ByVal strシステム名 As String)

        Dim strメッセージ As String = ""
        Dim blnOK As Boolean

        ' The wait cursor covers the whole run of the external program, because ＥＸＥ実行 returns only
        ' after that program has ended.
        Me.Cursor = Cursors.WaitCursor
        ' ＥＸＥ実行 reports success through its return value and writes any error detail into strメッセージ
        ' by reference.
        blnOK = ＥＸＥ実行(strEXE, "", strメッセージ)
        Me.Cursor = Cursors.Default

        ' Only the Boolean result decides which message appears. On failure the system-name text
        ' is combined with the detail returned by ＥＸＥ実行 through メッセージ編集.
        If blnOK Then
            メッセージ表示_情報(strシステム名 & "からの取込が終了しました。", "")
        Else
            メッセージ表示_エラー(メッセージ編集(strシステム名 & "の取込プログラムを実行できませんでした。", strメッセージ), "")
        End If

    End Sub

    Private Sub cmd帳票_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd帳票.Click
        Call 画面表示(New frm帳票)
    End Sub

    Private Sub cmd詳細設定_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd詳細設定.Click
        Call 画面表示(New frm詳細設定)
    End Sub

    Private Sub cmd取込設定_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd取込設定.Click
        Call 画面表示(New frm取込設定)
    End Sub

    Private Sub cmd終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd終了.Click
        Me.Close()
    End Sub

End Class
