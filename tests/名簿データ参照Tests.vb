''' <summary>名簿データ参照（frm名簿データ参照、C選挙人台帳管理.台帳データ検索）</summary>
<Collection("台帳")>
Public Class 名簿データ参照Tests

    ''' <summary>
    ''' The fixture argument is not kept, but asking for it makes xUnit build the shared ledger
    ''' before this class runs.
    ''' </summary>
    Public Sub New(ByVal obj台帳 As 台帳フィクスチャ)
        テスト環境.準備()
        ログイン("admin")
    End Sub

    <Fact>
    Public Sub 開始行から件数分の選挙人を二行ずつ名称付きで表示する()
        Using frm As New frm名簿データ参照
            表示(frm)
            Assert.Equal(台帳フィクスチャ.名簿登録日_和暦, frm.cbo名簿登録日.Text)

            frm.txt開始行.Text = "1"
            frm.txt件数.Text = "10"
            frm.cmd表示.PerformClick()
            With frm.elt名簿
                Assert.Equal(20, .MaxRows)
                '1人目（2行）
                Assert.Equal("01-1", .Item(0, 0).Text)
                Assert.Equal("001-01", .Item(0, 1).Text)
                Assert.Equal("ｱｵｷ ﾀﾛｳ", .Item(1, 0).Text)
                Assert.Equal("青木　太郎", .Item(1, 1).Text)
                Assert.Equal("男", .Item(2, 0).Text)
                Assert.Equal("71", .Item(2, 1).Text)
                Assert.Equal("昭和28年2月15日", .Item(3, 0).Text)
                Assert.Equal("100000000001", .Item(3, 1).Text)
                Assert.Equal("世帯主", .Item(4, 1).Text)
                Assert.Equal("登録", .Item(6, 0).Text)
                '3人目は転出、4人目は１１条、6人目は死亡（異動日と事由名、属性は抹消）
                Assert.Equal("令和6年8月1日", .Item(7, 4).Text)
                Assert.Equal("県外転出", .Item(7, 5).Text)
                Assert.Equal("別県別市", .Item(8, 4).Text)
                Assert.Equal("１１条", .Item(7, 7).Text)
                Assert.Equal("令和6年6月20日", .Item(7, 10).Text)
                Assert.Equal("死亡", .Item(7, 11).Text)
                Assert.Equal("抹消", .Item(6, 10).Text)
                Assert.Equal("100000000010", .Item(3, 19).Text)
            End With

            ' Starting at elector 5 with count 10 leaves only electors 5 to 12, which is 8
            ' electors or 16 rows, with elector 12 on row 15.
            frm.txt開始行.Text = "5"
            frm.cmd表示.PerformClick()
            Assert.Equal(16, frm.elt名簿.MaxRows)
            Assert.Equal("100000000005", frm.elt名簿.Item(3, 1).Text)
            Assert.Equal("100000000012", frm.elt名簿.Item(3, 15).Text)
        End Using
    End Sub

    <Fact>
    Public Sub 開始行と件数は数字だけを受け付ける()
        Using frm As New frm名簿データ参照
            Dim lstメッセージ = メッセージ応答(
                Sub()
                    表示(frm)
                    Dim objKey As New KeyPressEventArgs("a"c)
                    呼出(frm, "txt開始行_KeyPress", frm.txt件数, objKey)
                    Assert.True(objKey.Handled)
                    objKey = New KeyPressEventArgs("7"c)
                    呼出(frm, "txt開始行_KeyPress", frm.txt件数, objKey)
                    Assert.False(objKey.Handled)

                    frm.txt件数.Text = "1x"
                    Dim objCancel As New System.ComponentModel.CancelEventArgs
                    呼出(frm, "数値フィールド_Validating", frm.txt件数, objCancel)
                    Assert.True(objCancel.Cancel)
                    '貼り付けた小数も整数でない
                    frm.txt件数.Text = "1.5"
                    objCancel = New System.ComponentModel.CancelEventArgs
                    呼出(frm, "数値フィールド_Validating", frm.txt件数, objCancel)
                    Assert.True(objCancel.Cancel)

                    frm.txt件数.Text = ""
                    frm.cmd表示.PerformClick()
                    Assert.Equal(0, frm.elt名簿.MaxRows)

                    frm.txt件数.Text = "10"
                    frm.txt開始行.Text = "13"
                    frm.cmd表示.PerformClick()
                    Assert.Equal(0, frm.elt名簿.MaxRows)
                End Sub)
            Assert.Equal({"数字を入力してください。", "数字を入力してください。",
                          "「件数」欄には表示する件数を入力してください。",
                          "指定行以降の名簿データは登録されていません。"}, lstメッセージ)
        End Using
    End Sub

End Class
