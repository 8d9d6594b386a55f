' Writes a log through a lazily created Cテキスト作成. The first logging call opens a new file, named
' with the current time, in the Log subfolder of the application folder, and writes ホストデータファイル as
' its first line. Later calls append to that file until ファイルClose. Set ホストデータファイル and 文字エンコーディング
' before that first call. Entries flagged as logical errors are dropped unless Is論理エラーログ出力 is
' True, and a write failure is both returned as False and shown through メッセージ表示_エラー.
Option Strict On
Option Explicit On


Public Class Cホストデータ取り込みログ
    Private mobjログ As Cテキスト作成 = Nothing
    Friend ホストデータファイル As String
    Friend 文字エンコーディング As Cテキストベース.EncodingEnum

    Friend Is論理エラーログ出力 As Boolean

    Private mstrエラー内容 As String
    Public ReadOnly Property エラー内容() As String
        Get
            エラー内容 = mstrエラー内容
        End Get
    End Property

    Private Function 初期設定() As Boolean
        初期設定 = True

        ' The file is opened once per instance until ファイルClose. The name has one-second resolution
        ' and the writer appends, so two opens within the same second share one file. The Log
        ' folder must already exist, because StreamWriter creates no directories.
        If mobjログ Is Nothing Then
            Dim strログパス As String
            Dim strログファイル As String

            mobjログ = New Cテキスト作成
            strログパス = My.Application.Info.DirectoryPath & "\Log\"

            strログファイル = "ホストデータ取り込み" & Now.ToString("yyyyMMdd_HHmmss") & ".log"
            With mobjログ
                初期設定 = .Open(strログパス & strログファイル, 文字エンコーディング)
                If 初期設定 Then 初期設定 = .テキスト１行出力(ホストデータファイル, True)
                If 初期設定 = False Then mstrエラー内容 = .エラー内容
            End With
        End If
    End Function

    Friend Function 単純ログ出力(ByVal strログデータ As String) As Boolean
        単純ログ出力 = True
        '初期設定
        単純ログ出力 = 初期設定()

        If 単純ログ出力 Then
            With mobjログ
                単純ログ出力 = .テキスト１行出力(strログデータ, True)
                If 単純ログ出力 = False Then mstrエラー内容 = .エラー内容
            End With
        End If

        If 単純ログ出力 = False Then
            メッセージ表示_エラー("ログ出力でエラーが発生しました。 " & vbNewLine & mstrエラー内容, "")
        End If
    End Function

    Friend Function ログ出力(ByVal strログデータ As String _
                            , Optional ByVal bln論理エラー As Boolean = False) As Boolean
        ログ出力 = True
        ' Returns True without writing when the entry is a logical error and such entries are
        ' switched off.
        If Is論理エラーログ出力 = False And bln論理エラー Then
            Exit Function
        End If

        '初期設定
        ログ出力 = 初期設定()

        If ログ出力 Then
            With mobjログ
                ログ出力 = .テキスト１行出力(vbTab & "エラー内容「" & strログデータ & "」", True)
                If ログ出力 = False Then mstrエラー内容 = .エラー内容
            End With
        End If

        If ログ出力 = False Then
            メッセージ表示_エラー("ログ出力でエラーが発生しました。 " & vbNewLine & mstrエラー内容, "")
        End If
    End Function


    Friend Function ログ出力(ByVal bln１行内ログ出力済 As Boolean _
                            , ByVal int行番号 As Integer _
                            , ByVal int列番号 As Integer _
                            , ByRef str項目別データ() As String _
                            , ByVal str項目別エラー As String _
                            , Optional ByVal bln論理エラー As Boolean = False _
                            , Optional ByVal bln強制登録可 As Boolean = False) As Boolean

        Dim strログデータ As String


        ログ出力 = True
        If Is論理エラーログ出力 = False And bln論理エラー Then
            Exit Function
        End If

        '初期設定
        ログ出力 = 初期設定()

        If ログ出力 Then
            ' The first error of a row writes a header holding the row number, the 強制登録不可 marker
            ' when bln強制登録可 is False, and the whole row as CSV in brackets. Later errors of the
            ' same row pass True and skip this header.
            If bln１行内ログ出力済 = False Then
                With mobjログ
                    strログデータ = vbNewLine
                    strログデータ = strログデータ & vbTab & "行" & CStr(int行番号) & IIf(bln強制登録可, " ", " 強制登録不可").ToString
                    strログデータ = strログデータ & vbTab & "データ「"

                    ログ出力 = .テキスト１行出力(strログデータ, False)
                    If ログ出力 Then ログ出力 = .テキスト１行出力ＣＳＶ形式(str項目別データ, False)
                    If ログ出力 Then ログ出力 = .テキスト１行出力("」", True)
                    If ログ出力 = False Then mstrエラー内容 = .エラー内容
                End With
            End If
            ' int列番号 is zero-based and printed one-based, so column 0 appears as 列:1, and it must
            ' be a valid index into str項目別データ.
            strログデータ = vbTab & "列:" & CStr(int列番号 + 1)
            strログデータ = strログデータ & vbTab & "データ「" & str項目別データ(int列番号) & "」"
            strログデータ = strログデータ & vbTab & "エラー内容「" & str項目別エラー & "」"
            With mobjログ
                ログ出力 = .テキスト１行出力(strログデータ, True)
                If ログ出力 = False Then mstrエラー内容 = .エラー内容
            End With
        End If

        If ログ出力 = False Then
            メッセージ表示_エラー("ログ出力でエラーが発生しました。 " & vbNewLine & mstrエラー内容, "")
        End If
    End Function
    Friend Sub ファイルClose()
        If mobjログ Is Nothing = False Then
            mobjログ.Close()
            mobjログ = Nothing
        End If
    End Sub

    Public Sub New()
    End Sub
End Class
