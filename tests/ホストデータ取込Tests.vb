Imports System.IO
Imports System.Reflection

''' <summary>
''' ホストデータ取込（frmホストデータ取込 の取込と台帳ＤＢ登録）。ホストデータファイルは tests/ホストデータ（Shift-JIS）にあります。
''' </summary>
Public Class ホストデータ取込Tests

    ''' <summary>
    ''' The log folder sits beside the test binaries; the constructor deletes it so ログ() sees only
    ''' files written by the current test.
    ''' </summary>
    Private ReadOnly mstrログフォルダ As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Log")

    ''' <summary>
    ''' With one instance per test, admin is logged in and the log folder cleared before every test.
    ''' </summary>
    Public Sub New()
        テスト環境.準備()
        ログイン("admin")
        'ログは取込ごとの新しいファイルだけを見る
        If Directory.Exists(mstrログフォルダ) Then Directory.Delete(mstrログフォルダ, True)
    End Sub

    ''' <summary>取込画面を開き（Load で登録区分が入る）、取込と台帳ＤＢ登録を呼べるようにします。</summary>
    Friend Shared Function 取込画面() As frmホストデータ取込
        ' 表示 runs Load, which fills cbo登録区分, so tests can set SelectedIndex right after this
        ' returns.
        Dim frm As New frmホストデータ取込
        表示(frm)
        Return frm
    End Function

    ''' <summary>
    ''' Reads a private instance field by name; a name with no field makes GetField return Nothing
    ''' and GetValue then throws.
    ''' </summary>
    Friend Shared Function 値(ByVal frm As frmホストデータ取込, ByVal str名前 As String) As Object
        Return GetType(frmホストデータ取込).GetField(str名前, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)
    End Function

    Private Shared Function ファイル(ByVal str名前 As String) As String
        ' Test data files are resolved under the ホストデータ folder beside the test binaries.
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ホストデータ", str名前)
    End Function

    Private Function ログ() As String
        ' Single requires exactly one log file, so a run that wrote none or several fails here;
        ' the text is decoded as Shift-JIS.
        Dim strファイル() As String = Directory.GetFiles(mstrログフォルダ)
        Assert.Single(strファイル)
        Return File.ReadAllText(strファイル(0), System.Text.Encoding.GetEncoding("shift_jis"))
    End Function

    <Fact>
    Public Sub 名簿を取り込むと日付の誤った行はログに残り他は新しい台帳ＤＢになる()
        ' int連番 stays 0 unless a registry row was read back, so Finally drops a ledger database
        ' only once one is known.
        Dim int連番 As Integer = 0
        Try
            Using frm As frmホストデータ取込 = 取込画面()
                frm.dtp名簿登録日.Value = New Date(2024, 9, 1)
                ' Index 1 is the second entry that Load put into the combo.
                frm.cbo登録区分.SelectedIndex = 1
                Assert.True(CBool(呼出(frm, "ホストデータ取込", ファイル("名簿.csv"), False)), CStr(値(frm, "mstrエラー内容")))
                ' One row has an impossible date and counts as an error; the other four count as
                ' imported.
                Assert.Equal(4, 値(frm, "mint取込件数"))
                Assert.Equal(1, 値(frm, "mintエラー件数"))
                ' 台帳ＤＢ登録 is a separate private step that copies the staged rows into a new ledger
                ' database after the import.
                Assert.True(CBool(呼出(frm, "台帳ＤＢ登録")), CStr(値(frm, "mstrエラー内容")))
            End Using

            Dim strログ As String = ログ()
            ' The bad row is logged as row 3 with its raw data, then with column 8, the rejected
            ' value and the reason; the valid row 000000000001 must not appear.
            Assert.Contains("行3 " & vbTab & "データ「000000000003,", strログ)
            Assert.Contains("列:8" & vbTab & "データ「19751350」" & vbTab & "エラー内容「日付の形式が一致しません。」", strログ)
            Assert.DoesNotContain("000000000001", strログ)

            ' The highest j_renban is taken as the registry row this import created.
            int連番 = CInt(値一覧("SELECT MAX(j_renban) AS 値 FROM E_SENJYO")(0))
            ' IsNULL stops a NULL j_del from turning the whole concatenation NULL, which is why
            ' the expected string ends in a space.
            Assert.Equal({"20240901 2 01 "}, 値一覧("SELECT j_tday + ' ' + j_kbn + ' ' + j_moto + ' ' + IsNULL(j_del, '') AS 値 FROM E_SENJYO WHERE j_renban = " & int連番))
            '桁をそろえ、頁・行を振り直して台帳ＤＢに写し、取込の置き場は空にする
            Dim str台帳 As String = New C選挙人台帳管理().台帳ＤＢ名(int連番)
            ' Sorting by d_wkey lists the rows in the page/row order the registration assigned,
            ' not in file order.
            Assert.Equal({"01001000101000000000 19800101", "01001000102000000000 19820515", "02001000101000000000 19990228", "03002000101000000000 20000401"},
                         値一覧("SELECT d_wkey + ' ' + d_bday AS 値 FROM " & str台帳 & "E_SENDAI ORDER BY d_wkey"))
            ' Table names in the ledger database are reached by prefixing them with 台帳ＤＢ名.
            Assert.NotEmpty(値一覧("SELECT c_key AS 値 FROM " & str台帳 & "SENCOM WHERE c_hd = '50' AND c_id = '21'"))
            ' The staging table must be empty after registration.
            Assert.Empty(値一覧("SELECT d_kojin AS 値 FROM E_SENDAI"))
        Finally
            If int連番 > 0 Then
                ' The ledger database is dropped before the registry row that refers to it is
                ' deleted.
                Call New C名簿管理().台帳ＤＢ削除(int連番)
                テスト環境.SQL("DELETE FROM E_SENJYO WHERE j_renban = " & int連番)
            End If
            テスト環境.SQL("DELETE FROM E_SENDAI")
        End Try
    End Sub

    ''' <summary>
    ''' 固定長のファイルは改行の有無で読み方が変わる。日付の型（日付形式CD '02'）は形式 yyyy/mm/dd で読む。
    ''' </summary>
    <Theory>
    <InlineData("1", "固定長.txt")>
    <InlineData("0", "固定長改行なし.txt")>
    Public Sub 固定長のファイルは取込設定の改行有無に合った読み方で取り込む(ByVal str改行 As String, ByVal strファイル As String)
        ' The settings updates and the import run inside one transaction on gobjDB, so the
        ' rollback undoes both the SENCOM changes and the staged rows.
        Assert.True(gobjDB.DbBeginTrans(), gobjDB.エラー内容)
        Try
            固定長レイアウト設定(str改行, "1")
            Using frm As frmホストデータ取込 = 取込画面()
                Assert.True(CBool(呼出(frm, "ホストデータ取込", ファイル(strファイル), False)), CStr(値(frm, "mstrエラー内容")))
            End Using
            ' Both the file with newlines and the file without them must give these same two
            ' records.
            Assert.Equal({"000000000001 01 1 山田　太郎 19800101", "000000000002 02 2 鈴木　花子 19820515"},
                         値一覧("SELECT d_kojin + ' ' + d_tou + ' ' + d_sex + ' ' + d_kanji + ' ' + d_bday AS 値 FROM E_SENDAI ORDER BY d_kojin"))
        Finally
            gobjDB.DbRollbackTrans()
        End Try
    End Sub

    <Fact>
    Public Sub 取込項目が重なっていれば取り込まずに項目名を知らせる()
        Assert.True(gobjDB.DbBeginTrans(), gobjDB.エラー内容)
        Try
            固定長レイアウト設定("1", "3")
            Using frm As frmホストデータ取込 = 取込画面()
                Assert.False(CBool(呼出(frm, "ホストデータ取込", ファイル("固定長.txt"), False)))
                Assert.Equal("取込項目の設定に誤りがあります。" & vbCrLf & "(性別、漢字氏名)", 値(frm, "mstrエラー内容"))
            End Using
            ' Nothing is staged, checked before the rollback.
            Assert.Empty(値一覧("SELECT d_kojin AS 値 FROM E_SENDAI"))
        Finally
            gobjDB.DbRollbackTrans()
        End Try
    End Sub

    ''' <summary>
    ''' 固定長（str改行 '1' 改行あり / '0' なし、35 文字）の取込設定: 個人番号 12、投票区 2、性別（幅
    ''' str性別幅）、漢字氏名 10、生年月日 10（yyyy/mm/dd）。ほかの項目は先頭位置なし（取り込まない）。
    ''' </summary>
    Private Shared Sub 固定長レイアウト設定(ByVal str改行 As String, ByVal str性別幅 As String)
        テスト環境.SQL("UPDATE SENCOM SET c_sb1 = '2' WHERE c_hd = '50' AND c_id = 'Z1' AND c_key = '004'")
        テスト環境.SQL("UPDATE SENCOM SET c_sb1 = '" & str改行 & "' WHERE c_hd = '50' AND c_id = 'Z1' AND c_key = '003'")
        テスト環境.SQL("UPDATE SENCOM SET c_sb1 = '35' WHERE c_hd = '50' AND c_id = 'Z1' AND c_key = '002'")
        テスト環境.SQL("UPDATE SENCOM SET c_sb4 = NULL WHERE c_hd = '50' AND c_id = 'Z2'")
        ' Each triple is item key, start position and width: 1+12 ends at 12, 13+2 at 14, 15+1 at
        ' 15, 16+10 at 25 and 26+10 at 35, filling the 35-character record set on key 002.
        For Each str設定 As String() In {({"001", "1", "12"}), ({"021", "13", "2"}), ({"041", "15", str性別幅}), ({"043", "16", "10"}), ({"044", "26", "10"})}
            テスト環境.SQL("UPDATE SENCOM SET c_sb4 = '" & str設定(1) & "', c_sb5 = '" & str設定(2) & "' WHERE c_hd = '50' AND c_id = 'Z2' AND c_key = '" & str設定(0) & "'")
        Next
        テスト環境.SQL("UPDATE SENCOM SET c_sb3 = '02' WHERE c_hd = '50' AND c_id = 'Z2' AND c_key = '044'")
    End Sub

    ''' <summary>
    ''' ini の Compulsory が強制登録なら、エラーのあるデータも強制登録できるものは登録する（桁あふれはしない）。
    ''' </summary>
    <Fact>
    Public Sub 強制登録の設定ではエラーのデータも強制登録できるものは登録する()
        ' The mode is changed only in memory and restored in Finally, so later tests see the ini's
        ' own value.
        Dim str元 As String = gobjIni情報.Import_Compulsory
        gobjIni情報.Import_Compulsory = CIni情報.Import_Compulsory_強制登録
        Assert.True(gobjDB.DbBeginTrans(), gobjDB.エラー内容)
        Try
            Using frm As frmホストデータ取込 = 取込画面()
                Assert.True(CBool(呼出(frm, "ホストデータ取込", ファイル("強制登録.csv"), False)), CStr(値(frm, "mstrエラー内容")))
                ' Both bad rows count as errors, yet only the one with the bad date is stored; the
                ' other is logged as row 3 with 強制登録不可.
                Assert.Equal(2, 値(frm, "mint取込件数"))
                Assert.Equal(2, 値(frm, "mintエラー件数"))
            End Using
            Assert.Equal({"000000000001 19800101", "000000000002 19751350"},
                         値一覧("SELECT d_kojin + ' ' + d_bday AS 値 FROM E_SENDAI ORDER BY d_kojin"))
            Dim strログ As String = ログ()
            Assert.Contains(vbTab & "行2 " & vbTab, strログ)
            Assert.Contains(vbTab & "行3 強制登録不可" & vbTab, strログ)
        Finally
            gobjDB.DbRollbackTrans()
            gobjIni情報.Import_Compulsory = str元
        End Try
    End Sub

    ''' <summary>
    ''' 異動データは最新の台帳ＤＢを更新する。台帳に無い個人の異動（論理エラー）は、ini の LogOutput
    ''' が "1" のときだけログに書く。
    ''' </summary>
    <Theory>
    <InlineData("1", True)>
    <InlineData("0", False)>
    Public Sub 異動データは最新の台帳ＤＢを更新し台帳に無い個人はLogOutputに従ってログに書く(ByVal strLogOutput As String, ByVal blnログ As Boolean)
        ' Ledger 980 and its registry row are created for this test, and the import is expected to
        ' treat it as the latest ledger.
        Dim str元 As String = gobjIni情報.Import_LogOutput
        Dim obj名簿管理 As New C名簿管理
        Dim str台帳 As String = New C選挙人台帳管理().台帳ＤＢ名(980)
        Assert.True(obj名簿管理.台帳ＤＢ作成(980), obj名簿管理.エラー内容)
        テスト環境.SQL("INSERT INTO E_SENJYO (j_renban, j_rday, j_tday, j_kbn, j_moto) VALUES (980, '20240101', '20240101', '1', '01')")
        テスト環境.SQL("INSERT INTO " & str台帳 & "E_SENDAI (d_hd, d_kojin) VALUES ('00', '000000000001')")
        gobjIni情報.Import_LogOutput = strLogOutput
        Try
            Using frm As frmホストデータ取込 = 取込画面()
                frm.opt異動データ.Checked = True
                ' With confirmations answered OK, the last message is the completion text; the log
                ' hint line is added only when LogOutput is "1".
                Assert.Equal("異動データを反映しました。" & vbCrLf & "（取込件数：1件　エラー件数：1件）" &
                             If(blnログ, vbCrLf & "エラーの内容は Log フォルダのログファイルを確認してください。", ""),
                             取込実行(frm, ファイル("異動.csv")).Last)
            End Using
            ' The one person already in the ledger now carries the reason, date and code taken
            ' from 異動.csv.
            Assert.Equal({"12 20270101 888888"}, 値一覧("SELECT d_outjiu + ' ' + d_outmday + ' ' + d_mjcd AS 値 FROM " & str台帳 & "E_SENDAI"))
            If blnログ Then
                Assert.Contains("行2　異動データの個人番号[000000000009]のデータが最新の台帳ＤＢに登録されていません。", ログ())
            Else
                ' With logging off the folder may not exist at all, so a missing folder and an
                ' empty folder both count as no log.
                Assert.False(Directory.Exists(mstrログフォルダ) AndAlso Directory.GetFiles(mstrログフォルダ).Length > 0)
            End If
        Finally
            gobjIni情報.Import_LogOutput = str元
            ' LogOutput is restored before the ledger and its registry row are removed.
            obj名簿管理.台帳ＤＢ削除(980)
            テスト環境.SQL("DELETE FROM E_SENJYO WHERE j_renban = 980")
        End Try
    End Sub

    ''' <summary>最新の台帳ＤＢを引けなかった異動データの後でも、次の異動データは最新の台帳ＤＢを更新する。</summary>
    <Fact>
    Public Sub 最新の台帳ＤＢを引けなかった次の異動データも台帳ＤＢを更新する()
        Dim obj名簿管理 As New C名簿管理
        Dim obj台帳管理 As New C選挙人台帳管理
        Dim str台帳 As String = obj台帳管理.台帳ＤＢ名(980)
        ' Only 個人番号 and 転出異動事由 are filled, enough to update the person already in ledger 980.
        Dim st異動 As New C選挙人台帳管理.st選挙人台帳
        st異動.個人番号 = "000000000001"
        st異動.転出異動事由 = "12"
        Assert.True(obj名簿管理.台帳ＤＢ作成(980), obj名簿管理.エラー内容)
        テスト環境.SQL("INSERT INTO E_SENJYO (j_renban, j_rday, j_tday, j_kbn, j_moto) VALUES (980, '20240101', '20240101', '1', '01')")
        テスト環境.SQL("INSERT INTO " & str台帳 & "E_SENDAI (d_hd, d_kojin) VALUES ('00', '000000000001')")
        Try
            'データベースとの接続が切れた状態で一件目を登録する
            gobjDB.CloseDataBase()
            Try
                Assert.False(obj台帳管理.選挙人台帳登録(st異動, True, False))
            Finally
                ' Reopening in Finally keeps the shared connection usable for the rest of this
                ' test and for other tests, even if the assertion fails.
                Assert.True(gobjDB.OpenDataBase(), gobjDB.エラー内容)
            End Try
            ' The same object and the same data must now succeed, so the failed call left no state
            ' behind that blocks this one.
            Assert.True(obj台帳管理.選挙人台帳登録(st異動, True, False), obj台帳管理.エラー内容)
            Assert.Equal({"12"}, 値一覧("SELECT d_outjiu AS 値 FROM " & str台帳 & "E_SENDAI"))
        Finally
            obj名簿管理.台帳ＤＢ削除(980)
            テスト環境.SQL("DELETE FROM E_SENJYO WHERE j_renban = 980")
        End Try
    End Sub

    ''' <summary>
    ''' 項目の足りない行（漢字氏名で終わる 2 行目）は、足りない項目を空で登録する（前の行の値を持ち越さない）。
    ''' </summary>
    <Fact>
    Public Sub 項目の足りない行は足りない項目を空で登録する()
        Assert.True(gobjDB.DbBeginTrans(), gobjDB.エラー内容)
        Try
            Using frm As frmホストデータ取込 = 取込画面()
                Assert.True(CBool(呼出(frm, "ホストデータ取込", ファイル("短い行.csv"), False)), CStr(値(frm, "mstrエラー内容")))
                Assert.Equal(2, 値(frm, "mint取込件数"))
            End Using
            ' The second row ends after 漢字氏名, so its missing columns are NULL, shown as empty by
            ' IsNULL, and the string ends in four spaces; nothing is carried over from row 1.
            Assert.Equal({"000000000001 山田　太郎 19800101 本町一丁目 S0001 1", "000000000002 山田　花子    "},
                         値一覧("SELECT d_kojin + ' ' + d_kanji + ' ' + IsNULL(d_bday, '') + ' ' + IsNULL(d_gad1, '') + ' ' + IsNULL(d_setai, '') + ' ' + IsNULL(d_zok, '') AS 値 FROM E_SENDAI ORDER BY d_kojin"))
        Finally
            gobjDB.DbRollbackTrans()
        End Try
    End Sub

    ''' <summary>
    ''' 同じ列のエラーでも、ログには行ごとにその行のエラーだけを書く（1 行目の性別はコード未登録、2 行目は空）。
    ''' </summary>
    <Fact>
    Public Sub 同じ列のエラーはその行のものだけをログに書く()
        Assert.True(gobjDB.DbBeginTrans(), gobjDB.エラー内容)
        Try
            Using frm As frmホストデータ取込 = 取込画面()
                Assert.True(CBool(呼出(frm, "ホストデータ取込", ファイル("同じ列のエラー.csv"), False)), CStr(値(frm, "mstrエラー内容")))
                Assert.Equal(2, 値(frm, "mintエラー件数"))
            End Using
            Dim strログ As String = ログ()
            ' Row 1 has an unregistered code 9 and row 2 an empty value in the same column 5; each
            ' row's entry shows only its own error.
            Assert.Contains("列:5" & vbTab & "データ「9」" & vbTab & "エラー内容「コードが登録されていません。」", strログ)
            Assert.Contains("列:5" & vbTab & "データ「」" & vbTab & "エラー内容「必須項目が設定されていません。」", strログ)
        Finally
            gobjDB.DbRollbackTrans()
        End Try
    End Sub

    ''' <summary>
    ''' 取込実行はファイルの選択に取込設定のホストデータファイルを示す。取り込めたデータが無ければ名簿データを登録しない。
    ''' </summary>
    <Fact>
    Public Sub 取込実行は設定のファイルを示し取り込めたデータが無ければ名簿を登録しない()
        ' The registry is read before and compared after, because the file holds only error rows
        ' and nothing may be registered.
        Dim lst登録状況 As List(Of String) = 値一覧("SELECT j_renban AS 値 FROM E_SENJYO")
        Using frm As frmホストデータ取込 = 取込画面()
            Dim lstメッセージ As List(Of String) = 取込実行(frm, ファイル("同じ列のエラー.csv"))
            Assert.Equal("登録できる名簿データが無いため、名簿データは登録しませんでした。" & vbCrLf & "（取込件数：0件　エラー件数：2件）" & vbCrLf &
                         "エラーの内容は Log フォルダのログファイルを確認してください。", lstメッセージ.Last)
        End Using
        Assert.Equal(lst登録状況, 値一覧("SELECT j_renban AS 値 FROM E_SENJYO"))
    End Sub

    ''' <summary>
    ''' 取込設定のホストデータファイルを strファイル にして取込実行を押し、確認に答えたメッセージを返します。ファイルの選択では
    ''' ファイル名の欄（Mono のダイアログの２つ目のコンボ）にそのファイルが示されていることを確かめて開きます。
    ''' </summary>
    Private Shared Function 取込実行(ByVal frm As frmホストデータ取込, ByVal strファイル As String) As List(Of String)
        Dim str示したファイル As String = ""
        Dim str条件 As String = " WHERE c_hd = '50' AND c_id = 'Z1' AND c_key = '001'"
        ' The configured host file path, key 001, is saved here and written back in Finally.
        Dim str元 As String = 値一覧("SELECT c_sb1 AS 値 FROM SENCOM" & str条件)(0)
        テスト環境.SQL("UPDATE SENCOM SET c_sb1 = '" & strファイル & "'" & str条件)
        Try
            取込実行 = メッセージ応答(Sub() frm.cmd取込実行.PerformClick(), DialogResult.OK,
                Sub(dlg)
                    ' In Mono's dialog the second ComboBox holds the file name; it is read before
                    ' Open is clicked.
                    str示したファイル = dlg.Controls.OfType(Of ComboBox).ElementAt(1).Text
                    ' First throws if no button reads "Open"; メッセージ応答 then cancels the dialog and
                    ' rethrows once the click returns.
                    dlg.Controls.OfType(Of Button).First(Function(btn) btn.Text = "Open").PerformClick()
                End Sub)
            ' Only the file name is compared, because the combo shows the name without its folder.
            Assert.Equal(Path.GetFileName(strファイル), str示したファイル)
        Finally
            テスト環境.SQL("UPDATE SENCOM SET c_sb1 = '" & str元 & "'" & str条件)
        End Try
    End Function

End Class
