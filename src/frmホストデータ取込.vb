''' <summary>
''' ホストデータ取込画面。ホストの名簿ファイルを読み込み、新しい台帳ＤＢとして登録します。
''' </summary>
Public Class frmホストデータ取込
    Inherits frmベース

    Friend Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub InitializeComponent()
        Me.Text = "ホストデータ取込"
    End Sub

End Class
