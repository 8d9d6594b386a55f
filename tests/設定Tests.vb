Imports System.IO

''' <summary>詳細設定・取込設定（frm詳細設定、frm取込設定 と C詳細設定管理・CIni情報・Cホストデータ管理）</summary>
Public Class 設定Tests

    Public Sub New()
        テスト環境.準備()
    End Sub

    <Fact>
    Public Sub 詳細設定画面で変えた値が登録され各画面が読む()
        ログイン("admin")
        ' The settings read here are written back in the Finally, so later tests see the original
        ' values.
        Dim obj元 As New C詳細設定管理
        Assert.True(obj元.詳細設定検索(), obj元.エラー内容)
        Dim str元帳票 As String = gobjIni情報.帳票ファイル保存フォルダ
        Try
            Using frm As New frm詳細設定
                ' The single element receives the form's error message when display or
                ' registration fails.
                Dim obj引数() As Object = {""}
                Assert.True(CBool(呼出(frm, "詳細設定表示", obj引数)), CStr(obj引数(0)))
                Assert.Equal(obj元.ログファイル出力先, frm.txtログファイル出力先.Text)
                frm.txtログファイル出力先.Text = ".\ログ新"
                frm.txt名簿データ１頁行数.Text = "25"
                frm.cbo閲覧日付書式.SelectedValue = C詳細設定管理.閲覧日付書式_３
                frm.txt帳票ファイル保存フォルダ.Text = ".\帳票新\"
                Assert.True(CBool(呼出(frm, "詳細設定登録", obj引数)), CStr(obj引数(0)))
            End Using

            ' A new instance re-reads from the database. This shows the values were stored, not
            ' just kept on the form, and a setting the test did not touch keeps its old value.
            Dim obj再読込 As New C詳細設定管理
            Assert.True(obj再読込.詳細設定検索(), obj再読込.エラー内容)
            Assert.Equal(".\ログ新", obj再読込.ログファイル出力先)
            Assert.Equal("25", obj再読込.名簿データ１頁行数)
            Assert.Equal(C詳細設定管理.閲覧日付書式_３, obj再読込.閲覧日付書式)
            Assert.Equal(obj元.表示方法_転出者, obj再読込.表示方法_転出者)

            ' The report folder is stored in the ini file, so a fresh CIni情報 reads it back from
            ' there.
            Dim objIni As New CIni情報
            Assert.True(objIni.取得(), objIni.エラー内容)
            Assert.Equal(".\帳票新\", objIni.帳票ファイル保存フォルダ)

            '使用者閲覧詳細ログは新しいフォルダからログを読む
            Using frmログ As New frm使用者閲覧詳細ログ
                ' The first element receives the log folder and the second receives any error
                ' message.
                Dim objログ引数() As Object = {"", ""}
                Assert.True(CBool(呼出(frmログ, "ログファイル出力先取得", objログ引数)), CStr(objログ引数(1)))
                Assert.Equal(".\ログ新", objログ引数(0))
            End Using
        Finally
            obj元.詳細設定登録()
            ' The old report folder is written back to the ini file.
            gobjIni情報.出力(CIni情報.項目enum.帳票ファイル保存フォルダ, str元帳票)
        End Try
    End Sub

    <Fact>
    Public Sub 取込設定画面で変えたレイアウトが登録され取込が読む()
        ログイン("admin")
        Dim obj管理 As New Cホストデータ管理
        Assert.True(obj管理.初期設定(), obj管理.エラー内容)
        Dim st元設定 As Cホストデータ管理.st取込設定 = Nothing
        Assert.True(obj管理.取込設定検索(st元設定), obj管理.エラー内容)
        Assert.True(obj管理.取込項目検索(True), obj管理.エラー内容)
        ' Item 044 is saved and re-registered in the Finally. Its 型 is converted back to an index
        ' there before 取込項目登録 runs.
        Dim st元項目 As Cホストデータ管理.st取込項目 = 取込項目(obj管理, "044")
        Dim int西暦スラッシュ As Integer = obj管理.日付形式CDtoIndex("02")
        Try
            Using frm As New frm取込設定
                Dim obj引数() As Object = {""}
                Assert.True(CBool(呼出(frm, "取込設定表示", obj引数)), CStr(obj引数(0)))
                frm.cbo文字コード.SelectedValue = Cホストデータ管理.文字コード_UTF
                ' Only the row for item 044 gets the new date format in column 3 and position 20
                ' in column 4.
                For intRow As Integer = 0 To frm.elt取込項目.MaxRows - 1
                    If frm.elt取込項目(0, intRow).Text = "044" Then
                        frm.elt取込項目(3, intRow).Value = obj管理.日付形式データ(int西暦スラッシュ).日付表示用
                        frm.elt取込項目(4, intRow).Value = "20"
                    End If
                Next
                Assert.True(CBool(呼出(frm, "取込設定登録", obj引数)), CStr(obj引数(0)))
            End Using

            '取込画面の取込は登録された文字コード・列・日付形式で読む（UTF-8 のファイルの 20 列目の生年月日）
            Dim strファイル As String = Path.Combine(Path.GetTempPath(), "設定Tests.csv")
            ' Seven fields are followed by 13 commas, which open fields 8 to 20. That puts
            ' 1980/01/02 in field 20, the position just registered.
            File.WriteAllText(strファイル, "000000000001,01,001,00001,1,ﾔﾏﾀﾞ ﾀﾛｳ,山田　太郎" & New String(","c, 13) & "1980/01/02" & vbCrLf)
            ' The import runs inside a transaction that is always rolled back, so E_SENDAI keeps
            ' none of the imported rows.
            Assert.True(gobjDB.DbBeginTrans(), gobjDB.エラー内容)
            Try
                Using frm As frmホストデータ取込 = ホストデータ取込Tests.取込画面()
                    Assert.True(CBool(呼出(frm, "ホストデータ取込", strファイル, False)), CStr(ホストデータ取込Tests.値(frm, "mstrエラー内容")))
                End Using
                ' The birth date is read in the slash format and stored as 19800102.
                Assert.Equal({"山田　太郎 19800102"}, 値一覧("SELECT d_kanji + ' ' + d_bday AS 値 FROM E_SENDAI"))
            Finally
                gobjDB.DbRollbackTrans()
                File.Delete(strファイル)
            End Try
        Finally
            obj管理.取込設定登録(st元設定)
            st元項目.型 = obj管理.日付形式CDtoIndex(st元項目.型).ToString
            obj管理.取込項目登録(True, {st元項目})
        End Try
    End Sub

    Private Shared Function 取込項目(ByVal obj管理 As Cホストデータ管理, ByVal str項目CD As String) As Cホストデータ管理.st取込項目
        For intI As Integer = 0 To obj管理.取込項目件数 - 1
            If obj管理(intI).項目CD = str項目CD Then Return obj管理(intI)
        Next
        ' An item code missing from the list fails the test with that code in the message.
        Throw New Xunit.Sdk.XunitException(str項目CD & " がない")
    End Function

    <Fact>
    Public Sub 登録に失敗するとクラスのエラー内容が画面のメッセージに出る()
        ログイン("admin")
        Using frm詳細 As New frm詳細設定, frm取込 As New frm取込設定
            Dim obj引数() As Object = {""}
            Assert.True(CBool(呼出(frm詳細, "詳細設定表示", obj引数)), CStr(obj引数(0)))
            Assert.True(CBool(呼出(frm取込, "取込設定表示", obj引数)), CStr(obj引数(0)))
            'データベースとの接続が切れた状態で登録する
            gobjDB.CloseDataBase()
            Try
                Assert.False(CBool(呼出(frm詳細, "詳細設定登録", obj引数)))
                ' The form's message is a fixed first line followed by the class's error text in
                ' parentheses, and that text includes the failing SQL.
                Assert.StartsWith("詳細設定データの登録でエラーが発生しました。" & vbCrLf & "(", CStr(obj引数(0)))
                Assert.Contains("UPDATE SENCOM", CStr(obj引数(0)))
                Assert.False(CBool(呼出(frm取込, "取込設定登録", obj引数)))
                Assert.StartsWith("取込設定データの登録でエラーが発生しました。" & vbCrLf & "(", CStr(obj引数(0)))
                Assert.Contains("UPDATE SENCOM", CStr(obj引数(0)))
            Finally
                ' The connection is reopened even if an assertion fails, so later tests still have
                ' a database.
                Assert.True(gobjDB.OpenDataBase(), gobjDB.エラー内容)
            End Try
        End Using
    End Sub

End Class
