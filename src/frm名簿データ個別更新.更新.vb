' Backs the individual roster-record edit screen: choosing a registration date loads that ledger's
' lookup lists and field-length limits, the calendar buttons fill date boxes, and the update and
' delete buttons validate the input, build a record from the controls and pass it to mobj選挙人台帳管理.
' Shared state ties the steps together: the mint登録桁数_* fields are filled when a date is chosen and
' are later read for MaxLength and zero padding; mbln追加登録 picks between adding and updating;
' mstr町丁字コード supplies the current district code when none is picked. The 照合 button is enabled only
' after every lookup and length load has succeeded. An update is sent only after 入力チェック passes and
' the user confirms.
Option Strict Off
Option Explicit On

Partial Public Class frm名簿データ個別更新
    Inherits frmベース

    ''' <summary>
    ''' カレンダーの呼出 共通処理
    ''' </summary>
    Private Sub cmd日付_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd生年月日.Click, cmd転入届出日.Click, _
        cmd転出異動日.Click, cmd選管異動日１.Click, cmd選管異動日２.Click, cmd住基異動日.Click

        ' Left at its default unless the current text parses, so the calendar is preset only from
        ' a readable date.
        Dim dtm選択日付 As Date = Nothing
        'カレンダークラスのインスタンス生成
        Dim objフォーム As New frmカレンダー
        Dim txt日付 As TextBox = Nothing

        ' One handler serves all six buttons by matching the sender's Name to a button and taking
        ' the text box paired with it.
        Select Case CType(sender, Button).Name
            Case cmd生年月日.Name
                txt日付 = txt生年月日
            Case cmd転入届出日.Name
                txt日付 = txt転入届出日
            Case cmd転出異動日.Name
                txt日付 = txt転出異動日
            Case cmd選管異動日１.Name
                txt日付 = txt選管異動日１
            Case cmd選管異動日２.Name
                txt日付 = txt選管異動日２
            Case cmd住基異動日.Name
                txt日付 = txt住基異動日
        End Select

        With objフォーム
            ' Empty or unreadable text leaves the calendar's own starting date untouched.
            If C日付.TryParse(txt日付.Text, dtm選択日付) Then
                .選択日付 = dtm選択日付
            End If

            ' Only OK writes back, so cancelling keeps the existing text. The picked date is
            ' converted to era form with the pattern "gy年M月d日", which has no zero padding on month
            ' or day.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                txt日付.Text = C日付.和暦変換(.選択日付, "gy年M月d日")
            End If
        End With

        ' ShowDialog does not dispose a modal form when it closes, so it is released here.
        objフォーム.Dispose()

    End Sub

    ''' <summary>
    ''' 名簿登録日選択処理
    ''' </summary>
    Private Sub cbo名簿登録日_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo名簿登録日.SelectedIndexChanged

        ' Selection changes made while the combo is disabled are ignored, so no lookup load runs
        ' then.
        If cbo名簿登録日.Enabled = False Then Exit Sub

        '選択された名簿の名簿ＤＢ取得
        Dim int台帳ＤＢ番号 As Integer = CInt(cbo名簿登録日.SelectedValue.ToString)
        ' The selected value is a ledger number. Indexing mobj選挙人台帳管理 with it gives the ledger
        ' database name used for the lookups, and the same number is used again for the digit
        ' counts.
        Dim str台帳ＤＢ名 As String = mobj選挙人台帳管理(int台帳ＤＢ番号)

        '項目名、項目データをコンボボックスに表示
        Cursor = Cursors.WaitCursor
        ' 照合 stays disabled until the end of the success path. Any failed load jumps to 処理終了 and
        ' leaves it disabled.
        Me.cmd照合.Enabled = False
        ' All eight lists are emptied first, so items from a previously selected ledger cannot
        ' remain if a later load fails.
        Me.cbo投票区.DataSource = Nothing
        Me.cbo選挙人属性.DataSource = Nothing
        Me.cbo続柄.DataSource = Nothing
        Me.cbo町丁目.DataSource = Nothing
        Me.cbo転出異動事由.DataSource = Nothing
        Me.cbo選管異動事由１.DataSource = Nothing
        Me.cbo選管異動事由２.DataSource = Nothing
        Me.cbo住基異動事由.DataSource = Nothing
        ' Each call fills one combo. The four 異動事由 lists share one category and differ only by the
        ' detail code passed as the third argument.
        If Not Me.項目名データ取得(str台帳ＤＢ名, C項目名管理.管理区分_投票区, "", Me.cbo投票区) Then GoTo 処理終了
        If Not Me.項目名データ取得(str台帳ＤＢ名, C項目名管理.管理区分_選挙人属性, "", Me.cbo選挙人属性) Then GoTo 処理終了
        If Not Me.項目名データ取得(str台帳ＤＢ名, C項目名管理.管理区分_続柄, "", Me.cbo続柄) Then GoTo 処理終了
        If Not Me.項目名データ取得(str台帳ＤＢ名, C項目名管理.管理区分_町丁目, "", Me.cbo町丁目) Then GoTo 処理終了
        If Not Me.項目名データ取得(str台帳ＤＢ名, C項目名管理.管理区分_異動事由, C項目名管理.管理区分_異動事由_転出, Me.cbo転出異動事由) Then GoTo 処理終了
        If Not Me.項目名データ取得(str台帳ＤＢ名, C項目名管理.管理区分_異動事由, C項目名管理.管理区分_異動事由_選管１, Me.cbo選管異動事由１) Then GoTo 処理終了
        If Not Me.項目名データ取得(str台帳ＤＢ名, C項目名管理.管理区分_異動事由, C項目名管理.管理区分_異動事由_選管２, Me.cbo選管異動事由２) Then GoTo 処理終了
        If Not Me.項目名データ取得(str台帳ＤＢ名, C項目名管理.管理区分_異動事由, C項目名管理.管理区分_異動事由_住基, Me.cbo住基異動事由) Then GoTo 処理終了

        '登録画面の各入力欄に設定されている登録文字数を取得
        If Not Me.桁数データ取得(int台帳ＤＢ番号) Then GoTo 処理終了

        '登録画面の各入力欄に対し最大桁数を設定
        Me.txt簿冊.MaxLength = IIf(mint登録桁数_簿冊番号 > 0, mint登録桁数_簿冊番号, 4)                 '簿冊番号
        ' A digit count of zero or less falls back to a fixed default. For example, with
        ' mint登録桁数_頁番号 = 0 the page box gets MaxLength 4, and with 3 it gets 3. IIf returns
        ' Object, which Option Strict Off converts implicitly.
        Me.txt頁.MaxLength = IIf(mint登録桁数_頁番号 > 0, mint登録桁数_頁番号, 4)                       '頁番号
        Me.txt行.MaxLength = IIf(mint登録桁数_行番号 > 0, mint登録桁数_行番号, 5)                       '行番号
        Me.txt個人番号.MaxLength = IIf(mint登録桁数_個人番号 > 0, mint登録桁数_個人番号, 12)            '個人番号
        Me.txt現住所番地.MaxLength = IIf(mint登録桁数_現住所_番地 > 0, mint登録桁数_現住所_番地, 10)  '現在住所_番地
        Me.txt現住所号.MaxLength = IIf(mint登録桁数_現住所_号 > 0, mint登録桁数_現住所_号, 10)        '現在住所_号
        Me.txt現住所枝番.MaxLength = IIf(mint登録桁数_現住所_枝番 > 0, mint登録桁数_現住所_枝番, 10)  '現在住所_枝番

        '適当なコントロールを設定してから本来設定するコントロールに設定しないとメモ等に設定した場合に
        '勝手にSelectAllが発生する問題の解決方法
        Me.ActiveControl = Me.txt簿冊
        ' The sequence leaves the focus on txt個人番号.
        Me.ActiveControl = Me.txt頁
        Me.ActiveControl = Me.txt行
        Me.ActiveControl = Me.txt個人番号

        ' Reached only when every lookup and digit-count load above succeeded.
        Me.cmd照合.Enabled = True

処理終了:
        ' Both the success path and every failure jump arrive here, so the wait cursor is always
        ' restored.
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' 桁数データ取得処理
    ''' </summary>
    Private Function 桁数データ取得(ByVal int台帳ＤＢ番号 As Integer) As Boolean

        ' Starts False and is replaced by each call's result.
        Dim blnRet As Boolean = False

        ' Each later load runs only while the previous ones succeeded. The first failure stops the
        ' chain and leaves the remaining mint fields at their earlier values. The 投票区 and 町丁字コード
        ' counts are not used for MaxLength; 台帳更新 uses them as padding widths.
        blnRet = Me.桁数データ取得SUB(int台帳ＤＢ番号, C選挙人台帳管理.投票区, Me.mint登録桁数_投票区)
        If blnRet = True Then blnRet = Me.桁数データ取得SUB(int台帳ＤＢ番号, C選挙人台帳管理.簿冊番号, Me.mint登録桁数_簿冊番号) '簿冊番号
        If blnRet = True Then blnRet = Me.桁数データ取得SUB(int台帳ＤＢ番号, C選挙人台帳管理.頁番号, Me.mint登録桁数_頁番号) '頁番号
        If blnRet = True Then blnRet = Me.桁数データ取得SUB(int台帳ＤＢ番号, C選挙人台帳管理.行番号, Me.mint登録桁数_行番号) '行番号
        If blnRet = True Then blnRet = Me.桁数データ取得SUB(int台帳ＤＢ番号, C選挙人台帳管理.個人番号, Me.mint登録桁数_個人番号) '個人番号
        If blnRet = True Then blnRet = Me.桁数データ取得SUB(int台帳ＤＢ番号, C選挙人台帳管理.町丁字コード, Me.mint登録桁数_町丁字コード) '町丁字コード
        If blnRet = True Then blnRet = Me.桁数データ取得SUB(int台帳ＤＢ番号, C選挙人台帳管理.現住所_番地, Me.mint登録桁数_現住所_番地) '現在住所_番地
        If blnRet = True Then blnRet = Me.桁数データ取得SUB(int台帳ＤＢ番号, C選挙人台帳管理.現住所_号, Me.mint登録桁数_現住所_号) '現在住所_号
        If blnRet = True Then blnRet = Me.桁数データ取得SUB(int台帳ＤＢ番号, C選挙人台帳管理.現住所_枝番, Me.mint登録桁数_現住所_枝番) '現在住所_枝番
        Return blnRet

    End Function

    ''' <summary>
    ''' 桁数取得処理
    ''' </summary>
    Private Function 桁数データ取得SUB(ByVal int台帳ＤＢ番号 As Integer, ByVal str列ID As String, ByRef int桁数 As Integer) As Boolean

        Dim blnRet As Boolean = False
        Dim strMSG As String = ""

        With Me.mobj選挙人台帳管理
            ' int桁数 is ByRef here as well, so the count is written straight into the caller's mint
            ' field.
            blnRet = .台帳データ項目別桁数取得(int台帳ＤＢ番号, str列ID, int桁数)
            If blnRet = False Then
                strMSG = "桁数情報の取得でエラーが発生しました。"
                ' On failure the manager's error detail is merged into the message and shown at
                ' once, so the caller only needs the Boolean.
                strMSG = メッセージ編集(strMSG, .エラー内容)
                Call メッセージ表示_エラー(strMSG, "")
            End If

        End With

        Return blnRet

    End Function

    ''' <summary>
    ''' 項目名設定処理
    ''' </summary>
    Private Function 項目名データ取得(ByVal str台帳ＤＢ名 As String, _
                                    ByVal str管理区分 As String, _
                                    ByVal str管理区分詳細 As String, _
                                    ByRef objCBO As ComboBox _
                                    ) As Boolean
        '========================================================
        '機能      : 項目名を設定する
        '
        '返り値    : True  = 正常終了
        '
        '--------------------------------------------------------
        '作成      : 2008/03/05
        '========================================================
        Dim objC項目名管理 As New C項目名管理
        Dim strメッセージ As String = ""

        Dim objCBOItem As Cコンボアイテム          'コンボボックスカスタムクラス
        Dim intLoop As Integer

        項目名データ取得 = False

        With objC項目名管理
            .対象ＤＢ名 = str台帳ＤＢ名
            ' The search is narrowed by category and detail code. On failure the error is shown
            ' and the function returns its initial False.
            If Not .項目名検索(str管理区分, str管理区分詳細) Then
                strメッセージ = "項目名情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Call メッセージ表示_エラー(strメッセージ, "")
                Exit Function
            End If

            項目名データ取得 = True

            ' The combo is filled only after the search succeeded, and the result is already set
            ' to True.
            objCBOItem = New Cコンボアイテム
            ' A blank first entry makes index 0 mean "nothing chosen". The validation checks rely
            ' on SelectedIndex < 1 for that reason.
            objCBOItem.アイテム追加("", "")
            For intLoop = 0 To .項目名件数 - 1
                With objC項目名管理(intLoop)
                    ' Each row is shown as key, full-width colon, then translation, with the key
                    ' as the value. For example, key "01" with translation "A" shows "01：A" and
                    ' carries the value "01".
                    objCBOItem.アイテム追加(.キー１ + "：" + .翻訳１, .キー１)
                End With

            Next
            ' BeginUpdate/EndUpdate hold back redrawing while the items are replaced. Setting
            ' SelectedIndex to -1 leaves the combo with no selection after loading.
            objCBO.BeginUpdate()        'コンボボックスの更新処理開始
            objCBOItem.コンボ設定(objCBO)
            objCBOItem = Nothing
            objCBO.SelectedIndex = -1   'コンボボックスの選択を解除
            objCBO.EndUpdate()          'コンボボックスの更新処理終了

        End With

    End Function

    Private Sub cmd条件クリア_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd条件クリア.Click

        ' The argument False is passed here, while the delete path passes True after a successful
        ' delete.
        Call 画面クリア(False)        '入力項目・選択項目のクリア処理

    End Sub

    ''' <summary>
    ''' 削除ボタン押下処理
    ''' </summary>
    Private Sub cmd削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd削除.Click
        Dim str処理結果 As String = ""

        ' The same variable holds, in turn, the confirmation text, the error text filled ByRef by
        ' 台帳削除, and the success text.
        str処理結果 = "この名簿を削除します。よろしいですか？"

        ' Declining the prompt skips the delete. After the prompt, whatever the answer or outcome,
        ' 削除機能ＯＦＦ is called.
        If メッセージ表示_確認(str処理結果, "") = True Then
            If Me.台帳削除(str処理結果) = True Then
                str処理結果 = "名簿を削除しました。"
                Call メッセージ表示_情報(str処理結果, "")
                画面クリア(True)
            Else
                Call メッセージ表示_エラー(str処理結果, "")
            End If

        End If

        削除機能ＯＦＦ()

    End Sub

    ''' <summary>
    ''' 名簿データ更新処理
    ''' </summary>
    Private Sub cmd更新_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd更新.Click

        Dim str処理結果 As String = ""

        '入力チェック
        If Not 入力チェック(str処理結果) Then
            Call メッセージ表示_エラー(str処理結果, "")
            Exit Sub
        End If

        ' The same button either adds or updates, depending on mbln追加登録.
        If mbln追加登録 = True Then
            str処理結果 = "この名簿に登録します。よろしいですか？"
        Else
            str処理結果 = "この名簿を更新します。よろしいですか？"
        End If

        If メッセージ表示_確認(str処理結果, "") = True Then
            If 台帳更新(mbln追加登録, str処理結果) = True Then
                If mbln追加登録 = True Then
                    str処理結果 = "名簿を登録しました。"
                    ' After a successful add the form switches to update mode and relabels the
                    ' button, so the next click updates the record just added.
                    mbln追加登録 = False
                    Me.cmd更新.Text = "更新"
                Else
                    str処理結果 = "名簿を更新しました。"
                End If
                Call メッセージ表示_情報(str処理結果, "")
            Else
                Call メッセージ表示_エラー(str処理結果, "")
            End If

        End If

    End Sub

    ''' <summary>
    ''' データ削除処理
    ''' </summary>
    Private Function 台帳削除(ByRef strメッセージ As String) As Boolean

        台帳削除 = True

        Dim stc更新用データ As C選挙人台帳管理.st選挙人台帳
        Dim strＳＱＬ文 As String = ""

        Cursor = Cursors.WaitCursor
        With mobj選挙人台帳管理
            ' The record to delete is chosen by the ledger number from the registration-date combo
            ' and the trimmed 個人番号.
            If Not .選挙人台帳削除(CInt(cbo名簿登録日.SelectedValue.ToString), txt個人番号.Text.Trim) Then
                strメッセージ = "データの削除でエラーが発生しました。"
                ' The manager's error detail is appended in parentheses on a new line, and False
                ' is returned for the caller to display.
                strメッセージ = strメッセージ + vbCrLf + "(" + .エラー内容 + ")"
                台帳削除 = False
            End If

        End With
        Cursor = Cursors.Default

    End Function

    ''' <summary>
    ''' Builds a st選挙人台帳 from the screen, then calls either the correction-registration or the
    ''' update method. Any failure leaves a message in strメッセージ and returns False.
    ''' </summary>
    Private Function 台帳更新(ByVal bln追加登録 As Boolean, ByRef strメッセージ As String) As Boolean

        台帳更新 = True

        Dim stc更新用データ As C選挙人台帳管理.st選挙人台帳
        Dim str町丁字コード As String = ""

        '追加登録の場合は基準日を設定（画面で入力されていない項目）
        If bln追加登録 = True Then
            '名簿登録日の前日を台帳基準日としてセット（ＤＢ形式）
            stc更新用データ.台帳基準日 = ＤＢ形式日付(CDate(cbo名簿登録日.Text).AddDays(-1).ToString)
        End If
        '補正登録の場合は補正項目（投票区・簿冊・頁・行）を設定（画面で入力されていない項目）
        If mbln補正登録 = True Then
            ' These four fields are filled only in correction mode and otherwise keep their
            ' structure defaults. The 投票区 code goes through 桁合わせ with '0' and the width from
            ' mint登録桁数_投票区.
            stc更新用データ.投票区 = 桁合わせ(Me.cbo投票区.SelectedValue.ToString, mint登録桁数_投票区, "0"c)
            stc更新用データ.簿冊番号 = Me.txt簿冊.Text.Trim
            stc更新用データ.頁番号 = Me.txt頁.Text.Trim
            stc更新用データ.行番号 = Me.txt行.Text.Trim
        End If
        ' The edit date is always today, formatted through ＤＢ形式日付.
        stc更新用データ.修正日 = ＤＢ形式日付(Today.ToString("yyyy/MM/dd"))            '修正日：現在日付
        stc更新用データ.個人番号 = Me.txt個人番号.Text.Trim               '個人番号

        stc更新用データ.カナ氏名 = Me.txt氏名カナ.Text.Trim                     'カナ氏名
        stc更新用データ.漢字氏名 = Me.txt氏名漢字.Text.Trim                     '漢字氏名

        ' If neither option is checked, 性別 stays unset. 入力チェック does not let the update proceed in
        ' that case.
        If Me.opt性別_男.Checked = True Then
            stc更新用データ.性別 = "1"            '性別：男
        ElseIf Me.opt性別_女.Checked = True Then
            stc更新用データ.性別 = "2"            '性別：女
        End If

        stc更新用データ.生年月日 = ＤＢ形式日付(Me.txt生年月日.Text)            '生年月日
        '町丁目の変更がなければ現在設定値の「町丁字コード」を取得して更新用データに設定する。
        '（変更なしで更新すると、外字を取り込んだ名簿データにおいて存在しない地番が表示される、「町丁目」の項目も消える）
        str町丁字コード = mstr町丁字コード           '現在設定値の「町丁字コード」を取得
        ' A blank district selection keeps the code held in mstr町丁字コード. Any chosen item replaces
        ' it. Either value is then padded with '0' to the 町丁字コード digit count.
        If コンボ値(Me.cbo町丁目, "") <> "" Then
            str町丁字コード = Me.cbo町丁目.SelectedValue.ToString '画面設定されている「町丁目」を取得
        End If
        stc更新用データ.町丁字コード = 桁合わせ(str町丁字コード, Me.mint登録桁数_町丁字コード, "0"c)             '町丁目
        ' The two postal-code boxes are trimmed and joined into one string, so an empty box adds
        ' nothing.
        stc更新用データ.現住所郵便番号 = Me.txt現住所郵便番号１.Text.Trim + Me.txt現住所郵便番号２.Text.Trim               '現住所郵便番号
        stc更新用データ.現住所１ = Me.txt現住所１.Text.Trim            '現住所１
        stc更新用データ.現住所２ = Me.txt現住所２.Text.Trim            '現住所２
        stc更新用データ.現住所_番地 = Me.txt現住所番地.Text.Trim
        stc更新用データ.現住所_号 = Me.txt現住所号.Text.Trim
        stc更新用データ.現住所_枝番 = Me.txt現住所枝番.Text.Trim
        stc更新用データ.属性 = コンボ値(Me.cbo選挙人属性, "")            '属性
        stc更新用データ.続柄コード = コンボ値(Me.cbo続柄, "")            '続柄コード
        stc更新用データ.自治体コード = Me.txt自治体コード.Text.Trim           '自治体コード
        ' IIf returns Object, so ToString turns it into "1" for a checked box or "" otherwise.
        stc更新用データ.初回登録フラグ = IIf(Me.chk新有権者.Checked = True, "1", "").ToString   '初回登録フラグ
        stc更新用データ.世帯コード = Me.txt世帯コード.Text.Trim                '世帯コード
        stc更新用データ.IsＤＶ = Me.chkDV.Checked                    'ＤＶはチェック
        stc更新用データ.転入届出日 = ＤＢ形式日付(Me.txt転入届出日.Text)          '転入届出日
        stc更新用データ.転出異動事由 = コンボ値(Me.cbo転出異動事由, "")            '転出異動事由
        stc更新用データ.選管異動事由１ = コンボ値(Me.cbo選管異動事由１, "")            '選管異動事由１
        stc更新用データ.選管異動事由２ = コンボ値(Me.cbo選管異動事由２, "")            '選管異動事由２
        stc更新用データ.住基異動事由 = コンボ値(Me.cbo住基異動事由, "")           '住基異動事由
        stc更新用データ.転出異動日 = ＤＢ形式日付(Me.txt転出異動日.Text)          '転出異動日
        stc更新用データ.選管異動日１ = ＤＢ形式日付(Me.txt選管異動日１.Text)          '選管異動日１
        stc更新用データ.選管異動日２ = ＤＢ形式日付(Me.txt選管異動日２.Text)          '選管異動日２
        stc更新用データ.住基異動日 = ＤＢ形式日付(Me.txt住基異動日.Text)          '住基異動日
        stc更新用データ.異動先自治体コード = Me.txt異動先自治体コード.Text.Trim          '異動先自治体コード
        stc更新用データ.異動先郵便番号 = Me.txt異動先住所郵便番号１.Text.Trim + Me.txt異動先住所郵便番号２.Text.Trim              '異動先郵便番号
        stc更新用データ.異動先住所１ = Me.txt異動先住所１.Text.Trim          '異動先住所１
        stc更新用データ.異動先住所２ = Me.txt異動先住所２.Text.Trim          '異動先住所２

        Cursor = Cursors.WaitCursor
        With mobj選挙人台帳管理
            ' The add path also passes the 簿冊, 頁 and 行 digit counts to 選挙人台帳補正登録. The update path
            ' passes only the ledger number and the record.
            If bln追加登録 = True Then
                If Not .選挙人台帳補正登録(CInt(cbo名簿登録日.SelectedValue.ToString), _
                                           Me.mint登録桁数_簿冊番号, _
                                           Me.mint登録桁数_頁番号, _
                                           Me.mint登録桁数_行番号, _
                                           stc更新用データ) Then
                    strメッセージ = "データの補正登録でエラーが発生しました。"
                    strメッセージ = strメッセージ + vbCrLf + "(" + .エラー内容 + ")"
                    台帳更新 = False
                End If
            Else
                If Not .選挙人台帳更新(CInt(cbo名簿登録日.SelectedValue.ToString), _
                                       stc更新用データ) Then
                    strメッセージ = "データの更新でエラーが発生しました。"
                    strメッセージ = strメッセージ + vbCrLf + "(" + .エラー内容 + ")"
                    台帳更新 = False
                End If

            End If

        End With
        Cursor = Cursors.Default

    End Function

    ''' <summary>
    ''' Every field is checked, even after an error, so all problems are reported together. Messages
    ''' build up in field order, failing controls are coloured, and ctrFocus records the first
    ''' failing control. A False result always means ctrFocus was set.
    ''' </summary>
    Private Function 入力チェック(ByRef strメッセージ As String) As Boolean
        '入力チェック
        Dim ctrFocus As System.Windows.Forms.Control = Nothing
        Dim blnRet As Boolean = True
        ' Makes the numbers-only postal message appear once across all four postal boxes, while
        ' each bad box is still coloured.
        Dim blnホリゾン As Boolean = False
        ' Cleared when 投票区, 簿冊, 頁 or 行 fails. The duplicate check needs all four, so it is skipped
        ' then.
        Dim blnFlg As Boolean = True '簿冊・頁・行の重複チェックを実行するかどうか判断するフラグ
        Dim strBeforeMessage As String = "2"
        Dim blnError1 As Boolean    '簿冊、頁、行入力チェック時のエラー処理で使用

        strメッセージ = ""

        With Me.cbo投票区
            .BackColor = Me.正常背景色
            ' SelectedIndex < 1 covers both no selection (-1) and the blank first item (0).
            If .SelectedIndex < 1 Then
                .BackColor = Me.エラー背景色
                strメッセージ = strメッセージ + "システムに登録されている投票区を入力してください。" + vbCrLf
                If ctrFocus Is Nothing Then
                    ctrFocus = Me.cbo投票区
                End If
                blnFlg = False
            End If

        End With

        With Me.txt簿冊
            If .Enabled = True Then
                ' SetBackColor resets the colour before the check: white when enabled, Color.Empty
                ' when disabled. Disabled boxes are not checked at all.
                Me.SetBackColor(txt簿冊)
                If .Text.Trim = "" Then
                    strメッセージ = strメッセージ + "簿冊を入力してください。" + vbCrLf
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = Me.txt簿冊
                    End If
                    blnFlg = False
                End If
            End If

        End With

        With Me.txt頁
            If .Enabled = True Then
                Me.SetBackColor(txt頁)
                If .Text.Trim = "" Then
                    strメッセージ = strメッセージ + "頁を入力してください。" + vbCrLf
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = Me.txt頁
                    End If
                    blnFlg = False
                End If
            End If

        End With

        With Me.txt行
            If .Enabled = True Then
                Me.SetBackColor(txt行)
                If .Text.Trim = "" Then
                    strメッセージ = strメッセージ + "行を入力してください。" + vbCrLf
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = Me.txt行
                    End If
                    blnFlg = False
                End If

                ' The duplicate check sits inside txt行's Enabled block, so it runs only while the
                ' row box is enabled.
                blnError1 = False
                If blnFlg = True Then
                    ' 簿冊、頁、行入力チェック
                    If 簿冊頁行重複チェック(CInt(Me.cbo名簿登録日.SelectedValue.ToString), blnError1, strBeforeMessage) = False Then
                        strメッセージ = strメッセージ + strBeforeMessage + vbCrLf
                        blnError1 = True
                    Else
                        If blnError1 = True Then
                            strメッセージ = strメッセージ + "入力された簿冊・頁・行の名簿が登録済みです。" + vbCrLf
                        End If

                    End If
                    If blnError1 = True Then
                        '行入力欄のIMEモード制御処理の関係で行番号の入力欄が操作不能の場合があるため
                        'Enabledのチェックを行っている
                        If Me.txt簿冊.Enabled = True Then
                            Me.txt簿冊.BackColor = Me.エラー背景色
                            If ctrFocus Is Nothing Then ctrFocus = Me.txt簿冊
                        End If
                        ' 頁 is coloured and used as the fallback focus without an Enabled check,
                        ' so ctrFocus is set whenever blnError1 is True.
                        Me.txt頁.BackColor = Me.エラー背景色
                        If ctrFocus Is Nothing Then ctrFocus = Me.txt頁
                        Me.txt行.BackColor = Me.エラー背景色
                    End If
                End If
            End If

        End With

        With Me.txt氏名カナ
            SetBackColor(txt氏名カナ)
            If .Text.Trim = "" Then
                strメッセージ = strメッセージ + "カナ氏名を入力してください。" + vbCrLf
                .BackColor = Me.エラー背景色
                If ctrFocus Is Nothing Then
                    ctrFocus = Me.txt氏名カナ
                End If
            End If

        End With

        With Me.txt氏名漢字
            SetBackColor(txt氏名漢字)
            If .Text.Trim = "" Then
                strメッセージ = strメッセージ + "漢字氏名を入力してください。" + vbCrLf
                .BackColor = Me.エラー背景色
                If ctrFocus Is Nothing Then
                    ctrFocus = Me.txt氏名漢字
                End If
            End If

        End With

        With Me.txt生年月日
            SetBackColor(txt生年月日)
            If .Text.Trim = "" Then
                strメッセージ = strメッセージ + "生年月日を入力してください。" + vbCrLf
                .BackColor = Me.エラー背景色
                If ctrFocus Is Nothing Then
                    ctrFocus = Me.txt生年月日
                End If
            Else
                ' A non-empty birth date must also pass IsDate.
                If IsDate(.Text) = False Then
                    strメッセージ = strメッセージ + "生年月日に正しい日付を入力してください。" + vbCrLf
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = Me.txt生年月日
                    End If
                End If
            End If
        End With

        ' The radio buttons are reset to the form colour because SetBackColor only accepts
        ' TextBox.
        Me.opt性別_男.BackColor = Me.BackColor
        Me.opt性別_女.BackColor = Me.BackColor
        If Me.opt性別_男.Checked = False AndAlso _
           Me.opt性別_女.Checked = False Then
            strメッセージ = strメッセージ + "性別を入力してください。" + vbCrLf
            Me.opt性別_男.BackColor = Me.エラー背景色
            Me.opt性別_女.BackColor = Me.エラー背景色
            If ctrFocus Is Nothing Then
                ctrFocus = Me.opt性別_男
            End If
        End If

        With Me.cbo続柄
            .BackColor = Me.正常背景色
            ' Optional combos may be left blank, but typed text that matches no listed item
            ' (SelectedIndex 0 or -1) is an error.
            If .Text.Trim = "" Then
            ElseIf .SelectedIndex < 1 Then
                .BackColor = Me.エラー背景色
                strメッセージ = strメッセージ + "システムに登録されている続柄を入力してください。" + vbCrLf
                If ctrFocus Is Nothing Then
                    ctrFocus = Me.cbo続柄
                End If
            End If

        End With

        With Me.cbo町丁目
            .BackColor = Me.正常背景色
            If .Text.Trim = "" Then
            ElseIf .SelectedIndex < 1 Then
                .BackColor = Me.エラー背景色
                strメッセージ = strメッセージ + "システムに登録されている町丁目を入力してください。" + vbCrLf
                If ctrFocus Is Nothing Then
                    ctrFocus = Me.cbo町丁目
                End If
            End If

        End With

        With Me.txt現住所郵便番号１
            SetBackColor(txt現住所郵便番号１)
            If .Text.Trim = "" Then
            Else
                ' Blank postal boxes pass. Any non-digit character fails, and only the first
                ' failing box adds the message.
                If Not Is数字のみ(.Text) Then
                    If blnホリゾン = False Then
                        strメッセージ = strメッセージ + "郵便番号には数字のみを入力してください。" + vbCrLf
                    End If
                    blnホリゾン = True
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = Me.txt現住所郵便番号１
                    End If
                End If

            End If

        End With
        With Me.txt現住所郵便番号２
            SetBackColor(txt現住所郵便番号２)
            If .Text.Trim = "" Then
            Else
                If Not Is数字のみ(.Text) Then
                    If blnホリゾン = False Then
                        strメッセージ = strメッセージ + "郵便番号には数字のみを入力してください。" + vbCrLf
                    End If
                    blnホリゾン = True
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = Me.txt現住所郵便番号２
                    End If
                End If

            End If

        End With

        With Me.txt転入届出日
            SetBackColor(txt転入届出日)
            If .Text.Trim = "" Then
            Else
                If IsDate(.Text) = False Then
                    strメッセージ = strメッセージ + "転入届出日に正しい日付を入力してください。" + vbCrLf
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = Me.txt転入届出日
                    End If
                End If
            End If

        End With

        With Me.cbo選挙人属性
            .BackColor = Me.正常背景色
            If .Text.Trim = "" Then
            ElseIf .SelectedIndex < 1 Then
                .BackColor = Me.エラー背景色
                strメッセージ = strメッセージ + "システムに登録されている選挙人属性を入力してください。" + vbCrLf
                If ctrFocus Is Nothing Then
                    ctrFocus = Me.cbo選挙人属性
                End If
            End If

        End With

        ' The four reason/date pairs are checked by the same rule, and all share the message text
        ' and focus tracking.
        Call 異動事由入力チェック("転出異動事由", _
                                  Me.cbo転出異動事由, _
                                  Me.txt転出異動日, _
                                  strメッセージ, _
                                  ctrFocus)


        Call 異動事由入力チェック("選管異動事由１", _
                                  Me.cbo選管異動事由１, _
                                  Me.txt選管異動日１, _
                                  strメッセージ, _
                                  ctrFocus)

        Call 異動事由入力チェック("選管異動事由２", _
                                  Me.cbo選管異動事由２, _
                                  Me.txt選管異動日２, _
                                  strメッセージ, _
                                  ctrFocus)

        Call 異動事由入力チェック("住基異動事由", _
                                  Me.cbo住基異動事由, _
                                  Me.txt住基異動日, _
                                  strメッセージ, _
                                  ctrFocus)


        With Me.txt異動先住所郵便番号１
            SetBackColor(txt異動先住所郵便番号１)
            If .Text.Trim = "" Then
            Else
                If Not Is数字のみ(.Text) Then
                    If blnホリゾン = False Then
                        strメッセージ = strメッセージ + "郵便番号には数字のみを入力してください。" + vbCrLf
                    End If
                    blnホリゾン = True
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = Me.txt異動先住所郵便番号１
                    End If
                End If
            End If

        End With

        With Me.txt異動先住所郵便番号２
            SetBackColor(txt異動先住所郵便番号２)
            If .Text.Trim = "" Then
            Else
                If Not Is数字のみ(.Text) Then
                    If blnホリゾン = False Then
                        strメッセージ = strメッセージ + "郵便番号には数字のみを入力してください。" + vbCrLf
                    End If
                    blnホリゾン = True
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = Me.txt異動先住所郵便番号２
                    End If
                End If
            End If

        End With

        ' Only the first failing control gets focus, which is the earliest field in the check
        ' order.
        If IsNothing(ctrFocus) = False Then
            blnRet = False
            ctrFocus.Focus()
            ' Focus is moved first and 男 is then unchecked, so landing on the option does not
            ' leave it selected as the answer.
            If ctrFocus Is Me.opt性別_男 Then
                Me.opt性別_男.Checked = False
            End If
        End If

        Return blnRet

    End Function

    ''' <summary>
    ''' 異動事由入力チェック処理
    ''' </summary>
    Private Sub 異動事由入力チェック(ByVal str異動事由名 As String, _
                                    ByRef cbo異動事由 As ComboBox, _
                                    ByRef txt異動日 As TextBox, _
                                    ByRef strメッセージ As String, _
                                    ByRef ctrFocus As System.Windows.Forms.Control _
                                    )

        ' A blank reason is an error only when its date is filled and valid. A filled reason must
        ' be a listed item. For example, a valid date with no reason adds one message, while "abc"
        ' as the date with no reason adds only the date message below.
        With cbo異動事由
            .BackColor = Me.正常背景色
            If .Text.Trim = "" Then
                If txt異動日.Text.Trim <> "" Then
                    If IsDate(txt異動日.Text) = True Then
                        strメッセージ = strメッセージ + str異動事由名 + "を登録する場合は異動事由も入力してください。" + vbCrLf
                        .BackColor = Me.エラー背景色
                        If ctrFocus Is Nothing Then
                            ctrFocus = cbo異動事由
                        End If
                    End If
                End If
            Else
                If .SelectedIndex < 1 Then
                    .BackColor = Me.エラー背景色
                    strメッセージ = strメッセージ + "システムに登録されている" + str異動事由名 + "を入力してください。" + vbCrLf
                    If ctrFocus Is Nothing Then
                        ctrFocus = cbo異動事由
                    End If
                End If
            End If
        End With

        ' The date is checked on its own, so a bad date is reported even when the reason is valid.
        Call SetBackColor(txt異動日)
        With txt異動日
            If .Text.Trim.Length <> 0 Then
                If IsDate(.Text) = False Then
                    strメッセージ = strメッセージ + str異動事由名 + "の異動日に正しい日付を入力してください。" + vbCrLf
                    .BackColor = Me.エラー背景色
                    If ctrFocus Is Nothing Then
                        ctrFocus = txt異動日
                    End If
                End If
            End If
        End With

    End Sub


    ''' <summary>
    ''' Resets a text box before validation: disabled boxes get Color.Empty, enabled ones get white.
    ''' </summary>
    Private Function SetBackColor(ByRef objText As TextBox) As Color
        With objText
            If .Enabled = False Then
                .BackColor = Color.Empty
            Else
                .BackColor = Color.White
            End If
        End With
    End Function

End Class
