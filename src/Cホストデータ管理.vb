' Loads and saves setting rows and per-field layout rows through C項目名管理, converting between its
' generic keys, translations and sub-items and the structures st取込設定, st取込項目 and st日付形式. 初期設定 must
' run first: it fills mobj日付形式, which 取込項目登録 indexes for date fields and which the date properties
' expose. Field rows go under one of two management categories chosen by bln新規用, and every failure
' copies the manager's error text into mstrエラー内容.
Option Strict On
Option Explicit On


Public Class Cホストデータ管理

    Private mstrエラー内容 As String
    Public ReadOnly Property エラー内容() As String
        Get
            エラー内容 = mstrエラー内容
        End Get
    End Property
#Region "取込設定・項目"
    '入力用区分
    Friend Const 設定_なし As String = "0"
    Friend Const 設定_あり As String = "1"

    Friend Const 改行有無_なし As String = "0"
    Friend Const 改行有無_あり As String = "1"

    Friend Const ファイル形式_ＣＳＶ As String = "1"
    Friend Const ファイル形式_固定長 As String = "2"

    Friend Const 文字コード_SJis As String = "1"
    Friend Const 文字コード_Unicode As String = "2"
    Friend Const 文字コード_UnicodeBE As String = "3"
    Friend Const 文字コード_UTF As String = "4"

    Friend Const 日付エラーシステム修正_する As String = "1"
    Friend Const 日付エラーシステム修正_しない As String = "0"

    Friend Const 項目属性_日付 As String = "date"
    Friend Const 項目属性_フラグ As String = "flag"
    Friend Const 項目属性_コード As String = "c"

    Friend Const 入力必須項目 As String = "1"

    '構造体の定義
    'ホストデータの項目名管理と取込設定を管理する構造体定義


    Private Const mc取込設定_ホストデータファイル As String = "001"
    ''' <summary>
    ''' Keys 001 to 007 name the seven setting rows. 取込設定登録 writes each value under its key, and
    ''' 取込設定検索 maps the values back by the same key.
    ''' </summary>
    Private Const mc取込設定_レコード長 As String = "002"
    Private Const mc取込設定_改行コード有無 As String = "003"
    Private Const mc取込設定_ファイル形式 As String = "004"
    Private Const mc取込設定_文字コード As String = "005"
    Private Const mc取込設定_日付エラーシステム修正 As String = "006"
    Private Const mc取込設定_住所１分割 As String = "007"
#End Region
    ''' <summary>
    ''' Separate instances handle field rows and setting rows.
    ''' </summary>
    Private mobj取込項目管理 As New C項目名管理
    Private mobj取込設定管理 As New C項目名管理
#Region "日付形式データ"
    Friend Structure st日付形式
        Dim 日付形式CD As String
        Dim 日付形式名 As String
        Dim 日付例 As String
        Dim 日付形式 As String

        ''' <summary>
        ''' Pads the name with two spaces for each character short of 12 before the example, e.g. a
        ''' 4-character name gets 16 spaces. A name longer than 12 characters gives Space a negative
        ''' count.
        ''' </summary>
        Public ReadOnly Property 日付表示用() As String
            Get
                日付表示用 = 日付形式名 & Space((12 - 日付形式名.Length) * 2) & 日付例
            End Get
        End Property
    End Structure
#End Region
    ''' <summary>
    ''' Starts empty with upper bound -1, so 日付形式データ件数 reports 0 until 初期設定 has loaded the list.
    ''' </summary>
    Private mobj日付形式(-1) As st日付形式

    Friend Structure st取込設定
        Dim ホストデータファイル As String
        Dim レコード長 As String
        Dim 改行コード有無 As String
        Dim ファイル形式 As String
        Dim 文字コード As String
        Dim 日付エラーシステム修正 As String
        Dim 住所１分割 As String
    End Structure

    '全項目の構造体
    Friend Structure st取込項目
        ''' <summary>
        ''' For date fields, 型 must be an index into mobj日付形式 when passed to 取込項目登録. The row read
        ''' back through 取込項目 holds the stored 日付形式CD there instead.
        ''' </summary>
        Dim 項目CD As String
        Dim 項目名 As String
        Dim 項目属性 As String
        Dim 個別属性 As String
        Dim 表示順 As String
        Dim 必須区分 As String
        Dim 型 As String
        Dim 先頭位置 As String
        Dim 桁数 As String
        Dim 該当値 As String
    End Structure


    '---------------------------------------------------------------------------------------------------
    '	機能：初期設定をする。
    '
    '	引数：なし
    '
    '	戻値：True      初期設定できた。
    '         False     初期設定できなかった。
    '---------------------------------------------------------------------------------------------------
    Friend Function 初期設定() As Boolean
        初期設定 = False
        初期設定 = 日付形式データ検索実行()
    End Function

    '取込項目データの取得
    '---------------------------------------------------------------------------------------------------
    '	機能：取込項目データの取得する。
    '
    '	引数：bln新規用 ... 新規用のデータか修正用のデータか
    '
    '	戻値：True      取込項目データの取得できた。
    '         False     取込項目データの取得できなかった。
    '---------------------------------------------------------------------------------------------------
    Friend Function 取込項目検索(ByVal bln新規用 As Boolean) As Boolean
        ' bln新規用 picks which of the two management categories is searched.
        With mobj取込項目管理
            If bln新規用 Then
                取込項目検索 = .項目名検索(C項目名管理.管理区分_ホスト取込項目新規用, "")
            Else
                取込項目検索 = .項目名検索(C項目名管理.管理区分_ホスト取込項目異動用, "")
            End If
            If 取込項目検索 = False Then mstrエラー内容 = .エラー内容
        End With
    End Function
    Friend ReadOnly Property 取込項目件数() As Integer
        Get
            取込項目件数 = mobj取込項目管理.項目名件数
        End Get
    End Property
    ''' <summary>
    ''' This is the default property, so an instance can be indexed directly. It copies loaded row
    ''' intIndex, from 0 to 取込項目件数 - 1, into a st取込項目 after 取込項目検索 succeeds.
    ''' </summary>
    Default Friend ReadOnly Property 取込項目(ByVal intIndex As Integer) As st取込項目
        Get
            With mobj取込項目管理.項目名(intIndex)
                取込項目.項目CD = .キー１
                取込項目.項目名 = .翻訳１
                取込項目.項目属性 = .翻訳２
                取込項目.個別属性 = .翻訳３
                取込項目.表示順 = .サブアイテム１
                取込項目.必須区分 = .サブアイテム２
                取込項目.型 = .サブアイテム３
                取込項目.先頭位置 = .サブアイテム４
                取込項目.桁数 = .サブアイテム５
                取込項目.該当値 = .サブアイテム６
            End With
        End Get
    End Property

    '取込項目データの登録
    '---------------------------------------------------------------------------------------------------
    '	機能：取込項目データの登録する。
    '
    '	引数：bln新規用 ... 新規用のデータか修正用のデータか
    '         obj取込項目 ... 登録データ
    '
    '	戻値：True      取込項目データの登録できた。
    '         False     取込項目データの登録できなかった。
    '---------------------------------------------------------------------------------------------------
    Friend Function 取込項目登録(ByVal bln新規用 As Boolean, ByRef obj取込項目() As st取込項目) As Boolean
        ' One row per input element with the same upper bound, so an empty input array gives an
        ' empty row array.
        Dim objItem(obj取込項目.GetUpperBound(0)) As C項目名管理.st項目名
        Dim i As Integer

        For i = 0 To obj取込項目.GetUpperBound(0)
            With objItem(i)
                If bln新規用 Then
                    .管理区分 = C項目名管理.管理区分_ホスト取込項目新規用
                Else
                    .管理区分 = C項目名管理.管理区分_ホスト取込項目異動用
                End If
                .キー１ = obj取込項目(i).項目CD
                ' The second and third keys are always 設定_なし, so rows written here differ only by
                ' 管理区分 and 項目CD.
                .キー２ = 設定_なし
                .キー３ = 設定_なし
                ' For a date field, 型 is read as an index and replaced by that entry's code, e.g.
                ' 型 "2" stores mobj日付形式(2).日付形式CD. This needs the list loaded by 初期設定, and a
                ' non-numeric or out-of-range 型 throws here with no Try around it.
                If obj取込項目(i).項目属性 = 項目属性_日付 Then
                    .サブアイテム３ = mobj日付形式(CInt(obj取込項目(i).型)).日付形式CD
                Else
                    .サブアイテム３ = obj取込項目(i).型
                End If
                ' 項目名, 項目属性, 個別属性, 表示順 and 必須区分 from the input are not placed in the row; only the
                ' code, 型, 先頭位置, 桁数 and 該当値 are.
                .サブアイテム４ = obj取込項目(i).先頭位置
                .サブアイテム５ = obj取込項目(i).桁数
                .サブアイテム６ = obj取込項目(i).該当値
            End With
        Next i


        With mobj取込項目管理
            取込項目登録 = .項目名更新(objItem)
            If 取込項目登録 = False Then mstrエラー内容 = .エラー内容
        End With
    End Function

    '取込設定データの登録
    '---------------------------------------------------------------------------------------------------
    '	機能：取込設定データの登録する。
    '
    '	引数：obj取込設定 ... 登録データ
    '
    '	戻値：True      取込設定データの登録できた。
    '         False     取込設定データの登録できなかった。
    '---------------------------------------------------------------------------------------------------
    Friend Function 取込設定登録(ByRef obj取込設定 As st取込設定) As Boolean
        ' Seven rows, one per st取込設定 member. The Select maps index i to that member's key and puts
        ' the value in サブアイテム１.
        Dim objItem(6) As C項目名管理.st項目名

        Dim i As Integer

        For i = 0 To 6
            With objItem(i)
                .管理区分 = C項目名管理.管理区分_ホスト取込設定
                Select Case i
                    Case 0
                        .キー１ = mc取込設定_ホストデータファイル
                        .サブアイテム１ = obj取込設定.ホストデータファイル
                    Case 1
                        .キー１ = mc取込設定_レコード長
                        .サブアイテム１ = obj取込設定.レコード長
                    Case 2
                        .キー１ = mc取込設定_改行コード有無
                        .サブアイテム１ = obj取込設定.改行コード有無
                    Case 3
                        .キー１ = mc取込設定_ファイル形式
                        .サブアイテム１ = obj取込設定.ファイル形式
                    Case 4
                        .キー１ = mc取込設定_文字コード
                        .サブアイテム１ = obj取込設定.文字コード
                    Case 5
                        .キー１ = mc取込設定_日付エラーシステム修正
                        .サブアイテム１ = obj取込設定.日付エラーシステム修正
                    Case 6
                        .キー１ = mc取込設定_住所１分割
                        .サブアイテム１ = obj取込設定.住所１分割
                End Select
                .キー２ = 設定_なし
                .キー３ = 設定_なし
            End With
        Next i

        With mobj取込設定管理
            取込設定登録 = .項目名更新(objItem)
            If 取込設定登録 = False Then mstrエラー内容 = .エラー内容
        End With
    End Function

    '取込設定データの検索
    '---------------------------------------------------------------------------------------------------
    '	機能：取込設定データの検索する。
    '
    '	引数：obj取込設定 ... 検索結果
    '
    '	戻値：True      取込設定データの検索できた。
    '         False     取込設定データの検索できなかった。
    '---------------------------------------------------------------------------------------------------
    Friend Function 取込設定検索(ByRef obj取込設定 As st取込設定) As Boolean
        Dim strデータ As String
        Dim intIndex As Integer

        With mobj取込設定管理
            取込設定検索 = .項目名検索(C項目名管理.管理区分_ホスト取込設定, "")
            If 取込設定検索 = False Then
                mstrエラー内容 = .エラー内容
            Else
                For intIndex = 0 To .項目名件数 - 1
                    With .項目名(intIndex)
                        strデータ = .サブアイテム１
                        Select Case .キー１
                            Case mc取込設定_ホストデータファイル
                                obj取込設定.ホストデータファイル = strデータ
                            Case mc取込設定_レコード長
                                obj取込設定.レコード長 = strデータ
                            Case mc取込設定_改行コード有無
                                obj取込設定.改行コード有無 = strデータ
                            Case mc取込設定_ファイル形式
                                obj取込設定.ファイル形式 = strデータ
                            Case mc取込設定_文字コード
                                obj取込設定.文字コード = strデータ
                            Case mc取込設定_日付エラーシステム修正
                                obj取込設定.日付エラーシステム修正 = strデータ
                            Case mc取込設定_住所１分割
                                obj取込設定.住所１分割 = strデータ
                        End Select
                    End With
                Next intIndex
            End If
        End With
    End Function

    '日付形式データの検索
    '---------------------------------------------------------------------------------------------------
    '	機能：日付形式データの検索する。
    '
    '	引数：なし
    '
    '	戻値：True      日付形式データの検索できた。
    '         False     日付形式データの検索できなかった。
    '---------------------------------------------------------------------------------------------------
    Private Function 日付形式データ検索実行() As Boolean

        Dim intIndex As Integer
        Dim objItem As New C項目名管理

        With objItem
            日付形式データ検索実行 = .項目名検索(C項目名管理.管理区分_日付形式, "")
            If 日付形式データ検索実行 = False Then
                mstrエラー内容 = .エラー内容
            Else
                ' Resizes the array to the loaded count. With zero rows the upper bound becomes -1
                ' and the list is empty.
                ReDim Preserve mobj日付形式(.項目名件数 - 1)
                For intIndex = 0 To .項目名件数 - 1
                    With .項目名(intIndex)
                        ' Each row's first key becomes the code, and its three translations become
                        ' the name, the example and the format string.
                        mobj日付形式(intIndex).日付形式CD = .キー１
                        mobj日付形式(intIndex).日付形式名 = .翻訳１
                        mobj日付形式(intIndex).日付例 = .翻訳２
                        mobj日付形式(intIndex).日付形式 = .翻訳３
                    End With
                Next intIndex
            End If
        End With
    End Function

    Public ReadOnly Property 日付形式データ件数() As Integer
        Get
            日付形式データ件数 = UBound(mobj日付形式) + 1
        End Get
    End Property

    Friend ReadOnly Property 日付形式データ(ByVal intIndex As Integer) As st日付形式
        Get
            日付形式データ = mobj日付形式(intIndex)
        End Get
    End Property

    ''' <summary>
    ''' Linear search that reverses the index-to-code step of 取込項目登録. When no code matches, it
    ''' returns the default 0, which is also the index of the first entry.
    ''' </summary>
    Friend Function 日付形式CDtoIndex(ByVal str日付形式CD As String) As Integer
        Dim intIndex As Integer


        For intIndex = 0 To mobj日付形式.GetUpperBound(0)
            If mobj日付形式(intIndex).日付形式CD = str日付形式CD Then
                日付形式CDtoIndex = intIndex
                Exit For
            End If
        Next
    End Function
End Class
