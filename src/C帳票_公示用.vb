'--------------------------------------------------------------------------
' Name      : C帳票_公示用
'--------------------------------------------------------------------------
Friend Class C帳票_公示用
    Inherits C帳票_共通部

    ''' <summary>
    ''' Header values for the report, filled in by the caller before file creation; ヘッダーデータ設定 reads
    ''' them from the field stt印刷ヘッダーデータ, not from the detail collection.
    ''' </summary>
    Friend Structure st印刷ヘッダーデータ
        Public str閲覧日開始 As String
        Public str閲覧日終了 As String
        Public str公示日 As String
    End Structure
    ''' <summary>
    ''' One detail row, added to the base class collection as an Object and cast back in 明細データ設定;
    ''' consecutive rows with the same 閲覧申請日 and 閲覧申請連番 are drawn as one block on the sheet.
    ''' </summary>
    Friend Structure st印刷明細データ
        Public str閲覧申請日 As String
        Public str閲覧申請連番 As String
        Public str閲覧年月日 As String
        Public str申請者氏名等 As String
        Public str利用目的 As String
        Public str選挙人の範囲 As String
    End Structure
    Friend stt印刷ヘッダーデータ As st印刷ヘッダーデータ
    Friend stt印刷明細データ As st印刷明細データ
    '---------------------------------------------------------------------------
    ' Name      : New
    '---------------------------------------------------------------------------
    Public Sub New()
        '--- 継承ののクラスに設定 ----
        Me.帳票名 = "公示用閲覧状況一覧"
    End Sub

    Private mstrエラー内容 As String = ""
    Public ReadOnly Property エラー内容() As String
        Get
            Return (Me.mstrエラー内容)
        End Get
    End Property
    ''' <summary>
    ''' Both the template name and the output name come from 帳票名 set in New, so they differ only in
    ''' extension (.dat and .xls).
    ''' </summary>
    Protected Friend Overrides ReadOnly Property 雛型ファイル名() As String
        Get
            Return (Me.帳票名 & ".dat")
        End Get
    End Property
    Protected Friend Overrides ReadOnly Property 作成ファイル名() As String
        Get
            Return (Me.帳票名 & ".xls")
        End Get
    End Property
    ''' <summary>
    ''' Each record takes one sheet row, so the base class advances the detail position by one row
    ''' per record.
    ''' </summary>
    Protected Overrides ReadOnly Property 明細１件行数() As Short
        Get
            Return 1
        End Get
    End Property
    Private mdbl行高さ As Double = 0.0
    '----------------------------------------------------------------------------
    '   ヘッダーデータ設定
    '----------------------------------------------------------------------------
    Protected Overrides Sub ヘッダーデータ設定(ByRef objXlsC As ExcelCreator.XlsCreator)
        Dim strDate As String = ""

        '---------------------------
        '   タイトル、データ設定
        '---------------------------
        strDate = stt印刷ヘッダーデータ.str閲覧日開始
        ' With a start of A and an end of B the cell reads "A ～ B"; when both are equal only A is
        ' written.
        If stt印刷ヘッダーデータ.str閲覧日開始 <> stt印刷ヘッダーデータ.str閲覧日終了 Then
            strDate = strDate & " ～ " & stt印刷ヘッダーデータ.str閲覧日終了
        End If
        With objXlsC
            '--- 項目名、セル実域の検索　ＯＫ ----
            .Cell("**閲覧日範囲").Str = strDate
            .Cell("**公示日").Str = stt印刷ヘッダーデータ.str公示日
            Dim SZ1 As Size = .GetVarNamePos(セル_明細データ先頭行, 0) '現在の行高さを求める
            mdbl行高さ = .Pos(SZ1.Width, SZ1.Height).RowHeight2   '行の高さ読込ませる
        End With
    End Sub
    '----------------------------------------------------------------------------
    '   明細データ設定
    '----------------------------------------------------------------------------
    Protected Overrides Sub 明細データ設定(ByRef objXlsC As ExcelCreator.XlsCreator, ByVal intIndex As Integer, ByRef obj印刷明細データ As Object)
        ' Static locals keep their values between calls on the same instance, which lets each call
        ' compare its key with the previous row's key to detect a group break.
        Static strBefore閲覧申請日 As String = ""
        Static strBefore閲覧申請連番 As String = ""
        Dim output As st印刷明細データ
        Dim 閲覧年月日 As Size
        Dim 申請者氏名等 As Size
        Dim 利用目的 As Size
        Dim 選挙人の範囲 As Size

        output = CType(obj印刷明細データ, st印刷明細データ)
        With objXlsC
            閲覧年月日 = .GetVarNamePos("**閲覧年月日", 0)
            申請者氏名等 = .GetVarNamePos("**申請者氏名等", 0)
            利用目的 = .GetVarNamePos("**利用目的", 0)
            選挙人の範囲 = .GetVarNamePos("**選挙人の範囲", 0)

            ' intIndex counts from 1 and is a row offset from each named template cell, so record
            ' n is written n rows below the template row that the base class deletes at the end;
            ' CRLF is turned into LF so multi-line text stays as in-cell line breaks.
            .Cell("**閲覧年月日", 0, intIndex).Str = output.str閲覧年月日
            .Cell("**申請者氏名等", 0, intIndex).Str = output.str申請者氏名等.Replace(vbCrLf, vbLf)
            .Cell("**利用目的", 0, intIndex).Str = output.str利用目的.Replace(vbCrLf, vbLf)
            .Cell("**選挙人の範囲", 0, intIndex).Str = output.str選挙人の範囲.Replace(vbCrLf, vbLf)

            ' Same key as the row above: 申請者氏名等 and 利用目的 are merged with that row, and the border
            ' between the rows is erased in the 閲覧年月日 column and the one after it and in 選挙人の範囲.
            ' For keys (d,1),(d,1),(d,2), row 2 joins row 1 and row 3 starts a new block.
            If output.str閲覧申請日 = strBefore閲覧申請日 AndAlso output.str閲覧申請連番 = strBefore閲覧申請連番 Then
                Call 行間セル結合(objXlsC, 申請者氏名等.Width, 申請者氏名等.Width, intIndex + 申請者氏名等.Height)
                Call 行間セル結合(objXlsC, 利用目的.Width, 利用目的.Width, intIndex + 利用目的.Height)
                Call 行間罫線消去(objXlsC, 閲覧年月日.Width, 閲覧年月日.Width + 1, intIndex + 閲覧年月日.Height)
                Call 行間罫線消去(objXlsC, 選挙人の範囲.Width, 選挙人の範囲.Width, intIndex + 選挙人の範囲.Height)
            Else
                ' A new key becomes the value that the following rows are compared against.
                strBefore閲覧申請日 = output.str閲覧申請日               'ブレイク項目保存
                strBefore閲覧申請連番 = output.str閲覧申請連番           'ブレイク項目保存
            End If
        End With
    End Sub
End Class
