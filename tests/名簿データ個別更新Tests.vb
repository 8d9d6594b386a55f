''' <summary>個別変更（frm名簿データ個別更新、C選挙人台帳管理 の複数条件検索・更新・補正登録・削除）</summary>
<Collection("台帳")>
Public Class 名簿データ個別更新Tests

    ''' <summary>
    ''' Shared ledger from the collection; every test that writes to it restores the changed fields
    ''' or deletes the added row.
    ''' </summary>
    Private ReadOnly mobj台帳 As 台帳フィクスチャ

    Public Sub New(ByVal obj台帳 As 台帳フィクスチャ)
        テスト環境.準備()
        ログイン("admin")
        mobj台帳 = obj台帳
    End Sub

    Private Sub 個人番号で照合(ByVal frm As frm名簿データ個別更新, ByVal str個人番号 As String)
        frm.txt個人番号.Text = str個人番号
        frm.cmd照合.PerformClick()
    End Sub

    ''' <summary>
    ''' Sets the text and calls the named private Validating handler directly, as if focus had left
    ''' the control; the CancelEventArgs passed here is never read.
    ''' </summary>
    Private Sub 離れる(ByVal frm As frm名簿データ個別更新, ByVal strハンドラ As String, ByVal ctl As Control, ByVal strText As String)
        ctl.Text = strText
        呼出(frm, strハンドラ, ctl, New System.ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' Uses GetItemText so that each item reads as the combo shows it, such as "01：第１投票区", with the
    ''' leading blank entry included.
    ''' </summary>
    Private Function 項目(ByVal cbo As ComboBox) As String()
        Return cbo.Items.Cast(Of Object).Select(Function(o) cbo.GetItemText(o)).ToArray
    End Function

    <Fact>
    Public Sub 開くと最新の名簿のコード一覧と桁数を読む()
        Using frm As New frm名簿データ個別更新
            表示(frm)
            Assert.Equal(台帳フィクスチャ.名簿登録日_和暦, frm.cbo名簿登録日.Text)
            Assert.Equal({"", "01：第１投票区", "02：第２投票区", "03：第３投票区"}, 項目(frm.cbo投票区))
            Assert.Equal({"", "12：県外転出", "13：県内転出"}, 項目(frm.cbo転出異動事由))
            Assert.Equal({"", "21：１１条"}, 項目(frm.cbo選管異動事由１))
            Assert.Equal({"", "41：死亡", "42：職権消除"}, 項目(frm.cbo住基異動事由))
            Assert.Equal(1, frm.txt簿冊.MaxLength)
            Assert.Equal(3, frm.txt頁.MaxLength)
            Assert.Equal(2, frm.txt行.MaxLength)
            Assert.Equal(12, frm.txt個人番号.MaxLength)
            Assert.Equal(10, frm.txt現住所番地.MaxLength)
            Assert.True(frm.cmd照合.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub 名前で照合し複数なら名簿データ参照で選んだ一人を表示する()
        Using frm As New frm名簿データ個別更新
            Dim int選択肢 As Integer = 0
            Dim lstメッセージ = メッセージ応答(
                Sub()
                    表示(frm)
                    frm.txt氏名カナ.Text = "ｻｲﾄｳ"
                    frm.cmd照合.PerformClick()
                End Sub, 画面操作:=
                Sub(f)
                    Dim frm参照 As frm名簿データ参照 = DirectCast(f, frm名簿データ参照)
                    ' The reference sheet uses two rows per elector, so 4 rows \ 2 gives 2
                    ' candidates; the active row 3 is the second row of the second candidate,
                    ' elector 12.
                    int選択肢 = frm参照.elt名簿.MaxRows \ 2
                    frm参照.elt名簿.ActivePosition = New GrapeCity.Win.ElTabelle.Position(1, 3)
                    frm参照.cmd選択.PerformClick()
                End Sub)

            Assert.Equal(2, int選択肢)
            Assert.Equal("100000000012", frm.txt個人番号.Text)
            Assert.Equal("斉藤　奈々", frm.txt氏名漢字.Text)
            Assert.Equal("02：第２投票区", frm.cbo投票区.Text)
            ' Elector 12 is even-numbered, so the fixture gave it 続柄 02 and sex 2.
            Assert.Equal("02：妻", frm.cbo続柄.Text)
            Assert.True(frm.opt性別_女.Checked)
            Assert.Equal("更新", frm.lbl処理モード.Text)
            Assert.Equal("再照合", frm.cmd照合.Text)
            Assert.True(frm.cmd更新.Enabled)
            Assert.Empty(lstメッセージ)
        End Using
    End Sub

    <Fact>
    Public Sub 条件を重ねて照合すると一人に絞れ性別だけでは照合しない()
        Using frm As New frm名簿データ個別更新
            Dim lstメッセージ = メッセージ応答(
                Sub()
                    表示(frm)
                    frm.opt性別_女.Checked = True
                    frm.cmd照合.PerformClick()
                    Assert.Equal("照合", frm.cmd照合.Text)

                    離れる(frm, "cbo_Validating", frm.cbo投票区, "02")
                    frm.txt氏名漢字.Text = "斉藤"
                    離れる(frm, "txt日付_Validating", frm.txt生年月日, "19860415")
                    frm.cmd照合.PerformClick()
                    Assert.Equal("100000000012", frm.txt個人番号.Text)
                End Sub)
            Assert.Equal({"簿冊、性別以外にも照合条件を入力してください。"}, lstメッセージ)
        End Using
    End Sub

    <Fact>
    Public Sub 住所を変えて更新すると照合し直したときに変更が見え他の項目は変わらない()
        ' A snapshot taken before the update, used to show that fields not on the screen's path
        ' are unchanged.
        Dim st元 As C選挙人台帳管理.st選挙人台帳 = mobj台帳.台帳の選挙人("100000000003").Value
        Try
            Using frm As New frm名簿データ個別更新
                Dim lstメッセージ = メッセージ応答(
                    Sub()
                        表示(frm)
                        個人番号で照合(frm, "100000000003")
                        Assert.Equal("1：登録", frm.cbo選挙人属性.Text)
                        離れる(frm, "txt全角項目_Validating", frm.txt現住所２, "3番地の2")
                        frm.cmd更新.PerformClick()

                        ' 照合 is pressed twice, the first time on the 再照合 caption left by the
                        ' earlier match; the refreshed address is read after the second press.
                        frm.cmd照合.PerformClick()
                        frm.cmd照合.PerformClick()
                        Assert.Equal("３番地の２", frm.txt現住所２.Text)
                    End Sub)
                Assert.Equal({"この名簿を更新します。よろしいですか？", "名簿を更新しました。"}, lstメッセージ)
            End Using

            Dim st後 As C選挙人台帳管理.st選挙人台帳 = mobj台帳.台帳の選挙人("100000000003").Value
            Assert.Equal("３番地の２", st後.現住所２)
            Assert.Equal(st元.生年月日, st後.生年月日)
            Assert.Equal(st元.転出異動日, st後.転出異動日)
            Assert.Equal(st元.転出異動事由, st後.転出異動事由)
            Assert.Equal(st元.異動先住所１, st後.異動先住所１)
            Assert.Equal(st元.属性, st後.属性)
            Assert.Equal(st元.町丁字コード, st後.町丁字コード)
        Finally
            ' Puts the fixture's half-width "3番地" back for elector 3, keyed by 個人番号.
            Dim st戻し As New C選挙人台帳管理.st選挙人台帳
            st戻し.個人番号 = "100000000003"
            st戻し.現住所２ = "3番地"
            Dim obj台帳管理 As New C選挙人台帳管理
            Assert.True(obj台帳管理.選挙人台帳更新(mobj台帳.台帳ＤＢ番号, st戻し), obj台帳管理.エラー内容)
        End Try
    End Sub

    ''' <summary>
    ''' 町丁目の一覧に無い町丁字コード（009）の名簿は、町丁目を空にして更新しても元の町丁字コードのまま。
    ''' </summary>
    <Fact>
    Public Sub 一覧に無い町丁目は空にして更新しても元の町丁字コードを保つ()
        ' The returned DB name is prefixed directly to E_SENDAI to address the fixture's elector
        ' table; code 009 is not in the 町丁目 list.
        Dim str台帳 As String = New C選挙人台帳管理().台帳ＤＢ名(mobj台帳.台帳ＤＢ番号)
        テスト環境.SQL("UPDATE " & str台帳 & "E_SENDAI SET d_maticd = '009' WHERE d_kojin = '100000000008'")
        Try
            Using frm As New frm名簿データ個別更新
                Dim lstメッセージ = メッセージ応答(
                    Sub()
                        表示(frm)
                        個人番号で照合(frm, "100000000008")
                        離れる(frm, "cbo_Validating", frm.cbo町丁目, "")
                        frm.cmd更新.PerformClick()
                    End Sub)
                Assert.Equal({"この名簿を更新します。よろしいですか？", "名簿を更新しました。"}, lstメッセージ)
            End Using
            ' Clearing the combo for a code not in the list must keep the stored 009.
            Assert.Equal("009", mobj台帳.台帳の選挙人("100000000008").Value.町丁字コード)
        Finally
            テスト環境.SQL("UPDATE " & str台帳 & "E_SENDAI SET d_maticd = '001' WHERE d_kojin = '100000000008'")
        End Try
    End Sub

    <Fact>
    Public Sub 該当がなければ補正登録で加えCtrlを押したまま削除で消せる()
        Using frm As New frm名簿データ個別更新
            Dim lstメッセージ = メッセージ応答(
                Sub()
                    表示(frm)
                    個人番号で照合(frm, "200000000009")
                    Assert.Equal("補正登録", frm.lbl処理モード.Text)
                    Assert.Equal("登録", frm.cmd更新.Text)

                    離れる(frm, "cbo_Validating", frm.cbo投票区, "2")
                    離れる(frm, "txt_Validating", frm.txt簿冊, "1")
                    離れる(frm, "txt_Validating", frm.txt頁, "9")
                    離れる(frm, "txt_Validating", frm.txt行, "1")
                    frm.txt氏名カナ.Text = "ﾎｾｲ ｲﾁﾛｳ"
                    離れる(frm, "txt全角項目_Validating", frm.txt氏名漢字, "補正　一郎")
                    離れる(frm, "txt日付_Validating", frm.txt生年月日, "20000401")
                    frm.opt性別_男.Checked = True
                    frm.cmd更新.PerformClick()

                    Dim st登録 As C選挙人台帳管理.st選挙人台帳 = mobj台帳.台帳の選挙人("200000000009").Value
                    Assert.Equal({"02", "1", "009", "01"}, {st登録.投票区, st登録.簿冊番号, st登録.頁番号, st登録.行番号})
                    Assert.Equal("20000401", st登録.生年月日)
                    Assert.Equal("20240901", st登録.台帳基準日)
                    Assert.True(st登録.Is補正登録)
                    Assert.Equal("更新", frm.cmd更新.Text)

                    呼出(frm, "frm名簿データ個別更新_KeyDown", frm, New KeyEventArgs(Keys.ControlKey))
                    Assert.True(frm.cmd削除.Visible)
                    Assert.False(frm.cmd更新.Visible)
                    frm.cmd削除.PerformClick()
                    呼出(frm, "frm名簿データ個別更新_KeyUp", frm, New KeyEventArgs(Keys.ControlKey))
                    Assert.True(frm.cmd更新.Visible)

                    Assert.Null(mobj台帳.台帳の選挙人("200000000009"))
                End Sub)
            Assert.Equal({"指定の個人番号の名簿データは登録されていません。指定の個人番号で補正登録を行いますか？",
                          "この名簿に登録します。よろしいですか？", "名簿を登録しました。",
                          "この名簿を削除します。よろしいですか？", "名簿を削除しました。"}, lstメッセージ)
        End Using
    End Sub

    <Fact>
    Public Sub 補正登録は必須項目と簿冊頁行の重なりを調べて登録しない()
        Using frm As New frm名簿データ個別更新
            Dim lstメッセージ = メッセージ応答(
                Sub()
                    表示(frm)
                    個人番号で照合(frm, "200000000008")
                    離れる(frm, "cbo_Validating", frm.cbo投票区, "01")
                    離れる(frm, "txt_Validating", frm.txt簿冊, "1")
                    離れる(frm, "txt_Validating", frm.txt頁, "1")
                    離れる(frm, "txt_Validating", frm.txt行, "2")
                    離れる(frm, "txt日付_Validating", frm.txt転出異動日, "20240101")
                    frm.cmd更新.PerformClick()

                    Assert.Null(mobj台帳.台帳の選挙人("200000000008"))
                End Sub)
            ' Two messages: the 補正登録 offer, then one message listing every failed check with a
            ' CRLF after each line.
            Assert.Equal(2, lstメッセージ.Count)
            Assert.Equal("入力された簿冊・頁・行の名簿が登録済みです。" & vbCrLf &
                         "カナ氏名を入力してください。" & vbCrLf &
                         "漢字氏名を入力してください。" & vbCrLf &
                         "生年月日を入力してください。" & vbCrLf &
                         "性別を入力してください。" & vbCrLf &
                         "転出異動事由を登録する場合は異動事由も入力してください。" & vbCrLf, lstメッセージ(1))
            Assert.Equal(Color.Pink, frm.txt頁.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub 入力欄は離れるときに和暦と年齢_全角_半角_桁そろえに直し数字欄は数字だけ()
        Using frm As New frm名簿データ個別更新
            Dim lstメッセージ = メッセージ応答(
                Sub()
                    表示(frm)
                    個人番号で照合(frm, "100000000001")

                    離れる(frm, "txt日付_Validating", frm.txt生年月日, "3580315")
                    Assert.StartsWith("昭和", frm.txt生年月日.Text)
                    Assert.Equal(#3/15/1983#, CDate(frm.txt生年月日.Text))
                    Assert.Equal("41 歳", frm.lbl年齢.Text)
                    離れる(frm, "txt全角項目_Validating", frm.txt氏名漢字, "ﾃｽﾄ abc")
                    Assert.Equal("テスト　ａｂｃ", frm.txt氏名漢字.Text)
                    離れる(frm, "txt半角数字項目_Validating", frm.txt現住所郵便番号１, "１２３")
                    Assert.Equal("123", frm.txt現住所郵便番号１.Text)
                    離れる(frm, "txt_Validating", frm.txt頁, "7")
                    Assert.Equal("007", frm.txt頁.Text)
                    離れる(frm, "txt_Validating", frm.txt個人番号, "5")
                    Assert.Equal("000000000005", frm.txt個人番号.Text)
                    離れる(frm, "cbo_Validating", frm.cbo続柄, "4")
                    Assert.Equal("04：子", frm.cbo続柄.Text)

                    ' "1x" in a numeric field sets Cancel and raises the only message of this
                    ' test; the KeyPress handler separately rejects the non-digit key.
                    Dim objCancel As New System.ComponentModel.CancelEventArgs
                    frm.txt行.Text = "1x"
                    呼出(frm, "txt_Validating", frm.txt行, objCancel)
                    Assert.True(objCancel.Cancel)
                    Dim objKey As New KeyPressEventArgs("x"c)
                    呼出(frm, "txt数値欄_KeyPress", frm.txt行, objKey)
                    Assert.True(objKey.Handled)

                    呼出(frm, "lbl性別_Click", frm.lbl性別, EventArgs.Empty)
                    Assert.False(frm.opt性別_男.Checked OrElse frm.opt性別_女.Checked)
                End Sub)
            Assert.Equal({"数字を入力してください。"}, lstメッセージ)
        End Using
    End Sub

    <Fact>
    Public Sub 参照だけの利用者は更新も補正登録もできない()
        ログイン("user")
        Using frm As New frm名簿データ個別更新
            Dim lstメッセージ = メッセージ応答(
                Sub()
                    表示(frm)
                    個人番号で照合(frm, "100000000001")
                    Assert.Equal("参照", frm.lbl処理モード.Text)
                    Assert.False(frm.cmd更新.Enabled)

                    frm.cmd照合.PerformClick()
                    frm.cmd条件クリア.PerformClick()
                    個人番号で照合(frm, "200000000007")
                    Assert.Equal("照合", frm.cmd照合.Text)
                End Sub)
            Assert.Equal({"指定条件に該当する名簿データは登録されていません。"}, lstメッセージ)
        End Using
    End Sub

End Class
