' Abstract base for the CSV and fixed-width readers and the appending writer. Each subclass
' supplies Open, Read and Close, and reports a failure by returning False with the message in
' mstrエラー内容 instead of throwing. The fixed-width readers need 項目別文字数 and 一行文字数 set before Open or
' Read, and GetEncoding turns the enum into the Encoding that each subclass hands to its stream.
Option Strict On
Option Explicit On

Imports System.Text

Public MustInherit Class Cテキストベース
    Protected mstrエラー内容 As String
    Friend 項目別文字数() As Integer
    Friend 一行文字数 As Integer
    Friend ReadOnly Property エラー内容() As String
        Get
            エラー内容 = mstrエラー内容
        End Get
    End Property

    Friend Enum EncodingEnum
        ShiftJis
        Unicode
        UnicodeBigEndian
        UTF8
    End Enum

    Friend MustOverride Function Open(ByVal strFileName As String _
            , Optional ByVal enmEncoding As EncodingEnum = EncodingEnum.ShiftJis) As Boolean
    Friend MustOverride Function Read(ByRef str項目別データ() As String, ByRef blnEOF As Boolean) As Boolean
    Friend MustOverride Sub Close()

    Friend Function GetEncoding(ByVal enmEncoding As EncodingEnum) As Encoding

        Select Case enmEncoding
            Case EncodingEnum.ShiftJis
                GetEncoding = Encoding.GetEncoding("shift_jis")
            Case EncodingEnum.Unicode
                GetEncoding = System.Text.Encoding.Unicode
            Case EncodingEnum.UnicodeBigEndian
                GetEncoding = System.Text.Encoding.BigEndianUnicode
            Case EncodingEnum.UTF8
                GetEncoding = System.Text.Encoding.UTF8
            ' Only reached by an integer cast outside the enum, and then Nothing is passed on to
            ' the stream constructor.
            Case Else
                GetEncoding = Nothing
        End Select

    End Function

End Class
