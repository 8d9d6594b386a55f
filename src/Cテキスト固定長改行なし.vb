' Reads records that have no line breaks from a file opened through a BinaryReader. Each Read
' takes the next 一行文字数 characters and cuts them into trimmed fields by the widths in 項目別文字数, so
' both must be set before the first Read. Close releases the reader and the stream.
Option Strict On
Option Explicit On

Imports System.IO

Public Class Cテキスト固定長改行なし
    Inherits Cテキストベース

    Private mobjStream As FileStream = Nothing
    Private mobjReader As BinaryReader

    Friend Overrides Function Open(ByVal strFileName As String _
            , Optional ByVal enmEncoding As EncodingEnum = EncodingEnum.ShiftJis) As Boolean

        Open = True
        Try
            mobjStream = New FileStream(strFileName, FileMode.Open, FileAccess.Read)
            mobjReader = New BinaryReader(mobjStream, GetEncoding(enmEncoding))
        Catch ex As Exception
            Open = False
            mstrエラー内容 = ex.Message
        End Try
    End Function

    Friend Overrides Function Read(ByRef str項目別データ() As String, ByRef blnEOF As Boolean) As Boolean
        Dim strワークデータ As String = ""
        Dim intStart As Integer
        Dim strData As String
        Dim i As Integer

        Read = True
        With mobjReader
            Try
                If .BaseStream.Position < .BaseStream.Length Then
                    If .BaseStream.Position = 0 Then
                        ' At the very start of the stream, a U+FEFF byte order mark character is
                        ' read and discarded so it does not shift the first record.
                        If .PeekChar = &HFEFF Then
                            strData = CStr(.ReadChar)
                        End If
                    End If
                    ' Near the end of the file ReadChars can return fewer characters, and
                    ' Substring then throws ArgumentOutOfRangeException, which is reported below
                    ' with the count and the text read. For example, widths 3 and 5 with only 6
                    ' characters left fail on the second field, because 3+5 exceeds 6.
                    strワークデータ = New String(.ReadChars(一行文字数))

                    intStart = 0
                    ReDim str項目別データ(項目別文字数.GetUpperBound(0))
                    For i = 0 To 項目別文字数.GetUpperBound(0)
                        'SJisでは開始位置は文字数とは限らないが、ワーク文字列が仮の文字列
                        'なので必ず文字数と考える
                        str項目別データ(i) = strワークデータ.Substring(intStart, 項目別文字数(i)).Trim
                        intStart += 項目別文字数(i)
                    Next
                Else
                    blnEOF = True
                End If
            Catch ex As System.ArgumentOutOfRangeException
                Read = False
                mstrエラー内容 = "指定された文字数分のデータが読み込めませんでした。" & vbNewLine
                mstrエラー内容 = mstrエラー内容 & "読み込んだ文字数：" & strワークデータ.Length.ToString & vbNewLine
                mstrエラー内容 = mstrエラー内容 & "読み込んだ文字列：「" & strワークデータ & "」"
            Catch ex As Exception
                Read = False
                mstrエラー内容 = ex.Message
            End Try
        End With
    End Function

    Friend Overrides Sub Close()
        If mobjReader Is Nothing = False Then mobjReader.Close()
        If mobjStream Is Nothing = False Then mobjStream.Close()
    End Sub

End Class
