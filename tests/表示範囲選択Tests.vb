''' <summary>
''' 表示範囲選択（frm表示範囲選択）の一覧。台帳ＤＢがないときの町丁目（主データベースの SENCOM 22）に 25 件足して、
''' 一覧の行に入りきらない数にします。足した行は終わったら消します。
''' </summary>
Public Class 表示範囲選択Tests
    Inherits 一覧画面テスト

    ''' <summary>
    ''' Adds 25 towns keyed T01 to T25 (FM00 zero-pads n). The paired DELETE removes exactly these
    ''' keys by their T prefix.
    ''' </summary>
    Public Sub New()
        データ追加("INSERT INTO SENCOM (c_hd, c_id, c_key, c_skey, c_sskey, c_data) " & _
                   "SELECT '50', '22', 'T' || to_char(n, 'FM00'), '0', '0', 'テスト町' || n FROM generate_series(1, 25) AS n", _
                   "DELETE FROM SENCOM WHERE c_hd = '50' AND c_id = '22' AND c_key LIKE 'T%'")
    End Sub

    <Fact>
    Public Sub 一覧の高さに入りきらない範囲は次の列の組に続け全て選択で全部を返す()
        Dim obj項目名管理 As New C項目名管理
        ' The expected values come from the same item list the form shows.
        Assert.True(obj項目名管理.項目名検索(C項目名管理.管理区分_町丁目, ""), obj項目名管理.エラー内容)
        Using frm As New frm表示範囲選択 With {.閲覧範囲選択区分 = C閲覧申出管理.閲覧範囲選択区分_町丁目, .入力可 = True}
            表示(frm)
            With frm.elt表示範囲
                '一覧の行数で折り返し、次の組は範囲名だけを見せる
                Assert.Equal(6, .MaxColumns)
                ' Items beyond the grid's row count wrap into the next column group. Item number
                ' MaxRows is the first cell of column 3, which is as wide as column 0, while
                ' columns 4 and 5 are hidden.
                Assert.Equal(obj項目名管理(.MaxRows).翻訳１, .Item(3, 0).Text)
                Assert.Equal(.Columns(0).Width, .Columns(3).Width)
                Assert.True(.Columns(4).Hidden AndAlso .Columns(5).Hidden)
            End With
            frm.cmd全て選択.PerformClick()
            frm.cmd選択終了.PerformClick()
            ' 全て選択 returns every item, including the wrapped ones, and sets 全てを選択.
            Assert.Equal(obj項目名管理.項目名件数, frm.閲覧範囲情報.Length)
            Assert.True(frm.全てを選択)
        End Using
    End Sub

End Class
