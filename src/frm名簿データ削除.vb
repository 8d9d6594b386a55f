' Lists the registered roster dates in a grid and deletes the one selected there. Loading creates
' the shared mobj選挙人台帳管理 and fills the grid through 名簿登録状況表示. cmd削除_Click calls 名簿登録状況表示 again
' after each successful deletion, so the grid and the delete button match the current data.
Partial Public Class frm名簿データ削除
    Inherits EturanKanri.frmベース

    Private mobj選挙人台帳管理 As C選挙人台帳管理

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub frm名簿データ削除_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Cursor = Cursors.WaitCursor

        '管理クラスインスタンス化
        Me.mobj選挙人台帳管理 = New C選挙人台帳管理

        '一覧１行の高さを保持()
        Me.一覧１行高さ = Me.elt名簿登録日.Rows(0).Height

        '名簿登録状況表示()
        Call Me.名簿登録状況表示()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub cmd戻る_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd戻る.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The delete button starts disabled. It is re-enabled only when rows were loaded and the user
    ''' may update the database, so a failed fetch or an empty result leaves deletion unavailable.
    ''' </summary>
    Private Sub 名簿登録状況表示()

        Dim blnResult As Boolean = False
        Dim obj名簿登録データ() As C選挙人台帳管理.st名簿登録状況
        Dim strメッセージ As String = ""
        obj名簿登録データ = Nothing

        '削除ボタン制御
        Me.cmd削除.Enabled = False

        Call Me.一覧クリア(Me.elt名簿登録日, 0, -1)

        '名簿登録状況の取得()
        With Me.mobj選挙人台帳管理

            If Not .名簿登録状況取得(obj名簿登録データ) Then
                strメッセージ = "名簿登録状況情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                メッセージ表示_エラー(strメッセージ, "")
                Exit Sub
            End If

            blnResult = True

            '0件判定
            If obj名簿登録データ.Length = 0 Then
                strメッセージ = "名簿が登録されていません。"
                メッセージ表示_情報(strメッセージ, "")

            Else
                '一覧表示
                With Me.elt名簿登録日
                    ' Repainting is suspended while MaxRows is sized to the fetched count and each
                    ' row is written, then turned back on.
                    .Redraw = False
                    .MaxRows = obj名簿登録データ.Length
                    For i As Integer = 0 To obj名簿登録データ.GetUpperBound(0)
                        .Item(col.連番, i).Value = obj名簿登録データ(i).連番
                        .Item(col.名簿登録日, i).Value = C日付.和暦変換(obj名簿登録データ(i).名簿登録日, "gy年M月d日")
                    Next
                    .Redraw = True
                End With
                '参照権限ユーザの場合に制御
                If gobjユーザー.IsＤＢ更新可 Then
                    '削除ボタン制御
                    Me.cmd削除.Enabled = True
                End If
            End If
        End With

    End Sub

    Private Sub cmd削除_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd削除.Click

        Dim blnResult As Boolean
        Dim strメッセージ As String = ""

        '(対象名簿)を削除します。よろしいですか？

        Dim strDBNO As String
        Dim str表示用 As String

        ' The 連番 text of the active row identifies the roster to delete. An empty cell exits
        ' before the confirmation is shown, and the date text is used only in messages.
        strDBNO = Me.elt名簿登録日.Item(col.連番, Me.elt名簿登録日.ActivePosition.Row).Text
        str表示用 = Me.elt名簿登録日.Item(col.名簿登録日, Me.elt名簿登録日.ActivePosition.Row).Text

        If strDBNO.Length = 0 Then Exit Sub

        strメッセージ = str表示用 & "の名簿データを削除します。よろしいですか？"
        If Not メッセージ表示_確認(strメッセージ, "") Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        blnResult = Me.mobj選挙人台帳管理.登録済台帳ＤＢ削除(strDBNO)

        Me.Cursor = Cursors.Default

        If Not blnResult Then
            strメッセージ = str表示用 & "の名簿データの削除ができませんでした。" & vbCrLf & Me.mobj選挙人台帳管理.エラー内容
            メッセージ表示_エラー(strメッセージ, "")
            Exit Sub
        End If

        strメッセージ = str表示用 & "の名簿データを削除しました。"
        メッセージ表示_情報(strメッセージ, "")

        '名簿登録状況表示()
        Call Me.名簿登録状況表示()

    End Sub

    ''' <summary>
    ''' Grid column indices. 連番 holds the key passed to 登録済台帳ＤＢ削除, and 名簿登録日 holds the era-formatted
    ''' date.
    ''' </summary>
    Private Enum col As Integer
        連番 = 0
        名簿登録日 = 1
    End Enum

End Class
