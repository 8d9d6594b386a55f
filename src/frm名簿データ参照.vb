''' <summary>
''' Shows voter register records in a grid, two rows per person, in one of two modes chosen by Is検索
''' before the form loads. In search mode it creates the register manager, fills the combo with
''' registration dates, and on 表示 fetches a page of records by start row and count, streaming them
''' into the grid. In selection mode it hides the search panel, displays the array the caller put in
''' 選挙人台帳配列, and on 選択 writes the chosen record's index to 選択Index before closing. Both paths write
''' rows through 一件表示, which is why grid rows map to records by halving.
''' </summary>
Public Class frm名簿データ参照

    ''' <summary>
    ''' Read only in Load, so the caller must set this and the fields below before the form is
    ''' shown.
    ''' </summary>
    Friend Is検索 As Boolean = True
    ''' <summary>
    ''' Reference date for the age column in selection mode.
    ''' </summary>
    Friend 名簿登録日 As String = ""
    Friend 選挙人台帳配列() As C選挙人台帳管理.st選挙人台帳
    ''' <summary>
    ''' Stays -1 unless 選択 is clicked, so a caller can tell a 戻る close from a selection.
    ''' </summary>
    Friend 選択Index As Integer = -1
    Private mobj選挙人台帳管理 As C選挙人台帳管理


    ''' <summary>
    ''' Grid column indexes; each column holds two values, one in each row of a record's row pair.
    ''' </summary>
    Private Enum col
        簿冊 '=0
        カナ氏名  '=1
        性別 '=2
        生年月日 '=3
        世帯コード '=4
        現住所 '=5
        属性 '=6
        異動日 '=7
        異動先住所 '=8
    End Enum

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub frm名簿データ参照_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        一覧１行高さ = elt名簿.Rows(0).Height
        cbo名簿登録日.Items.Clear()
        一覧クリア(elt名簿, 0)

        If Is検索 = True Then
            pnl選択.Visible = False
            ' The manager exists only in search mode, and 名簿登録状況設定 and 名簿データ表示 both depend on it.
            mobj選挙人台帳管理 = New C選挙人台帳管理

            名簿登録状況設定()
        Else
            pnl検索.Visible = False
            ' The selection panel takes over the hidden search panel's position.
            pnl選択.Location = pnl検索.Location
            pnl選択.Visible = True
            elt名簿.CrossCursor = Cursors.WaitCursor
            Cursor = Cursors.WaitCursor

            名簿表示(名簿登録日, 選挙人台帳配列)

            Cursor = Cursors.Default
            elt名簿.CrossCursor = Nothing
        End If

    End Sub

    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Close()
    End Sub

    '-------------------------------------------------------------------------------
    '   機能：  名簿登録状況を設定する
    '   引数：  なし
    '   戻値：  なし
    '-------------------------------------------------------------------------------

    Private Sub 名簿登録状況設定()

        Dim blnResult As Boolean = False
        Dim strMsg As String = "", strMsg0 As String
        Dim st名簿登録状況() As C選挙人台帳管理.st名簿登録状況 = Nothing

        Dim ObjCbo As Cコンボアイテム
        Dim intRow As Integer

        ' 表示 stays disabled unless at least one registration entry is loaded, so the click handler
        ' never reads an empty combo.
        cmd表示.Enabled = False

        With mobj選挙人台帳管理
            blnResult = .名簿登録状況取得(st名簿登録状況)

            If blnResult = False Then
                strMsg = "名簿登録状況情報の取得でエラーが発生しました。"
                strMsg = メッセージ編集(strMsg, .エラー内容)
                Call メッセージ表示_エラー(strMsg)
            End If

        End With

        If blnResult = True Then
            With st名簿登録状況
                If .Length = 0 Then
                    strMsg0 = "名簿が登録されていません。"
                    Call メッセージ表示_情報(strMsg0)
                Else
                    ObjCbo = New Cコンボアイテム

                    For intRow = 0 To .Length - 1
                        ' Item text is the era-formatted date and the value is 連番, which
                        ' cmd表示_Click later passes on as the register DB number.
                        ObjCbo.アイテム追加(C日付.和暦変換(st名簿登録状況(intRow).名簿登録日, "gy年M月d日"), st名簿登録状況(intRow).連番)
                    Next

                    ObjCbo.コンボ設定(cbo名簿登録日)
                    ObjCbo = Nothing

                    cmd表示.Enabled = True
                End If
            End With
        End If

    End Sub

    Private Sub cmd表示_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd表示.Click
        Dim blnResult As Boolean = False
        Dim intRows As Integer
        Dim intStartRow As Integer
        Dim strMsg As String = "", strStartRow As String, strRows As String = ""

        一覧クリア(elt名簿, 0)

        strStartRow = txt開始行.Text
        strRows = txt件数.Text

        ' Both fields are checked before returning, so one warning lists every problem; empty text
        ' fails TryParse.
        If Int32.TryParse(strStartRow, intStartRow) = False Then
            strMsg = strMsg & "「開始行」欄には表示を開始する行番号を入力してください。"
        End If

        If Int32.TryParse(strRows, intRows) = False Then
            strMsg = strMsg & "「件数」欄には表示する件数を入力してください。"
        End If

        If strMsg.Length <> 0 Then
            Call メッセージ表示_警告(strMsg)
            Exit Sub
        End If

        elt名簿.CrossCursor = Cursors.WaitCursor
        Cursor = Cursors.WaitCursor

        blnResult = 名簿データ表示(CInt(cbo名簿登録日.SelectedValue.ToString), cbo名簿登録日.Text, intStartRow, intRows)

        Cursor = Cursors.Default
        elt名簿.CrossCursor = Nothing

    End Sub

    Private Function 名簿データ表示(ByVal int台帳ＤＢ番号 As Integer, _
                       ByVal str名簿登録日 As String, _
                       ByVal int開始行 As Integer, _
                       ByVal int件数 As Integer) As Boolean
        Dim blnResult As Boolean = False
        Dim int選挙人台帳表示回数 As Integer
        Dim obj選挙人台帳 As C選挙人台帳管理.st選挙人台帳
        Dim strMsg As String = "", strMsg0 As String
        Dim strTime As String = ""
        Dim hante As Boolean

        obj選挙人台帳 = New C選挙人台帳管理.st選挙人台帳
        int選挙人台帳表示回数 = 0

        With mobj選挙人台帳管理
            ' A search sets up the result, then 台帳検索データ取得 hands back one record per call until it
            ' returns True.
            blnResult = .台帳データ検索(int台帳ＤＢ番号, int開始行, int件数)

            If blnResult = False Then
                strMsg = "名簿データの取得でエラーが発生しました。"
                strMsg = メッセージ編集(strMsg, .エラー内容)
                Call メッセージ表示_エラー(strMsg)
            Else

                blnResult = True

                ' Redraw is off while rows are written so the grid does not repaint per cell.
                elt名簿.Redraw = False

                hante = .台帳検索データ取得(obj選挙人台帳)

                ' 一件表示 advances the counter by 2 through ByRef, so it is a grid row index rather
                ' than a record count; Mod 2000 therefore logs a timestamp every 1000 records.
                Do Until hante = True

                    If int選挙人台帳表示回数 Mod 2000 = 0 Then
                        strTime = strTime & Now.ToString & " " & int選挙人台帳表示回数.ToString & " 行目表示 " & vbNewLine
                    End If

                    一件表示(str名簿登録日, int選挙人台帳表示回数, obj選挙人台帳)

                    hante = .台帳検索データ取得(obj選挙人台帳)

                Loop

                With elt名簿
                    .Redraw = True
                End With

                ' A counter still at 0 means the search returned no record at or after the start
                ' row.
                If int選挙人台帳表示回数 = 0 Then
                    strMsg0 = "指定行以降の名簿データは登録されていません。"
                    Call メッセージ表示_情報(strMsg0)
                End If

                strTime = strTime & Now.ToString & " 表示終了 " & vbNewLine
            End If

            strTime = .mstr処理時間 & strTime

        End With

        Return blnResult

    End Function

    ''' <summary>
    ''' Writes one record into rows intRow and intRow+1, grows the grid as needed, shades alternate
    ''' records, then advances intRow by 2 for the caller.
    ''' </summary>
    Private Sub 一件表示(ByVal str名簿登録日 As String, ByRef intRow As Integer, ByRef obj選挙人台帳 As C選挙人台帳管理.st選挙人台帳)
        Dim str生年月日 As String = ""
        Dim str処理年月日 As String = ""
        Dim str異動優先順_最低 As String = ""
        Dim str異動事由 As String = ""

        With elt名簿
            ' For example intRow = 4 needs rows 4 and 5, so MaxRows must be at least 6.
            If intRow + 2 > .MaxRows Then
                .MaxRows = intRow + 2
            End If

            ' Only row indexes divisible by 4 start a shaded band, so records at rows 0–1, 4–5 and
            ' so on are green and the ones between are not.
            If (intRow Mod 4) = 0 Then
                .CellRange = New GrapeCity.Win.ElTabelle.Range(0, intRow, .MaxColumns - 1, intRow + 1)
                .CellBackColor = Color.PaleGreen
            End If

        End With

        '簿冊(区)
        elt名簿(col.簿冊, intRow).Value = obj選挙人台帳.投票区 & "-" & obj選挙人台帳.簿冊番号
        elt名簿(col.簿冊, intRow + 1).Value = obj選挙人台帳.頁番号 & "-" & obj選挙人台帳.行番号


        elt名簿(col.カナ氏名, intRow).Value = obj選挙人台帳.カナ氏名
        elt名簿(col.カナ氏名, intRow + 1).Value = obj選挙人台帳.漢字氏名
        elt名簿(col.性別, intRow).Value = obj選挙人台帳.性別名
        str生年月日 = C日付.日付変換(obj選挙人台帳.生年月日, "yyyyMMdd", "yyyy/MM/dd")
        ' Age is taken against the registration date, not the current date.
        elt名簿(col.性別, intRow + 1).Value = 年齢計算(str名簿登録日, str生年月日)
        elt名簿(col.生年月日, intRow).Value = C日付.和暦変換(str生年月日)
        elt名簿(col.生年月日, intRow + 1).Value = obj選挙人台帳.個人番号
        elt名簿(col.世帯コード, intRow).Value = obj選挙人台帳.世帯コード
        elt名簿(col.世帯コード, intRow + 1).Value = obj選挙人台帳.続柄名
        elt名簿(col.現住所, intRow).Value = obj選挙人台帳.現住所１
        elt名簿(col.現住所, intRow + 1).Value = obj選挙人台帳.現住所２
        elt名簿(col.属性, intRow).Value = obj選挙人台帳.属性名

        str処理年月日 = obj選挙人台帳.住基異動日
        str異動事由 = obj選挙人台帳.住基異動事由名
        ' The displayed movement is the one with the smallest priority string among the four
        ' sources; blanks become "ZZZ" so they lose, and strict < keeps the earlier source on
        ' ties. For example a blank 住基 priority gives "ZZZ", and 選管１ with "02" then wins.
        str異動優先順_最低 = 異動優先順最低値(obj選挙人台帳.住基異動事由優先順)

        If 異動優先順最低値(obj選挙人台帳.選管異動事由１優先順) < str異動優先順_最低 Then
            str処理年月日 = obj選挙人台帳.選管異動日１
            str異動事由 = obj選挙人台帳.選管異動事由１名
            ' The raw value is stored; it cannot be blank here because a blank becomes "ZZZ" and
            ' is never less than the current minimum.
            str異動優先順_最低 = obj選挙人台帳.選管異動事由１優先順
        End If

        If 異動優先順最低値(obj選挙人台帳.選管異動事由２優先順) < str異動優先順_最低 Then
            str処理年月日 = obj選挙人台帳.選管異動日２
            str異動事由 = obj選挙人台帳.選管異動事由２名
            str異動優先順_最低 = obj選挙人台帳.選管異動事由２優先順
        End If

        If 異動優先順最低値(obj選挙人台帳.転出異動事由優先順) < str異動優先順_最低 Then
            str処理年月日 = obj選挙人台帳.転出異動日
            str異動事由 = obj選挙人台帳.転出異動事由名
            str異動優先順_最低 = obj選挙人台帳.転出異動事由優先順
        End If

        ' Converts yyyyMMdd to slash form before the era conversion.
        str処理年月日 = C日付.日付変換(str処理年月日, "yyyyMMdd", "yyyy/MM/dd")

        elt名簿(col.異動日, intRow).Value = C日付.和暦変換(str処理年月日)
        elt名簿(col.異動日, intRow + 1).Value = str異動事由
        elt名簿(col.異動先住所, intRow).Value = obj選挙人台帳.異動先住所１
        elt名簿(col.異動先住所, intRow + 1).Value = obj選挙人台帳.異動先住所２

        intRow = intRow + 2      'データ表示用

    End Sub

    ''' <summary>
    ''' Displays the caller's array from grid row 0, so array index i lands on rows 2i and 2i+1.
    ''' </summary>
    Private Sub 名簿表示(ByVal str名簿登録日 As String, ByRef obj選挙人台帳配列 As C選挙人台帳管理.st選挙人台帳())
        Dim int選挙人台帳数 As Integer
        Dim intDataRow As Integer = 0

        With elt名簿
            .Redraw = False
        End With

        For int選挙人台帳数 = 0 To obj選挙人台帳配列.GetLength(0) - 1
            一件表示(str名簿登録日, intDataRow, obj選挙人台帳配列(int選挙人台帳数))
        Next

        With elt名簿
            .Redraw = True
        End With

    End Sub

    Private Function 異動優先順最低値(ByVal str異動優先順 As String) As String

        ' Blank or whitespace-only priorities become "ZZZ", which compares greater than digit
        ' strings, so a missing movement is never chosen over a present one.
        If str異動優先順.Trim = "" Then
            str異動優先順 = "ZZZ"
        End If

        Return str異動優先順

    End Function

    ''' <summary>
    ''' Shared by both numeric boxes; keys that 数字フィールド入力チェック rejects are discarded.
    ''' </summary>
    Private Sub txt開始行_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt開始行.KeyPress, txt件数.KeyPress

        If 数字フィールド入力チェック(e.KeyChar) = False Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Empty text passes here; cmd表示_Click then rejects it when TryParse fails.
    ''' </summary>
    Private Sub 数値フィールド_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt開始行.Validating, txt件数.Validating

        With DirectCast(sender, TextBox)
            If .Text.Trim.Length <> 0 Then
                If To半角整数値(.Text) = False Then
                    Call メッセージ表示_警告("数字を入力してください。")
                    e.Cancel = True
                End If
            End If
        End With

    End Sub

    Private Sub cmd選択_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd選択.Click

        選択Index = elt名簿.ActivePosition.Row \ 2
        Close()

    End Sub
End Class
