' Fills an Excel template for the elector roll viewing status list through the ExcelCreator
' XlsCreator object, as a subclass of C帳票_共通部. The caller loads stt印刷ヘッダーデータ, and the header
' override writes the viewing date range and published count into named template cells. Each
' detail row is then written by 明細データ設定, which receives its row index and a boxed st印刷明細データ.
' Consecutive rows of the same application, matched by application date and serial number
' remembered between calls, have their cells joined and inner borders removed, so rows must arrive
' grouped by application.
Imports ExcelCreator


Friend Class C帳票_名簿閲覧状況一覧表
    Inherits C帳票_共通部
#Region "メンバー変数-------------------------------------------------"

    Private mstrエラー内容 As String = ""
    Private mdbl行高さ As Double = 0
    Friend stt印刷ヘッダーデータ As st印刷ヘッダーデータ
    Friend stt印刷明細データ As st印刷明細データ

#End Region
#Region "構造体-------------------------------------------------------"
    ''' <summary>
    ''' 印刷項目を保持するデータ構造体
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure st印刷ヘッダーデータ
        ''' <summary>
        ''' 閲覧日開始
        ''' </summary>
        ''' <remarks></remarks>
        Dim str閲覧日開始 As String
        ''' <summary>
        ''' 閲覧日終了
        ''' </summary>
        ''' <remarks></remarks>
        Dim str閲覧日終了 As String
        ''' <summary>
        ''' 公表件数
        ''' </summary>
        ''' <remarks></remarks>
        Dim str公表件数 As String
    End Structure
    Friend Structure st印刷明細データ
        ''' <summary>
        ''' 閲覧申請日
        ''' </summary>
        ''' <remarks></remarks>
        Dim str閲覧申請日 As String
        ''' <summary>
        ''' 閲覧申請連番
        ''' </summary>
        ''' <remarks></remarks>
        Dim str閲覧申請連番 As String
        ''' <summary>
        ''' 閲覧年月日
        ''' </summary>
        ''' <remarks></remarks>
        Dim str閲覧年月日 As String
        ''' <summary>
        ''' 閲覧申出者
        ''' </summary>
        ''' <remarks></remarks>
        Dim str閲覧申出者 As String
        ''' <summary>
        ''' 代表者
        ''' </summary>
        ''' <remarks></remarks>
        Dim str代表者 As String
        ''' <summary>
        ''' 利用目的
        ''' </summary>
        ''' <remarks></remarks>
        Dim str利用目的 As String
        ''' <summary>
        ''' 選挙人の範囲
        ''' </summary>
        ''' <remarks></remarks>
        Dim str選挙人の範囲 As String
        ''' <summary>
        ''' 閲覧者
        ''' </summary>
        ''' <remarks></remarks>
        Dim str閲覧者 As String
    End Structure

#End Region
#Region "プロパティ--------------------------------------------------"
    Public ReadOnly Property エラー内容() As String
        Get
            Return mstrエラー内容
        End Get
    End Property
    ''' <summary>
    ''' 雛型（とじこみ）ファイル名
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Overrides ReadOnly Property 雛型ファイル名() As String
        Get
            ' Built from 帳票名 as set in the constructor, giving 選挙人名簿閲覧状況一覧.dat here; the .xls name
            ' below follows the same rule.
            Return Me.帳票名 & ".dat"
        End Get
    End Property
    ''' <summary>
    ''' 作成ファイル名
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Overrides ReadOnly Property 作成ファイル名() As String
        Get
            Return Me.帳票名 & ".xls"
        End Get
    End Property
    ''' <summary>
    ''' 明細１件行数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>１件あたりの使用行数を戻す</remarks>
    Protected Overrides ReadOnly Property 明細１件行数() As Short
        Get
            ' Each detail takes a single sheet row, which is why 明細データ設定 uses intIndex directly as
            ' the row offset from each named cell.
            Return 1
        End Get
    End Property
#End Region
#Region "メソッド----------------------------------------------------"
    ''' <summary>
    ''' ヘッダー部データ設定（雛型にデータ設定を行う）
    ''' </summary>
    ''' <param name="objXlsC"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub ヘッダーデータ設定(ByRef objXlsC As XlsCreator)
        Dim str閲覧日範囲 As String = ""

        'ヘッダ部
        str閲覧日範囲 = stt印刷ヘッダーデータ.str閲覧日開始
        ' When start and end are equal, only one date is shown: 2008/11/01 and 2008/11/05 become
        ' "2008/11/01 ～ 2008/11/05", while two copies of 2008/11/01 give just "2008/11/01".
        If stt印刷ヘッダーデータ.str閲覧日開始 <> stt印刷ヘッダーデータ.str閲覧日終了 Then str閲覧日範囲 &= " ～ " & stt印刷ヘッダーデータ.str閲覧日終了
        objXlsC.Cell("**閲覧日範囲").Str = str閲覧日範囲
        objXlsC.Cell("**公表件数").Str = stt印刷ヘッダーデータ.str公表件数

        '罫線の制御などに使う「１行の高さ」を求める
        Dim sz As Size = objXlsC.GetVarNamePos(セル_明細データ先頭行, 0)
        mdbl行高さ = objXlsC.Pos(sz.Width, sz.Height).RowHeight2
    End Sub

    ''' <summary>
    ''' 明細部データ設定（雛型にデータ設定を行う）
    ''' </summary>
    ''' <param name="objXlsC"></param>
    ''' <param name="intIndex"></param>
    ''' <param name="obj印刷明細データ"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub 明細データ設定(ByRef objXlsC As XlsCreator, ByVal intIndex As Integer, ByRef obj印刷明細データ As Object)
        ' Static locals keep the previous row's application date and serial between calls on this
        ' instance. They start empty, so the first row counts as a new application unless both of
        ' its keys are empty too.
        Static str前閲覧日 As String = ""
        Static str前閲覧連番 As String = ""

        Dim stt_明細データ As New st印刷明細データ
        ' The argument must hold a boxed st印刷明細データ; CType unboxes it and replaces the instance
        ' created above, and any other type raises InvalidCastException.
        stt_明細データ = CType(obj印刷明細データ, st印刷明細データ)


        '閲覧日と閲覧連番が同一の時に罫線を消す
        Dim stt_閲覧年月日 As Size = objXlsC.GetVarNamePos("**閲覧年月日")
        Dim stt_閲覧申出者 As Size = objXlsC.GetVarNamePos("**閲覧申出者")
        Dim stt_代表者 As Size = objXlsC.GetVarNamePos("**代表者")
        Dim stt_利用目的 As Size = objXlsC.GetVarNamePos("**利用目的")
        Dim stt_選挙人の範囲 As Size = objXlsC.GetVarNamePos("**選挙人の範囲")
        Dim stt_閲覧者 As Size = objXlsC.GetVarNamePos("**閲覧者")

        '以下パラメーターは出力する必要がある
        '◎代表者・閲覧者 -> 改行は"LF（vbLF）"のみとする
        '◎利用目的・選挙人の範囲  -> 改行は"LF（vbLF）"のみとする
        objXlsC.Cell("**閲覧年月日", 0, intIndex).Str = stt_明細データ.str閲覧年月日
        objXlsC.Cell("**閲覧申出者", 0, intIndex).Str = stt_明細データ.str閲覧申出者
        ' Each CR LF pair becomes a single LF; a lone CR is left unchanged.
        objXlsC.Cell("**代表者", 0, intIndex).Str = stt_明細データ.str代表者.Replace(vbCrLf, vbLf)
        objXlsC.Cell("**利用目的", 0, intIndex).Str = stt_明細データ.str利用目的.Replace(vbCrLf, vbLf)
        objXlsC.Cell("**選挙人の範囲", 0, intIndex).Str = stt_明細データ.str選挙人の範囲.Replace(vbCrLf, vbLf)
        objXlsC.Cell("**閲覧者", 0, intIndex).Str = stt_明細データ.str閲覧者.Replace(vbCrLf, vbLf)

        ' Both keys must match the previous row; the same date with a new serial starts a new
        ' group.
        If stt_明細データ.str閲覧申請日 = str前閲覧日 _
        AndAlso stt_明細データ.str閲覧申請連番 = str前閲覧連番 Then
            '連続した同一申請の時は各段を結合しておく
            行間セル結合(objXlsC, stt_閲覧申出者.Width, stt_閲覧申出者.Width, stt_閲覧申出者.Height + intIndex)
            行間セル結合(objXlsC, stt_代表者.Width, stt_代表者.Width, stt_代表者.Height + intIndex)
            行間セル結合(objXlsC, stt_利用目的.Width, stt_利用目的.Width, stt_利用目的.Height + intIndex)
            行間セル結合(objXlsC, stt_選挙人の範囲.Width, stt_選挙人の範囲.Width, stt_選挙人の範囲.Height + intIndex)
            行間罫線消去(objXlsC, stt_閲覧年月日.Width, stt_閲覧者.Width + 1, stt_閲覧年月日.Height + intIndex)
        Else
            ' Keys change only when a new application begins; inside a group they already equal
            ' the current row.
            str前閲覧日 = stt_明細データ.str閲覧申請日
            str前閲覧連番 = stt_明細データ.str閲覧申請連番
        End If
    End Sub

#End Region
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.帳票名 = "選挙人名簿閲覧状況一覧"
    End Sub

End Class
