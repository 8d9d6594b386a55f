' Reads comma-separated rows with TextFieldParser, honouring quoted fields and trimming whitespace
' around each value. Each Read returns one row's fields, or sets blnEOF once no data remains. A
' parse failure returns False with the bad line appended to the message.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic.FileIO

Public Class CテキストＣＳＶ
    Inherits Cテキストベース

    Private mobjReader As TextFieldParser

    Friend Overrides Function Open(ByVal strFileName As String _
            , Optional ByVal enmEncoding As EncodingEnum = EncodingEnum.ShiftJis) As Boolean

        Open = True
        Try
            mobjReader = New TextFieldParser(strFileName, GetEncoding(enmEncoding))
            With mobjReader
                .TextFieldType = FieldType.Delimited
                .SetDelimiters(",")
                ' Quoting lets a field contain commas and doubled quotes, e.g. "a,""b""" reads as
                ' a,"b".
                .HasFieldsEnclosedInQuotes = True
                .TrimWhiteSpace = True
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
                        ' ReadFields returns as many elements as the row has fields, so the array
                        ' length can differ from row to row.
                        str項目別データ = .ReadFields
                    Catch ex As MalformedLineException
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
