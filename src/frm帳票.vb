''' <summary>
''' 帳票画面。選挙人名簿閲覧状況一覧・公示用閲覧状況一覧を作成し、印刷・プレビュー・保存します。
''' </summary>
Public Class frm帳票

    ''' <summary>最後に作成した帳票（印刷・プレビュー・保存の対象）</summary>
    Private mobj帳票 As C帳票_共通部 = Nothing

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Closing the form discards any report built here; the created file itself stays in the output
    ''' folder.
    ''' </summary>
    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both viewing-date boxes start as the first of the current month through today, and the
    ''' notice date starts as today, all in Japanese-era year-month-day form.
    ''' </summary>
    Private Sub frm帳票_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '閲覧日の初期値（今月の１日から今日まで）、公示日の初期値（今日）
        txt日付開始.Text = C日付.和暦変換(Today.ToString("yyyy/MM/") & "01", C日付.書式_和暦年月日)
        txt日付終了.Text = C日付.和暦変換(Today, C日付.書式_和暦年月日)
        txt公示日.Text = C日付.和暦変換(Today, C日付.書式_和暦年月日)

    End Sub

    ''' <summary>
    ''' 公示日は公示用閲覧状況一覧のときだけ入力できます。
    ''' </summary>
    Private Sub opt公示用閲覧状況一覧_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt公示用閲覧状況一覧.CheckedChanged
        ' Runs on every check change, so choosing the other report option disables the notice-date
        ' box again.
        txt公示日.Enabled = opt公示用閲覧状況一覧.Checked
    End Sub

    ''' <summary>
    ''' Print, preview and save each call 帳票ファイル準備 first, so every click rebuilds the report from
    ''' the current inputs; when it returns False it has already shown its own message, so the
    ''' handler just exits.
    ''' </summary>
    Private Sub cmd印刷_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd印刷.Click

        Dim objエクセル As New Cエクセルアプリ

        If Not 帳票ファイル準備() Then Exit Sub

        With mobj帳票
            ' The file path is the output folder and file name joined as given; on failure the
            ' Excel helper's error text is added to the message.
            If Not objエクセル.印刷(.作成ファイルパス & .作成ファイル名) Then
                Call メッセージ表示_エラー(メッセージ編集("帳票の印刷でエラーが発生しました。", objエクセル.strエラー情報), "")
            End If
        End With

    End Sub

    Private Sub cmdプレビュー_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdプレビュー.Click

        Dim objエクセル As New Cエクセルアプリ

        If Not 帳票ファイル準備() Then Exit Sub

        With mobj帳票
            If Not objエクセル.プレビュー(.作成ファイルパス & .作成ファイル名) Then
                Call メッセージ表示_エラー(メッセージ編集("帳票のプレビューでエラーが発生しました。", objエクセル.strエラー情報), "")
            End If
        End With

    End Sub

    ''' <summary>
    ''' 作成した帳票ファイルを、ファイル保存のダイアログで選ばれた場所へ複写します。
    ''' </summary>
    Private Sub cmd保存_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd保存.Click

        ' The saved file is a copy of the created report; the original stays in the output folder.
        Dim objダイアログ As New Cファイルダイアログ
        Dim str保存ファイル名 As String

        If Not 帳票ファイル準備() Then Exit Sub

        With mobj帳票
            ' The created file's name is the dialog's default, and the same variable is then used
            ' as the copy destination.
            str保存ファイル名 = .作成ファイル名
            If objダイアログ.ファイル保存(gobjIni情報.DefaultFileSave, str保存ファイル名) Then
                Try
                    ' Overwrite is True, so an existing file at the chosen path is replaced
                    ' without another prompt.
                    My.Computer.FileSystem.CopyFile(.作成ファイルパス & .作成ファイル名, str保存ファイル名, True)
                Catch ex As Exception
                    Call メッセージ表示_エラー(メッセージ編集("帳票ファイルの保存でエラーが発生しました。", ex.Message), "")
                End Try
            ElseIf objダイアログ.strエラー情報 <> "" Then
                ' A False result with empty error text shows nothing.
                Call メッセージ表示_エラー(メッセージ編集("帳票ファイルの保存でエラーが発生しました。", objダイアログ.strエラー情報), "")
            End If
        End With

    End Sub

    ''' <summary>
    ''' 入力を確かめて帳票ファイルを作成します。できなかったときはその理由を表示して False を返します。
    ''' </summary>
    Private Function 帳票ファイル準備() As Boolean

        Dim str閲覧日開始 As String = ""
        Dim str閲覧日終了 As String = ""
        Dim str公示日 As String = ""
        Dim strメッセージ As String = ""
        Dim int件数 As Integer

        ' 入力チェック fills the three date strings by reference; an empty message means every check
        ' passed.
        strメッセージ = 入力チェック(str閲覧日開始, str閲覧日終了, str公示日)
        If strメッセージ <> "" Then
            Call メッセージ表示_警告(strメッセージ, "")
            Return False
        End If

        Me.Cursor = Cursors.WaitCursor
        int件数 = 帳票作成(str閲覧日開始, str閲覧日終了, str公示日, strメッセージ)
        Me.Cursor = Cursors.Default

        ' Negative means an error occurred, zero means no logs were found; any positive count
        ' shows no message.
        Select Case int件数
            Case Is < 0
                Call メッセージ表示_エラー(strメッセージ, "")
            Case 0
                Call メッセージ表示_情報(strメッセージ, "")
        End Select

        Return (int件数 > 0)

    End Function

    ''' <summary>
    ''' Returns the first problem found as a message and focuses that box. Either range date may be
    ''' blank but not both; text that is not blank must parse.
    ''' </summary>
    Private Function 入力チェック(ByRef str閲覧日開始 As String, ByRef str閲覧日終了 As String, ByRef str公示日 As String) As String

        Dim strメッセージ As String = ""
        Dim dat日付 As Date
        Dim strDummy As String

        With txt日付開始
            str閲覧日開始 = .Text.Trim
            If str閲覧日開始.Length <> 0 Then
                ' If the start date fails here, the end date is never read and its string stays
                ' empty.
                If Not C日付.TryParse(str閲覧日開始, dat日付) Then
                    strメッセージ = "正しい日付を入力してください。"
                    .Focus()
                End If
            End If
        End With

        If strメッセージ = "" Then
            With txt日付終了
                str閲覧日終了 = .Text.Trim
                If str閲覧日終了.Length <> 0 Then
                    If Not C日付.TryParse(str閲覧日終了, dat日付) Then
                        strメッセージ = "正しい日付を入力してください。"
                        .Focus()
                    End If
                End If
            End With
        End If

        ' Only true when both boxes are blank, because a failed date above is always non-blank.
        If str閲覧日開始.Length = 0 And str閲覧日終了.Length = 0 Then
            strメッセージ = "閲覧する日付範囲を入力してください。"
            txt日付開始.Focus()
        End If

        '公示日は公示用閲覧状況一覧のときだけ
        If strメッセージ = "" And opt公示用閲覧状況一覧.Checked Then
            With txt公示日
                str公示日 = .Text.Trim
                ' Unlike the range dates there is no blank allowance: the trimmed text goes
                ' straight to TryParse.
                If Not C日付.TryParse(str公示日, dat日付) Then
                    strメッセージ = "正しい日付を入力してください。"
                    .Focus()
                End If
            End With
        End If

        '開始日付が終了日付より後なら入れ替える
        If strメッセージ = "" And str閲覧日開始 <> "" And str閲覧日終了 <> "" Then
            ' A reversed range is fixed silently rather than rejected, so a start later than the
            ' end has the two strings exchanged before the search.
            If CDate(str閲覧日開始) > CDate(str閲覧日終了) Then
                strDummy = str閲覧日開始
                str閲覧日開始 = str閲覧日終了
                str閲覧日終了 = strDummy
            End If
        End If

        Return strメッセージ

    End Function

    ''' <summary>
    ''' 閲覧日の範囲に閲覧のあった申出から、選ばれた帳票のファイルを作成します。
    ''' 雛型はiniのExcelFolder、作成先はiniの帳票ファイル保存フォルダです。
    ''' </summary>
    ''' <returns>申出の件数（エラー時は-1）。0件のときはファイルを作成しません。</returns>
    Private Function 帳票作成(ByVal str閲覧日開始 As String, ByVal str閲覧日終了 As String, ByVal str公示日 As String, ByRef strメッセージ As String) As Integer

        Dim obj閲覧ログ管理 As New C閲覧ログ管理

        ' Cleared first, so after an error or a zero count no earlier report is left as the
        ' target.
        mobj帳票 = Nothing

        With obj閲覧ログ管理
            .処理モード = C閲覧ログ管理.処理モードenum.閲覧ログ
            ' Blank start or end strings are passed through as they are.
            If Not .閲覧ログ検索(str閲覧日開始, str閲覧日終了) Then
                strメッセージ = メッセージ編集("閲覧ログ情報の取得でエラーが発生しました。", .エラー内容)
                Return -1
            End If
            If .閲覧ログ件数 = 0 Then
                strメッセージ = "入力された日付範囲の閲覧ログは登録されていません。"
                ' Returns 0 before any file is built, so the caller shows this text as information
                ' rather than an error.
                Return 0
            End If
        End With

        If opt公示用閲覧状況一覧.Checked Then
            mobj帳票 = 公示用設定(obj閲覧ログ管理, str閲覧日開始, str閲覧日終了, str公示日)
        Else
            mobj帳票 = 名簿閲覧状況一覧設定(obj閲覧ログ管理, str閲覧日開始, str閲覧日終了)
        End If

        With mobj帳票
            ' The template comes from the ini ExcelFolder; the output goes to the report folder,
            ' which is created when it is set.
            .雛型ファイルパス = gobjIni情報.ExcelFolder
            .作成ファイルパス = gobjIni情報.帳票ファイル保存フォルダ
            If .作成ファイルパス <> "" Then My.Computer.FileSystem.CreateDirectory(.作成ファイルパス)
            If Not .ファイル作成() Then
                strメッセージ = メッセージ編集("帳票ファイルの作成でエラーが発生しました。", .Message)
                Return -1
            End If
        End With

        Return obj閲覧ログ管理.閲覧ログ件数

    End Function

    ''' <summary>
    ''' 選挙人名簿閲覧状況一覧の印刷データ。申出ごとに、閲覧日と閲覧者を重複なしで１行ずつ並べます
    ''' （行数は多いほうに合わせ、申出者・代表者・利用目的・選挙人の範囲は帳票が結合します）。
    ''' </summary>
    Private Function 名簿閲覧状況一覧設定(ByVal obj閲覧ログ管理 As C閲覧ログ管理, ByVal str閲覧日開始 As String, ByVal str閲覧日終了 As String) As C帳票_共通部

        ' Each log entry's viewers and viewing dates are each taken without duplicates and then
        ' paired row by row.
        Dim obj帳票 As New C帳票_名簿閲覧状況一覧表
        Dim obj閲覧者() As C閲覧ログ管理.st閲覧者情報 = Nothing
        Dim obj閲覧日() As C閲覧ログ管理.st閲覧者情報 = Nothing
        Dim stt明細 As C帳票_名簿閲覧状況一覧表.st印刷明細データ

        With obj帳票.stt印刷ヘッダーデータ
            .str閲覧日開始 = C日付.和暦変換(str閲覧日開始)
            .str閲覧日終了 = C日付.和暦変換(str閲覧日終了)
            ' The count heading is the number of log entries plus "件", e.g. 5 entries give "5件".
            .str公表件数 = obj閲覧ログ管理.閲覧ログ件数 & "件"
        End With

        For i As Integer = 0 To obj閲覧ログ管理.閲覧ログ件数 - 1
            With obj閲覧ログ管理(i)
                .閲覧者情報重複なし(obj閲覧者, obj閲覧日)
                ' Rows follow the longer list: 3 viewers and 2 dates give 3 rows, the third with a
                ' blank date. If both lists are empty, the entry adds no rows.
                For j As Integer = 0 To Math.Max(obj閲覧者.Length, obj閲覧日.Length) - 1
                    stt明細 = New C帳票_名簿閲覧状況一覧表.st印刷明細データ
                    stt明細.str閲覧申請日 = .申請日
                    stt明細.str閲覧申請連番 = .申請連番
                    stt明細.str閲覧年月日 = ""
                    If j < obj閲覧日.Length Then stt明細.str閲覧年月日 = C日付.和暦変換(obj閲覧日(j).閲覧日)
                    stt明細.str閲覧申出者 = .申出者氏名
                    stt明細.str代表者 = .責任者氏名
                    stt明細.str利用目的 = .閲覧事項利用目的
                    stt明細.str選挙人の範囲 = .閲覧対象者範囲
                    stt明細.str閲覧者 = ""
                    If j < obj閲覧者.Length Then stt明細.str閲覧者 = obj閲覧者(j).閲覧者氏名
                    obj帳票.印刷明細データ追加(stt明細)
                Next
            End With
        Next

        Return obj帳票

    End Function

    ''' <summary>
    ''' 公示用閲覧状況一覧の印刷データ。申出ごとに、閲覧日を重複なしで１行ずつ並べます
    ''' （申請者氏名等・利用目的は帳票が結合し、選挙人の範囲は先頭の行に書きます）。
    ''' </summary>
    Private Function 公示用設定(ByVal obj閲覧ログ管理 As C閲覧ログ管理, ByVal str閲覧日開始 As String, ByVal str閲覧日終了 As String, ByVal str公示日 As String) As C帳票_共通部

        Dim obj帳票 As New C帳票_公示用
        Dim obj閲覧者() As C閲覧ログ管理.st閲覧者情報 = Nothing
        Dim obj閲覧日() As C閲覧ログ管理.st閲覧者情報 = Nothing
        Dim stt明細 As C帳票_公示用.st印刷明細データ

        With obj帳票.stt印刷ヘッダーデータ
            .str閲覧日開始 = C日付.和暦変換(str閲覧日開始)
            .str閲覧日終了 = C日付.和暦変換(str閲覧日終了)
            .str公示日 = C日付.和暦変換(str公示日)
        End With

        For i As Integer = 0 To obj閲覧ログ管理.閲覧ログ件数 - 1
            With obj閲覧ログ管理(i)
                .閲覧者情報重複なし(obj閲覧者, obj閲覧日)
                ' Rows follow the dates only; the viewer list filled by the same call is not used.
                ' Two dates give two rows.
                For j As Integer = 0 To obj閲覧日.Length - 1
                    stt明細 = New C帳票_公示用.st印刷明細データ
                    stt明細.str閲覧申請日 = .申請日
                    stt明細.str閲覧申請連番 = .申請連番
                    stt明細.str閲覧年月日 = C日付.和暦変換(obj閲覧日(j).閲覧日)
                    '法人等は名称と代表者の氏名
                    stt明細.str申請者氏名等 = .申出者氏名 & C帳票_共通部.改行付加(.責任者氏名)
                    stt明細.str利用目的 = .閲覧事項利用目的
                    stt明細.str選挙人の範囲 = ""
                    ' Only the first row of each entry carries the range of electors, so it
                    ' appears once per entry.
                    If j = 0 Then stt明細.str選挙人の範囲 = .閲覧対象者範囲
                    obj帳票.印刷明細データ追加(stt明細)
                Next
            End With
        Next

        Return obj帳票

    End Function

End Class
