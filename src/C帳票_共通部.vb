'--------------------------------------------------------------------------
' Name          : 帳票_共通部
' Content       : 帳票基本クラス
'--------------------------------------------------------------------------
Friend MustInherit Class C帳票_共通部
    ''' <summary>
    ''' Set by the derived class constructor; the derived file name properties are built from it.
    ''' </summary>
    Friend 帳票名 As String = ""
    ''' <summary>
    ''' Template variable that marks the detail row copied for every record and deleted by 終了処理
    ''' afterwards.
    ''' </summary>
    Protected Const セル_明細データ先頭行 As String = "**明細データ先頭行"
    '---------------------------------------------------------------------------
    ' プロパティー定義
    '---------------------------------------------------------------------------
    Friend 雛型ファイルパス As String = ""
    Private str雛型ファイルパス As String

    Protected Friend MustOverride ReadOnly Property 雛型ファイル名() As String

    Friend 作成ファイルパス As String = ""
    Private str作成ファイルパス As String

    Private strMessage As String = ""
    ''' <summary>
    ''' With main text "X" and an exception, the stored Message becomes "X", CRLF, "(" and the
    ''' exception source, CRLF, then the exception message and ")"; without an exception it is just
    ''' "X".
    ''' </summary>
    Protected Sub エラーメッセージ編集(ByVal str主メッセージ As String, Optional ByRef ex As Exception = Nothing)
        strMessage = str主メッセージ
        If Not (ex Is Nothing) Then
            strMessage = strMessage & vbCrLf & "(" & ex.Source
            strMessage = strMessage & vbCrLf & ex.Message & ")"
        End If
    End Sub

    Protected Friend MustOverride ReadOnly Property 作成ファイル名() As String
    '印刷明細データコレクション
    Protected mcol印刷明細データ As New Collection
    Protected MustOverride ReadOnly Property 明細１件行数() As Short

    ''' <summary>
    ''' Declared WithEvents so that mXlsC_Error can turn the library's Error event into an exception
    ''' inside ファイル作成.
    ''' </summary>
    Protected WithEvents mXlsC As New ExcelCreator.XlsCreator

    Friend ReadOnly Property Message() As String
        Get
            Return (Me.strMessage)
        End Get
    End Property
    Protected MustOverride Sub ヘッダーデータ設定(ByRef objXlsC As ExcelCreator.XlsCreator)
    Protected MustOverride Sub 明細データ設定(ByRef objXlsC As ExcelCreator.XlsCreator, ByVal int明細データ設定行 As Integer, ByRef 印刷明細データ As Object)

    ''' <summary>
    ''' "abc" becomes LF &amp; "abc"; an empty or all-blank value is returned unchanged, so no blank
    ''' line is added for missing items.
    ''' </summary>
    Friend Shared Function 改行付加(ByVal str出力データ As String) As String
        If str出力データ.Trim.Length <> 0 Then
            Return ("" & vbLf & str出力データ)    '改行 + 項目
        Else
            Return (str出力データ)
        End If
    End Function
    Friend Sub 印刷明細データ初期化()
        With Me.mcol印刷明細データ
            .Clear()
        End With
    End Sub
    Friend Sub 印刷明細データ追加(ByVal obj印刷明細データ As Object)
        With Me.mcol印刷明細データ
            .Add(obj印刷明細データ)
        End With
    End Sub
    '-------------------------------------------------------------------------------
    '@  概要      : 出力帳票のファイルを作成します
    '@            : 作成するファイル名は"作成ファイルパス＋作成ファイル名"のとおり
    '@            : 雛型となるファイル名は"雛型ファイルパス+雛型ファイル名"のとおり
    '@            : 雛型ファイルは必ず存在する必要が有ります
    '@  引数      : なし
    '@  戻り値    : True：正常作成　False：異常終了
    '@  備考      : 雛型ファイル内の表示項目位置も設定されているため
    '@            : この関数を実行する前に余白設定、プロパティー設定、
    '@            : 値追加など行わないこと
    '@            : 但し、印刷日付、曜日、ページ数については設定しない
    '-------------------------------------------------------------------------------
    Friend Function ファイル作成() As Boolean
        Dim blnRet As Boolean = False   '返り値　True:正常終了　False:異常終了
        Dim strMsg As String = ""       '
        Dim strMoto雛型ファイル As String      '
        Dim strMoto作成ファイル As String      '

        '-------------------------------------------------------------------------------
        '   雛型を元にして、作成する
        '-------------------------------------------------------------------------------
        strMoto雛型ファイル = 雛型ファイルパス & 雛型ファイル名
        strMoto作成ファイル = 作成ファイルパス & 作成ファイル名
        With Me.mXlsC
            Try
                ' strMsg is set before each stage, so the Catch reports the stage that failed
                ' (open, fill or close).
                strMsg = "エクセルブックのオープンで異常が発生したため処理できません。"
                ' Creates the output book from the template; the output path comes first and the
                ' template path second.
                .OpenBook(strMoto作成ファイル, strMoto雛型ファイル)
                strMsg = "エクセルブックへのデータ設定で異常が発生したため処理できません。"
                データ設定(mXlsC)
                strMsg = "エクセルブックのクローズで異常が発生したため処理できません。"
                .CloseBook(True)
                blnRet = True       '戻り値　True  (正常終了)
            Catch exc As Exception
                エラーメッセージ編集(strMsg, exc)
            Finally
                ' If a sheet is still open, for example after a failure before CloseBook(True),
                ' the book is closed without saving.
                If .SheetCount >= 1 Then
                    Call .CloseBook(False)
                End If
                If Not blnRet Then
                    strMoto作成ファイル = ""
                End If
            End Try
        End With
        Return (blnRet)
    End Function
    Protected Overridable Sub データ設定(ByRef objXlsC As ExcelCreator.XlsCreator)
        Dim int明細行数 As Integer = 0
        Dim int循環 As Integer = 0 '処理カウンタ
        Dim int明細データ先頭行 As Integer = 0 '明細データ現在行
        Dim obj印刷明細データ As Object = Nothing

        With objXlsC
            Call ヘッダーデータ設定(objXlsC) '

            ' Height is the template detail row. For row R and three records, rows are inserted at
            ' R+1, R+2 and R+3 and filled with offsets 1, 2 and 3; 終了処理 then deletes R so the
            ' records move up.
            Dim sz As Size = .GetVarNamePos(セル_明細データ先頭行, 0) '明細データ先頭行設定開始行
            int明細データ先頭行 = sz.Height
            For int循環 = 0 To Me.mcol印刷明細データ.Count - 1
                obj印刷明細データ = Me.mcol印刷明細データ.Item(int循環 + 1)
                ' The counter is advanced before the copy, so the first copy lands directly below
                ' the template row and never overwrites it.
                int明細行数 = int明細行数 + Me.明細１件行数
                Call シート内行コピー(objXlsC, int明細データ先頭行, int明細データ先頭行 + int明細行数, 明細１件行数)
                Call 明細データ設定(objXlsC, int明細行数, obj印刷明細データ)
            Next
        End With
        ' Runs after every record is placed, because each copy uses the template row as its
        ' source; removing that row earlier would leave nothing to copy from.
        Call Me.終了処理(objXlsC, int明細データ先頭行, Me.明細１件行数)
    End Sub
    Protected Overridable Sub 終了処理(ByRef objXlsC As ExcelCreator.XlsCreator, ByVal 明細データ先頭行 As Integer, ByVal int明細１件行数 As Integer)
        Call objXlsC.RowDelete(明細データ先頭行, int明細１件行数)
    End Sub
    ''' <summary>
    ''' Inserts empty rows at the destination, copies the source rows into them one by one, and then
    ''' copies columns 0 to 255 of the source block onto the new rows starting in column A.
    ''' </summary>
    Protected Sub シート内行コピー(ByRef objXlsC As ExcelCreator.XlsCreator, ByVal intコピー元先頭行 As Integer, ByVal intコピー先先頭行 As Integer, ByVal intコピー行数 As Integer)
        Dim int循環 As Integer
        With objXlsC
            Call .RowInsert(intコピー先先頭行, intコピー行数)
            For int循環 = 0 To intコピー行数 - 1
                Call .RowCopy(intコピー元先頭行 + int循環, intコピー先先頭行 + int循環)
            Next
            '２行目からのコピー貼り付け
            Call .Pos(0, intコピー元先頭行, 255, intコピー元先頭行 + intコピー行数 - 1).Copy("A" & (intコピー先先頭行 + 1).ToString)
        End With
    End Sub
    '------------------------------------------------------------------
    '行コピー時セル結合用
    '------------------------------------------------------------------
    Protected Sub 行間セル結合(ByRef objXlsC As ExcelCreator.XlsCreator, ByVal intSX As Integer, ByVal intEX As Integer, ByVal intEY As Integer)
        With objXlsC
            ' Merges row intEY-1 with row intEY across columns intSX to intEX, joining the current
            ' detail row to the one above it.
            .Pos(intSX, intEY - 1, intEX, intEY).Attr.Joint = True
        End With
    End Sub

    Protected Sub 行間罫線消去(ByRef objXlsC As ExcelCreator.XlsCreator, ByVal intSX As Integer, ByVal intEX As Integer, ByVal intEY As Integer)
        With objXlsC
            ' Both the bottom border of the upper row and the top border of the lower row are
            ' cleared, so no line remains between the two rows.
            .Pos(intSX, intEY - 1, intEX, intEY - 1).Attr.LineBottom = ExcelCreator.xlLineStyle.lsNone
            .Pos(intSX, intEY, intEX, intEY).Attr.LineTop = ExcelCreator.xlLineStyle.lsNone
        End With
    End Sub
    Private Sub mXlsC_Error(ByVal sender As Object, ByVal e As ExcelCreator.XlsCreatorEventArgs) Handles mXlsC.Error
        ' Err.Raise throws, so a library error stops the current step, and the Catch in ファイル作成
        ' turns it into Message.
        Err.Raise(mXlsC.ErrorNo, sender.ToString, mXlsC.ErrorMessage)
    End Sub

    '------------------------------------------
    '   コンストラクタ
    '------------------------------------------
    Friend Sub New()
    End Sub
End Class
