''' <summary>
''' Restores, drops and backs up SQL Server databases through SMO, reporting verify, restore, drop
''' and backup failures as a False return with the reason kept in エラー内容. サーバー接続 must run first: it
''' builds the ServerConnection and wraps it in mServer, which リストア and ＤＢ削除 both use. リストア maps the
''' backup's logical files, named after the backup database with "_log" added for the log, onto .mdf
''' and _log.ldf files named after the target database. RestoreDB restores only after SqlVerify
''' accepts the .bak file, replacing any database of the same name. ＤＢ削除 switches a database to
''' restricted access before dropping it, and Backup opens and closes its own connection.
''' </summary>
Public Class CＤＢ復元
    'バックアップファイルパス
    Friend バックアップファイルパス As String = ""
    'バックアップファイル名
    Friend バックアップファイル名 As String = ""
    'データベース名
    Friend データベース名 As String = ""
    'データベースファイル名
    Friend データベースファイル名() As Microsoft.SqlServer.Management.Smo.RelocateFile
    'エラー内容
    Private mstrエラー内容 As String = ""
    'サーバー接続オブジェクト情報
    Private mServerConnection As Microsoft.SqlServer.Management.Common.ServerConnection
    'サーバーオブジェクト情報
    Private mServer As Microsoft.SqlServer.Management.Smo.Server
    'リストアオブジェクト情報
    Private WithEvents mRestore As Microsoft.SqlServer.Management.Smo.Restore

    Public ReadOnly Property エラー内容() As String
        Get
            Return mstrエラー内容
        End Get
    End Property
    '***************************************************************************
    '＜機能＞
    '       ＳＱＬサーバーへ接続するメソッドです。
    '＜戻り値＞
    '       true=接続成功,false=接続失敗
    '***************************************************************************
    Friend Function サーバー接続(ByVal strサーバー名 As String, ByVal strログインID As String, ByVal strログインPWD As String) As Boolean
        Dim blnRtn As Boolean = ConnectServer(mServerConnection, strサーバー名, strログインID, strログインPWD)
        If blnRtn = True Then
            mServer = New Microsoft.SqlServer.Management.Smo.Server(mServerConnection)
        End If
        Return blnRtn
    End Function
    '***************************************************************************
    '＜機能＞
    '       ＤＢのリストアを行います。
    '＜戻り値＞
    '       true=リストア成功,false=リストア失敗
    '***************************************************************************
    Friend Function リストア(ByVal strバックアップファイルパス As String, ByVal strバックアップＤＢ名 As String, _
                         ByVal strリストアファイルパス As String, ByVal strリストアＤＢ名 As String) As Boolean
        'データファイルのリロケートＺ
        Dim 復元データファイル(1) As Microsoft.SqlServer.Management.Smo.RelocateFile
        復元データファイル(0) = New Microsoft.SqlServer.Management.Smo.RelocateFile(strバックアップＤＢ名, _
                                                                              strリストアファイルパス & strリストアＤＢ名 & ".mdf")                      'ＤＢファイル
        復元データファイル(1) = New Microsoft.SqlServer.Management.Smo.RelocateFile(strバックアップＤＢ名 & "_log", _
                                                                               strリストアファイルパス & strリストアＤＢ名 & "_log.ldf")            'ログファイル
        Return RestoreDB(mServer, mRestore, 復元データファイル, strリストアＤＢ名, strバックアップファイルパス, strバックアップＤＢ名 & ".bak")
    End Function

    Friend Function ＤＢ削除(ByVal str削除ＤＢ名 As String) As Boolean
        Dim blnRtn As Boolean = True
        Try
            Dim database As Microsoft.SqlServer.Management.Smo.Database
            database = mServer.Databases(str削除ＤＢ名)
            If database IsNot Nothing Then
                database.DatabaseOptions.UserAccess = Microsoft.SqlServer.Management.Smo.DatabaseUserAccess.Restricted
                database.Alter()
                database.Drop()
            End If
        Catch ex As Exception
            blnRtn = False
            mstrエラー内容 = "ＤＢを削除できませんでした。(" & ex.Message & ")"
        End Try
        Return blnRtn
    End Function
    Friend Sub testDrop()
        If サーバー接続(gobjIni情報.DB_Server, gobjIni情報.DB_User, gobjIni情報.DB_Password) Then
            ＤＢ削除("名簿閲覧_台帳8")
        End If
    End Sub
    Friend Sub test2()
        Dim strバックパスファイル As String = "C:\Program Files\Microsoft SQL Server\MSSQL.1\MSSQL\Backup\"
        Dim strバックアップＤＢ名 As String = "名簿閲覧_台帳"
        Dim strリストアファイルパス As String = "C:\Program Files\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\"
        Dim strリストアＤＢ名 As String = "名簿閲覧_台帳8"
        If サーバー接続(gobjIni情報.DB_Server, gobjIni情報.DB_User, gobjIni情報.DB_Password) Then
            リストア(strバックパスファイル, strバックアップＤＢ名, strリストアファイルパス, strリストアＤＢ名)
        End If
    End Sub
    '***************************************************************************
    '＜機能＞
    '       ＤＢのリストアを行います。
    '***************************************************************************
    Friend Sub test()
        Dim strサフィックス As String = "7"
        Dim strバックパスファイル As String = "C:\Program Files\Microsoft SQL Server\MSSQL.1\MSSQL\Backup\"
        Dim strバックアップファイル名 As String = "名簿閲覧_台帳" & ".bak"
        Dim strリストアＤＢ名 As String = "名簿閲覧_台帳" & strサフィックス
        Dim 復元データファイル(1) As Microsoft.SqlServer.Management.Smo.RelocateFile
        Dim strリストアファイルパス As String = "C:\Program Files\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\"
        'データファイルのリロケートＺ
        復元データファイル(0) = New Microsoft.SqlServer.Management.Smo.RelocateFile("名簿閲覧_台帳", _
                                                                              strリストアファイルパス & strリストアＤＢ名 & ".mdf")                      'ＤＢファイル
        復元データファイル(1) = New Microsoft.SqlServer.Management.Smo.RelocateFile("名簿閲覧_台帳_log", _
                                                                               strリストアファイルパス & strリストアＤＢ名 & "_1.ldf")            'ログファイル
        If ConnectServer(mServerConnection, gobjIni情報.DB_Server, gobjIni情報.DB_User, gobjIni情報.DB_Password) = True Then
            mServer = New Microsoft.SqlServer.Management.Smo.Server(mServerConnection)
            RestoreDB(mServer, mRestore, 復元データファイル, strリストアＤＢ名, strバックパスファイル, strバックアップファイル名)
        End If
    End Sub
    '***************************************************************************
    '＜機能＞
    '       ＳＱＬサーバーへ接続するメソッドです。
    '＜戻り値＞
    '       true=接続成功,false=接続失敗
    '***************************************************************************
    Private Function ConnectServer(ByRef ServerConn As Microsoft.SqlServer.Management.Common.ServerConnection, _
                               ByVal strサーバー名 As String, ByVal strログインID As String, ByVal strログインPWD As String) As Boolean
        Dim blnRtn As Boolean = True
        ServerConn = New Microsoft.SqlServer.Management.Common.ServerConnection
        With ServerConn
            .ServerInstance = strサーバー名             'ＳＱＬサーバーインスタンス
            .LoginSecure = False                        '標準認証
            .Login = strログインID                      'ユーザーID
            .Password = strログインPWD                 'パスワード
            .SqlExecutionModes = Microsoft.SqlServer.Management.Common.SqlExecutionModes.ExecuteSql Or _
                                Microsoft.SqlServer.Management.Common.SqlExecutionModes.CaptureSql
            .ConnectTimeout = 5
        End With
        Return blnRtn
    End Function
    '***************************************************************************
    '＜機能＞
    '       ＤＢのリストアを行います。
    '＜戻り値＞
    '   True=リストア成功
    '   False=リストア失敗
    '***************************************************************************
    Private Function RestoreDB(ByRef Server As Microsoft.SqlServer.Management.Smo.Server, _
                               ByRef Restore As Microsoft.SqlServer.Management.Smo.Restore, _
                               ByRef RelocateFiles() As Microsoft.SqlServer.Management.Smo.RelocateFile, _
                               ByVal strデータベース名 As String, _
                               ByVal strBackupFilePath As String, _
                               ByVal strBackupFileName As String) As Boolean
        Dim strPath As String = strBackupFilePath & strBackupFileName
        '_____________________________________________________________
        Dim BackDeviceItem As Microsoft.SqlServer.Management.Smo.BackupDeviceItem
        Dim RelocateFile As Microsoft.SqlServer.Management.Smo.RelocateFile
        Dim blnRtn As Boolean = False
        Dim strメッセージ As String = ""
        Restore = New Microsoft.SqlServer.Management.Smo.Restore()
        BackDeviceItem = New Microsoft.SqlServer.Management.Smo.BackupDeviceItem( _
                                                strPath, _
                                                Microsoft.SqlServer.Management.Smo.DeviceType.File)
        With Restore
            .Devices.Add(BackDeviceItem)
            'バックアップファイルのベリファイ
            Try
                blnRtn = .SqlVerify(Server, strメッセージ)
                If Not blnRtn Then
                    mstrエラー内容 = "ＤＢバックアップファイルのベリファイが出来ませんでした。(" & strメッセージ & ")"
                End If
            Catch ex As Exception
                mstrエラー内容 = "ＤＢバックアップファイルのベリファイが出来ませんでした。(" & ex.Message & ")"
            End Try
            If blnRtn Then
                'リストアアクション
                .Action = Microsoft.SqlServer.Management.Smo.RestoreActionType.Database
                'ＤＢの上書き禁止（０）/許可(1)
                .ReplaceDatabase = True
                'データベース名指定
                .Database = strデータベース名

                '各データファイルのリロケート
                For Each RelocateFile In RelocateFiles
                    .RelocateFiles.Add(RelocateFile)
                Next

                .PercentCompleteNotification = 10
                'リストア実行
                Try
                    .SqlRestore(Server)
                Catch ex As Exception
                    blnRtn = False
                    mstrエラー内容 = "ＤＢのリストアが出来ませんでした。(" & ex.Message & ")"
                End Try

            End If
        End With
        Restore = Nothing
        Return blnRtn
    End Function
    '***************************************************************************
    '***************************************************************************
    Friend Function Backup() As Boolean
        Dim cn As Microsoft.SqlServer.Management.Common.ServerConnection
        cn = New Microsoft.SqlServer.Management.Common.ServerConnection()
        With cn
            .ServerInstance = gobjIni情報.DB_Server     'ＳＱＬサーバーインスタンス
            .LoginSecure = False                        '標準認証
            .Login = gobjIni情報.DB_User                'ユーザーID
            .Password = gobjIni情報.DB_Password         'パスワード
            .SqlExecutionModes = Microsoft.SqlServer.Management.Common.SqlExecutionModes.ExecuteSql Or _
                                Microsoft.SqlServer.Management.Common.SqlExecutionModes.CaptureSql
            .ConnectTimeout = 300
        End With

        Try
            cn.Connect()
        Catch ex As Exception
            mstrエラー内容 = "ＳＱＬサーバーに接続できませんでした。(" & ex.Message & ")"
            Return False
        End Try

        Dim server As Microsoft.SqlServer.Management.Smo.Server
        server = New Microsoft.SqlServer.Management.Smo.Server(cn)
        Dim bk As Microsoft.SqlServer.Management.Smo.Backup
        bk = New Microsoft.SqlServer.Management.Smo.Backup()
        bk.Action = Microsoft.SqlServer.Management.Smo.BackupActionType.Database
        bk.Initialize = True
        bk.Database = "名簿閲覧2"
        bk.Devices.AddDevice("c:\名簿閲覧2.bak", Microsoft.SqlServer.Management.Smo.DeviceType.File)
        bk.PercentCompleteNotification = 1
        Try
            bk.SqlBackup(server)
        Catch ex As Exception
            mstrエラー内容 = "ＤＢのバックアップが出来ませんでした。(" & ex.Message & ")"
            Return False
        Finally
            cn.Disconnect()
        End Try
        Return True
    End Function
    '***************************************************************************
    '＜機能＞
    '       リストア実行（進行度状況書き込み）
    '＜戻り値＞
    '   無し
    '***************************************************************************
    Private Sub mRestore_PercentComplete(ByVal sender As Object, ByVal e As Microsoft.SqlServer.Management.Smo.PercentCompleteEventArgs) Handles mRestore.PercentComplete
    End Sub
    Sub New()

    End Sub
End Class
