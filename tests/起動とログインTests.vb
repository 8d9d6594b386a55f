''' <summary>起動・ログイン（Sub Main と frmログイン が使うクラス）</summary>
Public Class 起動とログインTests

    Public Sub New()
        テスト環境.準備()
    End Sub

    <Fact>
    Public Sub 登録済みのユーザーは正しいパスワードでだけ見つかる()
        Dim objユーザー管理 As New Cユーザー管理
        With objユーザー管理
            Assert.True(.ユーザー検索("admin", "admin"), .エラー内容)
            Assert.Equal(1, .ユーザー件数)
            Assert.Equal("4", .ユーザー(0).ユーザー区分)
            Assert.True(.ユーザー(0).IsＤＢ更新可)

            Assert.True(.ユーザー検索("user", "user"), .エラー内容)
            Assert.False(.ユーザー(0).IsＤＢ更新可)

            Assert.True(.ユーザー検索("admin", "user"), .エラー内容)
            Assert.Equal(0, .ユーザー件数)
        End With
    End Sub

    <Fact>
    Public Sub 最新登録日は削除されていない最後の台帳のもの()
        テスト環境.SQL("INSERT INTO E_SENJYO (j_renban, j_rday, j_tday, j_kbn, j_moto, j_del) VALUES (901, '20240101', '20240301', '1', '01', NULL)")
        テスト環境.SQL("INSERT INTO E_SENJYO (j_renban, j_rday, j_tday, j_kbn, j_moto, j_del) VALUES (902, '20240101', '20250301', '1', '01', '1')")
        Try
            Dim obj台帳管理 As New C選挙人台帳管理
            Assert.True(obj台帳管理.登録済最新登録日取得(), obj台帳管理.エラー内容)
            Assert.Equal("令和6年3月1日", obj台帳管理.最新名簿登録日_和暦)
        Finally
            テスト環境.SQL("DELETE FROM E_SENJYO WHERE j_renban IN (901, 902)")
        End Try
    End Sub

    <Fact>
    Public Sub iniを読み詳細設定を書き戻せる()
        Dim objIni As New CIni情報
        Assert.True(objIni.取得(), objIni.エラー内容)
        Assert.Equal("localhost", objIni.DB_Server)
        Assert.NotEqual("", objIni.DB_DatabaseD)

        Dim str元 As String = objIni.帳票ファイル保存フォルダ
        Try
            Assert.True(objIni.出力(CIni情報.項目enum.帳票ファイル保存フォルダ, "C:\帳票\"))
            Dim obj再読込 As New CIni情報
            Assert.True(obj再読込.取得())
            Assert.Equal("C:\帳票\", obj再読込.帳票ファイル保存フォルダ)
            Assert.Equal(objIni.DB_User, obj再読込.DB_User)
        Finally
            objIni.出力(CIni情報.項目enum.帳票ファイル保存フォルダ, str元)
        End Try
    End Sub

End Class
