''' <summary>
''' 使用者閲覧詳細ログ（frm使用者閲覧詳細ログ と C閲覧ログ管理）。閲覧端末が書く閲覧ログ（E_SENLOG）と、閲覧ごとの
''' 詳細ログファイル「申請日_申請連番_閲覧連番.log」（Shift-JIS の CSV: 閲覧日, 開始時刻 HHmmss, 台帳番号, 投票区,
''' 簿冊, 頁, 行 が 4〜10 列目）を、詳細設定のログファイル出力先（SENCOM 41 の 041）に置いて読みます。
''' 申出は平成30年6月に入れ、終わったら消します。
''' </summary>
Public Class 使用者閲覧詳細ログTests
    Inherits 一覧画面テスト

    ''' <summary>
    ''' Members map in declaration order to column indexes 0 to 5 of the eltログ sheet, so reordering
    ''' them changes which cells every assertion below reads.
    ''' </summary>
    Private Enum col
        閲覧日
        閲覧申出者
        閲覧者
        閲覧時刻
        区簿冊頁
        行
    End Enum

    ''' <summary>
    ''' A GUID in the folder name gives each test instance its own folder under the temp path; only
    ''' the detail-file test creates it, and it deletes it again in its Finally block.
    ''' </summary>
    Private ReadOnly mstrログフォルダ As String = IO.Path.Combine(IO.Path.GetTempPath, "使用者閲覧詳細ログTests_" & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' Seeds one application dated 2018-06-01 with purpose code 3 and three viewings; the third
    ''' viewing is dated 2018-07-02, so it falls outside the June range that both tests search.
    ''' </summary>
    Public Sub New()
        ログイン("admin")
        申出追加("20180601", "3", "調査会社")
        閲覧追加("20180601", 1, "20180602", "閲覧　一郎")
        閲覧追加("20180601", 2, "20180603", "閲覧　二郎")
        閲覧追加("20180601", 3, "20180702", "範囲外　三郎")
    End Sub

    ''' <summary>
    ''' The application serial s_renban is fixed at 1, so only one application per date can be
    ''' added, and the paired DELETE removes every application of that date.
    ''' </summary>
    Private Sub 申出追加(ByVal str申請日 As String, ByVal str目的 As String, ByVal str申出者 As String)
        データ追加("INSERT INTO E_SENSIN (s_sday, s_renban, s_mna, s_mad, s_mokutekicd) VALUES ('" & str申請日 & "', 1, '" & str申出者 & "', '中央一丁目', '" & str目的 & "')", _
                   "DELETE FROM E_SENSIN WHERE s_sday = '" & str申請日 & "'")
    End Sub

    ''' <summary>
    ''' Every viewing hangs off application serial 1 with fixed times 0930 to 1000; the paired
    ''' DELETE is keyed by application date and viewing number, so it removes only this row.
    ''' </summary>
    Private Sub 閲覧追加(ByVal str申請日 As String, ByVal int閲覧連番 As Integer, ByVal str閲覧日 As String, ByVal str閲覧者 As String)
        データ追加("INSERT INTO E_SENLOG (l_sday, l_renban, l_erenban, l_eday, l_stim, l_etim, l_ena) VALUES ('" & _
                   str申請日 & "', 1, " & int閲覧連番 & ", '" & str閲覧日 & "', '0930', '1000', '" & str閲覧者 & "')", _
                   "DELETE FROM E_SENLOG WHERE l_sday = '" & str申請日 & "' AND l_erenban = " & int閲覧連番)
    End Sub

    <Fact>
    Public Sub 閲覧ごとに詳細ログファイルの行を並べ読めないファイルは警告に集める()
        IO.Directory.CreateDirectory(mstrログフォルダ)
        IO.File.WriteAllLines(IO.Path.Combine(mstrログフォルダ, "20180601_001_001.log"), _
                              {"20180601,1,1,20180602,093015,1,01,001,003,05", "20180601,1,1,20180602,094500,1,02,004,012,21"}, _
                              Text.Encoding.GetEncoding("shift_jis"))
        Dim obj設定 As New C詳細設定管理
        ' The current settings are read first so that the undo statement can put the original log
        ' folder back into SENCOM 41/041.
        Assert.True(obj設定.詳細設定検索(), obj設定.エラー内容)
        データ追加("UPDATE SENCOM SET c_sb1 = '" & mstrログフォルダ & "' WHERE c_hd = '50' AND c_id = '41' AND c_key = '041'", _
                   "UPDATE SENCOM SET c_sb1 = '" & obj設定.ログファイル出力先 & "' WHERE c_hd = '50' AND c_id = '41' AND c_key = '041'")
        Try
            Using frm As New frm使用者閲覧詳細ログ
                表示(frm)
                frm.txt日付開始.Text = "平成30年6月1日"
                frm.txt日付終了.Text = "平成30年6月30日"
                ' The third element starts empty and receives the collected warning text after the
                ' call, which the next assertion reads.
                Dim obj引数() As Object = {"2018/06/01", "2018/06/30", ""}
                Assert.Equal(1, 呼出(frm, "閲覧ログ表示", obj引数))
                '二つ目の閲覧のファイルはない
                Assert.StartsWith("閲覧詳細ログファイルのオープンでエラーが発生しました。", CStr(obj引数(2)))
                With frm.eltログ
                    ' Three rows: two detail lines for viewing 1 and one row for viewing 2 with
                    ' blank detail cells. The viewer name appears only on the first row of each
                    ' viewing, and viewing 3 (July) does not appear.
                    Assert.Equal(3, .MaxRows)
                    Assert.Equal("調査会社" & vbNewLine & "中央一丁目", .Item(col.閲覧申出者, 0).Text)
                    Assert.Equal({"閲覧　一郎", "", "閲覧　二郎"}, Enumerable.Range(0, 3).Select(Function(r) .Item(col.閲覧者, r).Text))
                    Assert.Equal({"09:30:15", "09:45:00", ""}, Enumerable.Range(0, 3).Select(Function(r) .Item(col.閲覧時刻, r).Text))
                    Assert.Equal({"01-001-003", "02-004-012", ""}, Enumerable.Range(0, 3).Select(Function(r) .Item(col.区簿冊頁, r).Text))
                    Assert.Equal({"05", "21", ""}, Enumerable.Range(0, 3).Select(Function(r) .Item(col.行, r).Text))
                End With
            End Using
        Finally
            ' Recursive delete in Finally removes the folder and its log file even when an
            ' assertion above fails.
            IO.Directory.Delete(mstrログフォルダ, True)
        End Try
    End Sub

    <Fact>
    Public Sub 閲覧ログは台帳か記号番号簿の目的の申出だけで詳細ログはどの目的も範囲内の閲覧で出す()
        '目的コード 9 は閲覧目的の一覧にない
        申出追加("20180605", "9", "目的なしの会")
        閲覧追加("20180605", 1, "20180606", "目的　なし")
        ' In the default mode, the application with purpose code 9 is left out, so only 調査会社 is
        ' listed; its 閲覧者情報 holds viewings 1 and 2 but not the July one.
        Dim obj管理 As New C閲覧ログ管理
        With obj管理
            Assert.True(.閲覧ログ検索("2018/06/01", "2018/06/30"), .エラー内容)
            Assert.Equal({"調査会社"}, Enumerable.Range(0, .閲覧ログ件数).Select(Function(i) obj管理(i).申出者氏名))
            Assert.Equal({"閲覧　一郎", "閲覧　二郎"}, obj管理(0).閲覧者情報.Select(Function(o) o.閲覧者氏名))

            ' Switching to the detail mode and searching again lists the purpose-9 application as
            ' well, after the 2018-06-01 one.
            .処理モード = C閲覧ログ管理.処理モードenum.閲覧詳細ログ
            Assert.True(.閲覧ログ検索("2018/06/01", "2018/06/30"), .エラー内容)
            Assert.Equal({"調査会社", "目的なしの会"}, Enumerable.Range(0, .閲覧ログ件数).Select(Function(i) obj管理(i).申出者氏名))
        End With
    End Sub

End Class
