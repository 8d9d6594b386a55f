''' <summary>起動・ログイン（Sub Main が開く frmログイン）とメインメニュー（frmメインメニュー）</summary>
Public Class 起動とログインTests

    Public Sub New()
        テスト環境.準備()
    End Sub

    ''' <summary>
    ''' Sub Main と同じく ShowDialog で開き、入力のないまま、誤ったパスワード、正しいパスワードの順にログインを押します。
    ''' 最新登録日は削除されていない最後の台帳のものです。
    ''' </summary>
    <Fact>
    Public Sub ログイン画面は最新登録日を示し登録済みのユーザーを正しいパスワードでだけ通す()
        テスト環境.SQL("INSERT INTO E_SENJYO (j_renban, j_rday, j_tday, j_kbn, j_moto, j_del) VALUES (901, '20240101', '20240301', '1', '01', NULL)")
        テスト環境.SQL("INSERT INTO E_SENJYO (j_renban, j_rday, j_tday, j_kbn, j_moto, j_del) VALUES (902, '20240101', '20250301', '1', '01', '1')")
        ' The Finally block removes ledger rows 901 and 902 even when an assertion fails, so later
        ' tests never see them.
        Try
            Using frm As New frmログイン
                Dim enm結果 As DialogResult
                Dim str最新登録日 As String = ""
                Dim bln誤りで開いたまま As Boolean
                ' Only two messages are expected: an empty ID, then the wrong password. The third
                ' click, with the correct password, shows no message and ends ShowDialog with OK.
                Assert.Equal({"ユーザーIDを入力してください。", "入力されたユーザーID、パスワードのユーザーは登録されていません。"}, _
                             メッセージ応答(Sub() enm結果 = frm.ShowDialog(), 画面操作:= _
                                 Sub(f)
                                     ' The label is read before any click. Row 902 has the later
                                     ' date 20250301 but j_del '1', so 901's 20240301 is shown as
                                     ' 令和6年3月1日.
                                     str最新登録日 = frm.lbl名簿最新登録日.Text
                                     frm.cmdログイン.PerformClick()
                                     frm.txtユーザーID.Text = "user"
                                     frm.txtパスワード.Text = "admin"
                                     frm.cmdログイン.PerformClick()
                                     ' This is captured right after the rejected password, to
                                     ' prove a failed login leaves the dialog open rather than
                                     ' closing it.
                                     bln誤りで開いたまま = frm.Visible
                                     frm.txtパスワード.Text = "user"
                                     frm.cmdログイン.PerformClick()
                                 End Sub))
                Assert.Equal("令和6年3月1日", str最新登録日)
                Assert.True(bln誤りで開いたまま)
                Assert.Equal(DialogResult.OK, enm結果)
                ' After the dialog closes, the form still exposes the logged-in user's record,
                ' including its user class "1".
                Assert.Equal("user", frm.ユーザー.ユーザーID)
                Assert.Equal("1", frm.ユーザー.ユーザー区分)
            End Using
        Finally
            テスト環境.SQL("DELETE FROM E_SENJYO WHERE j_renban IN (901, 902)")
        End Try
    End Sub

    ''' <summary>
    ''' 各ボタンはその画面をモーダルで開く（開いた画面は閉じる）。外部の取込は更新できるユーザー（admin）だけが押せ、
    ''' ini [Import] のプログラムを実行して結果を伝える。プログラムがなければ実行できなかったことを伝える。
    ''' </summary>
    <Fact>
    Public Sub メインメニューの各ボタンは画面を開き外部の取込は更新できるユーザーだけが実行できる()
        ログイン("user")
        Using frm As New frmメインメニュー
            表示(frm)
            ' When logged in as "user", both external import buttons are disabled as soon as the
            ' menu is shown.
            Assert.False(frm.cmd期日前投票システム取込.Enabled)
            Assert.False(frm.cmd名簿管理システム取込.Enabled)
        End Using

        ログイン("admin")
        ' The configured import program path is saved here so it can be restored after this test
        ' points it at a missing file.
        Dim str元 As String = gobjIni情報.Import_EXE_MeiboKanri
        Using frm As New frmメインメニュー
            表示(frm)
            With frm
                ' Each tuple pairs a button with the form type it must open. The callback records
                ' the type of the modal form and closes it, so PerformClick returns before the
                ' next button.
                For Each obj As Tuple(Of Button, Type) In { _
                        Tuple.Create(.cmd申出一覧, GetType(frm申出一覧)), _
                        Tuple.Create(.cmd使用者閲覧詳細ログ, GetType(frm使用者閲覧詳細ログ)), _
                        Tuple.Create(.cmd名簿データ参照, GetType(frm名簿データ参照)), _
                        Tuple.Create(.cmd名簿データ個別更新, GetType(frm名簿データ個別更新)), _
                        Tuple.Create(.cmd名簿データ一括更新, GetType(frm名簿データ一括更新)), _
                        Tuple.Create(.cmd名簿データ削除, GetType(frm名簿データ削除)), _
                        Tuple.Create(.cmd名簿登録日変更, GetType(frm名簿登録日変更)), _
                        Tuple.Create(.cmdホストデータ取込, GetType(frmホストデータ取込)), _
                        Tuple.Create(.cmd帳票, GetType(frm帳票)), _
                        Tuple.Create(.cmd項目名登録, GetType(frm項目名登録)), _
                        Tuple.Create(.cmdレイアウト設定, GetType(frmレイアウト設定)), _
                        Tuple.Create(.cmd詳細設定, GetType(frm詳細設定)), _
                        Tuple.Create(.cmd取込設定, GetType(frm取込設定))}
                    Dim typ開いた画面 As Type = Nothing
                    メッセージ応答(AddressOf obj.Item1.PerformClick, 画面操作:= _
                        Sub(f)
                            typ開いた画面 = f.GetType
                            f.Close()
                        End Sub)
                    Assert.Equal(obj.Item2, typ開いた画面)
                Next

                Assert.True(.cmd期日前投票システム取込.Enabled AndAlso .cmd名簿管理システム取込.Enabled)
                ' The early-voting import runs the configured program and reports only its
                ' completion message.
                Assert.Equal({"期日前投票システムからの取込が終了しました。"}, メッセージ応答(AddressOf .cmd期日前投票システム取込.PerformClick))
                ' Pointing the roster-management import at a nonexistent exe makes the menu report
                ' that it could not run. Only the fixed prefix up to "(" is compared.
                gobjIni情報.Import_EXE_MeiboKanri = ".\なし.exe"
                Try
                    Assert.StartsWith("名簿管理システムの取込プログラムを実行できませんでした。" & vbCrLf & "(", _
                                      メッセージ応答(AddressOf .cmd名簿管理システム取込.PerformClick).Single)
                Finally
                    gobjIni情報.Import_EXE_MeiboKanri = str元
                End Try

                ' The exit button hides the menu, which is checked through Visible.
                .cmd終了.PerformClick()
                Assert.False(.Visible)
            End With
        End Using
    End Sub

End Class
