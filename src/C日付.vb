' Holds date format strings and shared helpers that render dates in the Japanese era calendar and
' convert date strings between fixed formats, returning fallback text instead of throwing when
' parsing or formatting fails.
Imports System.Globalization

Public Class C日付
#Region "メンバー定数-----------------------------------------------------------------------"

    ''' <summary>
    '''  和暦による意味を持つ書式を定義（代表的なもの）
    '''  ※「y」で１文字の場合、数値は二桁表示とならないので注意
    ''' </summary>
    ''' <remarks></remarks>
    Friend Const 書式_和暦年月日 As String = "gy年M月d日" '2008年11月1日
    Friend Const 書式_和暦スラッシュ As String = "gy/M/d"
    Friend Const 書式_西暦スラッシュ As String = "yyyy/MM/dd"
    Friend Const 書式_西暦区切りなし As String = "yyyyMMdd"
    Friend Const 書式_時刻コロン As String = "HH:mm:ss"
    Friend Const 書式_時刻区切りなし As String = "HHmmss"
    Friend Const 書式_時分コロン As String = "HH:mm"
    Friend Const 書式_時分区切りなし As String = "HHmm"

#End Region
#Region "メソッド------------------------------------------------------------------------"

    ''' <summary>
    ''' 日付型を指定された書式の和暦文字列に変換して戻す
    ''' </summary>
    ''' <param name="dat日付"></param>
    ''' <param name="strFormat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function 和暦変換(ByVal dat日付 As Object _
                               , Optional ByVal strFormat As String = 書式_和暦年月日) As String
        ' A ja-JP culture set to JapaneseCalendar makes g and y give era and era year, so
        ' 2008/11/01 with 書式_和暦年月日 becomes 平成20年11月1日.
        Dim jpCulture As CultureInfo = New CultureInfo("ja-JP")
        jpCulture.DateTimeFormat.Calendar = New JapaneseCalendar()
        ' 既定の書式（""）の日付部分は元号付き（Mono は和暦にしても西暦の書式のままで、元号が落ちる）
        jpCulture.DateTimeFormat.ShortDatePattern = "gg y/M/d"

        If IsDate(dat日付) Then
            ' If formatting fails, for example for a date outside the Japanese calendar's range,
            ' control jumps to ERR_NextLine and the date comes back as yyyy/MM/dd.
            On Error GoTo ERR_NextLine
            Return CDate(dat日付).ToString(strFormat, jpCulture)
        Else
            ' A value that is not a date is returned as its own text.
            Return dat日付.ToString
        End If
        Exit Function

ERR_NextLine:
        Return CDate(dat日付).ToString(書式_西暦スラッシュ)
    End Function
    ''' <summary>
    ''' 日付書式変換
    ''' </summary>
    ''' <param name="str日付">"yyyyMMdd"</param>
    ''' <param name="str変換前書式"></param>
    ''' <param name="str変換後書式"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function 日付変換(ByVal str日付 As String, ByVal str変換前書式 As String, ByVal str変換後書式 As String) As String
        日付変換 = ""
        ' ParseExact needs an exact match in the current culture: "20081101" from yyyyMMdd to
        ' yyyy/MM/dd gives "2008/11/01", and any mismatch leaves the empty result.
        Try
            日付変換 = Date.ParseExact(str日付, str変換前書式, Nothing).ToString(str変換後書式)
        Catch ex As Exception
        End Try
    End Function
    Public Shared Function TryParse(ByVal str日付 As String, ByRef dat変換結果 As Date) As Boolean
        TryParse = False
        Dim strErr As String = ""
        Try
            ' On failure this returns False, and Date.TryParse sets dat変換結果 to Date.MinValue.
            TryParse = Date.TryParse(str日付, dat変換結果)
        Catch ex As Exception
        End Try
    End Function
#End Region
End Class
