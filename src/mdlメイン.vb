' Starts the application. It refuses to run if another process with the same name exists, then
' loads settings through CIni情報 and opens the database through CDB using those settings. Next it
' shows the login dialog and runs the main menu form until it closes. The globals gobjDB, gobjユーザー
' and gobjIni情報 carry this shared state for the rest of the program. The module also provides
' message-box helpers and an age calculation.
Imports EturanKanri.Cユーザー管理

Module mdlメイン
    Public gobjDB As CDB
    Public gobjユーザー As stユーザー
    Public gobjIni情報 As CIni情報
    ''' <summary>
    ''' The trailing backslash lets callers append a file name directly.
    ''' </summary>
    Public gstrMyPath As String = My.Application.Info.DirectoryPath & "\"

    Private Sub test()
        Dim str As String = ""
    End Sub
    ''' <summary>
    ''' 年齢を計算して返します。
    ''' </summary>
    ''' <param name="str基準日">年齢を計算する時点の日付</param>
    ''' <param name="str生年月日">生年月日</param>
    ''' <returns>年齢</returns>
    Friend Function 年齢計算(ByVal str基準日 As String, ByVal str生年月日 As String) As Integer
        ' Returns 0 if either string fails to parse, or if the base year is not later than the
        ' birth year. Otherwise it takes the year difference and subtracts one when the birthday
        ' has not yet come in the base year. Example: a difference of 20 years, the same month,
        ' base day 1 and birth day 2 gives 19.
        Dim dt基準日 As Date
        Dim dt生年月日 As Date
        Dim int年齢 As Integer = 0

        If (C日付.TryParse(str基準日, dt基準日)) AndAlso (C日付.TryParse(str生年月日, dt生年月日)) Then
            If dt基準日.Year > dt生年月日.Year Then
                int年齢 = dt基準日.Year - dt生年月日.Year
                If dt基準日.Month < dt生年月日.Month Then
                    int年齢 = int年齢 - 1
                ElseIf (dt基準日.Month = dt生年月日.Month) AndAlso (dt基準日.Day < dt生年月日.Day) Then
                    int年齢 = int年齢 - 1
                End If
            End If
        End If

        Return int年齢
    End Function
    <STAThread()> _
    Sub Main()
        Dim str As String = ""
        Dim seq As Integer = 0
        Dim bln As Boolean

        Call test()

        Dim strAppName As String
        Dim ps() As System.Diagnostics.Process

        '自分自身のEXE名を取得する
        strAppName = System.Diagnostics.Process.GetCurrentProcess.ProcessName
        '同じ名前のアプリケーションのプロセスを取得してみる
        ps = System.Diagnostics.Process.GetProcessesByName(strAppName)

        ' The list includes this process itself, so an upper bound above 0 means at least two
        ' processes share the name.
        If ps.GetUpperBound(0) > 0 Then
            Call メッセージ表示_エラー("二重起動はできません。", "二重起動禁止")
            Exit Sub
        End If

        gobjIni情報 = New CIni情報
        With gobjIni情報
            ' bln carries success from stage to stage, and str keeps the error text of the last
            ' stage run, so the single error branch below shows why it stopped.
            bln = .取得()
            str = .エラー内容
        End With

        If bln Then
            gobjDB = New CDB
            With gobjDB
                .ConServer = gobjIni情報.DB_Server
                .ConDatabase = gobjIni情報.DB_Database
                .ConUserID = gobjIni情報.DB_User
                .ConPassword = gobjIni情報.DB_Password

                bln = .OpenDataBase()
                str = .エラー内容
            End With
        End If

        If bln = False Then
            Call メッセージ表示_エラー(str)
        Else
            If ログイン() = True Then
                ' Setting the culture before the main form is created makes its date and number
                ' formatting follow Japanese conventions.
                System.Windows.Forms.Application.CurrentCulture = _
                New System.Globalization.CultureInfo("ja-JP")

                System.Windows.Forms.Application.Run(New frmメインメニュー())
            End If
            ' Application.Run blocks until the main form closes, so the connection is closed
            ' afterwards. It is also closed when login is cancelled.
            gobjDB.CloseDataBase()
        End If

        gobjDB = Nothing
    End Sub
    Private Function ログイン() As Boolean
        Dim blnログイン As Boolean = False

        With New frmログイン
            ' Only an OK result counts as a login, and only then is the dialog's user stored in
            ' the global.
            If .ShowDialog = DialogResult.OK Then
                blnログイン = True
                gobjユーザー = .ユーザー
            End If
        End With

        Return blnログイン
    End Function
    ''' <summary>
    ''' These helpers differ only in icon. The title is empty when omitted.
    ''' </summary>
    Public Sub メッセージ表示_エラー(ByVal strメッセージ As String, Optional ByVal strタイトル As String = "")
        MessageBox.Show(strメッセージ, strタイトル, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Public Sub メッセージ表示_警告(ByVal strメッセージ As String, Optional ByVal strタイトル As String = "")
        MessageBox.Show(strメッセージ, strタイトル, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
    Public Sub メッセージ表示_情報(ByVal strメッセージ As String, Optional ByVal strタイトル As String = "")
        MessageBox.Show(strメッセージ, strタイトル, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Returns True only when OK is clicked. Cancel or closing the box gives False.
    ''' </summary>
    Public Function メッセージ表示_確認(ByVal strメッセージ As String, Optional ByVal strタイトル As String = "") As Boolean
        Dim blnOK As Boolean = False

        If (MessageBox.Show(strメッセージ, strタイトル, MessageBoxButtons.OKCancel, _
                                MessageBoxIcon.Question)) = Windows.Forms.DialogResult.OK Then
            blnOK = True
        End If

        Return blnOK
    End Function
    Public Function メッセージ編集(ByVal strメインメッセージ As String, ByVal str補助メッセージ As String) As String
        Dim strメッセージ As String = strメインメッセージ

        ' The supplementary text is appended only if it has non-blank content. Example: "Save
        ' failed" and "dup" give "Save failed", a CrLf, then "(dup)".
        If Trim(str補助メッセージ) <> "" Then
            strメッセージ = strメッセージ & vbCrLf & "(" & str補助メッセージ & ")"
        End If

        Return strメッセージ
    End Function
End Module
