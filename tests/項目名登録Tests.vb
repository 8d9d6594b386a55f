''' <summary>
''' 項目名登録（frm項目名登録 と C項目名管理.項目名登録）。テスト用の項目種別 T3（項目 01・02）を入れ、終わったら消します。
''' </summary>
Public Class 項目名登録Tests
    Inherits 一覧画面テスト

    ''' <summary>
    ''' These are grid column indexes: 0 is the item code and 1 is the item name.
    ''' </summary>
    Private Enum col
        項目CD
        項目名
    End Enum

    ''' <summary>
    ''' Each insert is paired with the delete that undoes it. The c_hd '00' row registers kind T3,
    ''' and the c_hd '50' rows hold items 01 and 02.
    ''' </summary>
    Public Sub New()
        データ追加("INSERT INTO SENCOM (c_hd, c_id, c_key, c_skey, c_sskey, c_data) VALUES ('00', '50', 'T3', '1', '0', 'テスト種別')", _
                   "DELETE FROM SENCOM WHERE c_hd = '00' AND c_id = '50' AND c_key = 'T3'")
        データ追加("INSERT INTO SENCOM (c_hd, c_id, c_key, c_skey, c_sskey, c_data) VALUES ('50', 'T3', '01', '0', '0', '項目一'), ('50', 'T3', '02', '0', '0', '項目二')", _
                   "DELETE FROM SENCOM WHERE c_hd = '50' AND c_id = 'T3'")
    End Sub

    ''' <summary>項目名登録画面を開いて種別 T3 を選びます。</summary>
    Private Shared Function 種別T3の画面() As frm項目名登録
        Dim frm As New frm項目名登録
        表示(frm)
        ' Selecting T3 loads its items into the grid. For an updating user, a blank row is added
        ' after them.
        frm.cbo種別.SelectedValue = "T3"
        Return frm
    End Function

    Private Shared Function 項目CD一覧(ByVal frm As frm項目名登録) As String()
        ' This reads the code column of every row up to MaxRows, so a trailing blank row shows up
        ' as "".
        Return Enumerable.Range(0, frm.elt項目名.MaxRows).Select(Function(r) frm.elt項目名(col.項目CD, r).Text).ToArray
    End Function

    ''' <summary>利用者が一覧の（列, 行）に入力したことにします。</summary>
    Private Shared Sub 入力(ByVal frm As frm項目名登録, ByVal intCol As Integer, ByVal intRow As Integer, ByVal strValue As String)
        frm.elt項目名(intCol, intRow).Value = strValue
        ' The cell is made active, then the form's private ValueChanged handler is invoked by name
        ' with the changed position, as typing would do.
        frm.elt項目名.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intCol, intRow)
        呼出(frm, "elt項目名_ValueChanged", frm.elt項目名, 値変更(intCol, intRow))
    End Sub

    <Fact>
    Public Sub 更新できる利用者が最後の行に足した項目は登録され開き直すと見える()
        ログイン("admin")
        Using frm As frm項目名登録 = 種別T3の画面()
            ' Typing code 03 into the blank row 2 appends a new blank row, which is why four codes
            ' follow.
            Assert.Equal({"01", "02", ""}, 項目CD一覧(frm))
            入力(frm, col.項目CD, 2, "03")
            入力(frm, col.項目名, 2, "項目三")
            Assert.Equal({"01", "02", "03", ""}, 項目CD一覧(frm))
            Assert.Equal({"項目名データを登録しました。"}, メッセージ応答(AddressOf frm.cmd登録.PerformClick))
        End Using
        ' Reopening the form reads from the database, proving the new item was stored.
        Using frm As frm項目名登録 = 種別T3の画面()
            Assert.Equal({"01", "02", "03", ""}, 項目CD一覧(frm))
            Assert.Equal("項目三", frm.elt項目名(col.項目名, 2).Text)
        End Using
    End Sub

    <Fact>
    Public Sub 参照だけの利用者は項目を変えられない()
        ログイン("user")
        Using frm As frm項目名登録 = 種別T3の画面()
            Assert.False(frm.cmd登録.Enabled)
            ' For a read-only user there is no trailing blank row, and the edit below leaves the
            ' row count at 2.
            Assert.Equal(GrapeCity.Win.ElTabelle.EditType.ReadOnly, frm.elt項目名.EditType)
            Assert.Equal({"01", "02"}, 項目CD一覧(frm))
            入力(frm, col.項目名, 1, "変更")
            Assert.Equal(2, frm.elt項目名.MaxRows)
        End Using
    End Sub

    <Fact>
    Public Sub 名前のない項目や重なるコードは登録せずコードのない行は確認のうえ除く()
        ログイン("admin")
        ' Row 0 is renamed, but row 2 gets code 03 with no name. Registering is refused, and the
        ' empty name cell turns pink.
        Using frm As frm項目名登録 = 種別T3の画面()
            入力(frm, col.項目名, 0, "項目一改")
            入力(frm, col.項目CD, 2, "03")
            Assert.Equal({"未入力の欄があるため登録できません。"}, メッセージ応答(AddressOf frm.cmd登録.PerformClick))
            Assert.Equal(Drawing.Color.Pink, frm.elt項目名(col.項目名, 2).BackColor)

            入力(frm, col.項目CD, 2, "01")
            入力(frm, col.項目名, 2, "重複")
            ' Code 01 in row 2 repeats row 0's code, so registering is refused again.
            Assert.Equal({"同一の項目コードが複数設定されているため登録できません。"}, メッセージ応答(AddressOf frm.cmd登録.PerformClick))

            入力(frm, col.項目CD, 2, "")
            Dim str確認 As String = "項目コードが未入力の行のデータは登録されません。" & vbNewLine & "項目コードが入力されている行のデータのみ登録します。よろしいですか？"
            ' Answering Cancel to the confirmation leaves the stored items unchanged. The default
            ' answer at the next click saves only the coded rows, so row 0's rename is stored and
            ' row 2 is dropped.
            Assert.Equal({str確認}, メッセージ応答(AddressOf frm.cmd登録.PerformClick, DialogResult.Cancel))
            Assert.Equal({"01:項目一", "02:項目二"}, 登録済の項目())
            Assert.Equal({str確認, "項目名データを登録しました。"}, メッセージ応答(AddressOf frm.cmd登録.PerformClick))
        End Using
        Assert.Equal({"01:項目一改", "02:項目二"}, 登録済の項目())
    End Sub

    <Fact>
    Public Sub 項目種別のマスタが無ければそう伝え種別を選ばない()
        ログイン("admin")
        ' The transaction lets the test delete every kind master and then restore them through the
        ' rollback in Finally.
        Assert.True(gobjDB.DbBeginTrans(), gobjDB.エラー内容)
        Try
            テスト環境.SQL("DELETE FROM SENCOM WHERE c_hd = '00'")
            Using frm As New frm項目名登録
                ' The message appears while the form is shown, and the kind combo stays empty.
                Assert.Equal({"項目種別名のマスタデータが登録されていません。"}, メッセージ応答(Sub() 表示(frm)))
                Assert.Equal(0, frm.cbo種別.Items.Count)
            End Using
        Finally
            gobjDB.DbRollbackTrans()
        End Try
    End Sub

    ''' <summary>
    ''' This reads T3's stored items directly through C項目名管理 as "code:name" strings, independently
    ''' of any form.
    ''' </summary>
    Private Shared Function 登録済の項目() As String()
        Dim obj項目名管理 As New C項目名管理
        Assert.True(obj項目名管理.項目名検索("T3", ""), obj項目名管理.エラー内容)
        Return Enumerable.Range(0, obj項目名管理.項目名件数).Select(Function(i) obj項目名管理(i).キー１ & ":" & obj項目名管理(i).翻訳１).ToArray
    End Function

End Class
