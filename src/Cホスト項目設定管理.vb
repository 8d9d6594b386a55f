''' <summary>
''' Turns one host record, already split into fields, into a voter-register entry, following a
''' layout of item settings keyed by start position. Callers first run 初期設定 to load the code lookup
''' tables and the own municipality code. They then call 設定クリア, call 設定追加 once per setting line, and
''' call 設定チェック, which flags bad setting lines and builds the per-field list only when every line
''' passes. After that, 取込データ識別 is called once per record and its result is read from ＤＢ登録データ. The
''' positional array m桁別設定情報 and the per-field array m項目別設定情報 are the shared state, and each
''' record's converted values are written back into m項目別設定情報 before being mapped onto the register
''' structure. ByRef bln強制登録可 is cleared for values that must not be registered even by force, such
''' as over-long values or a missing personal number.
''' </summary>
Friend Class Cホスト項目設定管理
    ''' <summary>
    ''' Holds the error text copied from whichever lookup table failed to load in 項目名データ検索実行; it is
    ''' not cleared on later success.
    ''' </summary>
    Private mstrエラー内容 As String
    ''' <summary>
    ''' Own municipality code, set while loading the lookup tables; a move-out whose destination
    ''' code equals it is treated as in-prefecture.
    ''' </summary>
    Private mstr自治体コード As String = ""
    ''' <summary>
    ''' Set by a successful 設定チェック; when True, an in-prefecture or out-prefecture move-out reason is
    ''' re-decided from the destination municipality code instead of being kept as read.
    ''' </summary>
    Private mbln異動事由県内県外判定 As Boolean = False
    ''' <summary>
    ''' When True, a day or month of 0 or 00 becomes 01, and a date that is still invalid is retried
    ''' as the last day of its year and month.
    ''' </summary>
    Friend オプション_日付エラー修正 As Boolean = False
    ''' <summary>
    ''' When True, a single-detail current-address-1 field is cut at its first full-width space; the
    ''' first half stays address 1 and the second half is stored as address 2.
    ''' </summary>
    Friend オプション_住所１分割 As Boolean = False

#Region "定数定義"
    ''' <summary>
    ''' Attribute values are compared as whole strings here, while 取込データチェック dispatches on the first
    ''' letter only, so "flag" takes the "f" branch and both reason values take the "j" branch.
    ''' </summary>
    Private Const mstr項目属性_フラグ As String = "flag"
    Private Const mstr項目属性_異動事由 As String = "jiyu"
    ''' <summary>
    ''' Reason attribute that 設定チェック assigns when no position holds two or more details including a
    ''' reason; an unmatched value then becomes empty instead of raising 該当値以外.
    ''' </summary>
    Private Const mstr項目属性_異動事由フラグ As String = "jiyuf"
    ''' <summary>
    ''' Values stored for a flag item: ON when the data equals the setting's 該当値, OFF for anything
    ''' else, including empty data.
    ''' </summary>
    Private Const mstrフラグ項目設定値_ON As String = "1"
    Private Const mstrフラグ項目設定値_OFF As String = "0"

    ''' <summary>
    ''' int詳細Index marker for a field whose several details each take their own "start,length" slice
    ''' of the one value.
    ''' </summary>
    Private Const mint詳細Index_１項目複数データ As Integer = 9999
#End Region

    Friend Enum ファイル形式enum
        ＣＳＶ = 0
        固定長 = 1
    End Enum

    ''' <summary>
    ''' Setting-line errors; 設定チェック indexes the array by each setting's int行番号, so the caller must
    ''' size it to cover every line number used.
    ''' </summary>
    Friend Structure st項目設定エラー
        Dim bln先頭重複 As Boolean
        Dim bln幅不統一 As Boolean
        Dim bln項目重なり As Boolean
        Dim bln該当値未設定_複数項目 As Boolean
        Dim bln該当値未設定_フラグ項目 As Boolean
        Dim bln該当値桁数オーバー As Boolean
        Dim bln該当値同一 As Boolean
    End Structure

    ''' <summary>
    ''' One setting line. str属性's first letter picks the conversion, str幅 is the width used for
    ''' fixed-length layouts, and str該当値 is the matching value for flag and reason items or
    ''' "start,length" for the extra details of a multi-data field.
    ''' </summary>
    Friend Structure st項目設定
        Dim str項目CD As String
        Dim str項目名 As String
        Dim bln必須 As Boolean
        Dim str属性 As String
        Dim str個別属性 As String
        Dim str型 As String
        Dim str幅 As String
        Dim str該当値 As String
        Dim int行番号 As Integer
        Dim str取込値 As String
    End Structure

    ''' <summary>
    ''' Per-field import errors; any flag set here makes 項目別データ識別 return False.
    ''' </summary>
    Friend Structure st取込エラー
        Dim bln必須項目未設定 As Boolean
        Dim bln該当値以外 As Boolean
        Dim bln日付形式不一致 As Boolean
        Dim blnデータ長オーバー As Boolean
        Dim bln項目コード未登録 As Boolean
        Dim bln異動事由なし As Boolean
        Dim bln全角項目半角あり As Boolean
        Dim bln取込項目マスタ不正 As Boolean

        '一項目でもエラーが有ればtrue
        Friend Function Isエラー(ByRef obj取込エラー As st取込エラー) As Boolean
            Isエラー = False
            ' Returns whether any flag is set and ORs the flags into the caller's structure, so
            ' repeated calls build a summary of every error kind seen across fields.
            If Me.blnデータ長オーバー Or
                        Me.bln該当値以外 Or
                            Me.bln項目コード未登録 Or
                                Me.bln取込項目マスタ不正 Or
                                    Me.bln日付形式不一致 Or
                                        Me.bln必須項目未設定 Or
                                            Me.bln異動事由なし Or
                                                Me.bln全角項目半角あり Then
                Isエラー = True
                obj取込エラー.blnデータ長オーバー = obj取込エラー.blnデータ長オーバー Or
                                                Me.blnデータ長オーバー
                obj取込エラー.bln該当値以外 = obj取込エラー.bln該当値以外 Or
                                           Me.bln該当値以外
                obj取込エラー.bln項目コード未登録 =
                                obj取込エラー.bln項目コード未登録 Or
                                    Me.bln項目コード未登録
                obj取込エラー.bln取込項目マスタ不正 = obj取込エラー.bln取込項目マスタ不正 Or
                                                    Me.bln取込項目マスタ不正
                obj取込エラー.bln日付形式不一致 = obj取込エラー.bln日付形式不一致 Or
                                              Me.bln日付形式不一致
                obj取込エラー.bln必須項目未設定 = obj取込エラー.bln必須項目未設定 Or
                                              Me.bln必須項目未設定
                obj取込エラー.bln異動事由なし = obj取込エラー.bln異動事由なし Or
                                             Me.bln異動事由なし
                obj取込エラー.bln全角項目半角あり = obj取込エラー.bln全角項目半角あり Or
                                                Me.bln全角項目半角あり
            End If
        End Function
    End Structure

    ''' <summary>
    ''' One layout slot; the positional and per-field arrays both hold this type, and per-field
    ''' entries are copied from positional ones.
    ''' </summary>
    Private Structure st項目
        Friend str取込値 As String
        ''' <summary>
        ''' Outcome of matching: -2 means the slot has no details (a gap), -1 means a required value
        ''' was empty or a reason value matched no detail, 0 or more picks the matching detail, and
        ''' 9999 marks a multi-data field.
        ''' </summary>
        Friend int詳細Index As Integer
        Friend strエラー As st取込エラー
        Friend 項目詳細() As st項目設定
        Friend ReadOnly Property 詳細項目件数() As Integer
            Get
                If 項目詳細 Is Nothing Then
                    詳細項目件数 = 0
                Else
                    詳細項目件数 = 項目詳細.GetLength(0)
                End If
            End Get
        End Property
        ''' <summary>
        ''' Returns a copy of the element, so changes to a detail must go through the 項目詳細 array
        ''' directly.
        ''' </summary>
        Default Friend ReadOnly Property 詳細項目(ByVal intIndex As Integer) As st項目設定
            Get
                詳細項目 = Me.項目詳細(intIndex)
            End Get
        End Property
        ''' <summary>
        ''' Appends by growing the array one element at a time; called on an array element, it
        ''' changes that element in place.
        ''' </summary>
        Friend Sub 詳細項目追加(ByVal obj項目詳細 As st項目設定)
            Dim intIndex As Integer = 0

            If Not Me.項目詳細 Is Nothing Then
                ' Next free index is the upper bound plus one; an unallocated array starts at
                ' index 0.
                intIndex = Me.項目詳細.GetUpperBound(0) + 1
            End If
            ReDim Preserve Me.項目詳細(intIndex)
            Me.項目詳細(intIndex) = obj項目詳細
        End Sub
    End Structure

    ''' <summary>
    ''' Indexed by 1-based start position (a column number for CSV, a character position for fixed
    ''' length); index 0 is never read, and positions with no settings remain empty slots.
    ''' </summary>
    Private m桁別設定情報(-1) As st項目
    ''' <summary>
    ''' One entry per input field, in input order and including gap entries; rebuilt by 項目別設定情報作成
    ''' and overwritten with each record's values.
    ''' </summary>
    Private m項目別設定情報(-1) As st項目
#Region "項目別設定情報作成"
    ''' <summary>
    ''' Field lengths and names built alongside m項目別設定情報; lengths are filled only for fixed-length
    ''' layouts.
    ''' </summary>
    Private mint項目長配列(-1) As Integer
    Private mstr項目名配列(-1) As String
#End Region
    ''' <summary>
    ''' Register entry for the current record, rebuilt from scratch by 取込データＤＢ登録用取得.
    ''' </summary>
    Private mobj選挙人台帳 As C選挙人台帳管理.st選挙人台帳

#Region "項目名管理要素"
    ''' <summary>
    ''' Lookup tables loaded by 初期設定; the sex, relationship, voter-attribute, reason,
    ''' polling-district and town tables serve "c" items through 項目コードデータチェック.
    ''' </summary>
    Private mobj項目名管理_性別 As New C項目名管理
    Private mobj項目名管理_続柄 As New C項目名管理
    Private mobj項目名管理_選挙人属性 As New C項目名管理
    Private mobj項目名管理_異動事由 As New C項目名管理
    Private mobj項目名管理_投票区 As New C項目名管理
    Private mobj項目名管理_町丁目 As New C項目名管理
    Private mobj項目名管理_和暦元号 As New C項目名管理
    Private mobj項目名管理_自治体 As New C項目名管理
#End Region

    Public ReadOnly Property エラー内容() As String
        Get
            エラー内容 = mstrエラー内容
        End Get
    End Property

    ''' <summary>
    ''' Reads the per-field list, so it is meaningful only after a successful 設定チェック.
    ''' </summary>
    Public ReadOnly Property Is初回登録フラグ取り込み() As Boolean
        Get
            Is初回登録フラグ取り込み = Is取り込み項目設定(C選挙人台帳管理.初回登録フラグ)
        End Get
    End Property

    Public ReadOnly Property Is頁番号取り込み() As Boolean
        Get
            Is頁番号取り込み = Is取り込み項目設定(C選挙人台帳管理.頁番号)
        End Get
    End Property

    Public ReadOnly Property 項目長配列() As Integer()
        Get
            項目長配列 = mint項目長配列
        End Get
    End Property

    Public ReadOnly Property 項目名配列() As String()
        Get
            項目名配列 = mstr項目名配列
        End Get
    End Property

    ''' <summary>
    ''' Scans every detail of every per-field entry and stops at the first detail whose item code
    ''' matches.
    ''' </summary>
    Private Function Is取り込み項目設定(ByVal str取り込み項目コード As String) As Boolean
        Dim intI As Integer
        Dim intJ As Integer

        Is取り込み項目設定 = False
        For intI = 0 To m項目別設定情報.GetUpperBound(0)
            For intJ = 0 To m項目別設定情報(intI).詳細項目件数 - 1
                If m項目別設定情報(intI).詳細項目(intJ).str項目CD = str取り込み項目コード Then
                    Is取り込み項目設定 = True
                    Exit For
                End If
            Next
            If Is取り込み項目設定 = True Then
                Exit For
            End If
        Next
    End Function

    Friend ReadOnly Property ＤＢ登録データ() As C選挙人台帳管理.st選挙人台帳
        Get
            Return mobj選挙人台帳
        End Get
    End Property

    '初期設定
    Friend Function 初期設定() As Boolean
        初期設定 = False
        '項目名データ検索・登録
        初期設定 = 項目名データ検索実行()
    End Function

    ''' <summary>
    ''' Empties only the positional layout; the per-field list and arrays stay as they were until
    ''' the next successful 設定チェック rebuilds them.
    ''' </summary>
    Friend Sub 設定クリア()
        ReDim Me.m桁別設定情報(-1)
    End Sub

    Friend Sub 設定追加(ByVal str先頭 As String, ByRef obj項目設定 As st項目設定)
        Dim int先頭 As Integer

        ' CInt raises an error for a non-numeric start position.
        int先頭 = CInt(str先頭)
        ' Grows the array to reach the start position, so positions that are skipped become empty
        ' slots.
        If m桁別設定情報.GetUpperBound(0) < int先頭 Then
            ReDim Preserve Me.m桁別設定情報(int先頭)
        End If
        Me.m桁別設定情報(int先頭).詳細項目追加(obj項目設定)
    End Sub

    ''' <summary>
    ''' Validates the positional layout, setting flags in エラー情報 by line number and returning False
    ''' on any problem. Several details at one start position mean either alternative matching
    ''' values (reason items) or slices of one value. On success it builds the per-field list and
    ''' decides whether move-out reasons need in/out-prefecture judgement.
    ''' </summary>
    Friend Function 設定チェック(ByVal enmファイル形式 As ファイル形式enum,
                            ByRef エラー情報() As st項目設定エラー) As Boolean
        Dim intI As Integer
        Dim intJ As Integer
        Dim intK As Integer
        Dim blnデータ存在 As Boolean
        Dim blnフラグ有り As Boolean

        設定チェック = True
        blnフラグ有り = False
        ' Position 0 is never used.
        For intI = 1 To Me.m桁別設定情報.GetUpperBound(0)
            If Me.m桁別設定情報(intI).詳細項目件数 >= 1 Then
                With Me.m桁別設定情報(intI)
                    For intJ = 0 To .詳細項目件数 - 1
                        ' In fixed-length files the matching value must fit the field width.
                        If enmファイル形式 = ファイル形式enum.固定長 Then
                            '該当値長が幅以下か
                            If .詳細項目(intJ).str該当値.Length > CInt(.詳細項目(intJ).str幅) Then
                                エラー情報(.詳細項目(intJ).int行番号).bln該当値桁数オーバー = True
                                設定チェック = False
                            End If
                        End If

                        'フラグ項目で該当値が未設定の場合
                        If .詳細項目(intJ).str属性 = mstr項目属性_フラグ OrElse
                           .詳細項目(intJ).str属性 = mstr項目属性_異動事由 Then
                            ' Flag and reason items cannot work without a value to compare the
                            ' data against.
                            If .詳細項目(intJ).str該当値 = "" Then
                                エラー情報(.詳細項目(intJ).int行番号).bln該当値未設定_フラグ項目 = True
                                設定チェック = False
                            End If
                        End If

                    Next

                    '項目が二つ以上ある場合の項目該当値変換対象
                    If .詳細項目件数 >= 2 Then
                        ' With two or more details at one position, every detail needs a 該当値,
                        ' because it is either the value to match or the "start,length" slice.
                        For intJ = 0 To .詳細項目件数 - 1
                            '該当値が未設定
                            If .詳細項目(intJ).str該当値 = "" Then
                                エラー情報(.詳細項目(intJ).int行番号).bln該当値未設定_複数項目 = True
                                設定チェック = False
                            End If

                            ' Remembers that a multi-detail reason field exists; if none does,
                            ' single reason items are downgraded after the loop.
                            If .詳細項目(intJ).str属性 = mstr項目属性_異動事由 Then
                                blnフラグ有り = True
                            End If
                        Next

                        '該当値が重複している
                        For intJ = 0 To .詳細項目件数 - 2
                            ' Compares each pair once, marking both lines of a pair; in
                            ' fixed-length files all details at a position must share one width.
                            For intK = intJ + 1 To .詳細項目件数 - 1
                                If enmファイル形式 = ファイル形式enum.固定長 Then
                                    '同一項目で幅が一致しない時
                                    If .詳細項目(intJ).str幅 <> .詳細項目(intK).str幅 Then
                                        エラー情報(.詳細項目(intJ).int行番号).bln幅不統一 = True
                                        エラー情報(.詳細項目(intK).int行番号).bln幅不統一 = True
                                        設定チェック = False
                                    End If
                                End If
                                '該当値が一致した場合
                                If Not .詳細項目(intJ).str該当値 = "" Then
                                    ' Two details with the same matching value would make the
                                    ' match ambiguous.
                                    If .詳細項目(intJ).str該当値 = .詳細項目(intK).str該当値 Then
                                        エラー情報(.詳細項目(intJ).int行番号).bln該当値同一 = True
                                        エラー情報(.詳細項目(intK).int行番号).bln該当値同一 = True
                                        設定チェック = False
                                    End If
                                End If
                            Next
                        Next
                    End If
                End With

                ' Overlap check: a field starting at 5 with width 3 claims positions 6 and 7, so
                ' settings at either position, and this one, are flagged.
                If enmファイル形式 = ファイル形式enum.固定長 Then
                    '項目の重なりチェック
                    blnデータ存在 = False
                    ' The width of the first detail decides the span; the loop stops at the last
                    ' configured position.
                    For intJ = intI + 1 To intI + CInt(Me.m桁別設定情報(intI).詳細項目(0).str幅) - 1
                        ' Stops early at the end of the positional array.
                        If intJ > Me.m桁別設定情報.GetUpperBound(0) Then
                            Exit For
                        End If
                        With m桁別設定情報(intJ)
                            If .詳細項目件数 <> 0 Then
                                blnデータ存在 = True
                                For intK = 0 To .詳細項目件数 - 1
                                    エラー情報(.詳細項目(intK).int行番号).bln項目重なり = True
                                Next
                            End If
                        End With
                    Next
                    ' Flags the current position only when some later position inside its span is
                    ' also used.
                    If blnデータ存在 Then
                        For intK = 0 To Me.m桁別設定情報(intI).詳細項目件数 - 1
                            エラー情報(Me.m桁別設定情報(intI).詳細項目(intK).int行番号).bln項目重なり = True
                        Next
                        '取込エラー設定
                        設定チェック = False
                    End If
                End If
            End If
        Next
        ' Runs whether or not the checks above passed, rewriting the attribute through the 項目詳細
        ' array so the change persists.
        If blnフラグ有り = False Then
            For intI = 1 To Me.m桁別設定情報.GetUpperBound(0)
                If Me.m桁別設定情報(intI).詳細項目件数 >= 1 Then
                    For intJ = 0 To Me.m桁別設定情報(intI).詳細項目件数 - 1
                        If Me.m桁別設定情報(intI).詳細項目(intJ).str属性 = mstr項目属性_異動事由 Then
                            ' A lone reason item then acts as a flag: data that matches nothing is
                            ' emptied instead of becoming an error.
                            Me.m桁別設定情報(intI).項目詳細(intJ).str属性 = mstr項目属性_異動事由フラグ
                        End If
                    Next
                End If
            Next
        End If

        ' The per-field list is rebuilt only for a valid layout, so an invalid layout leaves the
        ' previous one in place.
        If 設定チェック Then
            項目別設定情報作成(enmファイル形式)
            mbln異動事由県内県外判定 = False
            ' Judgement is enabled unless both the in-prefecture and the out-prefecture move-out
            ' codes are configured as items.
            If Not Is取り込み項目設定(C選挙人台帳管理.異動事由_県内転出) OrElse
               Not Is取り込み項目設定(C選挙人台帳管理.異動事由_県外転出) Then
                mbln異動事由県内県外判定 = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Turns the positional layout into the per-field list. A used position yields one entry named
    ''' after its first detail; in fixed length, consecutive unused positions merge into one unnamed
    ''' filler entry whose length is their count. Example: width 3 at position 1, nothing at 4 and
    ''' 5, and width 2 at 6 give lengths 3, 2, 2 and names name, "", name.
    ''' </summary>
    Private Sub 項目別設定情報作成(ByVal enmファイル形式 As ファイル形式enum)
        Dim intI As Integer
        Dim intJ As Integer = -1
        Dim blnデータなし As Boolean = True
        Dim int幅 As Integer

        ' All three arrays are cleared so they stay index-aligned with one another.
        ReDim mint項目長配列(-1)
        ReDim mstr項目名配列(-1)
        ReDim m項目別設定情報(-1)

        ' The loop variable is also advanced inside the loop, to skip the rest of a fixed-length
        ' field's width.
        For intI = 1 To Me.m桁別設定情報.GetUpperBound(0)
            If Me.m桁別設定情報(intI).詳細項目件数 >= 1 Then
                blnデータなし = False
                intJ += 1
                ' The width of the first detail is used; 設定チェック has already required equal widths.
                If enmファイル形式 = ファイル形式enum.固定長 Then
                    ReDim Preserve mint項目長配列(intJ)
                    int幅 = CInt(Me.m桁別設定情報(intI).詳細項目(0).str幅)
                    Me.mint項目長配列(intJ) = int幅
                End If
                ReDim Preserve mstr項目名配列(intJ)
                Me.mstr項目名配列(intJ) = Me.m桁別設定情報(intI).詳細項目(0).str項目名
                ReDim Preserve m項目別設定情報(intJ)
                Me.m項目別設定情報(intJ) = Me.m桁別設定情報(intI)
                If enmファイル形式 = ファイル形式enum.固定長 Then
                    ' Jumps past the remaining positions of this field; the loop's own step adds
                    ' the final one.
                    intI += int幅 - 1
                End If
            Else
                If enmファイル形式 = ファイル形式enum.固定長 Then
                    ' Opens a new filler entry only at the start or right after a data entry;
                    ' blnデータなし records whether the last entry was a filler.
                    If intJ < 0 Or Not blnデータなし Then
                        intJ += 1
                        ReDim Preserve mint項目長配列(intJ)
                        mint項目長配列(intJ) = 0
                        ReDim Preserve mstr項目名配列(intJ)
                        mstr項目名配列(intJ) = ""
                        blnデータなし = True
                        ReDim Preserve Me.m項目別設定情報(intJ)
                    End If
                    ' Each empty position lengthens the current filler entry by one character.
                    mint項目長配列(intJ) += 1
                Else
                    ' In CSV each empty column is its own unnamed entry with no details, so column
                    ' indexes stay aligned with the input.
                    intJ += 1

                    ReDim Preserve mstr項目名配列(intJ)
                    mstr項目名配列(intJ) = ""

                    ReDim Preserve Me.m項目別設定情報(intJ)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Converts one record: field checks come first, and the register entry is built when they pass
    ''' or when forced registration is still allowed. The result is True only if both steps succeed.
    ''' </summary>
    Friend Function 取込データ識別(ByRef str項目別データ() As String,
                             ByRef str項目別エラー() As st取込エラー,
                             ByRef bln強制登録可 As Boolean) As Boolean
        取込データ識別 = True
        取込データ識別 = 項目別データ識別(str項目別データ, str項目別エラー, bln強制登録可)

        ' Under forced registration the register is still filled despite field errors, but the
        ' returned value stays False.
        If 取込データ識別 Or bln強制登録可 Then
            '項目別データより、ＤＢ登録用データを抽出
            取込データ識別 = 取込データ識別 And 取込データＤＢ登録用取得(str項目別エラー)
        End If
    End Function

    ''' <summary>
    ''' Checks and converts each field in place in m項目別設定情報. The error array is resized to the input
    ''' length and gets an entry only for fields that fail; bln強制登録可 may be cleared along the way.
    ''' Reason fields are matched against their details, single-detail fields are converted
    ''' directly, and multi-detail fields are sliced by "start,length".
    ''' </summary>
    Private Function 項目別データ識別(ByRef str項目別データ() As String,
                                ByRef str項目別エラー() As st取込エラー,
                                ByRef bln強制登録可 As Boolean) As Boolean
        Dim intI As Integer
        Dim intJ As Integer
        Dim int幅 As Integer
        Dim str取込データ As String
        Dim str前半 As String
        Dim str後半 As String
        Dim int取得位置 As Integer
        Dim str該当値 As String
        Dim int取得長 As Integer
        Dim int開始位置 As Integer

        項目別データ識別 = True
        ' Resizing replaces the caller's array with a fresh one, so errors from the previous
        ' record are gone.
        ReDim str項目別エラー(str項目別データ.Length - 1)
        For intI = 0 To m項目別設定情報.GetUpperBound(0)
            ' Each record's values and errors are its own: the columns a record lacks (input with
            ' fewer columns than the layout) stay empty. Extra input columns are ignored.
            m項目別設定情報(intI).str取込値 = ""
            m項目別設定情報(intI).strエラー = Nothing
            ' Data with fewer fields than the layout leaves the remaining entries empty;
            ' 取込データＤＢ登録用取得 skips them.
            If str項目別データ.GetUpperBound(0) < intI Then
                Continue For
            End If

            With m項目別設定情報(intI)
                .str取込値 = str項目別データ(intI).Trim()
                .int詳細Index = 0

                ' Gap entries have no details and are marked -2, so later steps ignore their data.
                Select Case .詳細項目件数
                    Case 0
                        ' Value is kept but never mapped to the register.
                        .int詳細Index = -2
                    Case Else
                        int幅 = 0
                        ' For CSV the width is usually empty; TryParse then leaves 0 and no
                        ' truncation happens.
                        Integer.TryParse(.詳細項目(0).str幅, int幅)
                        If int幅 > 0 Then
                            If .str取込値.Length > int幅 Then
                                .str取込値 = .str取込値.Substring(0, int幅)
                            End If
                        End If
                        ' Reason fields are looked up by matching value rather than converted by
                        ' 取込データチェック.
                        If .詳細項目(0).str属性 = mstr項目属性_異動事由 OrElse
                           .詳細項目(0).str属性 = mstr項目属性_異動事由フラグ Then
                            ' An empty value on a required detail fails here, with the index set
                            ' to -1; an empty value that is not required passes with nothing to
                            ' match.
                            If Not 必須項目未設定チェック(m項目別設定情報(intI),
                                                    bln強制登録可) Then
                                項目別データ識別 = False
                                str項目別エラー(intI) = .strエラー
                            Else
                                If .str取込値.Length > 0 Then
                                    'まず該当値以外項目に存在しているか
                                    .int詳細Index = -1

                                    For intJ = 0 To .詳細項目件数 - 1
                                        If .詳細項目(intJ).str該当値 = .str取込値 Then
                                            .int詳細Index = intJ
                                            ' Stores the item code without its first character;
                                            ' for a reason detail this is the reason code that
                                            ' 取込データＤＢ登録用取得 compares.
                                            .str取込値 = .詳細項目(intJ).str項目CD.Substring(1)
                                            Exit For
                                        End If
                                    Next
                                    ' Nothing matched, so the index stays -1.
                                    If .int詳細Index = -1 Then
                                        '異動事由フラグを判定項目とした場合のヌル値対応
                                        If .詳細項目(0).str属性 = mstr項目属性_異動事由フラグ Then
                                            ' Empty value means the whole field is skipped when
                                            ' the register is built.
                                            .str取込値 = ""
                                        Else
                                            .strエラー.bln該当値以外 = True
                                            項目別データ識別 = False
                                            str項目別エラー(intI) = .strエラー
                                            '桁数がおおきいものはＤＢサイズオーバーの恐れあり
                                            If .str取込値.Length > 5 Then
                                                ' Unmatched values longer than 5 characters block
                                                ' forced registration; shorter ones may still be
                                                ' stored raw as the resident-register reason.
                                                bln強制登録可 = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Single-detail fields are converted in place by 取込データチェック, with the
                            ' index fixed at 0.
                            If .詳細項目件数 = 1 Then
                                .int詳細Index = 0
                                ' Address splitting applies only when the single detail is current
                                ' address 1.
                                If .詳細項目(0).str項目CD = C選挙人台帳管理.現住所１ Then
                                    If オプション_住所１分割 Then
                                        str前半 = ""
                                        str後半 = ""
                                        文字列２分割(.str取込値, str前半, str後半)
                                        ' The first half is converted and then the required check
                                        ' runs on the still-unsplit value; because of OrElse, the
                                        ' required check is skipped when conversion fails.
                                        If Not 取込データチェック(str前半, .項目詳細(.int詳細Index), .strエラー, bln強制登録可) OrElse
                                                Not 必須項目未設定チェック(m項目別設定情報(intI), bln強制登録可) Then
                                            項目別データ識別 = False
                                            str項目別エラー(intI) = .strエラー
                                        End If
                                        ' The second half is checked as well, so an over-long
                                        ' address 2 is reported on the same field.
                                        If Not 取込データチェック(str後半, .項目詳細(.int詳細Index), .strエラー, bln強制登録可) Then
                                            項目別データ識別 = False
                                            str項目別エラー(intI) = .strエラー
                                        End If

                                        ' The second half is kept on detail 0 and later stored as
                                        ' address 2 by 取込データＤＢ登録用取得.
                                        .str取込値 = str前半
                                        .項目詳細(0).str取込値 = str後半
                                        ' Skips the generic check below, which would otherwise
                                        ' convert the first half again.
                                        Continue For
                                    End If
                                End If
                                ' Converts the value in place; the required check runs only if
                                ' conversion succeeded.
                                If Not 取込データチェック(.str取込値, .項目詳細(.int詳細Index), .strエラー, bln強制登録可) OrElse
                                        Not 必須項目未設定チェック(m項目別設定情報(intI), bln強制登録可) Then
                                    項目別データ識別 = False
                                    str項目別エラー(intI) = .strエラー
                                End If
                            Else
                                ' Several non-reason details share one value; each detail takes
                                ' its own slice and is stored under its own item code.
                                .int詳細Index = mint詳細Index_１項目複数データ
                                For intJ = 0 To .詳細項目件数 - 1
                                    ' 該当値 holds "start,length" with a 1-based start, for example
                                    ' "3,4" takes characters 3 to 6.
                                    int取得位置 = .項目詳細(intJ).str該当値.IndexOf(",")
                                    int開始位置 = CInt(.項目詳細(intJ).str該当値.Substring(0, int取得位置))
                                    int取得長 = CInt(.項目詳細(intJ).str該当値.Substring(int取得位置 + 1))
                                    str該当値 = ""
                                    ' With "3,4", a value of 7 characters gives characters 3 to 6,
                                    ' a 4-character value gives only characters 3 and 4, and a
                                    ' 2-character value gives an empty slice.
                                    If .str取込値.Length >= int開始位置 Then
                                        If .str取込値.Length >= int開始位置 + int取得長 - 1 Then
                                            str該当値 = .str取込値.Substring(int開始位置 - 1, int取得長)
                                        Else
                                            str該当値 = .str取込値.Substring(int開始位置 - 1)
                                        End If
                                    End If
                                    ' Each slice is converted in place; an empty slice that
                                    ' converts cleanly is then checked against the detail's own
                                    ' required flag.
                                    If Not 取込データチェック(str該当値,
                                            .項目詳細(intJ), .strエラー, bln強制登録可) Then
                                        項目別データ識別 = False
                                        str項目別エラー(intI) = .strエラー
                                    ElseIf str該当値.Length = 0 Then
                                        If .項目詳細(intJ).bln必須 Then
                                            .strエラー.bln必須項目未設定 = True
                                            項目別データ識別 = False
                                            str項目別エラー(intI) = .strエラー
                                        End If
                                    End If
                                    ' Stored on the detail so the register step can map each slice
                                    ' separately.
                                    .項目詳細(intJ).str取込値 = str該当値
                                Next
                            End If
                        End If
                End Select
            End With
        Next
    End Function

    Private Sub 文字列２分割(ByVal str文字列 As String, ByRef str前半 As String, ByRef str後半 As String)
        Dim int間隔位置 As Integer
        Dim int非空白位置 As Integer

        str前半 = str文字列
        str後半 = ""

        With str文字列
            If .Length > 0 Then
                int非空白位置 = 0
                ' Skips leading full-width spaces so a space at the start is not taken as the
                ' split point.
                Do While .Substring(int非空白位置, 1) = "　"
                    int非空白位置 += 1
                Loop
                ' Searches from the first non-space character, so the result is -1 or an index
                ' inside the text.
                int間隔位置 = .IndexOf("　", int非空白位置)

                If int間隔位置 > 0 Then
                    str前半 = .Substring(0, int間隔位置)
                    str後半 = .Substring(int間隔位置 + 1)
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Fails only for an empty value with a required detail, marking the entry with index -1 and
    ''' 必須項目未設定. A missing personal number also forbids forced registration. The entry is passed
    ''' ByRef, so the array element passed in is changed directly.
    ''' </summary>
    Private Function 必須項目未設定チェック(ByRef obj項目別設定情報 As st項目,
                                   ByRef bln強制登録可 As Boolean) As Boolean
        Dim intK As Integer
        必須項目未設定チェック = True
        ' Non-empty values pass without checking any detail.
        If obj項目別設定情報.str取込値.Length = 0 Then
            For intK = 0 To obj項目別設定情報.詳細項目件数 - 1
                If obj項目別設定情報.詳細項目(intK).bln必須 Then
                    obj項目別設定情報.int詳細Index = -1
                    obj項目別設定情報.strエラー.bln必須項目未設定 = True
                    必須項目未設定チェック = False
                    ' Only the personal number among required items blocks forced registration
                    ' when missing.
                    If obj項目別設定情報.詳細項目(intK).str項目CD = C選挙人台帳管理.個人番号 Then
                        bln強制登録可 = False
                    End If
                    Exit For
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Validates one value against a detail and rewrites strデータ to its stored form. The first
    ''' letter of the attribute picks the rule: d date, f flag, j reason, c code lookup, anything
    ''' else a length limit, with a leading z also requiring full-width text. Failures set flags in
    ''' strエラー and return False.
    ''' </summary>
    Private Function 取込データチェック(ByRef strデータ As String,
                                 ByVal 項目詳細 As st項目設定,
                                 ByRef strエラー As st取込エラー,
                                 ByRef bln強制登録可 As Boolean) As Boolean
        Dim str変換データ As String = ""
        Dim str型 As String
        Dim str幅 As String

        取込データチェック = False
        ' An empty attribute raises an error here.
        str型 = 項目詳細.str属性.Substring(0, 1)
        Select Case str型
            Case "d"
                ' All-zero or blank dates count as no date and are stored empty.
                If strデータ = StrDup(strデータ.Length, "0") OrElse
                   strデータ.Trim() = "" Then
                    strデータ = ""
                    取込データチェック = True
                Else
                    ' str型 carries the date pattern; a result of yyyyMMdd replaces the data.
                    str変換データ = 日付データチェック(項目詳細.str型, strデータ)
                    If str変換データ <> "" Then
                        strデータ = str変換データ
                        取込データチェック = True
                    Else
                        strエラー.bln日付形式不一致 = True
                        ' Unreadable dates longer than 8 characters block forced registration.
                        If strデータ.Length > 8 Then
                            bln強制登録可 = False
                        End If
                    End If
                End If
            ' Flags always pass; any data other than the matching value is stored as OFF.
            Case "f"   'フラグ項目
                If 項目詳細.str該当値 = strデータ Then
                    strデータ = mstrフラグ項目設定値_ON
                Else
                    strデータ = mstrフラグ項目設定値_OFF
                End If
                取込データチェック = True
            ' A matching value is stored as characters 2 and 3 of the item code; anything else
            ' becomes Nothing, which the register step skips.
            Case "j"   '異動事由項目
                If 項目詳細.str該当値 = strデータ Then
                    ' Takes two characters from index 1, so the item code needs at least 3
                    ' characters.
                    strデータ = 項目詳細.str項目CD.Substring(1, 2)
                Else
                    strデータ = Nothing
                End If
                取込データチェック = True
            ' Characters 2 and 3 of the attribute name the lookup table; the host code is replaced
            ' by the registered code.
            Case "c"   '種別コード項目
                ' An empty result means the code is unknown, or the data is empty and nothing
                ' matched it.
                str変換データ = 項目コードデータチェック(項目詳細.str属性.Substring(1, 2), strデータ)
                If str変換データ <> "" Then
                    strデータ = str変換データ
                    取込データチェック = True
                Else
                    ' Empty data fails only when the detail is required.
                    If strデータ.Length = 0 Then
                        If 項目詳細.bln必須 Then
                            strエラー.bln必須項目未設定 = True
                        Else
                            取込データチェック = True
                        End If
                    Else
                        strエラー.bln項目コード未登録 = True
                    End If
                    ' 個別属性 must be numeric here; data longer than it blocks forced registration.
                    If strデータ.Length > CInt(項目詳細.str個別属性) Then
                        bln強制登録可 = False
                    End If
                End If
            Case Else
                Dim blnチェックOK As Boolean = True
                ' Attribute "z20" means full-width text of at most 20 characters, and a plain "8"
                ' means at most 8 characters of any kind.
                If str型 = "z" Then
                    Dim str全角データ As String = ""

                    ' On failure the data is replaced by the string that 全角データチェック returns, and
                    ' the length check still runs but the result stays False.
                    If Not 全角データチェック(strデータ, str全角データ) Then
                        '正文取り出し
                        strデータ = str全角データ
                        blnチェックOK = False
                        strエラー.bln全角項目半角あり = True
                    End If

                    ' The width follows the leading z.
                    str幅 = 項目詳細.str属性.Substring(1)
                Else
                    str幅 = 項目詳細.str属性
                End If
                '幅は数字であること
                '数字の時長さチェック
                If IsNumeric(str幅) Then
                    ' Length is counted in characters, not bytes.
                    If strデータ.Length <= CInt(str幅) Then
                        取込データチェック = blnチェックOK
                    Else
                        strエラー.blnデータ長オーバー = True
                        bln強制登録可 = False
                    End If
                Else
                    strエラー.bln取込項目マスタ不正 = True
                End If
        End Select
    End Function

    ''' <summary>
    ''' Returns the date as yyyyMMdd, or "" when no valid date can be formed. An era digit prefix is
    ''' first swapped for the era text from the lookup table. The date is then cut into year, month
    ''' and day, either at separators or by fixed positions from the right.
    ''' </summary>
    Private Function 日付データチェック(ByVal str形式 As String, ByVal str日付データ As String) As String
        Dim intI As Integer
        Dim str日付 As String = ""
        Dim str変換日付 As String = ""
        Dim str修正変換日 As String = ""
        Dim strPartDate(2) As String
        Dim str和暦元号 As String = ""

        strPartDate(0) = ""
        strPartDate(1) = ""
        strPartDate(2) = ""
        With str日付データ
            Select Case str形式
                ' Patterns starting with n use a one-character era number; an unknown number
                ' empties the data so the result is "".
                Case "nyy/mm/dd", "nyymmdd"
                    str和暦元号 = 元号数字to元号漢字(.Substring(0, 1))
                    If Not str和暦元号.Length = 0 Then
                        str日付データ = str和暦元号 & .Substring(1)
                    Else
                        str日付データ = ""
                    End If
                ' The same for two-character era numbers.
                Case "nnyy/mm/dd", "nnyymmdd"
                    str和暦元号 = 元号数字to元号漢字(.Substring(0, 2))
                    If Not str和暦元号.Length = 0 Then
                        str日付データ = str和暦元号 & .Substring(2)
                    Else
                        str日付データ = ""
                    End If
            End Select
        End With
        With str日付データ
            ' A pattern containing "/" is split at the input's non-digit characters rather than at
            ' fixed positions.
            If str形式.IndexOf("/") > 0 Then
                '■日付形式に"/"挿入項目がある場合
                '年月日を分割し、年月日それぞれを設定する
                Dim int分割数 As Integer
                Dim str文字 As String

                int分割数 = 2
                ' Scans from the right: digits build the current part and each non-digit moves to
                ' the previous part. For a 10-character "yyyy/mm/dd", the day and month are taken,
                ' and at the second separator the year becomes the 4 characters before it.
                For intI = .Length - 1 To 0 Step -1
                    str文字 = .Substring(intI, 1)
                    If IsNumeric(str文字) Then
                        strPartDate(int分割数) = str文字 & strPartDate(int分割数)
                    Else
                        int分割数 -= 1
                    End If
                    If int分割数 = 0 Then
                        ' Everything left of the separator becomes the year, so an era text prefix
                        ' stays in the year part.
                        strPartDate(int分割数) = .Substring(0, intI)
                        Exit For
                    End If
                Next
            Else
                ' Without separators the last 2 characters are the day, the 2 before them the
                ' month, and the rest the year; inputs shorter than 6 characters leave all parts
                ' empty.
                If .Length >= 6 Then
                    strPartDate(0) = .Substring(0, .Length - 4)
                    strPartDate(1) = .Substring(.Length - 4, 2)
                    strPartDate(2) = .Substring(.Length - 2, 2)
                End If
            End If
            ' Full-width digits are narrowed only for the zero test; the parts themselves keep
            ' their original characters.
            If オプション_日付エラー修正 Then
                Dim str日 As String = StrConv(strPartDate(2), vbNarrow)
                Dim str月 As String = StrConv(strPartDate(1), vbNarrow)
                ' Zero day or month becomes 01 before the main date string is built.
                If str日 = "0" Or
                    str日 = "00" Then
                    strPartDate(2) = "01"
                End If
                If str月 = "0" Or
                    str月 = "00" Then
                    strPartDate(1) = "01"
                End If
                ' Backup with day 01, used only if the main date is invalid.
                str修正変換日 = strPartDate(0) & "/" & strPartDate(1) & "/" & "01"
            End If
            str変換日付 = strPartDate(0) & "/" & strPartDate(1) & "/" & strPartDate(2)
        End With
        ' IsDate and CDate follow the current culture's parsing rules.
        If IsDate(str変換日付) Then
            str日付 = CDate(str変換日付).ToString("yyyyMMdd")
        Else
            If IsDate(str修正変換日) Then
                ' First of the month plus one month minus one day gives the month's last day, so
                ' day 31 in a 30-day month becomes day 30.
                str日付 = CDate(str修正変換日).AddMonths(1).AddDays(-1).ToString("yyyyMMdd")
            End If
        End If

        日付データチェック = str日付
    End Function
    ''' <summary>
    ''' Looks the era number up in the era table and returns that entry's 翻訳１, or "" when the number
    ''' is not found.
    ''' </summary>
    Private Function 元号数字to元号漢字(ByVal str元号数字 As String) As String
        Dim str元号漢字 As String = ""
        Dim int検索状況 As Integer
        Dim obj和暦項目名 As C項目名管理

        obj和暦項目名 = mobj項目名管理_和暦元号
        int検索状況 = obj和暦項目名.項目名抽出データ検索(str元号数字)
        If int検索状況 >= 0 Then
            str元号漢字 = obj和暦項目名(int検索状況).翻訳１
        End If
        元号数字to元号漢字 = str元号漢字
    End Function

    ''' <summary>
    ''' Rebuilds mobj選挙人台帳 from the converted field values. Move date and reason are collected
    ''' across fields and written last, to the slot named by the reason detail's 個別属性. A move date
    ''' without a reason sets 異動事由なし on the date field's error and returns False.
    ''' </summary>
    Private Function 取込データＤＢ登録用取得(ByRef str項目別エラー() As st取込エラー) As Boolean
        Dim intI As Integer
        Dim str異動日 As String = ""
        Dim str異動事由 As String = ""
        Dim str訂正登録 As String = ""
        Dim int異動日Index As Integer = 0

        取込データＤＢ登録用取得 = True
        '選挙人台帳登録データ領域初期化
        mobj選挙人台帳 = Nothing
        ' Empty or Nothing values are skipped, including gap fields and blank slices.
        For intI = 0 To m項目別設定情報.GetUpperBound(0)
            With m項目別設定情報(intI)

                ' ■ 取り込み値がヌルではない かつ 空白列でない
                If .str取込値 IsNot Nothing AndAlso
                    .str取込値.Length <> 0 Then

                    ' Index -2 is not handled, so gap fields contribute nothing.
                    Select Case .int詳細Index
                        ' With a non-empty value, -1 means an unmatched reason; it is stored raw
                        ' as the resident-register reason, but not for the flag-style attribute,
                        ' whose value was already emptied.
                        Case -1
                            If .詳細項目(0).str属性 = mstr項目属性_異動事由 Then
                                mobj選挙人台帳.住基異動事由 = .str取込値
                            End If
                        ' Every slice is stored under its own detail's item code.
                        Case mint詳細Index_１項目複数データ
                            Dim intJ As Integer
                            For intJ = 0 To .詳細項目件数 - 1
                                With .詳細項目(intJ)
                                    取込データＤＢ登録用項目別保存(.str項目CD, .str取込値)
                                End With
                            Next
                        ' Only the matched or single detail's item code decides where the value
                        ' goes.
                        Case Is >= 0
                            '訂正フラグの抽出
                            Dim str項目CD As String = .項目詳細(.int詳細Index).str項目CD
                            Dim str項目種別 As String = str項目CD.Substring(0, 1)

                            Select Case str項目CD
                                ' Held until the end, because the date's slot depends on which
                                ' reason item matched.
                                Case C選挙人台帳管理.異動日
                                    '異動日
                                    str異動日 = .str取込値
                                    int異動日Index = intI
                                ' A reason code in this range decides both the reason and, through
                                ' 個別属性, which register slot receives the reason and date.
                                Case C選挙人台帳管理.異動事由_最小コード To C選挙人台帳管理.異動事由_最大コード     '選管異動事由
                                    '異動事由が県内か否か判断を行う項目
                                    str異動事由 = .str取込値
                                    ' 個別属性 of the matched reason detail, "j", "s1", "s2" or "t",
                                    ' picks the slot in the Select below.
                                    str訂正登録 = .項目詳細(.int詳細Index).str個別属性
                                Case Else
                                    '取込値代入
                                    取込データＤＢ登録用項目別保存(str項目CD, .str取込値)

                                    ' When splitting is on, the second half saved on detail 0
                                    ' becomes address 2.
                                    If str項目CD = C選挙人台帳管理.現住所１ Then
                                        If オプション_住所１分割 Then
                                            取込データＤＢ登録用項目別保存(C選挙人台帳管理.現住所２, .項目詳細(0).str取込値)
                                        End If
                                    End If
                            End Select
                    End Select
                End If

            End With
        Next
        '異動事由が県内県外判定を行わなくては成らない場合には、判定して設定する
        If str異動事由.Length = 0 Then
            '異動事由が組み込まれていない場合
            If str異動日.Length <> 0 Then
                '異動事由が組み込まれていないにもかかわらず異動日が設定されている
                str項目別エラー(int異動日Index).bln異動事由なし = True
                ' The date is still stored, as the resident-register move date, so forced
                ' registration keeps it.
                mobj選挙人台帳.住基異動日 = str異動日
                取込データＤＢ登録用取得 = False
            End If
        Else
            ' Only the two move-out reasons are re-decided, and only when judgement was enabled by
            ' 設定チェック.
            If mbln異動事由県内県外判定 AndAlso
               (str異動事由 = C選挙人台帳管理.異動事由_県内転出.Substring(1, 2) Or
                str異動事由 = C選挙人台帳管理.異動事由_県外転出.Substring(1, 2)) Then
                ' A missing, empty or all-zero destination code, or one equal to the own
                ' municipality code, is taken as an in-prefecture move; any other code means
                ' out-of-prefecture.
                If mobj選挙人台帳.異動先自治体コード Is Nothing OrElse
                    mobj選挙人台帳.異動先自治体コード.Length = 0 OrElse
                    mobj選挙人台帳.異動先自治体コード.Replace("0", "").Length = 0 OrElse
                    mobj選挙人台帳.異動先自治体コード = mstr自治体コード Then
                    ' Reason codes are compared and stored as characters 2 and 3 of the item code,
                    ' the same form 項目別データ識別 stores.
                    str異動事由 = C選挙人台帳管理.異動事由_県内転出.Substring(1, 2)
                Else
                    str異動事由 = C選挙人台帳管理.異動事由_県外転出.Substring(1, 2)
                End If
            End If

            ' Any other 個別属性 value leaves both the reason and the date unset.
            Select Case str訂正登録
                Case "j"
                    mobj選挙人台帳.住基異動事由 = str異動事由
                    mobj選挙人台帳.住基異動日 = str異動日
                Case "s1"
                    mobj選挙人台帳.選管異動事由１ = str異動事由
                    mobj選挙人台帳.選管異動日１ = str異動日
                Case "s2"
                    mobj選挙人台帳.選管異動事由２ = str異動事由
                    mobj選挙人台帳.選管異動日２ = str異動日
                Case "t"
                    mobj選挙人台帳.転出異動事由 = str異動事由
                    mobj選挙人台帳.転出異動日 = str異動日
                Case Else
                    '異動フラグがセットされていない場合（取込を行っていない場合）異動事由も設定しない
            End Select
        End If

    End Function

    ''' <summary>
    ''' Copies one value into the register field that matches the item code; codes with no case here
    ''' are dropped without error.
    ''' </summary>
    Private Sub 取込データＤＢ登録用項目別保存(ByVal str項目CD As String,
                                    ByVal str取込値 As String)
        ' Reason and move-date codes have no case here because 取込データＤＢ登録用取得 handles them
        ' separately.
        Select Case str項目CD
            Case C選挙人台帳管理.個人番号
                mobj選挙人台帳.個人番号 = str取込値
            Case C選挙人台帳管理.区コード
                mobj選挙人台帳.区コード = str取込値
            Case C選挙人台帳管理.投票区
                mobj選挙人台帳.投票区 = str取込値
            Case C選挙人台帳管理.簿冊番号
                mobj選挙人台帳.簿冊番号 = str取込値
            Case C選挙人台帳管理.頁番号
                mobj選挙人台帳.頁番号 = str取込値
            Case C選挙人台帳管理.行番号
                mobj選挙人台帳.行番号 = str取込値
            Case C選挙人台帳管理.性別
                mobj選挙人台帳.性別 = str取込値
            Case C選挙人台帳管理.カナ氏名
                mobj選挙人台帳.カナ氏名 = str取込値
            Case C選挙人台帳管理.漢字氏名
                mobj選挙人台帳.漢字氏名 = str取込値
            Case C選挙人台帳管理.生年月日
                mobj選挙人台帳.生年月日 = str取込値
            Case C選挙人台帳管理.自治体コード
                mobj選挙人台帳.自治体コード = str取込値
            Case C選挙人台帳管理.町丁字コード
                mobj選挙人台帳.町丁字コード = str取込値
            Case C選挙人台帳管理.町丁字名
                mobj選挙人台帳.町丁字名 = str取込値
            Case C選挙人台帳管理.現住所郵便番号
                mobj選挙人台帳.現住所郵便番号 = str取込値
            Case C選挙人台帳管理.現住所１
                mobj選挙人台帳.現住所１ = str取込値
            Case C選挙人台帳管理.現住所２
                mobj選挙人台帳.現住所２ = str取込値
            Case C選挙人台帳管理.現住所_番地
                mobj選挙人台帳.現住所_番地 = str取込値
            Case C選挙人台帳管理.現住所_号
                mobj選挙人台帳.現住所_号 = str取込値
            Case C選挙人台帳管理.現住所_枝番
                mobj選挙人台帳.現住所_枝番 = str取込値
            Case C選挙人台帳管理.転入届出日
                mobj選挙人台帳.転入届出日 = str取込値
            Case C選挙人台帳管理.属性
                mobj選挙人台帳.属性 = str取込値
            Case C選挙人台帳管理.異動先自治体コード
                mobj選挙人台帳.異動先自治体コード = str取込値
            Case C選挙人台帳管理.異動先郵便番号
                mobj選挙人台帳.異動先郵便番号 = str取込値
            Case C選挙人台帳管理.異動先住所１
                mobj選挙人台帳.異動先住所１ = str取込値
            Case C選挙人台帳管理.異動先住所２
                mobj選挙人台帳.異動先住所２ = str取込値
            Case C選挙人台帳管理.世帯コード
                mobj選挙人台帳.世帯コード = str取込値
            Case C選挙人台帳管理.続柄コード
                mobj選挙人台帳.続柄コード = str取込値
            Case C選挙人台帳管理.ＤＶフラグ
                mobj選挙人台帳.ＤＶフラグ = str取込値
            Case C選挙人台帳管理.初回登録フラグ
                mobj選挙人台帳.初回登録フラグ = str取込値
        End Select
    End Sub

    ''' <summary>
    ''' Loads the lookup tables in a fixed order and stops at the first failure, copying its error
    ''' text to mstrエラー内容. Returns True only if every table loaded.
    ''' </summary>
    Private Function 項目名データ検索実行() As Boolean
        項目名データ検索実行 = True
        ' Each later table loads only if all earlier ones succeeded.
        If 項目名データ検索実行 = True Then
            '■性別
            With mobj項目名管理_性別

                項目名データ検索実行 = .項目名検索(C項目名管理.管理区分_性別, "")

                If 項目名データ検索実行 = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If
        If 項目名データ検索実行 = True Then
            '■続柄
            With mobj項目名管理_続柄
                項目名データ検索実行 = .項目名検索(C項目名管理.管理区分_続柄, "")
                If 項目名データ検索実行 = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If
        If 項目名データ検索実行 = True Then
            '■選挙人属性
            With mobj項目名管理_選挙人属性
                項目名データ検索実行 = .項目名検索(C項目名管理.管理区分_選挙人属性, "")
                If 項目名データ検索実行 = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If
        If 項目名データ検索実行 = True Then
            '■異動事由
            With mobj項目名管理_異動事由
                項目名データ検索実行 = .項目名検索(C項目名管理.管理区分_異動事由, "")
                If 項目名データ検索実行 = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If
        If 項目名データ検索実行 = True Then
            '■投票区
            With mobj項目名管理_投票区
                項目名データ検索実行 = .項目名検索(C項目名管理.管理区分_投票区, "")
                If 項目名データ検索実行 = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If

        If 項目名データ検索実行 = True Then
            '■町丁目
            With mobj項目名管理_町丁目
                項目名データ検索実行 = .項目名検索(C項目名管理.管理区分_町丁目, "")
                If 項目名データ検索実行 = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If
        If 項目名データ検索実行 = True Then
            '■和暦元号
            With mobj項目名管理_和暦元号
                項目名データ検索実行 = .項目名検索(C項目名管理.管理区分_和暦元号, "")
                If 項目名データ検索実行 = False Then
                    mstrエラー内容 = .エラー内容
                Else
                    ' Takes the key of the first era entry when the era table has any entries.
                    If .項目名件数 >= 1 Then
                        mstr自治体コード = .項目名(0).キー１
                    End If
                End If
            End With
        End If
        If 項目名データ検索実行 = True Then
            '■自治体
            With mobj項目名管理_自治体
                項目名データ検索実行 = .項目名検索(C項目名管理.管理区分_自治体, "")
                If 項目名データ検索実行 = False Then
                    mstrエラー内容 = .エラー内容
                Else
                    ' The first municipality entry's key becomes the own municipality code used
                    ' for in/out-prefecture judgement.
                    If .項目名件数 >= 1 Then
                        mstr自治体コード = .項目名(0).キー１
                    End If
                End If
            End With
        End If
    End Function

    ''' <summary>
    ''' Translates a host code into a registered code through the table named by the category code,
    ''' returning "" when nothing matches. Entries without サブアイテム２ match on their own key; entries
    ''' with it match on サブアイテム２ and return their key, so an entry with key "1" and サブアイテム２ "M"
    ''' turns input "M" into "1".
    ''' </summary>
    Private Function 項目コードデータチェック(ByVal str種別コード As String,
                                     ByVal str項目コード As String) As String
        Dim obj項目名管理 As C項目名管理 = Nothing
        Dim str登録コード As String = ""

        ' The category is taken from characters 2 and 3 of a "c" attribute.
        Select Case str種別コード
            Case C項目名管理.管理区分_性別  '性別
                obj項目名管理 = Me.mobj項目名管理_性別
            Case C項目名管理.管理区分_続柄  '続柄
                obj項目名管理 = Me.mobj項目名管理_続柄
            Case C項目名管理.管理区分_選挙人属性  '選挙人属性
                obj項目名管理 = Me.mobj項目名管理_選挙人属性
            Case C項目名管理.管理区分_異動事由  '異動事由
                obj項目名管理 = Me.mobj項目名管理_異動事由
            Case C項目名管理.管理区分_投票区  '投票区
                obj項目名管理 = Me.mobj項目名管理_投票区
            Case C項目名管理.管理区分_町丁目  '町丁目
                obj項目名管理 = Me.mobj項目名管理_町丁目
        End Select
        ' The first matching entry wins.
        With obj項目名管理
            Dim intI As Integer

            For intI = 0 To .項目名件数 - 1
                With .項目名(intI)
                    ' An empty サブアイテム２ means the host already uses the registered code.
                    If .サブアイテム２.Length = 0 Then
                        If .キー１ = str項目コード Then
                            str登録コード = .キー１
                            Exit For
                        End If
                    Else
                        ' A single-space サブアイテム２ lets empty data map to that entry's key, so a
                        ' blank value can be converted to a code.
                        If .サブアイテム２ = str項目コード OrElse
                            (.サブアイテム２ = " " AndAlso str項目コード = "") Then
                            str登録コード = .キー１
                            Exit For
                        End If
                    End If
                End With
            Next
        End With
        ' "" tells 取込データチェック the code is unknown or that empty data has no mapping.
        Return str登録コード
    End Function
End Class
