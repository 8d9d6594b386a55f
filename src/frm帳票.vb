''' <summary>
''' 帳票画面。選挙人名簿閲覧状況一覧・公示用閲覧状況一覧を作成し、印刷・プレビュー・保存します。
''' </summary>
Public Class frm帳票
    Inherits frmベース

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub InitializeComponent()
        Me.Text = "帳票"
    End Sub

End Class
