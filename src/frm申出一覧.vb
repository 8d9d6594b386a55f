''' <summary>
''' Lists inspection requests whose request date falls in an entered range, and opens frm申出登録 to
''' add, copy, update, view or delete the selected one. Load fills a default range and sets the
''' buttons from the user's update permission. The show button checks the input with 入力チェック, and
''' 閲覧申出情報表示 then searches through mobj閲覧申出管理 and fills the grid with one row per viewer. The hidden
''' key columns are written on every row, so 申出登録画面表示 can read the selected request from any row.
''' When the dialog reports work done, the list is reloaded by running the show handler again.
''' </summary>
Public Class frm申出一覧

    ''' <summary>
    ''' Holds the results of the last search; 閲覧申出件数 and 閲覧申出(i) are read right after each call to
    ''' 閲覧申出検索.
    ''' </summary>
    Private mobj閲覧申出管理 As C閲覧申出管理 = New C閲覧申出管理

    ''' <summary>
    ''' Members are used directly as column indexes of elt申出; the first two columns hold the
    ''' request's date and sequence keys and are not shown.
    ''' </summary>
    Private Enum col
        非表示_申請日
        非表示_申請連番
        申出日
        申出者
        代表者
        利用目的
        閲覧範囲
        閲覧者氏名
        閲覧者住所
    End Enum

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmd戻る_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    Private Sub frm申出一覧_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        一覧１行高さ = 54

        Me.Cursor = Cursors.WaitCursor

        '--- 画面内の各コントロールを初期化 ---
        Call 画面初期設定()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The range starts at the first day of the current month and ends today, both in era format.
    ''' Modify and delete stay disabled until a search loads rows; read-only users get the modify
    ''' button relabelled 申出参照.
    ''' </summary>
    Private Sub 画面初期設定()

        '--- 申出日初期値追加(入力項目) ---

        txt日付開始.Text = C日付.和暦変換(DateAndTime.Today.ToString("yyyy/MM/") & "01", "gy年M月d日")
        txt日付終了.Text = C日付.和暦変換(DateAndTime.Today, "gy年M月d日")

        Call 一覧クリア(elt申出, 0, -1)

        If gobjユーザー.IsＤＢ更新可 Then
            cmd申出新規登録.Enabled = True
            chk複写登録.Enabled = True
            cmd申出修正登録.Enabled = False
            cmd申出修正登録.Text = "申出修正登録"
            cmd申出削除.Enabled = False
        Else
            cmd申出新規登録.Enabled = False
            chk複写登録.Enabled = False
            cmd申出修正登録.Enabled = False
            cmd申出修正登録.Text = "申出参照"
            cmd申出削除.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Also called with Nothing arguments by 申出登録画面表示 to reload the list with the current range.
    ''' </summary>
    Private Sub cmd申出表示_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd申出表示.Click

        Dim str閲覧開始日付 As String = ""
        Dim str閲覧終了日付 As String = ""
        Dim strメッセージ As String = ""
        Dim int閲覧件数 As Integer

        '--- 入力チェック ---
        strメッセージ = 入力チェック(str閲覧開始日付, str閲覧終了日付)
        If strメッセージ <> "" Then
            Call メッセージ表示_警告(strメッセージ, "")
        Else

            Me.Cursor = Cursors.WaitCursor

            int閲覧件数 = 閲覧申出情報表示(str閲覧開始日付, str閲覧終了日付, strメッセージ)

            Me.Cursor = Cursors.Default

            ' A negative count means the search failed and zero means nothing matched; 閲覧申出情報表示
            ' has already written the matching message.
            Select Case int閲覧件数
                Case Is < 0
                    Call メッセージ表示_エラー(strメッセージ, "")
                Case 0
                    Call メッセージ表示_情報(strメッセージ, "")
                Case Is > 0
                    '※今のところ処理なし
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Returns an empty string when the input is valid, and passes the trimmed texts back through
    ''' the ByRef arguments. One box may be blank, but not both. Only the first invalid box is
    ''' reported, and focus moves to it.
    ''' </summary>
    Private Function 入力チェック(ByRef str申出日開始 As String, ByRef str申出日終了 As String) As String

        Dim strメッセージ As String = ""
        Dim strDummy As String

        'Ｎｏ５１８／ 「メッセージ追加」
        With txt日付開始
            str申出日開始 = .Text.Trim
            If str申出日開始.Length <> 0 Then
                If IsDate(str申出日開始) = False Then
                    strメッセージ = "正しい日付を入力してください。"
                    .Focus()
                End If
            End If
        End With

        ' The end date is checked only when the start date passed.
        If strメッセージ = "" Then
            'Ｎｏ５１８／ 「メッセージ追加」
            With txt日付終了
                str申出日終了 = .Text.Trim
                If str申出日終了.Length <> 0 Then
                    If IsDate(str申出日終了) = False Then
                        strメッセージ = "正しい日付を入力してください。"
                        .Focus()
                    End If
                End If
            End With
        End If

        'Ｎｏ５１８／ 「メッセージチェック追加」
        If str申出日開始.Length = 0 And str申出日終了.Length = 0 Then
            ' Reached only when both boxes are blank, so no date-format message can be overwritten
            ' here.
            strメッセージ = "閲覧する日付範囲を入力してください。"
            txt日付開始.Focus()
        End If

        ' Both texts passed IsDate, so CDate cannot fail; a reversed range is swapped rather than
        ' rejected, so start later than end still searches.
        If strメッセージ = "" And str申出日開始 <> "" And str申出日終了 <> "" Then
            If CDate(str申出日開始) > CDate(str申出日終了) Then
                strDummy = str申出日開始
                str申出日開始 = str申出日終了
                str申出日終了 = strDummy
            End If
        End If

        Return strメッセージ

    End Function

    ''' <summary>
    ''' Returns the number of requests, or -1 when the search fails, and fills strメッセージ for those
    ''' two cases. Copy, modify and delete are disabled first, so they stay off unless rows are
    ''' loaded.
    ''' </summary>
    Private Function 閲覧申出情報表示(ByVal str閲覧日開始 As String, ByVal str閲覧日終了 As String, ByRef strメッセージ As String) As Integer

        Dim int閲覧申出件数 As Integer = -1
        Dim i As Integer
        Dim row As Integer = 0
        Dim int行 As Integer
        Dim j As Integer
        Dim str連番 As String = ""

        chk複写登録.Enabled = False
        chk複写登録.Checked = False
        cmd申出修正登録.Enabled = False
        cmd申出削除.Enabled = False

        Call 一覧クリア(elt申出, 0, -1)

        With mobj閲覧申出管理
            If .閲覧申出検索(str閲覧日開始, str閲覧日終了, "", False) = False Then
                strメッセージ = "閲覧申出情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
            Else
                int閲覧申出件数 = .閲覧申出件数
                If int閲覧申出件数 = 0 Then
                    strメッセージ = "入力された日付範囲の閲覧申出情報は登録されていません。"
                Else
                    elt申出.Redraw = False
                    ' Grows the grid to one row per request; each extra viewer adds one more row
                    ' below.
                    If elt申出.MaxRows < .閲覧申出件数 Then
                        elt申出.MaxRows = .閲覧申出件数
                    End If
                    For i = 0 To .閲覧申出件数 - 1
                        With .閲覧申出(i)
                            ' The row header shows the request date as yyyyMMdd above the sequence
                            ' number.
                            elt申出.RowHeaders(row).Value = CDate(.申請日).ToString("yyyyMMdd") & vbCrLf & .申請連番
                            elt申出(col.申出日, row).Value = C日付.和暦変換(.申請日, "gy年M月d日")
                            elt申出(col.申出者, row).Value = .申出者氏名
                            elt申出(col.代表者, row).Value = .責任者氏名 & vbCrLf & vbCrLf & .責任者住所
                            elt申出(col.利用目的, row).Value = .閲覧事項利用目的
                            elt申出(col.閲覧範囲, row).Value = .閲覧対象者範囲

                            elt申出(col.非表示_申請日, row).Value = .申請日 '閲覧申出_申請日
                            elt申出(col.非表示_申請連番, row).Value = .申請連番 '閲覧申出連番

                            ' int行 keeps the request's first row. For three viewers on rows r to
                            ' r+2, each extra viewer adds a row and re-merges the header and
                            ' shared columns from r down. Each pass halves two adjacent rows, so
                            ' all three end at 27, and row is left at r+2.
                            int行 = row
                            For j = 0 To .閲覧者.GetUpperBound(0)
                                If j >= 1 Then
                                    row += 1
                                    With elt申出
                                        .MaxRows += 1
                                        .RowHeaders.Merge(New GrapeCity.Win.ElTabelle.Range(0, int行, 0, row))
                                        'データ
                                        .Rows(row - 1).Height = 一覧１行高さ / 2
                                        .Rows(row).Height = 一覧１行高さ / 2
                                        .Merge(New GrapeCity.Win.ElTabelle.Range(col.申出日, int行, col.申出日, row))
                                        .Merge(New GrapeCity.Win.ElTabelle.Range(col.申出者, int行, col.申出者, row))
                                        .Merge(New GrapeCity.Win.ElTabelle.Range(col.代表者, int行, col.代表者, row))
                                        .Merge(New GrapeCity.Win.ElTabelle.Range(col.利用目的, int行, col.利用目的, row))
                                        .Merge(New GrapeCity.Win.ElTabelle.Range(col.閲覧範囲, int行, col.閲覧範囲, row))
                                    End With
                                End If
                                With .閲覧者(j)
                                    elt申出(col.閲覧者氏名, row).Value = .閲覧者氏名
                                    elt申出(col.閲覧者住所, row).Value = .閲覧者住所
                                End With
                                ' The keys go on every viewer row so that selecting any of them
                                ' identifies the request.
                                elt申出(col.非表示_申請日, row).Value = .申請日 '閲覧申出_申請日
                                elt申出(col.非表示_申請連番, row).Value = .申請連番 '閲覧申出連番
                            Next
                        End With
                        ' Moves past the request's last viewer row to the first row of the next
                        ' request.
                        row += 1
                    Next
                    With elt申出
                        ' The first request starts out selected.
                        .ActivePosition = New GrapeCity.Win.ElTabelle.Position(col.申出日, 0)
                        elt申出.Redraw = True

                        ' Enabled for every user because read-only users open the dialog in view
                        ' mode; copy and delete need update permission.
                        cmd申出修正登録.Enabled = True
                        If gobjユーザー.IsＤＢ更新可 Then
                            chk複写登録.Enabled = True
                            cmd申出削除.Enabled = True
                        End If
                    End With
                End If
            End If
        End With

        Return int閲覧申出件数

    End Function

    ''' <summary>
    ''' Handles both calendar buttons and chooses the target box by the sender's Name. The date
    ''' already in the box is preset when it parses, and the box is rewritten in era format only
    ''' when the dialog returns OK.
    ''' </summary>
    Private Sub cmdカレンダー_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdカレンダー開始.Click _
                                                                                                   , cmdカレンダー終了.Click

        Dim frmCalendar As New frmカレンダー
        Dim txt日付 As TextBox
        Dim dt日付 As Date

        If CType(sender, Button).Name = Me.cmdカレンダー開始.Name Then
            txt日付 = Me.txt日付開始
        Else
            txt日付 = Me.txt日付終了
        End If

        With frmCalendar
            '現在入力されている日付を設定する
            If C日付.TryParse(txt日付.Text, dt日付) Then
                .選択日付 = dt日付
            End If

            'カレンダー画面を表示する
            If .ShowDialog() = DialogResult.OK Then
                '選択された日付を表示する
                txt日付.Text = C日付.和暦変換(.選択日付, "gy年M月d日")
            End If
        End With

        frmCalendar.Dispose()

    End Sub

    Private Sub cmd申出新規登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd申出新規登録.Click

        ' The copy checkbox switches new registration to copy mode, which needs a selected
        ' request.
        If chk複写登録.Checked = False Then
            Call 申出登録画面表示(frm申出登録.処理モードenum.新規)
        Else
            Call 申出登録画面表示(frm申出登録.処理モードenum.複写)
        End If

    End Sub

    Private Sub cmd申出修正登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd申出修正登録.Click

        ' Matches the button label set in 画面初期設定: update for users who can change data, view for
        ' everyone else.
        If gobjユーザー.IsＤＢ更新可 Then
            Call 申出登録画面表示(frm申出登録.処理モードenum.更新)
        Else
            Call 申出登録画面表示(frm申出登録.処理モードenum.参照)
        End If

    End Sub

    Private Sub cmd申出削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd申出削除.Click

        Call 申出登録画面表示(frm申出登録.処理モードenum.削除)

    End Sub

    ''' <summary>
    ''' Non-new modes read the hidden keys from the active row; an empty date means no request row
    ''' is selected, so only a message is shown. New mode passes empty keys.
    ''' </summary>
    Private Sub 申出登録画面表示(ByVal enm処理モード As frm申出登録.処理モードenum)

        Dim strメッセージ As String = ""
        Dim str申出日 As String
        Dim str申出連番 As String = ""
        Dim frm申出登録dlg As frm申出登録

        str申出日 = ""

        If enm処理モード <> frm申出登録.処理モードenum.新規 Then

            '選んでいる申出の申請日と連番を取得する。
            str申出連番 = elt申出(col.非表示_申請連番, elt申出.ActivePosition.Row).Text
            str申出日 = elt申出(col.非表示_申請日, elt申出.ActivePosition.Row).Text
            If str申出日.Length = 0 Then

                Select Case enm処理モード
                    Case frm申出登録.処理モードenum.複写
                        strメッセージ = "複写する閲覧申出を選択してください。"
                    Case frm申出登録.処理モードenum.更新
                        strメッセージ = "修正する閲覧申出を選択してください。"
                    Case frm申出登録.処理モードenum.参照
                        strメッセージ = "参照する閲覧申出を選択してください。"
                    Case frm申出登録.処理モードenum.削除
                        strメッセージ = "削除する閲覧申出を選択してください。"
                End Select

            End If
        End If

        If strメッセージ <> "" Then
            Call メッセージ表示_情報(strメッセージ, "")
        Else

            frm申出登録dlg = New frm申出登録

            With frm申出登録dlg
                .処理モード = enm処理モード
                .表示対象申請日 = str申出日
                .表示対象申請連番 = str申出連番
                .ShowDialog()
                ' Reloads the list only when the dialog reports that its action ran.
                If .処理実行 Then
                    Call cmd申出表示_Click(Nothing, Nothing)
                End If
            End With

            ' A form shown with ShowDialog is not disposed on close, so it is disposed here.
            frm申出登録dlg.Dispose()
        End If

    End Sub

End Class
