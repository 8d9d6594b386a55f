''' <summary>
''' 全画面の基底フォーム。一覧（スプレッドシート）の共通操作と、入力チェックで使う背景色を持ちます。
''' </summary>
Public Class frmベース
    Inherits System.Windows.Forms.Form

    ''' <summary>一覧１行分の高さ（一覧クリアで各行の高さをこの値に戻します）</summary>
    Protected 一覧１行高さ As Integer

    '入力チェック等で使う背景色
    Protected ReadOnly 正常背景色 As Color = Color.White
    Protected ReadOnly エラー背景色 As Color = Color.Pink
    Protected ReadOnly 警告背景色 As Color = Color.LightGray
    Protected ReadOnly 選択背景色 As Color = Color.LightSkyBlue

    ''' <summary>
    ''' 一覧をクリアします。表示済みのセルの値・結合・行の高さを消し、行数を int行数 にします。
    ''' int列数 が -1 のときは列数はそのままです。
    ''' </summary>
    Protected Sub 一覧クリア(ByVal objSheet As GrapeCity.Win.ElTabelle.Sheet, _
                             ByVal int行数 As Integer, _
                             Optional ByVal int列数 As Integer = -1)

        With objSheet
            ' Drawing stays off while rows are rebuilt and is turned back on at the end, so the
            ' sheet repaints only once.
            .Redraw = False
            '行を一旦すべて消して、前回表示の値と結合を捨てる
            .MaxRows = 0
            If int列数 <> -1 Then
                .MaxColumns = int列数
            End If
            .MaxRows = int行数
            ' With int行数 of 0 this loop does not run and the sheet is left with no rows.
            For intRow As Integer = 0 To int行数 - 1
                .Rows(intRow).Height = 一覧１行高さ
            Next intRow
            .Redraw = True
        End With

    End Sub

    ''' <summary>
    ''' 一覧の行を選択します（現在行、なければ先頭行）。
    ''' </summary>
    Protected Sub 一覧行選択(ByVal objSheet As GrapeCity.Win.ElTabelle.Sheet)

        With objSheet
            If .MaxRows > 0 Then
                ' The row is kept inside 0 to MaxRows - 1 and the column goes back to 0. For
                ' example, with 3 rows and active row 5, row 2 is selected; with active row -1,
                ' row 0 is selected.
                .ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, Math.Min(Math.Max(.ActivePosition.Row, 0), .MaxRows - 1))
            End If
        End With

    End Sub

    ''' <summary>
    ''' コンボに選択肢（表示名と値を交互に並べたもの）を設定し、値が str値 の選択肢を選びます。
    ''' どの選択肢でもない値のときは何も選びません。
    ''' </summary>
    Protected Sub コンボ設定(ByVal cbo As ComboBox, ByVal str値 As String, ByVal ParamArray str選択肢() As String)
        Dim obj As New Cコンボアイテム
        ' The names sit at even indexes and their values at the next odd index, so the count must
        ' be even. For example, ("A", "1", "B", "2") adds A with value 1 and B with value 2.
        For i As Integer = 0 To str選択肢.GetUpperBound(0) Step 2
            obj.アイテム追加(str選択肢(i), str選択肢(i + 1))
        Next
        obj.コンボ設定(cbo)
        ' Setting SelectedValue is what picks the item. A value that matches no item leaves the
        ' combo with nothing chosen, which コンボ値 then reports by returning its fallback.
        cbo.SelectedValue = str値
    End Sub

    ''' <summary>
    ''' 選ばれている選択肢の値。何も選ばれていなければ str元の値 のままにします。
    ''' </summary>
    Protected Function コンボ値(ByVal cbo As ComboBox, ByVal str元の値 As String) As String
        If cbo.SelectedIndex < 0 Then Return str元の値
        ' SelectedIndex is 0 or more here, so SelectedValue is the chosen item's value.
        Return cbo.SelectedValue.ToString
    End Function

End Class
