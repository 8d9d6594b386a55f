''' <summary>
''' Creates and deletes per-ledger databases by restoring a backup under a numbered name, through a
''' CＤＢ復元 object connected to the server in New. For example, number 3 gives DB_DatabaseD followed
''' by "3". On failure, the text of CＤＢ復元's error is combined into mstrエラー内容.
''' </summary>
Public Class C名簿管理
    Inherits C管理ベース
    Private mobjＤＢ復元 As CＤＢ復元
    Friend Function 台帳ＤＢ作成(ByVal int台帳ＤＢ番号 As Integer) As Boolean
        Dim blnRet As Boolean = False
        Dim strSystemSql As String = ""

        With Me.mobjＤＢ復元
            blnRet = .リストア(gobjIni情報.DB_BackupFolder, _
                               gobjIni情報.DB_DatabaseD, _
                               gobjIni情報.DB_DataFolder, _
                               gobjIni情報.DB_DatabaseD & int台帳ＤＢ番号.ToString)
            If blnRet = False Then
                Me.mstrエラー内容 = メッセージ編集("台帳ＤＢの作成でエラーが発生しました。", .エラー内容)
            Else
                ' After a successful restore, processing waits two seconds before returning.
                System.Threading.Thread.Sleep(2000)
            End If
        End With
        Return (blnRet)
    End Function
    Friend Function 台帳ＤＢ削除(ByVal int台帳ＤＢ番号 As Integer) As Boolean
        Dim blnRet As Boolean = False
        Dim strSystemSql As String = ""

        With Me.mobjＤＢ復元
            blnRet = .ＤＢ削除(gobjIni情報.DB_DatabaseD & int台帳ＤＢ番号.ToString)
            If blnRet = False Then
                Me.mstrエラー内容 = メッセージ編集("台帳ＤＢの削除でエラーが発生しました。", .エラー内容)
            End If
        End With
        Return (blnRet)
    End Function

    Public Sub New()
        Dim blnRet As Boolean = False

        Me.mobjＤＢ復元 = New CＤＢ復元
        With Me.mobjＤＢ復元
            blnRet = .サーバー接続(gobjIni情報.DB_Server, gobjIni情報.DB_User, gobjIni情報.DB_Password)
        End With
    End Sub
End Class
