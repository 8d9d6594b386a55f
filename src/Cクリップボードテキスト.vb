' Windowsクリップボードから
' データを取得するためのクラスです
''' <summary>
''' Splits clipboard text into rows at line ends (CRLF or LF) and into cells at tabs. Only the most
''' recently used row is kept split.
''' </summary>
Public Class Cクリップボードテキスト

    ' データを格納する配列
    Private m行別データ() As String = New String() {}

    ' データを格納する配列
    Private m項目別データ() As String = New String() {}

    ''' <summary>
    ''' -1 means no row has been split yet.
    ''' </summary>
    Private m分割済行 As Integer = -1

    ' Windowsから取得したデータの行数
    Public ReadOnly Property データ件数() As Integer
        Get
            ' 件数を返す
            Return m行別データ.Length
        End Get
    End Property

    ' 指定された行の項目数
    Default Public ReadOnly Property 行別項目数(ByVal intRow As Integer) As Integer
        Get
            列分割(intRow)
            ' 件数を返す
            Return m項目別データ.Length
        End Get
    End Property

    ' データを取得します
    Public ReadOnly Property 項目別データ(ByVal intRow As Integer, ByVal intCol As Integer) As String
        Get
            ' 行数チェック
            If m行別データ.GetUpperBound(0) < intRow Then
                ' A row past the end returns Nothing instead of throwing.
                Return Nothing
            End If

            列分割(intRow)

            ' 項目数チェック
            If m項目別データ.GetUpperBound(0) < intCol Then
                Return Nothing
            End If

            ' データを返す
            Return m項目別データ(intCol)
        End Get
    End Property

    Private Sub 列分割(ByVal intRow As Integer)
        ' A row is split again only when a different row is asked for, so alternating between rows
        ' splits on every call.
        If intRow <> m分割済行 Then
            ' １行分のデータを分割
            m項目別データ = Split(m行別データ(intRow), vbTab)
            m分割済行 = intRow
        End If
    End Sub

    ' クリップボードからデータを取得します
    Public Sub New()
        Dim strClipboardText As String
        strClipboardText = Clipboard.GetText
        ' An empty clipboard leaves zero rows.
        If strClipboardText.Length > 0 Then
            ' Rows end in CRLF or LF (other programs on this system put LF).
            m行別データ = Split(strClipboardText.Replace(vbCrLf, vbLf), vbLf)
            ' Text ending in a line end leaves an empty last element, which is dropped.
            ' "a<TAB>b<CRLF>c<CRLF>" gives 2 rows, not 3.
            If m行別データ(m行別データ.Length - 1) = "" Then
                ReDim Preserve m行別データ(m行別データ.Length - 2)
            End If
        End If
    End Sub

End Class
