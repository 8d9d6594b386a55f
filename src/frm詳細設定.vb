''' <summary>
''' 詳細設定画面。データベースの詳細設定と eturan.ini の詳細設定を変更します。
''' </summary>
Public Class frm詳細設定
    Inherits frmベース

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub InitializeComponent()
        Me.Text = "詳細設定"
    End Sub

End Class
