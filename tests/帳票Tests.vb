Imports System.IO
Imports NPOI.SS.UserModel

''' <summary>帳票（frm帳票 が C閲覧ログ管理 の閲覧ログから C帳票_名簿閲覧状況一覧表 / C帳票_公示用 のファイルを作る）</summary>
Public Class 帳票Tests
    Implements IDisposable

    ''' <summary>
    ''' The folder path is unique for each test-class instance and ends with "/" because the tests
    ''' join file names to it with a plain &amp;. Nothing here creates the folder; the no-data test
    ''' relies on it still being absent, so only report creation makes it.
    ''' </summary>
    Private mstr作成フォルダ As String = Path.Combine(Path.GetTempPath(), "帳票Tests_" & Guid.NewGuid.ToString("N")) & "/"
    Private mstr元の保存フォルダ As String

    ''' <summary>
    ''' The constructor points the global report folder at the temporary folder, so every report
    ''' written during a test lands there. Dispose puts the original value back.
    ''' </summary>
    Public Sub New()
        テスト環境.準備()
        mstr元の保存フォルダ = gobjIni情報.帳票ファイル保存フォルダ
        gobjIni情報.帳票ファイル保存フォルダ = mstr作成フォルダ
    End Sub

    ''' <summary>
    ''' The global setting is restored first. The folder is deleted recursively, and only if some
    ''' test actually created it.
    ''' </summary>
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
        ' The returned list is indexed by sheet row number. A missing row still adds an empty
        ' string, so col行(4) is always sheet row 4, counting from zero.
        Dim col行 As New List(Of String)
        Using fs As New FileStream(strファイル, FileMode.Open, FileAccess.Read)
            Dim objSheet As ISheet = WorkbookFactory.Create(fs).GetSheetAt(0)
            Dim objFormatter As New DataFormatter
            ' LastRowNum is the zero-based index of the last row, so the loop bound is inclusive.
            For y As Integer = 0 To objSheet.LastRowNum
                Dim strCells As New List(Of String)
                Dim objRow As IRow = objSheet.GetRow(y)
                If objRow IsNot Nothing Then
                    ' LastCellNum is one past the last cell index, hence the - 1. Gaps between
                    ' cells are still visited, so an empty middle cell keeps its place as an empty
                    ' string.
                    For x As Integer = 0 To objRow.LastCellNum - 1
                        strCells.Add(objFormatter.FormatCellValue(objRow.GetCell(x)))
                    Next
                End If
                ' Only trailing tabs are trimmed. For example, a date, four empty cells and a name
                ' become "date\t\t\t\t\tname", while empty cells after the name leave no trace.
                col行.Add(String.Join(vbTab, strCells).TrimEnd(CChar(vbTab)))
            Next
        End Using
        Return col行
    End Function

    ''' <summary>帳票を選んで、閲覧日の範囲から作る（frm帳票.帳票作成）。戻り値は件数、メッセージは strメッセージ。</summary>
    Private Function 帳票作成(ByVal bln公示用 As Boolean, ByVal str開始 As String, ByVal str終了 As String, ByVal str公示日 As String, ByRef strメッセージ As String) As Integer
        ' The form is disposed after each call. Its private 帳票作成 receives the date range, the 公示日
        ' and a fourth slot; the message written into that slot is read back from args(3).
        Using frm As New frm帳票
            ' This radio button alone picks the report. False produces 選挙人名簿閲覧状況一覧.xls and True
            ' produces 公示用閲覧状況一覧.xls.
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
            ' Three applications have logs in April, but application 3 has purpose code 9, so the
            ' count is 2, matching the "2件" cell. The Finally deletes the rows even when creation
            ' throws, and the file is read only afterwards.
            Assert.Equal(2, 帳票作成(False, "2019/04/01", "2019/04/30", "", strメッセージ))
        Finally
            申出削除("20190401")
        End Try
        Dim col行 As List(Of String) = シート行(mstr作成フォルダ & "選挙人名簿閲覧状況一覧.xls")
        Assert.Equal("閲覧期間" & vbTab & "平成31年4月1日 ～ 平成31年4月30日" & vbTab & vbTab & vbTab & vbTab & "公表件数" & vbTab & "2件", col行(1))
        Assert.Equal("平成31年4月10日" & vbTab & "株式会社テスト調査" & vbTab & "調査太郎" & vbTab & "世論調査" & vbTab & "第１投票区" & vbTab & "閲覧一郎", col行(4))
        ' Application 1 has two logs by 閲覧二郎 on 4/11 (viewer serials 2 and 3), yet this is the
        ' only row for that day. Same-date logs by the same viewer therefore collapse into one
        ' row, and the repeated application columns stay blank.
        Assert.Equal("平成31年4月11日" & vbTab & vbTab & vbTab & vbTab & vbTab & "閲覧二郎", col行(5))
        ' s_sna is NULL for application 2, so the representative cell is empty and two tabs sit
        ' side by side.
        Assert.Equal("平成31年4月12日" & vbTab & "政治団体テスト" & vbTab & vbTab & "政治活動" & vbTab & "全域" & vbTab & "閲覧三郎", col行(6))
        ' The file has 7 rows: header rows 0 to 3 plus one data row each for 4/10, 4/11 and 4/12.
        Assert.Equal(7, col行.Count)
        ' Rows 0, 2 and 3 are not compared one by one; this check covers them along with every
        ' other row.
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
        ' In this layout the period starts in the third column. The 公示日 2020/05/15 appears in
        ' Japanese era form as 令和2年5月15日.
        Assert.Equal("閲覧期間" & vbTab & vbTab & "平成31年4月1日 ～ 平成31年4月30日" & vbTab & "公示日" & vbTab & "令和2年5月15日", col行(1))
        ' The applicant and the representative share one cell, separated by a line feed, which is
        ' why vbLf appears inside a tab-separated field.
        Assert.Equal("平成31年4月10日" & vbTab & vbTab & "株式会社テスト調査" & vbLf & "調査太郎" & vbTab & "世論調査" & vbTab & "第１投票区", col行(4))
        ' For a later viewing date of the same application, only the date cell is filled.
        Assert.Equal("平成31年4月11日", col行(5))
        Assert.Equal("平成31年4月12日" & vbTab & vbTab & "政治団体テスト" & vbTab & "政治活動" & vbTab & "全域", col行(6))
        Assert.Equal(7, col行.Count)
        Assert.DoesNotContain(col行, Function(s) s.Contains("**"))
    End Sub

    <Fact>
    Public Sub 申出のない範囲はそう伝えてファイルを作らない()
        Dim strメッセージ As String = ""
        ' No logs exist in May, so the result is 0. The folder check shows nothing was even
        ' created before the message was given.
        Assert.Equal(0, 帳票作成(False, "2019/05/01", "2019/05/31", "", strメッセージ))
        Assert.Equal("入力された日付範囲の閲覧ログは登録されていません。", strメッセージ)
        Assert.False(Directory.Exists(mstr作成フォルダ))
    End Sub

    ''' <summary>
    ''' 画面で閲覧日の範囲を入れ、印刷・プレビュー・保存を押す。どれも帳票ファイルを作り、印刷とプレビューは Excel
    ''' （代わりは印刷する内容を標準出力に書く）でそのファイルを開き、保存はファイル保存のダイアログで選んだ場所へ複写する。
    ''' </summary>
    <Fact>
    Public Sub 画面の印刷とプレビューは作った帳票をExcelで開き保存は選んだ場所へ複写する()
        Dim strファイル As String = mstr作成フォルダ & "選挙人名簿閲覧状況一覧.xls"
        Dim str保存先 As String = mstr作成フォルダ & "保存した一覧.xls"
        Dim objOut As TextWriter = Console.Out
        Dim sw As New StringWriter
        申出登録()
        Try
            Using frm As New frm帳票
                表示(frm)
                frm.txt日付開始.Text = "平成31年4月1日"
                frm.txt日付終了.Text = "平成31年4月30日"
                ' Output is captured only around print and preview, so anything written while
                ' saving stays out of sw.
                Console.SetOut(sw)
                Assert.Empty(メッセージ応答(AddressOf frm.cmd印刷.PerformClick))
                Assert.Empty(メッセージ応答(AddressOf frm.cmdプレビュー.PerformClick))
                Console.SetOut(objOut)
                '保存のダイアログではファイル名の欄に保存先を入れて保存を押す
                Assert.Empty(メッセージ応答(AddressOf frm.cmd保存.PerformClick, 画面操作:= _
                    Sub(f)
                        ' The save dialog's file name combo box is found by its default text, the
                        ' report file name, and is overwritten with the full destination path. The
                        ' dialog's AcceptButton is the save button.
                        f.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "選挙人名簿閲覧状況一覧.xls").Text = str保存先
                        DirectCast(f.AcceptButton, Button).PerformClick()
                    End Sub))
            End Using
        Finally
            Console.SetOut(objOut)
            申出削除("20190401")
        End Try
        ' Both CRLF and LF endings are accepted, and empty lines are dropped.
        Dim str出力() As String = sw.ToString.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        '操作・ファイル・シート名の行に続けてシートの行を書く
        Assert.Equal({"PrintOut" & vbTab & strファイル, "PrintPreview" & vbTab & strファイル}, _
                     str出力.Where(Function(s) s.StartsWith("Print")).Select(Function(s) s.Substring(0, s.LastIndexOf(vbTab))))
        ' Sheet row 4 (zero-based) is written with the prefix 5. It appears once for print and
        ' once for preview, hence 2.
        Assert.Equal(2, str出力.Count(Function(s) s.StartsWith("5" & vbTab & "平成31年4月10日" & vbTab & "株式会社テスト調査" & vbTab)))
        ' A byte-level check is not needed; equal sheet rows show that the chosen destination
        ' received the same report.
        Assert.Equal(シート行(strファイル), シート行(str保存先))
    End Sub

    <Fact>
    Public Sub 雛型はiniのExcelFolderから読みなければ作成の失敗を伝えファイルを作らない()
        ' ExcelFolder is global, so its value is kept and restored in the Finally even if an
        ' assertion fails.
        Dim str元 As String = gobjIni情報.ExcelFolder
        ' This subfolder is never created, so opening the template fails.
        gobjIni情報.ExcelFolder = mstr作成フォルダ & "雛型なし/"
        申出登録()
        Try
            Using frm As New frm帳票
                表示(frm)
                frm.txt日付開始.Text = "平成31年4月1日"
                frm.txt日付終了.Text = "平成31年4月30日"
                ' Single requires exactly one message box. Its text starts with the form's error
                ' line followed by the class's own reason.
                Assert.StartsWith("帳票ファイルの作成でエラーが発生しました。" & vbCrLf & "(エクセルブックのオープンで異常が発生したため処理できません。", _
                                  メッセージ応答(AddressOf frm.cmd印刷.PerformClick).Single)
            End Using
        Finally
            gobjIni情報.ExcelFolder = str元
            申出削除("20190401")
        End Try
        ' A failed creation must leave no partial report behind.
        Assert.False(File.Exists(mstr作成フォルダ & "選挙人名簿閲覧状況一覧.xls"))
    End Sub

    ''' <summary>画面を抑えた印刷とプレビューも、ブック全体でなく先頭のシートだけを出す。</summary>
    <Fact>
    Public Sub 画面を抑えた印刷とプレビューも先頭のシートだけを出す()
        ' The two-sheet workbook is built directly with NPOI, so this test needs no database rows.
        Dim strファイル As String = mstr作成フォルダ & "二枚.xls"
        Dim objBook As New NPOI.HSSF.UserModel.HSSFWorkbook
        objBook.CreateSheet("一枚目")
        objBook.CreateSheet("二枚目")
        ' The FileStream needs an existing folder; Dispose removes it again.
        Directory.CreateDirectory(mstr作成フォルダ)
        Using fs As New FileStream(strファイル, FileMode.Create)
            objBook.Write(fs)
        End Using
        Dim objOut As TextWriter = Console.Out
        Dim sw As New StringWriter
        Dim objエクセル As New Cエクセルアプリ
        Console.SetOut(sw)
        Try
            Assert.True(objエクセル.印刷(strファイル, True), objエクセル.strエラー情報)
            Assert.True(objエクセル.プレビュー(strファイル, True), objエクセル.strエラー情報)
        Finally
            Console.SetOut(objOut)
        End Try
        ' The whole captured output is exactly these two lines, and both name 一枚目, so 二枚目 is never
        ' printed or previewed.
        Assert.Equal({"PrintOut" & vbTab & strファイル & vbTab & "一枚目", "PrintPreview" & vbTab & strファイル & vbTab & "一枚目"}, _
                     sw.ToString.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    <Fact>
    Public Sub 印刷はないファイルでエラー情報を返す()
        Dim objエクセル As New Cエクセルアプリ
        ' The file is never created, so 印刷 returns False and fills strエラー情報 instead of throwing.
        Assert.False(objエクセル.印刷(mstr作成フォルダ & "なし.xls"))
        Assert.NotEqual("", objエクセル.strエラー情報)
    End Sub

End Class
