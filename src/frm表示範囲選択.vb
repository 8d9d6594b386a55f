''' <summary>
''' Lets the user pick the voting districts or town blocks to view, listing item names read from the
''' newest registered electoral-register database. On load, 表示範囲設定表示 fills the grid in three-column
''' groups (name, hidden code, hidden state) and marks codes already present in 閲覧範囲情報 as selected.
''' Clicks and the select-all and clear-all buttons change rows through 選択状態設定, which keeps the
''' state text and the name cell's back color in step. cmd選択終了 rebuilds 閲覧範囲情報 from the selected
''' rows and sets 全てを選択 for the caller to read back; editing is gated by 入力可.
''' </summary>
Public Class frm表示範囲選択
    Inherits frmベース

    '閲覧配付機能

    '呼び出し元より設定されるプロパティ
    Friend 閲覧範囲選択区分 As String      '投票区、町丁目、細目で設定
    ''' <summary>
    ''' Set by the caller with ranges already chosen, which load as selected; cmd選択終了 replaces it
    ''' with the rows selected in the grid.
    ''' </summary>
    Friend 閲覧範囲情報() As C閲覧申出管理.st閲覧範囲
    ''' <summary>
    ''' Set only by cmd選択終了, and only when at least one row was selected; true when every row that
    ''' has a code was selected.
    ''' </summary>
    Friend 全てを選択 As Boolean = False                   '閲覧範囲選択区分の項目は全て選択されている
    ''' <summary>
    ''' Decides whether the three buttons open after loading and whether cell clicks change
    ''' selection; the Ctrl key handler can switch it on.
    ''' </summary>
    Friend 入力可 As Boolean
    ''' <summary>
    ''' When true and the finish button is disabled, pressing Ctrl offers to unlock editing.
    ''' </summary>
    Friend 閲覧済 As Boolean

    'モジュールレベル変数
    Private mstr選択状態 As String = "1"
    ''' <summary>
    ''' Created anew on each list load and released at its end.
    ''' </summary>
    Private mobj項目名管理 As C項目名管理
    Private 対象学会ＣＤ配列() As String

    'コントロール配列内での列順列挙体
    Private Enum col
        範囲名
        範囲CD
        選択状態
        一項目列数
    End Enum

    Friend Sub New()
        InitializeComponent()
    End Sub

    '起動時処理
    Private Sub frm表示範囲選択_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        'エリアに設定されている１行の高さを取得
        一覧１行高さ = Me.elt表示範囲.Rows(0).Height

        ' Wait cursor covers clearing the grid and the database reads in 表示範囲設定表示.
        Me.Cursor = Cursors.WaitCursor

        '表示範囲一覧のクリア
        Call 一覧クリア(Me.elt表示範囲, Me.elt表示範囲.MaxRows, -1)

        '閲覧する台帳範囲エリアにデータを表示
        Call 表示範囲設定表示(Me.閲覧範囲選択区分, Me.閲覧範囲情報)

        Me.Cursor = Cursors.Default

        Exit Sub
    End Sub

    '戻る
    Private Sub cmd戻る_Click(sender As System.Object, e As System.EventArgs) Handles cmd戻る.Click
        ' Closes without touching 閲覧範囲情報 or 全てを選択.
        Me.Close()
    End Sub


    '**************************************************************
    '関　数：表示範囲設定表示
    '機　能：閲覧範囲選択区分に応じた表示範囲の一覧を表示する
    '引　数：ByVal str閲覧範囲選択区分 As String               '閲覧範囲選択区分
    '　　　：ByVal obj閲覧範囲情報 As C閲覧申出管理.st閲覧範囲() '選択済の閲覧範囲情報
    '戻り値：なし
    '機能説明：最新の台帳ＤＢから項目名を取得して一覧に設定し、
    '　　　：選択済の閲覧範囲を選択状態として表示する
    '　　　：
    '備　考：対象学会ＣＤ配列の消去も行う
    '　　　：
    '**************************************************************
    Private Sub 表示範囲設定表示(ByVal str閲覧範囲選択区分 As String, _
                                 ByVal obj閲覧範囲情報() As C閲覧申出管理.st閲覧範囲)
        Dim bln有効データ設定 As Boolean
        Dim intRow As Integer
        Dim str項目名種別 As String          '項目名種別
        Dim obj台帳管理 As C選挙人台帳管理
        Dim strDB名 As String
        Dim strメッセージ As String
        Dim obj項目名 As C項目名管理.st項目名
        Dim intCol As Integer
        Dim intCnt As Integer
        Dim i As Integer

        '作成日時点で最新の選挙人台帳ＤＢを設定する
        'μ'０２７　20130206　現時点で最新の選挙人台帳ＤＢにて変更
        bln有効データ設定 = False

        'ボタン使用不能状態
        Me.cmd選択終了.Enabled = False
        Me.cmd全て選択.Enabled = False
        Me.cmd全て解除.Enabled = False

        mobj項目名管理 = New C項目名管理()

        ' Cleared again so every load starts from an empty grid.
        Call 一覧クリア(Me.elt表示範囲, Me.elt表示範囲.MaxRows, col.一項目列数)
        strDB名 = ""
        '選択種別に応じた項目名種別を設定
        Select Case str閲覧範囲選択区分
            Case C閲覧申出管理.閲覧範囲選択区分_投票区
                str項目名種別 = C項目名管理.管理区分_投票区
                lbl選択種別.Text = "投票区"

            Case C閲覧申出管理.閲覧範囲選択区分_町丁目
                str項目名種別 = C項目名管理.管理区分_町丁目
                lbl選択種別.Text = "町丁目"

        End Select

        obj台帳管理 = New C選挙人台帳管理()
        strDB名 = ""
        '===================================================================================
        '   最新選挙人台帳DB取得メソッド
        '常に最新の台帳DBを利用する

        If obj台帳管理.登録済最新台帳ＤＢ名取得(strDB名) = False Then
            ' On failure the message is shown and the method returns with all three buttons still
            ' disabled.
            strメッセージ = "最新台帳ＤＢ情報の取得でエラーが発生しました。"
            strメッセージ = メッセージ編集(strメッセージ, obj台帳管理.エラー内容)
            メッセージ表示_エラー(strメッセージ, "")
            Exit Sub
        End If


        ' Cleared on every load that gets past the DB name lookup, whether or not the item-name
        ' search succeeds.
        Erase 対象学会ＣＤ配列
        mobj項目名管理.対象ＤＢ名 = strDB名
        ' Reads the item names of the chosen type from the newest DB; on failure the buttons stay
        ' disabled and the grid stays empty.
        If mobj項目名管理.項目名検索(str項目名種別, "") = False Then
            strメッセージ = "項目名情報（閲覧範囲データ）の取得でエラーが発生しました。"
            strメッセージ = メッセージ編集(strメッセージ, mobj項目名管理.エラー内容)
            メッセージ表示_エラー(strメッセージ, "")
        Else
            '有効データ設定済み
            bln有効データ設定 = True

            Me.elt表示範囲.Redraw = False

            ' Rows are trimmed to the item count so a short list fits in one group; a longer list
            ' keeps the designed row count and wraps into more groups.
            If Me.elt表示範囲.MaxRows > mobj項目名管理.項目名件数 Then
                Me.elt表示範囲.MaxRows = mobj項目名管理.項目名件数
            End If
            ' intRow starts at -1 so the first item lands on row 0.
            intRow = -1
            intCol = 0

            '閲覧範囲エリア項目のデータを設定
            For intCnt = 0 To mobj項目名管理.項目名件数 - 1
                ' When the last row is filled, the next item starts row 0 of a new group. Example:
                ' with 10 rows and 25 items, items 0-9 go to columns 0-2, 10-19 to columns 3-5 and
                ' 20-24 to columns 6-8, leaving rows 5-9 of the last group without a code, so
                ' clicks and selection skip them.
                If intRow = Me.elt表示範囲.MaxRows - 1 Then
                    intRow = 0
                    intCol = intCol + col.一項目列数
                    'μ'０２６　20130201
                    With Me.elt表示範囲
                        .MaxColumns = .MaxColumns + col.一項目列数
                        ' Each new group copies the first name column's width and hides its code
                        ' and state columns.
                        .Columns(intCol + col.範囲名).Width = .Columns(col.範囲名).Width
                        .Columns(intCol + col.範囲CD).Hidden = True
                        .Columns(intCol + col.選択状態).Hidden = True
                    End With
                Else
                    intRow = intRow + 1
                End If
                obj項目名 = mobj項目名管理.項目名(intCnt)
                Me.elt表示範囲.Item(intCol + col.範囲CD, intRow).Value = obj項目名.キー１
                Me.elt表示範囲.Item(intCol + col.選択状態, intRow).Text = ""  '初期化
                ' A code found in the caller's list gets the "1" marker and the selected back
                ' color; with no list every row starts unselected.
                If IsNothing(obj閲覧範囲情報) = False Then
                    For i = 0 To obj閲覧範囲情報.GetUpperBound(0)
                        If obj項目名.キー１ = obj閲覧範囲情報(i).閲覧範囲CD Then
                            Me.elt表示範囲.Item(intCol + col.選択状態, intRow).Text = Me.mstr選択状態
                            Me.elt表示範囲.Item(intCol + col.範囲名, intRow).BackColor = 選択背景色
                            Exit For
                        End If
                    Next

                End If


                Me.elt表示範囲.Item(intCol + col.範囲名, intRow).Value = obj項目名.翻訳１

            Next

            Me.elt表示範囲.Redraw = True

            ' Buttons open only after a successful load and only when input is allowed.
            Me.cmd選択終了.Enabled = 入力可
            Me.cmd全て選択.Enabled = 入力可
            Me.cmd全て解除.Enabled = 入力可
        End If
        mobj項目名管理 = Nothing

    End Sub

    Private Sub elt表示範囲_BlockSelected(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.BlockSelectedEventArgs) Handles elt表示範囲.BlockSelected
    End Sub

    Private Sub elt表示範囲_SelectionSizeChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.SelectionSizeChangedEventArgs) Handles elt表示範囲.SelectionSizeChanged
    End Sub

    '**************************************************************
    '関　数：elt表示範囲_CellClick()
    '機　能：セルがクリックされた場合に選択状態の設定と背景色の変更を行う
    '引　数：sender As System.Object
    '　　　：e As GrapeCity.Win.ElTabelle.ClickEventArgs
    '戻り値：なし
    '機能説明：クリックされたセルの行の選択状態を反転し、
    '　　　：選択されている場合は範囲名の背景色を選択色に、
    '　　　：選択されていない場合は通常色にする
    '備　考：
    '**************************************************************
    Private Sub elt表示範囲_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles elt表示範囲.CellClick
        Dim objPos As GrapeCity.Win.ElTabelle.Position
        If Me.入力可 Then '↓↓１３３２　背景色選択　2013/10/27

            objPos = Me.elt表示範囲.ActivePosition
            ' The active cell's column is used as the group's start column, to which 選択状態設定 adds
            ' the code and state offsets.
            Call 選択状態設定(objPos.Column, objPos.Row, Nothing)
        End If '↑↑１３３２　背景色選択　2013/10/27
        Exit Sub

    End Sub

    Private Sub elt表示範囲_EnteredCell(sender As Object, e As System.EventArgs) Handles elt表示範囲.EnteredCell
    End Sub

    '**************************************************************
    '関　数：選択状態設定()
    '機　能：表示範囲の選択状態を設定する
    '引　数：ByVal intCol As Integer       'エリアの列位置
    '　　　：ByVal intRow As Integer       'エリアの行位置
    '　　　：Optional ByVal str選択状態 As String = Nothing
    '戻り値：なし
    '機能説明：選択状態が選択されていない場合に選択状態とし、閲覧範囲
    '　　　：項目の背景色を変更する
    '　　　：選択状態が選択されている場合は選択されていない状態とし、
    '　　　：背景色を通常の背景色に設定する
    '備　考：
    '**************************************************************
    Private Sub 選択状態設定(ByVal intCol As Integer, ByVal intRow As Integer, _
                             Optional ByVal str選択状態 As String = Nothing)
        Dim objColor As Color
        '空文字の行を選択できないようにする
        If Me.elt表示範囲.Item(intCol + col.範囲CD, intRow).Text <> "" Then
            ' With no value given the row toggles: "1" becomes "" with the normal color, anything
            ' else becomes "1" with the selected color.
            If IsNothing(str選択状態) Then
                If Me.elt表示範囲.Item(intCol + col.選択状態, intRow).Text = Me.mstr選択状態 Then
                    objColor = 正常背景色
                    str選択状態 = ""
                Else
                    objColor = 選択背景色
                    str選択状態 = Me.mstr選択状態
                End If
            Else
                ' A given value is written as is; only "1" gets the selected color, so passing ""
                ' clears the row.
                If str選択状態 = Me.mstr選択状態 Then
                    objColor = 選択背景色
                Else
                    objColor = 正常背景色
                End If
            End If

            Me.elt表示範囲.Item(intCol + col.範囲名, intRow).BackColor = objColor
            Me.elt表示範囲.Item(intCol + col.選択状態, intRow).Text = str選択状態
        End If
    End Sub

    '*****************************************************************
    '　機　能：選択状態を選択されているように変更
    '　関　数：cmd全て選択_Click()
    '　引　数：sender As System.Object
    '　　　：e As System.EventArgs
    '  機能説明：選択状態を選択されているように変更する
    '　　　：
    '　　　：
    '　備　考：
    '*****************************************************************
    Private Sub cmd全て選択_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd全て選択.Click
        ' Marks every row that has a code as selected with the "1" marker.
        Call 選択状態一括設定(Me.mstr選択状態)
    End Sub

    '*****************************************************************
    '　機　能：選択項目を解除する
    '　関　数：cmd全て解除_Click()
    '　引　数：sender As System.Object
    '　　　：e As System.EventArgs
    '  機能説明：すべてのセルの選択状態を解除する
    '　　　：
    '　　　：
    '　備　考：
    '*****************************************************************
    Private Sub cmd全て解除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd全て解除.Click
        ' Clears every row that has a code by writing "" to its state.
        Call 選択状態一括設定("")
    End Sub

    '**************************************************************
    '関　数：選択状態一括設定
    '機　能：すべてのセルに対しての選択状態と背景色の設定を行う
    '引　数：ByVal str設定状態 As String
    '戻り値：なし
    '機能説明：選択状態の値により全て選択か全て解除の処理を行う
    '　　　：
    '　　　：
    '備　考：
    '**************************************************************
    Private Sub 選択状態一括設定(ByVal str設定状態 As String)
        Dim intCol As Integer
        Dim intRow As Integer

        With Me.elt表示範囲
            ' Redraw is suspended while every cell is updated and restored afterwards.
            .Redraw = False

            ' Steps over group start columns 0, 3, 6 and so on, and every row; empty slots are
            ' skipped by 選択状態設定.
            For intCol = 0 To .MaxColumns - 1 Step col.一項目列数
                For intRow = 0 To .MaxRows - 1
                    Call 選択状態設定(intCol, intRow, str設定状態)
                Next
            Next

            .Redraw = True

        End With

    End Sub

    '選択された表示範囲を閲覧範囲情報に設定する
    Private Sub cmd選択終了_Click(sender As System.Object, e As System.EventArgs) Handles cmd選択終了.Click
        Dim bln全選択 As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        '全てを選択されたかチェック
        bln全選択 = True
        '選択された項目を抽出し、閲覧範囲配列に設定する
        ReDim 閲覧範囲情報(-1)

        With Me.elt表示範囲
            ' ReDim to -1 left an empty array with upper bound -1, so the first selected row goes
            ' to index 0. Groups are walked left to right and rows top to bottom, so the result
            ' follows display order.
            For j = 0 To .MaxColumns - 1 Step col.一項目列数

                For i = 0 To .MaxRows - 1

                    If Me.elt表示範囲.Item(j + col.範囲CD, i).Text <> "" Then
                        If Me.elt表示範囲.Item(j + col.選択状態, i).Text <> mstr選択状態 Then
                            ' Any row with a code left unselected clears the all-selected flag.
                            bln全選択 = False
                        Else
                            k = 閲覧範囲情報.GetUpperBound(0) + 1
                            ReDim Preserve 閲覧範囲情報(k)
                            With 閲覧範囲情報(k)
                                .閲覧範囲CD = Me.elt表示範囲.Item(j + col.範囲CD, i).Text
                                .閲覧範囲名 = Me.elt表示範囲.Item(j + col.範囲名, i).Text
                            End With
                        End If
                    End If
                Next

            Next
        End With

        ' With nothing selected the array is empty and 全てを選択 keeps its previous value.
        If 閲覧範囲情報.Length > 0 Then
            Me.全てを選択 = bln全選択
        End If

    End Sub

    Private Sub frm表示範囲選択_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim strMsg As String = ""
        '入力確認
        If e.KeyCode = Keys.ControlKey AndAlso Me.cmd選択終了.Enabled = False And 閲覧済 Then
            strMsg = "既に閲覧を行っている内容ですが、表示範囲を修正更新されますか？"
            If メッセージ表示_確認(strMsg, "") Then

                Me.cmd選択終了.Enabled = True
                Me.cmd全て解除.Enabled = True
                Me.cmd全て選択.Enabled = True
                入力可 = True
            End If
        End If

    End Sub


End Class
