''' <summary>
''' 取込設定画面。ホストデータの取込設定と取込項目（レコードレイアウト）を変更します。
''' </summary>
Public Class frm取込設定

    ''' <summary>
    ''' Column positions of elt取込項目. These values are used as grid column indexes in cell access and
    ''' ranges, so their order must match the grid's columns.
    ''' </summary>
    Private Enum col
        項目CD
        項目名
        項目属性
        型
        先頭位置
        桁数
        該当値
    End Enum

    ''' <summary>
    ''' Assigned only in 取込設定表示, which runs from Shown. It stays Nothing before that, and
    ''' opt新規用_CheckedChanged relies on this to ignore the radio events raised while the form is
    ''' being built.
    ''' </summary>
    Private mobjホストデータ管理 As Cホストデータ管理
    ''' <summary>
    ''' Filled by 取込設定検索. 取込設定登録 overwrites it from the controls just before saving.
    ''' </summary>
    Private mst取込設定 As Cホストデータ管理.st取込設定
    '表示中の取込項目（型は日付形式CDのまま持つ）
    Private mst取込項目(-1) As Cホストデータ管理.st取込項目
    ''' <summary>
    ''' Set only after 取込項目検索 succeeds, so registration writes back to the set that is actually
    ''' shown, not simply to whatever the radio button currently says.
    ''' </summary>
    Private mbln新規用 As Boolean

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The height must be read from the designer's row 0 before the grid is cleared to zero rows.
    ''' </summary>
    Private Sub frm取込設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '一覧の１行高さを取得
        一覧１行高さ = elt取込項目.Rows(0).Height
        一覧クリア(elt取込項目, 0, -1)
    End Sub

    ''' <summary>
    ''' Loading runs in Shown, after the form is visible. cmd登録 is changed only when loading
    ''' succeeds, and then it is enabled only for users with update rights.
    ''' </summary>
    Private Sub frm取込設定_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim strメッセージ As String = ""

        Me.Cursor = Cursors.WaitCursor
        If 取込設定表示(strメッセージ) Then
            '管理者モードの場合登録可能
            cmd登録.Enabled = gobjユーザー.IsＤＢ更新可
        Else
            メッセージ表示_エラー(strメッセージ, "")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' 新規用・異動用の切り替え。画面表示前（デザイナの設定）では何もしません。
    ''' </summary>
    Private Sub opt新規用_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt新規用.CheckedChanged
        Dim strメッセージ As String = ""

        If mobjホストデータ管理 Is Nothing Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        If 取込項目表示(opt新規用.Checked, strメッセージ) = False Then
            Me.Cursor = Cursors.Default
            メッセージ表示_エラー(strメッセージ, "")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmd登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd登録.Click
        Dim strメッセージ As String = ""

        strメッセージ = "取込設定データの登録を行います。よろしいですか？"
        If メッセージ表示_確認(strメッセージ, "") = False Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        If 取込設定登録(strメッセージ) Then
            Me.Cursor = Cursors.Default
            メッセージ表示_情報(strメッセージ, "")
        Else
            Me.Cursor = Cursors.Default
            メッセージ表示_エラー(strメッセージ, "")
        End If
    End Sub

    ''' <summary>
    ''' 日付形式の一覧と取込設定を読み、取込項目を表示します。
    ''' </summary>
    Private Function 取込設定表示(ByRef strメッセージ As String) As Boolean
        取込設定表示 = False

        ' A new manager is created on every load. 初期設定 must run first because it loads the
        ' date-format list that 取込項目表示 and 日付形式Index read.
        mobjホストデータ管理 = New Cホストデータ管理
        With mobjホストデータ管理
            If .初期設定() = False Then
                strメッセージ = "日付形式情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Exit Function
            End If
            If .取込設定検索(mst取込設定) = False Then
                strメッセージ = "取込設定情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Exit Function
            End If
        End With

        With mst取込設定
            txtホストデータファイル.Text = .ホストデータファイル
            txtレコード長.Text = .レコード長
            コンボ設定(cbo改行コード有無, .改行コード有無, "なし", Cホストデータ管理.改行有無_なし, "あり", Cホストデータ管理.改行有無_あり)
            コンボ設定(cboファイル形式, .ファイル形式, "ＣＳＶ", Cホストデータ管理.ファイル形式_ＣＳＶ, "固定長", Cホストデータ管理.ファイル形式_固定長)
            コンボ設定(cbo文字コード, .文字コード, "Shift-JIS", Cホストデータ管理.文字コード_SJis, "Unicode", Cホストデータ管理.文字コード_Unicode, _
                       "Unicode（ビッグエンディアン）", Cホストデータ管理.文字コード_UnicodeBE, "UTF-8", Cホストデータ管理.文字コード_UTF)
            コンボ設定(cbo日付エラーシステム修正, .日付エラーシステム修正, "修正しない", Cホストデータ管理.日付エラーシステム修正_しない, _
                       "修正する", Cホストデータ管理.日付エラーシステム修正_する)
            コンボ設定(cbo住所１分割, .住所１分割, "分割しない", Cホストデータ管理.設定_なし, "分割する", Cホストデータ管理.設定_あり)
        End With

        取込設定表示 = 取込項目表示(opt新規用.Checked, strメッセージ)
    End Function

    ''' <summary>
    ''' 新規用または異動用の取込項目を一覧に表示します。型は日付の項目だけ日付形式を選べます。
    ''' </summary>
    Private Function 取込項目表示(ByVal bln新規用 As Boolean, ByRef strメッセージ As String) As Boolean
        Dim intRow As Integer

        取込項目表示 = False
        ' The array and grid are emptied before the search, so a failed search leaves an empty
        ' list rather than rows from the other set.
        ReDim mst取込項目(-1)
        一覧クリア(elt取込項目, 0, -1)

        With mobjホストデータ管理
            If .取込項目検索(bln新規用) = False Then
                strメッセージ = "取込項目情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Exit Function
            End If
            mbln新規用 = bln新規用

            一覧クリア(elt取込項目, .取込項目件数, -1)
            elt取込項目.Redraw = False

            '日付形式プルダウン作成
            Dim cbo日付形式 As New GrapeCity.Win.ElTabelle.Editors.ComboBoxEditor
            For intI As Integer = 0 To .日付形式データ件数 - 1
                cbo日付形式.Items.Add(.日付形式データ(intI).日付表示用)
            Next
            cbo日付形式.Editable = False
            ' The dropdown editor is attached to the whole 型 column. Rows that are not dates are
            ' locked below, so only date rows can actually use it.
            elt取込項目.CellRange = New GrapeCity.Win.ElTabelle.Range(col.型, 0, col.型, elt取込項目.MaxRows - 1)
            elt取込項目.CellEditor = cbo日付形式

            ReDim mst取込項目(.取込項目件数 - 1)
            For intRow = 0 To .取込項目件数 - 1
                mst取込項目(intRow) = .取込項目(intRow)
                With mst取込項目(intRow)
                    elt取込項目(col.項目CD, intRow).Value = .項目CD
                    elt取込項目(col.項目名, intRow).Value = .項目名
                    elt取込項目(col.項目属性, intRow).Value = .項目属性
                    If .項目属性 = Cホストデータ管理.項目属性_日付 Then
                        ' For a date item, 型 holds a 日付形式CD. That code is mapped to its position
                        ' in 日付形式データ, and the display text at that position is shown.
                        elt取込項目(col.型, intRow).Value = mobjホストデータ管理.日付形式データ(mobjホストデータ管理.日付形式CDtoIndex(.型)).日付表示用
                    Else
                        elt取込項目(col.型, intRow).Value = .型
                        elt取込項目(col.型, intRow).Lock = True
                    End If
                    elt取込項目(col.先頭位置, intRow).Value = .先頭位置
                    elt取込項目(col.桁数, intRow).Value = .桁数
                    elt取込項目(col.該当値, intRow).Value = .該当値
                End With
            Next intRow

            '項目CD・項目名・属性は変更不可
            elt取込項目.CellRange = New GrapeCity.Win.ElTabelle.Range(col.項目CD, 0, col.項目属性, elt取込項目.MaxRows - 1)
            elt取込項目.CellLock = True
            ' Only update-capable users get overwrite editing. Other users can view the grid but
            ' not edit it.
            If gobjユーザー.IsＤＢ更新可 Then
                elt取込項目.EditType = GrapeCity.Win.ElTabelle.EditType.OverWrite
            End If

            Me.一覧行選択(elt取込項目)
            elt取込項目.Redraw = True
        End With

        取込項目表示 = True
    End Function

    ''' <summary>
    ''' 取込設定と、表示中の取込項目の型（日付の項目は日付形式の一覧の位置）・先頭位置・桁数・該当値を登録します。
    ''' </summary>
    Private Function 取込設定登録(ByRef strメッセージ As String) As Boolean
        ' This array has the same bounds as mst取込項目. When nothing is loaded, the upper bound is -1
        ' and the array is empty, and the Length check below then skips item registration.
        Dim obj取込項目(mst取込項目.GetUpperBound(0)) As Cホストデータ管理.st取込項目
        Dim intRow As Integer

        取込設定登録 = False

        With mst取込設定
            .ホストデータファイル = txtホストデータファイル.Text.Trim
            .レコード長 = txtレコード長.Text.Trim
            .改行コード有無 = コンボ値(cbo改行コード有無, .改行コード有無)
            .ファイル形式 = コンボ値(cboファイル形式, .ファイル形式)
            .文字コード = コンボ値(cbo文字コード, .文字コード)
            .日付エラーシステム修正 = コンボ値(cbo日付エラーシステム修正, .日付エラーシステム修正)
            .住所１分割 = コンボ値(cbo住所１分割, .住所１分割)
        End With

        For intRow = 0 To mst取込項目.GetUpperBound(0)
            ' Each row starts from the loaded data, so fields that cannot be edited here (項目CD,
            ' 項目名, 項目属性) are written back unchanged.
            obj取込項目(intRow) = mst取込項目(intRow)
            With obj取込項目(intRow)
                If .項目属性 = Cホストデータ管理.項目属性_日付 Then
                    ' For date items, the position in the date-format list is stored, not the
                    ' loaded 日付形式CD. For example, choosing the third entry's text stores "2".
                    .型 = 日付形式Index(elt取込項目(col.型, intRow).Text).ToString
                End If
                .先頭位置 = elt取込項目(col.先頭位置, intRow).Text.Trim
                .桁数 = elt取込項目(col.桁数, intRow).Text.Trim
                .該当値 = elt取込項目(col.該当値, intRow).Text.Trim
            End With
        Next intRow

        With mobjホストデータ管理
            ' Settings are saved before items. If item registration fails, the settings have
            ' already been saved.
            If .取込設定登録(mst取込設定) = False Then
                strメッセージ = "取込設定データの登録でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Exit Function
            End If
            If obj取込項目.Length > 0 AndAlso .取込項目登録(mbln新規用, obj取込項目) = False Then
                strメッセージ = "取込項目データの登録でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                Exit Function
            End If
        End With

        strメッセージ = "取込設定データを登録しました。"
        取込設定登録 = True
    End Function

    ''' <summary>
    ''' 日付形式のプルダウンで選ばれた表示名の、日付形式の一覧での位置。
    ''' </summary>
    Private Function 日付形式Index(ByVal str日付表示 As String) As Integer
        日付形式Index = 0
        For intI As Integer = 0 To mobjホストデータ管理.日付形式データ件数 - 1
            If mobjホストデータ管理.日付形式データ(intI).日付表示用 = str日付表示 Then
                日付形式Index = intI
                Exit For
            End If
        Next
    End Function

End Class
