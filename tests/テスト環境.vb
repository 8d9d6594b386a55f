''' <summary>
''' テストの前提: Sub Main と同じく eturan.ini を読み、データベースを開きます（一度だけ）。
''' データベースは tests/run.sh が src/db/setup.sh で作り直したものです。
''' ini の相対フォルダ（台帳ＤＢのひな型など）は start.sh と同じくプログラムのフォルダから、
''' 和暦の日付はログイン後の Sub Main と同じく ja-JP で読みます。
''' </summary>
Friend Module テスト環境

    Friend Sub 準備()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("ja-JP")
        If gobjDB IsNot Nothing Then Exit Sub
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        gobjIni情報 = New CIni情報
        Assert.True(gobjIni情報.取得(), gobjIni情報.エラー内容)
        gobjDB = New CDB
        With gobjDB
            .ConServer = gobjIni情報.DB_Server
            .ConDatabase = gobjIni情報.DB_Database
            .ConUserID = gobjIni情報.DB_User
            .ConPassword = gobjIni情報.DB_Password
            Assert.True(.OpenDataBase(), .エラー内容)
        End With
    End Sub

    ''' <summary>テスト用にSQLを実行します（テストデータの準備と後始末）。</summary>
    Friend Sub SQL(ByVal strSQL As String)
        Assert.True(gobjDB.DbExecute(strSQL), gobjDB.エラー内容)
    End Sub

End Module
