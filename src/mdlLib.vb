''' <summary>
''' Shared helpers for padding strings, converting dates to Japanese-era form, widening text to
''' full-width characters, checking numeric input and running an external program. The functions are
''' independent apart from a few links: 全角データチェック calls 全角変換, which asks Isユニコード固有文字 about each
''' character; 数字フィールド入力チェック combines Is制御キー and Is数字キー; and 日付和暦変換 hands valid dates to C日付.和暦変換.
''' The module has no fields, so no state carries over between calls.
''' </summary>
Module mdlLib

#Region "書式変換処理"
    ''******************************************************************************************************
    '''<summary>桁合わせ処理</summary>
    '''<param name="str入力値">入力データ</param>
    '''<param name="int桁数">桁数</param>
    '''<returns>変換後データ</returns>
    ''******************************************************************************************************
    Friend Function 桁合わせ(ByVal str入力値 As String, ByVal int桁数 As Integer, Optional ByVal str付加文字 As Char = "0"c) As String
        ' --
        str入力値 = str入力値.Trim
        ' Pad characters already at the start are removed before padding, so " 0012" with 5 digits
        ' becomes "12" and then "00012". Input made only of pad characters ends up empty and is
        ' returned empty, not padded. Input longer than int桁数 is not shortened.
        str入力値 = str入力値.TrimStart(str付加文字)
        If str入力値.Length > 0 Then
            str入力値 = str入力値.PadLeft(int桁数, str付加文字)
        End If
        ' --
        Return str入力値
    End Function
    ''******************************************************************************************************
    '''<summary>日付和暦変換処理</summary>
    '''<param name="str日付文字列">日付データ(8桁)</param>
    '''<returns>変換後データ</returns>
    ''******************************************************************************************************
    Friend Function 日付和暦変換(ByVal str日付文字列 As String) As String
        Dim strDATE As String = ""      '編集後日付
        Dim strWRK As String = ""
        Dim intSLH As Integer = -1          '日付セパレータ存在位置
        ' --
        strWRK = str日付文字列.Trim
        ' --セパレータを設定
        For i As Integer = 2 To strWRK.Length - 1
            If IsNumeric(strWRK.Chars(i)) = False Then
                intSLH = i
                Exit For
            End If
        Next
        ' --セパレータがなし
        If intSLH = -1 Then
            ' Without a separator, 8 digits are read as a four-digit year and 7 digits as a
            ' three-digit year, so "4250101" becomes "425/01/01" with position 3. Any other
            ' length, including empty, gets position 4, which skips the era step below.
            Select Case strWRK.Length
                Case 8
                    strWRK = strWRK.Substring(0, 4) & "/" & strWRK.Substring(4, 2) & "/" & strWRK.Substring(6, 2)
                    intSLH = 4
                Case 7
                    strWRK = strWRK.Substring(0, 3) & "/" & strWRK.Substring(3, 2) & "/" & strWRK.Substring(5, 2)
                    intSLH = 3
                Case Else
                    intSLH = 4
            End Select
        End If
        ' --Ｙ２Ｋ対応
        If intSLH <= 3 Then
            Select Case strWRK.Chars(0)
                Case "1"c
                    strWRK = "T" & strWRK.Substring(1)
                Case "2"c
                    strWRK = "M" & strWRK.Substring(1)
                Case "3"c
                    strWRK = "S" & strWRK.Substring(1)
                Case "4"c
                    strWRK = "H" & strWRK.Substring(1)
            End Select
        End If
        ' --
        If IsDate(strWRK) Then
            strDATE = C日付.和暦変換(strWRK, "")
        Else
            strDATE = str日付文字列
        End If
        ' --
        Return strDATE
        ' --
    End Function

    ''******************************************************************************************************
    '''<summary>全角データチェック</summary>
    '''<param name="strデータ">入力データ</param>
    '''<param name="str全角データ">変換後データ</param>
    '''<returns>True:正常(入力値＝変換後データ) / False:異常(入力値≠変換後データ)</returns>
    ''******************************************************************************************************
    Friend Function 全角データチェック(ByVal strデータ As String, _
                    ByRef str全角データ As String) As Boolean
        ' --
        str全角データ = 全角変換(strデータ)
        ' --
        Return (strデータ = str全角データ)
        ' --
    End Function
    ''******************************************************************************************************
    '''<summary>全角変換処理</summary>
    '''<param name="str文字列">入力データ</param>
    '''<returns>変換後データ</returns>
    ''******************************************************************************************************
    Friend Function 全角変換(ByVal str文字列 As String) As String
        Dim strWRK As String = ""
        Dim strDATA As String = ""      '変換後データ
        ' --
        For j As Integer = 0 To str文字列.Length - 1
            strWRK = str文字列.Substring(j, 1)

            ' A backslash is mapped directly to the full-width yen sign ￥ instead of being left to
            ' StrConv.
            If strWRK = "\" Then
                strDATA &= "￥"
            Else
                ' Characters that do not survive a Shift_JIS round trip are copied unchanged, so
                ' StrConv only ever gets characters Shift_JIS can hold. Every other character is
                ' widened one at a time.
                If Isユニコード固有文字(strWRK) = True Then
                    strDATA &= strWRK
                Else
                    strDATA &= StrConv(strWRK, VbStrConv.Wide)
                End If
            End If
        Next
        ' --
        Return strDATA
        ' --
    End Function

    ''******************************************************************************************************
    '''<summary>Shift_JISで同じ数字にならないユニコードの固有文字のチェック</summary>
    '''<param name="str文字列">入力データ</param>
    '''<returns>True:Shift_JISで同じ数字にならないユニコードの固有文字</returns>
    ''******************************************************************************************************
    Private Function Isユニコード固有文字(ByVal str文字列 As String) As Boolean
        Dim bteCnvt() As Byte
        Dim strWRK As String = ""
        ' --
        bteCnvt = System.Text.Encoding.GetEncoding("shift_jis").GetBytes(str文字列)
        strWRK = System.Text.Encoding.GetEncoding("shift_jis").GetString(bteCnvt)
        Return (str文字列 <> strWRK)
    End Function
#End Region

#Region "入力チェック"
    ''******************************************************************************************************
    '''<summary>数字フィールド入力チェック</summary>
    '''<param name="chrChar">入力値</param>
    '''<returns>True:入力可</returns>
    ''******************************************************************************************************
    Public Function 数字フィールド入力チェック(ByVal chrChar As Char) As Boolean
        ' A character is allowed if Is制御キー accepts it as a control key or Is数字キー accepts it as an
        ' ASCII digit; anything else returns False.
        If Not (Is制御キー(chrChar) OrElse Is数字キー(chrChar)) Then
            Return False
        End If
        Return True
    End Function
    ' --
    ''******************************************************************************************************
    '''<summary>文字列が半角整数値であればtrue、そうでなければfalse</summary>
    '''<param name="strVal">文字列変数参照渡し</param>
    '''<returns>True=整数値 / False=非整数値</returns>
    ''' <remarks>整数になるものは変数を変換してtrueを返す</remarks>
    ''******************************************************************************************************
    Public Function To半角整数値(ByRef strVal As String) As Boolean
        ' --
        To半角整数値 = IsNumeric(strVal) AndAlso CDec(strVal) = Int(CDec(strVal))
        ' AndAlso keeps CDec from running on text that is not numeric. When the value is whole,
        ' strVal is rewritten as a plain integer, so " 12.0 " becomes "12". For "12.5" the
        ' function returns False and strVal is left unchanged.
        If To半角整数値 Then
            strVal = Int(CDec(strVal)).ToString
        End If
        ' --
    End Function
    ' --
    ''******************************************************************************************************
    '''<summary>文字列が全て数値であればture</summary>
    '''<param name="str文字列">文字列</param>
    '''<returns>True=数字 / False=数字以外を含む</returns>
    ''******************************************************************************************************
    Public Function Is数字のみ(ByVal str文字列 As String) As Boolean
        Dim strWrd As Char
        ' --
        Is数字のみ = True
        ' An empty string returns True because the loop never runs. Otherwise the first character
        ' that is not numeric ends the scan with False.
        For intCNT As Integer = 0 To str文字列.Length - 1
            strWrd = str文字列.Chars(intCNT)
            If IsNumeric(strWrd) = False Then
                Is数字のみ = False
                Exit For
            End If
        Next
        ' --
    End Function

    ''******************************************************************************************************
    '''<summary>数字キーチェック</summary>
    '''<param name="chrChar">入力値</param>
    '''<returns>True:数字キー / False:左記以外</returns>
    ''******************************************************************************************************
    Private Function Is数字キー(ByVal chrChar As Char) As Boolean
        Is数字キー = False
        ' --
        Select Case chrChar
            ' The Char range covers only ASCII 0 to 9, so full-width digits are rejected.
            Case "0"c To "9"c
                Is数字キー = True
        End Select
    End Function
    ''******************************************************************************************************
    '''<summary>制御キーチェック</summary>
    '''<param name="chrChar">入力値</param>
    '''<returns>True:制御キー / False:左記以外</returns>
    ''******************************************************************************************************
    Private Function Is制御キー(ByVal chrChar As Char) As Boolean
        Is制御キー = False
        ' --
        Select Case chrChar
            ' These are the ASCII codes for Ctrl+C, Backspace, Ctrl+V, Ctrl+X and Ctrl+Z, so copy,
            ' paste, cut, undo and deletion keep working in a digits-only field.
            Case ChrW(3), ChrW(8), ChrW(22), ChrW(24), ChrW(26)
                Is制御キー = True
            Case Else
                ' --
        End Select

    End Function
#End Region

#Region "ＥｘｃｅｌQ処理"
    ' --
    ''******************************************************************************************************
    '''<summary>EXE起動処理</summary>
    '''<param name="strEXE">実行するEXE(ディレクトリ付)</param>
    '''<param name="strParam">パラメータ</param>
    '''<param name="strメッセージ">メッセージ格納先</param>
    '''<returns>True:成功 False:失敗</returns>
    ''******************************************************************************************************
    Public Function ＥＸＥ実行(ByVal strEXE As String, _
                    ByVal strParam As String, _
                    ByRef strメッセージ As String) As Boolean
        ' --
        Dim blnRtn As Boolean = True
        ' --
        Try
            ' The call waits until the started program exits. Its exit code is not checked, so
            ' True only means the program could be started and waited on. Any exception, such as a
            ' missing file, puts its message in strメッセージ and returns False.
            Dim p As System.Diagnostics.Process = System.Diagnostics.Process.Start(strEXE, strParam)
            p.WaitForExit()
            p.Close()
        Catch ex As Exception
            strメッセージ = ex.Message
            blnRtn = False
        End Try
        Return blnRtn
    End Function
    ' --
#End Region
End Module
