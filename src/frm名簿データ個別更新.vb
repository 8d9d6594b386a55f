Partial Public Class frm名簿データ個別更新
    Inherits frmベース

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Holding Ctrl swaps 更新 for 削除. This happens only while 更新 is enabled and visible, and only
    ''' for a displayed record that is flagged 補正登録 and is not a record being newly added.
    ''' </summary>
    Private Sub frm名簿データ個別更新_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.ControlKey Then
            With cmd更新
                If .Enabled And .Visible = True Then
                    If Not mbln追加登録 And mbln補正登録 Then
                        .Visible = False
                        cmd削除.Visible = True
                    End If
                End If
            End With
        End If

    End Sub

    Private Sub frm名簿データ個別更新_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp

        If e.KeyCode = Keys.ControlKey Then
            Call 削除機能ＯＦＦ()
        End If

    End Sub

    ''' <summary>
    ''' The method acts only when 削除 is showing. A Ctrl release with no earlier swap therefore
    ''' changes nothing.
    ''' </summary>
    Private Sub 削除機能ＯＦＦ()

        With cmd削除
            If .Visible Then
                .Visible = False
                cmd更新.Visible = True
            End If
        End With

    End Sub

#Region "｟フォームロード／画面表示｠"

    Private mobj選挙人台帳管理 As C選挙人台帳管理
    ''' <summary>
    ''' This flag makes the one-time loading in Shown run only once.
    ''' </summary>
    Private mbln初回Shown済 As Boolean = False
    ''' <summary>
    ''' Set from 簿冊番号使用有無取得. It decides whether txt簿冊 can be edited, and whether a new 補正登録 record
    ''' gets a default 簿冊番号.
    ''' </summary>
    Private mbln簿冊番号使用 As Boolean = False
    ''' <summary>
    ''' True only after a search found nothing and the user chose to add a 補正登録 record. 照合 resets it
    ''' at the start of every search.
    ''' </summary>
    Private mbln追加登録 As Boolean = False
    ''' <summary>
    ''' Copied from the displayed record's Is補正登録 in 名簿データ表示. It is read by the Ctrl key swap.
    ''' </summary>
    Private mbln補正登録 As Boolean = False
    Private mstr町丁字コード As String = ""

    Private Sub frm名簿データ個別更新_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        mobj選挙人台帳管理 = New C選挙人台帳管理
        ' 削除 is placed exactly over 更新, so the Ctrl swap looks like a single button changing.
        cmd削除.Left = cmd更新.Left

        画面クリア()

    End Sub

    Private Sub frm名簿データ個別更新_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        If Not mbln初回Shown済 Then
            mbln初回Shown済 = True

            ' Refresh paints the form before the database calls that follow.
            Refresh()

            ' The date list stays disabled while loading. It is re-enabled together with cmd照合
            ' only when both the registration list and the 簿冊番号 setting load successfully.
            cbo名簿登録日.Enabled = False

            If 名簿登録状況設定() Then

                If 簿冊番号使用有無取得(mbln簿冊番号使用) Then

                    画面クリア()

                    cmd照合.Enabled = True
                    cbo名簿登録日.Enabled = True
                    ' 名簿登録状況設定 left the list with no selection, so the first registration date is
                    ' selected here.
                    cbo名簿登録日.SelectedIndex = 0

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' When bln条件以外 is True, the search inputs (投票区, 簿冊, 頁, 行, 個人番号, 氏名, 生年月日, 性別) keep their
    ''' values and everything else is cleared; 再照合 uses this. Background colours are reset in either
    ''' case.
    ''' </summary>
    Private Sub 画面クリア(Optional bln条件以外 As Boolean = False)

        モード表示(処理状態enum.初期表示)

        cmd照合.Text = "照合"

        cbo投票区.Enabled = True

        If mbln簿冊番号使用 Then
            txt簿冊.Enabled = True
        Else
            txt簿冊.Enabled = False
        End If

        txt頁.Enabled = True
        txt行.Enabled = True
        txt個人番号.Enabled = True

        Me.ActiveControl = txt個人番号

        pnlその他１.Enabled = False
        pnl住所.Enabled = False
        pnlその他２.Enabled = False
        pnl異動事由.Enabled = False
        pnl異動先.Enabled = False

        cmd更新.Enabled = False
        cmd更新.Text = "更新"

        cmd条件クリア.Enabled = True

        Call クリアコンボ(cbo投票区, Not bln条件以外)

        ' A disabled txt簿冊 is always cleared, even when the other search inputs are kept.
        Call クリアテキスト(txt簿冊, IIf(txt簿冊.Enabled, Not bln条件以外, True))
        Call クリアテキスト(txt頁, Not bln条件以外)
        Call クリアテキスト(txt行, Not bln条件以外)
        Call クリアテキスト(txt個人番号, Not bln条件以外)

        Call クリアテキスト(txt氏名カナ, Not bln条件以外)
        Call クリアテキスト(txt氏名漢字, Not bln条件以外)

        Call クリアテキスト(txt生年月日, Not bln条件以外)
        lbl年齢.Text = ""

        If Not bln条件以外 Then
            opt性別_男.Checked = False
            opt性別_女.Checked = False
        End If
        opt性別_男.BackColor = Me.BackColor
        opt性別_女.BackColor = Me.BackColor

        Call クリアテキスト(txt自治体コード)
        Call クリアテキスト(txt現住所郵便番号１)
        Call クリアテキスト(txt現住所郵便番号２)

        Call クリアテキスト(txt現住所１)
        Call クリアテキスト(txt現住所２)

        Call クリアテキスト(txt現住所番地)
        Call クリアテキスト(txt現住所号)
        Call クリアテキスト(txt現住所枝番)

        Call クリアテキスト(txt転入届出日)
        Call クリアテキスト(txt世帯コード)

        Call クリアテキスト(txt転出異動日)
        Call クリアテキスト(txt選管異動日１)
        Call クリアテキスト(txt選管異動日２)
        Call クリアテキスト(txt住基異動日)

        Call クリアテキスト(txt異動先住所郵便番号１)
        Call クリアテキスト(txt異動先住所郵便番号２)
        Call クリアテキスト(txt異動先自治体コード)

        Call クリアテキスト(txt異動先住所１)
        Call クリアテキスト(txt異動先住所２)

        chkDV.Checked = False
        chk新有権者.Checked = False

        Call クリアコンボ(cbo選挙人属性)
        Call クリアコンボ(cbo続柄)

        Call クリアコンボ(cbo町丁目)

        Call クリアコンボ(cbo転出異動事由)
        Call クリアコンボ(cbo選管異動事由１)
        Call クリアコンボ(cbo選管異動事由２)
        Call クリアコンボ(cbo住基異動事由)

        cbo名簿登録日.Enabled = True

    End Sub

    Private Sub クリアテキスト(ByRef objTXT As TextBox, Optional blnデータクリア As Boolean = True)

        With objTXT
            If blnデータクリア Then .Text = ""
        End With
        ' The background colour is reset even when the text is kept.
        SetBackColor(objTXT)

    End Sub

    Private Sub クリアコンボ(ByRef objCBO As ComboBox, Optional blnデータクリア As Boolean = True)

        With objCBO
            If blnデータクリア Then
                .Text = ""
                .SelectedIndex = -1
            End If
            .BackColor = 正常背景色
        End With

    End Sub

    ''' <summary>
    ''' Returns False either when the fetch fails (an error message is shown) or when no
    ''' registration exists (an information message is shown). Either result stops Shown from
    ''' enabling 照合.
    ''' </summary>
    Private Function 名簿登録状況設定() As Boolean

        Dim blnReturnValue As Boolean = False

        With mobj選挙人台帳管理

            Dim strMessage As String = ""
            Dim arrst状況 As C選挙人台帳管理.st名簿登録状況() = Nothing
            Dim obj As Cコンボアイテム
            Dim ii As Integer

            Call cbo名簿登録日.Items.Clear()

            blnReturnValue = .名簿登録状況取得(arrst状況)

            If Not blnReturnValue Then
                strMessage = "名簿登録状況情報の取得でエラーが発生しました。"
                strMessage = メッセージ編集(strMessage, .エラー内容)
                Call メッセージ表示_エラー(strMessage)
            End If

            If blnReturnValue Then

                With arrst状況

                    If .Length = 0 Then

                        strMessage = "名簿が登録されていません。"
                        Call メッセージ表示_情報(strMessage)

                        blnReturnValue = False

                    Else

                        obj = New Cコンボアイテム()

                        For ii = 0 To arrst状況.Length - 1
                            ' The visible text is the registration date in Japanese era form. The
                            ' value is 連番, which cmd照合_Click later reads through SelectedValue as
                            ' the ledger DB number.
                            Call obj.アイテム追加(C日付.和暦変換(arrst状況(ii).名簿登録日, "gy年M月d日"),
                                              arrst状況(ii).連番)
                        Next
                        Call obj.コンボ設定(cbo名簿登録日)
                        obj = Nothing

                        cbo名簿登録日.SelectedIndex = -1

                    End If

                End With

            End If

        End With

        Return blnReturnValue

    End Function

    Private Sub cmd戻る_Click(sender As Object, e As EventArgs) Handles cmd戻る.Click
        Call Me.Close()
    End Sub

    Private Sub 入力値行選択(ByRef cbo As System.Windows.Forms.ComboBox)

        Dim blnHit As Boolean = False
        Dim ii As Integer
        Dim st As Cコンボアイテム.stItem
        Dim str入力値 As String

        ' The typed text is trimmed and its leading zeros are removed. It is then compared against
        ' each item's Text and Value, handled the same way, and the first match is selected. For
        ' example, typing "007" selects an item whose value is "7". If nothing matches, the
        ' selection is cleared to -1.
        str入力値 = 先頭除去(cbo.Text.Trim, "0")

        For ii = 0 To cbo.Items.Count - 1

            st = cbo.Items(ii)

            If 先頭除去(st.Text.ToString.Trim, "0") = str入力値 OrElse
                先頭除去(st.Value.ToString, "0") = str入力値 Then
                With cbo
                    .SelectedIndex = ii
                End With
                blnHit = True
                Exit For
            End If

        Next

        If Not blnHit Then
            cbo.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Removes the prefix repeatedly. For example, ("0070", "0") gives "70", and ("000", "0") gives
    ''' "".
    ''' </summary>
    Private Function 先頭除去(strString As String, strRemoveChar As String) As String

        Do While strString.StartsWith(strRemoveChar)
            If strString.Length = 0 Then
                Exit Do
            End If
            strString = strString.Substring(strRemoveChar.Length)
        Loop

        Return strString

    End Function

    Enum 処理状態enum
        初期表示
        照合
        更新
        補正登録
        参照
    End Enum

#End Region

    ''' <summary>
    ''' These are the target widths passed to 桁合わせ when inputs and search conditions are
    ''' zero-padded.
    ''' </summary>
    Private mint登録桁数_投票区 As Integer = 0
    Private mint登録桁数_簿冊番号 As Integer = 0
    Private mint登録桁数_頁番号 As Integer = 0
    Private mint登録桁数_行番号 As Integer = 0
    Private mint登録桁数_個人番号 As Integer = 0
    Private mint登録桁数_町丁字コード As Integer = 0
    Private mint登録桁数_現住所_番地 As Integer = 0
    Private mint登録桁数_現住所_号 As Integer = 0
    Private mint登録桁数_現住所_枝番 As Integer = 0

    ''' <summary>
    ''' The character filter applies only to 簿冊, 頁 and 行. Setting Handled drops any key that
    ''' 数字フィールド入力チェック rejects.
    ''' </summary>
    Private Sub txt数値欄_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt簿冊.KeyPress, txt頁.KeyPress, txt行.KeyPress
        If Not 数字フィールド入力チェック(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' 簿冊, 頁 and 行 are checked as numbers first. A failed check cancels validation so focus stays
    ''' in the box, and a passed check pads the value. The other fields are padded without any
    ''' check.
    ''' </summary>
    Private Sub txt_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt個人番号.Validating, txt簿冊.Validating, txt頁.Validating, txt行.Validating,
        txt現住所枝番.Validating, txt現住所号.Validating, txt現住所番地.Validating

        Dim txt As TextBox = CType(sender, TextBox)

        Select Case txt.Name

            Case txt簿冊.Name
                If Not 数値入力チェック(txt簿冊) Then
                    e.Cancel = True
                Else
                    txt簿冊.Text = 桁合わせ(txt簿冊.Text, mint登録桁数_簿冊番号, "0"c)
                End If

            Case txt頁.Name
                If Not 数値入力チェック(txt頁) Then
                    e.Cancel = True
                Else
                    txt頁.Text = 桁合わせ(txt頁.Text, mint登録桁数_頁番号, "0"c)
                End If

            Case txt行.Name
                If Not 数値入力チェック(txt行) Then
                    e.Cancel = True
                Else
                    txt行.Text = 桁合わせ(txt行.Text, mint登録桁数_行番号, "0"c)
                End If

            Case txt個人番号.Name
                txt個人番号.Text = 桁合わせ(txt個人番号.Text, mint登録桁数_個人番号, "0"c)

            Case txt現住所番地.Name
                txt現住所番地.Text = 桁合わせ(txt現住所番地.Text, mint登録桁数_現住所_番地, "0"c)
            Case txt現住所号.Name
                txt現住所号.Text = 桁合わせ(txt現住所号.Text, mint登録桁数_現住所_号, "0"c)
            Case txt現住所枝番.Name
                txt現住所枝番.Text = 桁合わせ(txt現住所枝番.Text, mint登録桁数_現住所_枝番, "0"c)

        End Select

    End Sub

    ''' <summary>
    ''' Leaving a combo turns its typed text into a selected item, or into no selection when nothing
    ''' matches.
    ''' </summary>
    Private Sub cbo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbo選挙人属性.Validating, cbo続柄.Validating, cbo転出異動事由.Validating, cbo選管異動事由１.Validating, cbo選管異動事由２.Validating, cbo住基異動事由.Validating, cbo町丁目.Validating, cbo投票区.Validating

        Dim cbo As ComboBox = CType(sender, ComboBox)

        Call 入力値行選択(cbo)

    End Sub

    Private Function 数値入力チェック(ByRef objTXT As System.Windows.Forms.TextBox) As Boolean

        Dim blnReturnValue As Boolean = True

        With objTXT
            ' An empty box counts as valid. Only non-blank text must convert through To半角整数値.
            If .Text.Trim.Length <> 0 Then
                If Not To半角整数値(.Text) Then
                    メッセージ表示_警告("数字を入力してください。")
                    blnReturnValue = False
                End If
            End If
        End With

        Return blnReturnValue

    End Function

    Private Sub cmd照合_Click(sender As Object, e As EventArgs) Handles cmd照合.Click

        ' The button toggles. "照合" runs a search and, on success, becomes "再照合". Clicking "再照合"
        ' clears the screen but keeps the search inputs.
        If cmd照合.Text = "照合" Then

            If 照合(CInt(cbo名簿登録日.SelectedValue.ToString), cbo名簿登録日.Text) Then
                If gobjユーザー.IsＤＢ更新可 Then
                    cmd更新.Enabled = True
                End If
                cmd照合.Text = "再照合"
                ' 条件クリア stays disabled while a record is displayed, until 再照合 clears the screen.
                cmd条件クリア.Enabled = False
            Else
                Me.ActiveControl = txt個人番号
            End If

        Else

            Call 画面クリア(True)

        End If

    End Sub

    ''' <summary>
    ''' Returns True when a record is displayed or the user chose 補正登録. Every other path leaves the
    ''' default False.
    ''' </summary>
    Private Function 照合(int台帳ＤＢ番号 As Integer, str名簿登録日 As String) As Boolean

        Dim strMessage As String = ""
        Dim st条件 As C選挙人台帳管理.st選挙人台帳
        Dim bln個人番号 As Boolean = False
        Dim bln簿冊 As Boolean = False
        Dim bln簿冊以外 As Boolean = False

        '***** 検索条件作成

        st条件 = Nothing
        st条件.デフォルト未設定 = True

        If txt個人番号.Text.Trim.Length > 0 Then
            st条件.個人番号 = txt個人番号.Text.Trim
            bln個人番号 = True
        End If
        ' Index 0 does not count as a selection. With index 0 or no selection, any typed text is
        ' padded and used instead.
        If cbo投票区.SelectedIndex >= 1 Then
            st条件.投票区 = cbo投票区.SelectedValue.ToString
            st条件.投票区 = 桁合わせ(cbo投票区.SelectedValue.ToString, mint登録桁数_投票区, "0"c)
            bln簿冊以外 = True
        ElseIf cbo投票区.Text.Trim.Length > 0 Then
            st条件.投票区 = 桁合わせ(cbo投票区.Text.Trim, mint登録桁数_投票区, "0"c)
            bln簿冊以外 = True
        End If
        If txt簿冊.Text.Trim.Length > 0 Then
            st条件.簿冊番号 = txt簿冊.Text.Trim
            bln簿冊 = True
        End If
        If txt頁.Text.Trim.Length > 0 Then
            st条件.頁番号 = txt頁.Text.Trim
            bln簿冊以外 = True
        End If
        If txt行.Text.Trim.Length > 0 Then
            st条件.行番号 = txt行.Text.Trim
            bln簿冊以外 = True
        End If

        If txt氏名カナ.Text.Trim.Length > 0 Then
            st条件.カナ氏名 = txt氏名カナ.Text.Trim
            bln簿冊以外 = True
        End If
        If txt氏名漢字.Text.Trim.Length > 0 Then
            st条件.漢字氏名 = txt氏名漢字.Text.Trim
            bln簿冊以外 = True
        End If

        If txt生年月日.Text.Trim.Length > 0 Then
            st条件.生年月日 = txt生年月日.Text.Trim
            bln簿冊以外 = True
        End If
        ' 性別 counts as a weak condition together with 簿冊. Neither one is enough on its own to
        ' start a search.
        If opt性別_男.Checked Then
            st条件.性別 = "1"
            bln簿冊 = True
        ElseIf opt性別_女.Checked Then
            st条件.性別 = "2"
            bln簿冊 = True
        End If

        ' Example: when only 男 is checked, bln簿冊 is True and the others are False, so the message
        ' asks for more conditions. When nothing is entered at all, the generic message is shown.
        If Not bln個人番号 AndAlso
            Not bln簿冊以外 Then

            If bln簿冊 Then
                strMessage = "簿冊、性別以外にも照合条件を入力してください。"
            Else
                strMessage = "照合条件を入力してください。"
            End If
            Call メッセージ表示_警告(strMessage)

            Return False

        End If

        Dim arr検索結果() As C選挙人台帳管理.st選挙人台帳 = Nothing
        Dim int該当データ数 As Integer
        Dim fm名簿データ参照 As frm名簿データ参照

        mbln追加登録 = False

        With mobj選挙人台帳管理

            Me.Cursor = Cursors.WaitCursor

            If Not .台帳データ検索_複数条件(int台帳ＤＢ番号, st条件) Then

                Me.Cursor = Cursors.Default

                strMessage = "名簿データの取得でエラーが発生しました。"
                strMessage = メッセージ編集(strMessage, .エラー内容)

                Call メッセージ表示_エラー(strMessage)

            Else

                ' The count starts at -1, so after the loop it holds the last index: -1 means no
                ' hit, 0 means one hit, and higher means several. Each time 台帳検索データ取得 returns
                ' False it has filled st条件 with the next row, which is copied into the growing
                ' array.
                int該当データ数 = -1

                Do Until .台帳検索データ取得(st条件)

                    int該当データ数 += 1

                    ReDim Preserve arr検索結果(int該当データ数)

                    arr検索結果(int該当データ数) = st条件

                Loop

                Select Case int該当データ数

                    Case -1

                        ' 補正登録 is offered only when the search used 個人番号 alone and the user has
                        ' update rights. Any other empty result only shows a warning.
                        If Not bln簿冊 AndAlso
                            Not bln簿冊以外 AndAlso
                            gobjユーザー.IsＤＢ更新可 Then
                            Me.Cursor = Cursors.Default
                            strMessage = "指定の個人番号の名簿データは登録されていません。"
                            strMessage = strMessage & "指定の個人番号で補正登録を行いますか？"
                            If メッセージ表示_確認(strMessage) Then
                                mbln追加登録 = True
                                st条件.Is補正登録 = True

                                ' When 簿冊番号 is not in use, a new record gets "1", padded with '0'
                                ' to mint登録桁数_簿冊番号.
                                If Not mbln簿冊番号使用 Then st条件.簿冊番号 = 桁合わせ("1", mint登録桁数_簿冊番号, "0"c)

                                Call 名簿データ表示(str名簿登録日, st条件)
                                cmd更新.Text = "登録"

                                照合 = True
                            End If
                        Else
                            strMessage = "指定条件に該当する名簿データは登録されていません。"
                            Call メッセージ表示_警告(strMessage)
                        End If

                    Case 0

                        Call 名簿データ表示(str名簿登録日, arr検索結果(0))
                        照合 = True

                    Case Else

                        ' With several hits, the browse form opens in selection mode. 選択Index is
                        ' read before Dispose, and a negative value means nothing was chosen, so
                        ' 照合 returns False.
                        fm名簿データ参照 = New frm名簿データ参照()

                        With fm名簿データ参照
                            .Is検索 = False
                            .選挙人台帳配列 = arr検索結果
                            .名簿登録日 = cbo名簿登録日.Text
                        End With

                        fm名簿データ参照.ShowDialog(Me)

                        int該当データ数 = fm名簿データ参照.選択Index

                        fm名簿データ参照.Dispose()

                        If int該当データ数 >= 0 Then
                            Call 名簿データ表示(str名簿登録日, arr検索結果(int該当データ数))
                            照合 = True
                        End If

                End Select

                Me.Cursor = Cursors.Default

            End If

        End With

    End Function


    Private Sub 名簿データ表示(str名簿登録日 As String, obj選挙人台帳 As C選挙人台帳管理.st選挙人台帳)

        ' A 補正登録 record keeps 投票区, 頁, 行 and, when in use, 簿冊 editable. A normal record locks these
        ' location fields.
        If obj選挙人台帳.Is補正登録 Then

            モード表示(処理状態enum.補正登録)

            cbo投票区.Enabled = True

            mbln補正登録 = True

            If mbln簿冊番号使用 Then
                txt簿冊.Enabled = True
            End If
            txt頁.Enabled = True
            txt行.Enabled = True

        Else

            モード表示(処理状態enum.更新)

            cbo投票区.Enabled = False

            mbln補正登録 = False

            txt簿冊.Enabled = False
            txt頁.Enabled = False
            txt行.Enabled = False

        End If

        cbo名簿登録日.Enabled = False

        Call コンボテキスト表示(obj選挙人台帳.投票区, cbo投票区)

        txt簿冊.Text = obj選挙人台帳.簿冊番号
        txt頁.Text = obj選挙人台帳.頁番号
        txt行.Text = obj選挙人台帳.行番号

        txt個人番号.Text = obj選挙人台帳.個人番号
        txt個人番号.Enabled = False

        txt氏名カナ.Text = obj選挙人台帳.カナ氏名
        txt氏名漢字.Text = obj選挙人台帳.漢字氏名

        txt生年月日.Text = 表示形式日付(obj選挙人台帳.生年月日)

        ' The age is computed from the era-format registration date text and the displayed birth
        ' date.
        lbl年齢.Text = CStr(年齢計算(str名簿登録日, txt生年月日.Text)) & " 歳"
        ' Only "1" and "2" check a radio button. Any other value leaves both buttons as they were.
        Select Case obj選挙人台帳.性別
            Case "1"
                opt性別_男.Checked = True
            Case "2"
                opt性別_女.Checked = True
        End Select

        Call コンボテキスト表示(obj選挙人台帳.属性, cbo選挙人属性)
        Call コンボテキスト表示(obj選挙人台帳.続柄コード, cbo続柄)

        txt自治体コード.Text = obj選挙人台帳.自治体コード

        Call コンボテキスト表示(obj選挙人台帳.町丁字コード, cbo町丁目)
        ' Concatenating "" turns a Nothing code into an empty string.
        mstr町丁字コード = obj選挙人台帳.町丁字コード & ""

        ' Padding with seven spaces keeps Substring from failing on a short or empty code. For
        ' example, "1234567" splits into "123" and "4567", and "" gives two empty boxes.
        txt現住所郵便番号１.Text = (obj選挙人台帳.現住所郵便番号 + Space(7)).Substring(0, 3).Trim
        txt現住所郵便番号２.Text = (obj選挙人台帳.現住所郵便番号 + Space(7)).Substring(3).Trim

        txt現住所１.Text = obj選挙人台帳.現住所１
        txt現住所２.Text = obj選挙人台帳.現住所２

        txt現住所番地.Text = obj選挙人台帳.現住所_番地
        txt現住所号.Text = obj選挙人台帳.現住所_号
        txt現住所枝番.Text = obj選挙人台帳.現住所_枝番

        txt転入届出日.Text = 表示形式日付(obj選挙人台帳.転入届出日)

        txt世帯コード.Text = obj選挙人台帳.世帯コード

        Call コンボテキスト表示(obj選挙人台帳.転出異動事由, cbo転出異動事由)
        Call コンボテキスト表示(obj選挙人台帳.選管異動事由１, cbo選管異動事由１)
        Call コンボテキスト表示(obj選挙人台帳.選管異動事由２, cbo選管異動事由２)
        Call コンボテキスト表示(obj選挙人台帳.住基異動事由, cbo住基異動事由)

        txt転出異動日.Text = 表示形式日付(obj選挙人台帳.転出異動日)
        txt選管異動日１.Text = 表示形式日付(obj選挙人台帳.選管異動日１)
        txt選管異動日２.Text = 表示形式日付(obj選挙人台帳.選管異動日２)
        txt住基異動日.Text = 表示形式日付(obj選挙人台帳.住基異動日)

        txt異動先住所郵便番号１.Text = (obj選挙人台帳.異動先郵便番号 + Space(7)).Substring(0, 3).Trim
        txt異動先住所郵便番号２.Text = (obj選挙人台帳.異動先郵便番号 + Space(7)).Substring(3).Trim

        txt異動先自治体コード.Text = obj選挙人台帳.異動先自治体コード

        txt異動先住所１.Text = obj選挙人台帳.異動先住所１
        txt異動先住所２.Text = obj選挙人台帳.異動先住所２

        chkDV.Checked = obj選挙人台帳.IsＤＶ
        ' The box is only ever checked here, never unchecked, so it depends on an earlier clear of
        ' the screen.
        If obj選挙人台帳.初回登録フラグ = "1" Then
            chk新有権者.Checked = True
        End If


        pnlその他１.Enabled = True
        pnl住所.Enabled = True
        pnlその他２.Enabled = True
        pnl異動事由.Enabled = True
        pnl異動先.Enabled = True

        ' Each combo is made active in turn. Moving ActiveControl away from a combo raises its
        ' Validating event, which runs 入力値行選択, so text set by コンボテキスト表示 is matched to a list item.
        ' Focus then ends on 投票区 when it is editable, or on 氏名カナ otherwise.
        Me.ActiveControl = cbo投票区
        Me.ActiveControl = cbo選挙人属性
        Me.ActiveControl = cbo続柄
        Me.ActiveControl = cbo町丁目
        Me.ActiveControl = cbo転出異動事由
        Me.ActiveControl = cbo選管異動事由１
        Me.ActiveControl = cbo選管異動事由２
        Me.ActiveControl = cbo住基異動事由
        If cbo投票区.Enabled Then
            Me.ActiveControl = cbo投票区
        Else
            Me.ActiveControl = txt氏名カナ
        End If

    End Sub


    Private Sub モード表示(処理状態 As 処理状態enum)

        With lbl処理モード
            ' Users without update rights always see 参照, whatever the state. The 照合 state has no
            ' case, so it leaves the label unchanged.
            If Not gobjユーザー.IsＤＢ更新可 Then
                .Text = "参照"
                .BackColor = Me.BackColor
            Else
                Select Case 処理状態
                    Case 処理状態enum.初期表示
                        .Text = ""
                        .BackColor = Me.BackColor
                    Case 処理状態enum.更新
                        .Text = "更新"
                        .BackColor = Color.PaleGreen
                    Case 処理状態enum.補正登録
                        .Text = "補正登録"
                        .BackColor = Color.Yellow
                    Case 処理状態enum.参照
                        .Text = "参照"
                        .BackColor = Me.BackColor
                End Select
            End If
        End With

    End Sub

    Private Sub コンボテキスト表示(str表示データ As String, ByRef objCBO As ComboBox)

        With objCBO
            ' The old selection is cleared before the new text is set. Matching that text to an
            ' item happens later, when Validating runs.
            .Text = ""
            .SelectedIndex = -1
            .Text = str表示データ
        End With

    End Sub

    Private Function 表示形式日付(str日付 As String) As String

        ' Converts yyyyMMdd to yyyy/MM/dd, then to the Japanese era form using the default format.
        str日付 = C日付.日付変換(str日付, "yyyyMMdd", "yyyy/MM/dd")
        str日付 = C日付.和暦変換(str日付, "")

        Return str日付

    End Function

    Private Function ＤＢ形式日付(str日付 As String) As String

        ' Any text that parses as a date is converted to yyyyMMdd. Anything else, including an
        ' empty string, is returned unchanged.
        If IsDate(str日付) Then
            str日付 = CDate(str日付).ToString("yyyyMMdd")
        End If

        Return str日付

    End Function

End Class
