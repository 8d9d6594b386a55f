' Stands in for the KERNEL32.DLL profile (ini file) functions that src/mdlAPI.vb declares and
' CIni情報 calls: GetPrivateProfileString (StringBuilder), WritePrivateProfileString, GetLastError.
' Same names and signatures, in the global namespace, so CIni情報's calls reach them unchanged.
' The ini file is read and written in managed code: Shift-JIS (CP932) as Windows writes it for a
' Japanese system, unless the file starts with a byte order mark.
Imports System.IO
Imports System.Text

Public Module KERNEL32

    Private Const ERROR_SUCCESS As Integer = 0
    Private Const ERROR_FILE_NOT_FOUND As Integer = 2

    ''' <summary>
    ''' 最後に失敗した関数のエラーコード
    ''' </summary>
    Private mintLastError As Integer

    ''' <summary>
    ''' lpReturnedString の内容を値で置き換える。戻り値は文字数（終端を除く）。
    ''' 値は nSize - 1 文字で切る。見つからなければ lpDefault（末尾の空白を除く）。
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String,
                                            ByVal lpKeyName As String,
                                            ByVal lpDefault As String,
                                            ByVal lpReturnedString As StringBuilder,
                                            ByVal nSize As Integer,
                                            ByVal lpFileName As String) As Integer
        ' A Nothing lpAppName or lpKeyName gives lpDefault in this stub: the section search
        ' matches nothing, or the key search fails on the Nothing and is caught. Windows instead
        ' returns the names of all sections, or of all keys in the section, each ending in a null
        ' character.
        Dim str値 As String = 値取得(lpAppName, lpKeyName, lpDefault, nSize, lpFileName)
        lpReturnedString.Length = 0
        lpReturnedString.Append(str値)
        Return str値.Length
    End Function

    ''' <summary>
    ''' キーに値を書く。ファイル・セクション・キーが無ければ作る。
    ''' 成功なら 0 以外、失敗なら 0（GetLastError で理由）。
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpApplicationName As String,
                                              ByVal lpKeyName As String,
                                              ByVal lpString As String,
                                              ByVal lpFileName As String) As Integer
        Try
            Dim objEncoding As Encoding = Nothing
            Dim lst行 As List(Of String) = ファイル読込(lpFileName, objEncoding)
            If lst行 Is Nothing Then lst行 = New List(Of String)
            Dim int開始 As Integer
            Dim int終了 As Integer
            Dim blnセクション有 As Boolean = セクション検索(lst行, lpApplicationName, int開始, int終了)

            ' In this stub a Nothing lpString writes "key=". A Nothing lpKeyName adds a line
            ' "=value" when the section is new and fails with 0 when the section exists. Windows
            ' instead deletes the key, or the whole section, in those cases.
            If Not blnセクション有 Then
                lst行.Add("[" & lpApplicationName & "]")
                lst行.Add(lpKeyName & "=" & lpString)
            Else
                Dim int行 As Integer = キー検索(lst行, int開始, int終了, lpKeyName)
                If int行 >= 0 Then
                    lst行(int行) = lpKeyName & "=" & lpString
                Else
                    ' セクションの最後の空行でない行の後ろに足す。
                    Dim int挿入 As Integer = int終了 + 1
                    Do While int挿入 > int開始 AndAlso lst行(int挿入 - 1).Trim = ""
                        int挿入 -= 1
                    Loop
                    lst行.Insert(int挿入, lpKeyName & "=" & lpString)
                End If
            End If

            Using sw As New StreamWriter(lpFileName, False, objEncoding)
                For Each str行 As String In lst行
                    sw.Write(str行 & vbCrLf)
                Next
            End Using
            mintLastError = ERROR_SUCCESS
            Return 1
        Catch ex As Exception
            mintLastError = エラーコード(ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' このモジュールの関数が最後に設定したエラーコード
    ''' </summary>
    Public Function GetLastError() As Integer
        Return mintLastError
    End Function

    ''' <summary>
    ''' キーの値（前後の空白と囲みの引用符を除き、nSize - 1 文字まで）、無ければ既定値。
    ''' </summary>
    Private Function 値取得(ByVal strセクション As String, ByVal strキー As String, ByVal str既定値 As String,
                          ByVal nSize As Integer, ByVal strファイル As String) As String
        Dim str値 As String = Nothing
        Try
            Dim lst行 As List(Of String) = ファイル読込(strファイル, Nothing)
            mintLastError = If(lst行 Is Nothing, ERROR_FILE_NOT_FOUND, ERROR_SUCCESS)
            Dim int開始 As Integer
            Dim int終了 As Integer
            If lst行 IsNot Nothing AndAlso セクション検索(lst行, strセクション, int開始, int終了) Then
                Dim int行 As Integer = キー検索(lst行, int開始, int終了, strキー)
                If int行 >= 0 Then
                    Dim str行 As String = lst行(int行)
                    str値 = str行.Substring(str行.IndexOf("="c) + 1).Trim
                    If str値.Length >= 2 AndAlso (str値(0) = """"c OrElse str値(0) = "'"c) AndAlso
                       str値(str値.Length - 1) = str値(0) Then
                        str値 = str値.Substring(1, str値.Length - 2)
                    End If
                End If
            End If
        Catch ex As Exception
            mintLastError = エラーコード(ex)
        End Try
        If str値 Is Nothing Then
            str値 = If(str既定値, "").TrimEnd(" "c)
        End If
        If nSize <= 0 Then Return ""
        If str値.Length > nSize - 1 Then str値 = str値.Substring(0, nSize - 1)
        Return str値
    End Function

    ''' <summary>
    ''' ini ファイルを行に分けて読む。BOM が無ければ Shift-JIS（CP932）。ファイルが無ければ Nothing。
    ''' objEncoding には、書き戻すときの文字コードを返す。
    ''' </summary>
    Private Function ファイル読込(ByVal strファイル As String, ByRef objEncoding As Encoding) As List(Of String)
        objEncoding = Encoding.GetEncoding(932)
        If Not File.Exists(strファイル) Then Return Nothing
        Dim lst行 As New List(Of String)
        Using sr As New StreamReader(strファイル, objEncoding, True)
            Dim str行 As String = sr.ReadLine()
            Do While str行 IsNot Nothing
                lst行.Add(str行)
                str行 = sr.ReadLine()
            Loop
            objEncoding = sr.CurrentEncoding
        End Using
        Return lst行
    End Function

    ''' <summary>
    ''' [セクション] の次の行から、次のセクションの前の行までの範囲（大文字小文字を区別しない）。
    ''' </summary>
    Private Function セクション検索(ByVal lst行 As List(Of String), ByVal strセクション As String,
                               ByRef int開始 As Integer, ByRef int終了 As Integer) As Boolean
        Dim int見出し As Integer = -1
        For i As Integer = 0 To lst行.Count - 1
            Dim str行 As String = lst行(i).Trim
            If str行.StartsWith("[") AndAlso str行.IndexOf("]"c) > 0 Then
                If int見出し >= 0 Then
                    int終了 = i - 1
                    Return True
                End If
                If String.Equals(str行.Substring(1, str行.IndexOf("]"c) - 1).Trim, strセクション, StringComparison.OrdinalIgnoreCase) Then
                    int見出し = i
                    int開始 = i + 1
                End If
            End If
        Next
        int終了 = lst行.Count - 1
        Return int見出し >= 0
    End Function

    ''' <summary>
    ''' 範囲の中で "キー=" の行の番号（大文字小文字を区別しない）。無ければ -1。
    ''' </summary>
    Private Function キー検索(ByVal lst行 As List(Of String), ByVal int開始 As Integer, ByVal int終了 As Integer,
                          ByVal strキー As String) As Integer
        For i As Integer = int開始 To int終了
            Dim intPos As Integer = lst行(i).IndexOf("="c)
            If intPos >= 0 AndAlso String.Equals(lst行(i).Substring(0, intPos).Trim, strキー.Trim, StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Function エラーコード(ByVal ex As Exception) As Integer
        If TypeOf ex Is FileNotFoundException OrElse TypeOf ex Is DirectoryNotFoundException Then
            Return ERROR_FILE_NOT_FOUND
        End If
        Return ex.HResult And &HFFFF
    End Function

End Module
