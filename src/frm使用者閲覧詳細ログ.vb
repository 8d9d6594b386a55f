' Shows a grid of viewing records for a date range, with each record's applicant, each viewer, and
' the page-level access lines read from a separate log file for each viewer. Shown reads the log
' folder from the detailed settings. If a caller filled the 表示対象 fields beforehand, Shown then
' runs the search at once over their date range. A search validates and orders the two dates and
' asks C閲覧ログ管理 for the records. For every viewer it then builds a file name from the application
' date and serials, parses that CSV file, and lays its lines out as extra grid rows, merging cells
' so each applicant and viewer spans its detail lines.
Imports EturanKanri.mdlメイン

Public Class frm使用者閲覧詳細ログ

#Region "フォーム内で使用する定数定義"
    ''' <summary>
    ''' Members keep their default values 0 to 5 and are used directly as grid column indexes when
    ''' the list is filled.
    ''' </summary>
    Private Enum col
        閲覧日                 '閲覧日
        閲覧申出者
        閲覧者                '閲覧者名
        閲覧時刻
        区簿冊頁
        行
    End Enum
#End Region

#Region "フォーム内で使用する変数定義"
    ''' <summary>
    ''' Set by the caller before the form is shown; a non-empty 表示対象申請日 makes Shown run the search
    ''' at once, and it is passed with 表示対象申請連番 to 閲覧ログ検索 as a filter.
    ''' </summary>
    Friend 表示対象申請日 As String = ""         '表示対象の申請日
    Friend 表示対象申請連番 As String = ""       '表示対象の申請連番
    ''' <summary>
    ''' Given to 和暦変換 with an empty format string to fill the date boxes in Shown.
    ''' </summary>
    Friend 表示対象閲覧日開始 As String = ""     '表示対象の閲覧日(開始)
    Friend 表示対象閲覧日終了 As String = ""     '表示対象の閲覧日(終了)

    ''' <summary>
    ''' One instance lives for the whole form and carries each search result from 閲覧ログ検索 to the loop
    ''' that reads 閲覧ログ件数 and 閲覧ログ, so its 処理モード also persists between searches.
    ''' </summary>
    Private mobj閲覧ログ管理 As New C閲覧ログ管理()     '閲覧ログ情報管理クラス
    ''' <summary>
    ''' Filled once in Shown and prefixed to every detail log path built in 閲覧ログ表示; empty until
    ''' then.
    ''' </summary>
    Private mstrログファイル出力先 As String = ""      '詳細設定のログファイル出力先

    '詳細ログ読み込み用構造体
    Private Structure st詳細ログ
        ''' <summary>
        ''' One element per CSV record, filled by テキスト読み込み実行 from fields 3 to 9; the grid shows the
        ''' time, the district-book-page triple and the line number.
        ''' </summary>
        Dim 閲覧日 As String               '閲覧日
        Dim 閲覧開始時刻 As String         '閲覧開始時刻
        Dim 台帳番号 As String             '読込台帳
        Dim 投票区コード As String         '区コード
        Dim 簿冊番号 As String             '簿冊
        Dim 頁番号 As String               '頁
        Dim 行番号 As String               '行
    End Structure
#End Region

    Friend Sub New()
        InitializeComponent()
    End Sub

    '************************************************************************************************
    '機能      : 「戻る」ボタンクリック処理
    '
    '返り値    : なし
    '
    '機能説明  : 画面を閉じる
    '
    '備考      : なし
    '
    '************************************************************************************************
    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    '************************************************************************************************
    '機能      : コントロール初期化処理
    '
    '返り値    : なし
    '
    '機能説明  : フォーム上のコントロールを初期化する
    '
    '備考      : なし
    '
    '************************************************************************************************
    Private Sub frm使用者閲覧詳細ログ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '一覧１行分の高さを設定(初期高さの２倍)
        一覧１行高さ = 40

        'カーソル砂時計
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        '画面初期設定
        画面初期設定()

        'カーソル元に戻す
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    '************************************************************************************************
    '機能      : フォーム表示終了後処理
    '
    '返り値    : なし
    '
    '機能説明  : フォームを表示し終わった後に処理する
    '
    '備考      : なし
    '
    '************************************************************************************************
    Private Sub frm使用者閲覧詳細ログ_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim blnReturn As Boolean = False    '戻り値
        Dim strメッセージ As String = ""    'メッセージ

        'カーソル砂時計
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        '詳細設定からログファイル出力先を取得する
        blnReturn = ログファイル出力先取得(mstrログファイル出力先, strメッセージ)

        'カーソル元に戻す
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Without a log folder no detail file path can be built, so the automatic search is not
        ' started.
        If Not blnReturn Then
            メッセージ表示_エラー(strメッセージ, "")
            Exit Sub
        End If

        '選択された使用者情報の閲覧詳細を表示する
        If 表示対象申請日.Length > 0 Then
            ' Replaces the month-to-today range set in 画面初期設定 with the caller's range before the
            ' search reads the boxes.
            txt日付開始.Text = C日付.和暦変換(表示対象閲覧日開始, "")
            txt日付終了.Text = C日付.和暦変換(表示対象閲覧日終了, "")

            ' The button is disabled while the handler is called directly with Nothing arguments,
            ' which it never reads, and is enabled again right after.
            cmdログ表示.Enabled = False
            cmdログ表示_Click(Nothing, Nothing)
        End If
        cmdログ表示.Enabled = True

    End Sub

    '************************************************************************************************
    '機能      : コントロール初期化処理
    '
    '返り値    : なし
    '
    '機能説明  : フォーム上のコントロールを初期化する
    '
    '備考      : なし
    '
    '************************************************************************************************
    Private Sub 画面初期設定()

        '表示範囲の開始日と終了日を設定する
        txt日付開始.Text = C日付.和暦変換(Today.ToString("yyyy/MM/") + "01", "gy年M月d日")
        ' Default range is the first day of the current month through today; for example on 15
        ' March the start box gets 1 March, both in the "gy年M月d日" era format.
        txt日付終了.Text = C日付.和暦変換(Today, "gy年M月d日")

        '一覧クリア(列ヘッダは0行目からクリア)
        一覧クリア(eltログ, 0, -1)

    End Sub

    '************************************************************************************************
    '機能      : 「閲覧ログ検索ボタン」クリック処理
    '
    '返り値    : なし
    '
    '機能説明  : 閲覧ログ検索ボタンクリック時の処理を実行する
    '
    '備考      : なし
    '
    '************************************************************************************************
    Private Sub cmdログ表示_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdログ表示.Click
        Dim i閲覧ログ件数 As Integer
        Dim str閲覧日開始 As String = ""        '開始日付
        Dim str閲覧日終了 As String = ""        '終了日付
        Dim strメッセージ As String = ""        'エラーメッセージ

        str閲覧日開始 = ""
        str閲覧日終了 = ""
        strメッセージ = ""

        ' Besides the message, 入力チェック returns the trimmed and, when needed, swapped dates through
        ' its ByRef arguments.
        strメッセージ = 入力チェック(str閲覧日開始, str閲覧日終了)

        If strメッセージ <> "" Then
            メッセージ表示_警告(strメッセージ, "")
            Exit Sub
        End If

        'カーソル砂時計
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        '閲覧ログ表示
        i閲覧ログ件数 = 閲覧ログ表示(str閲覧日開始, str閲覧日終了, strメッセージ)

        'カーソル元に戻す
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' The count from 閲覧ログ表示 picks the message: -1 means the search failed, 0 means no records,
        ' and a positive count may still carry detail-file read errors, shown as a warning while
        ' the grid stays filled.
        Select Case i閲覧ログ件数
            Case Is < 0         'エラー
                メッセージ表示_エラー(strメッセージ, "")
            Case 0              '０件
                メッセージ表示_情報(strメッセージ, "")
            Case Is > 0         '複数件取得
                If strメッセージ.Length <> 0 Then
                    メッセージ表示_警告(strメッセージ, "")
                End If
        End Select


    End Sub

    '************************************************************************************************
    '機能      : 入力チェック処理
    '
    '返り値    : エラーメッセージ
    '
    '機能説明  : 入力チェックを実行する
    '           : 正常に処理が行われた場合空文字、異常時はエラーメッセージを返す
    '
    '備考      : なし
    '
    '************************************************************************************************
    Private Function 入力チェック(ByRef str閲覧日開始 As String, ByRef str閲覧日終了 As String) As String
        Dim strメッセージ As String = ""    'エラーメッセージ
        Dim strWk As String = ""            '入れ替え用

        With txt日付開始
            str閲覧日開始 = .Text.Trim()
            ' An empty box passes here and leaves that end of the range open; only both boxes
            ' empty is rejected below.
            If str閲覧日開始.Length <> 0 Then
                If Not IsDate(str閲覧日開始) Then
                    strメッセージ = "正しい日付を入力してください。"
                    .Focus()
                End If
            End If
        End With

        ' The end date is checked only when the start date passed, so just one message and one
        ' focus target come back.
        If strメッセージ = "" Then
            With txt日付終了
                str閲覧日終了 = .Text.Trim()
                If str閲覧日終了.Length <> 0 Then
                    If Not IsDate(str閲覧日終了) Then
                        strメッセージ = "正しい日付を入力してください。"
                        .Focus()
                    End If
                End If
            End With
        End If

        ' This check runs regardless of the earlier ones and can only fire when neither box has
        ' text.
        If str閲覧日開始.Length = 0 And str閲覧日終了.Length = 0 Then
            strメッセージ = "閲覧する日付範囲を入力してください。"
            txt日付開始.Focus()
        End If

        '開始日付が指定できた場合に、開始日付が終了日付より大きかったら入れ替える
        If strメッセージ = "" And str閲覧日開始 <> "" And str閲覧日終了 <> "" Then
            ' Example: start 2024/03/10 and end 2024/03/01 come back as 2024/03/01 and 2024/03/10;
            ' the text boxes keep what the user typed.
            If CType(str閲覧日開始, Date) > CType(str閲覧日終了, Date) Then
                strWk = str閲覧日開始
                str閲覧日開始 = str閲覧日終了
                str閲覧日終了 = strWk
            End If
        End If

        入力チェック = strメッセージ

    End Function

    '************************************************************************************************
    '機能      : 閲覧ログ一覧表示
    '
    '返り値    : 閲覧ログ件数(エラー時は-1)
    '
    '機能説明  : 閲覧ログを表示する
    '
    '備考      : なし
    '
    '************************************************************************************************
    Private Function 閲覧ログ表示(ByVal str閲覧日開始 As String, ByVal str閲覧日終了 As String, ByRef strメッセージ As String) As Integer

        ' 行INDEX is the last grid row written so far; starting at -1 puts the first record on row
        ' 0.
        Dim 行INDEX As Integer
        Dim Rows閲覧ログ As Integer
        Dim cnt一覧表示件数 As Integer

        閲覧ログ表示 = -1
        行INDEX = -1
        cnt一覧表示件数 = 0     '実際に表示された閲覧ログの件数をカウント
        Dim str読込みエラー As String = ""

        '一覧クリア(列ヘッダは0行目からクリア)
        一覧クリア(eltログ, 0, -1)

        With mobj閲覧ログ管理
            ' 処理モード is set only when no application was preselected; otherwise the mode already
            ' held by mobj閲覧ログ管理 is used.
            If 表示対象申請日 = "" Then
                '検索条件の指定: 使用者閲覧ログフォームから呼ばれた場合は、使用者閲覧ログ表示
                .処理モード = C閲覧ログ管理.処理モードenum.閲覧詳細ログ
            End If

            '閲覧ログ検索
            If Not .閲覧ログ検索(str閲覧日開始, str閲覧日終了, 表示対象申請日, 表示対象申請連番) Then
                ' Leaving here keeps the function value at -1, which the click handler shows as an
                ' error.
                strメッセージ = "閲覧ログ情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Exit Function
            End If

            閲覧ログ表示 = .閲覧ログ件数
            ' Returns 0 with an informational message; the grid was cleared above, so no earlier
            ' rows remain.
            If 閲覧ログ表示 = 0 Then
                strメッセージ = "入力された日付範囲の閲覧ログは登録されていません。"
                Exit Function
            End If

            ' Painting is suspended while rows are added and merged, and it is turned back on
            ' after the last record.
            eltログ.Redraw = False

            ' From here strメッセージ only collects detail-file read errors, one per line.
            strメッセージ = ""

            ' The returned count is the number of records, not grid rows; one record may take
            ' several rows.
            For Rows閲覧ログ = 0 To .閲覧ログ件数 - 1

                '行数追加
                eltログ.MaxRows += 1

                ' Each record starts on a new row whose header holds the application date as
                ' yyyyMMdd, with the serial on a second line.
                With .閲覧ログ(Rows閲覧ログ)
                    行INDEX += 1
                    cnt一覧表示件数 += 1

                    '申請日と申請連番(行タイトル)
                    eltログ.RowHeaders(行INDEX).Value = _
                         CDate(.申請日).ToString("yyyyMMdd") & vbNewLine & .申請連番

                    '申請者 住所 氏名
                    eltログ(col.閲覧申出者, 行INDEX).Value = .申出者氏名 + vbNewLine + .申出者住所

                    ' Row開始 keeps the record's first row so the header and applicant cells can be
                    ' merged over all its rows once the viewers are laid out.
                    Dim Row開始 As Integer = 行INDEX
                    Dim str申請日 As String = .申請日
                    Dim str申請連番 As String = .申請連番
                    Dim Rows閲覧者 As Integer
                    For Rows閲覧者 = 0 To .閲覧者情報.GetUpperBound(0)

                        ' The first viewer shares the record's first row; each later viewer gets a
                        ' new row.
                        If Rows閲覧者 >= 1 Then
                            eltログ.MaxRows = eltログ.MaxRows + 1
                            行INDEX = 行INDEX + 1
                        End If

                        Dim st詳細ログ() As st詳細ログ = Nothing
                        With .閲覧者情報(Rows閲覧者)
                            Dim str閲覧日 As String
                            Dim str閲覧ログファイル As String

                            ' Example: application date 2024/03/05, serial "7" and viewing serial
                            ' "2" give the folder followed by \20240305_007_002.log; both serials
                            ' must parse as integers.
                            str閲覧ログファイル = mstrログファイル出力先 & _
                                "\" & C日付.日付変換(str申請日, "yyyy/MM/dd", "yyyyMMdd") & _
                                "_" & CInt(str申請連番).ToString("000") & _
                                "_" & CInt(.閲覧連番).ToString("000") & ".log"

                            ' A failed read does not stop the loop; the error is appended and the
                            ' viewer row is still shown with whatever lines were read, none when
                            ' the open failed.
                            If Not テキスト読み込み実行(str閲覧ログファイル, st詳細ログ, str読込みエラー) Then
                                strメッセージ = strメッセージ & str読込みエラー & vbNewLine
                            End If

                            '閲覧日
                            str閲覧日 = .閲覧日
                            eltログ(col.閲覧日, 行INDEX).Value = C日付.和暦変換(str閲覧日, "")
                            '閲覧者氏名
                            eltログ(col.閲覧者, 行INDEX).Value = .閲覧者氏名

                            ' RowS開始 is the viewer's first row and the merge start for its date
                            ' and name cells; Row詳細 is the row the next detail line goes to.
                            Dim RowS開始 As Integer = 行INDEX
                            Dim Row詳細 As Integer = 行INDEX
                            Dim rows詳細ログ As Integer
                            ' With an empty array the body never runs, and the viewer occupies a
                            ' single row.
                            For rows詳細ログ = 0 To st詳細ログ.GetUpperBound(0)

                                ' Each detail line after the first needs a new row: three lines
                                ' starting on row 4 fill rows 4, 5 and 6, merging the date and
                                ' name cells over 4–5 and then 4–6, with both rows set to 20, half
                                ' the 40 set in Load.
                                If Row詳細 > 行INDEX Then
                                    行INDEX = Row詳細
                                    eltログ.MaxRows = eltログ.MaxRows + 1
                                    With eltログ
                                        .Rows(行INDEX - 1).Height = 一覧１行高さ / 2
                                        .Rows(行INDEX).Height = 一覧１行高さ / 2
                                        .Merge(New GrapeCity.Win.ElTabelle.Range(col.閲覧日, RowS開始, col.閲覧日, 行INDEX))
                                        .Merge(New GrapeCity.Win.ElTabelle.Range(col.閲覧者, RowS開始, col.閲覧者, 行INDEX))
                                    End With
                                End If


                                '閲覧時刻
                                eltログ(col.閲覧時刻, Row詳細).Value = st詳細ログ(rows詳細ログ).閲覧開始時刻

                                '読込台帳
                                eltログ(col.区簿冊頁, Row詳細).Value = _
                                                        st詳細ログ(rows詳細ログ).投票区コード & "-" & _
                                                        st詳細ログ(rows詳細ログ).簿冊番号 & "-" & _
                                                        st詳細ログ(rows詳細ログ).頁番号

                                '行番号
                                eltログ(col.行, Row詳細).Value = st詳細ログ(rows詳細ログ).行番号

                                Row詳細 += 1
                            Next


                        End With

                    Next

                    ' Only records spanning more than one row are merged; a one-row record keeps
                    ' its height.
                    If Row開始 <> 行INDEX Then
                        With eltログ
                            ' The header and applicant cells are merged over the record's rows,
                            ' and every row is halved so single-line viewers inside the record
                            ' match the others.
                            .RowHeaders.Merge(New GrapeCity.Win.ElTabelle.Range(0, Row開始, 0, 行INDEX))
                            Dim i As Integer
                            For i = Row開始 To 行INDEX
                                .Rows(i).Height = 一覧１行高さ / 2
                            Next
                            .Merge(New GrapeCity.Win.ElTabelle.Range(col.閲覧申出者, Row開始, col.閲覧申出者, 行INDEX))
                        End With
                    End If

                End With
            Next

            ' Moves the current cell to the applicant column of the first row.
            eltログ.ActivePosition = New GrapeCity.Win.ElTabelle.Position(col.閲覧申出者, 0)

            eltログ.Redraw = True
        End With

    End Function

    '************************************************************************************************
    '機能      : 「ｶﾚﾝﾀﾞｰ」ボタンクリック処理
    '
    '返り値    : なし
    '
    '機能説明  : カレンダーコントロールを表示し日時を入力する
    '
    '備考      : なし
    '
    '************************************************************************************************
    Private Sub cmdカレンダー_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdカレンダー開始.Click, cmdカレンダー終了.Click

        Dim objカレンダー As New frmカレンダー
        Dim Result As System.Windows.Forms.DialogResult
        Dim dt日付 As Date
        Dim txtDate As System.Windows.Forms.TextBox

        ' One handler serves both calendar buttons; the sender's name picks the start or end box.
        If DirectCast(sender, Button).Name = cmdカレンダー開始.Name Then
            txtDate = txt日付開始
        Else
            txtDate = txt日付終了
        End If

        With objカレンダー

            ' The calendar opens on the box's date only when the text parses; otherwise the dialog
            ' keeps its own default.
            If C日付.TryParse(txtDate.Text, dt日付) Then
                .選択日付 = dt日付
            End If

            Result = .ShowDialog()

            If Result = System.Windows.Forms.DialogResult.OK Then
                ' Only an OK result writes back, in the same era format 画面初期設定 uses.
                txtDate.Text = C日付.和暦変換(.選択日付, "gy年M月d日")
            End If

        End With

        objカレンダー.Dispose()

    End Sub

    '************************************************************************************************
    '機能      : ログファイル出力先取得
    '
    '返り値    : true  : 取得成功
    '          : false : 取得失敗
    '
    '機能説明  : 詳細設定からログファイル出力先を取得する
    '
    '備考      : なし
    '
    '************************************************************************************************
    Private Function ログファイル出力先取得(ByRef strログファイル出力先 As String, ByRef strメッセージ As String) As Boolean
        ' Settings are loaded fresh on each call; the settings class's error text is appended
        ' through メッセージ編集.
        Dim objC詳細設定 As New C詳細設定管理

        ログファイル出力先取得 = False

        With objC詳細設定
            '詳細設定検索
            If Not .詳細設定検索() Then
                strメッセージ = "詳細設定情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Exit Function
            End If

            strログファイル出力先 = .ログファイル出力先

            ' An empty folder counts as failure even though the settings were read.
            If strログファイル出力先.Length = 0 Then
                strメッセージ = "詳細設定情報にログファイル出力先が設定されていません。"
                Exit Function
            End If
        End With

        ログファイル出力先取得 = True

    End Function

    '************************************************************************************************
    '機能      : テキスト読み込み実行
    '
    '返り値    : true  = 成功, false = 失敗
    '
    '機能説明  : テキスト読み込み処理
    '
    '備考      :
    '************************************************************************************************
    Private Function テキスト読み込み実行(ByVal strログファイル As String, ByRef obj詳細ログ() As st詳細ログ, ByRef strメッセージ As String) As Boolean
        テキスト読み込み実行 = False
        Dim bln戻り値 As Boolean = Nothing      '処理結果
        Dim fin読込終了 As Boolean = False      '読込終了
        Dim intPosition As Integer = -1         '行単位読込時現在位置
        Dim obj閲覧ログ As CテキストＣＳＶ = Nothing   '閲覧ログオブジェクト
        Dim strWk() As String = Nothing

        ' Resetting to zero length first gives callers an empty, non-Nothing array on failure, so
        ' GetUpperBound(0) returns -1 and their loops do not run.
        ReDim obj詳細ログ(-1)

        'インスタンス生成
        obj閲覧ログ = New CテキストＣＳＶ

        With obj閲覧ログ
            '読込処理
            bln戻り値 = .Open(strログファイル, Cテキストベース.EncodingEnum.ShiftJis)  'ファイルオープン
            ' On open failure the jump skips Close and returns False.
            If bln戻り値 = False Then
                strメッセージ = "閲覧詳細ログファイルのオープンでエラーが発生しました。" & vbNewLine & .エラー内容
                GoTo p_End
            End If

            If bln戻り値 = True Then
                ' Read reports end of file through fin読込終了; no record is stored on that call.
                While Not (fin読込終了)
                    'テキスト読込
                    bln戻り値 = .Read(strWk, fin読込終了)
                    ' On a read error the loop stops, but the file is still closed and the rows
                    ' already read stay in the array.
                    If bln戻り値 = False Then '失敗
                        strメッセージ = "閲覧詳細ログファイルの読み込みでエラーが発生しました。" & vbNewLine & .エラー内容
                        Exit While
                    End If

                    '終了ファイルでは無い場合
                    If fin読込終了 = False Then
                        '行をインクリメント
                        intPosition = intPosition + 1

                        ' Grows by one element per record while keeping the earlier ones.
                        ReDim Preserve obj詳細ログ(intPosition)

                        'データセット
                        With obj詳細ログ(intPosition)
                            ' Each record needs at least ten fields; fields 0 to 2 are not used.
                            .閲覧日 = strWk(3)                          '閲覧日
                            ' Example: "093015" becomes "09:30:15".
                            .閲覧開始時刻 = C日付.日付変換(strWk(4), "HHmmss", "HH:mm:ss")    '閲覧開始時刻
                            .台帳番号 = strWk(5)                        '台帳番号
                            .投票区コード = strWk(6)                    '投票区コード
                            .簿冊番号 = strWk(7)                        '簿冊番号
                            .頁番号 = strWk(8)                          '頁番号
                            .行番号 = strWk(9)                          '行番号
                        End With

                    End If
                End While
            End If

            'ファイルクローズ
            .Close()
        End With

' The result is the last open or read status, so a read error returns False even when some rows
' were stored.
p_End:
        '戻り値セット
        テキスト読み込み実行 = bln戻り値
    End Function

End Class
