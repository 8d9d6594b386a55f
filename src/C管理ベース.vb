''' <summary>
''' Base class for data access classes that forwards queries, statements and transaction calls to
''' the shared gobjDB object. It turns each call into a Boolean result and copies gobjDB's error
''' text into エラー内容 when a call fails. It also builds SQL literal text from strings and uses C日付 to
''' convert stored yyyyMMdd dates and HHmm times into display form.
''' </summary>
Public Class C管理ベース
#Region "メンバー変数------------------------------------------------------"

    Protected mstrエラー内容 As String
    Protected mobjRecordSet As ADODB.Recordset = Nothing

#End Region
#Region "プロパティ--------------------------------------------------------"
    ''' <summary>
    ''' エラー内容を返す
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property エラー内容() As String
        Get
            Return mstrエラー内容
        End Get
    End Property

#End Region
#Region "メソッド----------------------------------------------------------"

    Friend Function データ抽出(ByVal strSql As String, ByRef objRecordSet As ADODB.Recordset _
                                        , Optional ByVal intCommandTimeout As Integer = 30) As Boolean
        データ抽出 = False
        With gobjDB
            If .RsSelect(strSql, objRecordSet, intCommandTimeout) = False Then
                ' エラー内容 is written only on failure, so after a success it still holds the message
                ' from the last failure.
                mstrエラー内容 = .エラー内容
                Exit Function
            End If
        End With
        データ抽出 = True
    End Function
    Friend Function SQL実行(ByVal strSql As String, Optional ByVal intCommandTimeout As Integer = 30) As Boolean
        SQL実行 = False
        With gobjDB
            If .DbExecute(strSql, intCommandTimeout) = False Then
                mstrエラー内容 = .エラー内容
            Else
                SQL実行 = True
            End If
        End With
    End Function
    Friend Function BeginTrans() As Boolean
        BeginTrans = False
        With gobjDB
            If .DbBeginTrans = False Then
                Me.mstrエラー内容 = .エラー内容
            Else
                BeginTrans = True
            End If
        End With
    End Function
    Friend Function CommitTrans() As Boolean
        CommitTrans = False
        With gobjDB
            If .DbCommitTrans = False Then
                Me.mstrエラー内容 = .エラー内容
            Else
                CommitTrans = True
            End If
        End With
    End Function
    Friend Function RollbackTrans() As Boolean
        RollbackTrans = False
        With gobjDB
            If .DbRollbackTrans = False Then
                Me.mstrエラー内容 = .エラー内容
            Else
                RollbackTrans = True
            End If
        End With
    End Function
    ''' <summary>
    ''' An empty string or Nothing becomes the SQL keyword NULL; any other text is inserted as is,
    ''' without quotes.
    ''' </summary>
    Friend Function SqlNumeric(ByVal strValue As String) As String
        If strValue = "" Then
            Return "NULL"
        Else
            Return strValue
        End If
    End Function
    Friend Function SqlString(ByVal strValue As String) As String
        ' Doubling each single quote keeps the value inside the literal, so a'b becomes 'a''b'.
        strValue = Replace(strValue, "'", "''")
        Return "'" & strValue & "'"
    End Function
    ''' <summary>
    ''' Empty input gives NULL. Otherwise the result is a quoted literal, with an N prefix when
    ''' blnユニコード対応 is True, so abc gives N'abc'.
    ''' </summary>
    Friend Function SqlSpaceToNULL(ByVal strValue As String, Optional ByVal blnユニコード対応 As Boolean = False) As String
        SqlSpaceToNULL = "NULL"
        If strValue <> "" Then
            SqlSpaceToNULL = SqlString(strValue)
            If blnユニコード対応 Then
                SqlSpaceToNULL = "N" & SqlSpaceToNULL
            End If
        End If
    End Function
    Friend Function 抽出日付西暦変換(ByVal obj日付 As Object) As String
        ' A value such as 20081101 becomes 2008/11/01; anything not in yyyyMMdd form gives an
        ' empty string through 日付変換.
        Return C日付.日付変換(CDB.NullToSpace(obj日付).ToString, "yyyyMMdd", "yyyy/MM/dd")
    End Function
    Friend Function 抽出時刻変換(ByVal obj時刻 As Object) As String
        ' For example 0930 becomes 09:30, and any other shape gives an empty string.
        Return C日付.日付変換(CDB.NullToSpace(obj時刻).ToString, "HHmm", "HH:mm")
    End Function

#End Region
End Class
