''' <summary>
''' Lets the user bulk-edit the １１条 flag (with its 選管異動日１ date) or the ＤＶ flag of 選挙人台帳 records for
''' one roster registration date chosen in the combo box. Rows reach the grid in two ways: 照合 checks
''' personal numbers that were typed or pasted against the register, and 検索 loads every record whose
''' flag for the current mode is already set. Each loaded row gets the 登録済 marker, its number is
''' locked and its flag cells are unlocked. 更新 validates the grid, confirms the checked and
''' unchecked counts, writes every registered row through C選挙人台帳管理 and then re-runs 照合 to redisplay.
''' Around its own grid writes the code sets the grid Tag to mデータ設定, so elt名簿_ValueChanged reacts
''' only to user edits. The radio buttons, the combo box and 検索 ask for confirmation before clearing
''' grid content.
''' </summary>
Public Class frm名簿データ一括更新
    Inherits EturanKanri.frmベース

#Region "定数・変数"

    '   定数

    Private Const mデータ設定 As String = "1"

    '   変数

    Private mobj選挙人台帳管理 As C選挙人台帳管理

    ''' <summary>
    ''' Number of rows whose personal number matched no register record in the last check; lbl非合致
    ''' shows it only when it is above zero.
    ''' </summary>
    Private mint非合致件数 As Integer = 0
    ''' <summary>
    ''' Column of the last ascending header sort, or -1 when there is none; a second click on the
    ''' same column resets it to -1.
    ''' </summary>
    Private mintソート済列 As Integer = -1
    ''' <summary>
    ''' Set to True once the user edits a flag or date cell; 照合 asks before discarding those edits,
    ''' and a successful update clears it.
    ''' </summary>
    Private mblnデータ修正 As Boolean = False
#End Region

#Region "列挙型定義"
    ''' <summary>
    ''' Grid column indexes. 入力開始列 and 入力終了列 alias the first and last input columns, and the copy
    ''' routine never starts left of 入力開始列, so the 登録済 marker column is never exported.
    ''' </summary>
    Private Enum col As Integer
        登録済 = 0
        個人番号 = 1
        設定_１１条 = 2
        選管異動日１ = 3
        設定_ＤＶ = 4
        氏名 = 5
        カナ氏名 = 6
        性別 = 7
        生年月日 = 8
        現住所 = 9
        ダミー = 10

        入力開始列 = 個人番号
        入力終了列 = 設定_ＤＶ
    End Enum

#End Region

#Region "フォームイベント"
    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Combo index last accepted. It lets the change handler skip events that do not move the
    ''' selection and restore the old selection when the user cancels.
    ''' </summary>
    Private mint名簿登録日SelectedIndex As Integer = -1

    Private Sub cmd戻る_Click(sender As Object, e As EventArgs) Handles cmd戻る.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Setup runs in this order: attach the header click handler, record the row height, pick 11条
    ''' mode, create the register manager, keep the search controls disabled unless the registration
    ''' list loads, then reset the grid.
    ''' </summary>
    Private Sub frm名簿データ一括更新_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '見出書
        AddHandler elt名簿.ColumnHeaders.HeaderClick, AddressOf elt名簿_ColumnHeaders_HeadersClick

        一覧１行高さ = elt名簿.Rows(0).Height

        ' Checking this radio raises opt種別_CheckedChanged, which sets the column visibility for
        ' 11条 mode.
        opt１１条.Checked = True

        mobj選挙人台帳管理 = New C選挙人台帳管理

        'ボタンの使用可否
        cmd照合.Enabled = False
        cmd検索.Enabled = False
        cbo名簿登録日.Enabled = False
        '登録状況の設定
        If 名簿登録状況設定() Then
            cmd照合.Enabled = True
            cmd検索.Enabled = True
            cbo名簿登録日.Enabled = True
        End If
        '一覧設定
        一覧初期状態設定()
        elt名簿.Columns(col.ダミー).Width = 1
    End Sub
#End Region

#Region "画面設定関数"
    ''' <summary>
    ''' Resets the previous results: clears the mismatch label and counter, drops the edit flag and
    ''' disables the update and select buttons. It then optionally empties the grid and
    ''' re-initializes every row from 0 while the Tag guard is set. With bln一覧クリア False the typed
    ''' personal numbers survive, because 一覧行初期設定 resets only their color and lock.
    ''' </summary>
    Private Sub 一覧初期状態設定(Optional ByVal bln一覧クリア As Boolean = True)

        lbl非合致.Text = ""
        mint非合致件数 = 0
        mblnデータ修正 = False

        'ボタンの使用可否
        cmd更新.Enabled = False
        cmd全て選択.Enabled = False
        cmd全て解除.Enabled = False

        If bln一覧クリア Then
            一覧クリア(elt名簿, 100, -1)
        End If

        With elt名簿
            '一覧設定前後で無効なセル設定が行われるのを防ぐ
            .Redraw = False               '再描画禁止
            .Enabled = False              'スプレッド無効（CopyPasteEventを発生させない）
            .Tag = mデータ設定

            Call 一覧行初期設定(0)

            .EditType = GrapeCity.Win.ElTabelle.EditType.None
            .Tag = Nothing                'スプレッド有効（CopyPasteEventを発生させる）
            .Enabled = True
            .Redraw = True                '再描画許可
        End With
    End Sub
    ''' <summary>
    ''' Returns rows int設定開始行 to int設定終了行 (by default through the last row) to input state. The
    ''' personal number becomes editable, the flag and date cells are locked in blue with flags '0'
    ''' and an empty date, the display columns are emptied and the 登録済 marker is cleared, so each
    ''' row counts as unregistered.
    ''' </summary>
    Private Sub 一覧行初期設定(ByVal int設定開始行 As Integer, Optional ByVal int設定終了行 As Integer = -1)
        If int設定終了行 = -1 Then
            int設定終了行 = elt名簿.MaxRows - 1
        End If

        With elt名簿
            .CellRange = New GrapeCity.Win.ElTabelle.Range(col.個人番号, int設定開始行, col.個人番号, int設定終了行)
            .CellBackColor = 正常背景色
            .CellLock = False

            .CellRange = New GrapeCity.Win.ElTabelle.Range(col.設定_１１条, int設定開始行, col.設定_ＤＶ, int設定終了行)
            .CellBackColor = Drawing.Color.LightSteelBlue
            .CellLock = True

            ' Clears the whole 設定_１１条 to 設定_ＤＶ range, including the 選管異動日１ date between them,
            ' before '0' is written into the two flag columns.
            .CellText = ""
            .CellRange = New GrapeCity.Win.ElTabelle.Range(col.設定_１１条, int設定開始行, col.設定_１１条, int設定終了行)
            .CellText = "0"
            .CellRange = New GrapeCity.Win.ElTabelle.Range(col.設定_ＤＶ, int設定開始行, col.設定_ＤＶ, int設定終了行)
            .CellText = "0"

            .CellRange = New GrapeCity.Win.ElTabelle.Range(col.氏名, int設定開始行, elt名簿.MaxColumns - 1, int設定終了行)
            .CellBackColor = Drawing.Color.PaleTurquoise
            .CellText = ""

            .SetBorder(New GrapeCity.Win.ElTabelle.Range(col.個人番号, int設定開始行, elt名簿.MaxColumns - 1, int設定終了行), New GrapeCity.Win.ElTabelle.BorderLine(Drawing.Color.LightGray, GrapeCity.Win.ElTabelle.BorderLineStyle.Hair), GrapeCity.Win.ElTabelle.Borders.All)
            .Clear(New GrapeCity.Win.ElTabelle.Range(col.登録済, int設定開始行, col.登録済, int設定終了行), GrapeCity.Win.ElTabelle.DataTransferMode.Value)
        End With

    End Sub
    ''' <summary>
    ''' Fills the registration-date combo from 名簿登録状況取得, showing each date in Japanese era form with
    ''' its 連番 as the value. Returns False after telling the user when the fetch fails or when no
    ''' roster is registered.
    ''' </summary>
    Private Function 名簿登録状況設定() As Boolean
        Dim bln戻り値 As Boolean = False
        Dim strメッセージ As String = ""
        Dim st名簿登録状況 As C選挙人台帳管理.st名簿登録状況() = Nothing
        Dim w As Integer = -1

        '一覧設定前に初期化
        cbo名簿登録日.Items.Clear()

        With mobj選挙人台帳管理
            bln戻り値 = .名簿登録状況取得(st名簿登録状況)
            If Not bln戻り値 Then
                strメッセージ = "名簿登録状況情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                メッセージ表示_エラー(strメッセージ, "")
            End If
        End With

        If bln戻り値 Then
            '登録状況が１件もない時
            If st名簿登録状況.Length = 0 Then
                strメッセージ = "名簿が登録されていません。"
                メッセージ表示_情報(strメッセージ, "")
                bln戻り値 = False
            Else
                With New Cコンボアイテム
                    For w = 0 To st名簿登録状況.Length - 1
                        .アイテム追加(C日付.和暦変換(st名簿登録状況(w).名簿登録日, "gy年M月d日"), st名簿登録状況(w).連番)
                    Next w
                    .コンボ設定(cbo名簿登録日)
                End With
                ' Stores the index left by the fill, so cbo名簿登録日_SelectedIndexChanged does not
                ' treat the fill as a user change.
                mint名簿登録日SelectedIndex = cbo名簿登録日.SelectedIndex
            End If
        End If

        Return bln戻り値

    End Function

#End Region

#Region "照合処理"
    ''' <summary>
    ''' 照合 runs in four steps: confirm discarding unsaved flag edits, validate the typed numbers,
    ''' look them up, and enable updating only when records came back and the user may update the
    ''' database.
    ''' </summary>
    Private Sub cmd照合_Click(sender As Object, e As EventArgs) Handles cmd照合.Click

        Dim bln戻り値 As Boolean = False
        Dim strメッセージ As String = ""

        Dim str個人番号配列() As String = Nothing

        If mblnデータ修正 Then
            strメッセージ = "一覧に入力された内容は無効となります。よろしいですか？"
            If Not メッセージ表示_確認(strメッセージ, "") Then
                Exit Sub
            End If
        End If

        If Not 照合入力チェック(strメッセージ, str個人番号配列) Then
            メッセージ表示_警告(strメッセージ, "")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' The selected combo value, the 連番 of the registration entry, picks the register to
        ' search.
        bln戻り値 = 名簿データ照合検索(cbo名簿登録日.SelectedValue.ToString, str個人番号配列)

        'Window設定
        If bln戻り値 AndAlso gobjユーザー.IsＤＢ更新可 Then
            cmd更新.Enabled = True
            cmd全て選択.Enabled = True
            cmd全て解除.Enabled = True
        End If
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' First resets earlier results while keeping the typed numbers. It then collects every
    ''' non-blank trimmed personal number in row order into str個人番号配列 and paints both cells of each
    ''' duplicate. Returns False with a message when no number is present or when any duplicate
    ''' exists.
    ''' </summary>
    Private Function 照合入力チェック(ByRef strメッセージ As String,
                             ByRef str個人番号配列() As String) As Boolean

        照合入力チェック = False
        Dim w As Integer = -1
        Dim blnエラー As Boolean = False

        ' ReDim to upper bound -1 yields an empty array, so the caller gets a non-Nothing array
        ' even when every row is blank.
        ReDim str個人番号配列(w)

        '前回のエラー状態クリア
        一覧初期状態設定(False)

        With elt名簿
            .Redraw = False               '再描画禁止

            Dim int行C1 As Integer
            Dim int行C2 As Integer
            For int行C1 = 0 To elt名簿.MaxRows - 1
                Dim str個人番号 As String = .Item(col.個人番号, int行C1).Text.Trim

                If str個人番号.Length Then
                    w = w + 1

                    ReDim Preserve str個人番号配列(w)
                    str個人番号配列(w) = str個人番号

                    'エラーチェック
                    For int行C2 = 0 To int行C1 - 1
                        ' Each row is compared only with the rows above it. For example, equal
                        ' numbers in rows 2 and 7 match once, when row 7 is scanned, and both
                        ' cells turn to the error color.
                        If .Item(col.個人番号, int行C2).Text.Trim = str個人番号 Then
                            blnエラー = True
                            .Item(col.個人番号, int行C1).BackColor = エラー背景色
                            .Item(col.個人番号, int行C2).BackColor = エラー背景色
                        End If
                    Next int行C2
                End If
            Next int行C1
        End With

        ' w is still -1 when every row was blank.
        If w = -1 Then
            strメッセージ = "照合する個人番号を一覧に入力してください。"
        ElseIf blnエラー Then
            strメッセージ = "同一の個人番号が複数の行に入力されています。"
        Else
            照合入力チェック = True
        End If

        elt名簿.Redraw = True               '再描画許可

    End Function

    '指定された個人番号の台帳データを一括で取得し、一覧に表示する
    Private Function 名簿データ照合検索(ByVal int台帳ＤＢ番号 As Integer,
                                     ByRef str個人番号配列() As String) As Boolean
        Dim bln戻り値 As Boolean = False

        Dim strメッセージ As String = ""
        Dim obj選挙人台帳 As New C選挙人台帳管理.st選挙人台帳
        Dim obj選挙人台帳配列() As C選挙人台帳管理.st選挙人台帳 = Nothing
        Dim int検索件数 As Integer = 0

        With mobj選挙人台帳管理
            ' Runs the query for all numbers at once; the results are then pulled one record at a
            ' time.
            If Not .台帳データ検索_個人番号指定(int台帳ＤＢ番号, str個人番号配列) Then
                strメッセージ = "名簿データの取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                メッセージ表示_エラー(strメッセージ, "")
            Else
                int検索件数 = -1
                ' 台帳検索データ取得 returns False while it still delivers a record, so the loop runs until
                ' it reports the end. int検索件数 ends as the last array index, or -1 when nothing
                ' came back.
                While Not .台帳検索データ取得(obj選挙人台帳)
                    int検索件数 = int検索件数 + 1
                    ReDim Preserve obj選挙人台帳配列(int検索件数)
                    obj選挙人台帳配列(int検索件数) = obj選挙人台帳
                End While

                If int検索件数 = -1 Then
                    strメッセージ = "入力された個人番号の名簿データは登録されていません。"
                    メッセージ表示_警告(strメッセージ, "")
                Else
                    'ボタンの使用可否設定
                    mint非合致件数 = 名簿データ照合表示(obj選挙人台帳配列)
                    ' The digits are converted to full width, e.g. a count of 3 displays as '非合致 ３
                    ' 件'.
                    If mint非合致件数 > 0 Then
                        lbl非合致.Text = "非合致 " & StrConv(mint非合致件数.ToString, VbStrConv.Wide) & " 件"
                    End If

                    bln戻り値 = True
                End If
            End If
        End With

        Return bln戻り値

    End Function
    '照合された台帳データ一覧を表示する
    Private Function 名簿データ照合表示(ByRef obj選挙人台帳配列() As C選挙人台帳管理.st選挙人台帳) As Integer
        名簿データ照合表示 = 0
        ' For each grid row with a number, searches the fetched records linearly. A match blanks
        ' str個人番号 as a found marker and leaves int台帳C on the matching record, which is then
        ' displayed. Rows with no match are painted the error color and counted, and the count is
        ' returned.
        Dim intRow As Integer = 0
        Dim int台帳C As Integer = 0
        Dim str個人番号 As String
        Dim strメッセージ As String = ""
        Dim int非合致件数 As Integer = 0

        With elt名簿
            .Redraw = False               '再描画禁止
            .Enabled = False              'スプレッド無効（CopyPasteEventを発生させない）
            ' Tag guard, so the cell writes below are not taken as user edits.
            .Tag = mデータ設定

            For intRow = 0 To .MaxRows - 1
                str個人番号 = elt名簿.Item(col.個人番号, intRow).Text.Trim

                If str個人番号.Length Then
                    For int台帳C = 0 To obj選挙人台帳配列.Length - 1
                        If obj選挙人台帳配列(int台帳C).個人番号 = str個人番号 Then
                            ' Clearing the local copy marks the row as found; the Exit For keeps
                            ' int台帳C pointing at the matching record.
                            str個人番号 = ""
                            Exit For
                        End If
                    Next int台帳C

                    If str個人番号 = "" Then
                        '照合OKの時
                        名簿データ１件表示(intRow, obj選挙人台帳配列(int台帳C))
                    Else
                        int非合致件数 = int非合致件数 + 1
                        '照合NGの時
                        elt名簿.Item(col.個人番号, intRow).BackColor = エラー背景色
                    End If
                End If
            Next intRow

            .Tag = Nothing                'スプレッド有効（CopyPasteEventを発生させる）
            .Enabled = True
            .Redraw = True                '再描画許可

        End With

        Return int非合致件数

    End Function
    ''' <summary>
    ''' Writes one record into row intRow and turns it into a registered row: marker set, number
    ''' locked and blue, flag cells unlocked. Only the flag column of the current mode is filled.
    ''' Dates arrive as yyyyMMdd and are shown in Japanese era form.
    ''' </summary>
    Private Sub 名簿データ１件表示(ByVal intRow As Integer, ByRef obj選挙人台帳 As C選挙人台帳管理.st選挙人台帳)
        Dim str日付 As String = ""

        elt名簿.Item(col.登録済, intRow).Value = mデータ設定
        elt名簿.Item(col.個人番号, intRow).Value = obj選挙人台帳.個人番号
        elt名簿.Item(col.個人番号, intRow).Lock = True
        elt名簿.Item(col.個人番号, intRow).BackColor = Drawing.Color.LightSteelBlue
        elt名簿.CellRange = New GrapeCity.Win.ElTabelle.Range(col.設定_１１条, intRow, col.設定_ＤＶ, intRow)
        elt名簿.CellBackColor = 正常背景色
        elt名簿.CellLock = False
        If opt１１条.Checked Then
            ' The Boolean becomes 1 or 0, the values that the check, count and update code later
            ' compare against '1'.
            elt名簿.Item(col.設定_１１条, intRow).Value = IIf(obj選挙人台帳.Is１１条, 1, 0)
            '選管異動日１
            str日付 = C日付.日付変換(obj選挙人台帳.選管異動日１, "yyyyMMdd", "gy/M/d")
            elt名簿.Item(col.選管異動日１, intRow).Value = C日付.和暦変換(str日付, "")
        Else
            elt名簿.Item(col.設定_ＤＶ, intRow).Value = IIf(obj選挙人台帳.IsＤＶ, 1, 0)
        End If

        '漢字氏名
        elt名簿.Item(col.氏名, intRow).Value = obj選挙人台帳.漢字氏名
        'カナ氏名
        elt名簿.Item(col.カナ氏名, intRow).Value = obj選挙人台帳.カナ氏名
        '性別
        elt名簿.Item(col.性別, intRow).Value = obj選挙人台帳.性別名
        '生年月日
        str日付 = C日付.日付変換(obj選挙人台帳.生年月日, "yyyyMMdd", "gy/M/d")
        elt名簿.Item(col.生年月日, intRow).Value = C日付.和暦変換(str日付, "")
        '現住所
        elt名簿.Item(col.現住所, intRow).Value = obj選挙人台帳.現住所１ & "　" & obj選挙人台帳.現住所２

    End Sub
#End Region

#Region "更新処理"

    ''' <summary>
    ''' The update validates, counts checked and unchecked registered rows, confirms with both
    ''' counts and writes. It then calls cmd照合_Click to reload from the register; mblnデータ修正 is
    ''' already False by then, so the reload asks nothing.
    ''' </summary>
    Private Sub cmd更新_Click(sender As Object, e As EventArgs) Handles cmd更新.Click
        Dim strメッセージ As String = ""
        Dim intチェック件数 As Integer
        Dim int未チェック件数 As Integer

        If Not 更新入力チェック(strメッセージ) Then
            メッセージ表示_エラー(strメッセージ, "")
        Else
            更新件数カウント(intチェック件数, int未チェック件数)

            strメッセージ = "更新を行います。よろしいですか？"
            strメッセージ &= vbCrLf
            strメッセージ &= vbCrLf & "      チェック件数： " & StrConv(intチェック件数.ToString, VbStrConv.Wide) & "件"
            strメッセージ &= vbCrLf & "   未チェック件数： " & StrConv(int未チェック件数.ToString, VbStrConv.Wide) & "件"
            If メッセージ表示_確認(strメッセージ, "") Then
                If 台帳更新(strメッセージ) Then
                    メッセージ表示_情報(strメッセージ, "")
                    cmd照合_Click(Nothing, Nothing)
                Else
                    メッセージ表示_エラー(strメッセージ, "")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only 11条 mode is validated, because DV rows carry no date.
    ''' </summary>
    Private Function 更新入力チェック(ByRef strメッセージ As String) As Boolean
        更新入力チェック = False

        With elt名簿
            .Redraw = False               '再描画禁止

            If opt１１条.Checked Then
                If Not 未入力チェック１１条() Then
                    strメッセージ = "日付が不正な欄があるため更新できません。"
                Else
                    更新入力チェック = True
                End If
            Else
                'ＤＶは未入力ﾁｪｯｸなし
                更新入力チェック = True
            End If

            .Redraw = True                '再描画許可

        End With

    End Function
    ''' <summary>
    ''' Checks the 選管異動日１ date of each registered row. A checked row whose non-empty date IsDate
    ''' rejects is painted the error color and makes the result False; an empty date passes. An
    ''' unchecked row with a date only gets the warning color, since the update does not send that
    ''' date.
    ''' </summary>
    Private Function 未入力チェック１１条() As Boolean
        未入力チェック１１条 = True
        With elt名簿
            Dim cel日付 As GrapeCity.Win.ElTabelle.Cell

            Dim int行C As Integer

            For int行C = 0 To .MaxRows - 1
                If .Item(col.登録済, int行C).Text = mデータ設定 Then
                    If .Item(col.設定_１１条, int行C).Value.ToString = "1" Then
                        cel日付 = .Item(col.選管異動日１, int行C)
                        If cel日付.Text.Length AndAlso Not IsDate(cel日付.Text) Then
                            cel日付.BackColor = エラー背景色
                            未入力チェック１１条 = False
                        Else
                            cel日付.BackColor = 正常背景色
                        End If
                    Else
                        cel日付 = .Item(col.選管異動日１, int行C)
                        If cel日付.Text.Length Then
                            cel日付.BackColor = 警告背景色
                        Else
                            cel日付.BackColor = 正常背景色
                        End If
                    End If

                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' Counts only registered rows, split by whether the current mode's flag column holds 1;
    ''' unregistered rows are left out of both counts.
    ''' </summary>
    Private Sub 更新件数カウント(ByRef intチェック件数 As Integer _
                                , ByRef int未チェック件数 As Integer)

        Dim blnエラー As Boolean = True
        Dim int列 As Integer

        intチェック件数 = 0
        int未チェック件数 = 0

        If opt１１条.Checked Then
            int列 = col.設定_１１条
        Else
            int列 = col.設定_ＤＶ
        End If

        With elt名簿
            Dim int行C As Integer

            For int行C = 0 To .MaxRows - 1
                If .Item(col.登録済, int行C).Text = mデータ設定 Then
                    If .Item(int列, int行C).Value.ToString = "1" Then
                        intチェック件数 = intチェック件数 + 1
                    Else
                        int未チェック件数 = int未チェック件数 + 1
                    End If
                End If
            Next int行C

        End With
    End Sub
    ''' <summary>
    ''' Compares every pair of rows by their untrimmed personal number text. Both cells of each
    ''' non-empty match are painted, and the result is False if any pair matched.
    ''' </summary>
    Private Function 重複入力チェック() As Boolean
        重複入力チェック = True
        With elt名簿
            Dim int行C1 As Integer
            Dim int行C2 As Integer

            For int行C1 = 0 To .MaxRows - 2
                For int行C2 = int行C1 + 1 To .MaxRows - 1
                    If elt名簿.Item(col.個人番号, int行C1).Text.Length AndAlso _
                            elt名簿.Item(col.個人番号, int行C1).Text = elt名簿.Item(col.個人番号, int行C2).Text Then
                        重複入力チェック = False
                        elt名簿.Item(col.個人番号, int行C1).BackColor = エラー背景色
                        elt名簿.Item(col.個人番号, int行C2).BackColor = エラー背景色
                    End If
                Next
            Next
        End With
    End Function

    ''' <summary>
    ''' Writes each registered row, in grid order, through 選挙人台帳更新. One st選挙人台帳 is reused, with its
    ''' number and mode fields overwritten for each row. It stops at the first failure and returns
    ''' the error text; rows written before the failure stay written.
    ''' </summary>
    Private Function 台帳更新(ByRef strメッセージ As String) As Boolean
        台帳更新 = True
        Dim int行C As Integer
        Dim obj選挙人台帳 As C選挙人台帳管理.st選挙人台帳


        obj選挙人台帳 = New C選挙人台帳管理.st選挙人台帳
        For int行C = 0 To elt名簿.MaxRows - 1
            If Not elt名簿.Item(col.登録済, int行C).Text = "" Then
                obj選挙人台帳.個人番号 = elt名簿.Item(col.個人番号, int行C).Text.Trim
                If opt１１条.Checked Then
                    obj選挙人台帳.Is１１条 = (elt名簿.Item(col.設定_１１条, int行C).Value.ToString = "1")
                    ' The date is sent only for a checked row with a parseable date, reformatted
                    ' as yyyyMMdd; otherwise it is sent empty.
                    obj選挙人台帳.選管異動日１ = ""
                    If obj選挙人台帳.Is１１条 Then
                        If IsDate(elt名簿.Item(col.選管異動日１, int行C).Text) Then
                            obj選挙人台帳.選管異動日１ = CDate(elt名簿.Item(col.選管異動日１, int行C).Text).ToString("yyyyMMdd")
                        End If
                    End If
                Else
                    obj選挙人台帳.IsＤＶ = (elt名簿.Item(col.設定_ＤＶ, int行C).Value.ToString = "1")
                End If

                With mobj選挙人台帳管理
                    If Not .選挙人台帳更新(cbo名簿登録日.SelectedValue.ToString, obj選挙人台帳) Then
                        strメッセージ = "データの更新でエラーが発生しました。"
                        strメッセージ = strメッセージ & vbCrLf & "(" & .エラー内容 & ")"
                        台帳更新 = False
                        Exit For
                    End If
                End With
            End If
        Next int行C

        ' Clearing the edit flag here keeps the reload after the update from asking to discard
        ' edits.
        If 台帳更新 Then
            mblnデータ修正 = False
            strメッセージ = "更新しました。"
        End If
    End Function
#End Region

#Region "イベントハンドラ"

    ''' <summary>
    ''' Sorts by the clicked column ascending, with kana name and then personal number as
    ''' tie-breakers. Clicking the same column again sorts it with SortOrder.None and forgets it, so
    ''' a third click sorts ascending again.
    ''' </summary>
    Private Sub elt名簿_ColumnHeaders_HeadersClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        Dim asi(2) As GrapeCity.Win.ElTabelle.SortItem
        Dim si選択列 As GrapeCity.Win.ElTabelle.SortItem
        Dim siカナ氏名 As GrapeCity.Win.ElTabelle.SortItem
        Dim si個人番号 As GrapeCity.Win.ElTabelle.SortItem

        If e.Column = mintソート済列 Then
            mintソート済列 = -1
            si選択列 = New GrapeCity.Win.ElTabelle.SortItem(e.Column, False, GrapeCity.Win.ElTabelle.SortOrder.None)
        Else
            mintソート済列 = e.Column
            si選択列 = New GrapeCity.Win.ElTabelle.SortItem(e.Column, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending)
        End If
        siカナ氏名 = New GrapeCity.Win.ElTabelle.SortItem(col.カナ氏名, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending)
        si個人番号 = New GrapeCity.Win.ElTabelle.SortItem(col.個人番号, False, GrapeCity.Win.ElTabelle.SortOrder.Ascending)

        asi(0) = si選択列
        asi(1) = siカナ氏名
        asi(2) = si個人番号

        elt名簿.Sort(asi)
    End Sub
    Private Sub elt名簿_ValueChanged(sender As Object, e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles elt名簿.ValueChanged
        With elt名簿
            ' Tag is Nothing only outside the code's own grid writes, so this branch handles user
            ' edits.
            If .Tag Is Nothing Then
                'コードの変更は不可

                '一行追加処理　※再処理中は無処理
                If .ActivePosition.Row = .MaxRows - 1 Then

                    ' An edit in the last row appends a fresh input row, so one blank row stays at
                    ' the end. The Tag guard keeps the new row's initialization from re-entering
                    ' this handler.
                    .MaxRows = .MaxRows + 1
                    .Tag = mデータ設定
                    一覧行初期設定(.MaxRows - 1)
                    .Tag = Nothing
                End If

                'データ未チェック処理
                Select Case e.Position.Column
                    Case col.設定_１１条,
                            col.選管異動日１,
                            col.設定_ＤＶ
                        ' Only flag and date edits count as unsaved changes; typing a personal
                        ' number does not.
                        mblnデータ修正 = True
                End Select
            End If
        End With
    End Sub
    ''' <summary>
    ''' Handles both radios, and only the one becoming checked while enabled proceeds. If registered
    ''' rows exist, the user must confirm clearing them. On cancel the other radio is re-checked
    ''' while disabled, so the events that change raises are ignored and the previous mode and
    ''' columns stay.
    ''' </summary>
    Private Sub opt種別_CheckedChanged(sender As Object, e As EventArgs) Handles opt１１条.CheckedChanged,
        optＤＶ.CheckedChanged

        Dim bln１１条 As Boolean = False
        Dim blnＤＶ As Boolean = False
        Dim str確認メッセージ As String = ""

        With CType(sender, RadioButton)
            If .Checked AndAlso .Enabled Then

                If Is個人番号入力() Then
                    str確認メッセージ = "一覧に表示されている内容はクリアされます。よろしいですか？"

                    If Not メッセージ表示_確認(str確認メッセージ, "") Then
                        '取り消し（処理を継続しない）
                        If .Name = opt１１条.Name Then
                            With optＤＶ
                                .Enabled = False
                                .Checked = True
                                .Enabled = True
                            End With
                        Else
                            With opt１１条
                                .Enabled = False
                                .Checked = True
                                .Enabled = True
                            End With
                        End If
                        Exit Sub
                    End If

                    一覧初期状態設定()
                End If

                ' Shows the flag and date columns in 11条 mode, or only the flag column in DV mode.
                If opt１１条.Checked Then
                    bln１１条 = True
                ElseIf optＤＶ.Checked Then
                    blnＤＶ = True
                End If

                '列の表示・非表示
                With elt名簿
                    .Redraw = False               '再描画禁止

                    .Columns(col.設定_１１条).Hidden = Not bln１１条
                    .Columns(col.選管異動日１).Hidden = Not bln１１条
                    .Columns(col.設定_ＤＶ).Hidden = Not blnＤＶ

                    .Redraw = True                '再描画許可
                End With

            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Pastes the first field of each clipboard line, trimmed and converted to half-width, into the
    ''' personal number column from the active row down. The start row must be unregistered, the
    ''' grid is grown before writing, and pasting stops at the first registered row.
    ''' </summary>
    Private Sub cmd貼り付け_Click(sender As Object, e As EventArgs) Handles cmd貼り付け.Click

        Dim int貼り付け初期行 As Integer
        Dim int貼り付け行数 As Integer
        Dim intMaxRows_Old As Integer
        Dim int一覧オフセット行 As Integer
        Dim int一覧オフセット列 As Integer
        Dim str一覧追加データ As String

        Dim strメッセージ As String = ""
        Dim cct As New Cクリップボードテキスト

        With elt名簿
            int貼り付け初期行 = .ActivePosition.Row

            If int貼り付け初期行 >= 0 Then

                If elt名簿.Item(col.登録済, int貼り付け初期行).Text = mデータ設定 Then
                    strメッセージ = "個人番号が入力できる行を選択してから貼り付けしてください。"
                    メッセージ表示_エラー(strメッセージ, "")
                Else
                    .Redraw = False         '再描画禁止

                    ' Gives the row count needed so one blank row follows the pasted data. For
                    ' example, active row 5 with 3 lines needs 9 rows: data in rows 5 to 7 and row
                    ' 8 left blank.
                    int貼り付け行数 = int貼り付け初期行 + cct.データ件数 + 1
                    If int貼り付け行数 > elt名簿.MaxRows Then
                        intMaxRows_Old = elt名簿.MaxRows
                        elt名簿.MaxRows = int貼り付け行数
                        elt名簿.Tag = mデータ設定
                        一覧行初期設定(intMaxRows_Old)
                        elt名簿.Tag = Nothing
                    End If

                    For int一覧オフセット行 = 0 To cct.データ件数 - 1
                        int一覧オフセット列 = 0

                        '       登録済行に達したら終了
                        If elt名簿.Item(col.登録済, int貼り付け初期行 + int一覧オフセット行).Text = mデータ設定 Then
                            Exit For
                        End If

                        str一覧追加データ = StrConv(cct.項目別データ(int一覧オフセット行, int一覧オフセット列).Trim, VbStrConv.Narrow)

                        elt名簿.Item(col.個人番号, int貼り付け初期行 + int一覧オフセット行).Value = str一覧追加データ

                    Next int一覧オフセット行

                    'データ未チェック処理はElt_ValueChanged()で実行

                    .Redraw = True          '再描画許可
                End If
            End If

            .Focus()

        End With

    End Sub

    ''' <summary>
    ''' Copies the selected cells as tab-separated lines. All blocks are read into a grid-sized
    ''' array, flag columns by Value (0 or 1) and other columns by Text, while the bounding rows and
    ''' columns of all blocks are tracked. The output covers that bounding box, skips hidden columns
    ''' and drops lines that hold no selected cell.
    ''' </summary>
    Private Sub cmdコピー_Click(sender As Object, e As EventArgs) Handles cmdコピー.Click

        Dim rng As GrapeCity.Win.ElTabelle.Range
        Dim strデータ(,) As String
        Dim lngStartRow_Old As Integer
        Dim lngEndRow_Old As Integer
        Dim lngStartCol_Old As Integer
        Dim lngEndCol_Old As Integer
        Dim lngRow As Integer
        Dim lngCol As Integer
        Dim str行 As String
        Dim str表 As String
        Dim blnデータ有 As Boolean

        Dim r() As GrapeCity.Win.ElTabelle.Range

        r = elt名簿.GetBlocks()

        '範囲選択されているセルのデータを全て抽出する
        ReDim strデータ(elt名簿.MaxRows - 1, elt名簿.MaxColumns - 1)
        lngStartRow_Old = elt名簿.MaxRows
        lngEndRow_Old = -1
        lngStartCol_Old = elt名簿.MaxColumns
        lngEndCol_Old = 0

        For Each rng In r
            If lngStartRow_Old > rng.TopRow Then
                lngStartRow_Old = rng.TopRow
            End If
            If lngEndRow_Old < rng.BottomRow Then
                lngEndRow_Old = rng.BottomRow
            End If
            If lngStartCol_Old > rng.LeftColumn Then
                lngStartCol_Old = rng.LeftColumn
            End If
            If lngEndCol_Old < rng.RightColumn Then
                lngEndCol_Old = rng.RightColumn
            End If

            'rng.ValueToStringを使用すると、全て文字列または日付に変換されてしまう
            For lngRow = rng.TopRow To rng.BottomRow
                For lngCol = rng.LeftColumn To rng.RightColumn
                    Select Case lngCol
                        Case col.設定_ＤＶ, col.設定_１１条
                            strデータ(lngRow, lngCol) = elt名簿.Item(lngCol, lngRow).Value.ToString
                        Case Else
                            strデータ(lngRow, lngCol) = elt名簿.Item(lngCol, lngRow).Text
                    End Select
                Next lngCol
            Next lngRow
        Next rng

        ' Moves the left edge to 入力開始列, so the 登録済 marker column never appears in the copy.
        If lngStartCol_Old < col.入力開始列 Then
            lngStartCol_Old = col.入力開始列
        End If

        str表 = ""
        For lngRow = lngStartRow_Old To lngEndRow_Old
            str行 = ""
            blnデータ有 = False
            For lngCol = lngStartCol_Old To lngEndCol_Old
                If Not elt名簿.Columns(lngCol).Hidden Then
                    If lngCol <> lngStartCol_Old Then
                        str行 &= vbTab
                    End If
                    ' A cell outside every block stays Nothing and adds an empty field. For
                    ' example, blocks on rows 2 and 5 only give a bounding box of rows 2 to 5, but
                    ' rows 3 and 4 hold only Nothing and are dropped.
                    If strデータ(lngRow, lngCol) IsNot Nothing Then
                        blnデータ有 = True
                    End If

                    str行 &= strデータ(lngRow, lngCol)
                End If
            Next lngCol
            If blnデータ有 Then
                str表 &= str行 & vbCrLf
            End If
        Next lngRow

        'クリップボードに貼り付け
        If str表 <> "" Then
            System.Windows.Forms.Clipboard.SetText(str表)
        Else
            メッセージ表示_警告("コーピーするデータがありません。", "")
        End If
    End Sub

#Region "名簿データの検索機能"

    ''' <summary>
    ''' Loads every record whose flag is set for the current mode. Unlike 照合, it asks whenever any
    ''' personal number is typed, and it then clears the whole grid before loading.
    ''' </summary>
    Private Sub cmd検索_Click(sender As Object, e As EventArgs) Handles cmd検索.Click

        Dim bln戻り値 As Boolean = False
        Dim strメッセージ As String = ""

        Dim str個人番号配列() As String = Nothing

        If Is個人番号入力(True) Then
            strメッセージ = "一覧に表示されている内容はクリアされます。よろしいですか？"
            If Not メッセージ表示_確認(strメッセージ, "") Then
                Exit Sub
            End If
        End If

        一覧初期状態設定()

        Me.Cursor = Cursors.WaitCursor
        bln戻り値 = 名簿データ設定済み検索(cbo名簿登録日.SelectedValue.ToString)

        'Window設定
        If bln戻り値 AndAlso gobjユーザー.IsＤＢ更新可 Then
            cmd更新.Enabled = True
            cmd全て選択.Enabled = True
            cmd全て解除.Enabled = True
        End If
        Me.Cursor = Cursors.Default

    End Sub



    '一覧に個人番号が入力されているか
    Private Function Is個人番号入力(Optional ByVal bln個人番号入力チェック As Boolean = False) As Boolean
        ' By default looks for any registered row (登録済 not blank); with True it looks for any
        ' typed personal number instead. Stops at the first hit.
        Is個人番号入力 = False

        Dim int行C As Integer
        For int行C = 0 To elt名簿.MaxRows - 1
            If bln個人番号入力チェック Then
                If Not elt名簿.Item(col.個人番号, int行C).Text.Trim = "" Then
                    Is個人番号入力 = True
                    Exit For
                End If
            Else
                If Not elt名簿.Item(col.登録済, int行C).Text.Trim = "" Then
                    Is個人番号入力 = True
                    Exit For
                End If
            End If
        Next
    End Function


    '指定された種別の台帳データを取得し、一覧に表示する
    Private Function 名簿データ設定済み検索(ByVal int台帳ＤＢ番号 As Integer) As Boolean
        名簿データ設定済み検索 = False

        Dim enm検索種別 As C選挙人台帳管理.台帳データ検索種別enum
        Dim strメッセージ As String = ""
        Dim str項目名 As String = ""
        Dim obj選挙人台帳 As New C選挙人台帳管理.st選挙人台帳
        Dim obj選挙人台帳配列() As C選挙人台帳管理.st選挙人台帳 = Nothing
        Dim int一覧行数 As Integer = 0
        Dim intMaxRow As Integer = 0

        With mobj選挙人台帳管理
            If opt１１条.Checked Then
                enm検索種別 = C選挙人台帳管理.台帳データ検索種別enum.種別_１１条
                str項目名 = "１１条"
            ElseIf optＤＶ.Checked Then
                enm検索種別 = C選挙人台帳管理.台帳データ検索種別enum.種別_ＤＶ
                str項目名 = "ＤＶ"

            End If

            If Not .台帳データ検索_種別指定(int台帳ＤＢ番号, enm検索種別) Then
                strメッセージ = "名簿データの取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                メッセージ表示_エラー(strメッセージ, "")
            Else
                elt名簿.Redraw = False           '再描画禁止
                elt名簿.Enabled = False          'CopyPasteEvent抑止
                elt名簿.Tag = mデータ設定

                ' Records are written from row 0 down. Whenever the row just filled is the last
                ' one, the grid grows by one initialized row, so a blank row remains: after row 0
                ' fills a one-row grid, MaxRows becomes 2.
                int一覧行数 = -1
                While Not .台帳検索データ取得(obj選挙人台帳)
                    int一覧行数 = int一覧行数 + 1
                    名簿データ１件表示(int一覧行数, obj選挙人台帳)

                    If elt名簿.MaxRows <= int一覧行数 + 1 Then
                        elt名簿.MaxRows = elt名簿.MaxRows + 1
                        一覧行初期設定(elt名簿.MaxRows - 1)
                    End If
                End While

                elt名簿.Tag = Nothing           'CopyPasteEvent有効
                elt名簿.Enabled = True
                elt名簿.Redraw = True             '再描画許可

                ' -1 means the query returned nothing, which is reported together with the mode
                ' name.
                If int一覧行数 = -1 Then
                    strメッセージ = str項目名 & "が設定されている名簿データは登録されていません。"
                    メッセージ表示_警告(strメッセージ, "")
                Else
                    名簿データ設定済み検索 = True
                End If

            End If
        End With


    End Function

    ''' <summary>
    ''' Acts only when the combo is enabled and its index differs from the last accepted one. If
    ''' registered rows exist, clearing them needs confirmation. On cancel the old index is
    ''' restored, and the event that restore raises is skipped because the index then matches.
    ''' </summary>
    Private Sub cbo名簿登録日_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo名簿登録日.SelectedIndexChanged
        Dim strメッセージ As String = ""

        If cbo名簿登録日.Enabled AndAlso mint名簿登録日SelectedIndex <> cbo名簿登録日.SelectedIndex Then
            If Is個人番号入力() Then
                strメッセージ = "一覧に表示されている内容はクリアされます。よろしいですか？"

                If Not メッセージ表示_確認(strメッセージ, "") Then
                    '取り消し（処理を継続しない）
                    cbo名簿登録日.SelectedIndex = mint名簿登録日SelectedIndex

                    Exit Sub
                End If

                一覧初期状態設定()
            End If

            mint名簿登録日SelectedIndex = cbo名簿登録日.SelectedIndex

        End If
    End Sub
#End Region

    Private Sub cmd全て選択_Click(sender As Object, e As EventArgs) Handles cmd全て選択.Click
        選択状態一括設定(True)
    End Sub

    Private Sub cmd全て解除_Click(sender As Object, e As EventArgs) Handles cmd全て解除.Click
        選択状態一括設定(False)
    End Sub
    ''' <summary>
    ''' Sets the current mode's flag to 1 or 0 on every registered row; unregistered rows keep their
    ''' locked '0'.
    ''' </summary>
    Private Sub 選択状態一括設定(ByVal blnチェック状態 As Boolean)
        Dim int列 As Integer
        If opt１１条.Checked Then
            int列 = col.設定_１１条
        Else
            int列 = col.設定_ＤＶ
        End If

        With elt名簿
            .Redraw = False               '再描画禁止

            Dim int行C As Integer

            For int行C = 0 To .MaxRows - 1
                If .Item(col.登録済, int行C).Text = mデータ設定 Then
                    .Item(int列, int行C).Value = IIf(blnチェック状態, 1, 0)
                End If
            Next int行C

            .Redraw = True                '再描画許可
        End With
    End Sub


End Class
