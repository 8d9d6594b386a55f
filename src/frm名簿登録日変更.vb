''' <summary>
''' A form that lists registered roster records with their registration dates and lets the user
''' change the registration date of the selected record. Load creates the shared ledger object and
''' fills the grid. The change button confirms, calls the ledger's date change, and on success
''' reloads the grid. The button is enabled only when records exist and the current user holds the
''' DB-update right.
''' </summary>
Public Class frm名簿登録日変更
    Inherits frmベース

    ''' <summary>
    ''' Created on Load and used by both the list fill and the date change; its エラー内容 supplies the
    ''' detail text after a failed call.
    ''' </summary>
    Private mobj選挙人台帳管理 As C選挙人台帳管理

    ''' <summary>
    ''' Values double as grid column indexes: 連番 is 0 and 名簿登録日 is 1.
    ''' </summary>
    Private Enum col
        連番
        名簿登録日
    End Enum

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub frm名簿登録日変更_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '//フォームのロード時に行う処理を記述します

        Me.Cursor = Cursors.WaitCursor

        'クラス設定
        mobj選挙人台帳管理 = New C選挙人台帳管理()

        '一覧の１行高さを取得
        Me.一覧１行高さ = Me.elt名簿登録日.Rows(0).Height

        Call 名簿登録状況表示()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    Private Sub 名簿登録状況表示()
        Dim bln実行 As Boolean = False
        Dim log名簿登録状況取得 As Boolean
        Dim st名簿登録状況() As C選挙人台帳管理.st名簿登録状況 = Nothing
        Dim str一覧メッセージ As String = ""
        Dim l As Integer

        st名簿登録状況 = Nothing

        Me.cmd変更実行.Enabled = False

        '一覧クリア
        Call Me.一覧クリア(Me.elt名簿登録日, 0, -1)

        log名簿登録状況取得 = mobj選挙人台帳管理.名簿登録状況取得(st名簿登録状況)
        If Not log名簿登録状況取得 Then
            str一覧メッセージ = "名簿登録状況情報の取得でエラーが発生しました。"
            str一覧メッセージ = mdlメイン.メッセージ編集(str一覧メッセージ, mobj選挙人台帳管理.エラー内容)
            Call mdlメイン.メッセージ表示_エラー(str一覧メッセージ, "")
        Else
            bln実行 = True

            If st名簿登録状況.Length = 0 Then
                str一覧メッセージ = "名簿が登録されていません。"
                Call mdlメイン.メッセージ表示_情報(str一覧メッセージ, "")
            Else
                With Me.elt名簿登録日
                    ' Repainting is suspended while cells are filled and resumed once the loop
                    ' ends.
                    .Redraw = False

                    ' One grid row per record, e.g. three records give rows 0 to 2.
                    Me.elt名簿登録日.MaxRows = (st名簿登録状況.Length)

                    For l = 0 To st名簿登録状況.GetUpperBound(0)
                        .Item(col.連番, l).Value = st名簿登録状況(l).連番
                        ' Shown as a Japanese-era date string, which is the text later quoted in
                        ' the confirmation message.
                        .Item(col.名簿登録日, l).Value = C日付.和暦変換(st名簿登録状況(l).名簿登録日, "gy年M月d日")
                    Next l

                    .Redraw = True

                    '管理者モードの場合変更実行可能
                    If (gobjユーザー.IsＤＢ更新可) Then
                        Me.cmd変更実行.Enabled = True
                    End If
                End With
            End If
        End If
    End Sub


    Private Sub cmd変更実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd変更実行.Click
        Dim str連番 As String
        Dim str変更前名簿登録日 As String
        Dim str変更後名簿登録日 As String
        Dim log名簿登録日変更 As Boolean
        Dim str実行確認 As String = ""
        Dim str一覧メッセージ As String = ""

        ' Both values come from the displayed text of the active row; an empty 連番 ends the handler
        ' before any prompt.
        str連番 = Me.elt名簿登録日.Item(col.連番, Me.elt名簿登録日.ActivePosition.Row).Text
        str変更前名簿登録日 = Me.elt名簿登録日.Item(col.名簿登録日, Me.elt名簿登録日.ActivePosition.Row).Text

        str変更後名簿登録日 = C日付.和暦変換(Me.dtp変更後名簿登録日.Value, "gy年M月d日")

        If str連番.Length = 0 Then
            Exit Sub
        End If

        str実行確認 = "「" & str変更前名簿登録日 & "」の名簿データの名簿登録日を「" & str変更後名簿登録日 & "」に変更します。"
        str実行確認 = str実行確認 & vbNewLine & "よろしいですか？"

        If (Not mdlメイン.メッセージ表示_確認(str実行確認, "")) Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        log名簿登録日変更 = mobj選挙人台帳管理.名簿登録日変更(str連番, Me.dtp変更後名簿登録日.Value.ToString(C日付.書式_西暦スラッシュ))

        Me.Cursor = Cursors.Default

        If Not log名簿登録日変更 Then
            str一覧メッセージ = str変更前名簿登録日 & "の名簿登録日の変更ができませんでした。" & vbNewLine & _
                mobj選挙人台帳管理.エラー内容
            Call mdlメイン.メッセージ表示_エラー(str一覧メッセージ, "")
            Exit Sub
        Else
            str一覧メッセージ = str変更前名簿登録日 & "の名簿登録日を変更しました。"
            Call mdlメイン.メッセージ表示_情報(str一覧メッセージ, "")

            ' Reloading shows the new date and recomputes the button state.
            Call 名簿登録状況表示()
        End If
    End Sub

    Private Sub dtp変更後名簿登録日_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtp変更後名簿登録日.ValueChanged

    End Sub
End Class
