''' <summary>
''' 日付選択画面。選択日付に初期表示する日付を設定して開き、OK で閉じたときは選択日付に選ばれた日付が入ります。
''' </summary>
Public Class frmカレンダー

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>選択日付（設定がなければ今日）</summary>
    Friend Property 選択日付 As Date
        Get
            ' Only the start of the selection is returned, with any time part dropped, so a range
            ' selection gives its first day.
            Return cal日付.SelectionStart.Date
        End Get
        Set(ByVal value As Date)
            cal日付.SetDate(value)
        End Set
    End Property

    Private Sub cmd選択_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd選択.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cal日付_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles cal日付.DateSelected
        ' Picking a day on the calendar confirms at once, the same as pressing the select button.
        Call cmd選択_Click(sender, e)
    End Sub

End Class
