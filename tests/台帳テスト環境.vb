''' <summary>
''' テスト用の台帳ＤＢ。プログラムの登録処理と同じく、選挙人を一人ずつ 選挙人台帳登録 で取込の一時置き場へ入れ、
''' 台帳ＤＢ登録 で新しい台帳ＤＢ（ひな型から復元）へ写します。テストが終わると台帳ＤＢと登録状況を消します。
''' 同じコレクションのテストクラスは同じ台帳を使います（選挙人を書き換えたテストは元に戻します）。
''' </summary>
Public Class 台帳フィクスチャ
    Implements IDisposable

    ''' <summary>
    ''' The slash form feeds the registration status and the lookup of the new ledger number; the 和暦
    ''' form is what the screens are expected to show in their date combos.
    ''' </summary>
    Friend Const 名簿登録日 As String = "2024/09/02"
    Friend Const 名簿登録日_和暦 As String = "令和6年9月2日"
    ''' <summary>
    ''' Must stay at 12 or below, because 選挙人 indexes its two twelve-name arrays with the number
    ''' minus one.
    ''' </summary>
    Friend Const 選挙人数 As Integer = 12

    ''' <summary>
    ''' Set once in the constructor from the lookup by registration date; Dispose and the tests in
    ''' the collection use it to reach the same ledger DB.
    ''' </summary>
    Friend ReadOnly 台帳ＤＢ番号 As Integer

    Public Sub New()
        テスト環境.準備()

        Dim obj台帳管理 As New C選挙人台帳管理
        Dim bln論理エラー As Boolean
        ' Electors 1 to 12 go into the staging area one at a time; any failure stops the fixture
        ' with the manager's error text.
        For int番号 As Integer = 1 To 選挙人数
            Assert.True(obj台帳管理.選挙人台帳登録(選挙人(int番号), False, bln論理エラー), obj台帳管理.エラー内容)
        Next

        Dim st状況 As New C選挙人台帳管理.st名簿登録状況
        With st状況
            .名簿登録日 = 名簿登録日
            .登録区分 = C選挙人台帳管理.登録区分_定時登録
            .取り込み元 = C選挙人台帳管理.取り込み元_ホスト
        End With
        ' Copies the staged electors into a new ledger DB, recorded as a regular registration from
        ' the host with the fixed registration date.
        Assert.True(obj台帳管理.台帳ＤＢ登録(False, False, st状況), obj台帳管理.エラー内容)

        Dim str番号 As String = ""
        ' The lookup returns the ledger number as a string, which is converted once and kept.
        Assert.True(obj台帳管理.名簿登録日指定台帳ＤＢ番号取得(名簿登録日, str番号), obj台帳管理.エラー内容)
        台帳ＤＢ番号 = CInt(str番号)
    End Sub

    ''' <summary>
    ''' 番号 n（1～12）の選挙人。投票区 01 と 02、頁 001～002、性別・属性・続柄・異動事由はいろいろ。
    ''' 個人番号は "1000000000nn"、投票区・簿冊・頁・行の順が番号の順です。11 と 12 は同じ姓（ｻｲﾄｳ、斉藤）。
    ''' </summary>
    Friend Shared Function 選挙人(ByVal int番号 As Integer) As C選挙人台帳管理.st選挙人台帳
        ' Worked example for number 7: 個人番号 100000000007, 投票区 01 (7 ≤ 8), page 002 (only 6 to 8
        ' use 002), 性別 1 (odd), birth 1950+21=1971 with month (7 Mod 9)+1=8, so 19710815; 町丁字 00 &
        ' (7 Mod 4)+1 = 004; household S & (8\2) = S004.
        Dim obj As New C選挙人台帳管理.st選挙人台帳
        Dim strカナ() As String = {"ｱｵｷ ﾀﾛｳ", "ｲﾄｳ ﾊﾅｺ", "ｳｴﾀﾞ ｼﾞﾛｳ", "ｴﾝﾄﾞｳ ﾐｷ", "ｵｵﾀ ｻﾌﾞﾛｳ", "ｶﾄｳ ﾕｳｺ",
                                  "ｷﾑﾗ ｹﾝ", "ｸﾄﾞｳ ｱｲ", "ｹﾝﾓﾁ ﾏｺﾄ", "ｺﾊﾞﾔｼ ｴﾐ", "ｻｲﾄｳ ﾘｮｳ", "ｻｲﾄｳ ﾅﾅ"}
        Dim str漢字() As String = {"青木　太郎", "伊藤　花子", "上田　次郎", "遠藤　美紀", "太田　三郎", "加藤　優子",
                                   "木村　健", "工藤　愛", "剣持　誠", "小林　恵美", "斉藤　亮", "斉藤　奈々"}
        With obj
            .個人番号 = "1000000000" & int番号.ToString("00")
            .投票区 = If(int番号 <= 8, "01", "02")
            .簿冊番号 = "1"
            .頁番号 = If(int番号 <= 5 OrElse int番号 >= 9, "001", "002")
            .行番号 = int番号.ToString("00")
            .性別 = If(int番号 Mod 2 = 1, "1", "2")
            .カナ氏名 = strカナ(int番号 - 1)
            .漢字氏名 = str漢字(int番号 - 1)
            ' (n Mod 9)+1 is always 1 to 9, so prefixing "0" always gives a two-digit month;
            ' number 1 gives 19530215.
            .生年月日 = (1950 + int番号 * 3).ToString & "0" & ((int番号 Mod 9) + 1).ToString & "15"
            .町丁字コード = "00" & ((int番号 Mod 4) + 1).ToString
            .現住所郵便番号 = "1000001"
            .現住所１ = "サンプル市本町一丁目"
            .現住所２ = int番号.ToString & "番地"
            .世帯コード = "S" & ((int番号 + 1) \ 2).ToString("000")
            .続柄コード = If(int番号 Mod 2 = 1, "01", "02")
            .属性 = "1"
            .ＤＶフラグ = "0"
            ' Only numbers 3, 4 and 6 get a movement; all the others keep the base values set
            ' above.
            Select Case int番号
                Case 3
                    '県外転出
                    .転出異動事由 = "12"
                    .転出異動日 = "20240801"
                    .異動先住所１ = "別県別市"
                    .異動先住所２ = "三丁目"
                Case 4
                    '１１条（選管異動事由１）
                    .Is１１条 = True
                    .選管異動日１ = "20240710"
                Case 6
                    '死亡（住基異動事由）
                    .住基異動事由 = "41"
                    .住基異動日 = "20240620"
                    .属性 = "3"
            End Select
        End With
        Return obj
    End Function

    ''' <summary>台帳の選挙人を個人番号で読みます（無ければ Nothing）。</summary>
    Friend Function 台帳の選挙人(ByVal str個人番号 As String) As C選挙人台帳管理.st選挙人台帳?
        Dim obj台帳管理 As New C選挙人台帳管理
        Dim st選挙人 As New C選挙人台帳管理.st選挙人台帳
        ' Only 個人番号 is set as a search key before the multi-condition search against the fixture's
        ' ledger DB.
        st選挙人.デフォルト未設定 = True
        st選挙人.個人番号 = str個人番号
        Assert.True(obj台帳管理.台帳データ検索_複数条件(台帳ＤＢ番号, st選挙人), obj台帳管理.エラー内容)
        ' A True result from 台帳検索データ取得 is taken as no matching row, and the method returns
        ' Nothing; the tests use this to check that a record was deleted or never added.
        If obj台帳管理.台帳検索データ取得(st選挙人) Then Return Nothing
        Return st選挙人
    End Function

    ''' <summary>
    ''' Drops the ledger DB first and then its registration status row, both keyed by the number
    ''' found in the constructor.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim obj台帳管理 As New C選挙人台帳管理
        Assert.True(obj台帳管理.登録済台帳ＤＢ削除(台帳ＤＢ番号.ToString), obj台帳管理.エラー内容)
        テスト環境.SQL("DELETE FROM E_SENJYO WHERE j_renban = " & 台帳ＤＢ番号.ToString)
    End Sub

End Class

''' <summary>
''' Every class marked &lt;Collection("台帳")&gt; shares one 台帳フィクスチャ, which xUnit builds before the
''' first of them and disposes after the last; tests in one collection do not run in parallel.
''' </summary>
<CollectionDefinition("台帳")>
Public Class 台帳コレクション
    Implements ICollectionFixture(Of 台帳フィクスチャ)
End Class
