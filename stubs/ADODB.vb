' Stands in for ADODB (Microsoft ActiveX Data Objects, the COM library CDB.vb drives with
' "Provider=SQLOLEDB"). Only the members the program calls: Connection, Recordset, Fields, Field
' and two enums. The work is handed on to Npgsql: one PostgreSQL database (named after the login)
' plays the SQL Server instance, and each SQL Server database is a schema in it. The T-SQL the
' program writes is rewritten only where PostgreSQL cannot parse it (see TSQL変換); LEN, REPLICATE,
' string "+" and datetime come from stubs/tsql_compat.sql.
Imports System.Text
Imports Npgsql

Namespace ADODB

    ''' <summary>
    ''' カーソルの種類（前方スクロールのみ）
    ''' </summary>
    Public Enum CursorTypeEnum
        adOpenForwardOnly = 0
    End Enum

    ''' <summary>
    ''' ロックの種類（読み取り専用）
    ''' </summary>
    Public Enum LockTypeEnum
        adLockReadOnly = 1
    End Enum

    ''' <summary>
    ''' データベース接続。Open した接続をすべての SELECT・SQL実行・トランザクションが共有する。
    ''' トランザクションが無いときは、1文ごとに確定する（自動コミット）。
    ''' </summary>
    Public Class Connection

        Private mobj接続 As NpgsqlConnection
        Private mobjトランザクション As NpgsqlTransaction

        ''' <summary>
        ''' コマンドタイムアウト（秒）。以後のコマンドに使う。
        ''' </summary>
        Public Property CommandTimeout As Integer = 30

        ''' <summary>
        ''' 接続文字列 "Provider=SQLOLEDB;Server=…;Database=…;User ID=…;Password=…" で接続する。
        ''' ログイン名のデータベースを開き、search_path を Database のスキーマ（と public）にする。
        ''' </summary>
        Public Sub Open(ByVal ConnectionString As String)
            Dim strServer As String = ""
            Dim strDatabase As String = ""
            Dim strUser As String = ""
            Dim strPassword As String = ""

            For Each str項目 As String In ConnectionString.Split(";"c)
                Dim intPos As Integer = str項目.IndexOf("="c)
                If intPos > 0 Then
                    Dim strValue As String = str項目.Substring(intPos + 1).Trim
                    Select Case str項目.Substring(0, intPos).Trim.ToUpperInvariant
                        Case "SERVER" : strServer = strValue
                        Case "DATABASE" : strDatabase = strValue
                        Case "USER ID" : strUser = strValue
                        Case "PASSWORD" : strPassword = strValue
                    End Select
                End If
            Next

            ' The separate UserID, Password and Options arguments of ADODB's Open are not
            ' accepted, Provider and any other keys are ignored, and the connect timeout is fixed
            ' at 15 seconds rather than taken from a ConnectionTimeout property.
            Dim obj接続 As New NpgsqlConnection(接続文字列作成(strServer, strUser, strPassword, 15))
            obj接続.Open()
            Try
                ' With SQL Server, Database picks a database; here it picks a schema inside the
                ' PostgreSQL database named after the login, and without a Database key
                ' search_path is left as the server set it.
                If strDatabase <> "" Then
                    ' SQL Server refuses to open a database that does not exist; so does this.
                    Using cmd As New NpgsqlCommand("SELECT 1 FROM pg_namespace WHERE nspname = @name", obj接続)
                        cmd.Parameters.AddWithValue("name", strDatabase)
                        If cmd.ExecuteScalar() Is Nothing Then
                            Throw New InvalidOperationException("データベース '" & strDatabase & "' (スキーマ) がありません。")
                        End If
                    End Using
                    ' public holds the T-SQL compatibility functions (tsql_compat.sql).
                    Using cmd As New NpgsqlCommand("SELECT set_config('search_path', @path, false)", obj接続)
                        cmd.Parameters.AddWithValue("path", 識別子引用(strDatabase) & ", public")
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            Catch
                obj接続.Dispose()
                Throw
            End Try
            mobj接続 = obj接続
        End Sub

        ''' <summary>
        ''' 接続を閉じる。確定していないトランザクションは取り消される。
        ''' </summary>
        Public Sub Close()
            ' A pending transaction is rolled back silently here, whereas ADODB raises an error
            ' when a connection is closed during a transaction; open Recordsets are not touched,
            ' as they already hold all their rows.
            If mobjトランザクション IsNot Nothing Then
                mobjトランザクション.Dispose()
                mobjトランザクション = Nothing
            End If
            If mobj接続 IsNot Nothing Then
                mobj接続.Dispose()
                mobj接続 = Nothing
            End If
        End Sub

        ''' <summary>
        ''' 結果を返さない SQL を実行する。
        ''' </summary>
        Public Sub Execute(ByVal CommandText As String)
            ' Unlike ADODB, whose Execute returns a Recordset and can report the records affected,
            ' this returns nothing and drops the count from ExecuteNonQuery.
            Using cmd As NpgsqlCommand = コマンド作成(CommandText)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' トランザクション開始。戻り値は入れ子の深さ（常に 1。入れ子はできない）。
        ''' </summary>
        Public Function BeginTrans() As Integer
            ' The result is fixed at 1; a second call before commit or rollback makes Npgsql throw
            ' rather than nest.
            mobjトランザクション = 接続.BeginTransaction()
            Return 1
        End Function

        ''' <summary>
        ''' トランザクション確定
        ''' </summary>
        Public Sub CommitTrans()
            If mobjトランザクション Is Nothing Then
                Throw New InvalidOperationException("トランザクションが開始されていません。")
            End If
            Try
                mobjトランザクション.Commit()
            Finally
                mobjトランザクション.Dispose()
                mobjトランザクション = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' トランザクション取消
        ''' </summary>
        Public Sub RollbackTrans()
            If mobjトランザクション Is Nothing Then
                Throw New InvalidOperationException("トランザクションが開始されていません。")
            End If
            Try
                mobjトランザクション.Rollback()
            Finally
                mobjトランザクション.Dispose()
                mobjトランザクション = Nothing
            End Try
        End Sub

        Private ReadOnly Property 接続 As NpgsqlConnection
            Get
                If mobj接続 Is Nothing Then
                    Throw New InvalidOperationException("接続が開かれていません。")
                End If
                Return mobj接続
            End Get
        End Property

        ''' <summary>
        ''' T-SQL を書き換えたコマンドを作る。開いているトランザクションに参加させる。
        ''' </summary>
        Friend Function コマンド作成(ByVal strSql As String) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(TSQL変換.変換(strSql), 接続, mobjトランザクション)
            cmd.CommandTimeout = CommandTimeout
            Return cmd
        End Function

        ''' <summary>
        ''' SQL Server の接続先とログインから Npgsql の接続文字列を作る（SMO の代替も使う）。
        ''' Server は "ホスト[\インスタンス][,ポート]"。インスタンス名は PostgreSQL には無いので捨てる。
        ''' データベースはログイン名のもの。
        ''' </summary>
        Friend Shared Function 接続文字列作成(ByVal strServer As String, ByVal strUser As String,
                                        ByVal strPassword As String, ByVal int接続タイムアウト As Integer) As String
            Dim strHost As String = strServer
            Dim intPos As Integer = strHost.IndexOf("\"c)
            If intPos >= 0 Then strHost = strHost.Substring(0, intPos)
            Dim objBuilder As New NpgsqlConnectionStringBuilder
            With objBuilder
                intPos = strHost.IndexOf(","c)
                If intPos >= 0 Then
                    .Port = CInt(strHost.Substring(intPos + 1).Trim)
                    strHost = strHost.Substring(0, intPos)
                End If
                .Host = strHost.Trim
                .Username = strUser
                .Password = strPassword
                .Database = strUser
                .Timeout = Math.Max(1, Math.Min(1024, int接続タイムアウト))
            End With
            Return objBuilder.ConnectionString
        End Function

        ''' <summary>
        ''' 名前を二重引用符で囲んだ識別子にする（大文字小文字はそのまま）。
        ''' </summary>
        Friend Shared Function 識別子引用(ByVal str名前 As String) As String
            Return """" & str名前.Replace("""", """""") & """"
        End Function

    End Class

    ''' <summary>
    ''' SELECT の結果。Open で全行を読み込み、読み取り器はすぐ閉じる。
    ''' そのため、開いたままの Recordset があっても同じ接続で次のコマンドが実行できる。
    ''' </summary>
    Public Class Recordset

        Private mdic列 As Dictionary(Of String, Integer)
        Private mlst行 As List(Of Object())
        Private mint位置 As Integer
        Private mobjFields As Fields

        Public Sub New()
            mobjFields = New Fields(Me)
        End Sub

        ''' <summary>
        ''' SQL を実行し、全行を読み込む。カーソルとロックの指定は、前方スクロール・読み取り専用のみ。
        ''' </summary>
        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection,
                        ByVal CursorType As CursorTypeEnum, ByVal LockType As LockTypeEnum)
            Dim dic列 As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim lst行 As New List(Of Object())
            ' CursorType and LockType are ignored, and every row is read into memory at once,
            ' where ADODB's forward-only cursor fetches rows as it moves.
            Using cmd As NpgsqlCommand = ActiveConnection.コマンド作成(Source)
                Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                    For i As Integer = 0 To rdr.FieldCount - 1
                        ' 同じ名前の列が複数あれば、最初の列を返す。
                        If Not dic列.ContainsKey(rdr.GetName(i)) Then dic列.Add(rdr.GetName(i), i)
                    Next
                    Do While rdr.Read()
                        Dim obj値(rdr.FieldCount - 1) As Object
                        rdr.GetValues(obj値)
                        lst行.Add(obj値)
                    Loop
                End Using
            End Using
            mdic列 = dic列
            mlst行 = lst行
            mint位置 = 0
        End Sub

        ''' <summary>
        ''' 現在行が最終行の後ろなら True（結果が空なら最初から True）。
        ''' </summary>
        Public ReadOnly Property EOF As Boolean
            Get
                Return mint位置 >= 行一覧.Count
            End Get
        End Property

        Public Sub MoveNext()
            If EOF Then
                Throw New InvalidOperationException("BOF と EOF のいずれかが True です。")
            End If
            mint位置 += 1
        End Sub

        Public Sub Close()
            行一覧.Clear()
            mlst行 = Nothing
            mdic列 = Nothing
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return mobjFields
            End Get
        End Property

        Private ReadOnly Property 行一覧 As List(Of Object())
            Get
                If mlst行 Is Nothing Then
                    Throw New InvalidOperationException("Recordset が開かれていません。")
                End If
                Return mlst行
            End Get
        End Property

        Friend Function 列番号(ByVal str列名 As String) As Integer
            If mdic列 Is Nothing Then
                Throw New InvalidOperationException("Recordset が開かれていません。")
            End If
            Dim int列 As Integer
            If Not mdic列.TryGetValue(str列名, int列) Then
                Throw New IndexOutOfRangeException("列 '" & str列名 & "' は結果にありません。")
            End If
            Return int列
        End Function

        ''' <summary>
        ''' 現在行の値。NULL は DBNull.Value。
        ''' </summary>
        Friend Function 値(ByVal int列 As Integer) As Object
            If EOF Then
                Throw New InvalidOperationException("BOF と EOF のいずれかが True です。")
            End If
            Return mlst行(mint位置)(int列)
        End Function

    End Class

    ''' <summary>
    ''' Recordset の列。名前で引く（大文字小文字を区別しない。PostgreSQL は引用符の無い別名を小文字にする）。
    ''' </summary>
    Public Class Fields

        Private ReadOnly mobjRecordset As Recordset

        Friend Sub New(ByVal objRecordset As Recordset)
            mobjRecordset = objRecordset
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As String) As Field
            Get
                ' Only a name is accepted, not an ordinal position as ADODB also allows; a missing
                ' name throws IndexOutOfRangeException instead of ADODB's item-not-found error.
                Return New Field(mobjRecordset, mobjRecordset.列番号(Index))
            End Get
        End Property

    End Class

    ''' <summary>
    ''' 現在行の 1 列。
    ''' </summary>
    Public Class Field

        Private ReadOnly mobjRecordset As Recordset
        Private ReadOnly mint列 As Integer

        Friend Sub New(ByVal objRecordset As Recordset, ByVal int列 As Integer)
            mobjRecordset = objRecordset
            mint列 = int列
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return mobjRecordset.値(mint列)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' プログラムの T-SQL を PostgreSQL が読める形にする。文字列リテラルの中は変えない。
    '''   SELECT TOP n … → SELECT … LIMIT n（その SELECT の括弧の終わり、または文の終わり）
    '''   [x] → x、名前.dbo.表 → "名前".表、IsNULL( → COALESCE(、N'…' → '…'
    ''' </summary>
    Friend NotInheritable Class TSQL変換

        Private Sub New()
        End Sub

        ''' <summary>
        ''' ADODB hands SQL to the provider unchanged; this rewrites it, for example SELECT TOP 5 a
        ''' FROM t ORDER BY a becomes SELECT a FROM t ORDER BY a LIMIT 5, and a TOP inside
        ''' parentheses gets its LIMIT just before that closing parenthesis.
        ''' </summary>
        Friend Shared Function 変換(ByVal strSql As String) As String
            Dim sb As New StringBuilder(strSql.Length + 16)
            ' 括弧の深さごとの、閉じるときに付ける LIMIT の件数
            Dim lstLimit As New List(Of String) From {Nothing}
            Dim int深さ As Integer = 0
            Dim i As Integer = 0
            Dim n As Integer = strSql.Length

            Do While i < n
                Dim c As Char = strSql(i)
                If c = "'"c OrElse c = """"c Then
                    ' 文字列リテラル（'' は引用符そのもの）、引用符付き識別子はそのまま写す。
                    Dim j As Integer = i + 1
                    Do While j < n
                        If strSql(j) = c Then
                            If j + 1 < n AndAlso strSql(j + 1) = c Then
                                j += 2
                                Continue Do
                            End If
                            Exit Do
                        End If
                        j += 1
                    Loop
                    j = Math.Min(j + 1, n)
                    sb.Append(strSql, i, j - i)
                    i = j
                ElseIf c = "["c Then
                    Dim j As Integer = strSql.IndexOf("]"c, i + 1)
                    If j < 0 Then j = n
                    sb.Append(strSql, i + 1, j - i - 1)
                    i = Math.Min(j + 1, n)
                ElseIf c = "("c Then
                    int深さ += 1
                    If lstLimit.Count <= int深さ Then lstLimit.Add(Nothing)
                    lstLimit(int深さ) = Nothing
                    sb.Append(c)
                    i += 1
                ElseIf c = ")"c Then
                    If lstLimit(int深さ) IsNot Nothing Then
                        sb.Append(" LIMIT ").Append(lstLimit(int深さ))
                        lstLimit(int深さ) = Nothing
                    End If
                    If int深さ > 0 Then int深さ -= 1
                    sb.Append(c)
                    i += 1
                ElseIf 識別子文字(c) Then
                    Dim j As Integer = i
                    Do While j < n AndAlso 識別子文字(strSql(j))
                        j += 1
                    Loop
                    Dim str語 As String = strSql.Substring(i, j - i)
                    Dim strLimit As String = Nothing
                    Dim intTop後 As Integer

                    If (str語 = "N" OrElse str語 = "n") AndAlso j < n AndAlso strSql(j) = "'"c Then
                        ' N'…' の N を落とす（PostgreSQL では空白詰めの char 型になるため）。
                    ElseIf String.Equals(str語, "SELECT", StringComparison.OrdinalIgnoreCase) AndAlso
                           TOP読取(strSql, j, strLimit, intTop後) Then
                        sb.Append(str語)
                        lstLimit(int深さ) = strLimit
                        j = intTop後
                    ElseIf String.Equals(str語, "IsNULL", StringComparison.OrdinalIgnoreCase) AndAlso
                           次の文字(strSql, j) = "("c Then
                        sb.Append("COALESCE")
                    ElseIf String.Compare(strSql, j, ".dbo.", 0, 5, StringComparison.OrdinalIgnoreCase) = 0 Then
                        ' 台帳ＤＢ名 & "E_SENDAI" など: 別のデータベースは同じデータベースのスキーマ。
                        sb.Append(Connection.識別子引用(str語)).Append("."c)
                        j += 5
                    Else
                        sb.Append(str語)
                    End If
                    i = j
                Else
                    sb.Append(c)
                    i += 1
                End If
            Loop
            If lstLimit(0) IsNot Nothing Then
                sb.Append(" LIMIT ").Append(lstLimit(0))
            End If
            Return sb.ToString
        End Function

        ''' <summary>
        ''' SELECT の直後が "TOP 件数" なら、件数とその後ろの位置を返す。
        ''' </summary>
        Private Shared Function TOP読取(ByVal strSql As String, ByVal int位置 As Integer,
                                      ByRef str件数 As String, ByRef int後 As Integer) As Boolean
            Dim n As Integer = strSql.Length
            Dim j As Integer = int位置
            Do While j < n AndAlso Char.IsWhiteSpace(strSql(j))
                j += 1
            Loop
            If j = int位置 OrElse String.Compare(strSql, j, "TOP", 0, 3, StringComparison.OrdinalIgnoreCase) <> 0 Then
                Return False
            End If
            j += 3
            Dim k As Integer = j
            Do While k < n AndAlso Char.IsWhiteSpace(strSql(k))
                k += 1
            Loop
            If k = j Then Return False
            Dim int開始 As Integer = k
            If k < n AndAlso strSql(k) = "-"c Then k += 1
            Do While k < n AndAlso strSql(k) >= "0"c AndAlso strSql(k) <= "9"c
                k += 1
            Loop
            If k = int開始 OrElse strSql(k - 1) = "-"c OrElse (k < n AndAlso 識別子文字(strSql(k))) Then
                Return False
            End If
            str件数 = strSql.Substring(int開始, k - int開始)
            int後 = k
            Return True
        End Function

        Private Shared Function 識別子文字(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse (AscW(c) > 127 AndAlso Not Char.IsWhiteSpace(c))
        End Function

        ''' <summary>
        ''' 位置以降で空白でない最初の文字（無ければ Nothing の文字）。
        ''' </summary>
        Private Shared Function 次の文字(ByVal strSql As String, ByVal int位置 As Integer) As Char
            Do While int位置 < strSql.Length AndAlso Char.IsWhiteSpace(strSql(int位置))
                int位置 += 1
            Loop
            If int位置 < strSql.Length Then Return strSql(int位置)
            Return ChrW(0)
        End Function

    End Class

End Namespace
