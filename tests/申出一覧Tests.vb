''' <summary>
''' 閲覧申出一覧（frm申出一覧 と C閲覧申出管理.閲覧申出検索）と日付のカレンダー（frmカレンダー）。
''' 申出は平成29年3月（と範囲外の4月）に入れ、終わったら消します。
''' </summary>
Public Class 申出一覧Tests
    Inherits 一覧画面テスト

    ''' <summary>
    ''' These are the column indices of elt申出, in display order. The first two hidden columns carry
    ''' the application key.
    ''' </summary>
    Private Enum col
        非表示_申請日
        非表示_申請連番
        申出日
        申出者
        代表者
        利用目的
        閲覧範囲
        閲覧者氏名
        閲覧者住所
    End Enum

    ''' <summary>
    ''' Each insert goes in paired with its DELETE. The 20170401 application lies outside the March
    ''' ranges the tests search, so it checks the upper bound.
    ''' </summary>
    Public Sub New()
        ログイン("admin")
        申出追加("20170305", "調査会社", {"閲覧　一郎", "閲覧　二郎"})
        申出追加("20170306", "研究会", {"研究　花子"})
        申出追加("20170401", "範囲外の会", {"範囲　外"})
    End Sub

    ''' <summary>申請日 str申請日 の連番 1 の申出を、閲覧者 str閲覧者 とともに入れます。</summary>
    Private Sub 申出追加(ByVal str申請日 As String, ByVal str申出者 As String, ByVal str閲覧者() As String)
        データ追加("INSERT INTO E_SENSIN (s_sday, s_renban, s_mna, s_mokutekicd, s_mokuteki, s_hanni, s_sna, s_sad) VALUES ('" & _
                   str申請日 & "', 1, '" & str申出者 & "', '3', '世論調査', '全員', '代表　太郎', '本町一丁目')", _
                   "DELETE FROM E_SENSIN WHERE s_sday = '" & str申請日 & "'")
        ' Viewer serials start at 1, so viewer i is stored with s_erenban i + 1.
        For i As Integer = 0 To str閲覧者.GetUpperBound(0)
            データ追加("INSERT INTO E_SENSYA (s_sday, s_renban, s_erenban, s_ena, s_ead) VALUES ('" & _
                       str申請日 & "', 1, " & (i + 1) & ", '" & str閲覧者(i) & "', '住所')", _
                       "DELETE FROM E_SENSYA WHERE s_sday = '" & str申請日 & "' AND s_erenban = " & (i + 1))
        Next
    End Sub

    Private Shared Function 列の値(ByVal frm As frm申出一覧, ByVal intCol As col) As String()
        ' The result has one entry per grid row, so its length also shows how many rows the grid
        ' holds.
        Return Enumerable.Range(0, frm.elt申出.MaxRows).Select(Function(r) frm.elt申出(intCol, r).Text).ToArray
    End Function

    <Fact>
    Public Sub 範囲の申出を閲覧者ごとの行に並べ表示し直すと前の表示を残さない()
        Using frm As New frm申出一覧
            表示(frm)
            frm.txt日付開始.Text = "平成29年3月1日"
            frm.txt日付終了.Text = "平成29年3月31日"
            Assert.Empty(メッセージ応答(AddressOf frm.cmd申出表示.PerformClick))
            With frm.elt申出
                '二人目の閲覧者は一行足し、申出の列は結合して行の高さを半分にする。どの行にも申出のキーがある
                Assert.Equal({"2017/03/05", "2017/03/05", "2017/03/06"}, 列の値(frm, col.非表示_申請日))
                Assert.Equal({"1", "1", "1"}, 列の値(frm, col.非表示_申請連番))
                Assert.Equal({"閲覧　一郎", "閲覧　二郎", "研究　花子"}, 列の値(frm, col.閲覧者氏名))
                ' An application keeps a total height of 54. With two viewers it is split into two
                ' rows of 27; with one viewer it gets a single row of 54.
                Assert.Equal({27, 27, 54}, Enumerable.Range(0, .MaxRows).Select(Function(r) .Rows(r).Height))
                Assert.Equal("平成29年3月5日", .Item(col.申出日, 0).Text)
                Assert.Equal("調査会社", .Item(col.申出者, 0).Text)
                ' The representative's name and address are separated by an empty line.
                Assert.Equal("代表　太郎" & vbCrLf & vbCrLf & "本町一丁目", .Item(col.代表者, 0).Text)
                Assert.Equal("世論調査", .Item(col.利用目的, 0).Text)
            End With
            Assert.True(frm.cmd申出修正登録.Enabled)
            Assert.True(frm.cmd申出削除.Enabled)

            ' Narrowing the start to 3/6 leaves one row of height 54. This proves the earlier
            ' two-row layout and row heights were cleared, not reused.
            frm.txt日付開始.Text = "平成29年3月6日"
            Assert.Empty(メッセージ応答(AddressOf frm.cmd申出表示.PerformClick))
            Assert.Equal({"研究　花子"}, 列の値(frm, col.閲覧者氏名))
            Assert.Equal(54, frm.elt申出.Rows(0).Height)
        End Using
    End Sub

    <Fact>
    Public Sub 日付の誤りと空の範囲は伝え逆順の範囲は入れ替えて探す()
        Using frm As New frm申出一覧
            表示(frm)
            ' Month 13 fails date validation before any search runs.
            frm.txt日付開始.Text = "平成29年13月1日"
            Assert.Equal({"正しい日付を入力してください。"}, メッセージ応答(AddressOf frm.cmd申出表示.PerformClick))
            frm.txt日付開始.Text = ""
            frm.txt日付終了.Text = ""
            Assert.Equal({"閲覧する日付範囲を入力してください。"}, メッセージ応答(AddressOf frm.cmd申出表示.PerformClick))

            ' Western-style dates are also accepted. Because the start is after the end, the two
            ' are swapped, and both March applications are still found.
            frm.txt日付開始.Text = "2017/3/31"
            frm.txt日付終了.Text = "2017/3/5"
            Assert.Empty(メッセージ応答(AddressOf frm.cmd申出表示.PerformClick))
            Assert.Equal({"閲覧　一郎", "閲覧　二郎", "研究　花子"}, 列の値(frm, col.閲覧者氏名))

            frm.txt日付開始.Text = "2017/2/1"
            frm.txt日付終了.Text = "2017/2/28"
            ' An empty result clears the grid to 0 rows and disables editing, even though rows
            ' were shown before.
            Assert.Equal({"入力された日付範囲の閲覧申出情報は登録されていません。"}, メッセージ応答(AddressOf frm.cmd申出表示.PerformClick))
            Assert.Equal(0, frm.elt申出.MaxRows)
            Assert.False(frm.cmd申出修正登録.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub カレンダーは欄の日付で開き選んだ日付を和暦で欄に書く()
        Using frm As New frm申出一覧
            表示(frm)
            ' The calendar opens on the date already in the end field.
            frm.txt日付終了.Text = "平成29年3月31日"
            Dim dat開いた日付 As Date
            メッセージ応答(AddressOf frm.cmdカレンダー終了.PerformClick, 画面操作:= _
                Sub(f)
                    With DirectCast(f, frmカレンダー)
                        dat開いた日付 = .選択日付
                        ' VB date literals are month/day/year, so this is 8 March 2017, written
                        ' back into the field in Japanese era form.
                        .選択日付 = #3/8/2017#
                        .cmd選択.PerformClick()
                    End With
                End Sub)
            Assert.Equal(#3/31/2017#, dat開いた日付)
            Assert.Equal("平成29年3月8日", frm.txt日付終了.Text)
        End Using
    End Sub

End Class
