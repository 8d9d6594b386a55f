' Loads the layout records through Cレイアウト管理, shows them in the elt設定 grid with fixed dropdowns for
' centering and font, and lets the user edit them and register them back. Load only records the
' row height and clears the grid; Shown creates the manager, calls 初期設定 and then レイアウト設定表示, and
' enables editing and the viewer button only when that succeeds. Registering runs 入力チェック, then a
' confirmation, then レイアウト登録, which turns the grid rows into an array for the manager.
' ValueChanged keeps 枠の幅 equal across rows sharing a 表示列 and 枠の高さ equal across rows sharing a 表示行.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors
Imports System.Drawing.Text

Public Class frmレイアウト設定

    ''' <summary>
    ''' Created in the Shown handler; the loading and registering paths read it after that.
    ''' </summary>
    Private mobjレイアウト管理 As Cレイアウト管理

    '一覧（スプレッドシート）操作用列挙子  ColHeadersFix:False
    Private Enum col
        項目CD = 0
        項目名 = 1
        表示項目名 = 2
        表示列 = 3
        表示行 = 4
        枠の幅 = 5
        枠の高さ = 6
        フォントサイズ = 7
        太字 = 8
        フォント名 = 9
        センタリング名 = 10

        表示開始列 = col.項目名
        表示終了列 = col.センタリング名
    End Enum

#Region " フォーム固有処理（Load, Unload 等）"

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub


    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()

    End Sub


    ''' <summary>
    ''' Row 0's height is stored in 一覧１行高さ before 一覧クリア is called with a row count of 0.
    ''' </summary>
    Private Sub frmレイアウト設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '========================================
        '初期表示処理
        '========================================
        '一覧の１行文の高さ
        一覧１行高さ = elt設定.Rows(0).Height

        '一覧上段のクリア
        Me.一覧クリア(Me.elt設定, 0, -1)


    End Sub


    ''' <summary>
    ''' The heavy initialisation runs in Shown rather than Load, so the form is already on screen
    ''' while the wait cursor is displayed.
    ''' </summary>
    Private Sub frmレイアウト設定_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim blnRet As Boolean
        Dim strメッセージ As String = ""

        ' Both the grid's CrossCursor and the form cursor are set here and reset at the end of
        ' this handler, on the success and the error path alike.
        elt設定.CrossCursor = Cursors.WaitCursor
        Me.Cursor = Cursors.WaitCursor

        '==================================================
        '初期処理
        '==================================================
        mobjレイアウト管理 = New Cレイアウト管理

        With mobjレイアウト管理
            ' The message is taken from エラー内容 right after 初期設定, so an initialisation failure is
            ' reported with the manager's own text and the display step is skipped.
            blnRet = .初期設定()
            strメッセージ = .エラー内容
        End With

        '==================================================
        'レイアウト情報の表示
        '==================================================
        If blnRet Then blnRet = レイアウト設定表示(strメッセージ)


        If blnRet Then
            '==================================================
            'レイアウト情報の更新・削除
            '==================================================
            If gobjユーザー.IsＤＢ更新可 AndAlso elt設定.MaxRows >= 1 Then
                ' Overwrite editing and the register button are enabled only for users with DB
                ' update rights and only when at least one row was loaded.
                elt設定.EditType = GrapeCity.Win.ElTabelle.EditType.OverWrite
                cmd登録.Enabled = True
            End If

            '==================================================
            'レイアウト情報の閲覧
            '==================================================
            Dim strレイアウト情報格納場所 As String = gobjIni情報.Layout_Page.Trim.ToUpper
            If strレイアウト情報格納場所.Length > 8 AndAlso (strレイアウト情報格納場所.Substring(0, 7) = "HTTP://" OrElse strレイアウト情報格納場所.Substring(0, 8) = "HTTPS://") Then
                cmdレイアウト表示.Enabled = True
            End If

        Else
            'エラー処理
            メッセージ表示_エラー(strメッセージ, "")

        End If

        Me.Cursor = Cursors.Default
        elt設定.CrossCursor = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' Returns False only when レイアウト検索 fails; zero records still returns True, with the message set
    ''' but the grid left empty.
    ''' </summary>
    Private Function レイアウト設定表示(ByRef strメッセージ As String) As Boolean

        レイアウト設定表示 = False

        With mobjレイアウト管理

            If .レイアウト検索() = False Then
                strメッセージ = "レイアウト情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)

            Else
                レイアウト設定表示 = True

                If .レイアウト件数 = 0 Then
                    '２０１３、１２、２５　旧ｿﾌﾄより移行データのレイアウト情報が拾えないのを修正
                    strメッセージ = "レイアウトのマスタデータが登録されていません。"

                Else
                    '--------------------------------------------------
                    '一覧の表示設定
                    '--------------------------------------------------

                    '一覧上段のクリア
                    Me.一覧クリア(Me.elt設定, .レイアウト件数, -1)
                    ' Painting is suspended while the editors and all eleven cells of every row
                    ' are filled, and it is turned back on after the row selection.
                    elt設定.Redraw = False

                    'センタリングプルダウン作成
                    Dim cboセンタリング As New ComboBoxEditor
                    With cboセンタリング
                        Dim inti As Integer
                        ' Adds one dropdown item per centering record, in index order.
                        For inti = 0 To mobjレイアウト管理.センタリングデータ件数 - 1
                            cboセンタリング.Items.Add(mobjレイアウト管理.センタリングデータ(inti).センタリング名)
                        Next inti
                        cboセンタリング.Editable = False
                    End With

                    With Me.elt設定
                        'センタリング名列にCellEditor設定
                        .CellRange = New Range(col.センタリング名, 0, col.センタリング名, .MaxRows - 1)
                        .CellEditor = cboセンタリング
                    End With

                    'フォント名プルダウン作成
                    Dim cboフォント名 As New ComboBoxEditor
                    Dim intFont As Integer = 0
                    With cboフォント名

                        ' Only families with a Regular style are listed. Names beginning with
                        ' full-width "ＭＳ" are inserted at intFont, so they stay first in
                        ' enumeration order. For example, A, ＭＳ ゴシック, B, ＭＳ 明朝 gives ＭＳ ゴシック, ＭＳ
                        ' 明朝, A, B.
                        Dim フォント As New InstalledFontCollection()
                        Dim ff As FontFamily

                        For Each ff In フォント.Families
                            If ff.IsStyleAvailable(FontStyle.Regular) Then
                                If ff.Name.Substring(0, 2) = "ＭＳ" Then
                                    cboフォント名.Items.Insert(intFont, ff.Name)
                                    intFont += 1
                                Else
                                    cboフォント名.Items.Add(ff.Name)
                                End If
                            End If
                        Next
                        フォント.Dispose()
                        cboフォント名.Editable = False
                    End With

                    With Me.elt設定
                        'フォント名列にCellEditor設定
                        .CellRange = New Range(col.フォント名, 0, col.フォント名, .MaxRows - 1)
                        .CellEditor = cboフォント名
                    End With

                    '一覧データ設定
                    For intRow As Integer = 0 To .レイアウト件数 - 1
                        ' Each record fills grid row intRow; the 項目CD column lies outside the
                        ' 表示開始列 to 表示終了列 range used for colour resets.
                        With .レイアウト(intRow)
                            elt設定(col.項目CD, intRow).Value = .項目CD
                            elt設定(col.項目名, intRow).Value = .項目名
                            elt設定(col.表示項目名, intRow).Value = .表示項目名
                            elt設定(col.表示列, intRow).Value = .表示列
                            elt設定(col.表示行, intRow).Value = .表示行
                            elt設定(col.枠の幅, intRow).Value = .枠の幅
                            elt設定(col.枠の高さ, intRow).Value = .枠の高さ
                            elt設定(col.フォントサイズ, intRow).Value = .フォントサイズ
                            elt設定(col.太字, intRow).Value = .太字
                            elt設定(col.フォント名, intRow).Value = .フォント名
                            elt設定(col.センタリング名, intRow).Value = .センタリング名
                        End With
                    Next intRow

                    '一覧行選択処理
                    Me.一覧行選択(Me.elt設定)
                    elt設定.Redraw = True

                End If

            End If

        End With

    End Function

#Region " ボタン操作処理 "

    ''' <summary>
    ''' A validation error or a declined confirmation leaves without calling the manager, so nothing
    ''' is saved.
    ''' </summary>
    Private Sub cmd登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd登録.Click

        Dim strメッセージ As String = ""

        '------------------------------
        '入力チェック
        '------------------------------
        If 入力チェック(strメッセージ) = False Then
            メッセージ表示_エラー(strメッセージ, "")
            Exit Sub
        End If

        '------------------------------
        '確認メッセージ
        '------------------------------
        strメッセージ = "レイアウト設定データの登録を行います。よろしいですか？"
        If メッセージ表示_確認(strメッセージ, "") = False Then Exit Sub

        '------------------------------
        'レイアウト登録
        '------------------------------
        If レイアウト登録(strメッセージ) Then
            メッセージ表示_情報(strメッセージ, "")
        Else
            メッセージ表示_エラー(strメッセージ, "")
        End If

    End Sub


    ''' <summary>
    ''' Background colours are cleared from 項目名 through センタリング名 on all rows first, so highlights
    ''' from an earlier attempt disappear. The duplicate check runs only when no blanks were found,
    ''' so only one kind of error is highlighted at a time.
    ''' </summary>
    Private Function 入力チェック(ByRef strメッセージ As String) As Boolean

        入力チェック = False

        With elt設定
            .Redraw = False

            .CellRange = New Range(col.表示開始列, 0, col.表示終了列, Me.elt設定.MaxRows - 1)
            .CellBackColor = Color.Empty

            If 未入力チェック() = False Then
                strメッセージ = "未入力の欄があるため登録できません。"

            ElseIf 重複入力チェック() = False Then
                strメッセージ = "「表示桁」が同一の項目があるため登録できません。"

            Else
                入力チェック = True

            End If

            .Redraw = True
        End With

    End Function


    ''' <summary>
    ''' Rows whose 表示列 is blank are not checked. Other rows need 表示行, 枠の幅, 枠の高さ, フォントサイズ, フォント名 and
    ''' センタリング名. The loop does not stop at the first gap, so every blank cell is coloured.
    ''' </summary>
    Private Function 未入力チェック() As Boolean

        未入力チェック = True

        With elt設定
            '１行ずつチェック
            For intRow As Integer = 0 To .MaxRows - 1
                '表示列が設定されている場合
                If .Item(col.表示列, intRow).Text.Length <> 0 Then
                    With .Item(col.表示行, intRow)
                        If .Text.Length = 0 Then
                            .BackColor = エラー背景色
                            未入力チェック = False
                        End If
                    End With
                    With .Item(col.枠の幅, intRow)
                        If .Text.Length = 0 Then
                            .BackColor = エラー背景色
                            未入力チェック = False
                        End If
                    End With
                    With .Item(col.枠の高さ, intRow)
                        If .Text.Length = 0 Then
                            .BackColor = エラー背景色
                            未入力チェック = False
                        End If
                    End With
                    With .Item(col.フォントサイズ, intRow)
                        If .Text.Length = 0 Then
                            .BackColor = エラー背景色
                            未入力チェック = False
                        End If
                    End With
                    With .Item(col.フォント名, intRow)
                        If .Text.Length = 0 Then
                            .BackColor = エラー背景色
                            未入力チェック = False
                        End If
                    End With
                    With .Item(col.センタリング名, intRow)
                        If .Text.Length = 0 Then
                            .BackColor = エラー背景色
                            未入力チェック = False
                        End If
                    End With
                End If
            Next
        End With

    End Function

    Private Function 重複入力チェック() As Boolean

        重複入力チェック = True
        Dim intRow As Integer

        ' Compares each pair of rows i < j once. Row 2 and row 5 both having 表示列 "3" and 表示行 "1"
        ' colours all four of their position cells. The values are compared as text, so "1" and
        ' "01" count as different.
        For intRow = 0 To elt設定.MaxRows - 2
            For intRow2 As Integer = intRow + 1 To elt設定.MaxRows - 1
                If elt設定.Item(col.表示列, intRow).Text.Length <> 0 Then
                    If elt設定.Item(col.表示列, intRow).Text = elt設定.Item(col.表示列, intRow2).Text _
                    AndAlso
                    elt設定.Item(col.表示行, intRow).Text = elt設定.Item(col.表示行, intRow2).Text Then
                        重複入力チェック = False
                        elt設定.Item(col.表示行, intRow).BackColor = エラー背景色
                        elt設定.Item(col.表示行, intRow2).BackColor = エラー背景色
                        elt設定.Item(col.表示列, intRow).BackColor = エラー背景色
                        elt設定.Item(col.表示列, intRow2).BackColor = エラー背景色
                    End If
                End If

            Next

        Next

    End Function

    Private Function レイアウト登録(ByRef strメッセージ As String) As Boolean

        レイアウト登録 = False

        '==================================================
        'レイアウトデータの作成
        '==================================================
        Dim objレイアウト(-1) As Cレイアウト管理.stレイアウト
        For i As Integer = 0 To elt設定.MaxRows - 1             '全件数分ﾙｰﾌﾟ処理
            ' Rows with a blank 項目CD are left out of the array.
            If elt設定.Item(col.項目CD, i).Text <> "" Then  '空白ﾚｺｰﾄﾞ以外

                ' Grows the array up to index i and keeps the entries already filled, so array
                ' index i matches grid row i.
                ReDim Preserve objレイアウト(i)

                With objレイアウト(i)
                    .項目CD = elt設定.Item(col.項目CD, i).Text
                    .表示項目名 = elt設定.Item(col.表示項目名, i).Text
                    .表示列 = elt設定.Item(col.表示列, i).Text
                    .表示行 = elt設定.Item(col.表示行, i).Text
                    .枠の幅 = elt設定.Item(col.枠の幅, i).Text
                    .枠の高さ = elt設定.Item(col.枠の高さ, i).Text
                    .フォントサイズ = elt設定.Item(col.フォントサイズ, i).Text
                    ' 太字 is read from the cell Value, not Text, and converted with ToString.
                    .太字 = elt設定.Item(col.太字, i).Value.ToString
                    .フォント名 = elt設定.Item(col.フォント名, i).Text
                    .センタリング名 = elt設定.Item(col.センタリング名, i).Text
                End With
            End If
        Next


        '==================================================
        'レイアウトデータの登録
        '==================================================
        With mobjレイアウト管理

            If .レイアウト登録(objレイアウト) = False Then
                strメッセージ = "レイアウトデータの登録でエラーが発生しました。"
                ' The manager's エラー内容 is appended in parentheses on a new line.
                strメッセージ = strメッセージ & vbCrLf & "(" & .エラー内容 & ")"

            Else
                レイアウト登録 = True
                strメッセージ = "レイアウトデータを登録しました。"

            End If
        End With

    End Function


#End Region


    ''' <summary>
    ''' Ignores edits that leave the cell empty. A new 表示列 copies 枠の幅 from the first other row with
    ''' the same 表示列, and a new 表示行 copies 枠の高さ the same way. A changed 枠の幅 or 枠の高さ is pushed to
    ''' every row sharing that 表示列 or 表示行. For example, setting row 4's 表示列 to "2" while row 1 has
    ''' 表示列 "2" and 枠の幅 "30" sets row 4's 枠の幅 to "30".
    ''' </summary>
    Private Sub elt設定_ValueChanged(sender As Object, e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles elt設定.ValueChanged
        Dim intRow As Integer = 0

        If elt設定.Item(e.Position.Column, e.Position.Row).Text <> "" Then
            Select Case e.Position.Column
                Case col.表示列
                    For intRow = 0 To elt設定.MaxRows - 1
                        If e.Position.Row <> intRow Then
                            If elt設定.Item(col.表示列, intRow).Text = elt設定.Item(col.表示列, e.Position.Row).Text Then
                                ' Only the first matching row is used; Exit Sub ends the whole
                                ' handler.
                                elt設定.Item(col.枠の幅, e.Position.Row).Text = elt設定.Item(col.枠の幅, intRow).Text
                                Exit Sub
                            End If
                        End If
                    Next
                Case col.表示行
                    For intRow = 0 To elt設定.MaxRows - 1
                        If e.Position.Row <> intRow Then
                            If elt設定.Item(col.表示行, intRow).Text = elt設定.Item(col.表示行, e.Position.Row).Text Then
                                elt設定.Item(col.枠の高さ, e.Position.Row).Text = elt設定.Item(col.枠の高さ, intRow).Text
                                Exit Sub
                            End If
                        End If
                    Next
                Case col.枠の幅
                    For intRow = 0 To elt設定.MaxRows - 1
                        ' The edited row matches itself too, so the loop rewrites its own value
                        ' along with the others.
                        If elt設定.Item(col.表示列, intRow).Text = elt設定.Item(col.表示列, e.Position.Row).Text Then
                            elt設定.Item(col.枠の幅, intRow).Text = elt設定.Item(col.枠の幅, e.Position.Row).Text
                        End If
                    Next
                    Exit Sub

                Case col.枠の高さ
                    For intRow = 0 To elt設定.MaxRows - 1
                        If elt設定.Item(col.表示行, intRow).Text = elt設定.Item(col.表示行, e.Position.Row).Text Then
                            elt設定.Item(col.枠の高さ, intRow).Text = elt設定.Item(col.枠の高さ, e.Position.Row).Text
                        End If
                    Next
                    Exit Sub
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Uses the raw Layout_Page value, not the trimmed and upper-cased form checked in Shown.
    ''' Process.Start hands it to the system's default handler, and any exception it raises is shown
    ''' as an error message instead of propagating.
    ''' </summary>
    Private Sub cmdレイアウト表示_Click(sender As Object, e As EventArgs) Handles cmdレイアウト表示.Click
        Dim strエラー内容 As String = ""
        Dim strレイアウト情報格納場所 As String

        strレイアウト情報格納場所 = gobjIni情報.Layout_Page
        Try
            System.Diagnostics.Process.Start(strレイアウト情報格納場所)
        Catch ex As Exception
            strエラー内容 = "レイアウトの表示でエラーが発生しました。"
            strエラー内容 = strエラー内容 & vbCrLf & ex.Message
        End Try

        If strエラー内容.Length <> 0 Then
            メッセージ表示_エラー(strエラー内容, "")
        End If
    End Sub
End Class
