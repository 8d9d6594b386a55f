''' <summary>
''' 閲覧申出の登録画面。申出一覧から処理モードを指定して開き、新規・複写・更新・参照・削除を行います。
''' </summary>
Public Class frm申出登録
    Inherits frmベース

    ''' <summary>処理モード（申出一覧で指定）</summary>
    Friend Enum 処理モードenum As Integer
        新規
        複写
        更新
        参照
        削除
    End Enum

    '*** デフォルト値
    '申請一覧画面から渡されたデータ
    Friend Property 処理モード As 処理モードenum = 処理モードenum.新規
    ''' <summary>
    ''' Set by the caller before the form is shown; for new entries they stay empty.
    ''' </summary>
    Public Property 表示対象申請日 As String = ""
    Public Property 表示対象申請連番 As String = ""
    ''' <summary>処理実行したか？</summary>
    Public Property 処理実行 As Boolean = False

    '閲覧者一覧の列
    Private Enum col As Integer
        閲覧者氏名 = 0
        閲覧者住所 = 1
        非表示_閲覧者連番 = 2
    End Enum

    ''' <summary>
    ''' 画面の状態を示す列挙体
    ''' </summary>
    Friend Enum 画面状態enum As Integer
        参照 = 0
        閲覧者追加のみ = 1
    End Enum

    'モジュールレベル変数
    Private mobj閲覧申出管理 As C閲覧申出管理 = New C閲覧申出管理
    ''' <summary>表示した申出（更新・削除の対象）</summary>
    Private mobj閲覧申出表示 As C閲覧申出管理.st閲覧申出
    ''' <summary>表示範囲選択画面で選んだ閲覧範囲</summary>
    Private mobj閲覧範囲_投票区(-1) As C閲覧申出管理.st閲覧範囲
    ''' <summary>
    ''' Both range arrays start empty, with an upper bound of -1, so Length is 0 and the joined
    ''' display text is empty. They are later replaced by the loaded arrays or by the dialog's
    ''' result.
    ''' </summary>
    Private mobj閲覧範囲_町丁目(-1) As C閲覧申出管理.st閲覧範囲
    ''' <summary>更新する申出に閲覧ログがある</summary>
    Private mbln閲覧済 As Boolean = False
    ''' <summary>申出の内容を入力できる</summary>
    Private mbln入力可 As Boolean = False

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    Private Sub frm申出登録_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        一覧１行高さ = Me.elt閲覧者.Rows(0).Height

        ' The row height is saved before 画面初期設定 clears the grid.
        Me.Cursor = Cursors.WaitCursor

        '--- 画面内の各コントロールを初期化 ---
        Call 画面初期設定()

        Me.Cursor = Cursors.Default

    End Sub

    '**************************************************************
    '関　数：画面初期設定
    '機　能：処理モードに応じて申出を表示し、入力できる項目を設定する
    '備　考：申出が表示できなかったときは参照のみとする
    '**************************************************************
    Private Sub 画面初期設定()
        Dim blnOK As Boolean

        ' Initialisation steps run in order, each only if the previous one succeeded; a failure
        ' leaves blnOK False, and the form is then made read-only with the register button
        ' disabled.
        Call 一覧クリア(Me.elt閲覧者, 0, -1)

        '閲覧目的・閲覧方法の一覧
        blnOK = 項目名コンボ設定(C項目名管理.管理区分_閲覧目的, Me.cbo閲覧目的)
        If blnOK Then
            blnOK = 項目名コンボ設定(C項目名管理.管理区分_閲覧方法, Me.cbo閲覧方法)
        End If

        If blnOK Then
            If Me.処理モード = 処理モードenum.新規 Then
                Me.txt申請日.Text = C日付.和暦変換(DateAndTime.Today, "gy年M月d日")
            Else
                blnOK = 閲覧申出表示()
            End If
        End If

        Select Case Me.処理モード
            Case 処理モードenum.新規, 処理モードenum.複写
                ' The button caption depends only on the mode, so it is set even when loading
                ' failed.
                Me.cmd登録.Text = "     登録"
            Case 処理モードenum.更新
                Me.cmd登録.Text = "     更新"
            Case 処理モードenum.削除
                Me.cmd登録.Text = "     削除"
                Me.cmd登録.Image = My.Resources._stop
            Case 処理モードenum.参照
                Me.cmd登録.Visible = False
        End Select

        If blnOK = False Then
            Call 画面状態設定(画面状態enum.参照)
            Me.cmd登録.Enabled = False
        ElseIf Me.処理モード = 処理モードenum.参照 Or Me.処理モード = 処理モードenum.削除 Then
            Call 画面状態設定(画面状態enum.参照)
        ElseIf Me.処理モード = 処理モードenum.更新 And mbln閲覧済 Then
            '閲覧済の申出は閲覧者の追加だけ（閲覧範囲は表示範囲選択画面で確認のうえ修正できる）
            Call 画面状態設定(画面状態enum.閲覧者追加のみ)
        Else
            ' Full input is the only path that sets mbln入力可. The grid is made editable and one
            ' blank row is added for a new viewer.
            mbln入力可 = True
            Me.elt閲覧者.EditType = GrapeCity.Win.ElTabelle.EditType.None
            Me.elt閲覧者.MaxRows += 1
        End If

    End Sub

    ''' <summary>
    ''' 項目名（SENCOM）の一覧をコンボボックスに設定します。先頭は未選択の空欄です。
    ''' </summary>
    Private Function 項目名コンボ設定(ByVal str管理区分 As String, ByVal objCBO As ComboBox) As Boolean
        ' Fills a combo box with the blank first item followed by the entries from the item-name
        ' search; the caller treats False as a load failure, and the error has already been shown.
        Dim obj項目名管理 As New C項目名管理
        Dim objCBOItem As Cコンボアイテム
        Dim strメッセージ As String
        Dim i As Integer

        With obj項目名管理
            If .項目名検索(str管理区分, "") = False Then
                strメッセージ = "項目名情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Call メッセージ表示_エラー(strメッセージ, "")
                Return False
            End If

            objCBOItem = New Cコンボアイテム
            objCBOItem.アイテム追加("", "")
            For i = 0 To .項目名件数 - 1
                objCBOItem.アイテム追加(.項目名(i).翻訳１, .項目名(i).キー１)
            Next
            objCBOItem.コンボ設定(objCBO)
            ' Index 0 is the blank item added first, so nothing is chosen until the user picks or
            ' a loaded code is set.
            objCBO.SelectedIndex = 0
        End With

        Return True
    End Function

    '**************************************************************
    '関　数：閲覧申出表示
    '機　能：申出一覧で選んだ申出を閲覧者・閲覧範囲とともに表示する
    '戻り値：True = 表示できた
    '備　考：複写では申請日を今日にし、申請連番は登録時に振られる
    '**************************************************************
    Private Function 閲覧申出表示() As Boolean
        Dim strメッセージ As String = ""
        Dim i As Integer

        With mobj閲覧申出管理
            ' The same date is passed as both ends of the range, together with the serial number,
            ' so at most the selected entry is expected; only the first result is used.
            If .閲覧申出検索(Me.表示対象申請日, Me.表示対象申請日, Me.表示対象申請連番, True) = False Then
                strメッセージ = "閲覧申出情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Call メッセージ表示_エラー(strメッセージ, "")
                Return False
            End If
            If .閲覧申出件数 = 0 Then
                Call メッセージ表示_情報("選択された閲覧申出情報は登録されていません。", "")
                Return False
            End If
            mobj閲覧申出表示 = .閲覧申出(0)
        End With

        With mobj閲覧申出表示
            ' In copy mode the date becomes today and the serial label is not filled, so
            ' registration treats the copy as a new entry; other fields, viewers and ranges are
            ' carried over.
            If Me.処理モード = 処理モードenum.複写 Then
                Me.txt申請日.Text = C日付.和暦変換(DateAndTime.Today, "gy年M月d日")
            Else
                Me.txt申請日.Text = C日付.和暦変換(.申請日, "gy年M月d日")
                Me.lbl申請連番.Text = .申請連番
            End If
            Me.txt申出者氏名.Text = .申出者氏名
            Me.txt申出者住所.Text = .申出者住所
            Me.txt申出者電話番号.Text = .申出者電話番号
            Me.cbo閲覧目的.SelectedValue = .閲覧目的CD
            Me.cbo閲覧方法.SelectedValue = .閲覧方法CD
            Me.txt閲覧事項利用目的.Text = .閲覧事項利用目的
            Me.txt閲覧対象者範囲.Text = .閲覧対象者範囲
            Me.txt責任者氏名.Text = .責任者氏名
            Me.txt責任者住所.Text = .責任者住所
            Me.txt閲覧者事項.Text = .閲覧者事項
            Me.txt備考.Text = .備考

            ' The grid is sized to the viewer count; each viewer's serial number goes into the
            ' hidden third column and is read back at registration.
            Call 一覧クリア(Me.elt閲覧者, .閲覧者.Length)
            For i = 0 To .閲覧者.GetUpperBound(0)
                Me.elt閲覧者(col.閲覧者氏名, i).Value = .閲覧者(i).閲覧者氏名
                Me.elt閲覧者(col.閲覧者住所, i).Value = .閲覧者(i).閲覧者住所
                Me.elt閲覧者(col.非表示_閲覧者連番, i).Value = .閲覧者(i).閲覧者連番
            Next

            ' These assignments share the arrays with the loaded entry, so names set by 閲覧範囲名設定
            ' also change the elements of mobj閲覧申出表示.
            mobj閲覧範囲_投票区 = .閲覧範囲_投票区
            mobj閲覧範囲_町丁目 = .閲覧範囲_町丁目
        End With

        '閲覧範囲は最新の台帳ＤＢの名称で表示する
        If 閲覧範囲名設定() = False Then
            Return False
        End If
        Call 閲覧範囲表示()

        ' Only update mode needs the log check, because it decides whether the entry is limited to
        ' adding viewers.
        If Me.処理モード = 処理モードenum.更新 Then
            Return 閲覧ログ有無取得()
        End If

        Return True
    End Function

    ''' <summary>
    ''' 更新する申出に閲覧ログがあるかを mbln閲覧済 に設定します。
    ''' </summary>
    Private Function 閲覧ログ有無取得() As Boolean
        Dim obj閲覧ログ管理 As New C閲覧ログ管理
        Dim strメッセージ As String

        With obj閲覧ログ管理
            .処理モード = C閲覧ログ管理.処理モードenum.閲覧詳細ログ
            ' Uses the detail-log mode with an empty date range, filtered by the entry's date and
            ' serial; any row at all marks the entry as viewed.
            If .閲覧ログ検索("", "", mobj閲覧申出表示.申請日, mobj閲覧申出表示.申請連番) = False Then
                strメッセージ = "閲覧ログ情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Call メッセージ表示_エラー(strメッセージ, "")
                Return False
            End If
            mbln閲覧済 = (.閲覧ログ件数 > 0)
        End With

        Return True
    End Function

    ''' <summary>
    ''' 読み込んだ閲覧範囲に、最新の台帳ＤＢの投票区名・町丁目名を設定します。
    ''' 最新の台帳ＤＢにないコードはコードのまま表示します。
    ''' </summary>
    Private Function 閲覧範囲名設定() As Boolean
        Dim obj台帳管理 As New C選挙人台帳管理
        Dim obj項目名管理 As New C項目名管理
        Dim strDB名 As String = ""
        Dim strメッセージ As String
        Dim obj閲覧範囲() As C閲覧申出管理.st閲覧範囲
        Dim intIndex As Integer
        Dim i As Integer

        ' Names come from the latest registered ledger DB, not from the DB the entry was saved
        ' with.
        If obj台帳管理.登録済最新台帳ＤＢ名取得(strDB名) = False Then
            strメッセージ = "最新台帳ＤＢ情報の取得でエラーが発生しました。"
            strメッセージ = メッセージ編集(strメッセージ, obj台帳管理.エラー内容)
            Call メッセージ表示_エラー(strメッセージ, "")
            Return False
        End If

        obj項目名管理.対象ＤＢ名 = strDB名
        For Each str管理区分 As String In {C項目名管理.管理区分_投票区, C項目名管理.管理区分_町丁目}
            If str管理区分 = C項目名管理.管理区分_投票区 Then
                ' obj閲覧範囲 refers to the module array itself, so setting names on its elements
                ' changes the stored ranges.
                obj閲覧範囲 = mobj閲覧範囲_投票区
            Else
                obj閲覧範囲 = mobj閲覧範囲_町丁目
            End If
            ' An empty range list skips the item-name search for that category.
            If obj閲覧範囲.Length > 0 Then
                If obj項目名管理.項目名検索(str管理区分, "") = False Then
                    strメッセージ = "項目名情報（閲覧範囲データ）の取得でエラーが発生しました。"
                    strメッセージ = メッセージ編集(strメッセージ, obj項目名管理.エラー内容)
                    Call メッセージ表示_エラー(strメッセージ, "")
                    Return False
                End If
                For i = 0 To obj閲覧範囲.GetUpperBound(0)
                    With obj閲覧範囲(i)
                        ' A negative index means the code is missing from the latest DB, e.g. a
                        ' code since removed, and the code is shown as its own name.
                        intIndex = obj項目名管理.項目名抽出データ検索(.閲覧範囲CD)
                        If intIndex >= 0 Then
                            .閲覧範囲名 = obj項目名管理(intIndex).翻訳１
                        Else
                            .閲覧範囲名 = .閲覧範囲CD
                        End If
                    End With
                Next
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' 選んでいる閲覧範囲の名称を「、」区切りで表示します。
    ''' </summary>
    Private Sub 閲覧範囲表示()
        ' An empty array joins to an empty string.
        Me.txt閲覧範囲_投票区.Text = String.Join("、", mobj閲覧範囲_投票区.Select(Function(obj) obj.閲覧範囲名))
        Me.txt閲覧範囲_町丁目.Text = String.Join("、", mobj閲覧範囲_町丁目.Select(Function(obj) obj.閲覧範囲名))
    End Sub

    '**************************************************************
    '関　数：画面状態設定
    '機　能：申出の内容を参照のみにする
    '引　数：ByVal enm画面状態 As 画面状態enum
    '　　　：参照 = 閲覧者も参照のみ
    '　　　：閲覧者追加のみ = 登録済の閲覧者は変えず、行を足して閲覧者を追加できる
    '**************************************************************
    Private Sub 画面状態設定(ByVal enm画面状態 As 画面状態enum)

        ' Both states make every header field read-only and disable both combos; they differ only
        ' in how the viewer grid is handled.
        For Each objTXT As TextBox In {Me.txt申請日, Me.txt申出者氏名, Me.txt申出者住所, Me.txt申出者電話番号, _
                                       Me.txt閲覧事項利用目的, Me.txt閲覧対象者範囲, Me.txt責任者氏名, _
                                       Me.txt責任者住所, Me.txt閲覧者事項, Me.txt備考}
            objTXT.ReadOnly = True
        Next
        Me.cbo閲覧目的.Enabled = False
        Me.cbo閲覧方法.Enabled = False

        With Me.elt閲覧者
            If enm画面状態 = 画面状態enum.参照 Then
                .EditType = GrapeCity.Win.ElTabelle.EditType.ReadOnly
            Else
                If .MaxRows > 0 Then
                    ' Locks every existing row across the three columns and gives it the warning
                    ' colour, then adds one unlocked row; with no rows nothing is locked.
                    .CellRange = New GrapeCity.Win.ElTabelle.Range(0, 0, col.非表示_閲覧者連番, .MaxRows - 1)
                    .CellLock = True
                    .CellBackColor = 警告背景色
                End If
                .EditType = GrapeCity.Win.ElTabelle.EditType.None
                .MaxRows += 1
            End If
        End With

    End Sub

    Private Sub elt閲覧者_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles elt閲覧者.ValueChanged
        '最後の行に入力したら、次の閲覧者の入力行を足す
        With Me.elt閲覧者
            ' Entering a value in the last row adds another, so there is always one blank row at
            ' the end for the next viewer.
            If e.Position.Row = .MaxRows - 1 Then
                .MaxRows += 1
            End If
        End With
    End Sub

    '**************************************************************
    '関　数：cmd閲覧範囲選択_Click
    '機　能：表示範囲選択画面で投票区または町丁目の閲覧範囲を選ぶ
    '備　考：閲覧済の申出は、表示範囲選択画面で確認のうえ修正できる
    '**************************************************************
    Private Sub cmd閲覧範囲選択_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd投票区選択.Click _
                                                                                                 , cmd町丁目選択.Click
        ' One handler serves both buttons; sender decides which range array is passed in and which
        ' one receives the result.
        Dim frm範囲選択 As New frm表示範囲選択

        With frm範囲選択
            If sender Is Me.cmd投票区選択 Then
                .閲覧範囲選択区分 = C閲覧申出管理.閲覧範囲選択区分_投票区
                .閲覧範囲情報 = mobj閲覧範囲_投票区
            Else
                .閲覧範囲選択区分 = C閲覧申出管理.閲覧範囲選択区分_町丁目
                .閲覧範囲情報 = mobj閲覧範囲_町丁目
            End If
            ' The dialog gets the input and viewed flags, so a viewed entry's ranges can be
            ' reviewed there and still changed.
            .入力可 = mbln入力可
            .閲覧済 = mbln閲覧済

            ' On any result other than OK, the ranges and their display are left unchanged.
            If .ShowDialog() = DialogResult.OK Then
                If .閲覧範囲選択区分 = C閲覧申出管理.閲覧範囲選択区分_投票区 Then
                    mobj閲覧範囲_投票区 = .閲覧範囲情報
                Else
                    mobj閲覧範囲_町丁目 = .閲覧範囲情報
                End If
                Call 閲覧範囲表示()
            End If
        End With

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm範囲選択.Dispose()

    End Sub

    Private Sub cmd登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd登録.Click

        ' In reference mode the button is hidden, so only delete, new, copy and update reach here.
        If Me.処理モード = 処理モードenum.削除 Then
            Call 閲覧申出削除()
        Else
            Call 閲覧申出登録()
        End If

    End Sub

    '**************************************************************
    '関　数：閲覧申出登録
    '機　能：新規・複写は新しい申請連番で、更新は表示した申出を置き換えて登録する
    '備　考：更新しても閲覧ログは残る
    '**************************************************************
    Private Sub 閲覧申出登録()
        Dim obj閲覧申出 As C閲覧申出管理.st閲覧申出
        Dim obj閲覧申出更新前 As C閲覧申出管理.st閲覧申出 = Nothing
        Dim dat申請日 As Date
        Dim strメッセージ As String

        '--- 入力チェック ---
        If C日付.TryParse(Me.txt申請日.Text.Trim, dat申請日) = False Then
            Me.txt申請日.Focus()
            Call メッセージ表示_警告("正しい日付を入力してください。", "")
            Exit Sub
        End If

        ' Must follow the date check, because the record stores the parsed date.
        obj閲覧申出 = 画面データ取得(dat申請日)
        '新規・複写では更新前の申出を空のまま渡す
        If Me.処理モード = 処理モードenum.更新 Then
            ' In update mode the displayed entry is passed as the before-image so the manager can
            ' replace it; new and copy modes pass Nothing.
            obj閲覧申出更新前 = mobj閲覧申出表示
        End If

        Me.Cursor = Cursors.WaitCursor
        If mobj閲覧申出管理.閲覧申出登録(True, obj閲覧申出, obj閲覧申出更新前) = False Then
            Me.Cursor = Cursors.Default
            strメッセージ = "閲覧申出データの登録でエラーが発生しました。"
            strメッセージ = メッセージ編集(strメッセージ, mobj閲覧申出管理.エラー内容)
            Call メッセージ表示_エラー(strメッセージ, "")
        Else
            Me.Cursor = Cursors.Default
            ' 処理実行 is set only on success, so the caller can tell whether anything changed.
            Me.処理実行 = True
            Me.lbl申請連番.Text = obj閲覧申出.申請連番
            Call メッセージ表示_情報("閲覧申出データを登録しました。", "")
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' 画面の入力から登録する申出を作ります。氏名・住所とも空の閲覧者の行は除きます。
    ''' </summary>
    Private Function 画面データ取得(ByVal dat申請日 As Date) As C閲覧申出管理.st閲覧申出
        Dim obj閲覧申出 As New C閲覧申出管理.st閲覧申出
        Dim obj閲覧者 As New List(Of C閲覧申出管理.st申出閲覧者)
        Dim obj行 As C閲覧申出管理.st申出閲覧者
        Dim intRow As Integer

        ' Every grid row is read, including the trailing blank row. A row is kept if it has a name
        ' or an address, e.g. one with only an address is kept; a row with both blank is dropped.
        For intRow = 0 To Me.elt閲覧者.MaxRows - 1
            obj行 = New C閲覧申出管理.st申出閲覧者
            obj行.閲覧者氏名 = Me.elt閲覧者(col.閲覧者氏名, intRow).Text.Trim
            obj行.閲覧者住所 = Me.elt閲覧者(col.閲覧者住所, intRow).Text.Trim
            ' The hidden serial is not trimmed; new rows have none.
            obj行.閲覧者連番 = Me.elt閲覧者(col.非表示_閲覧者連番, intRow).Text
            If obj行.閲覧者氏名 <> "" Or obj行.閲覧者住所 <> "" Then
                obj閲覧者.Add(obj行)
            End If
        Next

        With obj閲覧申出
            ' The date is stored as yyyy/MM/dd, whatever era form was typed.
            .申請日 = dat申請日.ToString("yyyy/MM/dd")
            .申請連番 = Me.lbl申請連番.Text
            .申出者氏名 = Me.txt申出者氏名.Text.Trim
            .申出者住所 = Me.txt申出者住所.Text.Trim
            .申出者電話番号 = Me.txt申出者電話番号.Text.Trim
            .閲覧目的CD = CStr(Me.cbo閲覧目的.SelectedValue)
            .閲覧方法CD = CStr(Me.cbo閲覧方法.SelectedValue)
            .閲覧事項利用目的 = Me.txt閲覧事項利用目的.Text.Trim
            .閲覧対象者範囲 = Me.txt閲覧対象者範囲.Text.Trim
            .責任者氏名 = Me.txt責任者氏名.Text.Trim
            .責任者住所 = Me.txt責任者住所.Text.Trim
            .閲覧者事項 = Me.txt閲覧者事項.Text.Trim
            .備考 = Me.txt備考.Text.Trim
            .閲覧者 = obj閲覧者.ToArray
            ' The range arrays go in as held, with names already set by 閲覧範囲名設定 or by the dialog.
            .閲覧範囲_投票区 = mobj閲覧範囲_投票区
            .閲覧範囲_町丁目 = mobj閲覧範囲_町丁目
        End With

        Return obj閲覧申出
    End Function

    '**************************************************************
    '関　数：閲覧申出削除
    '機　能：確認のうえ、表示した申出を閲覧者・閲覧範囲・閲覧ログとともに削除する
    '**************************************************************
    Private Sub 閲覧申出削除()
        Dim strメッセージ As String

        ' Declining the confirmation leaves everything unchanged and the form open.
        If メッセージ表示_確認("この閲覧申出を削除します。よろしいですか？", "") = False Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Deletes the entry as loaded at display time, not the current screen contents.
        If mobj閲覧申出管理.閲覧申出削除(mobj閲覧申出表示) = False Then
            Me.Cursor = Cursors.Default
            strメッセージ = "閲覧申出データの削除でエラーが発生しました。"
            strメッセージ = メッセージ編集(strメッセージ, mobj閲覧申出管理.エラー内容)
            Call メッセージ表示_エラー(strメッセージ, "")
        Else
            Me.Cursor = Cursors.Default
            Me.処理実行 = True
            Call メッセージ表示_情報("閲覧申出データを削除しました。", "")
            Me.Close()
        End If

    End Sub

End Class
