''' <summary>
''' 一覧画面のテストの共通部: データベースを開き、ログインした利用者を決め、画面を開いて Private の処理を呼びます。
''' テストが入れた行は 後始末 に積んだ SQL で終わりに消します。
''' </summary>
Public MustInherit Class 一覧画面テスト
    Implements IDisposable

    Private ReadOnly mlst後始末 As New List(Of String)

    Protected Sub New()
        テスト環境.準備()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each strSQL As String In mlst後始末
            テスト環境.SQL(strSQL)
        Next
    End Sub

    ''' <summary>テストデータを入れ、終わりに消す SQL を覚えます。</summary>
    Protected Sub データ追加(ByVal strSQL As String, ByVal str後始末SQL As String)
        mlst後始末.Insert(0, str後始末SQL)
        テスト環境.SQL(strSQL)
    End Sub

    ''' <summary>ログインしたことにします（admin は更新可、user は参照のみ）。</summary>
    Protected Shared Sub 利用者(ByVal strユーザーID As String)
        Dim objユーザー管理 As New Cユーザー管理
        Assert.True(objユーザー管理.ユーザー検索(strユーザーID, strユーザーID), objユーザー管理.エラー内容)
        gobjユーザー = objユーザー管理.ユーザー(0)
    End Sub

    ''' <summary>画面を表示し、Load と Shown を済ませます。</summary>
    Protected Shared Sub 画面表示(ByVal frm As Windows.Forms.Form)
        frm.Show()
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>画面の Private な関数を呼びます（ByRef の引数は obj引数 に戻ります）。</summary>
    Protected Shared Function 非公開関数(ByVal frm As Windows.Forms.Form, ByVal strメソッド As String, ByVal ParamArray obj引数() As Object) As Object
        Return frm.GetType.GetMethod(strメソッド, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, obj引数)
    End Function

    ''' <summary>利用者が一覧のセル（列, 行）の値を変えたときの ValueChanged を画面に届けます。</summary>
    Protected Shared Function 値変更(ByVal intColumn As Integer, ByVal intRow As Integer) As GrapeCity.Win.ElTabelle.ValueChangedEventArgs
        Return DirectCast(Activator.CreateInstance(GetType(GrapeCity.Win.ElTabelle.ValueChangedEventArgs), _
                                                   Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, _
                                                   New Object() {New GrapeCity.Win.ElTabelle.Position(intColumn, intRow)}, Nothing),  _
                          GrapeCity.Win.ElTabelle.ValueChangedEventArgs)
    End Function

End Class
