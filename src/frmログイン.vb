' Login dialog that clears its inputs on load and shows the latest registered roll date from
' C選挙人台帳管理, reporting an error if that lookup fails. Pressing login trims and checks both fields,
' then searches for the user by ID and password through Cユーザー管理. The first match is copied into
' the ユーザー field and the dialog closes with DialogResult.OK. Any failure shows a message and
' leaves the dialog open, so callers should read ユーザー only after an OK result.
Option Explicit On 
Option Strict On

Public Class frmログイン

#Region " Windows フォーム デザイナによって生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend Sub New()
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub frmログイン_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call 画面初期設定()
    End Sub

    Private Sub 画面初期設定()

        Dim cls選挙人台帳管理 As C選挙人台帳管理
        Dim strメッセージ As String

        With Me
            .lbl名簿最新登録日.Text = ""
            .txtパスワード.Text = ""
            .txtユーザーID.Text = ""
        End With

        cls選挙人台帳管理 = New C選挙人台帳管理

        With cls選挙人台帳管理

            ' When the lookup fails, the label stays empty because it was cleared above.
            If .登録済最新登録日取得() = True Then
                Me.lbl名簿最新登録日.Text = .最新名簿登録日_和暦
            Else
                strメッセージ = "最新名簿登録日の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
                メッセージ表示_エラー(strメッセージ, "")
            End If

        End With

    End Sub

    Private Sub cmdキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdキャンセル.Click

    End Sub

    Private Sub cmdログイン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdログイン.Click

        Dim strユーザーID As String
        Dim strパスワード As String
        Dim strメッセージ As String = ""

        strユーザーID = ""
        strパスワード = ""

        '入力チェック処理
        strメッセージ = 入力チェック(strユーザーID, strパスワード)
        ' An empty message means both fields passed, and the ByRef variables now hold the trimmed
        ' input.
        If strメッセージ <> "" Then
            メッセージ表示_警告(strメッセージ, "")
            Exit Sub
        End If

        'ユーザーマスタより入力されたユーザーが登録されているかチェック
        strメッセージ = ログインユーザーチェック(strユーザーID, strパスワード)
        If strメッセージ <> "" Then
            メッセージ表示_エラー(strメッセージ, "")
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns the first problem found, or an empty string, and moves focus to the offending box.
    ''' For example, an ID of "  " trims to "", so the ID message is returned.
    ''' </summary>
    Private Function 入力チェック(ByRef strユーザーID As String, _
                                   ByRef strパスワード As String) _
                             As String

        Dim strメッセージ As String

        strメッセージ = ""

        With txtユーザーID
            strユーザーID = Trim(.Text)
            If strユーザーID = "" Then
                strメッセージ = "ユーザーIDを入力してください。"
                .Focus()
            End If
        End With

        ' Returning early keeps the message and the focus on the ID box.
        If strメッセージ <> "" Then Return strメッセージ

        With txtパスワード
            strパスワード = Trim(.Text)
            If strパスワード = "" Then
                strメッセージ = "パスワードを入力してください。"
                .Focus()
            End If
        End With

        Return strメッセージ

    End Function


    Private Function ログインユーザーチェック(ByVal strユーザーID As String, _
                                               ByVal strパスワード As String) _
                                         As String

        Dim clsユーザー管理 As Cユーザー管理

        Dim strメッセージ As String = ""

        clsユーザー管理 = New Cユーザー管理

        With clsユーザー管理
            ' A failed search, zero rows and a match give three outcomes; only a match returns an
            ' empty message.
            If .ユーザー検索(strユーザーID, strパスワード) = False Then
                strメッセージ = "ユーザー情報の取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)
            Else
                If .ユーザー件数 = 0 Then
                    strメッセージ = "入力されたユーザーID、パスワードのユーザーは登録されていません。"
                Else
                    ' If several rows match, only the first is used.
                    With .ユーザー(0)

                        Me.ユーザー.ユーザーID = .ユーザーID
                        Me.ユーザー.パスワード = .パスワード
                        Me.ユーザー.ユーザー区分 = .ユーザー区分

                    End With
                End If
            End If
        End With

        Return strメッセージ

    End Function

#End Region

    ''' <summary>
    ''' Filled only by a successful login check.
    ''' </summary>
    Friend ユーザー As Cユーザー管理.stユーザー

End Class
