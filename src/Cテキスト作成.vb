' Appends text to a file through a StreamWriter. Open creates the file or appends to it in the
' chosen encoding, the two output functions write a plain string or a CSV-formatted row, and Close
' releases the writer. Every failure returns False and keeps the exception message in mstrエラー内容.
Option Strict On
Option Explicit On

Public Class Cテキスト作成
    Inherits Cテキストベース

    Private mEncoding As System.Text.Encoding
    Private mswテキストファイル As System.IO.StreamWriter

    Friend Overrides Function Open(ByVal strFileName As String _
            , Optional ByVal enmEncoding As EncodingEnum = EncodingEnum.ShiftJis) As Boolean

        Open = True
        Try
            ' The True argument appends, so reopening an existing file keeps its earlier content.
            mswテキストファイル = New System.IO.StreamWriter(strFileName, True, GetEncoding(enmEncoding))
        Catch ex As Exception
            Open = False
            mstrエラー内容 = ex.Message
        End Try
    End Function
    Friend Overrides Function Read(ByRef str項目別データ() As String, ByRef blnEOF As Boolean) As Boolean

    End Function
    Friend Overrides Sub Close()
        If mswテキストファイル Is Nothing = False Then
            mswテキストファイル.Close()
        End If
    End Sub

    Friend Function テキスト１行出力ＣＳＶ形式(ByRef str文字列配列() As String _
                                           , Optional ByVal bln改行付加 As Boolean = True) As Boolean

        Dim strデータ As String

        テキスト１行出力ＣＳＶ形式 = True
        strデータ = ""
        ' Each field is escaped, then joined with commas; an empty array (upper bound -1) writes
        ' an empty line.
        For intIndex As Integer = 0 To str文字列配列.GetUpperBound(0)
            strデータ = strデータ & 文字列置き換え(str文字列配列(intIndex))
            If intIndex < str文字列配列.GetUpperBound(0) Then
                strデータ = strデータ & ","
            End If
        Next

        テキスト１行出力ＣＳＶ形式 = テキスト１行出力(strデータ, bln改行付加)
    End Function

    ''' <summary>
    ''' Doubles every quote and wraps the field in quotes when it then holds a quote or a comma,
    ''' e.g. a"b becomes "a""b" and 1,2 becomes "1,2".
    ''' </summary>
    Private Function 文字列置き換え(ByVal str文字列 As String) As String
        文字列置き換え = str文字列.Replace("""", """""")
        If 文字列置き換え.IndexOf("""") >= 0 OrElse 文字列置き換え.IndexOf(",") >= 0 Then
            文字列置き換え = """" & 文字列置き換え & """"
        End If
    End Function

    Friend Function テキスト１行出力(ByVal str文字列 As String _
                                     , Optional ByVal bln改行付加 As Boolean = True) As Boolean
        テキスト１行出力 = True
        Try
            If bln改行付加 Then
                str文字列 = str文字列 & vbNewLine
            End If

            mswテキストファイル.Write(str文字列)
        Catch ex As Exception
            テキスト１行出力 = False
            mstrエラー内容 = ex.Message
        End Try
    End Function
End Class
