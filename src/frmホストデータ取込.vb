''' <summary>
''' ホストデータ取込画面。ホストの名簿ファイルを読み込み、新しい台帳ＤＢとして登録します。
''' 異動データは最新の台帳ＤＢに反映します。
''' </summary>
Public Class frmホストデータ取込
    Inherits frmベース

    '取込に使うクラス（取込から台帳ＤＢ登録まで同じものを使う）
    Private mobj選挙人台帳管理 As C選挙人台帳管理
    ''' <summary>
    ''' 台帳ＤＢ登録 reads the 初回登録フラグ and 頁番号 flags from this object, so it gives a meaningful result
    ''' only after ホストデータ取込 has filled it in during the same click.
    ''' </summary>
    Private mobjホスト項目設定管理 As Cホスト項目設定管理

    '取込結果
    Private mint取込件数 As Integer
    ''' <summary>
    ''' Counts rows with any error, logical errors included. A row counts once, however many of its
    ''' columns fail.
    ''' </summary>
    Private mintエラー件数 As Integer
    ''' <summary>
    ''' When True, 取込結果 adds the hint to look in the Log folder.
    ''' </summary>
    Private mblnログ出力 As Boolean
    Private mstrエラー内容 As String = ""

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub frmホストデータ取込_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '登録区分
        With New Cコンボアイテム
            .アイテム追加("定時登録", C選挙人台帳管理.登録区分_定時登録)
            .アイテム追加("選挙時登録", C選挙人台帳管理.登録区分_選挙時登録)
            .アイテム追加("補正登録", C選挙人台帳管理.登録区分_補正登録)
            .コンボ設定(Me.cbo登録区分)
        End With

        '更新権限のあるユーザーだけ取込できる
        Me.cmd取込実行.Enabled = gobjユーザー.IsＤＢ更新可

    End Sub

    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 異動データは最新の台帳ＤＢに反映するので、名簿登録日と登録区分は使わない。
    ''' </summary>
    Private Sub opt異動データ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt異動データ.CheckedChanged
        Me.dtp名簿登録日.Enabled = Not Me.opt異動データ.Checked
        Me.cbo登録区分.Enabled = Not Me.opt異動データ.Checked
    End Sub

    Private Sub cmd取込実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd取込実行.Click

        Dim strファイル As String = ""
        Dim obj取込設定 As New Cホストデータ管理.st取込設定
        Dim str名簿登録日 As String
        Dim strメッセージ As String
        Dim blnデータ有無 As Boolean = False
        Dim bln異動データ As Boolean = Me.opt異動データ.Checked
        Dim blnResult As Boolean

        'ホストデータファイルの選択（取込設定のホストデータファイルを初めに示す）
        With New Cホストデータ管理
            ' If the settings lookup fails, the dialog simply opens with no file preset instead of
            ' stopping.
            If .初期設定() AndAlso .取込設定検索(obj取込設定) Then strファイル = obj取込設定.ホストデータファイル
        End With
        ' Cancelling the dialog ends the click with nothing changed.
        If Not New Cファイルダイアログ().ファイル選択(gobjIni情報.ホストデータ取込先フォルダ, strファイル) Then Exit Sub

        ' This Japanese-era date is only for the messages. 台帳ＤＢ登録 stores the same picker value in
        ' yyyy/MM/dd form.
        str名簿登録日 = C日付.和暦変換(Me.dtp名簿登録日.Value, "gy年M月d日")
        If bln異動データ Then
            strメッセージ = "「" & strファイル & "」の異動データを最新の名簿データに反映します。"
        Else
            '前回の取込で登録されなかったデータが残っていないか
            With New C選挙人台帳管理
                ' Leftover data is checked before confirming, so the user is told that it will be
                ' registered along with the new file.
                If Not .名簿閲覧ＤＢ台帳データ存在チェック(blnデータ有無) Then
                    メッセージ表示_エラー(メッセージ編集("取込データの確認でエラーが発生しました。", .エラー内容), "")
                    Exit Sub
                End If
            End With
            strメッセージ = "「" & strファイル & "」を取り込み、" & str名簿登録日 & "の名簿データとして登録します。"
            If blnデータ有無 Then
                strメッセージ &= vbNewLine & "前回取り込んで登録されなかったデータも合わせて登録します。"
            End If
        End If
        If Not メッセージ表示_確認(strメッセージ & vbNewLine & "よろしいですか？", "") Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        blnResult = ホストデータ取込(strファイル, bln異動データ)
        ' Transfer data goes straight into the latest ledger DB, so only roster imports go on to
        ' 台帳ＤＢ登録. A failed import skips it.
        If blnResult AndAlso Not bln異動データ Then
            blnResult = 台帳ＤＢ登録()
        End If
        Me.Cursor = Cursors.Default

        If Not blnResult Then
            メッセージ表示_エラー(mstrエラー内容, "")
            Exit Sub
        End If

        If bln異動データ Then
            strメッセージ = "異動データを反映しました。"
        Else
            strメッセージ = str名簿登録日 & "の名簿データを登録しました。"
        End If
        strメッセージ &= 取込結果()
        ' Any failed row gives a warning, even though the import as a whole succeeded.
        If mintエラー件数 > 0 Then
            メッセージ表示_警告(strメッセージ, "")
        Else
            メッセージ表示_情報(strメッセージ, "")
        End If

    End Sub

    ''' <summary>
    ''' ホストデータファイルを取込設定に従って読み、１件ずつ確かめて登録します。名簿データは主ＤＢの
    ''' E_SENDAI に、異動データは最新の台帳ＤＢに入ります。エラーのあるデータはログに書き、ini の
    ''' Compulsory が強制登録なら強制登録できるものを登録します。
    ''' </summary>
    Private Function ホストデータ取込(ByVal strファイル As String, ByVal bln異動データ As Boolean) As Boolean

        Dim objホストデータ管理 As New Cホストデータ管理
        Dim obj取込設定 As New Cホストデータ管理.st取込設定
        Dim obj項目設定 As Cホスト項目設定管理.st項目設定
        Dim objエラー情報() As Cホスト項目設定管理.st項目設定エラー
        Dim enmファイル形式 As Cホスト項目設定管理.ファイル形式enum
        Dim enm文字コード As Cテキストベース.EncodingEnum
        Dim objテキスト As Cテキストベース
        Dim objログ As New Cホストデータ取り込みログ
        Dim str項目別データ() As String = Nothing
        Dim str項目別エラー() As Cホスト項目設定管理.st取込エラー = Nothing
        Dim obj合計エラー As Cホスト項目設定管理.st取込エラー
        Dim blnEOF As Boolean = False
        Dim bln強制登録可 As Boolean
        Dim bln論理エラー As Boolean
        Dim blnエラー As Boolean
        Dim bln登録 As Boolean
        Dim int行番号 As Integer = 0
        Dim strエラー項目 As String = ""
        Dim intI As Integer

        ホストデータ取込 = False
        ' The counters and both manager objects are reset on each call, so results never carry
        ' over between runs.
        mint取込件数 = 0
        mintエラー件数 = 0
        mblnログ出力 = False
        mobj選挙人台帳管理 = New C選挙人台帳管理
        mobjホスト項目設定管理 = New Cホスト項目設定管理

        '取込設定・取込項目・日付形式の取得
        With objホストデータ管理
            ' The item search gets Not bln異動データ, so roster and transfer data use different item
            ' sets. OrElse stops at the first failure, and that step's error is shown.
            If Not .初期設定() OrElse Not .取込設定検索(obj取込設定) OrElse Not .取込項目検索(Not bln異動データ) Then
                mstrエラー内容 = メッセージ編集("取込設定の取得でエラーが発生しました。", .エラー内容)
                Exit Function
            End If
        End With
        If obj取込設定.ファイル形式 = Cホストデータ管理.ファイル形式_ＣＳＶ Then
            enmファイル形式 = Cホスト項目設定管理.ファイル形式enum.ＣＳＶ
        Else
            enmファイル形式 = Cホスト項目設定管理.ファイル形式enum.固定長
        End If
        ' The stored code is one-based while EncodingEnum is zero-based. For example, a setting of
        ' "1" maps to enum value 0.
        enm文字コード = CType(CInt(obj取込設定.文字コード) - 1, Cテキストベース.EncodingEnum)

        '取込項目の設定とチェック
        With mobjホスト項目設定管理
            If Not .初期設定() Then
                mstrエラー内容 = メッセージ編集("取込項目の初期設定でエラーが発生しました。", .エラー内容)
                Exit Function
            End If
            .オプション_日付エラー修正 = (obj取込設定.日付エラーシステム修正 = Cホストデータ管理.日付エラーシステム修正_する)
            .オプション_住所１分割 = (obj取込設定.住所１分割 = Cホストデータ管理.設定_あり)
            .設定クリア()
            For intI = 0 To objホストデータ管理.取込項目件数 - 1
                With objホストデータ管理(intI)
                    ' Assigning Nothing resets every field of the structure, so no value from the
                    ' previous item carries over.
                    obj項目設定 = Nothing
                    obj項目設定.str項目CD = .項目CD
                    obj項目設定.str項目名 = .項目名
                    obj項目設定.bln必須 = (.必須区分 = Cホストデータ管理.入力必須項目)
                    obj項目設定.str属性 = .項目属性
                    obj項目設定.str個別属性 = .個別属性
                    '日付の型は日付形式CDなので、日付形式（yyyymmdd など）にする
                    If .項目属性 = Cホストデータ管理.項目属性_日付 Then
                        ' For date items, 型 holds a format code. It is turned into an index and
                        ' then into that entry's format string.
                        obj項目設定.str型 = objホストデータ管理.日付形式データ(objホストデータ管理.日付形式CDtoIndex(.型)).日付形式
                    Else
                        obj項目設定.str型 = .型
                    End If
                    obj項目設定.str幅 = .桁数
                    obj項目設定.str該当値 = .該当値
                    ' The item's position lets errors from 設定チェック be mapped back to
                    ' objホストデータ管理(intI).
                    obj項目設定.int行番号 = intI
                    '先頭位置のない項目は取り込まない
                    If .先頭位置 <> "" Then
                        mobjホスト項目設定管理.設定追加(.先頭位置, obj項目設定)
                    End If
                End With
            Next
            ' There is one error slot per item.
            ReDim objエラー情報(objホストデータ管理.取込項目件数 - 1)
            If Not .設定チェック(enmファイル形式, objエラー情報) Then
                For intI = 0 To objエラー情報.GetUpperBound(0)
                    ' Any slot that differs from an empty structure marks that item as wrong. The
                    ' names are joined with "、", for example "A、B".
                    If Not objエラー情報(intI).Equals(New Cホスト項目設定管理.st項目設定エラー) Then
                        strエラー項目 &= IIf(strエラー項目 = "", "", "、").ToString & objホストデータ管理(intI).項目名
                    End If
                Next
                mstrエラー内容 = メッセージ編集("取込項目の設定に誤りがあります。", strエラー項目)
                Exit Function
            End If
        End With

        'ファイル形式にあったテキストクラス
        If enmファイル形式 = Cホスト項目設定管理.ファイル形式enum.ＣＳＶ Then
            objテキスト = New CテキストＣＳＶ
        ElseIf obj取込設定.改行コード有無 = Cホストデータ管理.改行有無_あり Then
            objテキスト = New Cテキスト固定長改行あり
        Else
            objテキスト = New Cテキスト固定長改行なし
            ' Only fixed-length data without line breaks needs the record length to know where
            ' each record ends.
            objテキスト.一行文字数 = CInt(obj取込設定.レコード長)
        End If
        ' The field widths from the item settings are used to split each record into columns.
        objテキスト.項目別文字数 = mobjホスト項目設定管理.項目長配列
        If Not objテキスト.Open(strファイル, enm文字コード) Then
            mstrエラー内容 = メッセージ編集("ホストデータファイルを開けませんでした。", objテキスト.エラー内容)
            Exit Function
        End If

        'エラーログ（exe のフォルダの Log に書く）
        My.Computer.FileSystem.CreateDirectory(gstrMyPath & "Log")
        With objログ
            .ホストデータファイル = strファイル
            .文字エンコーディング = enm文字コード
            ' Logical errors are written to the log only when the ini value Import_LogOutput is
            ' "1".
            .Is論理エラーログ出力 = (gobjIni情報.Import_LogOutput = "1")
        End With

        ホストデータ取込 = True
        Do
            If Not objテキスト.Read(str項目別データ, blnEOF) Then
                ' int行番号 has not been incremented yet, so + 1 gives the 1-based number of the line
                ' that failed.
                objログ.ログ出力("行" & (int行番号 + 1).ToString & "　" & objテキスト.エラー内容)
                mstrエラー内容 = メッセージ編集("ホストデータファイルの読込でエラーが発生しました。", objテキスト.エラー内容)
                ホストデータ取込 = False
                Exit Do
            End If
            ' EOF is checked before counting, so int行番号 counts only the data lines that were read.
            If blnEOF Then Exit Do
            int行番号 += 1

            '１件のチェック（エラーは列ごとにログへ）
            bln強制登録可 = True
            ' 取込データ識別 fills str項目別エラー for each column and clears bln強制登録可 when the row cannot be
            ' forced in.
            blnエラー = Not mobjホスト項目設定管理.取込データ識別(str項目別データ, str項目別エラー, bln強制登録可)
            If blnエラー Then
                ' A row with errors is registered only when it can be forced and the ini setting
                ' is 強制登録.
                bln登録 = bln強制登録可 AndAlso gobjIni情報.Import_Compulsory = CIni情報.Import_Compulsory_強制登録
                ' False for the row's first logged column and True after it, passed to ログ出力 for
                ' each later column.
                Dim bln１行内ログ出力済 As Boolean = False
                For intI = 0 To str項目別エラー.GetUpperBound(0)
                    ' Cleared before each column, so obj合計エラー holds only what Isエラー reports for
                    ' that column.
                    obj合計エラー = Nothing
                    If str項目別エラー(intI).Isエラー(obj合計エラー) Then
                        objログ.ログ出力(bln１行内ログ出力済, int行番号, intI, str項目別データ, 取込エラー内容(obj合計エラー), False, bln強制登録可)
                        bln１行内ログ出力済 = True
                        mblnログ出力 = True
                    End If
                Next
            Else
                bln登録 = True
            End If

            '登録
            If bln登録 Then
                bln論理エラー = False
                ' There are three outcomes. Success counts the row. A logical error logs it,
                ' counts it as an error and goes on to the next row. Any other failure stops the
                ' whole import with False.
                If mobj選挙人台帳管理.選挙人台帳登録(mobjホスト項目設定管理.ＤＢ登録データ, bln異動データ, bln論理エラー) Then
                    mint取込件数 += 1
                ElseIf bln論理エラー Then
                    objログ.ログ出力("行" & int行番号.ToString & "　" & mobj選挙人台帳管理.エラー内容, True)
                    ' The log hint is shown for logical errors only when those errors are actually
                    ' written to the log.
                    mblnログ出力 = mblnログ出力 OrElse objログ.Is論理エラーログ出力
                    blnエラー = True
                Else
                    mstrエラー内容 = メッセージ編集("行" & int行番号.ToString & "の登録でエラーが発生しました。", mobj選挙人台帳管理.エラー内容)
                    ホストデータ取込 = False
                    Exit Do
                End If
            End If
            ' A row that was forced in despite errors counts both as imported and as an error.
            If blnエラー Then mintエラー件数 += 1
        Loop

        ' The files are also closed after the Exit Do paths, so a read or registration failure
        ' still closes them.
        objテキスト.Close()
        objログ.ファイルClose()

    End Function

    ''' <summary>
    ''' 取り込んだ名簿データ（主ＤＢの E_SENDAI）を、画面の名簿登録日・登録区分で新しい台帳ＤＢにします。
    ''' 初回登録フラグ・頁番号がホストデータに無ければ、登録のときに付けます。
    ''' </summary>
    Private Function 台帳ＤＢ登録() As Boolean

        Dim obj名簿登録状況 As New C選挙人台帳管理.st名簿登録状況
        Dim blnデータ有無 As Boolean = False

        With obj名簿登録状況
            ' Stored as yyyy/MM/dd, separate from the era form shown in the messages.
            .名簿登録日 = Me.dtp名簿登録日.Value.ToString("yyyy/MM/dd")
            .登録区分 = Me.cbo登録区分.SelectedValue.ToString
            .取り込み元 = C選挙人台帳管理.取り込み元_ホスト
        End With

        With mobj選挙人台帳管理
            '登録する名簿データ（今回と前回の残り）が無ければ、空の台帳ＤＢは作らない
            If Not .名簿閲覧ＤＢ台帳データ存在チェック(blnデータ有無) Then
                mstrエラー内容 = メッセージ編集("取込データの確認でエラーが発生しました。", .エラー内容)
                Return False
            End If
            ' This check includes data left from the previous run, so a run that added no rows can
            ' still register the earlier ones.
            If Not blnデータ有無 Then
                mstrエラー内容 = "登録できる名簿データが無いため、名簿データは登録しませんでした。" & 取込結果()
                Return False
            End If
            台帳ＤＢ登録 = .台帳ＤＢ登録(Not mobjホスト項目設定管理.Is初回登録フラグ取り込み,
                                   Not mobjホスト項目設定管理.Is頁番号取り込み,
                                   obj名簿登録状況)
            ' On failure the message carries the manager's own error text.
            If Not 台帳ＤＢ登録 Then
                mstrエラー内容 = メッセージ編集("名簿データの登録でエラーが発生しました。", .エラー内容)
            End If
        End With

    End Function

    ''' <summary>
    ''' 取込件数とエラー件数（ログに書いたときはログの案内も）
    ''' </summary>
    Private Function 取込結果() As String

        取込結果 = vbNewLine & "（取込件数：" & mint取込件数.ToString & "件　エラー件数：" & mintエラー件数.ToString & "件）"
        ' This follows the log flag, which can be False even when the error count is above 0.
        If mblnログ出力 Then
            取込結果 &= vbNewLine & "エラーの内容は Log フォルダのログファイルを確認してください。"
        End If

    End Function

    ''' <summary>
    ''' 取込エラーの内容（ログに書く文）
    ''' </summary>
    Private Function 取込エラー内容(ByVal objエラー As Cホスト項目設定管理.st取込エラー) As String

        Dim strエラー As String = ""

        With objエラー
            ' Each flag is checked on its own, so several messages run together with no separator.
            ' For example, a missing required value that is also too long gives two sentences back
            ' to back.
            If .bln必須項目未設定 Then strエラー &= "必須項目が設定されていません。"
            If .bln該当値以外 Then strエラー &= "該当値以外の値です。"
            If .bln日付形式不一致 Then strエラー &= "日付の形式が一致しません。"
            If .blnデータ長オーバー Then strエラー &= "データの長さが桁数を超えています。"
            If .bln項目コード未登録 Then strエラー &= "コードが登録されていません。"
            If .bln異動事由なし Then strエラー &= "異動事由がありません。"
            If .bln全角項目半角あり Then strエラー &= "全角の項目に半角の文字があります。"
            If .bln取込項目マスタ不正 Then strエラー &= "取込項目の設定が不正です。"
        End With

        Return strエラー
    End Function

End Class
