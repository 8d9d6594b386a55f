''' <summary>
''' 閲覧申出の登録画面。申出一覧から処理モードを指定して開き、新規・複写・更新・参照・削除を行います。
''' </summary>
Public Class frm申出登録
    Inherits frmベース

    ''' <summary>処理モード（申出一覧で指定）</summary>
    Friend Enum 処理モードenum As Integer
        新規
        複写
        更新
        参照
        削除
    End Enum

    '*** デフォルト値
    '申請一覧画面から渡されたデータ
    Friend Property 処理モード As 処理モードenum = 処理モードenum.新規
    Public Property 表示対象申請日 As String = ""
    Public Property 表示対象申請連番 As String = ""
    ''' <summary>処理実行したか？</summary>
    Public Property 処理実行 As Boolean = False

    '閲覧者一覧の列
    Private Enum col As Integer
        閲覧者氏名 = 0
        閲覧者住所 = 1
        非表示_閲覧者連番 = 2
    End Enum

    ''' <summary>
    ''' 画面の状態を示す列挙体
    ''' </summary>
    Friend Enum 画面状態enum As Integer
        参照 = 0
        閲覧者追加のみ = 1
    End Enum

End Class
