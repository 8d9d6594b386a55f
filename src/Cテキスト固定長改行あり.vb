' Reads fixed-width lines with TextFieldParser. Open configures the parser with the widths in
' 項目別文字数, so those widths must be set first. Each Read returns one line cut into those widths, or
' sets blnEOF once no data remains.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Public Class Cテキスト固定長改行あり
    Inherits Cテキストベース

    Private mobjReader As TextFieldParser

    Friend Overrides Function Open(ByVal strFileName As String _
                                    , Optional ByVal enmEncoding As EncodingEnum = EncodingEnum.ShiftJis) As Boolean

        Open = True
        Try
            mobjReader = New TextFieldParser(strFileName, GetEncoding(enmEncoding))
            With mobjReader
                .TextFieldType = FieldType.FixedWidth
                .SetFieldWidths(項目別文字数)
            End With
        Catch ex As Exception
            Open = False
            mstrエラー内容 = ex.Message
        End Try
    End Function
    Friend Overrides Function Read(ByRef str項目別データ() As String, ByRef blnEOF As Boolean) As Boolean
        Read = True
        Try
            With mobjReader
                If .EndOfData = False Then
                    Try
                        ' A line that cannot be cut into the configured widths raises
                        ' MalformedLineException. The offending line is appended to the message,
                        ' Read returns False and blnEOF stays unchanged.
                        str項目別データ = .ReadFields
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        Read = False
                        mstrエラー内容 = ex.Message
                        mstrエラー内容 = mstrエラー内容 & vbNewLine & .ErrorLine
                    End Try
                Else
                    blnEOF = True
                End If
            End With
        Catch ex As Exception
            Read = False
            mstrエラー内容 = ex.Message
        End Try
    End Function
    Friend Overrides Sub Close()
        With mobjReader
            .Close()
        End With
    End Sub
End Class
