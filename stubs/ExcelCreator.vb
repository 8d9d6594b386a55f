' Stands in for ExcelCreator.XlsCreator (the report-making component). Only the members the report
' classes (C帳票_共通部, C帳票_公示用, C帳票_名簿閲覧状況一覧表) call, handed on to NPOI's HSSF (.xls).
' A template (.dat, an .xls inside) treats the cells that read "**name" as variable cells.
Imports System.Drawing
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace ExcelCreator

    ''' <summary>
    ''' 罫線の種類
    ''' </summary>
    Public Enum xlLineStyle
        ''' <summary>
        ''' lsNone is the only line kind this stub defines, while the component's own enumeration
        ''' also holds kinds that draw a line. 罫線種類 throws for any value other than lsNone, so any
        ''' other number cast to this type ends in the Error event.
        ''' </summary>
        lsNone = 0
    End Enum

    ''' <summary>
    ''' Error イベントの引数。エラーの内容は XlsCreator.ErrorNo / ErrorMessage で読む。
    ''' </summary>
    Public Class XlsCreatorEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' 雛型ブックを開き、変数名または位置でセルに書き込み、行を挿入・複写・削除して保存する。
    ''' 操作は先頭シートに対して行う。失敗したときは例外を投げず、ErrorNo / ErrorMessage を
    ''' 設定して Error イベントを起こす。
    ''' </summary>
    Public Class XlsCreator
        ''' <summary>変数セルの目印</summary>
        Private Const 変数名接頭辞 As String = "**"
        ''' <summary>行の最終列（.xls は 256 列）</summary>
        Private Const 最終列 As Integer = 255

        Private mobjBook As HSSFWorkbook = Nothing
        Private mstr作成ファイル As String = ""
        ' 雛型に書かれていた変数名（保存時に残っているものを消す）
        Private mcol変数名 As New HashSet(Of String)
        ' 罫線を変えた書式（元の書式番号と変更内容ごとに一つ）
        Private mcol罫線書式 As New Dictionary(Of String, ICellStyle)
        Private mintErrorNo As Integer = 0
        Private mstrErrorMessage As String = ""

        Public Event [Error](ByVal sender As Object, ByVal e As XlsCreatorEventArgs)

        Public ReadOnly Property ErrorNo() As Integer
            Get
                Return mintErrorNo
            End Get
        End Property

        Public ReadOnly Property ErrorMessage() As String
            Get
                Return mstrErrorMessage
            End Get
        End Property

        ''' <summary>
        ''' 開いているブックのシート数。ブックを開いていなければ 0。
        ''' </summary>
        Public ReadOnly Property SheetCount() As Integer
            Get
                If mobjBook Is Nothing Then Return 0
                Return mobjBook.NumberOfSheets
            End Get
        End Property

        '-------------------------------------------------------------------------------
        '   ブック
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' 雛型ファイルを読み込み、作成ファイルとして開く。作成ファイルは CloseBook(True) で書き出す。
        ''' </summary>
        Public Sub OpenBook(ByVal str作成ファイル As String, ByVal str雛型ファイル As String)
            Try
                Using fs As New FileStream(str雛型ファイル, FileMode.Open, FileAccess.Read)
                    mobjBook = New HSSFWorkbook(fs)
                End Using
                mstr作成ファイル = str作成ファイル
                mcol罫線書式.Clear()
                mcol変数名.Clear()
                For Each objCell As ICell In 全セル()
                    If 文字列(objCell).StartsWith(変数名接頭辞) Then mcol変数名.Add(文字列(objCell))
                Next
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        ''' <summary>
        ''' ブックを閉じる。True のときは、値の設定されなかった変数セルを空にしてから作成ファイルに保存する。
        ''' </summary>
        Public Sub CloseBook(ByVal bln保存 As Boolean)
            Try
                If bln保存 Then
                    For Each objCell As ICell In 全セル()
                        If mcol変数名.Contains(文字列(objCell)) Then objCell.SetCellType(CellType.Blank)
                    Next
                    Using fs As New FileStream(mstr作成ファイル, FileMode.Create, FileAccess.Write)
                        mobjBook.Write(fs)
                    End Using
                End If
                mobjBook = Nothing
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        '-------------------------------------------------------------------------------
        '   セル
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' 変数名 "**…" と書かれたセルの位置（Width = 列、Height = 行、0 起点）。
        ''' intIndex は何番目に見つかったものか（0 = 先頭。上の行から、行内は左の列から数える）。
        ''' 見つからないときは (-1, -1)。
        ''' </summary>
        Public Function GetVarNamePos(ByVal str変数名 As String, Optional ByVal intIndex As Integer = 0) As Size
            Try
                Dim int件数 As Integer = 0
                For Each objCell As ICell In 全セル()
                    If 文字列(objCell) = str変数名 Then
                        If int件数 = intIndex Then Return New Size(objCell.ColumnIndex, objCell.RowIndex)
                        int件数 += 1
                    End If
                Next
                Throw New ArgumentException("変数名 " & str変数名 & " のセルがありません。")
            Catch ex As Exception
                エラー通知(ex)
            End Try
            Return New Size(-1, -1)
        End Function

        ''' <summary>
        ''' 変数名のセル（先頭のもの）から列 dx、行 dy ずれたセル。
        ''' </summary>
        Public Function Cell(ByVal str変数名 As String, Optional ByVal dx As Integer = 0, Optional ByVal dy As Integer = 0) As XlsPos
            Dim sz As Size = GetVarNamePos(str変数名, 0)
            Return New XlsPos(Me, sz.Width + dx, sz.Height + dy, sz.Width + dx, sz.Height + dy)
        End Function

        ''' <summary>
        ''' 位置で指定するセル（x = 列、y = 行、0 起点）。
        ''' </summary>
        Public Function Pos(ByVal x As Integer, ByVal y As Integer) As XlsPos
            Return New XlsPos(Me, x, y, x, y)
        End Function

        ''' <summary>
        ''' 位置で指定するセル範囲（左上 x1, y1 から右下 x2, y2 まで）。
        ''' </summary>
        Public Function Pos(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As XlsPos
            Return New XlsPos(Me, x1, y1, x2, y2)
        End Function

        '-------------------------------------------------------------------------------
        '   行
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' 行 intRow の位置に空行を intCount 行挿入する。下の行（結合を含む）は下へずれる。
        ''' </summary>
        Public Sub RowInsert(ByVal intRow As Integer, ByVal intCount As Integer)
            Try
                行移動(intRow, intCount)
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        ''' <summary>
        ''' 行 intSrc を行 intDst に複写する（値、書式、行の高さ、行内の結合）。
        ''' </summary>
        Public Sub RowCopy(ByVal intSrc As Integer, ByVal intDst As Integer)
            Try
                範囲複写(0, intSrc, 最終列, intSrc, 0, intDst)
                Dim objSrc As IRow = シート().GetRow(intSrc)
                If objSrc IsNot Nothing Then 行取得(intDst).Height = objSrc.Height
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        ''' <summary>
        ''' 行 intRow から intCount 行を削除する。下の行（結合を含む）は上へずれる。
        ''' </summary>
        Public Sub RowDelete(ByVal intRow As Integer, ByVal intCount As Integer)
            Try
                Dim int最終行 As Integer = intRow + intCount - 1
                ' 削除する行にかかる結合は外す
                結合解除(New XlsPos(Me, 0, intRow, 最終列, int最終行))
                For y As Integer = intRow To int最終行
                    If シート().GetRow(y) IsNot Nothing Then シート().RemoveRow(シート().GetRow(y))
                Next
                行移動(int最終行 + 1, -intCount)
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        '-------------------------------------------------------------------------------
        '   XlsPos から呼ばれる処理
        '-------------------------------------------------------------------------------
        Friend Sub 値設定(ByVal objPos As XlsPos, ByVal str値 As String)
            Try
                For y As Integer = objPos.Y1 To objPos.Y2
                    For x As Integer = objPos.X1 To objPos.X2
                        セル取得(x, y).SetCellValue(str値)
                    Next
                Next
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        ''' <summary>
        ''' 行の高さ（ポイント）
        ''' </summary>
        Friend Function 行高さ(ByVal objPos As XlsPos) As Double
            Try
                Dim objRow As IRow = シート().GetRow(objPos.Y1)
                If objRow Is Nothing Then Return シート().DefaultRowHeightInPoints
                Return objRow.HeightInPoints
            Catch ex As Exception
                エラー通知(ex)
            End Try
            Return 0
        End Function

        ''' <summary>
        ''' 範囲を A1 形式で指定した位置へ複写する。
        ''' </summary>
        Friend Sub 複写(ByVal objPos As XlsPos, ByVal str複写先 As String)
            Try
                Dim objRef As New CellReference(str複写先)
                範囲複写(objPos.X1, objPos.Y1, objPos.X2, objPos.Y2, objRef.Col, objRef.Row)
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        ''' <summary>
        ''' 範囲を結合する。重なる結合があれば、それも含めた一つの結合にする。
        ''' 左上以外のセルの値は消える（書式は残る）。
        ''' </summary>
        Friend Sub 結合(ByVal objPos As XlsPos)
            Try
                Dim x1 As Integer = objPos.X1, y1 As Integer = objPos.Y1
                Dim x2 As Integer = objPos.X2, y2 As Integer = objPos.Y2
                With シート()
                    ' 広げた範囲がさらに別の結合に重なることもあるので、重なりがなくなるまで繰り返す
                    Dim bln重なり As Boolean = True
                    Do While bln重なり
                        bln重なり = False
                        For i As Integer = .NumMergedRegions - 1 To 0 Step -1
                            Dim objArea As CellRangeAddress = .GetMergedRegion(i)
                            If objArea.FirstRow <= y2 AndAlso objArea.LastRow >= y1 AndAlso objArea.FirstColumn <= x2 AndAlso objArea.LastColumn >= x1 Then
                                x1 = Math.Min(x1, objArea.FirstColumn) : y1 = Math.Min(y1, objArea.FirstRow)
                                x2 = Math.Max(x2, objArea.LastColumn) : y2 = Math.Max(y2, objArea.LastRow)
                                .RemoveMergedRegion(i)
                                bln重なり = True
                            End If
                        Next
                    Loop
                    .AddMergedRegion(New CellRangeAddress(y1, y2, x1, x2))
                    For y As Integer = y1 To y2
                        For x As Integer = x1 To x2
                            Dim objCell As ICell = セル取得(x, y, False)
                            If objCell IsNot Nothing AndAlso Not (x = x1 AndAlso y = y1) Then objCell.SetCellType(CellType.Blank)
                        Next
                    Next
                End With
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        ''' <summary>
        ''' 範囲にかかる結合を外す
        ''' </summary>
        Friend Sub 結合解除(ByVal objPos As XlsPos)
            Try
                With シート()
                    For i As Integer = .NumMergedRegions - 1 To 0 Step -1
                        Dim objArea As CellRangeAddress = .GetMergedRegion(i)
                        If objArea.FirstRow <= objPos.Y2 AndAlso objArea.LastRow >= objPos.Y1 AndAlso objArea.FirstColumn <= objPos.X2 AndAlso objArea.LastColumn >= objPos.X1 Then .RemoveMergedRegion(i)
                    Next
                End With
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        ''' <summary>
        ''' 範囲内のセルの上罫線（bln上 = True）または下罫線を設定する。
        ''' </summary>
        Friend Sub 罫線設定(ByVal objPos As XlsPos, ByVal bln上 As Boolean, ByVal value As xlLineStyle)
            Try
                Dim enm罫線 As BorderStyle = 罫線種類(value)
                For y As Integer = objPos.Y1 To objPos.Y2
                    For x As Integer = objPos.X1 To objPos.X2
                        Dim objCell As ICell = セル取得(x, y, False)
                        If objCell Is Nothing Then Continue For
                        ' 書式は他のセルと共有されているので、変更した写しを作って差し替える
                        Dim strKey As String = objCell.CellStyle.Index & ":" & bln上 & ":" & enm罫線
                        If Not mcol罫線書式.ContainsKey(strKey) Then
                            Dim objStyle As ICellStyle = mobjBook.CreateCellStyle()
                            objStyle.CloneStyleFrom(objCell.CellStyle)
                            If bln上 Then objStyle.BorderTop = enm罫線 Else objStyle.BorderBottom = enm罫線
                            mcol罫線書式.Add(strKey, objStyle)
                        End If
                        objCell.CellStyle = mcol罫線書式(strKey)
                    Next
                Next
            Catch ex As Exception
                エラー通知(ex)
            End Try
        End Sub

        '-------------------------------------------------------------------------------
        '   内部処理
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' 失敗を ErrorNo / ErrorMessage に残し、Error イベントを起こす。
        ''' ErrorNo は VB の Err.Number（例外の種類に応じた番号）。
        ''' </summary>
        Private Sub エラー通知(ByVal ex As Exception)
            mintErrorNo = Err.Number
            mstrErrorMessage = ex.Message
            RaiseEvent [Error](Me, New XlsCreatorEventArgs)
        End Sub

        ''' <summary>
        ''' 行 y1 から最終行までを n 行ずらす（n が負なら上へ）。行内の結合も一緒にずれ、空いた位置は行なしになる。
        ''' </summary>
        Private Sub 行移動(ByVal y1 As Integer, ByVal n As Integer)
            With シート()
                Dim y2 As Integer = .LastRowNum
                If y1 > y2 Then Return
                ' NPOI は行のない位置から移すとき、移し先に前の行（高さ）を残すので、空の行を作って一緒に移す
                For y As Integer = y1 To y2
                    行取得(y)
                Next
                .ShiftRows(y1, y2, n, True, False)
                ' 移した後に空いた位置の行を取り除く
                Dim int空き先頭 As Integer = If(n > 0, y1, Math.Max(y1, y2 + n + 1))
                Dim int空き最終 As Integer = If(n > 0, Math.Min(y2, y1 + n - 1), y2)
                For y As Integer = int空き先頭 To int空き最終
                    If .GetRow(y) IsNot Nothing Then .RemoveRow(.GetRow(y))
                Next
            End With
        End Sub

        Private Function シート() As ISheet
            ' Every cell, row, merge and border operation here works on the first sheet only. The
            ' stub has no way to pick another sheet, unlike the component, whose sheet number
            ' property chooses the sheet that these calls act on.
            Return mobjBook.GetSheetAt(0)
        End Function

        Private Function 行取得(ByVal y As Integer) As IRow
            Dim objRow As IRow = シート().GetRow(y)
            If objRow Is Nothing Then objRow = シート().CreateRow(y)
            Return objRow
        End Function

        ''' <summary>
        ''' セル（x = 列、y = 行）。bln作成 = False のときは、ないセルは Nothing。
        ''' </summary>
        Private Function セル取得(ByVal x As Integer, ByVal y As Integer, Optional ByVal bln作成 As Boolean = True) As ICell
            Dim objRow As IRow = シート().GetRow(y)
            If objRow Is Nothing Then
                If Not bln作成 Then Return Nothing
                objRow = 行取得(y)
            End If
            Dim objCell As ICell = objRow.GetCell(x)
            If objCell Is Nothing AndAlso bln作成 Then objCell = objRow.CreateCell(x)
            Return objCell
        End Function

        ''' <summary>
        ''' 先頭シートの全セル（上の行から、行内は左の列から）
        ''' </summary>
        Private Iterator Function 全セル() As IEnumerable(Of ICell)
            With シート()
                For y As Integer = .FirstRowNum To .LastRowNum
                    Dim objRow As IRow = .GetRow(y)
                    If objRow Is Nothing Then Continue For
                    For Each objCell As ICell In objRow.Cells
                        Yield objCell
                    Next
                Next
            End With
        End Function

        ''' <summary>
        ''' 文字列セルの値。文字列セルでなければ ""。
        ''' </summary>
        Private Shared Function 文字列(ByVal objCell As ICell) As String
            If objCell.CellType <> CellType.String Then Return ""
            Return objCell.StringCellValue
        End Function

        ''' <summary>
        ''' 範囲 (x1, y1)-(x2, y2) を (dx, dy) を左上として複写する。
        ''' 複写元の空のセルは複写先でも空になる。範囲内の結合も複写する。
        ''' </summary>
        Private Sub 範囲複写(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal dx As Integer, ByVal dy As Integer)
            For y As Integer = y1 To y2
                For x As Integer = x1 To x2
                    Dim objSrc As ICell = セル取得(x, y, False)
                    If objSrc Is Nothing Then
                        Dim objOld As ICell = セル取得(dx + x - x1, dy + y - y1, False)
                        If objOld IsNot Nothing Then objOld.Row.RemoveCell(objOld)
                    Else
                        セル複写(objSrc, セル取得(dx + x - x1, dy + y - y1))
                    End If
                Next
            Next
            Dim col結合 As New List(Of CellRangeAddress)
            With シート()
                For i As Integer = 0 To .NumMergedRegions - 1
                    Dim objArea As CellRangeAddress = .GetMergedRegion(i)
                    If objArea.FirstRow >= y1 AndAlso objArea.LastRow <= y2 AndAlso objArea.FirstColumn >= x1 AndAlso objArea.LastColumn <= x2 Then col結合.Add(objArea)
                Next
            End With
            For Each objArea As CellRangeAddress In col結合
                結合(New XlsPos(Me, dx + objArea.FirstColumn - x1, dy + objArea.FirstRow - y1, dx + objArea.LastColumn - x1, dy + objArea.LastRow - y1))
            Next
        End Sub

        Private Shared Sub セル複写(ByVal objSrc As ICell, ByVal objDst As ICell)
            objDst.CellStyle = objSrc.CellStyle
            Select Case objSrc.CellType
                Case CellType.String
                    objDst.SetCellValue(objSrc.StringCellValue)
                Case CellType.Numeric
                    objDst.SetCellValue(objSrc.NumericCellValue)
                Case CellType.Boolean
                    objDst.SetCellValue(objSrc.BooleanCellValue)
                Case CellType.Formula
                    objDst.SetCellFormula(objSrc.CellFormula)
                Case Else
                    objDst.SetCellType(CellType.Blank)
            End Select
        End Sub

        Private Shared Function 罫線種類(ByVal value As xlLineStyle) As BorderStyle
            Select Case value
                Case xlLineStyle.lsNone
                    Return BorderStyle.None
            End Select
            Throw New ArgumentException("罫線の種類 " & value & " は扱えません。")
        End Function
    End Class

    ''' <summary>
    ''' Cell / Pos が返すセル範囲。処理は XlsCreator に引き渡す。
    ''' </summary>
    Public Class XlsPos
        Private mobjOwner As XlsCreator
        Friend ReadOnly X1 As Integer
        Friend ReadOnly Y1 As Integer
        Friend ReadOnly X2 As Integer
        Friend ReadOnly Y2 As Integer

        Friend Sub New(ByVal objOwner As XlsCreator, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
            mobjOwner = objOwner
            Me.X1 = x1 : Me.Y1 = y1 : Me.X2 = x2 : Me.Y2 = y2
        End Sub

        ''' <summary>
        ''' 文字列を書き込む
        ''' </summary>
        Public WriteOnly Property Str() As String
            Set(ByVal value As String)
                mobjOwner.値設定(Me, value)
            End Set
        End Property

        ''' <summary>
        ''' 先頭行の高さ（ポイント）
        ''' </summary>
        Public ReadOnly Property RowHeight2() As Double
            Get
                Return mobjOwner.行高さ(Me)
            End Get
        End Property

        ''' <summary>
        ''' 範囲を複写する。str複写先は左上の位置（A1 形式）。
        ''' </summary>
        Public Sub Copy(ByVal str複写先 As String)
            mobjOwner.複写(Me, str複写先)
        End Sub

        Public ReadOnly Property Attr() As XlsAttr
            Get
                Return New XlsAttr(mobjOwner, Me)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' セル範囲の属性（結合、罫線）
    ''' </summary>
    Public Class XlsAttr
        Private mobjOwner As XlsCreator
        Private mobjPos As XlsPos

        Friend Sub New(ByVal objOwner As XlsCreator, ByVal objPos As XlsPos)
            mobjOwner = objOwner
            mobjPos = objPos
        End Sub

        ''' <summary>
        ''' True で範囲を結合し、False で範囲にかかる結合を外す
        ''' </summary>
        Public WriteOnly Property Joint() As Boolean
            Set(ByVal value As Boolean)
                If value Then
                    mobjOwner.結合(mobjPos)
                Else
                    mobjOwner.結合解除(mobjPos)
                End If
            End Set
        End Property

        Public WriteOnly Property LineTop() As xlLineStyle
            Set(ByVal value As xlLineStyle)
                mobjOwner.罫線設定(mobjPos, True, value)
            End Set
        End Property

        Public WriteOnly Property LineBottom() As xlLineStyle
            Set(ByVal value As xlLineStyle)
                mobjOwner.罫線設定(mobjPos, False, value)
            End Set
        End Property
    End Class

End Namespace
