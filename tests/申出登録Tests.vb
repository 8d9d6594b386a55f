''' <summary>
''' 閲覧申出の登録画面（frm申出登録）と表示範囲選択画面（frm表示範囲選択）。新規と削除は閲覧申出一覧（frm申出一覧）から開きます。
''' 申出はテストごとに別の申請日で作り、終わったら消します。
''' 台帳ＤＢがないときの投票区・町丁目は主データベースの SENCOM（seed.sql）のものです。
''' </summary>
Public Class 申出登録Tests
    Inherits 一覧画面テスト

    ''' <summary>
    ''' Holds the application date used by the current test; an empty value means there is nothing
    ''' to delete. Dispose converts it, for example "1999/01/04" to "19990104", to match the stored
    ''' s_sday format.
    ''' </summary>
    Private mstr申請日 As String = ""

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        ' Deleting by date removes every application on that day, including a copy registered with
        ' serial 2.
        If mstr申請日 <> "" Then 申出削除(CDate(mstr申請日).ToString("yyyyMMdd"))
    End Sub

    ''' <summary>申請日 str申請日 に、閲覧者一人・投票区 01 の申出をクラスで登録します。</summary>
    Private Function 申出作成(ByVal str申請日 As String) As C閲覧申出管理.st閲覧申出
        ' mstr申請日 is set before registering, so cleanup still runs when the registration assertion
        ' below fails.
        Dim obj As New C閲覧申出管理.st閲覧申出
        mstr申請日 = str申請日
        With obj
            .申請日 = str申請日
            .申出者氏名 = "申出　太郎"
            .閲覧目的CD = "3"
            .閲覧事項利用目的 = "学術調査"
            .閲覧者 = {New C閲覧申出管理.st申出閲覧者 With {.閲覧者氏名 = "閲覧　一郎", .閲覧者住所 = "本町一丁目"}}
            .閲覧範囲_投票区 = {New C閲覧申出管理.st閲覧範囲 With {.閲覧範囲CD = "01"}}
            ' An empty town list, not Nothing, so only one voting district is registered.
            .閲覧範囲_町丁目 = {}
        End With
        Dim obj管理 As New C閲覧申出管理
        ' On failure, エラー内容 becomes the assertion message.
        Assert.True(obj管理.閲覧申出登録(True, obj, Nothing), obj管理.エラー内容)
        Return obj
    End Function

    Private Function 申出検索(ByVal str申請日 As String) As C閲覧申出管理
        Dim obj管理 As New C閲覧申出管理
        ' The start and end are the same day, so exactly the applications registered on that date
        ' are returned.
        Assert.True(obj管理.閲覧申出検索(str申請日, str申請日, "", True), obj管理.エラー内容)
        Return obj管理
    End Function

    Private Function 件数(ByVal strテーブル As String, ByVal str条件 As String) As Integer
        ' The count is aliased 値, the same column name the other 値一覧 queries here use, and the
        ' first value is read.
        Return CInt(値一覧("SELECT COUNT(*) AS 値 FROM " & strテーブル & " WHERE " & str条件)(0))
    End Function

    ''' <summary>
    ''' Every mode except 新規 opens an existing application by date and serial, so obj申出 must be
    ''' passed for those modes.
    ''' </summary>
    Private Function 登録画面(ByVal enmモード As frm申出登録.処理モードenum, Optional ByVal obj申出 As C閲覧申出管理.st閲覧申出 = Nothing) As frm申出登録
        Dim frm As New frm申出登録
        frm.処理モード = enmモード
        If enmモード <> frm申出登録.処理モードenum.新規 Then
            frm.表示対象申請日 = obj申出.申請日
            frm.表示対象申請連番 = obj申出.申請連番
        End If
        表示(frm)
        Return frm
    End Function

    ''' <summary>更新できる利用者で閲覧申出一覧を開き、申請日 mstr申請日 の申出を表示します（最初の申出を選んだまま）。</summary>
    Private Function 申出一覧表示() As frm申出一覧
        ログイン("admin")
        ' Both dates are set to mstr申請日, which uses the yyyy/MM/dd form the date fields accept.
        ' The first matching application stays selected for 新規 and 削除.
        Dim frm As New frm申出一覧
        表示(frm)
        frm.txt日付開始.Text = mstr申請日
        frm.txt日付終了.Text = mstr申請日
        メッセージ応答(AddressOf frm.cmd申出表示.PerformClick)
        Return frm
    End Function

    ''' <summary>表示範囲選択画面の範囲名のセル（先頭の列の intRow 行目）をクリックします。</summary>
    Private Sub 範囲クリック(ByVal frm As frm表示範囲選択, ByVal intRow As Integer)
        ' The click handler is invoked directly with Nothing arguments, so it must work from
        ' ActivePosition, which is set first to column 0 and row intRow.
        frm.elt表示範囲.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, intRow)
        呼出(frm, "elt表示範囲_CellClick", Nothing, Nothing)
    End Sub

    <Fact>
    Public Sub 新規登録した申出は閲覧者二人と選んだ投票区二つごと読み戻せる()
        ' The date is set before the list opens, so the search and the Dispose cleanup both use
        ' 1999/01/04.
        mstr申請日 = "1999/01/04"
        Using frm一覧 As frm申出一覧 = 申出一覧表示()
            ' The callback runs for every dialog that opens: first the registration form, then the
            ' range form that its 投票区選択 button opens. The two are told apart by type.
            Assert.Equal({"閲覧申出データを登録しました。"}, メッセージ応答(AddressOf frm一覧.cmd申出新規登録.PerformClick, 画面操作:= _
                Sub(f)
                    If TypeOf f Is frm表示範囲選択 Then
                        '投票区は表示範囲選択画面で第１・第２投票区を選ぶ
                        Dim frm範囲 As frm表示範囲選択 = DirectCast(f, frm表示範囲選択)
                        Assert.Equal("投票区", frm範囲.lbl選択種別.Text)
                        範囲クリック(frm範囲, 0)
                        範囲クリック(frm範囲, 1)
                        frm範囲.cmd選択終了.PerformClick()
                        Return
                    End If
                    Dim frm As frm申出登録 = DirectCast(f, frm申出登録)
                    With frm
                        .txt申請日.Text = "平成11年1月4日"
                        .txt申出者氏名.Text = "山田　一郎"
                        .txt申出者電話番号.Text = "03-1234-5678"
                        .cbo閲覧目的.SelectedValue = "3"
                        .cbo閲覧方法.SelectedValue = "01"
                        .txt閲覧事項利用目的.Text = "世論調査"
                        .txt責任者氏名.Text = "責任　花子"
                        '閲覧者は最後の行に入力すると次の行が足される
                        .elt閲覧者(0, 0).Value = "佐藤　花子"
                        呼出(frm, "elt閲覧者_ValueChanged", .elt閲覧者, 値変更(0, 0))
                        .elt閲覧者(1, 0).Value = "港区二丁目"
                        呼出(frm, "elt閲覧者_ValueChanged", .elt閲覧者, 値変更(1, 0))
                        .elt閲覧者(0, 1).Value = "鈴木　次郎"
                        呼出(frm, "elt閲覧者_ValueChanged", .elt閲覧者, 値変更(0, 1))
                        Assert.Equal(3, .elt閲覧者.MaxRows)
                        .cmd投票区選択.PerformClick()
                        ' The two selected districts come back as their names joined by 、.
                        Assert.Equal("第１投票区、第２投票区", .txt閲覧範囲_投票区.Text)
                        .cmd登録.PerformClick()
                    End With
                End Sub))
            '登録すると一覧を表示し直す
            Assert.Equal({"佐藤　花子", "鈴木　次郎"}, {frm一覧.elt申出(7, 0).Text, frm一覧.elt申出(7, 1).Text})
        End Using

        With 申出検索(mstr申請日)
            Assert.Equal(1, .閲覧申出件数)
            With .閲覧申出(0)
                Assert.Equal("1", .申請連番)
                Assert.Equal("山田　一郎", .申出者氏名)
                Assert.Equal("03-1234-5678", .申出者電話番号)
                Assert.Equal("3", .閲覧目的CD)
                Assert.Equal("01", .閲覧方法CD)
                Assert.Equal("世論調査", .閲覧事項利用目的)
                Assert.Equal("責任　花子", .責任者氏名)
                Assert.Equal({"1:佐藤　花子:港区二丁目", "2:鈴木　次郎:"}, .閲覧者.Select(Function(o) o.閲覧者連番 & ":" & o.閲覧者氏名 & ":" & o.閲覧者住所))
                Assert.Equal({"01", "02"}, .閲覧範囲_投票区.Select(Function(o) o.閲覧範囲CD))
                Assert.Empty(.閲覧範囲_町丁目)
            End With
        End With
    End Sub

    ''' <summary>
    ''' 表示範囲選択画面を閉じたあとでも、閲覧者のセルのクリック（マウスのボタンを押して離すメッセージ）で一覧にフォーカスが移り、
    ''' キー入力が一覧に届く。
    ''' </summary>
    <Fact>
    Public Sub 表示範囲選択を閉じたあと閲覧者のセルをクリックすると一覧に入力できる()
        Dim frm As frm申出登録 = 登録画面(frm申出登録.処理モードenum.新規)
        メッセージ応答(AddressOf frm.cmd投票区選択.PerformClick, 画面操作:=Sub(f) DirectCast(f, frm表示範囲選択).cmd戻る.PerformClick())
        ' Messages go to the grid's first child control, the one that receives clicks.
        Dim dgv As Control = frm.elt閲覧者.Controls(0)
        ' WndProc is protected, so reflection delivers the raw messages as if Windows had sent
        ' them.
        Dim objWndProc As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        For Each intMsg As Integer In {&H201, &H202}    'WM_LBUTTONDOWN, WM_LBUTTONUP（先頭の行の住所のセル）
            ' The button-down message carries wParam 1, the standard left-button flag, and the
            ' button-up message carries 0.
            objWndProc.Invoke(dgv, {Message.Create(dgv.Handle, intMsg, New IntPtr(If(intMsg = &H201, 1, 0)), New IntPtr(&H1E0190))})
        Next
        Assert.True(frm.elt閲覧者.ContainsFocus)
        ' This form is not in a Using block, so it is closed explicitly.
        frm.Close()
    End Sub

    <Fact>
    Public Sub 申請日が正しい日付でなければ何も登録しない()
        ' The date is set so Dispose would clean up if anything were registered by mistake.
        mstr申請日 = "1999/01/05"
        Dim frm As frm申出登録 = 登録画面(frm申出登録.処理モードenum.新規)
        ' 30 February does not exist, so validation rejects the date.
        frm.txt申請日.Text = "令和8年2月30日"
        frm.txt申出者氏名.Text = "山田　一郎"

        Assert.Equal({"正しい日付を入力してください。"}, メッセージ応答(AddressOf frm.cmd登録.PerformClick))
        Assert.False(frm.処理実行)
        ' The check is by applicant name, because no valid date was ever stored.
        Assert.Equal(0, 件数("E_SENSIN", "s_mna = '山田　一郎'"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub 複写は同じ内容を新しい連番で登録する()
        Dim obj元 As C閲覧申出管理.st閲覧申出 = 申出作成("1999/01/06")
        Dim frm As frm申出登録 = 登録画面(frm申出登録.処理モードenum.複写, obj元)
        '複写の申請日は今日になるので、元と同じ日に戻す
        Assert.Equal("", frm.lbl申請連番.Text)
        frm.txt申請日.Text = "1999/01/06"
        メッセージ応答(AddressOf frm.cmd登録.PerformClick)
        Assert.True(frm.処理実行)

        With 申出検索("1999/01/06")
            ' The copy is given the next free serial on the same date: the original keeps 1 and
            ' the copy gets 2.
            Assert.Equal({"1", "2"}, Enumerable.Range(0, .閲覧申出件数).Select(Function(i) .閲覧申出(i).申請連番))
            With .閲覧申出(1)
                Assert.Equal("学術調査", .閲覧事項利用目的)
                Assert.Equal("閲覧　一郎", .閲覧者.Single.閲覧者氏名)
                Assert.Equal("01", .閲覧範囲_投票区.Single.閲覧範囲CD)
            End With
        End With
    End Sub

    <Fact>
    Public Sub 更新は同じ連番のまま内容を置き換える()
        Dim obj元 As C閲覧申出管理.st閲覧申出 = 申出作成("1999/01/07")
        Dim frm As frm申出登録 = 登録画面(frm申出登録.処理モードenum.更新, obj元)
        ' Update mode shows the existing serial and the saved district by name.
        Assert.Equal("1", frm.lbl申請連番.Text)
        Assert.Equal("第１投票区", frm.txt閲覧範囲_投票区.Text)
        frm.cbo閲覧目的.SelectedValue = "1"
        frm.txt閲覧事項利用目的.Text = "登録の確認"
        メッセージ応答(AddressOf frm.cmd登録.PerformClick)
        Assert.True(frm.処理実行)

        With 申出検索("1999/01/07")
            Assert.Equal(1, .閲覧申出件数)
            Assert.Equal("1", .閲覧申出(0).申請連番)
            Assert.Equal("1", .閲覧申出(0).閲覧目的CD)
            Assert.Equal("登録の確認", .閲覧申出(0).閲覧事項利用目的)
            Assert.Equal("01", .閲覧申出(0).閲覧範囲_投票区.Single.閲覧範囲CD)
        End With
    End Sub

    <Fact>
    Public Sub 閲覧済の申出の更新は閲覧者の追加だけで閲覧ログを残す()
        Dim obj元 As C閲覧申出管理.st閲覧申出 = 申出作成("1999/01/08")
        テスト環境.SQL("INSERT INTO E_SENLOG (l_sday, l_renban, l_erenban, l_eday, l_ena) VALUES ('19990108', 1, 1, '19990110', '閲覧　一郎')")
        テスト環境.SQL("INSERT INTO E_SENLOG (l_sday, l_renban, l_erenban, l_eday, l_ena) VALUES ('19990108', 1, 2, '19990111', '閲覧　一郎')")

        Dim frm As frm申出登録 = 登録画面(frm申出登録.処理モードenum.更新, obj元)
        With frm
            ' Once viewed, the application fields are locked. Existing viewer row 0 is locked,
            ' while the empty row 1 stays open for a new viewer.
            Assert.True(.txt申出者氏名.ReadOnly)
            Assert.False(.cbo閲覧目的.Enabled)
            Assert.True(.elt閲覧者(0, 0).Lock)
            Assert.False(.elt閲覧者(0, 1).Lock)
            .elt閲覧者(0, 1).Value = "追加　三郎"
            メッセージ応答(AddressOf .cmd登録.PerformClick)
            Assert.True(.処理実行)
        End With

        With 申出検索("1999/01/08")
            Assert.Equal("1", .閲覧申出(0).申請連番)
            Assert.Equal({"閲覧　一郎", "追加　三郎"}, .閲覧申出(0).閲覧者.Select(Function(o) o.閲覧者氏名))
        End With
        ' Both log rows survive the update.
        Assert.Equal(2, 件数("E_SENLOG", "l_sday = '19990108' AND l_renban = 1"))
    End Sub

    <Fact>
    Public Sub 参照では何も変えられない()
        Dim obj元 As C閲覧申出管理.st閲覧申出 = 申出作成("1999/01/09")
        Dim frm As frm申出登録 = 登録画面(frm申出登録.処理モードenum.参照, obj元)
        With frm
            Assert.Equal("申出　太郎", .txt申出者氏名.Text)
            Assert.True(.txt申請日.ReadOnly)
            Assert.True(.txt備考.ReadOnly)
            Assert.False(.cbo閲覧方法.Enabled)
            ' In 参照 mode the whole viewer grid is read-only, not just single cells.
            Assert.Equal(GrapeCity.Win.ElTabelle.EditType.ReadOnly, .elt閲覧者.EditType)
            Assert.False(.cmd登録.Visible)

            '表示範囲選択画面も選べない
            メッセージ応答(AddressOf .cmd投票区選択.PerformClick, 画面操作:= _
                Sub(f)
                    Dim frm範囲 As frm表示範囲選択 = DirectCast(f, frm表示範囲選択)
                    ' The range form opened from 参照 cannot confirm a selection and is not marked
                    ' 閲覧済.
                    Assert.False(frm範囲.cmd選択終了.Enabled)
                    Assert.False(frm範囲.閲覧済)
                    frm範囲.cmd戻る.PerformClick()
                End Sub)
            .Close()
        End With
    End Sub

    <Fact>
    Public Sub 削除は確認のうえ申出と閲覧者と範囲と閲覧ログを消す()
        申出作成("1999/01/12")
        テスト環境.SQL("INSERT INTO E_SENLOG (l_sday, l_renban, l_erenban, l_eday) VALUES ('19990112', 1, 1, '19990113')")
        ' The list opens with the 1999/01/12 application selected, so 削除 targets it.
        Using frm一覧 As frm申出一覧 = 申出一覧表示()
            '確認で取り消すと何も消さない（画面は戻るで閉じる）
            Assert.Equal({"この閲覧申出を削除します。よろしいですか？"}, メッセージ応答(AddressOf frm一覧.cmd申出削除.PerformClick, DialogResult.Cancel, _
                Sub(f)
                    DirectCast(f, frm申出登録).cmd登録.PerformClick()
                    DirectCast(f, frm申出登録).cmd戻る.PerformClick()
                End Sub))
            Assert.Equal(1, 申出検索("1999/01/12").閲覧申出件数)

            '削除すると一覧を表示し直す
            Assert.Equal({"この閲覧申出を削除します。よろしいですか？", "閲覧申出データを削除しました。", "入力された日付範囲の閲覧申出情報は登録されていません。"}, _
                         メッセージ応答(AddressOf frm一覧.cmd申出削除.PerformClick, 画面操作:= Sub(f) DirectCast(f, frm申出登録).cmd登録.PerformClick()))
        End Using
        ' The application, its viewers, its ranges and its logs must all be gone; a zero sum
        ' proves each count is zero.
        Assert.Equal(0, 件数("E_SENSIN", "s_sday = '19990112'") + 件数("E_SENSYA", "s_sday = '19990112'") _
                      + 件数("E_SENHAN", "h_sday = '19990112'") + 件数("E_SENLOG", "l_sday = '19990112'"))
    End Sub

    <Fact>
    Public Sub 表示範囲選択は選ばれた範囲を返し閲覧済なら確認のうえ選び直せる()
        Dim frm As New frm表示範囲選択
        With frm
            .閲覧範囲選択区分 = C閲覧申出管理.閲覧範囲選択区分_町丁目
            ' Code 002 is preselected. It shows as "1" in column 2 of row 1, the second town.
            .閲覧範囲情報 = {New C閲覧申出管理.st閲覧範囲 With {.閲覧範囲CD = "002"}}
            .入力可 = True
            表示(frm)
            Assert.Equal("町丁目", .lbl選択種別.Text)
            Assert.Equal(4, .elt表示範囲.MaxRows)
            Assert.Equal("1", .elt表示範囲(2, 1).Text)

            範囲クリック(frm, 0)
            範囲クリック(frm, 1)
            .cmd選択終了.PerformClick()
            Assert.Equal({"001:本町一丁目"}, .閲覧範囲情報.Select(Function(o) o.閲覧範囲CD & ":" & o.閲覧範囲名))
            .Close()
        End With

        frm = New frm表示範囲選択
        With frm
            .閲覧範囲選択区分 = C閲覧申出管理.閲覧範囲選択区分_投票区
            .閲覧範囲情報 = {}
            .入力可 = False
            .閲覧済 = True
            表示(frm)
            範囲クリック(frm, 2)
            Assert.False(.cmd選択終了.Enabled)

            ' The Ctrl key asks for confirmation. After confirming, selection is allowed, and row
            ' 2 returns code 03.
            Assert.Equal({"既に閲覧を行っている内容ですが、表示範囲を修正更新されますか？"}, _
                         メッセージ応答(Sub() 呼出(frm, "frm表示範囲選択_KeyDown", frm, New KeyEventArgs(Keys.ControlKey))))
            Assert.True(.cmd選択終了.Enabled)
            範囲クリック(frm, 2)
            .cmd選択終了.PerformClick()
            Assert.Equal({"03"}, .閲覧範囲情報.Select(Function(o) o.閲覧範囲CD))
            .Close()
        End With
    End Sub

End Class
