' GrapeCity ElTabelle（表形式の一覧・入力コントロール Sheet）の代わり。
' 画面（frm表示範囲選択、frm申出一覧、frm申出登録、frm項目名登録、frmレイアウト設定、frm取込設定、
' frm名簿データ削除、frm名簿データ参照、frm名簿登録日変更、frm名簿データ一括更新、frm使用者閲覧詳細ログ）が呼ぶ
' メンバーだけを、呼び出し側から読み取れる動きで持ちます。
' セルの値・背景色・ロック・行の高さ・列の幅と非表示・結合はこのクラスのモデルが持ち、
' Windows Forms の DataGridView（仮想モード）がそのモデルを表示し、利用者の入力をモデルへ戻します。
' 位置はすべて 0 始まりで、列が先（Item(列, 行)、Range(左列, 上行, 右列, 下行)）です。
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelle.Editors

Namespace GrapeCity.Win.ElTabelle

    ''' <summary>
    ''' 一覧の編集方法。None と OverWrite は利用者が入力でき（ロックされたセルを除く）、
    ''' ReadOnly はコードからだけ書き込めます。
    ''' </summary>
    Public Enum EditType
        ''' <summary>通常の編集（キー入力またはF2で編集を始めます）</summary>
        None = 0
        ''' <summary>キー入力でセルの内容を上書きします</summary>
        OverWrite = 1
        ''' <summary>利用者は編集できません（コードからの書き込みだけ）</summary>
        [ReadOnly] = 2
    End Enum

    ''' <summary>並べ替えの順序。None の並べ替え項目は使いません。</summary>
    Public Enum SortOrder
        None = 0
        Ascending = 1
    End Enum

    ''' <summary>Clear で消す対象。Value は値だけを消し、背景色やロックは残します。</summary>
    Public Enum DataTransferMode
        Value = 0
    End Enum

    ''' <summary>罫線の種類</summary>
    Public Enum BorderLineStyle
        Hair = 0
    End Enum

    ''' <summary>罫線を引く辺</summary>
    Public Enum Borders
        All = 0
    End Enum

    ''' <summary>
    ''' セルの位置（列, 行）。セルがないときの行は -1 です。
    ''' </summary>
    Public Class Position
        Private ReadOnly mintColumn As Integer
        Private ReadOnly mintRow As Integer

        Public Sub New(ByVal intColumn As Integer, ByVal intRow As Integer)
            mintColumn = intColumn
            mintRow = intRow
        End Sub

        Public ReadOnly Property Column As Integer
            Get
                Return mintColumn
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return mintRow
            End Get
        End Property
    End Class

    ''' <summary>
    ''' セルの範囲（左列, 上行, 右列, 下行）。両端を含みます。
    ''' </summary>
    Public Class Range
        Private ReadOnly mintLeftColumn As Integer
        Private ReadOnly mintTopRow As Integer
        Private ReadOnly mintRightColumn As Integer
        Private ReadOnly mintBottomRow As Integer

        Public Sub New(ByVal intColumn1 As Integer, ByVal intRow1 As Integer, ByVal intColumn2 As Integer, ByVal intRow2 As Integer)
            mintLeftColumn = intColumn1
            mintTopRow = intRow1
            mintRightColumn = intColumn2
            mintBottomRow = intRow2
        End Sub

        Public ReadOnly Property LeftColumn As Integer
            Get
                Return mintLeftColumn
            End Get
        End Property

        Public ReadOnly Property TopRow As Integer
            Get
                Return mintTopRow
            End Get
        End Property

        Public ReadOnly Property RightColumn As Integer
            Get
                Return mintRightColumn
            End Get
        End Property

        Public ReadOnly Property BottomRow As Integer
            Get
                Return mintBottomRow
            End Get
        End Property

        ''' <summary>セル（列, 行）がこの範囲にあるか</summary>
        Friend Function 含む(ByVal intColumn As Integer, ByVal intRow As Integer) As Boolean
            Return intColumn >= mintLeftColumn AndAlso intColumn <= mintRightColumn AndAlso
                   intRow >= mintTopRow AndAlso intRow <= mintBottomRow
        End Function

        ''' <summary>別の範囲と重なるか</summary>
        Friend Function 重なる(ByVal objRange As Range) As Boolean
            Return objRange.LeftColumn <= mintRightColumn AndAlso objRange.RightColumn >= mintLeftColumn AndAlso
                   objRange.TopRow <= mintBottomRow AndAlso objRange.BottomRow >= mintTopRow
        End Function
    End Class

    ''' <summary>
    ''' 並べ替えの１項目（列, 真偽値, 順序）。真偽値は画面ではいつも False で、並べ替えには使いません。
    ''' </summary>
    Public Class SortItem
        Friend ReadOnly 列 As Integer
        Friend ReadOnly 順序 As SortOrder

        Public Sub New(ByVal intColumn As Integer, ByVal blnFlag As Boolean, ByVal enmOrder As SortOrder)
            列 = intColumn
            順序 = enmOrder
        End Sub
    End Class

    ''' <summary>罫線（色, 種類）</summary>
    Public Class BorderLine
        Friend ReadOnly 色 As Color

        Public Sub New(ByVal objColor As Color, ByVal enmStyle As BorderLineStyle)
            色 = objColor
        End Sub
    End Class

#Region "イベント引数"

    ''' <summary>セルまたは列見出しのクリック。Column はクリックされた列です。</summary>
    Public Class ClickEventArgs
        Inherits EventArgs
        Private ReadOnly mintColumn As Integer

        Friend Sub New(ByVal intColumn As Integer)
            mintColumn = intColumn
        End Sub

        Public ReadOnly Property Column As Integer
            Get
                Return mintColumn
            End Get
        End Property
    End Class

    ''' <summary>利用者がセルの値を変えたとき。Position は変わったセルです。</summary>
    Public Class ValueChangedEventArgs
        Inherits EventArgs
        Private ReadOnly mobjPosition As Position

        Friend Sub New(ByVal objPosition As Position)
            mobjPosition = objPosition
        End Sub

        Public ReadOnly Property Position As Position
            Get
                Return mobjPosition
            End Get
        End Property
    End Class

    ''' <summary>セルから離れたとき</summary>
    Public Class LeaveCellEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>セルの編集を終えたとき</summary>
    Public Class LeaveEditEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>複数のセルが選ばれたとき</summary>
    Public Class BlockSelectedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>選択範囲が変わったとき</summary>
    Public Class SelectionSizeChangedEventArgs
        Inherits EventArgs
    End Class

#End Region

#Region "モデル"

    ''' <summary>列の種類</summary>
    Friend Enum 列種類
        文字
        数字
        チェック
    End Enum

    ''' <summary>１列分の設定</summary>
    Friend Class 列情報
        Friend 見出し As String = ""
        Friend 幅 As Integer = 80
        Friend 非表示 As Boolean
        Friend 種類 As 列種類 = 列種類.文字
        Friend 小数点 As Boolean
        Friend エディタ As ComboBoxEditor

        Friend Function 複製() As 列情報
            Return DirectCast(Me.MemberwiseClone(), 列情報)
        End Function
    End Class

    ''' <summary>１セル分の値・背景色・ロック</summary>
    Friend Class セル情報
        Friend 値 As Object
        Friend 背景色 As Color = Color.Empty
        Friend ロック As Boolean
    End Class

    ''' <summary>１行分の高さ・行見出しの値・セル</summary>
    Friend Class 行情報
        Friend 高さ As Integer
        Friend 見出し値 As Object
        Friend セル As New List(Of セル情報)

        Friend Sub New(ByVal int高さ As Integer, ByVal int列数 As Integer)
            高さ = int高さ
            For i As Integer = 1 To int列数
                セル.Add(New セル情報)
            Next
        End Sub
    End Class

#End Region

#Region "セル・行・列への参照"

    ''' <summary>
    ''' シートの１セルへの参照。書き込みはすぐシートに反映されます。
    ''' 範囲外のセルは空のセルとして読め（Text は ""）、書き込みは無視されます。
    ''' </summary>
    Public Class Cell
        Private ReadOnly mobjSheet As Sheet
        Private ReadOnly mintColumn As Integer
        Private ReadOnly mintRow As Integer

        Friend Sub New(ByVal objSheet As Sheet, ByVal intColumn As Integer, ByVal intRow As Integer)
            mobjSheet = objSheet
            mintColumn = intColumn
            mintRow = intRow
        End Sub

        ''' <summary>
        ''' 設定された値そのもの。チェックボックス列の未設定のセルは 0 です。
        ''' </summary>
        Public Property Value As Object
            Get
                Dim objCell As セル情報 = mobjSheet.セル情報取得(mintColumn, mintRow)
                If objCell Is Nothing Then
                    Return Nothing
                End If
                If objCell.値 Is Nothing AndAlso mobjSheet.列情報取得(mintColumn).種類 = 列種類.チェック Then
                    Return 0
                End If
                Return objCell.値
            End Get
            Set(ByVal value As Object)
                mobjSheet.セル値設定(mintColumn, mintRow, value)
            End Set
        End Property

        ''' <summary>
        ''' 値の文字列（書式を付けません）。値がなければ "" です。
        ''' </summary>
        Public Property Text As String
            Get
                Dim objValue As Object = Me.Value
                If objValue Is Nothing Then
                    Return ""
                End If
                Return objValue.ToString
            End Get
            Set(ByVal value As String)
                mobjSheet.セル値設定(mintColumn, mintRow, value)
            End Set
        End Property

        ''' <summary>背景色。Color.Empty は既定の色に戻します。</summary>
        Public Property BackColor As Color
            Get
                Dim objCell As セル情報 = mobjSheet.セル情報取得(mintColumn, mintRow)
                If objCell Is Nothing Then
                    Return Color.Empty
                End If
                Return objCell.背景色
            End Get
            Set(ByVal value As Color)
                Dim objCell As セル情報 = mobjSheet.セル情報取得(mintColumn, mintRow)
                If objCell IsNot Nothing Then
                    objCell.背景色 = value
                    mobjSheet.セル再描画(mintColumn, mintRow)
                End If
            End Set
        End Property

        ''' <summary>True のセルは利用者が編集できません。</summary>
        Public Property Lock As Boolean
            Get
                Dim objCell As セル情報 = mobjSheet.セル情報取得(mintColumn, mintRow)
                Return objCell IsNot Nothing AndAlso objCell.ロック
            End Get
            Set(ByVal value As Boolean)
                Dim objCell As セル情報 = mobjSheet.セル情報取得(mintColumn, mintRow)
                If objCell IsNot Nothing Then
                    objCell.ロック = value
                End If
            End Set
        End Property
    End Class

    ''' <summary>シートの１行への参照</summary>
    Public Class Row
        Private ReadOnly mobjSheet As Sheet
        Private ReadOnly mintRow As Integer

        Friend Sub New(ByVal objSheet As Sheet, ByVal intRow As Integer)
            mobjSheet = objSheet
            mintRow = intRow
        End Sub

        ''' <summary>行の高さ（ピクセル）。範囲外の行は 0 です。</summary>
        Public Property Height As Integer
            Get
                Return mobjSheet.行高さ取得(mintRow)
            End Get
            Set(ByVal value As Integer)
                mobjSheet.行高さ設定(mintRow, value)
            End Set
        End Property
    End Class

    ''' <summary>シートの１列への参照</summary>
    Public Class Column
        Private ReadOnly mobjSheet As Sheet
        Private ReadOnly mintColumn As Integer

        Friend Sub New(ByVal objSheet As Sheet, ByVal intColumn As Integer)
            mobjSheet = objSheet
            mintColumn = intColumn
        End Sub

        ''' <summary>列の幅（ピクセル）</summary>
        Public Property Width As Integer
            Get
                Return mobjSheet.列情報取得(mintColumn).幅
            End Get
            Set(ByVal value As Integer)
                mobjSheet.列情報取得(mintColumn).幅 = value
                mobjSheet.列反映()
            End Set
        End Property

        ''' <summary>True の列は表示されず、選択もできません。</summary>
        Public Property Hidden As Boolean
            Get
                Return mobjSheet.列情報取得(mintColumn).非表示
            End Get
            Set(ByVal value As Boolean)
                mobjSheet.列情報取得(mintColumn).非表示 = value
                mobjSheet.列反映()
            End Set
        End Property
    End Class

    ''' <summary>１行の行見出し</summary>
    Public Class RowHeader
        Private ReadOnly mobjSheet As Sheet
        Private ReadOnly mintRow As Integer

        Friend Sub New(ByVal objSheet As Sheet, ByVal intRow As Integer)
            mobjSheet = objSheet
            mintRow = intRow
        End Sub

        ''' <summary>行見出しに表示する値（改行を含めて複数行にできます）</summary>
        Public Property Value As Object
            Get
                Return mobjSheet.行見出し値取得(mintRow)
            End Get
            Set(ByVal value As Object)
                mobjSheet.行見出し値設定(mintRow, value)
            End Set
        End Property
    End Class

    ''' <summary>行見出しの集まり。行見出しどうしを縦に結合できます。</summary>
    Public Class RowHeaderCollection
        Private ReadOnly mobjSheet As Sheet

        Friend Sub New(ByVal objSheet As Sheet)
            mobjSheet = objSheet
        End Sub

        Default Public ReadOnly Property Item(ByVal intRow As Integer) As RowHeader
            Get
                Return New RowHeader(mobjSheet, intRow)
            End Get
        End Property

        ''' <summary>行見出しを結合して表示します（範囲の列は 0）。表示だけで、値は先頭行のものを出します。</summary>
        Public Sub Merge(ByVal objRange As Range)
            mobjSheet.結合追加(mobjSheet.行見出し結合, objRange)
        End Sub
    End Class

    ''' <summary>列見出しの集まり。見出しのクリックを HeaderClick で知らせます。</summary>
    Public Class ColumnHeaderCollection
        Public Event HeaderClick As EventHandler(Of ClickEventArgs)

        Friend Sub クリック通知(ByVal objSender As Object, ByVal e As ClickEventArgs)
            RaiseEvent HeaderClick(objSender, e)
        End Sub
    End Class

#End Region

#Region "Sheet"

    ''' <summary>
    ''' 一覧・入力用のシート。レイアウト（列数、見出し、幅、非表示列、チェックボックス・コンボ・数字の列、
    ''' 行数、行の高さ、行見出し、編集方法）は Data（SheetData）で与えます。
    ''' ValueChanged・CellClick・HeaderClick は利用者の操作でだけ起き、コードからの書き込みでは起きません。
    ''' </summary>
    <ToolboxItem(False)>
    Public Class Sheet
        Inherits UserControl
        Implements ISupportInitialize

        Private WithEvents mdgv As New DataGridView
        Private ReadOnly mlst列 As New List(Of 列情報)
        Private ReadOnly mlst行 As New List(Of 行情報)
        Private ReadOnly mlst結合 As New List(Of Range)
        Friend ReadOnly 行見出し結合 As New List(Of Range)
        Private ReadOnly mobjRowHeaders As RowHeaderCollection
        Private ReadOnly mobjColumnHeaders As New ColumnHeaderCollection

        Private mobjData As SheetData
        Private mbln初期化中 As Boolean
        Private mint既定行高さ As Integer = 20
        Private menmEditType As EditType = EditType.None
        Private mblnRedraw As Boolean = True
        Private mobjCrossCursor As Cursor
        Private mobjCellRange As New Range(0, 0, 0, 0)
        Private mobjActivePosition As New Position(0, -1)
        ''' <summary>このクラスが DataGridView を変えている間 True（その間の DataGridView のイベントは利用者の操作ではない）</summary>
        Private mbln表示更新中 As Boolean
        ''' <summary>利用者の編集で値が変わり、ValueChanged を待っているセル</summary>
        Private mobj変更位置 As Position

        Public Event CellClick As EventHandler(Of ClickEventArgs)
        Public Event ValueChanged As EventHandler(Of ValueChangedEventArgs)
        Public Event EnteredCell As EventHandler
        Public Event LeaveCell As EventHandler(Of LeaveCellEventArgs)
        Public Event LeaveEdit As EventHandler(Of LeaveEditEventArgs)
        Public Event BlockSelected As EventHandler(Of BlockSelectedEventArgs)
        Public Event SelectionSizeChanged As EventHandler(Of SelectionSizeChangedEventArgs)

        Public Sub New()
            mobjRowHeaders = New RowHeaderCollection(Me)
            With mdgv
                .Dock = DockStyle.Fill
                .VirtualMode = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .RowHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .MultiSelect = True
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .RowTemplate.Height = mint既定行高さ
            End With
            Me.Controls.Add(mdgv)
        End Sub

#Region "ISupportInitialize"

        ''' <summary>初期化の間は Data を覚えておき、EndInit で反映します。</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mbln初期化中 = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mbln初期化中 = False
            If mobjData IsNot Nothing Then
                レイアウト適用(mobjData)
            End If
        End Sub

#End Region

#Region "レイアウト"

        ''' <summary>シートのレイアウト。設定するとレイアウトを当て直し、値・結合は消えます。</summary>
        Public Property Data As SheetData
            Get
                Return mobjData
            End Get
            Set(ByVal value As SheetData)
                mobjData = value
                If value IsNot Nothing AndAlso Not mbln初期化中 Then
                    レイアウト適用(value)
                End If
            End Set
        End Property

        Private Sub レイアウト適用(ByVal objData As SheetData)
            mlst行.Clear()
            mlst結合.Clear()
            行見出し結合.Clear()
            mlst列.Clear()
            For Each objCol As 列情報 In objData.列
                mlst列.Add(objCol.複製())
            Next
            mint既定行高さ = objData.行の高さ
            menmEditType = objData.編集方法
            mbln表示更新中 = True
            With mdgv
                If .ColumnCount > 0 Then
                    .RowCount = 0
                End If
                .RowTemplate.Height = mint既定行高さ
                .ReadOnly = (menmEditType = EditType.ReadOnly)
                .ColumnHeadersVisible = objData.列見出し表示
                .RowHeadersVisible = (objData.行見出し幅 > 0)
                If objData.行見出し幅 > 0 Then
                    .RowHeadersWidth = objData.行見出し幅
                End If
            End With
            mbln表示更新中 = False
            列反映()
            Me.MaxRows = objData.行数
        End Sub

#End Region

#Region "セル"

        ''' <summary>セル（列, 行）。sheet(列, 行) とも書けます。</summary>
        Default Public ReadOnly Property Item(ByVal intColumn As Integer, ByVal intRow As Integer) As Cell
            Get
                Return New Cell(Me, intColumn, intRow)
            End Get
        End Property

        Friend Function セル情報取得(ByVal intColumn As Integer, ByVal intRow As Integer) As セル情報
            If intRow < 0 OrElse intRow >= mlst行.Count OrElse intColumn < 0 OrElse intColumn >= mlst列.Count Then
                Return Nothing
            End If
            Return mlst行(intRow).セル(intColumn)
        End Function

        Friend Function 列情報取得(ByVal intColumn As Integer) As 列情報
            Return mlst列(intColumn)
        End Function

        Friend Sub セル値設定(ByVal intColumn As Integer, ByVal intRow As Integer, ByVal objValue As Object)
            Dim objCell As セル情報 = セル情報取得(intColumn, intRow)
            If objCell IsNot Nothing Then
                objCell.値 = objValue
                セル再描画(intColumn, intRow)
            End If
        End Sub

        ''' <summary>セルを描き直します（Redraw が False の間は、True に戻したときにまとめて描きます）。</summary>
        Friend Sub セル再描画(ByVal intColumn As Integer, ByVal intRow As Integer)
            If Not mblnRedraw OrElse Not mdgv.IsHandleCreated Then
                Return
            End If
            If mlst結合.Count > 0 Then
                '結合されたセルは先頭セルの値を全体に描くので、まとめて描き直す
                mdgv.Invalidate()
            ElseIf intColumn < mdgv.ColumnCount AndAlso intRow < mdgv.RowCount Then
                mdgv.InvalidateCell(intColumn, intRow)
            End If
        End Sub

        ''' <summary>CellBackColor・CellLock・CellText・CellEditor が対象とする範囲</summary>
        Public Property CellRange As Range
            Get
                Return mobjCellRange
            End Get
            Set(ByVal value As Range)
                mobjCellRange = value
            End Set
        End Property

        ''' <summary>CellRange のセルの背景色を設定します。</summary>
        Public WriteOnly Property CellBackColor As Color
            Set(ByVal value As Color)
                For Each objCell As セル情報 In 範囲のセル(mobjCellRange)
                    objCell.背景色 = value
                Next
                再描画()
            End Set
        End Property

        ''' <summary>CellRange のセルのロックを設定します。</summary>
        Public WriteOnly Property CellLock As Boolean
            Set(ByVal value As Boolean)
                For Each objCell As セル情報 In 範囲のセル(mobjCellRange)
                    objCell.ロック = value
                Next
            End Set
        End Property

        ''' <summary>CellRange のセルの値を文字列で設定します。</summary>
        Public WriteOnly Property CellText As String
            Set(ByVal value As String)
                For Each objCell As セル情報 In 範囲のセル(mobjCellRange)
                    objCell.値 = value
                Next
                再描画()
            End Set
        End Property

        ''' <summary>
        ''' CellRange の列にコンボボックスの入力を付けます（画面はいつも列全体を指定するので、列ごとに持ちます）。
        ''' </summary>
        Public WriteOnly Property CellEditor As ComboBoxEditor
            Set(ByVal value As ComboBoxEditor)
                For intCol As Integer = mobjCellRange.LeftColumn To mobjCellRange.RightColumn
                    If intCol >= 0 AndAlso intCol < mlst列.Count Then
                        mlst列(intCol).エディタ = value
                    End If
                Next
                列反映()
            End Set
        End Property

        Private Function 範囲のセル(ByVal objRange As Range) As List(Of セル情報)
            Dim lstCell As New List(Of セル情報)
            For intRow As Integer = objRange.TopRow To objRange.BottomRow
                For intCol As Integer = objRange.LeftColumn To objRange.RightColumn
                    Dim objCell As セル情報 = セル情報取得(intCol, intRow)
                    If objCell IsNot Nothing Then
                        lstCell.Add(objCell)
                    End If
                Next
            Next
            Return lstCell
        End Function

        ''' <summary>範囲のセルを消します。DataTransferMode.Value は値だけを消します。</summary>
        Public Sub Clear(ByVal objRange As Range, ByVal enmMode As DataTransferMode)
            For Each objCell As セル情報 In 範囲のセル(objRange)
                objCell.値 = Nothing
            Next
            再描画()
        End Sub

        ''' <summary>罫線を設定します（罫線の色を一覧の格子の色にします）。</summary>
        Public Sub SetBorder(ByVal objRange As Range, ByVal objLine As BorderLine, ByVal enmBorders As Borders)
            ' Here the range, the line style (also dropped by BorderLine) and the sides are all
            ' ignored, and only the grid colour of the whole list changes, whereas ElTabelle draws
            ' the line only on the given sides of the given range.
            mdgv.GridColor = objLine.色
        End Sub

#End Region

#Region "行と列"

        ''' <summary>行数。増やすと空の行を足し、減らすと末尾の行（値・結合・行見出しとも）を捨てます。</summary>
        Public Property MaxRows As Integer
            Get
                Return mlst行.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then
                    value = 0
                End If
                If mlst行.Count > value Then
                    mlst行.RemoveRange(value, mlst行.Count - value)
                    mlst結合.RemoveAll(Function(r) r.BottomRow >= value)
                    行見出し結合.RemoveAll(Function(r) r.BottomRow >= value)
                End If
                Do While mlst行.Count < value
                    mlst行.Add(New 行情報(mint既定行高さ, mlst列.Count))
                Loop
                行数反映()
            End Set
        End Property

        ''' <summary>列数。増やした列は幅 80 の文字の列です。減らすと末尾の列を捨てます。</summary>
        Public Property MaxColumns As Integer
            Get
                Return mlst列.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then
                    value = 0
                End If
                If mlst列.Count > value Then
                    mlst列.RemoveRange(value, mlst列.Count - value)
                    For Each objRow As 行情報 In mlst行
                        objRow.セル.RemoveRange(value, objRow.セル.Count - value)
                    Next
                    mlst結合.RemoveAll(Function(r) r.RightColumn >= value)
                End If
                Do While mlst列.Count < value
                    mlst列.Add(New 列情報)
                    For Each objRow As 行情報 In mlst行
                        objRow.セル.Add(New セル情報)
                    Next
                Loop
                列反映()
            End Set
        End Property

        ''' <summary>行（高さを読み書きします）</summary>
        Public ReadOnly Property Rows(ByVal intRow As Integer) As Row
            Get
                Return New Row(Me, intRow)
            End Get
        End Property

        ''' <summary>列（幅と非表示を読み書きします）</summary>
        Public ReadOnly Property Columns(ByVal intColumn As Integer) As Column
            Get
                Return New Column(Me, intColumn)
            End Get
        End Property

        ''' <summary>行見出し</summary>
        Public ReadOnly Property RowHeaders As RowHeaderCollection
            Get
                Return mobjRowHeaders
            End Get
        End Property

        ''' <summary>列見出し（クリックを知らせます）</summary>
        Public ReadOnly Property ColumnHeaders As ColumnHeaderCollection
            Get
                Return mobjColumnHeaders
            End Get
        End Property

        Friend Function 行高さ取得(ByVal intRow As Integer) As Integer
            If intRow < 0 OrElse intRow >= mlst行.Count Then
                Return 0
            End If
            Return mlst行(intRow).高さ
        End Function

        Friend Sub 行高さ設定(ByVal intRow As Integer, ByVal intHeight As Integer)
            If intRow < 0 OrElse intRow >= mlst行.Count Then
                Return
            End If
            mlst行(intRow).高さ = intHeight
            If intRow < mdgv.RowCount Then
                mdgv.Rows(intRow).Height = Math.Max(intHeight, 2)
            End If
        End Sub

        Friend Function 行見出し値取得(ByVal intRow As Integer) As Object
            If intRow < 0 OrElse intRow >= mlst行.Count Then
                Return Nothing
            End If
            Return mlst行(intRow).見出し値
        End Function

        Friend Sub 行見出し値設定(ByVal intRow As Integer, ByVal objValue As Object)
            If intRow < 0 OrElse intRow >= mlst行.Count Then
                Return
            End If
            mlst行(intRow).見出し値 = objValue
            再描画()
        End Sub

        ''' <summary>セルを結合して表示します。表示だけで、値は各セルにそのまま残り、先頭セルの値を全体に出します。</summary>
        Public Sub Merge(ByVal objRange As Range)
            結合追加(mlst結合, objRange)
        End Sub

        ''' <summary>新しい結合と重なる前の結合を外してから加えます（同じ列を伸ばしながら結合し直せるように）。</summary>
        Friend Sub 結合追加(ByVal lst結合 As List(Of Range), ByVal objRange As Range)
            lst結合.RemoveAll(Function(r) r.重なる(objRange))
            lst結合.Add(objRange)
            再描画()
        End Sub

        ''' <summary>DataGridView の行数と各行の高さをモデルに合わせます。</summary>
        Private Sub 行数反映()
            If mdgv.ColumnCount = 0 Then
                Return
            End If
            mbln表示更新中 = True
            Dim intOld As Integer = mdgv.RowCount
            If intOld > mlst行.Count Then
                intOld = mlst行.Count
            End If
            mdgv.RowCount = mlst行.Count
            For intRow As Integer = intOld To mlst行.Count - 1
                If mlst行(intRow).高さ <> mdgv.RowTemplate.Height Then
                    mdgv.Rows(intRow).Height = Math.Max(mlst行(intRow).高さ, 2)
                End If
            Next
            mbln表示更新中 = False
            再描画()
        End Sub

        ''' <summary>DataGridView の列をモデルに合わせます（種類が変わった列は作り直します）。</summary>
        Friend Sub 列反映()
            mbln表示更新中 = True
            Dim int見出し行数 As Integer = 1
            For intCol As Integer = 0 To mlst列.Count - 1
                Dim objInfo As 列情報 = mlst列(intCol)
                If intCol >= mdgv.ColumnCount Then
                    mdgv.Columns.Add(列作成(objInfo))
                ElseIf Not 同じ種類(mdgv.Columns(intCol), objInfo) Then
                    mdgv.Columns.Insert(intCol, 列作成(objInfo))
                    mdgv.Columns.RemoveAt(intCol + 1)
                End If
                With mdgv.Columns(intCol)
                    .HeaderText = objInfo.見出し
                    .Width = Math.Max(objInfo.幅, 2)
                    .Visible = Not objInfo.非表示
                End With
                int見出し行数 = Math.Max(int見出し行数, objInfo.見出し.Split(ControlChars.Lf).Length)
            Next
            Do While mdgv.ColumnCount > mlst列.Count
                mdgv.Columns.RemoveAt(mdgv.ColumnCount - 1)
            Loop
            mdgv.ColumnHeadersHeight = int見出し行数 * mdgv.Font.Height + 10
            mbln表示更新中 = False
            If mdgv.RowCount <> mlst行.Count Then
                行数反映()
            End If
        End Sub

        Private Function 列作成(ByVal objInfo As 列情報) As DataGridViewColumn
            Dim objCol As DataGridViewColumn
            If objInfo.種類 = 列種類.チェック Then
                objCol = New DataGridViewCheckBoxColumn
            ElseIf objInfo.エディタ IsNot Nothing AndAlso Not objInfo.エディタ.Editable Then
                Dim objCombo As New DataGridViewComboBoxColumn
                objCombo.Items.AddRange(objInfo.エディタ.Items.ToArray())
                objCol = objCombo
            Else
                objCol = New DataGridViewTextBoxColumn
                If objInfo.種類 = 列種類.数字 Then
                    objCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            End If
            objCol.SortMode = DataGridViewColumnSortMode.NotSortable
            objCol.MinimumWidth = 2
            objCol.Tag = objInfo.エディタ
            Return objCol
        End Function

        Private Function 同じ種類(ByVal objCol As DataGridViewColumn, ByVal objInfo As 列情報) As Boolean
            If objInfo.種類 = 列種類.チェック Then
                Return TypeOf objCol Is DataGridViewCheckBoxColumn
            End If
            If TypeOf objCol Is DataGridViewCheckBoxColumn Then
                Return False
            End If
            Return objCol.Tag Is objInfo.エディタ
        End Function

#End Region

#Region "表示・編集の状態"

        ''' <summary>False の間は描き直しを止め、True に戻すと全体を描き直します。</summary>
        Public Property Redraw As Boolean
            Get
                Return mblnRedraw
            End Get
            Set(ByVal value As Boolean)
                mblnRedraw = value
                再描画()
            End Set
        End Property

        Private Sub 再描画()
            If mblnRedraw AndAlso mdgv.IsHandleCreated Then
                mdgv.Invalidate()
            End If
        End Sub

        ''' <summary>シート上のマウスカーソル。Nothing で既定に戻します。</summary>
        Public Property CrossCursor As Cursor
            Get
                Return mobjCrossCursor
            End Get
            Set(ByVal value As Cursor)
                mobjCrossCursor = value
                mdgv.Cursor = If(value, Cursors.Default)
            End Set
        End Property

        ''' <summary>編集方法。設定された値をそのまま返します。</summary>
        Public Property EditType As EditType
            Get
                Return menmEditType
            End Get
            Set(ByVal value As EditType)
                menmEditType = value
                mdgv.ReadOnly = (value = EditType.ReadOnly)
            End Set
        End Property

        ''' <summary>
        ''' アクティブセル。利用者がセルを選ぶと、CellClick の前にそのセルになります。
        ''' 非表示の列を指定すると、その行の右（なければ左）の表示されている列になります。
        ''' アクティブセルがないときの行は -1 です。
        ''' </summary>
        Public Property ActivePosition As Position
            Get
                If mdgv.CurrentCell IsNot Nothing Then
                    Return New Position(mdgv.CurrentCell.ColumnIndex, mdgv.CurrentCell.RowIndex)
                End If
                If mobjActivePosition.Row >= mlst行.Count Then
                    Return New Position(mobjActivePosition.Column, mlst行.Count - 1)
                End If
                Return mobjActivePosition
            End Get
            Set(ByVal value As Position)
                Dim intCol As Integer = 表示列(value.Column)
                mobjActivePosition = New Position(intCol, value.Row)
                mbln表示更新中 = True
                If value.Row >= 0 AndAlso value.Row < mdgv.RowCount AndAlso intCol >= 0 AndAlso intCol < mdgv.ColumnCount Then
                    mdgv.CurrentCell = mdgv(intCol, value.Row)
                Else
                    mdgv.CurrentCell = Nothing
                End If
                mbln表示更新中 = False
            End Set
        End Property

        ''' <summary>列 intColumn から右へ（なければ左へ）探した、表示されている列</summary>
        Private Function 表示列(ByVal intColumn As Integer) As Integer
            For intCol As Integer = intColumn To mlst列.Count - 1
                If intCol >= 0 AndAlso Not mlst列(intCol).非表示 Then
                    Return intCol
                End If
            Next
            For intCol As Integer = Math.Min(intColumn, mlst列.Count) - 1 To 0 Step -1
                If Not mlst列(intCol).非表示 Then
                    Return intCol
                End If
            Next
            Return intColumn
        End Function

        ''' <summary>選択されているセルを長方形のまとまりに分けて返します。選択がなければ空の配列です。</summary>
        Public Function GetBlocks() As Range()
            Dim hsh選択 As New HashSet(Of Long)
            For Each objCell As DataGridViewCell In mdgv.SelectedCells
                hsh選択.Add(セル番号(objCell.ColumnIndex, objCell.RowIndex))
            Next
            Dim lstBlock As New List(Of Range)
            For intRow As Integer = 0 To mdgv.RowCount - 1
                For intCol As Integer = 0 To mdgv.ColumnCount - 1
                    If hsh選択.Contains(セル番号(intCol, intRow)) Then
                        '右へ伸ばし、次に同じ幅のまま下へ伸ばす
                        Dim intRight As Integer = intCol
                        Do While hsh選択.Contains(セル番号(intRight + 1, intRow))
                            intRight += 1
                        Loop
                        Dim intBottom As Integer = intRow
                        Do While 行がそろう(hsh選択, intCol, intRight, intBottom + 1)
                            intBottom += 1
                        Loop
                        For r As Integer = intRow To intBottom
                            For c As Integer = intCol To intRight
                                hsh選択.Remove(セル番号(c, r))
                            Next
                        Next
                        lstBlock.Add(New Range(intCol, intRow, intRight, intBottom))
                    End If
                Next
            Next
            Return lstBlock.ToArray()
        End Function

        Private Shared Function セル番号(ByVal intColumn As Integer, ByVal intRow As Integer) As Long
            Return CLng(intRow) * 100000L + intColumn
        End Function

        Private Shared Function 行がそろう(ByVal hsh選択 As HashSet(Of Long), ByVal intLeft As Integer, ByVal intRight As Integer, ByVal intRow As Integer) As Boolean
            For intCol As Integer = intLeft To intRight
                If Not hsh選択.Contains(セル番号(intCol, intRow)) Then
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' 行を並べ替えます。行は値・背景色・ロック・高さ・行見出しごと動きます。
        ''' 順序が None の項目は使わず、値は文字列として比べます。空の行（チェックボックス以外が空）は下に残します。
        ''' </summary>
        Public Sub Sort(ByVal objItems() As SortItem)
            Dim objOrder As IOrderedEnumerable(Of 行情報) = mlst行.OrderBy(Function(r) 空行(r))
            For Each objItem As SortItem In objItems
                Dim intCol As Integer = objItem.列
                If objItem.順序 = SortOrder.Ascending Then
                    objOrder = objOrder.ThenBy(Function(r) 文字列(r.セル(intCol).値), StringComparer.Ordinal)
                End If
            Next
            Dim lst並び As List(Of 行情報) = objOrder.ToList()
            mlst行.Clear()
            mlst行.AddRange(lst並び)
            mbln表示更新中 = True
            For intRow As Integer = 0 To Math.Min(mlst行.Count, mdgv.RowCount) - 1
                If mdgv.Rows(intRow).Height <> Math.Max(mlst行(intRow).高さ, 2) Then
                    mdgv.Rows(intRow).Height = Math.Max(mlst行(intRow).高さ, 2)
                End If
            Next
            mbln表示更新中 = False
            再描画()
        End Sub

        Private Function 空行(ByVal objRow As 行情報) As Boolean
            For intCol As Integer = 0 To objRow.セル.Count - 1
                If mlst列(intCol).種類 <> 列種類.チェック AndAlso 文字列(objRow.セル(intCol).値) <> "" Then
                    Return False
                End If
            Next
            Return True
        End Function

        Private Shared Function 文字列(ByVal objValue As Object) As String
            If objValue Is Nothing Then
                Return ""
            End If
            Return objValue.ToString
        End Function

        ''' <summary>シートの一覧にフォーカスを移します。</summary>
        Public Shadows Function Focus() As Boolean
            Return mdgv.Focus()
        End Function

        ''' <summary>利用者がセルを編集できるか（編集方法とセルのロック）</summary>
        Private Function 編集可(ByVal intColumn As Integer, ByVal intRow As Integer) As Boolean
            Dim objCell As セル情報 = セル情報取得(intColumn, intRow)
            Return menmEditType <> EditType.ReadOnly AndAlso objCell IsNot Nothing AndAlso Not objCell.ロック
        End Function

#End Region

#Region "DataGridView のイベント"

        ''' <summary>表示する値。チェックボックスは値の文字列が "1" のとき印を付けます。</summary>
        Private Sub mdgv_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles mdgv.CellValueNeeded
            '列を減らしている途中は、まだ残っている DataGridView の列が問い合わせてくることがある
            If e.ColumnIndex >= mlst列.Count Then
                Return
            End If
            Dim strText As String = Me.Item(e.ColumnIndex, e.RowIndex).Text
            If mlst列(e.ColumnIndex).種類 = 列種類.チェック Then
                e.Value = (strText = "1")
            Else
                e.Value = strText
            End If
        End Sub

        ''' <summary>利用者の入力をモデルに戻します。チェックボックスは 1 / 0 になります。</summary>
        Private Sub mdgv_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs) Handles mdgv.CellValuePushed
            If Not 編集可(e.ColumnIndex, e.RowIndex) Then
                Return
            End If
            Dim objValue As Object = e.Value
            If TypeOf objValue Is DBNull Then
                objValue = Nothing
            End If
            If mlst列(e.ColumnIndex).種類 = 列種類.チェック Then
                objValue = If(CBool(objValue), 1, 0)
            End If
            '一覧から選ぶだけのコンボは一覧にない値を受け取らない（Mono の DataGridView は最初のコンボ編集で空の値を戻す）
            Dim objEditor As ComboBoxEditor = mlst列(e.ColumnIndex).エディタ
            If objEditor IsNot Nothing AndAlso Not objEditor.Editable AndAlso Not objEditor.Items.Contains(文字列(objValue)) Then
                Return
            End If
            Dim objCell As セル情報 = セル情報取得(e.ColumnIndex, e.RowIndex)
            If 文字列(objCell.値) <> 文字列(objValue) Then
                objCell.値 = objValue
                mobj変更位置 = New Position(e.ColumnIndex, e.RowIndex)
            End If
        End Sub

        ''' <summary>利用者の編集が確定してから ValueChanged を起こします。</summary>
        Private Sub 値変更通知()
            If mobj変更位置 IsNot Nothing Then
                Dim objPosition As Position = mobj変更位置
                mobj変更位置 = Nothing
                RaiseEvent ValueChanged(Me, New ValueChangedEventArgs(objPosition))
            End If
        End Sub

        Private Sub mdgv_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles mdgv.CellEndEdit
            RaiseEvent LeaveEdit(Me, New LeaveEditEventArgs)
            値変更通知()
        End Sub

        ''' <summary>
        ''' チェックボックスはクリックしたときに確定させます。編集できないセルは印を元に戻します
        ''' （表示はいつもモデルの値に従わせます）。
        ''' </summary>
        Private Sub mdgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles mdgv.CellContentClick
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse mlst列(e.ColumnIndex).種類 <> 列種類.チェック Then
                Return
            End If
            If 編集可(e.ColumnIndex, e.RowIndex) Then
                mdgv.EndEdit()
                値変更通知()
            End If
            Dim objEdit As IDataGridViewEditingCell = TryCast(mdgv(e.ColumnIndex, e.RowIndex), IDataGridViewEditingCell)
            If objEdit IsNot Nothing Then
                objEdit.EditingCellValueChanged = False
            End If
            mdgv.InvalidateCell(e.ColumnIndex, e.RowIndex)
        End Sub

        Private Sub mdgv_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles mdgv.CellBeginEdit
            If Not 編集可(e.ColumnIndex, e.RowIndex) Then
                e.Cancel = True
            End If
        End Sub

        ''' <summary>数字の列には半角数字だけを、小数の列には半角数字と小数点（一つまで）だけを入力させます。</summary>
        Private Sub mdgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles mdgv.EditingControlShowing
            Dim txt As TextBox = TryCast(e.Control, TextBox)
            If txt IsNot Nothing Then
                RemoveHandler txt.KeyPress, AddressOf 数字入力_KeyPress
                AddHandler txt.KeyPress, AddressOf 数字入力_KeyPress
            End If
        End Sub

        Private Sub 数字入力_KeyPress(sender As Object, e As KeyPressEventArgs)
            If mdgv.CurrentCell Is Nothing OrElse mlst列(mdgv.CurrentCell.ColumnIndex).種類 <> 列種類.数字 Then
                Return
            End If
            Dim txt As TextBox = DirectCast(sender, TextBox)
            If e.KeyChar = "."c AndAlso mlst列(mdgv.CurrentCell.ColumnIndex).小数点 AndAlso Not txt.Text.Remove(txt.SelectionStart, txt.SelectionLength).Contains(".") Then
                Return
            End If
            If Not Char.IsControl(e.KeyChar) AndAlso (e.KeyChar < "0"c OrElse e.KeyChar > "9"c) Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' クリックした一覧にフォーカスを移し、キー入力がセルに届くようにします。Mono ではモーダル画面やメッセージボックスが
        ''' 閉じたあと画面のどこにもフォーカスがなく、クリックによる選択は（画面がフォーカスを持たないので）アクティブコントロールを
        ''' 変えるだけでフォーカスを移しません。Focus はフォーカスを直接移します（フォーカスがあれば何もしません）。
        ''' </summary>
        Private Sub mdgv_MouseDown(sender As Object, e As MouseEventArgs) Handles mdgv.MouseDown
            mdgv.Focus()
        End Sub

        Private Sub mdgv_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles mdgv.CellClick
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                RaiseEvent CellClick(Me, New ClickEventArgs(e.ColumnIndex))
            End If
        End Sub

        Private Sub mdgv_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles mdgv.ColumnHeaderMouseClick
            mobjColumnHeaders.クリック通知(Me, New ClickEventArgs(e.ColumnIndex))
        End Sub

        Private Sub mdgv_CurrentCellChanged(sender As Object, e As EventArgs) Handles mdgv.CurrentCellChanged
            If mdgv.CurrentCell IsNot Nothing Then
                mobjActivePosition = New Position(mdgv.CurrentCell.ColumnIndex, mdgv.CurrentCell.RowIndex)
                If Not mbln表示更新中 Then
                    RaiseEvent EnteredCell(Me, EventArgs.Empty)
                End If
            End If
        End Sub

        Private Sub mdgv_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles mdgv.CellLeave
            If Not mbln表示更新中 Then
                RaiseEvent LeaveCell(Me, New LeaveCellEventArgs)
            End If
        End Sub

        Private Sub mdgv_SelectionChanged(sender As Object, e As EventArgs) Handles mdgv.SelectionChanged
            If mbln表示更新中 Then
                Return
            End If
            RaiseEvent SelectionSizeChanged(Me, New SelectionSizeChangedEventArgs)
            If mdgv.SelectedCells.Count > 1 Then
                RaiseEvent BlockSelected(Me, New BlockSelectedEventArgs)
            End If
        End Sub

        ''' <summary>セルの背景色。選択中のセルは背景色に選択色を混ぜて、背景色が見えるようにします。</summary>
        Private Sub mdgv_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles mdgv.CellFormatting
            Dim objCell As セル情報 = セル情報取得(e.ColumnIndex, e.RowIndex)
            If objCell Is Nothing Then
                Return
            End If
            Dim objBack As Color = objCell.背景色
            If objBack.IsEmpty Then
                objBack = mdgv.DefaultCellStyle.BackColor
            Else
                e.CellStyle.BackColor = objBack
            End If
            e.CellStyle.SelectionBackColor = 色を混ぜる(objBack, SystemColors.Highlight)
            e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
        End Sub

        Private Shared Function 色を混ぜる(ByVal objColor1 As Color, ByVal objColor2 As Color) As Color
            Return Color.FromArgb((CInt(objColor1.R) * 2 + objColor2.R) \ 3,
                                  (CInt(objColor1.G) * 2 + objColor2.G) \ 3,
                                  (CInt(objColor1.B) * 2 + objColor2.B) \ 3)
        End Function

        ''' <summary>値が表示できないとき（一覧にない値のコンボボックスなど）は値の文字列のまま表示します。</summary>
        Private Sub mdgv_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles mdgv.DataError
            e.ThrowException = False
        End Sub

        ''' <summary>行見出しと結合したセルを描きます。</summary>
        Private Sub mdgv_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles mdgv.CellPainting
            If e.RowIndex < 0 OrElse e.RowIndex >= mlst行.Count Then
                Return
            End If
            If e.ColumnIndex < 0 Then
                '行見出し
                Dim objRange As Range = 結合検索(行見出し結合, 0, e.RowIndex)
                Dim intTop As Integer = If(objRange Is Nothing, e.RowIndex, objRange.TopRow)
                Dim intBottom As Integer = If(objRange Is Nothing, e.RowIndex, objRange.BottomRow)
                Dim objBack As Color = mdgv.RowHeadersDefaultCellStyle.BackColor
                If objBack.IsEmpty Then
                    objBack = SystemColors.Control
                End If
                結合部分描画(e, objBack, 文字列(mlst行(intTop).見出し値), e.RowIndex - intTop, intTop, intBottom,
                             TextFormatFlags.HorizontalCenter)
                Return
            End If
            Dim objMerge As Range = 結合検索(mlst結合, e.ColumnIndex, e.RowIndex)
            If objMerge Is Nothing OrElse objMerge.TopRow = objMerge.BottomRow Then
                Return
            End If
            '結合は縦方向（同じ列の行どうし）だけを描く
            Dim objTop As セル情報 = セル情報取得(e.ColumnIndex, objMerge.TopRow)
            Dim objColor As Color = objTop.背景色
            If objColor.IsEmpty Then
                objColor = mdgv.DefaultCellStyle.BackColor
            End If
            If (e.State And DataGridViewElementStates.Selected) <> 0 Then
                objColor = 色を混ぜる(objColor, SystemColors.Highlight)
            End If
            結合部分描画(e, objColor, Me.Item(e.ColumnIndex, objMerge.TopRow).Text, e.RowIndex - objMerge.TopRow,
                         objMerge.TopRow, objMerge.BottomRow, TextFormatFlags.Left)
        End Sub

        ''' <summary>
        ''' 縦に結合した範囲（intTop～intBottom 行）のうち、この行の部分を描きます。
        ''' 文字は範囲全体の中央の高さに置き、この行の部分だけを切り取って描きます。
        ''' </summary>
        Private Sub 結合部分描画(ByVal e As DataGridViewCellPaintingEventArgs, ByVal objBack As Color, ByVal strText As String,
                                 ByVal int上の行数 As Integer, ByVal intTop As Integer, ByVal intBottom As Integer,
                                 ByVal enm横位置 As TextFormatFlags)
            Dim rect As Rectangle = e.CellBounds
            Dim intBlockTop As Integer = rect.Top
            For intRow As Integer = intTop To intTop + int上の行数 - 1
                intBlockTop -= mdgv.Rows(intRow).Height
            Next
            Dim intBlockHeight As Integer = 0
            For intRow As Integer = intTop To intBottom
                intBlockHeight += mdgv.Rows(intRow).Height
            Next
            Using objBrush As New SolidBrush(objBack), objPen As New Pen(mdgv.GridColor)
                e.Graphics.FillRectangle(objBrush, rect)
                e.Graphics.DrawLine(objPen, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                If e.RowIndex = intBottom Then
                    e.Graphics.DrawLine(objPen, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
                End If
            End Using
            Dim objBlock As New Rectangle(rect.Left + 2, intBlockTop, rect.Width - 4, intBlockHeight)
            Dim objClip As Region = e.Graphics.Clip
            e.Graphics.SetClip(rect)
            TextRenderer.DrawText(e.Graphics, strText, mdgv.Font, objBlock, mdgv.DefaultCellStyle.ForeColor,
                                  enm横位置 Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            e.Graphics.Clip = objClip
            e.Handled = True
        End Sub

        Private Shared Function 結合検索(ByVal lst結合 As List(Of Range), ByVal intColumn As Integer, ByVal intRow As Integer) As Range
            For Each objRange As Range In lst結合
                If objRange.含む(intColumn, intRow) Then
                    Return objRange
                End If
            Next
            Return Nothing
        End Function

#End Region

    End Class

#End Region

#Region "SheetData"

    ''' <summary>
    ''' シートのレイアウト。リソース（.resx）には次のような行の文字列で書きます（１行に１項目）。
    ''' <code>
    ''' MaxRows=1                 行数
    ''' RowHeight=20              行の高さ（足した行もこの高さ）
    ''' RowHeaderWidth=80         行見出しの幅（0 または省略で行見出しなし）
    ''' ColumnHeaders=Hidden      列見出しを出さない（省略で出す）
    ''' EditType=ReadOnly         編集方法（None / OverWrite / ReadOnly）
    ''' Column=見出し,幅[,Hidden][,CheckBox|ComboBox|Number|Decimal]   列（並び順のとおり。見出しの \n は改行。
    '''                           Number は半角数字だけ、Decimal は小数点一つまでも入れられる数字）
    ''' </code>
    ''' </summary>
    <TypeConverter(GetType(SheetDataConverter))>
    Public Class SheetData
        Friend 行数 As Integer = 1
        Friend 行の高さ As Integer = 20
        Friend 行見出し幅 As Integer = 0
        Friend 列見出し表示 As Boolean = True
        Friend 編集方法 As EditType = EditType.None
        Friend ReadOnly 列 As New List(Of 列情報)

        Friend Sub New(ByVal strText As String)
            For Each strLine As String In strText.Split(ControlChars.Lf)
                strLine = strLine.Trim()
                If strLine = "" Then
                    Continue For
                End If
                Dim intPos As Integer = strLine.IndexOf("="c)
                If intPos < 0 Then
                    Throw New FormatException("シートのレイアウトの行に「=」がありません: " & strLine)
                End If
                Dim strKey As String = strLine.Substring(0, intPos).Trim()
                Dim strValue As String = strLine.Substring(intPos + 1).Trim()
                Select Case strKey
                    Case "MaxRows"
                        行数 = Integer.Parse(strValue, CultureInfo.InvariantCulture)
                    Case "RowHeight"
                        行の高さ = Integer.Parse(strValue, CultureInfo.InvariantCulture)
                    Case "RowHeaderWidth"
                        行見出し幅 = Integer.Parse(strValue, CultureInfo.InvariantCulture)
                    Case "ColumnHeaders"
                        列見出し表示 = (strValue <> "Hidden")
                    Case "EditType"
                        編集方法 = DirectCast([Enum].Parse(GetType(EditType), strValue), EditType)
                    Case "Column"
                        列.Add(列定義(strValue))
                    Case Else
                        Throw New FormatException("シートのレイアウトに知らない項目があります: " & strKey)
                End Select
            Next
        End Sub

        Private Shared Function 列定義(ByVal strValue As String) As 列情報
            Dim strPart() As String = strValue.Split(","c)
            Dim objInfo As New 列情報
            objInfo.見出し = strPart(0).Trim().Replace("\n", vbCrLf)
            objInfo.幅 = Integer.Parse(strPart(1).Trim(), CultureInfo.InvariantCulture)
            For i As Integer = 2 To strPart.Length - 1
                Select Case strPart(i).Trim()
                    Case "Hidden"
                        objInfo.非表示 = True
                    Case "CheckBox"
                        objInfo.種類 = 列種類.チェック
                    Case "Number"
                        objInfo.種類 = 列種類.数字
                    Case "Decimal"
                        objInfo.種類 = 列種類.数字
                        objInfo.小数点 = True
                    Case "ComboBox"
                        '画面が CellEditor で項目を入れるまでは空の一覧
                        objInfo.エディタ = New ComboBoxEditor With {.Editable = False}
                    Case Else
                        Throw New FormatException("シートのレイアウトの列に知らない指定があります: " & strPart(i))
                End Select
            Next
            Return objInfo
        End Function
    End Class

    ''' <summary>リソースの文字列から SheetData を作ります。</summary>
    Public Class SheetDataConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then
                Return New SheetData(DirectCast(value, String))
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

#End Region

End Namespace

Namespace GrapeCity.Win.ElTabelle.Editors

    ''' <summary>
    ''' セルのコンボボックス入力。Editable が False なら一覧から選ぶだけ、True なら（一覧は出さず）自由に入力します。
    ''' </summary>
    Public Class ComboBoxEditor
        Private ReadOnly mlstItems As New List(Of String)

        ''' <summary>一覧の項目</summary>
        Public ReadOnly Property Items As List(Of String)
            Get
                Return mlstItems
            End Get
        End Property

        Public Property Editable As Boolean = True
    End Class

End Namespace
