''' <summary>
''' 画面のテスト用: 処理の間に開いたメッセージボックスの本文を集めて 応答 で閉じ、
''' ほかに開いたモーダル画面には 画面操作 を一度ずつ行います（失敗はその画面を閉じてから返します。画面の処理はタイマーで、モーダル画面のメッセージループの中で行います）。
''' Mono の MessageBox は内部のフォーム MessageBoxForm で、本文はその非公開のフィールド msgbox_text にあります。
''' </summary>
Friend Module 画面応答

    Friend Function メッセージ応答(ByVal 処理 As Action, _
                                   Optional ByVal 応答 As Windows.Forms.DialogResult = Windows.Forms.DialogResult.OK, _
                                   Optional ByVal 画面操作 As Action(Of Windows.Forms.Form) = Nothing) As List(Of String)
        Dim lstメッセージ As New List(Of String)
        Dim ex画面操作 As Exception = Nothing
        Dim lst処理済 As List(Of Windows.Forms.Form) = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList

        Using tmr As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler tmr.Tick, _
                Sub()
                    For Each frm As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                        If lst処理済.Contains(frm) Then Continue For
                        If frm.GetType.Name = "MessageBoxForm" Then
                            lst処理済.Add(frm)
                            lstメッセージ.Add(CStr(frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)))
                            frm.DialogResult = 応答
                        ElseIf frm.Modal AndAlso 画面操作 IsNot Nothing Then
                            lst処理済.Add(frm)
                            Try
                                画面操作(frm)
                            Catch ex As Exception
                                '失敗した画面は閉じ、処理が戻ってから失敗を伝える
                                ex画面操作 = ex
                                frm.DialogResult = Windows.Forms.DialogResult.Cancel
                            End Try
                        End If
                    Next
                End Sub
            tmr.Start()
            処理()
            tmr.Stop()
        End Using
        If ex画面操作 IsNot Nothing Then
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex画面操作).Throw()
        End If

        Return lstメッセージ
    End Function

    ''' <summary>フォームの Private のメソッド（イベントハンドラー）を呼びます。</summary>
    Friend Sub 非公開呼出し(ByVal objForm As Windows.Forms.Form, ByVal strメソッド As String, ParamArray ByVal obj引数() As Object)
        objForm.GetType.GetMethod(strメソッド, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(objForm, obj引数)
    End Sub

End Module
