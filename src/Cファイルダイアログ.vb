' Wraps the Windows Forms save and open file dialogs. Each function seeds its dialog with a folder
' and a file name, returns True only when the user confirms with OK, and writes the chosen full
' path back through the ByRef file name. On cancel the argument is left unchanged and the function
' returns its default False.
Option Strict On
Option Explicit On

Imports System.Windows.Forms


Public Class Cファイルダイアログ
    Friend strエラー情報 As String = ""
    '---------------------------------------------------------------------------------------------------
    '	機能：ファイル保存のダイアログを開く 
    '
    '	引数：str保存先フォルダー ... 初期表示するフォルダー
    '         str保存ファイル名 ... 保存ファイル名
    '
    '	戻値：True      保存先を選択した。
    '         False     保存先を選択しなかった。
    '---------------------------------------------------------------------------------------------------
    Friend Function ファイル保存(ByVal str保存先フォルダー As String, ByRef str保存ファイル名 As String) As Boolean

        'オブジェクトを明示的に参照する
        Dim obj保存ダイアログ As SaveFileDialog = New SaveFileDialog()

        ' An exception while setting up or showing the save dialog is stored in strエラー情報, and the
        ' function then returns False.
        Try
            With obj保存ダイアログ
                .Title = "ファイル出力先の選択"
                .Filter = "Excelファイル(*.xls)|*.xls|すべてのファイル(*.*)|*.*"
                .FilterIndex = 1
                .FileName = str保存ファイル名
                .InitialDirectory = str保存先フォルダー
                .RestoreDirectory = True

                If .ShowDialog() = DialogResult.OK Then
                    str保存ファイル名 = .FileName
                    ファイル保存 = True
                End If
            End With
        Catch ex As Exception
            strエラー情報 = ex.Message
        Finally
        End Try
    End Function

    Friend Function ファイル選択(ByVal str指定フォルダー As String, ByRef str指定ファイル名 As String) As Boolean

        Dim obj選択ダイアログ As New OpenFileDialog()

        With obj選択ダイアログ
            .FileName = str指定ファイル名
            ' An empty folder falls back to the user's Documents folder.
            If str指定フォルダー.Length = 0 Then
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Else
                .InitialDirectory = str指定フォルダー
            End If
            .Filter = "ＤＡＴファイル(*.dat)|*.dat|ＣＳＶファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
            ' FilterIndex is one-based, so 3 preselects the all-files filter.
            .FilterIndex = 3
            .Title = "使用するファイルを選択してください"
            .RestoreDirectory = True
            ' With these checks the dialog itself rejects names of files or paths that do not
            ' exist, so OK always yields an existing file.
            .CheckFileExists = True
            .CheckPathExists = True

            If .ShowDialog() = DialogResult.OK Then
                str指定ファイル名 = .FileName
                ファイル選択 = True
            End If
        End With
    End Function
End Class
