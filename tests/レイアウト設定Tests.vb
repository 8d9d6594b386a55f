''' <summary>
''' レイアウト設定（frmレイアウト設定 と Cレイアウト管理）。seed.sql の E_SENLAY（投票区 021 は表示桁 1・表示行 1、
''' 簿冊番号 022 は表示桁 2・表示行 1）を変え、終わったら元のレイアウトを登録し直します。
''' </summary>
Public Class レイアウト設定Tests
    Inherits 一覧画面テスト

    ''' <summary>
    ''' Column indexes in elt設定 used by these tests; the other columns are not touched.
    ''' </summary>
    Private Enum col
        項目CD = 0
        表示列 = 3
        表示行 = 4
        枠の幅 = 5
        フォントサイズ = 7
        フォント名 = 9
    End Enum

    ''' <summary>
    ''' Snapshot taken in the constructor before any test changes the layout; Dispose registers it
    ''' again.
    ''' </summary>
    Private ReadOnly mobj元のレイアウト() As Cレイアウト管理.stレイアウト

    Public Sub New()
        ログイン("admin")
        mobj元のレイアウト = 登録済のレイアウト()
    End Sub

    ''' <summary>
    ''' 初期設定 runs before レイアウト登録, then the base class replays any queued cleanup SQL.
    ''' </summary>
    Public Overrides Sub Dispose()
        Dim obj管理 As New Cレイアウト管理
        Assert.True(obj管理.初期設定(), obj管理.エラー内容)
        Assert.True(obj管理.レイアウト登録(mobj元のレイアウト), obj管理.エラー内容)
        MyBase.Dispose()
    End Sub

    Private Shared Function 登録済のレイアウト() As Cレイアウト管理.stレイアウト()
        Dim obj管理 As New Cレイアウト管理
        Assert.True(obj管理.レイアウト検索(), obj管理.エラー内容)
        ' Each entry is copied through the manager's default indexer into an array, so the
        ' snapshot outlives this manager object.
        Return Enumerable.Range(0, obj管理.レイアウト件数).Select(Function(i) obj管理(i)).ToArray
    End Function

    Private Shared Function 行(ByVal frm As frmレイアウト設定, ByVal str項目CD As String) As Integer
        ' Returns the first row whose 項目CD text matches; First throws if the code is not in the
        ' grid.
        Return Enumerable.Range(0, frm.elt設定.MaxRows).First(Function(r) frm.elt設定(col.項目CD, r).Text = str項目CD)
    End Function

    ''' <summary>利用者が一覧の（列, 行）に入力したことにします。</summary>
    Private Shared Sub 入力(ByVal frm As frmレイアウト設定, ByVal intCol As col, ByVal intRow As Integer, ByVal strValue As String)
        ' The value is set first and the Private handler called afterwards, the same order as a
        ' user's edit.
        frm.elt設定(intCol, intRow).Value = strValue
        呼出(frm, "elt設定_ValueChanged", frm.elt設定, 値変更(intCol, intRow))
    End Sub

    <Fact>
    Public Sub 初期設定を読み直してもレイアウトは残りセンタリングの一覧は重ならない()
        Dim obj管理 As New Cレイアウト管理
        Assert.True(obj管理.初期設定(), obj管理.エラー内容)
        Dim intセンタリング件数 As Integer = obj管理.センタリングデータ件数
        Assert.True(obj管理.レイアウト検索(), obj管理.エラー内容)
        Dim intレイアウト件数 As Integer = obj管理.レイアウト件数
        ' A second 初期設定 must neither duplicate the centering list nor drop the layouts loaded by
        ' レイアウト検索.
        Assert.True(obj管理.初期設定(), obj管理.エラー内容)
        Assert.Equal(intセンタリング件数, obj管理.センタリングデータ件数)
        Assert.Equal(intレイアウト件数, obj管理.レイアウト件数)
    End Sub

    <Fact>
    Public Sub 変えた枠の幅は同じ表示桁の行に広がり登録して開き直すと見える()
        Using frm As New frmレイアウト設定
            表示(frm)
            Assert.True(frm.cmd登録.Enabled)
            入力(frm, col.枠の幅, 行(frm, "021"), "77")
            ' The first box is the confirmation, answered OK, and the second reports the result.
            Assert.Equal({"レイアウト設定データの登録を行います。よろしいですか？", "レイアウトデータを登録しました。"}, _
                         メッセージ応答(AddressOf frm.cmd登録.PerformClick))
        End Using
        Using frm As New frmレイアウト設定
            表示(frm)
            For intRow As Integer = 0 To frm.elt設定.MaxRows - 1
                Dim str項目CD As String = frm.elt設定(col.項目CD, intRow).Text
                Dim str元 As String = mobj元のレイアウト.First(Function(o) o.項目CD = str項目CD).枠の幅
                ' After reopening, every row in display column "1" shows 77 and all other rows
                ' keep their original width.
                Assert.Equal(If(frm.elt設定(col.表示列, intRow).Text = "1", "77", str元), frm.elt設定(col.枠の幅, intRow).Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub 同じ表示桁と表示行の項目や空いた欄があれば登録しない()
        Using frm As New frmレイアウト設定
            表示(frm)
            '簿冊番号を投票区と同じ表示桁にすると、枠の幅はその桁の行のものになる
            Dim int簿冊 As Integer = 行(frm, "022")
            入力(frm, col.表示列, int簿冊, "1")
            ' Moving 022 into display column 1 copies that column's width from row 021.
            Assert.Equal(frm.elt設定(col.枠の幅, 行(frm, "021")).Text, frm.elt設定(col.枠の幅, int簿冊).Text)
            Assert.Equal({"「表示桁」が同一の項目があるため登録できません。"}, メッセージ応答(AddressOf frm.cmd登録.PerformClick))

            入力(frm, col.表示列, int簿冊, "2")
            frm.elt設定(col.フォント名, int簿冊).Value = ""
            Assert.Equal({"未入力の欄があるため登録できません。"}, メッセージ応答(AddressOf frm.cmd登録.PerformClick))
        End Using
        ' Neither attempt was saved: 022 is still in display column 2 in the database.
        Assert.Equal("2", 登録済のレイアウト().First(Function(o) o.項目CD = "022").表示列)
    End Sub

    <Fact>
    Public Sub フォントサイズには数字と小数点一つだけを入力できる()
        Using frm As New frmレイアウト設定
            表示(frm)
            ' The grid's first child control is the DataGridView that hosts the cell editor.
            Dim dgv As DataGridView = DirectCast(frm.elt設定.Controls(0), DataGridView)
            ' WndProc is protected, so reflection feeds raw character messages through the
            ' editor's own key filtering, as typed keys would.
            Dim objWndProc As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Dim キー入力 = Function(ByVal intCol As Integer) As String
                frm.elt設定.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intCol, 行(frm, "021"))
                Assert.True(dgv.BeginEdit(True))
                Dim txt As Control = dgv.EditingControl
                txt.Text = ""
                ' "1a0.5.x": the letters are dropped and only the first dot is kept, giving
                ' "10.5"; the integer column drops both dots, giving "105".
                For Each chr As Char In "1a0.5.x"
                    objWndProc.Invoke(txt, {Message.Create(txt.Handle, &H102, New IntPtr(AscW(chr)), IntPtr.Zero)})    'WM_CHAR
                Next
                Dim strText As String = txt.Text
                ' CancelEdit throws away the typed text, so the row keeps its stored value for the
                ' next call.
                dgv.CancelEdit()
                dgv.EndEdit()
                Return strText
            End Function
            Assert.Equal("10.5", キー入力(col.フォントサイズ))
            '整数の列（表示行）は小数点を受け付けない
            Assert.Equal("105", キー入力(col.表示行))
        End Using
    End Sub

End Class
