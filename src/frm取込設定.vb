''' <summary>
''' 取込設定画面。ホストデータの取込設定と取込項目（レコードレイアウト）を変更します。
''' </summary>
Public Class frm取込設定
    Inherits frmベース

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub InitializeComponent()
        Me.Text = "取込設定"
    End Sub

End Class
