' Stands in for SQL Server Management Objects (Microsoft.SqlServer.Management.Smo and .Common), with
' only the members src/CＤＢ復元.vb (CＤＢ復元) calls. It works on the same PostgreSQL as the ADODB
' stand-in, on its own Npgsql connection built from the ServerConnection's login: a SQL Server
' database is a schema of the login's database. A "backup" file is a plain SQL script that creates
' a ledger's tables and views; restoring it runs the script in a new schema named Restore.Database.
' Values go into SQL as parameters; names as quoted identifiers.
Imports System.IO
Imports System.Text
Imports Npgsql

Namespace Microsoft.SqlServer.Management.Common

    ''' <summary>
    ''' SQL の実行方法。PostgreSQL では常に実行する（記録はしない）。
    ''' </summary>
    <Flags>
    Public Enum SqlExecutionModes
        ExecuteSql = 1
        CaptureSql = 2
    End Enum

    ''' <summary>
    ''' サーバーへの接続情報。ServerInstance は "ホスト[\インスタンス][,ポート]"、
    ''' データベースはログイン名のもの。
    ''' </summary>
    Public Class ServerConnection

        Public Property ServerInstance As String = ""
        ''' <summary>Windows 認証の指定。PostgreSQL ではログインとパスワードで接続する。</summary>
        Public Property LoginSecure As Boolean = True
        Public Property Login As String = ""
        Public Property Password As String = ""
        Public Property SqlExecutionModes As SqlExecutionModes = SqlExecutionModes.ExecuteSql
        ''' <summary>接続タイムアウト（秒）</summary>
        Public Property ConnectTimeout As Integer = 15

        Private mobj接続 As NpgsqlConnection

        ''' <summary>
        ''' サーバーに接続する（Disconnect まで接続したまま）。
        ''' </summary>
        Public Sub Connect()
            mobj接続 = 接続()
        End Sub

        ''' <summary>
        ''' Connect の接続を閉じる。
        ''' </summary>
        Public Sub Disconnect()
            If mobj接続 IsNot Nothing Then mobj接続.Dispose()
            mobj接続 = Nothing
        End Sub

        ''' <summary>
        ''' 開いた Npgsql 接続を作る。
        ''' </summary>
        Friend Function 接続() As NpgsqlConnection
            Dim cn As New NpgsqlConnection(Global.ADODB.Connection.接続文字列作成(ServerInstance, Login, Password, ConnectTimeout))
            cn.Open()
            Return cn
        End Function

    End Class

End Namespace

Namespace Microsoft.SqlServer.Management.Smo

    Public Enum DeviceType
        File = 2
    End Enum

    Public Enum RestoreActionType
        Database = 0
    End Enum

    Public Enum BackupActionType
        Database = 0
    End Enum

    ''' <summary>
    ''' データベースへの接続を許す利用者。PostgreSQL のスキーマには当てはまらず、値を持つだけ。
    ''' </summary>
    Public Enum DatabaseUserAccess
        Multiple = 0
        Restricted = 2
    End Enum

    ''' <summary>
    ''' サーバー（PostgreSQL ではログイン名のデータベース）
    ''' </summary>
    Public Class Server

        Private ReadOnly mobj接続情報 As Common.ServerConnection

        Public Sub New(ByVal serverConnection As Common.ServerConnection)
            mobj接続情報 = serverConnection
        End Sub

        ''' <summary>
        ''' データベース（スキーマ）の一覧
        ''' </summary>
        Public ReadOnly Property Databases As DatabaseCollection
            Get
                Return New DatabaseCollection(Me)
            End Get
        End Property

        Friend Function 接続() As NpgsqlConnection
            Return mobj接続情報.接続()
        End Function

        ''' <summary>
        ''' 名前のスキーマがあれば True
        ''' </summary>
        Friend Shared Function スキーマ有無(ByVal cn As NpgsqlConnection, ByVal tr As NpgsqlTransaction, ByVal str名前 As String) As Boolean
            Using cmd As New NpgsqlCommand("SELECT 1 FROM pg_namespace WHERE nspname = @name", cn, tr)
                cmd.Parameters.AddWithValue("name", str名前)
                Return cmd.ExecuteScalar() IsNot Nothing
            End Using
        End Function

        Friend Shared Sub 実行(ByVal cn As NpgsqlConnection, ByVal tr As NpgsqlTransaction, ByVal strSql As String)
            Using cmd As New NpgsqlCommand(strSql, cn, tr)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

    End Class

    Public Class DatabaseCollection

        Private ReadOnly mobjServer As Server

        Friend Sub New(ByVal objServer As Server)
            mobjServer = objServer
        End Sub

        ''' <summary>
        ''' 名前のデータベース（スキーマ）。無ければ Nothing。
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Database
            Get
                Using cn As NpgsqlConnection = mobjServer.接続()
                    If Server.スキーマ有無(cn, Nothing, name) Then
                        Return New Database(mobjServer, name)
                    End If
                End Using
                Return Nothing
            End Get
        End Property

    End Class

    ''' <summary>
    ''' データベース（スキーマ）
    ''' </summary>
    Public Class Database

        Private ReadOnly mobjServer As Server

        Friend Sub New(ByVal objServer As Server, ByVal strName As String)
            mobjServer = objServer
            Name = strName
            DatabaseOptions = New DatabaseOptions
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property DatabaseOptions As DatabaseOptions

        ''' <summary>
        ''' DatabaseOptions を反映する。PostgreSQL のスキーマには利用者の制限が無いので、反映するものはない。
        ''' </summary>
        Public Sub Alter()
        End Sub

        ''' <summary>
        ''' スキーマを中の表・ビューごと消す。
        ''' </summary>
        Public Sub Drop()
            Using cn As NpgsqlConnection = mobjServer.接続()
                Server.実行(cn, Nothing, "DROP SCHEMA " & Global.ADODB.Connection.識別子引用(Name) & " CASCADE")
            End Using
        End Sub

    End Class

    Public Class DatabaseOptions
        ''' <summary>
        ''' 値を持つだけ（SQL Server では Alter で反映される）。
        ''' </summary>
        Public Property UserAccess As DatabaseUserAccess = DatabaseUserAccess.Multiple
    End Class

    ''' <summary>
    ''' バックアップファイル
    ''' </summary>
    Public Class BackupDeviceItem

        Public Sub New(ByVal name As String, ByVal deviceType As DeviceType)
            Me.Name = name
            Me.DeviceType = deviceType
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property DeviceType As DeviceType

    End Class

    Public Class BackupDeviceList
        Inherits List(Of BackupDeviceItem)

        Public Sub AddDevice(ByVal name As String, ByVal deviceType As DeviceType)
            Add(New BackupDeviceItem(name, deviceType))
        End Sub

    End Class

    ''' <summary>
    ''' データファイルの置き場所の指定。PostgreSQL のスキーマにはファイルが無いので、値を持つだけ。
    ''' </summary>
    Public Class RelocateFile

        Public Sub New(ByVal logicalFileName As String, ByVal physicalFileName As String)
            Me.LogicalFileName = logicalFileName
            Me.PhysicalFileName = physicalFileName
        End Sub

        Public ReadOnly Property LogicalFileName As String
        Public ReadOnly Property PhysicalFileName As String

    End Class

    Public Class PercentCompleteEventArgs
        Inherits EventArgs

        Public Sub New(ByVal percent As Integer)
            Me.Percent = percent
        End Sub

        Public ReadOnly Property Percent As Integer

    End Class

    ''' <summary>
    ''' 復元。バックアップファイル（台帳の表とビューを作る SQL スクリプト）を、
    ''' Database の名前の新しいスキーマで実行する。
    ''' </summary>
    Public Class Restore

        Public Event PercentComplete(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)

        Public ReadOnly Property Devices As New BackupDeviceList
        Public Property Action As RestoreActionType = RestoreActionType.Database
        Public Property ReplaceDatabase As Boolean
        Public Property Database As String = ""
        Public ReadOnly Property RelocateFiles As New List(Of RelocateFile)
        Public Property PercentCompleteNotification As Integer = 10

        ''' <summary>
        ''' バックアップファイルが読めて中身があるか確かめる。だめなら理由を errorMessage に返す。
        ''' </summary>
        Public Function SqlVerify(ByVal srv As Server, ByRef errorMessage As String) As Boolean
            Try
                Dim strスクリプト As String = スクリプト読込()
                If strスクリプト.Trim = "" Then
                    errorMessage = Devices(0).Name & " は空です。"
                    Return False
                End If
                errorMessage = ""
                Return True
            Catch ex As Exception
                errorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' スキーマ Database を作り、その中でバックアップファイルのスクリプトを実行する。
        ''' 同じ名前のスキーマがあれば、ReplaceDatabase のときは消して作り直し、そうでなければエラー。
        ''' 全体を 1 つのトランザクションで行うので、途中で失敗すれば何も残らない。
        ''' </summary>
        Public Sub SqlRestore(ByVal srv As Server)
            ' This stub restores only a whole database. SMO's Restore also takes file and
            ' transaction log restore actions.
            If Action <> RestoreActionType.Database Then
                Throw New NotSupportedException("データベースの復元だけができます。")
            End If
            If Database = "" Then
                Throw New InvalidOperationException("復元先のデータベース名がありません。")
            End If
            Dim strスクリプト As String = スクリプト読込()
            Dim strスキーマ As String = Global.ADODB.Connection.識別子引用(Database)

            Using cn As NpgsqlConnection = srv.接続()
                Using tr As NpgsqlTransaction = cn.BeginTransaction()
                    If Server.スキーマ有無(cn, tr, Database) Then
                        If Not ReplaceDatabase Then
                            Throw New InvalidOperationException("データベース '" & Database & "' は既にあります。")
                        End If
                        Server.実行(cn, tr, "DROP SCHEMA " & strスキーマ & " CASCADE")
                    End If
                    Server.実行(cn, tr, "CREATE SCHEMA " & strスキーマ)
                    Using cmd As New NpgsqlCommand("SELECT set_config('search_path', @path, true)", cn, tr)
                        cmd.Parameters.AddWithValue("path", strスキーマ & ", public")
                        cmd.ExecuteNonQuery()
                    End Using
                    Server.実行(cn, tr, strスクリプト)
                    tr.Commit()
                End Using
            End Using

            ' In this stub the event fires once, with 100, only after the commit. SMO raises
            ' PercentComplete each time another PercentCompleteNotification percent of the restore
            ' is done.
            If PercentCompleteNotification > 0 Then
                RaiseEvent PercentComplete(Me, New PercentCompleteEventArgs(100))
            End If
        End Sub

        ''' <summary>
        ''' バックアップファイル（ファイル 1 つ、UTF-8）を読む。
        ''' </summary>
        Private Function スクリプト読込() As String
            If Devices.Count <> 1 OrElse Devices(0).DeviceType <> DeviceType.File Then
                Throw New InvalidOperationException("バックアップファイルを 1 つ指定してください。")
            End If
            Return File.ReadAllText(Devices(0).Name, Encoding.UTF8)
        End Function

    End Class

    ''' <summary>
    ''' バックアップ。PostgreSQL のスキーマからバックアップファイルは作れないので、SqlBackup は例外になる。
    ''' </summary>
    Public Class Backup

        Public Property Action As BackupActionType = BackupActionType.Database
        Public Property Initialize As Boolean
        Public Property Database As String = ""
        Public ReadOnly Property Devices As New BackupDeviceList
        Public Property PercentCompleteNotification As Integer = 10

        Public Sub SqlBackup(ByVal srv As Server)
            Throw New NotSupportedException("PostgreSQL ではデータベース '" & Database & "' のバックアップを作れません。")
        End Sub

    End Class

End Namespace
