Imports System.Reflection

''' <summary>
''' テストの共通部。Sub Main と同じく eturan.ini を読んでデータベースを開き（一度だけ）、ログインしたことにし、
''' 画面を開いて Private の処理を呼び、開いたメッセージボックスやモーダル画面に利用者の代わりに答えます（Xvfb の上で）。
''' データベースは tests/run.sh が src/db/setup.sh で作り直したものです。
''' ini の相対フォルダ（台帳ＤＢのひな型など）は start.sh と同じくプログラムのフォルダから、
''' 和暦の日付はログイン後の Sub Main と同じく ja-JP で読みます。
''' </summary>
Friend Module テスト環境

    ''' <summary>
    ''' Culture is set on every call, before the early exit, so each test thread reads era dates as
    ''' ja-JP; the ini read and database open run only while gobjDB is Nothing, so one connection is
    ''' shared by every later test in the process.
    ''' </summary>
    Friend Sub 準備()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("ja-JP")
        If gobjDB IsNot Nothing Then Exit Sub
        ' The ini's relative folders resolve against the current directory, so it is moved to the
        ' test binaries' folder before the ini is read.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        gobjIni情報 = New CIni情報
        Assert.True(gobjIni情報.取得(), gobjIni情報.エラー内容)
        gobjDB = New CDB
        With gobjDB
            .ConServer = gobjIni情報.DB_Server
            .ConDatabase = gobjIni情報.DB_Database
            .ConUserID = gobjIni情報.DB_User
            .ConPassword = gobjIni情報.DB_Password
            ' A failed open throws through Assert with CDB's own error text, so the test that
            ' triggered setup fails here.
            Assert.True(.OpenDataBase(), .エラー内容)
        End With
    End Sub

    ''' <summary>テスト用にSQLを実行します（テストデータの準備と後始末）。</summary>
    Friend Sub SQL(ByVal strSQL As String)
        ' DbExecute's Boolean result is turned into an assertion, so callers never check a return
        ' value; any failed statement fails the current test with the database's error text.
        Assert.True(gobjDB.DbExecute(strSQL), gobjDB.エラー内容)
    End Sub

    ''' <summary>申請日 strDB日付（yyyyMMdd）の閲覧申出を、閲覧者・閲覧範囲・閲覧ログとともに消します。</summary>
    Friend Sub 申出削除(ByVal strDB日付 As String)
        ' The date is spliced into the SQL text as-is, so it must be exactly the yyyyMMdd string
        ' stored in each table's date column.
        SQL("DELETE FROM E_SENLOG WHERE l_sday = '" & strDB日付 & "'")
        SQL("DELETE FROM E_SENHAN WHERE h_sday = '" & strDB日付 & "'")
        SQL("DELETE FROM E_SENSYA WHERE s_sday = '" & strDB日付 & "'")
        SQL("DELETE FROM E_SENSIN WHERE s_sday = '" & strDB日付 & "'")
    End Sub

    ''' <summary>SQL の結果の各行の列「値」を返します。</summary>
    Friend Function 値一覧(ByVal strSQL As String) As List(Of String)
        ' Each query must alias its one column as 値; rows come back in the query's own order, and
        ' an empty result gives an empty list.
        Dim lst As New List(Of String)
        Dim rs As ADODB.Recordset = Nothing
        Assert.True(gobjDB.RsSelect(strSQL, rs), gobjDB.エラー内容)
        Do Until rs.EOF
            lst.Add(CDB.NullToSpace(rs.Fields("値").Value).ToString)
            rs.MoveNext()
        Loop
        rs.Close()
        Return lst
    End Function

    ''' <summary>ログインしたことにします（admin は更新可、user は参照のみ）。</summary>
    Friend Sub ログイン(ByVal strユーザーID As String)
        ' The same string is passed as both search arguments; the first user found becomes the
        ' global gobjユーザー that the screens see.
        Dim objユーザー管理 As New Cユーザー管理
        Assert.True(objユーザー管理.ユーザー検索(strユーザーID, strユーザーID), objユーザー管理.エラー内容)
        gobjユーザー = objユーザー管理.ユーザー(0)
    End Sub

    ''' <summary>画面を表示し、Load と Shown を済ませます。</summary>
    Friend Sub 表示(ByVal frm As Form)
        ' DoEvents pumps the queued messages so the form's Load and Shown handlers have run before
        ' the test touches its controls.
        frm.Show()
        frm.Activate()
        Application.DoEvents()
    End Sub

    ''' <summary>画面の Private なメソッド（イベント処理など）を呼び、戻り値を返します（ByRef の引数は obj引数 に戻ります）。</summary>
    Friend Function 呼出(ByVal frm As Form, ByVal strメソッド As String, ParamArray obj引数() As Object) As Object
        ' Public and NonPublic together reach Private event handlers; a misspelt name fails at
        ' NotNull rather than later with a NullReferenceException.
        Dim objMethod As MethodInfo = frm.GetType.GetMethod(strメソッド, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Assert.NotNull(objMethod)
        Return objMethod.Invoke(frm, obj引数)
    End Function

    ''' <summary>
    ''' 処理 の間に開いたメッセージボックスに 応答 で答えてその本文を順に返し、ほかに開いたモーダル画面には 画面操作 を一度ずつ
    ''' 行います（画面操作の失敗はその画面を閉じ、処理が戻ってから伝えます）。MessageBox.Show や ShowDialog の間もメッセージは
    ''' 回るので、Windows フォームのタイマーで開いている画面を見ます。Mono の MessageBox は内部のフォーム MessageBoxForm で、
    ''' 本文はその非公開のフィールド msgbox_text にあります。
    ''' 画面は表示されて（Visible）から扱います: それより前（モーダルになる前）に DialogResult を入れても画面は閉じません。
    ''' メッセージボックスには閉じるまで Tick ごとに答えます。Mono のタイマーは Tick の処理中は次の Tick を起こさないので、
    ''' 画面操作は BeginInvoke で Tick が戻ってから行います（画面操作の中で開いたメッセージボックスにも答えられるように）。
    ''' </summary>
    Friend Function メッセージ応答(ByVal 処理 As Action, _
                                   Optional ByVal 応答 As DialogResult = DialogResult.OK, _
                                   Optional ByVal 画面操作 As Action(Of Form) = Nothing) As List(Of String)
        ' lst処理済 remembers forms already seen, so each message box's text is captured once and
        ' each modal gets 画面操作 once, even though the timer keeps firing.
        Dim lstメッセージ As New List(Of String)
        Dim lst処理済 As New List(Of Form)
        Dim ex画面操作 As Exception = Nothing

        ' Disposing the timer when 処理 returns stops further Ticks, so no handler runs after the
        ' result list is returned.
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, _
                Sub()
                    ' OpenForms is copied to an array first, because forms closed by the answers
                    ' below would change the collection during the loop.
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray
                        If Not frm.Visible Then Continue For
                        If frm.GetType.Name = "MessageBoxForm" Then
                            If Not lst処理済.Contains(frm) Then
                                lst処理済.Add(frm)
                                lstメッセージ.Add(CStr(frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
                            End If
                            frm.DialogResult = 応答
                        ElseIf frm.Modal AndAlso 画面操作 IsNot Nothing AndAlso Not lst処理済.Contains(frm) Then
                            lst処理済.Add(frm)
                            Dim frmモーダル As Form = frm
                            ' frmモーダル keeps the form of this pass for the queued delegate, which
                            ' runs only after this Tick returns.
                            frm.BeginInvoke(New MethodInvoker( _
                                Sub()
                                    Try
                                        画面操作(frmモーダル)
                                    Catch ex As Exception
                                        ex画面操作 = ex
                                        ' Cancel closes the modal so ShowDialog, and then 処理, can
                                        ' return; the exception waits in ex画面操作 until then.
                                        frmモーダル.DialogResult = DialogResult.Cancel
                                    End Try
                                End Sub))
                        End If
                    Next
                End Sub
            tmr.Start()
            処理()
        End Using
        If ex画面操作 IsNot Nothing Then
            ' ExceptionDispatchInfo rethrows the original exception with its original stack trace
            ' instead of wrapping it.
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex画面操作).Throw()
        End If

        ' Texts are in the order the timer first saw each box, which is the order they were shown.
        Return lstメッセージ
    End Function

End Module

''' <summary>
''' 一覧画面のテストの共通部: データベースを開きます。テストが入れた行は 後始末 に積んだ SQL で終わりに消します。
''' </summary>
Public MustInherit Class 一覧画面テスト
    Implements IDisposable

    ''' <summary>
    ''' データ追加 inserts each cleanup at index 0, so the list runs newest-first and rows are removed in
    ''' reverse order of insertion.
    ''' </summary>
    Private ReadOnly mlst後始末 As New List(Of String)

    Protected Sub New()
        テスト環境.準備()
    End Sub

    ''' <summary>
    ''' xUnit creates and disposes one instance per test, so this cleanup runs after every test;
    ''' derived classes override to restore their own state and then call this.
    ''' </summary>
    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each strSQL As String In mlst後始末
            テスト環境.SQL(strSQL)
        Next
    End Sub

    ''' <summary>テストデータを入れ、終わりに消す SQL を覚えます。</summary>
    Protected Sub データ追加(ByVal strSQL As String, ByVal str後始末SQL As String)
        ' The cleanup is queued before the insert runs, so it is still replayed in Dispose if the
        ' insert's assertion fails.
        mlst後始末.Insert(0, str後始末SQL)
        テスト環境.SQL(strSQL)
    End Sub

    ''' <summary>利用者が一覧のセル（列, 行）の値を変えたときの ValueChanged を画面に届けます。</summary>
    Protected Shared Function 値変更(ByVal intColumn As Integer, ByVal intRow As Integer) As GrapeCity.Win.ElTabelle.ValueChangedEventArgs
        ' The constructor used is non-public, so Activator is called with NonPublic binding and a
        ' Position built from column then row.
        Return DirectCast(Activator.CreateInstance(GetType(GrapeCity.Win.ElTabelle.ValueChangedEventArgs), _
                                                   BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, _
                                                   New Object() {New GrapeCity.Win.ElTabelle.Position(intColumn, intRow)}, Nothing),  _
                          GrapeCity.Win.ElTabelle.ValueChangedEventArgs)
    End Function

End Class
