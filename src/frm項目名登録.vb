''' <summary>
''' Lets the user pick an item kind from a combo box, lists that kind's codes, names and three
''' attributes in an ElTabelle grid, and saves the edited rows back. Every lookup and the save go
''' through the one C項目名管理 object in mobj項目名管理, which is created in the Shown handler, so the combo
''' and grid code only work after that event. Shown fills the combo and selects the first kind,
''' whose SelectedIndexChanged handler loads the grid. The register button runs the input checks, an
''' optional confirmation, the save and then a reload of the same kind. Editing, the spare blank row
''' and the register button are enabled only when gobjユーザー.IsＤＢ更新可 is true.
''' </summary>
Public Class frm項目名登録

#Region "項目名登録 定数宣言"
    ' --
    Private Enum col As Integer
        項目CD = 0
        項目名
        属性１
        属性２
        属性３

        入力開始列 = col.項目CD
        入力終了列 = col.属性３
    End Enum
#End Region

#Region "項目名登録 変数宣言"
    ' --
    Dim mobj項目名管理 As C項目名管理

#End Region

    Friend Sub New()
        InitializeComponent()
    End Sub

#Region "コントロールイベント"
    ' --
    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub
#End Region

#Region "フォームイベント"
    ' --
    Private Sub frm項目名登録_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' --一覧 1行の高さを取得
        一覧１行高さ = elt項目名.Rows(0).Height
        ' --一覧クリア
        Me.Cursor = Cursors.WaitCursor          'カーソル変更(砂時計)
        Me.一覧クリア(elt項目名, 0, -1)
        Me.Cursor = Cursors.Default             'カーソル変更
    End Sub
    ' --
    Private Sub frm項目名登録_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim bln As Boolean
        Dim strMsg As String = ""
        ' --
        mobj項目名管理 = New C項目名管理
        ' --項目名種別を設定
        bln = Me.項目種別表示(strMsg)
        If bln Then
            With cbo種別
                ' The index is set to -1 while the combo is disabled, so the change handler skips
                ' loading for an empty selection. It is then re-enabled and set to 0, so the
                ' handler fires and loads the first kind even if index 0 was already selected.
                .Enabled = False
                .SelectedIndex = -1
                .Enabled = True
                .SelectedIndex = 0
            End With
            Me.ActiveControl = cbo種別
        Else
            メッセージ表示_エラー(strMsg, "")
        End If
    End Sub
#End Region

#Region "項目名情報 処理"
    ' --
    Private Function 項目種別表示(ByRef strメッセージ As String) As Boolean
        項目種別表示 = False
        With mobj項目名管理
            ' The kind search fills the same 項目名件数/項目名 result that 項目名検索 later refills, so the
            ' kinds must be copied into the combo before any item search runs.
            If .項目種別名検索() = False Then
                strメッセージ = "項目種別名情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
            Else
                ' --項目名種別を設定
                If .項目名件数 = 0 Then
                    strメッセージ = "項目種別名のマスタデータが登録されていません。"
                Else
                    ' Each kind adds its 翻訳１ and キー１ to the combo. The value the combo then
                    ' reports through SelectedValue is what goes to 項目名検索 and into each saved
                    ' row's 管理区分.
                    Dim obj As New Cコンボアイテム
                    For i As Integer = 0 To .項目名件数 - 1
                        obj.アイテム追加(.項目名(i).翻訳１, .項目名(i).キー１)
                    Next
                    obj.コンボ設定(cbo種別)
                    obj = Nothing
                    項目種別表示 = True
                End If
            End If
        End With
    End Function
    ' --
    Private Sub 項目名設定表示(ByVal str管理区分 As String)
        Dim bln As Boolean
        Dim strMsg As String
        ' --
        elt項目名.EditType = GrapeCity.Win.ElTabelle.EditType.ReadOnly
        cmd登録.Enabled = False
        ' --一覧クリア
        Call Me.一覧クリア(elt項目名, 0, -1)
        ' --
        With mobj項目名管理
            If .項目名検索(str管理区分, "") = False Then
                strMsg = "項目名情報の取得でエラーが発生しました。"
                strMsg = メッセージ編集(strMsg, .エラー内容)
                メッセージ表示_エラー(strMsg, "")
            Else
                bln = True
                ' Redraw stays off while rows are filled, to avoid repainting each cell, and is
                ' turned back on at the end of this branch.
                elt項目名.Redraw = False
                ' --一覧設定
                elt項目名.MaxRows = .項目名件数
                For i As Integer = 0 To .項目名件数 - 1
                    With .項目名(i)
                        elt項目名(col.項目CD, i).Value = .キー１
                        elt項目名(col.項目名, i).Value = .翻訳１
                        elt項目名(col.属性１, i).Value = .翻訳２
                        elt項目名(col.属性２, i).Value = .翻訳３
                        elt項目名(col.属性３, i).Value = .サブアイテム１
                    End With
                Next
                ' Only users allowed to update get an editable grid, a trailing blank row for new
                ' entries and the register button; everyone else sees the list read-only.
                If gobjユーザー.IsＤＢ更新可 Then
                    elt項目名.EditType = GrapeCity.Win.ElTabelle.EditType.None
                    elt項目名.MaxRows += 1
                    cmd登録.Enabled = True
                End If
                elt項目名.Redraw = True
            End If
        End With
    End Sub
    ' --
    Private Sub cmd登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd登録.Click
        Dim bln As Boolean
        Dim strMsg As String = ""
        ' --入力ﾁｪｯｸ
        bln = 入力チェック()
        If bln Then
            ' --項目コードが未入力のレコードがあればメッセージ表示
            bln = 項目コード未入力チェック()
            ' Rows with data but no code only raise a warning. If the user confirms, the save goes
            ' ahead and 項目名登録 drops those rows.
            If bln = False Then
                strMsg = "項目コードが未入力の行のデータは登録されません。" & vbNewLine
                strMsg &= "項目コードが入力されている行のデータのみ登録します。よろしいですか？"
                bln = メッセージ表示_確認(strMsg, "")
            End If
            ' --
            If bln Then
                Me.Cursor = Cursors.WaitCursor          'カーソル変更(砂時計)
                bln = 項目名登録(strMsg)
                Me.Cursor = Cursors.Default             'カーソル変更
                If bln = False Then
                    メッセージ表示_エラー(strMsg, "")
                Else
                    メッセージ表示_情報(strMsg, "")
                    ' After a successful save, the reload shows the stored rows for the same kind
                    ' and restores the blank trailing row.
                    Call 項目名設定表示(cbo種別.SelectedValue.ToString)
                End If
            End If
        End If
    End Sub
    ' --
    Private Function 入力チェック() As Boolean
        Dim blnRtn As Boolean = False
        Dim strMsg As String = ""
        ' --
        With elt項目名
            .Redraw = False
            ' Every input cell of every row is first reset to the normal colour, so highlights
            ' from an earlier attempt don't linger.
            .CellRange = New GrapeCity.Win.ElTabelle.Range(col.入力開始列, 0, col.入力終了列, elt項目名.MaxRows - 1)
            .CellBackColor = 正常背景色
            ' --未入力チェック
            If 未入力チェック() = False Then
                strMsg = "未入力の欄があるため登録できません。"
            ElseIf Me.重複入力チェック = False Then
                strMsg = "同一の項目コードが複数設定されているため登録できません。"
            Else
                blnRtn = True
            End If
            .Redraw = True
        End With
        ' --
        If blnRtn = False Then
            メッセージ表示_エラー(strMsg, "")
        End If
        ' --
        Return blnRtn
        ' --
    End Function
    ' --
    Private Function 未入力チェック() As Boolean
        Dim blnRtn As Boolean = True
        ' --
        For row As Integer = 0 To elt項目名.MaxRows - 1
            If elt項目名(col.項目CD, row).Text.Trim.Length <> 0 Then
                With elt項目名(col.項目名, row)
                    If .Text.Trim.Length = 0 Then
                        .BackColor = エラー背景色
                        blnRtn = False
                    End If
                End With
            End If
        Next
        ' --
        Return blnRtn
        ' --
    End Function
    ' --
    Private Function 重複入力チェック() As Boolean
        Dim blnRtn As Boolean = True
        ' --
        For row1 As Integer = 0 To elt項目名.MaxRows - 2
            For row2 As Integer = row1 + 1 To elt項目名.MaxRows - 1
                If elt項目名(col.項目CD, row1).Text.Trim.Length <> 0 Then
                    If elt項目名(col.項目CD, row1).Text.TrimEnd = elt項目名(col.項目CD, row2).Text.TrimEnd Then
                        blnRtn = False
                        elt項目名(col.項目CD, row1).BackColor = エラー背景色
                        elt項目名(col.項目CD, row2).BackColor = エラー背景色
                    End If
                End If
            Next
        Next
        ' --
        Return blnRtn
        ' --
    End Function
    ' --
    Private Function 項目コード未入力チェック() As Boolean
        Dim blnRtn As Boolean = True
        Dim intCol As Integer
        ' --
        For row As Integer = 0 To elt項目名.MaxRows - 1
            ' A row with a blank code but text in any input column is coloured with the warning
            ' colour from the first input column to the last grid column. The inner loop then
            ' stops for that row. For example, a name typed with no code colours its row and makes
            ' the result False.
            If elt項目名(col.項目CD, row).Text.Trim.Length = 0 Then
                For intCol = col.入力開始列 To col.入力終了列
                    With elt項目名(intCol, row)
                        If .Text.Trim.Length <> 0 Then
                            ' --編集不可の背景色に変更
                            With elt項目名
                                .CellRange = New GrapeCity.Win.ElTabelle.Range(col.入力開始列, row, .MaxColumns - 1, row)
                                .CellBackColor = 警告背景色
                            End With
                            blnRtn = False
                            Exit For
                        End If
                    End With
                Next
            End If
        Next
        ' --
        Return blnRtn
        ' --
    End Function
    ' --
    Private Function 項目名登録(ByRef strメッセージ As String) As Boolean
        Dim blnRtn As Boolean = False
        ' --
        Dim row, cnt As Integer
        ' The array starts empty with upper bound -1 and grows by one for each row that has a
        ' code, so the first ReDim creates index 0.
        Dim obj項目名(-1) As C項目名管理.st項目名
        ' --
        For row = col.入力開始列 To elt項目名.MaxRows - 1
            ' Rows with a blank code are left out. Each kept row takes its 管理区分 from the combo,
            ' and キー２ and キー３ are always stored as "0".
            If elt項目名(col.項目CD, row).Text.Trim.Length <> 0 Then
                ReDim Preserve obj項目名(obj項目名.GetUpperBound(0) + 1)
                cnt = obj項目名.GetUpperBound(0)
                obj項目名(cnt).管理区分 = cbo種別.SelectedValue.ToString
                obj項目名(cnt).キー１ = elt項目名(col.項目CD, row).Text.TrimEnd
                obj項目名(cnt).キー２ = "0"
                obj項目名(cnt).キー３ = "0"
                obj項目名(cnt).翻訳１ = elt項目名(col.項目名, row).Text.TrimEnd
                obj項目名(cnt).翻訳２ = elt項目名(col.属性１, row).Text.TrimEnd
                obj項目名(cnt).翻訳３ = elt項目名(col.属性２, row).Text.TrimEnd
                obj項目名(cnt).サブアイテム１ = elt項目名(col.属性３, row).Text.TrimEnd
            End If
        Next
        ' --項目名情報   登録
        With mobj項目名管理
            ' The whole array for the selected kind goes over in one call, even when no row had a
            ' code and the array is empty.
            If .項目名登録(obj項目名) = False Then
                strメッセージ = "項目名データの登録でエラーが発生しました。"
                strメッセージ &= vbNewLine & "(" & .エラー内容 & ")"
            Else
                blnRtn = True
                strメッセージ = "項目名データを登録しました。"
            End If
        End With
        ' --
        Return blnRtn
        ' --
    End Function
#End Region

#Region "コントロールイベント"
    ' --
    Private Sub cbo種別_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo種別.SelectedIndexChanged
        Dim strMsg As String = ""
        ' --
        With cbo種別
            ' Enabled acts as a switch that stops reloading while the Shown handler resets the
            ' selection.
            If .Enabled Then
                ' --「項目名種別」の選択にしたがって項目名情報を取得し表示
                Call 項目名設定表示(.SelectedValue.ToString)
            End If
        End With
    End Sub
    ' --
    Private Sub elt項目名_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles elt項目名.ValueChanged
        With elt項目名
            ' While the grid is editable, a change made while the last row is active appends
            ' another row, so a blank row is always left for the next entry. In read-only mode no
            ' rows are added.
            If .EditType <> GrapeCity.Win.ElTabelle.EditType.ReadOnly Then
                If .ActivePosition.Row = .MaxRows - 1 Then
                    .MaxRows += 1
                End If
            End If
        End With
    End Sub
    Private Sub elt項目名_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveCellEventArgs) Handles elt項目名.LeaveCell
    End Sub
    Private Sub elt項目名_LeaveEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.LeaveEditEventArgs) Handles elt項目名.LeaveEdit
    End Sub
    Private Sub elt項目名_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles elt項目名.TextChanged
    End Sub
    Private Sub elt項目名_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles elt項目名.Validated
    End Sub
#End Region

End Class
