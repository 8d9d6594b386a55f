' Rewrites fields as they lose focus. Date boxes become Japanese era dates, name and address boxes
' become full-width, and postal-code boxes become narrow characters. Two helpers support saving:
' one reads the book-number setting, and the other uses the shared mobj選挙人台帳管理 to search the
' register for other entries at the same district, book, page and line. Both report success
' through their return value and pass results back ByRef.
Partial Public Class frm名簿データ個別更新
    Inherits EturanKanri.frmベース

    Friend WithEvents txt個人番号 As System.Windows.Forms.TextBox
    Friend WithEvents opt性別_女 As System.Windows.Forms.RadioButton
    Friend WithEvents cbo名簿登録日 As System.Windows.Forms.ComboBox
    Friend WithEvents opt性別_男 As System.Windows.Forms.RadioButton
    Friend WithEvents txt簿冊 As System.Windows.Forms.TextBox
    Friend WithEvents txt頁 As System.Windows.Forms.TextBox
    Friend WithEvents txt行 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' No handler here sets e.Cancel, so focus always moves on. The age is recalculated only while
    ''' pnlその他１ is enabled and the sender is the birth-date box, and it is measured against the date
    ''' shown in cbo名簿登録日.
    ''' </summary>
    Private Sub txt日付_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt選管異動日１.Validating, txt転出異動日.Validating, txt選管異動日２.Validating, txt住基異動日.Validating, txt転入届出日.Validating, txt生年月日.Validating

        Dim objTxt As Windows.Forms.TextBox
        objTxt = DirectCast(sender, Windows.Forms.TextBox)

        '和暦へ変換
        objTxt.Text = 日付和暦変換(objTxt.Text)

        If Me.pnlその他１.Enabled Then
            If objTxt Is txt生年月日 Then
                '生年月日入力時は年齢を表示
                Me.lbl年齢.Text = 年齢計算(Me.cbo名簿登録日.Text, Me.txt生年月日.Text).ToString & " 歳"
            End If
        End If

    End Sub

    Private Sub txt全角項目_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt氏名漢字.Validating, txt異動先住所２.Validating, txt異動先住所１.Validating, txt現住所２.Validating, txt現住所１.Validating

        Dim objTxt As Windows.Forms.TextBox
        objTxt = DirectCast(sender, Windows.Forms.TextBox)

        '全角へ変換
        objTxt.Text = 全角変換(objTxt.Text)

    End Sub

    Private Sub txt半角数字項目_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt異動先住所郵便番号２.Validating, txt異動先住所郵便番号１.Validating, txt現住所郵便番号２.Validating, txt現住所郵便番号１.Validating

        Dim objTxt As Windows.Forms.TextBox
        objTxt = DirectCast(sender, Windows.Forms.TextBox)

        '半角へ変換
        objTxt.Text = StrConv(objTxt.Text, VbStrConv.Narrow)

    End Sub

    ''' <summary>
    ''' Clicking the caption clears both radio buttons, which leaves gender unset. A checked radio
    ''' button cannot be unchecked by clicking it.
    ''' </summary>
    Private Sub lbl性別_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl性別.Click

        Me.opt性別_男.Checked = False
        Me.opt性別_女.Checked = False

    End Sub

    ''' <summary>
    ''' If the detail settings cannot be read, the error is shown, False is returned and the ByRef
    ''' flag is left untouched. Otherwise the flag is True only when 閲覧検索条件_簿冊番号 is "1".
    ''' </summary>
    Private Function 簿冊番号使用有無取得(ByRef bln簿冊番号使用有無 As Boolean) As Boolean

        簿冊番号使用有無取得 = False

        Dim obj詳細設定管理 As C詳細設定管理
        Dim strエラー As String = ""

        obj詳細設定管理 = New C詳細設定管理

        With obj詳細設定管理

            '詳細設定検索
            If Not .詳細設定検索() Then
                strエラー = "簿冊番号使用有無（詳細設定情報）の取得でエラーが発生しました。"
                strエラー = メッセージ編集(strエラー, .エラー内容)
                メッセージ表示_エラー(strエラー, "")
                Exit Function
            End If

            bln簿冊番号使用有無 = (.閲覧検索条件_簿冊番号 = "1")

        End With

        簿冊番号使用有無取得 = True

    End Function

    ''' <summary>
    ''' The return value only says whether the search ran. Duplication comes back through bln重複,
    ''' which is only ever set to True here, so the caller must pass it in as False. On failure
    ''' strメッセージ receives the error text, but nothing is displayed.
    ''' </summary>
    Private Function 簿冊頁行重複チェック(ByVal int台帳ＤＢ番号 As Integer, ByRef bln重複 As Boolean, ByRef strメッセージ As String) As Boolean

        Dim obj台帳検索データ As C選挙人台帳管理.st選挙人台帳
        obj台帳検索データ = New C選挙人台帳管理.st選挙人台帳
        obj台帳検索データ.デフォルト未設定 = True

        '投票区
        obj台帳検索データ.投票区 = 桁合わせ(Me.cbo投票区.SelectedValue.ToString, Me.mint登録桁数_投票区, "0"c)

        '簿冊
        If Me.txt簿冊.Text.Trim.Length > 0 Then
            obj台帳検索データ.簿冊番号 = Me.txt簿冊.Text.Trim
        End If

        '頁
        If Me.txt頁.Text.Trim.Length > 0 Then
            obj台帳検索データ.頁番号 = Me.txt頁.Text.Trim
        End If

        '行
        If Me.txt行.Text.Trim.Length > 0 Then
            obj台帳検索データ.行番号 = Me.txt行.Text.Trim
        End If

        Dim objList() As C選挙人台帳管理.st選挙人台帳
        objList = Nothing
        簿冊頁行重複チェック = False

        With Me.mobj選挙人台帳管理

            Me.Cursor = Cursors.WaitCursor

            If Not .台帳データ検索_複数条件(int台帳ＤＢ番号, obj台帳検索データ) Then
                Me.Cursor = Cursors.Default
                strメッセージ = "簿冊・頁・行データの取得でエラーが発生しました。"
                strメッセージ = メッセージ編集(strメッセージ, .エラー内容)

            Else
                簿冊頁行重複チェック = True

                '簿冊・頁・行
                Do While Not .台帳検索データ取得(obj台帳検索データ)

                    '個人番号が違えば重複
                    If obj台帳検索データ.個人番号 <> Me.txt個人番号.Text Then
                        ' Rows are read while 台帳検索データ取得 returns False. The first row with a
                        ' personal number other than txt個人番号 marks a duplicate and stops the loop,
                        ' so the record being edited is never counted against itself.
                        bln重複 = True
                        Exit Do
                    End If

                Loop

                Me.Cursor = Cursors.Default
            End If

        End With

    End Function

End Class
