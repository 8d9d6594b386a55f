''' <summary>
''' Wraps one ADO connection to SQL Server. Callers set the four Con fields, call OpenDataBase, run
''' queries, statements and transactions on that same connection, and finish with CloseDataBase.
''' Each operation catches its own exception, stores the message in mstrエラー内容 and returns False
''' instead of throwing, so callers must check the Boolean and then read エラー内容. The Shared helpers
''' turn DBNull into an empty string and a date string into a SQL datetime expression for use in
''' query text.
''' </summary>
Public Class CDB

    ''' <summary>
    ''' Nothing before OpenDataBase, after a failed open and after CloseDataBase; the query and
    ''' transaction methods use it without a check, so calling them then throws inside their Try and
    ''' comes back as False.
    ''' </summary>
    Dim mConnection As ADODB.Connection
    ''' <summary>
    ''' Holds only the latest failure message and is not cleared when a later call succeeds.
    ''' </summary>
    Protected mstrエラー内容 As String

    ''' <summary>
    ''' エラー内容
    ''' </summary>
    Friend ReadOnly Property エラー内容() As String
        Get
            Return mstrエラー内容
        End Get
    End Property


    ''' <summary>
    ''' Read by OpenDataBase when it builds the connection string, so they must be set before it is
    ''' called.
    ''' </summary>
    Friend ConServer As String
    Friend ConDatabase As String
    Friend ConUserID As String
    Friend ConPassword As String


    ''' <summary>
    ''' データベースオープン
    ''' </summary>
    Friend Function OpenDataBase() As Boolean

        Dim bln成功 As Boolean = True

        Dim strConStr As String = ""
        ' Builds an OLE DB provider string, with each value inserted exactly as given.
        strConStr += "Provider=SQLOLEDB;"
        strConStr += "Server=" & ConServer & ";"
        strConStr += "Database=" & ConDatabase & ";"
        strConStr += "User ID=" & ConUserID & ";"
        strConStr += "Password=" & ConPassword & ";"

        Try
            mConnection = New ADODB.Connection
            mConnection.Open(strConStr)

        Catch ex As Exception
            mstrエラー内容 = "データベース接続エラー(" & ex.Message & ")"
            ' Left as Nothing on failure so that CloseDataBase does nothing afterwards.
            mConnection = Nothing
            bln成功 = False
        End Try

        Return bln成功

    End Function


    ''' <summary>
    ''' データベースクローズ
    ''' </summary>
    Friend Sub CloseDataBase()

        If mConnection IsNot Nothing Then
            mConnection.Close()
            mConnection = Nothing
        End If

    End Sub


    ''' <summary>
    ''' SELECT文実行
    ''' </summary>
    ''' <param name="strSql">実行するSQL</param>
    ''' <param name="objRecordSet">データセット</param>
    ''' <returns>実行結果</returns>
    Public Function RsSelect( _
            ByVal strSql As String, _
            ByRef objRecordSet As ADODB.Recordset, _
            Optional ByVal intCommandTimeout As Integer = 30) As Boolean

        Dim bln成功 As Boolean = True

        Try
            ' The timeout is set on the connection itself, so it also applies to later commands
            ' until it is changed again.
            mConnection.CommandTimeout = intCommandTimeout
            objRecordSet = New ADODB.Recordset
            With objRecordSet
                ' A forward-only, read-only cursor lets the rows be read once, from first to last;
                ' the caller owns the recordset and closes it.
                .Open(strSql, mConnection, _
                      ADODB.CursorTypeEnum.adOpenForwardOnly, _
                      ADODB.LockTypeEnum.adLockReadOnly)
            End With

        Catch ex As Exception
            mstrエラー内容 = ex.Message
            ' The failing SQL is added on a new line after the message, so the error text shows
            ' which statement failed.
            mstrエラー内容 += vbCrLf & strSql
            objRecordSet = Nothing
            bln成功 = False
        End Try

        Return bln成功

    End Function

    ''' <summary>
    ''' トランザクションの開始
    ''' </summary>
    Public Function DbBeginTrans _
        ( _
        ) As Boolean

        Dim bln成功 As Boolean = True

        Try
            Dim lngDummy As Long
            With mConnection
                ' ADO's BeginTrans returns the transaction nesting level, which is not used here.
                lngDummy = .BeginTrans
            End With

        Catch ex As Exception
            mstrエラー内容 = ex.Message
            bln成功 = False
        End Try

        Return bln成功

    End Function

    ''' <summary>
    ''' トランザクションのコミット
    ''' </summary>
    Public Function DbCommitTrans _
        ( _
        ) As Boolean

        Dim bln成功 As Boolean = True

        Try
            With mConnection
                ' Needs a transaction started by DbBeginTrans on this connection; without one ADO
                ' raises an error, which is reported as False.
                .CommitTrans()
            End With

        Catch ex As Exception
            mstrエラー内容 = ex.Message
            bln成功 = False
        End Try

        Return bln成功

    End Function


    ''' <summary>
    ''' トランザクションのロールバック
    ''' </summary>
    Public Function DbRollbackTrans() As Boolean

        Dim bln成功 As Boolean = True

        Try
            With mConnection
                .RollbackTrans()
            End With

        Catch ex As Exception
            mstrエラー内容 = ex.Message
            bln成功 = False
        End Try

        Return bln成功

    End Function


    ''' <summary>
    ''' SQL文実行
    ''' </summary>
    ''' <param name="strSql">実行するSQL</param>
    ''' <returns>実行結果</returns>
    Public Function DbExecute _
        ( _
      ByVal strSql As String, _
      Optional ByVal intCommandTimeout As Integer = 30 _
      ) As Boolean

        Dim bln成功 As Boolean = True

        Try
            With mConnection
                .CommandTimeout = intCommandTimeout
                .Execute(strSql)
            End With

        Catch ex As Exception
            mstrエラー内容 = ex.Message
            mstrエラー内容 += vbCrLf & strSql
            bln成功 = False
        End Try
        Return bln成功

    End Function


    ''' <summary>
    ''' NULLのときは空白を返す
    ''' </summary>
    ''' <param name="var">変換対象</param>
    ''' <returns>変換後</returns>
    Public Shared Function NullToSpace(ByVal var As Object) As Object
        ' Only DBNull is replaced; Nothing and every other value are returned unchanged.
        If IsDBNull(var) Then
            Return ""
        Else
            Return var
        End If
    End Function


    ''' <summary>
    ''' 文字列を日付型に変換します
    ''' </summary>
    ''' <param name="str日付">文字列  例： "2009/4/15"</param>
    ''' <returns>日付型に変換された文字列</returns>
    ''' <remarks>年月日を半角スラッシュで区切った文字列を入力してください。
    ''' 例）"2009/04/15"</remarks>
    Public Shared Function To日付型(ByVal str日付 As String) As String

        ' CDate parses the text with the current culture and throws on text it cannot read; the
        ' date is then written back as yyyy/MM/dd inside a SQL CAST so it can be placed directly
        ' in query text.
        Dim dtm日付 As Date = CDate(str日付)
        Return "CAST('" & dtm日付.ToString("yyyy/MM/dd") & "' AS datetime)"

    End Function

End Class
