Imports System.IO
Imports NPOI.SS.UserModel

''' <summary>帳票（frm帳票 が C閲覧ログ管理 の閲覧ログから C帳票_名簿閲覧状況一覧表 / C帳票_公示用 のファイルを作る）</summary>
Public Class 帳票Tests
    Implements IDisposable

    Private mstr作成フォルダ As String = Path.Combine(Path.GetTempPath(), "帳票Tests_" & Guid.NewGuid.ToString("N")) & "/"
    Private mstr元の保存フォルダ As String

    Public Sub New()
        テスト環境.準備()
        mstr元の保存フォルダ = gobjIni情報.帳票ファイル保存フォルダ
        gobjIni情報.帳票ファイル保存フォルダ = mstr作成フォルダ
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        gobjIni情報.帳票ファイル保存フォルダ = mstr元の保存フォルダ
        If Directory.Exists(mstr作成フォルダ) Then Directory.Delete(mstr作成フォルダ, True)
    End Sub

    ''' <summary>
    ''' 2019/4/1 の申出２件: 1 は閲覧者２人が別の日に閲覧、2 は１人。3 は閲覧目的が台帳でも記号番号簿でもない。
    ''' </summary>
    Private Sub 申出登録()
        テスト環境.SQL("INSERT INTO E_SENSIN (s_sday, s_renban, s_mna, s_mokutekicd, s_mokuteki, s_hanni, s_sna) VALUES " &
                      "('20190401', 1, '株式会社テスト調査', '3', '世論調査', '第１投票区', '調査太郎'), " &
                      "('20190401', 2, '政治団体テスト', '2', '政治活動', '全域', NULL), " &
                      "('20190401', 3, '対象外', '9', '', '', NULL)")
        テスト環境.SQL("INSERT INTO E_SENSYA (s_sday, s_renban, s_erenban, s_ena, s_ead) VALUES " &
                      "('20190401', 1, 1, '閲覧一郎', '市内1'), ('20190401', 1, 2, '閲覧二郎', '市内2'), ('20190401', 2, 1, '閲覧三郎', '市内3')")
        テスト環境.SQL("INSERT INTO E_SENHAN (h_sday, h_renban, h_hannikbn, h_hannicd) VALUES ('20190401', 1, 1, '01')")
        テスト環境.SQL("INSERT INTO E_SENLOG (l_sday, l_renban, l_erenban, l_eday, l_stim, l_etim, l_ena, l_ead) VALUES " &
                      "('20190401', 1, 1, '20190410', '0900', '1000', '閲覧一郎', '市内1'), " &
                      "('20190401', 1, 2, '20190411', '0900', '1000', '閲覧二郎', '市内2'), " &
                      "('20190401', 1, 3, '20190411', '1300', '1400', '閲覧二郎', '市内2'), " &
                      "('20190401', 2, 1, '20190412', '1000', '1100', '閲覧三郎', '市内3'), " &
                      "('20190401', 3, 1, '20190412', '1000', '1100', '対象外', '')")
    End Sub

    ''' <summary>保存された .xls の先頭シートの各行（セルの文字列をタブでつなぐ。末尾の空セルは除く）</summary>
    Private Shared Function シート行(ByVal strファイル As String) As List(Of String)
        Dim col行 As New List(Of String)
        Using fs As New FileStream(strファイル, FileMode.Open, FileAccess.Read)
            Dim objSheet As ISheet = WorkbookFactory.Create(fs).GetSheetAt(0)
            Dim objFormatter As New DataFormatter
            For y As Integer = 0 To objSheet.LastRowNum
                Dim strCells As New List(Of String)
                Dim objRow As IRow = objSheet.GetRow(y)
                If objRow IsNot Nothing Then
                    For x As Integer = 0 To objRow.LastCellNum - 1
                        strCells.Add(objFormatter.FormatCellValue(objRow.GetCell(x)))
                    Next
                End If
                col行.Add(String.Join(vbTab, strCells).TrimEnd(CChar(vbTab)))
            Next
        End Using
        Return col行
    End Function

    ''' <summary>帳票を選んで、閲覧日の範囲から作る（frm帳票.帳票作成）。戻り値は件数、メッセージは strメッセージ。</summary>
    Private Function 帳票作成(ByVal bln公示用 As Boolean, ByVal str開始 As String, ByVal str終了 As String, ByVal str公示日 As String, ByRef strメッセージ As String) As Integer
        Using frm As New frm帳票
            frm.opt公示用閲覧状況一覧.Checked = bln公示用
            Dim args() As Object = {str開始, str終了, str公示日, ""}
            帳票作成 = CInt(呼出(frm, "帳票作成", args))
            strメッセージ = CStr(args(3))
        End Using
    End Function

    <Fact>
    Public Sub 名簿閲覧状況一覧は範囲の申出を閲覧日と閲覧者ごとの行で一覧にする()
        Dim strメッセージ As String = ""
        申出登録()
        Try
            Assert.Equal(2, 帳票作成(False, "2019/04/01", "2019/04/30", "", strメッセージ))
        Finally
            申出削除("20190401")
        End Try
        Dim col行 As List(Of String) = シート行(mstr作成フォルダ & "選挙人名簿閲覧状況一覧.xls")
        Assert.Equal("閲覧期間" & vbTab & "平成31年4月1日 ～ 平成31年4月30日" & vbTab & vbTab & vbTab & vbTab & "公表件数" & vbTab & "2件", col行(1))
        Assert.Equal("平成31年4月10日" & vbTab & "株式会社テスト調査" & vbTab & "調査太郎" & vbTab & "世論調査" & vbTab & "第１投票区" & vbTab & "閲覧一郎", col行(4))
        Assert.Equal("平成31年4月11日" & vbTab & vbTab & vbTab & vbTab & vbTab & "閲覧二郎", col行(5))
        Assert.Equal("平成31年4月12日" & vbTab & "政治団体テスト" & vbTab & vbTab & "政治活動" & vbTab & "全域" & vbTab & "閲覧三郎", col行(6))
        Assert.Equal(7, col行.Count)
        Assert.DoesNotContain(col行, Function(s) s.Contains("**"))
    End Sub

    <Fact>
    Public Sub 公示用閲覧状況一覧は公示日と申出ごとの閲覧日を一覧にする()
        Dim strメッセージ As String = ""
        申出登録()
        Try
            Assert.Equal(2, 帳票作成(True, "2019/04/01", "2019/04/30", "2020/05/15", strメッセージ))
        Finally
            申出削除("20190401")
        End Try
        Dim col行 As List(Of String) = シート行(mstr作成フォルダ & "公示用閲覧状況一覧.xls")
        Assert.Equal("閲覧期間" & vbTab & vbTab & "平成31年4月1日 ～ 平成31年4月30日" & vbTab & "公示日" & vbTab & "令和2年5月15日", col行(1))
        Assert.Equal("平成31年4月10日" & vbTab & vbTab & "株式会社テスト調査" & vbLf & "調査太郎" & vbTab & "世論調査" & vbTab & "第１投票区", col行(4))
        Assert.Equal("平成31年4月11日", col行(5))
        Assert.Equal("平成31年4月12日" & vbTab & vbTab & "政治団体テスト" & vbTab & "政治活動" & vbTab & "全域", col行(6))
        Assert.Equal(7, col行.Count)
        Assert.DoesNotContain(col行, Function(s) s.Contains("**"))
    End Sub

    <Fact>
    Public Sub 申出のない範囲はそう伝えてファイルを作らない()
        Dim strメッセージ As String = ""
        Assert.Equal(0, 帳票作成(False, "2019/05/01", "2019/05/31", "", strメッセージ))
        Assert.Equal("入力された日付範囲の閲覧ログは登録されていません。", strメッセージ)
        Assert.False(Directory.Exists(mstr作成フォルダ))
    End Sub

    <Fact>
    Public Sub 日付の入力を確かめ逆の範囲は入れ替える()
        Using frm As New frm帳票
            Dim args() As Object
            With frm
                .txt日付開始.Text = "2019/13/01" : .txt日付終了.Text = "2019/04/30"
                args = {"", "", ""}
                Assert.Equal("正しい日付を入力してください。", 呼出(frm, "入力チェック", args))

                .txt日付開始.Text = "" : .txt日付終了.Text = ""
                Assert.Equal("閲覧する日付範囲を入力してください。", 呼出(frm, "入力チェック", args))

                .txt日付開始.Text = "2019/04/30" : .txt日付終了.Text = "2019/04/01"
                .opt公示用閲覧状況一覧.Checked = True : .txt公示日.Text = ""
                Assert.Equal("正しい日付を入力してください。", 呼出(frm, "入力チェック", args))

                .txt公示日.Text = "2019/05/15"
                args = {"", "", ""}
                Assert.Equal("", 呼出(frm, "入力チェック", args))
                Assert.Equal({"2019/04/01", "2019/04/30", "2019/05/15"}, {args(0), args(1), args(2)})
            End With
        End Using
    End Sub

    <Fact>
    Public Sub 雛型がなければ作成の失敗を伝えファイルを作らない()
        Dim obj帳票 As New C帳票_名簿閲覧状況一覧表
        With obj帳票
            .雛型ファイルパス = mstr作成フォルダ & "なし/"
            .作成ファイルパス = Path.GetTempPath()
            Assert.False(.ファイル作成())
            Assert.StartsWith("エクセルブックのオープンで異常が発生したため処理できません。", .Message)
            Assert.False(File.Exists(.作成ファイルパス & .作成ファイル名))
        End With
    End Sub

    <Fact>
    Public Sub 印刷とプレビューはないファイルでエラー情報を返す()
        Dim objエクセル As New Cエクセルアプリ
        Assert.False(objエクセル.印刷(mstr作成フォルダ & "なし.xls"))
        Assert.NotEqual("", objエクセル.strエラー情報)
        objエクセル = New Cエクセルアプリ
        Assert.False(objエクセル.プレビュー(mstr作成フォルダ & "なし.xls"))
        Assert.NotEqual("", objエクセル.strエラー情報)
    End Sub

End Class
