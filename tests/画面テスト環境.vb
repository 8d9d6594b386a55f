''' <summary>
''' 画面のテスト用の操作。画面を開き、Private のイベント処理を呼び、開いたメッセージボックスや
''' ダイアログに決めておいた応答をします（Xvfb の上で、利用者の代わりに）。
''' </summary>
Friend Module 画面テスト環境

    ''' <summary>ログインしたことにします（admin は更新可、user は参照のみ）。</summary>
    Friend Sub ログイン(ByVal strユーザーID As String)
        Dim objユーザー管理 As New Cユーザー管理
        Assert.True(objユーザー管理.ユーザー検索(strユーザーID, strユーザーID), objユーザー管理.エラー内容)
        gobjユーザー = objユーザー管理.ユーザー(0)
    End Sub

    ''' <summary>画面を表示し、Load と Shown を済ませます。</summary>
    Friend Sub 表示(ByVal frm As Form)
        frm.Show()
        frm.Activate()
        Application.DoEvents()
    End Sub

    ''' <summary>画面の Private なメソッド（イベント処理など）を呼びます。</summary>
    Friend Function 呼出(ByVal frm As Form, ByVal strメソッド As String, ParamArray obj引数() As Object) As Object
        Dim objMethod As System.Reflection.MethodInfo = frm.GetType.GetMethod(strメソッド, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
        Assert.NotNull(objMethod)
        Return objMethod.Invoke(frm, obj引数)
    End Function

End Module

''' <summary>
''' 開いている間、メッセージボックスには 応答 の順に（尽きたら OK で）答え、その文を メッセージ に残します。
''' ほかのモーダルな画面が開いたら ダイアログ処理 に渡します。MessageBox.Show や ShowDialog の間も
''' メッセージは回るので、Windows フォームのタイマーで開いている画面を見ます。
''' </summary>
Friend Class ダイアログ応答
    Implements IDisposable

    Friend ReadOnly メッセージ As New List(Of String)
    Friend ダイアログ処理 As Action(Of Form)

    Private ReadOnly mque応答 As Queue(Of DialogResult)
    Private ReadOnly mlst処理済 As New List(Of Form)
    Private WithEvents mobjTimer As New Timer With {.Interval = 50}

    Friend Sub New(ParamArray enm応答() As DialogResult)
        mque応答 = New Queue(Of DialogResult)(enm応答)
        mobjTimer.Start()
    End Sub

    Private Sub mobjTimer_Tick(sender As Object, e As EventArgs) Handles mobjTimer.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray
            If frm.GetType.Name = "MessageBoxForm" Then
                If Not mlst処理済.Contains(frm) Then
                    mlst処理済.Add(frm)
                    Dim objText As System.Reflection.FieldInfo = frm.GetType.GetField("msgbox_text", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
                    メッセージ.Add(If(objText Is Nothing, frm.Text, CStr(objText.GetValue(frm))))
                    frm.DialogResult = If(mque応答.Count > 0, mque応答.Dequeue, DialogResult.OK)
                End If
            ElseIf frm.Modal AndAlso ダイアログ処理 IsNot Nothing AndAlso Not mlst処理済.Contains(frm) Then
                mlst処理済.Add(frm)
                ダイアログ処理(frm)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mobjTimer.Stop()
        mobjTimer.Dispose()
    End Sub

End Class
