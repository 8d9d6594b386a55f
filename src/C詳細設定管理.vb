''' <summary>
''' Keeps the detail settings as string fields and loads or saves them through the item name store
''' inherited from C項目名管理, under the category 管理区分_詳細設定. 詳細設定検索 reads every row of that category,
''' maps each row's キー１ code to a field and takes the value from サブアイテム１. 詳細設定登録 goes the other way,
''' packing field values with their codes into an array for 項目名更新. Fields start with defaults, so a
''' setting that has no row in the store keeps its default after a load.
''' </summary>
Public Class C詳細設定管理
    Inherits C項目名管理
#Region "メンバー変数------------------------------------------------------------------------"

    ''' <summary>
    ''' 表示方法を定義する定数
    ''' </summary>
    ''' <remarks></remarks>
    Friend Const 表示方法_表示しない As String = "0"
    Friend Const 表示方法_表示する As String = "1"
    Friend Const 表示方法_空白表示 As String = "2"
    ''' <summary>
    ''' 公表対象者の種類判定変更
    ''' </summary>
    ''' <remarks></remarks>
    Friend 表示方法_ＤＶ As String = C詳細設定管理.表示方法_表示しない
    Friend 表示方法_１１条 As String = C詳細設定管理.表示方法_表示しない
    Friend 表示方法_抹消者 As String = C詳細設定管理.表示方法_表示しない
    Friend 表示方法_転出者 As String = C詳細設定管理.表示方法_表示しない

    ''' <summary>
    ''' Numeric and path settings are also held as text, exactly as stored in サブアイテム１; "0" or ""
    ''' stays when the store has no row for them.
    ''' </summary>
    Friend 使用者ログ時間 As String = "0"
    Friend 閲覧最大頁数 As String = "0"
    Friend ログファイル出力先 As String = ""
    Friend 公開ファイル出力先 As String = ""
    Friend 閲覧画面一覧表示件数 As String = ""
    Friend 名簿データ１頁行数 As String = ""
    Friend 行番号も附番 As String = ""
    Friend 帳票ファイル保存先 As String = ""

    ''' <summary>
    ''' 閲覧日付書式（共通設定）
    ''' </summary>
    ''' <remarks>詳細条件や一覧データの性質を定義する</remarks>
    Friend Const 機能使用_使用しない As String = "0"
    Friend Const 機能使用_使用する As String = "1"
    ''' <summary>
    ''' Values of 閲覧日付書式 pick one of three date styles, as the trailing comments show; the 閲覧検索条件
    ''' fields take 機能使用_使用しない or 機能使用_使用する instead.
    ''' </summary>
    Friend Const 閲覧日付書式_１ As String = "1" '和暦年月日
    Friend Const 閲覧日付書式_２ As String = "2" '西暦スラッシュ
    Friend Const 閲覧日付書式_３ As String = "3" '西暦区切なし
    Friend 閲覧日付書式 As String = C詳細設定管理.閲覧日付書式_１
    Friend 閲覧検索条件_簿冊番号 As String = C詳細設定管理.機能使用_使用しない
    Friend 閲覧検索条件_町丁目 As String = C詳細設定管理.機能使用_使用しない
    Friend 閲覧検索条件_枝番 As String = C詳細設定管理.機能使用_使用しない

    ''' <summary>
    ''' Storage codes written to キー１. A field is linked to its code only through the Select Case
    ''' blocks in the two methods below, so a new setting needs a constant here and an entry in
    ''' both.
    ''' </summary>
    Private Const mc表示方法_ＤＶ As String = "001"
    Private Const mc表示方法_１１条 As String = "002"
    Private Const mc表示方法_抹消者 As String = "003"
    Private Const mc表示方法_転出者 As String = "004"
    Private Const mc閲覧最大頁数 As String = "011"
    Private Const mc使用者ログ時間 As String = "031"
    Private Const mcログファイル出力先 As String = "041"
    Private Const mc公開ファイル出力先 As String = "043"
    Private Const mc閲覧画面一覧表示件数 As String = "051"
    Private Const mc名簿データ１頁行数 As String = "061"
    Private Const mc行番号も附番 As String = "062"
    Private Const mc閲覧日付書式 As String = "071"
    Private Const mc閲覧検索条件_簿冊番号 As String = "081"
    Private Const mc閲覧検索条件_町丁目 As String = "082"
    Private Const mc閲覧検索条件_枝番 As String = "083"

#End Region
#Region "メソッド--------------------------------------------------------------------------"

    ''' <summary>
    ''' 詳細設定のデータを取得
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function 詳細設定検索() As Boolean
        Dim intI As Integer
        Dim str表示項目 As String
        詳細設定検索 = Me.項目名検索(C項目名管理.管理区分_詳細設定, "")

        If 詳細設定検索 = True Then
            ' For example, a row with キー１ "071" and サブアイテム１ "2" sets 閲覧日付書式 to 閲覧日付書式_２. Rows with
            ' unknown codes are ignored, and if a code occurs twice, the later row wins.
            For intI = 0 To MyBase.項目名件数 - 1
                str表示項目 = Me(intI).サブアイテム１
                Select Case Me(intI).キー１
                    Case C詳細設定管理.mc表示方法_ＤＶ
                        Me.表示方法_ＤＶ = str表示項目
                    Case C詳細設定管理.mc表示方法_１１条
                        Me.表示方法_１１条 = str表示項目
                    Case C詳細設定管理.mc表示方法_抹消者
                        Me.表示方法_抹消者 = str表示項目
                    Case C詳細設定管理.mc表示方法_転出者
                        Me.表示方法_転出者 = str表示項目
                    Case C詳細設定管理.mc閲覧最大頁数
                        Me.閲覧最大頁数 = str表示項目
                    Case C詳細設定管理.mc使用者ログ時間
                        Me.使用者ログ時間 = str表示項目
                    Case C詳細設定管理.mcログファイル出力先
                        Me.ログファイル出力先 = str表示項目
                    Case C詳細設定管理.mc公開ファイル出力先
                        Me.公開ファイル出力先 = str表示項目
                    Case C詳細設定管理.mc閲覧画面一覧表示件数
                        Me.閲覧画面一覧表示件数 = str表示項目
                    Case C詳細設定管理.mc名簿データ１頁行数
                        Me.名簿データ１頁行数 = str表示項目
                    Case C詳細設定管理.mc行番号も附番
                        Me.行番号も附番 = str表示項目
                    Case C詳細設定管理.mc閲覧日付書式
                        Me.閲覧日付書式 = str表示項目
                    Case C詳細設定管理.mc閲覧検索条件_簿冊番号
                        Me.閲覧検索条件_簿冊番号 = str表示項目
                    Case C詳細設定管理.mc閲覧検索条件_町丁目
                        Me.閲覧検索条件_町丁目 = str表示項目
                    Case C詳細設定管理.mc閲覧検索条件_枝番
                        Me.閲覧検索条件_枝番 = str表示項目
                End Select
            Next
        End If
    End Function

    ''' <summary>
    ''' 詳細設定のデータを登録
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function 詳細設定登録() As Boolean
        Dim i As Integer
        ' Fixed at 16 entries, indices 0 to 15, filled by the loop below and passed whole to
        ' 項目名更新.
        Dim stt更新項目(15) As C項目名管理.st項目名

        For i = 0 To 15 Step 1
            With stt更新項目(i)
                .管理区分 = C項目名管理.管理区分_詳細設定
                ' Every entry uses "0" for キー２ and キー３, so settings are told apart by キー１ alone.
                .キー２ = "0"
                .キー３ = "0"
                Select Case i
                    Case 0
                        .キー１ = C詳細設定管理.mc表示方法_ＤＶ
                        .サブアイテム１ = Me.表示方法_ＤＶ
                    Case 1
                        .キー１ = C詳細設定管理.mc表示方法_１１条
                        .サブアイテム１ = Me.表示方法_１１条
                    Case 2
                        .キー１ = C詳細設定管理.mc表示方法_抹消者
                        .サブアイテム１ = Me.表示方法_抹消者
                    Case 3
                        .キー１ = C詳細設定管理.mc表示方法_ＤＶ
                        .サブアイテム１ = Me.表示方法_ＤＶ
                    Case 4
                        .キー１ = C詳細設定管理.mc閲覧最大頁数
                        .サブアイテム１ = Me.閲覧最大頁数
                    Case 5
                        .キー１ = C詳細設定管理.mc使用者ログ時間
                        .サブアイテム１ = Me.使用者ログ時間
                    Case 6
                        .キー１ = C詳細設定管理.mcログファイル出力先
                        .サブアイテム１ = Me.ログファイル出力先
                    Case 7
                        .キー１ = C詳細設定管理.mc公開ファイル出力先
                        .サブアイテム１ = Me.公開ファイル出力先
                    Case 8
                        .キー１ = C詳細設定管理.mc閲覧画面一覧表示件数
                        .サブアイテム１ = Me.閲覧画面一覧表示件数
                    Case 9
                        .キー１ = C詳細設定管理.mc名簿データ１頁行数
                        .サブアイテム１ = Me.名簿データ１頁行数
                    Case 10
                        .キー１ = C詳細設定管理.mc表示方法_転出者
                        .サブアイテム１ = Me.表示方法_転出者
                    Case 11
                        .キー１ = C詳細設定管理.mc閲覧日付書式
                        .サブアイテム１ = Me.閲覧日付書式
                    Case 12
                        .キー１ = C詳細設定管理.mc閲覧検索条件_簿冊番号
                        .サブアイテム１ = Me.閲覧検索条件_簿冊番号
                    Case 13
                        .キー１ = C詳細設定管理.mc閲覧検索条件_町丁目
                        .サブアイテム１ = Me.閲覧検索条件_町丁目
                    Case 14
                        .キー１ = C詳細設定管理.mc閲覧検索条件_枝番
                        .サブアイテム１ = Me.閲覧検索条件_枝番
                    Case 15
                        .キー１ = C詳細設定管理.mc行番号も附番
                        .サブアイテム１ = Me.行番号も附番
                End Select
            End With
        Next

        ' Success depends entirely on 項目名更新; this method records no error text of its own.
        Return MyBase.項目名更新(stt更新項目)

    End Function

#End Region
End Class
