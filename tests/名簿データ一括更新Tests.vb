''' <summary>11条・ＤＶ等 一括更新（frm名簿データ一括更新、C選挙人台帳管理 の個人番号指定・種別指定の検索と更新）</summary>
<Collection("台帳")>
Public Class 名簿データ一括更新Tests

    ''' <summary>
    ''' Shared ledger; tests that change an elector must restore it, because later classes in the
    ''' collection read the same rows.
    ''' </summary>
    Private ReadOnly mobj台帳 As 台帳フィクスチャ

    Public Sub New(ByVal obj台帳 As 台帳フィクスチャ)
        テスト環境.準備()
        ログイン("admin")
        mobj台帳 = obj台帳
    End Sub

    ''' <summary>クリップボードの個人番号を一覧の先頭から貼り付けて照合します。</summary>
    Private Sub 貼り付けて照合(ByVal frm As frm名簿データ一括更新, ByVal str個人番号 As String)
        ' The active cell is set to Position(1, 0) before pasting, so the pasted lines fill the
        ' sheet from the first row down, one number per row, and 照合 then checks each row.
        Clipboard.SetText(str個人番号)
        frm.elt名簿.ActivePosition = New GrapeCity.Win.ElTabelle.Position(1, 0)
        frm.cmd貼り付け.PerformClick()
        frm.cmd照合.PerformClick()
    End Sub

    <Fact>
    Public Sub 貼り付けた個人番号を照合し登録済の行はロックして非合致の行に印を付ける()
        Using frm As New frm名簿データ一括更新
            表示(frm)
            貼り付けて照合(frm, "100000000002" & vbLf & "９９９" & vbLf)
            With frm.elt名簿
                Assert.Equal("1", .Item(0, 0).Text)
                Assert.True(.Item(1, 0).Lock)
                Assert.Equal("伊藤　花子", .Item(5, 0).Text)
                Assert.Equal("女", .Item(7, 0).Text)
                Assert.Equal(#3/15/1956#, CDate(.Item(8, 0).Text))
                Assert.Equal("999", .Item(1, 1).Text)
                Assert.Equal("", .Item(0, 1).Text)
                Assert.False(.Item(1, 1).Lock)
                Assert.Equal(Color.Pink, .Item(1, 1).BackColor)
            End With
            ' The unmatched count is shown in full-width digits.
            Assert.Equal("非合致 １ 件", frm.lbl非合致.Text)
            Assert.True(frm.cmd更新.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub 設定した１１条とＤＶは設定済検索で見つかる()
        ' Created outside Try so that the Finally block can use it to restore elector 7.
        Dim obj台帳管理 As New C選挙人台帳管理
        Try
            Using frm As New frm名簿データ一括更新
                ' メッセージ応答 runs the action and returns the message box texts it raised, in order;
                ' the list is compared after the screen work is done.
                Dim lstメッセージ = メッセージ応答(
                    Sub()
                        表示(frm)
                        '１１条（選管異動日１）
                        貼り付けて照合(frm, "100000000007")
                        ' Column 2 is the 11条 check and column 3 its date; setting both and
                        ' updating stores the 11条 mark for elector 7.
                        frm.elt名簿.Item(2, 0).Value = 1
                        frm.elt名簿.Item(3, 0).Value = "令和6年8月20日"
                        frm.cmd更新.PerformClick()
                        frm.cmd検索.PerformClick()
                        ' 検索 lists the electors that already carry the mark: elector 4 from the
                        ' fixture (dated 2024-07-10) and elector 7 just updated.
                        Assert.Equal({"100000000004", "100000000007"}, 一覧の個人番号(frm))
                        Assert.Equal(#8/20/2024#, CDate(frm.elt名簿.Item(3, 行(frm, "100000000007")).Text))
                        Assert.Equal(#7/10/2024#, CDate(frm.elt名簿.Item(3, 行(frm, "100000000004")).Text))

                        'ＤＶ
                        frm.optＤＶ.Checked = True
                        ' Switching to ＤＶ hides the date column 3 and shows the ＤＶ column 4.
                        Assert.True(frm.elt名簿.Columns(3).Hidden)
                        Assert.False(frm.elt名簿.Columns(4).Hidden)
                        貼り付けて照合(frm, "100000000007")
                        frm.elt名簿.Item(4, 0).Value = 1
                        frm.cmd更新.PerformClick()
                        frm.cmd検索.PerformClick()
                        Assert.Equal({"100000000007"}, 一覧の個人番号(frm))
                    End Sub)
                ' Each update raises a confirmation with checked and unchecked counts and then a
                ' done message; three clear prompts appear, one after each search and one between
                ' the first search and the second update.
                Assert.Equal(New String() {
                    "更新を行います。よろしいですか？" & vbCrLf & vbCrLf & "      チェック件数： １件" & vbCrLf & "   未チェック件数： ０件",
                    "更新しました。",
                    "一覧に表示されている内容はクリアされます。よろしいですか？",
                    "一覧に表示されている内容はクリアされます。よろしいですか？",
                    "更新を行います。よろしいですか？" & vbCrLf & vbCrLf & "      チェック件数： １件" & vbCrLf & "   未チェック件数： ０件",
                    "更新しました。",
                    "一覧に表示されている内容はクリアされます。よろしいですか？"}, lstメッセージ)
            End Using

            Dim st選挙人 As C選挙人台帳管理.st選挙人台帳? = mobj台帳.台帳の選挙人("100000000007")
            Assert.True(st選挙人.HasValue)
            ' On the ledger, 11条 is stored as 選管異動事由１ "21" with date 20240820, and ＤＶ as flag "1".
            Assert.Equal("21", st選挙人.Value.選管異動事由１)
            Assert.Equal("20240820", st選挙人.Value.選管異動日１)
            Assert.Equal("1", st選挙人.Value.ＤＶフラグ)
        Finally
            ' Puts elector 7 back to no 11条, no date and no ＤＶ, so the other tests in the
            ' collection see the fixture values.
            Dim st元 As New C選挙人台帳管理.st選挙人台帳
            With st元
                .個人番号 = "100000000007"
                .Is１１条 = False
                .選管異動日１ = ""
                .IsＤＶ = False
            End With
            Assert.True(obj台帳管理.選挙人台帳更新(mobj台帳.台帳ＤＢ番号, st元), obj台帳管理.エラー内容)
        End Try
    End Sub

    ''' <summary>
    ''' Returns -1 when the number is not in the sheet; callers pass the result straight on as a row
    ''' index.
    ''' </summary>
    Private Function 行(ByVal frm As frm名簿データ一括更新, ByVal str個人番号 As String) As Integer
        For intRow As Integer = 0 To frm.elt名簿.MaxRows - 1
            If frm.elt名簿.Item(1, intRow).Text = str個人番号 Then Return intRow
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Only rows whose check cell is "1" are collected, and the list is sorted so the assertion
    ''' does not depend on grid order.
    ''' </summary>
    Private Function 一覧の個人番号(ByVal frm As frm名簿データ一括更新) As String()
        Dim lst As New List(Of String)
        For intRow As Integer = 0 To frm.elt名簿.MaxRows - 1
            If frm.elt名簿.Item(0, intRow).Text = "1" Then
                lst.Add(frm.elt名簿.Item(1, intRow).Text)
            End If
        Next
        lst.Sort()
        Return lst.ToArray
    End Function

    <Fact>
    Public Sub 重複した個人番号と不正な日付は照合も更新もしない()
        Using frm As New frm名簿データ一括更新
            Dim lstメッセージ = メッセージ応答(
                Sub()
                    表示(frm)
                    貼り付けて照合(frm, "100000000008" & vbCrLf & "100000000008")
                    Assert.Equal("", frm.elt名簿.Item(0, 0).Text)
                    Assert.Equal(Color.Pink, frm.elt名簿.Item(1, 1).BackColor)

                    frm.elt名簿.Item(1, 1).Value = ""
                    frm.cmd照合.PerformClick()
                    frm.elt名簿.Item(2, 0).Value = 1
                    frm.elt名簿.Item(3, 0).Value = "8月32日"
                    frm.cmd更新.PerformClick()
                    Assert.Equal(Color.Pink, frm.elt名簿.Item(3, 0).BackColor)
                End Sub)
            Assert.Equal({"同一の個人番号が複数の行に入力されています。",
                          "日付が不正な欄があるため更新できません。"}, lstメッセージ)
        End Using
    End Sub

    <Fact>
    Public Sub 選んだセルをタブ区切りでコピーし見出しのクリックで並べ替える()
        Using frm As New frm名簿データ一括更新
            表示(frm)
            貼り付けて照合(frm, "100000000012" & vbCrLf & "100000000001" & vbCrLf & "100000000005")

            '見出しのクリックでその列（カナ氏名）の順に並べる
            Dim objClick As GrapeCity.Win.ElTabelle.ClickEventArgs = DirectCast(Activator.CreateInstance(GetType(GrapeCity.Win.ElTabelle.ClickEventArgs),
                Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Object() {6}, Nothing), GrapeCity.Win.ElTabelle.ClickEventArgs)
            呼出(frm, "elt名簿_ColumnHeaders_HeadersClick", frm.elt名簿, objClick)
            Assert.Equal({"100000000001", "100000000005", "100000000012"},
                         {frm.elt名簿.Item(1, 0).Text, frm.elt名簿.Item(1, 1).Text, frm.elt名簿.Item(1, 2).Text})

            'コピー（１１条の列は値のまま、非表示の列は出さない）
            Dim dgv As DataGridView = DirectCast(frm.elt名簿.Controls(0), DataGridView)
            dgv.ClearSelection()
            For Each intCol As Integer In {1, 2, 3, 5}
                dgv(intCol, 0).Selected = True
                dgv(intCol, 1).Selected = True
            Next
            frm.cmdコピー.PerformClick()
            ' Each row becomes one tab-separated line ending in CRLF; the 11条 check comes out as
            ' its value 0, and the empty date column as an empty field.
            Assert.Equal("100000000001" & vbTab & "0" & vbTab & vbTab & "青木　太郎" & vbCrLf &
                         "100000000005" & vbTab & "0" & vbTab & vbTab & "太田　三郎" & vbCrLf, Clipboard.GetText)
        End Using
    End Sub

End Class
