''' <summary>
''' 名簿登録日変更（frm名簿登録日変更 と C選挙人台帳管理.名簿登録日変更）と名簿データ削除（frm名簿データ削除 →
''' C選挙人台帳管理 → C名簿管理 → CＤＢ復元）。台帳登録状況（E_SENJYO）に連番 801〜803（802 は削除済）を入れ、終わったら消します。
''' </summary>
Public Class 名簿登録日変更Tests
    Inherits 一覧画面テスト

    ''' <summary>
    ''' Row 802 carries j_del '1' and is expected to stay out of both screens' lists; the dates
    ''' shown are j_tday, so 20200401 appears as 令和2年4月1日.
    ''' </summary>
    Public Sub New()
        データ追加("INSERT INTO E_SENJYO (j_renban, j_rday, j_tday, j_kbn, j_moto, j_del) VALUES " & _
                   "(801, '20200301', '20200401', '1', '01', NULL), (802, '20200901', '20201001', '1', '01', '1'), (803, '20210301', '20210401', '1', '01', NULL)", _
                   "DELETE FROM E_SENJYO WHERE j_renban IN (801, 802, 803)")
    End Sub

    ''' <summary>
    ''' Builds "連番:date text" for each row from columns 0 and 1.
    ''' </summary>
    Private Shared Function 一覧(ByVal elt As GrapeCity.Win.ElTabelle.Sheet) As String()
        Return Enumerable.Range(0, elt.MaxRows).Select(Function(r) elt(0, r).Text & ":" & elt(1, r).Text).ToArray
    End Function

    <Fact>
    Public Sub 選んだ名簿の登録日を変えると台帳登録状況に入り一覧に出る()
        ログイン("admin")
        Using frm As New frm名簿登録日変更
            表示(frm)
            Assert.Equal({"803:令和3年4月1日", "801:令和2年4月1日"}, 一覧(frm.elt名簿登録日))
            ' Row 1 is serial 801; after the change to 2022-04-01 the rows stay in the order 803
            ' then 801, even though 801 now has the later date.
            frm.elt名簿登録日.ActivePosition = New GrapeCity.Win.ElTabelle.Position(1, 1)
            frm.dtp変更後名簿登録日.Value = #4/1/2022#
            Assert.Equal({"「令和2年4月1日」の名簿データの名簿登録日を「令和4年4月1日」に変更します。" & vbNewLine & "よろしいですか？", _
                          "令和2年4月1日の名簿登録日を変更しました。"}, メッセージ応答(AddressOf frm.cmd変更実行.PerformClick))
            Assert.Equal({"803:令和3年4月1日", "801:令和4年4月1日"}, 一覧(frm.elt名簿登録日))
        End Using
        Dim st名簿登録状況() As C選挙人台帳管理.st名簿登録状況 = Nothing
        Dim obj台帳管理 As New C選挙人台帳管理
        Assert.True(obj台帳管理.名簿登録状況取得(st名簿登録状況), obj台帳管理.エラー内容)
        ' The change is stored in the registration status in slash form.
        Assert.Equal("2022/04/01", st名簿登録状況.First(Function(o) o.連番 = "801").名簿登録日)
    End Sub

    <Fact>
    Public Sub 削除画面も削除されていない名簿を新しい順に並べ参照だけの利用者は変更も削除もできない()
        ログイン("admin")
        Using frm As New frm名簿データ削除
            表示(frm)
            Assert.Equal({"803:令和3年4月1日", "801:令和2年4月1日"}, 一覧(frm.elt名簿登録日))
            Assert.True(frm.cmd削除.Enabled)
        End Using
        ログイン("user")
        Using frm As New frm名簿データ削除
            表示(frm)
            Assert.False(frm.cmd削除.Enabled)
        End Using
        Using frm As New frm名簿登録日変更
            表示(frm)
            Assert.Equal(2, frm.elt名簿登録日.MaxRows)
            Assert.False(frm.cmd変更実行.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub 名簿データ削除は確認のうえ登録状況に削除の印を付け台帳ＤＢを消す()
        ' Creates ledger DB 990 and its status row. Cancel leaves j_del empty; confirming sets it
        ' to '1', drops the row from the list and drops the DB, so the select on its E_SENDAI
        ' fails.
        Dim obj名簿管理 As New C名簿管理
        Assert.True(obj名簿管理.台帳ＤＢ作成(990), obj名簿管理.エラー内容)
        データ追加("INSERT INTO E_SENJYO (j_renban, j_rday, j_tday, j_kbn, j_moto) VALUES (990, '20240101', '20240101', '1', '01')", _
                   "DELETE FROM E_SENJYO WHERE j_renban = 990")
        Try
            ログイン("admin")
            Using frm As New frm名簿データ削除
                表示(frm)
                frm.elt名簿登録日.ActivePosition = New GrapeCity.Win.ElTabelle.Position(1, 0)
                Assert.Equal({"令和6年1月1日の名簿データを削除します。よろしいですか？"}, メッセージ応答(AddressOf frm.cmd削除.PerformClick, DialogResult.Cancel))
                Assert.Equal({""}, 値一覧("SELECT IsNULL(j_del, '') AS 値 FROM E_SENJYO WHERE j_renban = 990"))

                Assert.Equal({"令和6年1月1日の名簿データを削除します。よろしいですか？", "令和6年1月1日の名簿データを削除しました。"}, _
                             メッセージ応答(AddressOf frm.cmd削除.PerformClick))
                Assert.Equal({"803:令和3年4月1日", "801:令和2年4月1日"}, 一覧(frm.elt名簿登録日))
            End Using
            Assert.Equal({"1"}, 値一覧("SELECT j_del AS 値 FROM E_SENJYO WHERE j_renban = 990"))
            Dim rs As ADODB.Recordset = Nothing
            Assert.False(gobjDB.RsSelect("SELECT d_kojin FROM " & New C選挙人台帳管理().台帳ＤＢ名(990) & "E_SENDAI", rs))
        Finally
            ' Drops DB 990 in Finally so that a failed assertion does not leave it behind.
            obj名簿管理.台帳ＤＢ削除(990)
        End Try
    End Sub

End Class
