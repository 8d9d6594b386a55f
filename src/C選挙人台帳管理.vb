' Keeps an elector register in SQL Server tables. Imported rows are inserted into a staging
' E_SENDAI table. 台帳ＤＢ登録 then, in order, pads code columns, may renumber pages and rows, creates
' the next numbered database, copies the staging rows and SENCOM into it, records it in E_SENJYO
' and empties the staging table. Change records instead update the latest non-deleted numbered
' copy. Searches leave their rows in the shared recordset mobjRecordSet, which 台帳検索データ取得 reads one
' row per call into st選挙人台帳. Every operation returns a success flag, puts failure text in
' mstrエラー内容 and appends step timestamps to mstr処理時間.
Option Strict Off
Option Explicit On

Imports System.Text
Imports EturanKanri.mdlLib
Imports EturanKanri.CDB

''' <summary>
''' State carries across calls on one instance. A search leaves its rows in mobjRecordSet for
''' 台帳検索データ取得, the registration steps append to mstr処理時間, and many helpers assign and release that
''' same recordset. One instance therefore runs one operation at a time.
''' </summary>
Public Class C選挙人台帳管理
    Inherits C管理ベース
    '
    '選挙人台帳管理クラス
    '
    Friend mstr処理時間 As String = ""

    Private mDebug As Boolean = False

    ''' <summary>
    ''' Holds the latest roster date from E_SENJYO. Only 登録済最新登録日取得 fills it and only 最新名簿登録日_和暦
    ''' reads it. It keeps its earlier value when that lookup finds no non-deleted row.
    ''' </summary>
    Private mobj最新名簿登録日 As Object = ""
#Region "列名定数"
    '
    '選挙人台帳内容列名定数定義
    '


    'ヘッダーＩＤ
    Private Const ヘッダーＩＤ_共通 As String = "00" '共通しているもの
    '共通（ヘッダーＩＤ:00）
    Public Const ヘッダーＩＤ As String = "" '定義なし
    Public Const 名簿番号 As String = "" '定義なし
    ''' <summary>
    ''' The numeric codes are item IDs that 台帳データ項目別桁数取得 matches to column names. A constant holding
    ''' an empty string carries no ID, and no Case there matches it.
    ''' </summary>
    Public Const 個人番号 As String = "001" '個人番号
    Public Const 区コード As String = "002" '選挙区コード
    Public Const 投票区 As String = "021" '投票区
    Public Const 簿冊番号 As String = "022" '簿冊番号
    Public Const 頁番号 As String = "023" '頁番号
    Public Const 行番号 As String = "024" '行番号
    Public Const 性別 As String = "041" '性別
    Public Const その他 As String = "" '定義なし
    Public Const カナ氏名 As String = "042" 'カナ氏名
    Public Const 漢字氏名 As String = "043" '漢字氏名
    Public Const 生年月日 As String = "044" '生年月日
    Public Const 自治体コード As String = "081" '自治体コード
    Public Const 町丁字コード As String = "082" '町丁字コード
    Public Const 町丁字名 As String = "083" '町丁字名
    Public Const 現住所郵便番号 As String = "101" '現住所郵便番号
    Public Const 現住所１ As String = "102" '現住所１
    Public Const 現住所２ As String = "103" '現住所２
    Public Const 現住所_番地 As String = "104" '現住所_番地
    Public Const 現住所_号 As String = "105" '現住所_号
    Public Const 現住所_枝番 As String = "106" '現住所_枝番
    Public Const 台帳基準日 As String = "" '台帳基準日
    Public Const 転入届出日 As String = "121" '転入届出日
    Public Const 異動日 As String = "141" '転入異動日
    Public Const 転出異動日 As String = "" '転出異動日
    Public Const 選管異動日１ As String = "" '選管異動日１
    Public Const 選管異動日２ As String = "" '選管異動日２
    Public Const 住基異動日 As String = "" '住基異動日
    Public Const 転出異動事由 As String = "" '転出異動事由
    Public Const 選管異動事由１ As String = "" '選管異動事由１
    Public Const 選管異動事由２ As String = "" '選管異動事由２
    Public Const 住基異動事由 As String = "" '住基異動事由
    '異動（ヘッダーＩＤ:00）
    Public Const 異動事由_最小コード As String = "3" '異動事由_最小コード
    Public Const 異動事由_最大コード As String = "3zzzzz" '異動事由_最大コード
    Public Const 異動事由_県外転出 As String = "312" '異動事由_県外転出
    Public Const 異動事由_県内転出 As String = "313" '異動事由_県内転出
    ''' <summary>
    ''' Only characters 1 to 2 of this code, "21", are used. Is１１条 stores and compares that value in
    ''' 選管異動事由１, and 台帳データ検索_種別指定 searches d_sjiu1 for it.
    ''' </summary>
    Public Const 異動事由_１１条 As String = "321" '異動事由_１１条
    Public Const 属性 As String = "201" '属性
    Public Const 異動先自治体コード As String = "221" '異動先自治体コード
    Public Const 異動先郵便番号 As String = "222" '異動先郵便番号
    Public Const 異動先住所１ As String = "223" '異動先住所１
    Public Const 異動先住所２ As String = "224" '異動先住所２
    '訂正（ヘッダーＩＤ:00）
    Public Const 修正日 As String = "" '修正日
    Public Const 修正理由 As String = "" '修正理由
    Public Const 属性変更 As String = "" '属性変更
    '世帯（ヘッダーＩＤ:00）
    Public Const 世帯コード As String = "061" '世帯コード
    Public Const 続柄コード As String = "062" '続柄
    '補正ＤＶ（ヘッダーＩＤ:00）
    Public Const ＤＶフラグ As String = "901" 'ＤＶフラグ
    '追加項目
    Public Const 清音カナ氏名 As String = "" '清音カナ氏名
    Public Const 初回登録フラグ As String = "902" '初回登録フラグ
#End Region

    '
    '選挙人台帳内容データ構造
    '
    Friend Structure st選挙人台帳
        ''' <summary>
        ''' Every field is a String in which Nothing means "not supplied". The INSERT and UPDATE
        ''' builders leave such a field out, so an update keeps the stored value. 台帳データ検索_複数条件
        ''' leaves it out of the WHERE clause.
        ''' </summary>
        Dim ヘッダーＩＤ As String
        Dim 個人番号 As String
        Dim 区コード As String
        Dim 頁番号 As String
        Dim 行番号 As String
        Dim 性別 As String
        Dim その他 As String
        Dim カナ氏名 As String
        Dim 漢字氏名 As String
        Dim 生年月日 As String
        Dim 自治体コード As String
        Dim 町丁字名 As String
        Dim 現住所郵便番号 As String
        Dim 現住所１ As String
        Dim 現住所２ As String
        Dim 現住所_番地 As String
        Dim 現住所_号 As String
        Dim 現住所_枝番 As String
        Dim 台帳基準日 As String
        Dim 転入届出日 As String
        Dim 転出異動日 As String
        Dim 選管異動日１ As String
        Dim 選管異動日２ As String
        Dim 住基異動日 As String
        Dim 転出異動事由 As String
        Dim 選管異動事由１ As String
        Dim 選管異動事由２ As String
        Dim 住基異動事由 As String
        Dim 属性 As String
        Dim 異動先自治体コード As String
        Dim 異動先郵便番号 As String
        Dim 異動先住所１ As String
        Dim 異動先住所２ As String
        Dim 修正日 As String
        Dim 修正理由 As String
        Dim 属性変更 As String
        Dim 世帯コード As String
        Dim 続柄コード As String
        Dim 補正削除判定 As String
        Dim ＤＶフラグ As String '0=否 1=可
        '追加項目
        Dim 清音カナ氏名 As String
        Dim 初回登録フラグ As String
        '選挙人台帳データ取得時に選挙人台帳に該当する情報が１つでも存在すればデフォルトは未設定（false）
        Friend デフォルト未設定 As Boolean

        ''' <summary>
        ''' The value "1" marks both the DV flag (through IsＤＶ) and the correction-registration flag
        ''' (through Is補正登録).
        ''' </summary>
        Private Const strフラグ_ON As String = "1"

        '名簿番号の取得処理
        Public ReadOnly Property 名簿番号 As String
            Get
                ' Composes the register key written to d_wkey. With デフォルト未設定 True it returns
                ' Nothing, so update statements leave d_wkey as stored. Otherwise 投票区 and 簿冊番号 are
                ' read through their getters and may contribute the defaults "0" and "1".
                Dim strＩＤ As String

                If デフォルト未設定 = True Then
                    Return Nothing
                End If

                ' VB's & operator treats a Nothing operand as an empty string. Example: 投票区 "01",
                ' 簿冊番号 "002", 頁番号 "0003", 行番号 "04" and 個人番号 "1234567890123" join into a
                ' 24-character string.
                strＩＤ = 投票区 & 簿冊番号 & 頁番号 & 行番号 & 個人番号

                ' Only the first 20 characters are kept. In the example above the key becomes
                ' "01002000304123456789", and the tail of 個人番号 is dropped.
                If strＩＤ.Length > 20 Then
                    strＩＤ = strＩＤ.Substring(0, 20)
                End If

                Return strＩＤ
            End Get
        End Property

        Private str投票区 As String
        Public Property 投票区 As String
            Get
                ' While デフォルト未設定 is False, an unset 投票区 reads as "0", which is how inserts through
                ' 台帳データ登録実行 get a value. A search that should ignore 投票区 needs デフォルト未設定 True;
                ' otherwise "0" becomes a search condition.
                If str投票区 Is Nothing And デフォルト未設定 = False Then
                    Return "0"
                End If
                Return str投票区
            End Get
            Set(value As String)
                str投票区 = value
            End Set
        End Property

        Private str簿冊番号 As String
        Public Property 簿冊番号 As String
            Get
                ' Same rule as 投票区, with default "1". 選挙人台帳登録 and 選挙人台帳更新 set デフォルト未設定 True, so an
                ' unset value stays Nothing and the stored d_bo is not overwritten.
                If str簿冊番号 Is Nothing And デフォルト未設定 = False Then
                    Return "1"
                End If
                Return str簿冊番号
            End Get
            Set(value As String)
                str簿冊番号 = value
            End Set
        End Property

        Private str町丁字コード As String
        Public Property 町丁字コード As String
            Get
                ' The default is "0" while デフォルト未設定 is False. 台帳データ検索_複数条件 never filters on this
                ' field, so the default only reaches inserts and updates.
                If str町丁字コード Is Nothing And デフォルト未設定 = False Then
                    Return "0"
                End If
                Return str町丁字コード
            End Get
            Set(value As String)
                str町丁字コード = value
            End Set
        End Property

        Public Property Is１１条 As Boolean
            Get
                ' 異動事由_１１条 is "321", so Substring(1, 2) yields "21". Setting False stores an empty
                ' string rather than Nothing, so a later INSERT or UPDATE still includes d_sjiu1.
                If 選管異動事由１ = 異動事由_１１条.Substring(1, 2) Then
                    Return True
                End If
                Return False
            End Get
            Set(value As Boolean)
                If value = True Then
                    選管異動事由１ = 異動事由_１１条.Substring(1, 2)
                Else
                    選管異動事由１ = ""
                End If
            End Set
        End Property

        Public Property IsＤＶ As Boolean
            Get
                ' Setting False stores "0", not Nothing, so d_dv is included in every later
                ' statement. Any stored value other than "1" reads as False.
                If ＤＶフラグ = strフラグ_ON Then
                    Return True
                End If
                Return False
            End Get
            Set(value As Boolean)
                If value = True Then
                    ＤＶフラグ = strフラグ_ON
                Else
                    ＤＶフラグ = "0"
                End If
            End Set
        End Property

        Public Property Is補正登録 As Boolean
            Get
                ' Unlike IsＤＶ, setting False stores Nothing. d_hosdel is then left out of INSERT
                ' and UPDATE statements instead of being cleared.
                If 補正削除判定 = strフラグ_ON Then
                    Return True
                End If
                Return False
            End Get
            Set(value As Boolean)
                If value = True Then
                    補正削除判定 = strフラグ_ON
                Else
                    補正削除判定 = Nothing
                End If
            End Set
        End Property

        '照会関連
        Public 性別名 As String
        ''' <summary>
        ''' The name fields come from the joined lookup views. They are filled only when 台帳データ設定
        ''' runs with bln名称取得 True. The type-based and ID-based searches return NULL for all of them
        ''' except 性別名.
        ''' </summary>
        Public 属性名 As String
        Public 続柄名 As String
        Public 転出異動事由名 As String
        Public 選管異動事由１名 As String
        Public 選管異動事由２名 As String
        Public 住基異動事由名 As String
        ''' <summary>
        ''' The priority values come from the c_sb1 column of the 異動事由 view, one for each
        ''' reason-code field.
        ''' </summary>
        Public 転出異動事由優先順 As String
        Public 選管異動事由１優先順 As String
        Public 選管異動事由２優先順 As String
        Public 住基異動事由優先順 As String

    End Structure
    '
    '名簿登録状況データ構造
    '
    Friend Structure st名簿登録状況
        ''' <summary>
        ''' One E_SENJYO row: 連番 maps to j_renban, 名簿登録日 to j_tday, 登録日 to j_rday, 登録区分 to j_kbn,
        ''' 取り込み元 to j_moto and 削除フラグ to j_del. 台帳登録状況更新 skips Nothing fields, so a new instance
        ''' with one field set updates only that column.
        ''' </summary>
        Dim 連番 As String

        Dim 名簿登録日 As String
        Dim 登録日 As String
        Dim 登録区分 As String
        Dim 取り込み元 As String
        Dim 削除フラグ As String
    End Structure

    Private Structure st更新キー
        ''' <summary>
        ''' One row's grouping key. 台帳頁行番号設定実行2000 collects these before any update runs. str町丁目
        ''' stays Nothing on the 連番ソート path.
        ''' </summary>
        Dim str個人番号 As String
        Dim str投票区 As String
        Dim str簿冊番号 As String
        Dim str町丁目 As String
    End Structure

    '取込データ種別
    Friend Const 登録区分_定時登録 As String = "1"
    ''' <summary>
    ''' Stored in j_kbn by 台帳登録状況登録 through st名簿登録状況.登録区分.
    ''' </summary>
    Friend Const 登録区分_選挙時登録 As String = "2"
    Friend Const 登録区分_補正登録 As String = "3"

    '最新名簿登録日（和暦）
    Public ReadOnly Property 最新名簿登録日_和暦() As String
        Get
            ' Converts mobj最新名簿登録日 with C日付.和暦変換 and the pattern "gy年M月d日". Call 登録済最新登録日取得 first;
            ' otherwise the field's initial value is what gets converted.
            Return C日付.和暦変換(mobj最新名簿登録日, "gy年M月d日")
        End Get
    End Property

    '取込データ種別
    Friend Const 取り込み元_ホスト As String = "01"
    ''' <summary>
    ''' Stored in j_moto by 台帳登録状況登録 through st名簿登録状況.取り込み元.
    ''' </summary>
    Friend Const 取り込み元_名簿管理システム As String = "02"
    Friend Const 取り込み元_期日前投票システム As String = "03"

    ''' <summary>
    ''' Chooses the WHERE clause in 台帳データ検索_種別指定. 種別_ＤＶ matches d_dv '1', and 種別_１１条 matches d_sjiu1
    ''' '21'.
    ''' </summary>
    Public Enum 台帳データ検索種別enum
        種別_ＤＶ
        種別_１１条
    End Enum

    '選挙人台帳登録
    Friend Function 選挙人台帳登録(obj選挙人台帳 As st選挙人台帳,
                        bln異動データ As Boolean,
                        ByRef bln論理エラー As Boolean) As Boolean
        ' Change records (bln異動データ True) update the latest non-deleted numbered database. All
        ' other records are inserted into the staging E_SENDAI. The Static locals keep the
        ' database name for the life of this instance, so it is resolved once, on the first change
        ' record whose lookup succeeds, and a database registered later is not picked up by the
        ' same instance. A
        ' missing 個人番号 is reported through bln論理エラー so callers can tell it apart from a database
        ' error.
        Static bln初回 As Boolean = True
        Static strDBNAME As String = ""
        Dim int台帳ＤＢ番号 As Integer
        Dim blnリターン As Boolean = True
        Dim blnデータ有 As Boolean = False
        ' In the non-change branch the record is inserted into the unqualified staging E_SENDAI,
        ' with デフォルト未設定 as the caller left it. When that is False, unset 投票区, 簿冊番号 and 町丁字コード are
        ' inserted as "0", "1" and "0", and d_wkey is composed.
        If bln異動データ = True Then
            If bln初回 = True Then
                '最新台帳ＤＢ番号取得
                blnリターン = 最新台帳ＤＢ番号取得(int台帳ＤＢ番号)
                If blnリターン = True Then
                    bln初回 = False
                    strDBNAME = Me.台帳ＤＢ名(int台帳ＤＢ番号)
                End If
            End If
            '台帳データ存在チェック
            If blnリターン = True Then blnリターン = 台帳データ存在チェック(ヘッダーＩＤ_共通, obj選挙人台帳, strDBNAME, blnデータ有)
            ' This runs only after the 個人番号 lookup in the latest numbered database. If that query
            ' failed, both the update and the not-found message are skipped and the method just
            ' returns False.
            If blnリターン = True Then
                'データあり
                If blnデータ有 = True Then
                    ' Switches off the getter defaults. 名簿番号 becomes Nothing, so d_wkey keeps its
                    ' stored value, and unset 投票区, 簿冊番号 and 町丁字コード stay out of the UPDATE.
                    obj選挙人台帳.デフォルト未設定 = True
                    blnリターン = 台帳データ更新実行(ヘッダーＩＤ_共通, "", obj選挙人台帳, strDBNAME)
                Else
                    mstrエラー内容 =
                        "異動データの個人番号[" & obj選挙人台帳.個人番号 & "]のデータが最新の台帳ＤＢに登録されていません。"
                    ' This flag is only ever set to True here. The caller must pass it in as False
                    ' to tell a missing person apart from a database failure.
                    bln論理エラー = True
                    blnリターン = False
                End If
            End If
        Else
            '異動データ以外
            blnリターン = 台帳データ登録実行(ヘッダーＩＤ_共通, obj選挙人台帳, "")
        End If

        Return blnリターン
    End Function

    ''' <summary>
    ''' Removes every row with this 個人番号 from the numbered database's E_SENDAI. The staging table is
    ''' not touched.
    ''' </summary>
    Friend Function 選挙人台帳削除(int台帳ＤＢ番号 As Integer, str個人番号 As String) As Boolean

        Dim blnリターン As Boolean
        Dim strSql As String = ""
        Dim strDB名 As String
        strDB名 = 台帳ＤＢ名(int台帳ＤＢ番号)

        '削除
        strSql &= "DELETE"
        strSql &= " FROM " & strDB名 & "E_SENDAI"
        strSql &= " WHERE"
        strSql &= "  d_kojin = " & SqlString(str個人番号)

        blnリターン = SQL実行(strSql, 30)
        Return blnリターン

    End Function

    ''' <summary>
    ''' Writes the record into the numbered database, keyed by 個人番号, without checking that the row
    ''' exists; an unknown number changes no row. With デフォルト未設定 True only supplied fields are set,
    ''' and d_wkey is kept.
    ''' </summary>
    Friend Function 選挙人台帳更新(int台帳ＤＢ番号 As Integer, obj選挙人台帳 As st選挙人台帳) As Boolean
        Dim blnリターン As Boolean = True
        Dim blnデータ有 As Boolean = False
        Dim strDBNAME As String

        strDBNAME = 台帳ＤＢ名(int台帳ＤＢ番号)

        '台帳データ更新実行
        obj選挙人台帳.デフォルト未設定 = True
        blnリターン = 台帳データ更新実行(ヘッダーＩＤ_共通, "", obj選挙人台帳, strDBNAME)

        Return blnリターン
    End Function

    '選挙人台帳補正登録
    Friend Function 選挙人台帳補正登録(int台帳ＤＢ番号 As Integer, int桁数_簿冊 As Integer, int桁数_頁 As Integer, int桁数_行 As Integer, ByRef obj選挙人台帳 As st選挙人台帳) As Boolean
        ' Inserts a correction row directly into the numbered database, marked with 補正削除判定 "1".
        ' The record is ByRef, so the caller's copy also carries the flag afterwards.
        Dim blnリターン As Boolean = True
        Dim blnデータ有 As Boolean = False
        Dim strDBNAME As String

        strDBNAME = 台帳ＤＢ名(int台帳ＤＢ番号)

        '台帳データ登録実行
        If blnリターン = True Then
            obj選挙人台帳.Is補正登録 = True

            blnリターン = 台帳データ登録実行(ヘッダーＩＤ_共通, obj選挙人台帳, strDBNAME)
        End If

        Return blnリターン
    End Function

    ''' <summary>
    ''' Finds the next free book, page and row for a correction entry in the record's 投票区. The first
    ''' query takes the largest row number in the whole table, which is treated as a full page's row
    ''' count. The next three narrow to the largest book in the district, the largest page in that
    ''' book and the largest row on that page.
    ''' </summary>
    Private Function 補正登録用簿冊頁行番号取得(str台帳ＤＢ As String, int桁数_簿冊 As Integer, int桁数_頁 As Integer, int桁数_行 As Integer, ByRef obj選挙人台帳 As st選挙人台帳) As Boolean
        Dim blnリターン As Boolean
        Dim strSql As String = ""
        Dim str最大行番号 As String = ""
        Dim str簿冊番号 As String = "1"
        Dim str行番号 As String
        Dim str頁番号 As String = "1"
        str行番号 = "1"

        '最大行番号の取得
        strSql = "SELECT"
        strSql &= " MAX(d_gyo) MaxGyo"
        strSql &= " FROM " & str台帳ＤＢ & "E_SENDAI"
        blnリターン = データ抽出(strSql, mobjRecordSet, 30)
        If blnリターン = True Then
            With mobjRecordSet
                If Not .EOF Then
                    str最大行番号 = NullToSpace(.Fields("MaxGyo").Value).ToString
                End If
                .Close()
            End With
        End If
        If blnリターン = True Then
            '該当投票区の最大簿冊番号の取得
            strSql = "SELECT"
            strSql &= " MAX(d_bo) MaxBo"
            strSql &= " FROM " & str台帳ＤＢ & "E_SENDAI"
            ' The remaining queries filter on 投票区 read through its getter. An unset value with
            ' デフォルト未設定 False therefore searches district "0".
            strSql &= " WHERE d_tou = " & SqlString(obj選挙人台帳.投票区)
            blnリターン = データ抽出(strSql, mobjRecordSet, 30)
            If blnリターン = True Then
                With mobjRecordSet
                    If Not .EOF Then
                        str簿冊番号 = NullToSpace(.Fields("MaxBo").Value).ToString
                    End If
                    .Close()
                End With
            End If
        End If
        If blnリターン = True Then
            '該当投票区該当簿冊の最大頁番号の取得
            strSql = "SELECT"
            strSql &= " MAX(d_pj) MaxPj"
            strSql &= " FROM " & str台帳ＤＢ & "E_SENDAI"
            strSql &= " WHERE d_tou = " & SqlString(obj選挙人台帳.投票区)
            strSql &= " AND d_bo = " & SqlString(str簿冊番号)
            blnリターン = データ抽出(strSql, mobjRecordSet, 30)
            If blnリターン = True Then
                With mobjRecordSet
                    If Not .EOF Then
                        str頁番号 = NullToSpace(.Fields("MaxPj").Value).ToString
                    End If
                    .Close()
                End With
            End If
        End If
        If blnリターン = True Then
            '該当投票区該当簿冊該当頁における最大行番号の取得
            strSql = "SELECT"
            strSql &= " MAX(d_gyo) MaxGyo"
            strSql &= " FROM " & str台帳ＤＢ & "E_SENDAI"
            strSql &= " WHERE d_tou = " & SqlString(obj選挙人台帳.投票区)
            strSql &= " AND d_bo = " & SqlString(str簿冊番号)
            strSql &= " AND d_pj = " & SqlString(str頁番号)
            blnリターン = データ抽出(strSql, mobjRecordSet, 30)
            If blnリターン = True Then
                With mobjRecordSet
                    If Not .EOF Then
                        str行番号 = NullToSpace(.Fields("MaxGyo").Value).ToString
                    End If
                    .Close()
                End With
            End If
        End If
        '簿冊・頁・行番号を求める処理
        If blnリターン = True Then
            ' A value that is not numeric falls back to book 1, page 1 and row 0. The slot
            ' computed below is then row 1 of page 1.
            str簿冊番号 = IIf(Not IsNumeric(str簿冊番号), "1", str簿冊番号).ToString
            str頁番号 = IIf(Not IsNumeric(str頁番号), "1", str頁番号).ToString
            str行番号 = IIf(Not IsNumeric(str行番号), "0", str行番号).ToString
            ' A page whose last row equals the table-wide maximum counts as full. Example: with
            ' maximum "25", a page ending at "25" gives row 1 on the next page, and a page ending
            ' at "07" gives row 8 on the same page. The comparison is on text, so "07" and "7"
            ' differ.
            If str行番号 = str最大行番号 Then
                str行番号 = "1"
                str頁番号 = (CInt(str頁番号) + 1).ToString
            Else
                str行番号 = (CInt(str行番号) + 1).ToString
            End If

            ' Each number goes through CInt and is then passed to 桁合わせ with the caller's width and
            ' '0'. The result is written back into the ByRef record for the caller to insert.
            obj選挙人台帳.簿冊番号 = mdlLib.桁合わせ(CInt(str簿冊番号).ToString(), int桁数_簿冊, "0"c)
            obj選挙人台帳.頁番号 = mdlLib.桁合わせ(CInt(str頁番号).ToString(), int桁数_頁, "0"c)
            obj選挙人台帳.行番号 = mdlLib.桁合わせ(CInt(str行番号).ToString(), int桁数_行, "0"c)

        End If 'blnリターン = True
        ' Releases the shared recordset reference after its last Close, as every helper does
        ' before returning.
        mobjRecordSet = Nothing
        Return blnリターン
    End Function

    '台帳データ存在チェック
    Private Function 台帳データ存在チェック(strヘッダーＩＤ As String,
                                obj選挙人台帳 As st選挙人台帳, str台帳ＤＢ As String, ByRef bln有無 As Boolean) As Boolean
        ' Runs SELECT TOP 1 1 against the given database's E_SENDAI. bln有無 is written only when
        ' the query succeeds, so callers read it only after a True result.
        Dim blnリターン As Boolean = False
        Dim strSql As String = ""
        '検索
        strSql &= "SELECT TOP 1 1 FROM " & str台帳ＤＢ & "E_SENDAI"
        ' With 個人番号 Nothing there is no WHERE clause, and the check only reports whether the table
        ' holds any row.
        If Not IsNothing(obj選挙人台帳.個人番号) Then
            strSql &= " WHERE"
            strSql &= "  d_kojin = " & SqlString(obj選挙人台帳.個人番号)
        End If
        blnリターン = データ抽出(strSql, mobjRecordSet, 30)
        If blnリターン = True Then
            With mobjRecordSet
                bln有無 = Not .EOF
                .Close()
            End With

        End If
        mobjRecordSet = Nothing

        Return blnリターン
    End Function

    '台帳データ存在チェック
    Friend Function 名簿閲覧ＤＢ台帳データ存在チェック(ByRef blnデータ有無 As Boolean) As Boolean
        ' Passing Nothing for the structure gives one with every field Nothing. The "" database
        ' prefix selects the unqualified staging E_SENDAI, so this reports whether any staged row
        ' exists.
        Return 台帳データ存在チェック(ヘッダーＩＤ_共通, Nothing, "", blnデータ有無)
    End Function

    '台帳削除実行
    Private Function 台帳データ削除実行() As Boolean
        ' Empties the staging table. 台帳ＤＢ登録 calls this only after the copy and the status row
        ' succeeded, so staged data survives any earlier failure.
        Dim strSql As String = ""
        strSql &= "TRUNCATE TABLE E_SENDAI"
        台帳データ削除実行 = SQL実行(strSql, 30)
    End Function

    '台帳データ複写登録実行
    Private Function 台帳データ複写登録実行(int台帳ＤＢ番号 As Integer) As Boolean
        Dim strSql As String = ""
        Dim strDB名 As String
        strDB名 = 台帳ＤＢ名(int台帳ＤＢ番号)

        ' Copies every staging row with SELECT *, so the numbered E_SENDAI must have the same
        ' column order as the staging table. This bulk copy passes 600 instead of 30.
        strSql &= "INSERT INTO " & strDB名 & "E_SENDAI"
        strSql &= " SELECT * FROM E_SENDAI"

        台帳データ複写登録実行 = SQL実行(strSql, 600)
    End Function

    '台帳データ更新実行
    Private Function 台帳データ更新実行(strヘッダーＩＤ As String,
                                str個人番号 As String,
                              obj挙人台帳 As st選挙人台帳,
                              Optional str台帳ＤＢ As String = "") As Boolean
        ' Builds one UPDATE for the row keyed by 個人番号. 更新SQL編集 drops Nothing fields. The name and
        ' address columns pass True so that SqlSpaceToNULL receives the Unicode flag. d_kojin
        ' itself is never in the SET list, so this cannot change a person's number. d_kanasei is
        ' derived from カナ氏名 through 清音処理 and is left out when カナ氏名 is Nothing.
        Dim objSqlAll As StringBuilder = New StringBuilder
        Dim objSqlSet As StringBuilder = New StringBuilder
        Dim objSqlWhere As StringBuilder = New StringBuilder
        '更新データ
        更新SQL編集(objSqlSet, "d_wkey", obj挙人台帳.名簿番号)
        更新SQL編集(objSqlSet, "d_ku", obj挙人台帳.区コード)
        更新SQL編集(objSqlSet, "d_tou", obj挙人台帳.投票区)
        更新SQL編集(objSqlSet, "d_bo", obj挙人台帳.簿冊番号)
        更新SQL編集(objSqlSet, "d_pj", obj挙人台帳.頁番号)
        更新SQL編集(objSqlSet, "d_gyo", obj挙人台帳.行番号)
        更新SQL編集(objSqlSet, "d_sex", obj挙人台帳.性別)
        更新SQL編集(objSqlSet, "d_hoka", obj挙人台帳.その他)
        更新SQL編集(objSqlSet, "d_kana", obj挙人台帳.カナ氏名)
        更新SQL編集(objSqlSet, "d_kanji", obj挙人台帳.漢字氏名, True)
        更新SQL編集(objSqlSet, "d_bday", obj挙人台帳.生年月日)
        更新SQL編集(objSqlSet, "d_gjcd", obj挙人台帳.自治体コード)
        更新SQL編集(objSqlSet, "d_maticd", obj挙人台帳.町丁字コード)
        更新SQL編集(objSqlSet, "d_matina", obj挙人台帳.町丁字名)
        更新SQL編集(objSqlSet, "d_gyubin", obj挙人台帳.現住所郵便番号)
        更新SQL編集(objSqlSet, "d_gad1", obj挙人台帳.現住所１, True)
        更新SQL編集(objSqlSet, "d_gad2", obj挙人台帳.現住所２, True)
        更新SQL編集(objSqlSet, "d_gad_banti", obj挙人台帳.現住所_番地)
        更新SQL編集(objSqlSet, "d_gad_gou", obj挙人台帳.現住所_号)
        更新SQL編集(objSqlSet, "d_gad_edaban", obj挙人台帳.現住所_枝番)
        更新SQL編集(objSqlSet, "d_stan", obj挙人台帳.台帳基準日)
        更新SQL編集(objSqlSet, "d_inday", obj挙人台帳.転入届出日)
        更新SQL編集(objSqlSet, "d_outmday", obj挙人台帳.転出異動日)
        更新SQL編集(objSqlSet, "d_smday1", obj挙人台帳.選管異動日１)
        更新SQL編集(objSqlSet, "d_smday2", obj挙人台帳.選管異動日２)
        更新SQL編集(objSqlSet, "d_jmday", obj挙人台帳.住基異動日)
        更新SQL編集(objSqlSet, "d_outjiu", obj挙人台帳.転出異動事由)
        更新SQL編集(objSqlSet, "d_sjiu1", obj挙人台帳.選管異動事由１)
        更新SQL編集(objSqlSet, "d_sjiu2", obj挙人台帳.選管異動事由２)
        更新SQL編集(objSqlSet, "d_jjiu", obj挙人台帳.住基異動事由)
        更新SQL編集(objSqlSet, "d_zok", obj挙人台帳.属性)
        更新SQL編集(objSqlSet, "d_mjcd", obj挙人台帳.異動先自治体コード)
        更新SQL編集(objSqlSet, "d_myubin", obj挙人台帳.異動先郵便番号)
        更新SQL編集(objSqlSet, "d_mad1", obj挙人台帳.異動先住所１, True)
        更新SQL編集(objSqlSet, "d_mad2", obj挙人台帳.異動先住所２, True)
        更新SQL編集(objSqlSet, "d_hday", obj挙人台帳.修正日)
        更新SQL編集(objSqlSet, "d_hjiu", obj挙人台帳.修正理由)
        更新SQL編集(objSqlSet, "d_zcng", obj挙人台帳.属性変更)
        更新SQL編集(objSqlSet, "d_setai", obj挙人台帳.世帯コード)
        更新SQL編集(objSqlSet, "d_zokugaracd", obj挙人台帳.続柄コード)
        更新SQL編集(objSqlSet, "d_hosdel", obj挙人台帳.補正削除判定)
        更新SQL編集(objSqlSet, "d_dv", obj挙人台帳.ＤＶフラグ)
        '清音カナ氏名処理追加
        更新SQL編集(objSqlSet, "d_kanasei", 清音処理(obj挙人台帳.カナ氏名))
        '初回登録フラグ
        更新SQL編集(objSqlSet, "d_syokai", obj挙人台帳.初回登録フラグ)

        '更新条件
        If str個人番号.Length = 0 Then
            ' An empty str個人番号 means the record's own 個人番号 is the key. A non-empty one allows
            ' updating the row of a different number with this record's values.
            objSqlWhere.Append(" d_kojin = " & SqlString(obj挙人台帳.個人番号))
        Else
            objSqlWhere.Append(" d_kojin = " & SqlString(str個人番号))
        End If
        '更新文
        With objSqlAll
            ' str台帳ＤＢ is either a prefix from 台帳ＤＢ名 or "". "" leaves the table name unqualified,
            ' which targets the staging table.
            .Append("UPDATE " & str台帳ＤＢ & "E_SENDAI")
            .Append(" SET ")
            .Append(objSqlSet.ToString)
            .Append(" WHERE")
            .Append(objSqlWhere.ToString)
        End With

        台帳データ更新実行 = SQL実行(objSqlAll.ToString, 30)

    End Function

    ''' <summary>
    ''' Reduces half-width katakana to plain forms for d_kanasei. Voiced and semi-voiced marks are
    ''' removed, then small kana become full size. Example: "ｶﾞｯｺｳ" becomes "ｶﾂｺｳ". Full-width
    ''' characters pass through unchanged, and Nothing is returned as Nothing, so the column is then
    ''' omitted.
    ''' </summary>
    Private Function 清音処理(str文字列 As String) As String
        Dim str文字列清音 As String = str文字列

        If Not IsNothing(str文字列清音) Then

            str文字列清音 = str文字列清音.Replace("ﾞ", "")
            str文字列清音 = str文字列清音.Replace("ﾟ", "")
            str文字列清音 = str文字列清音.Replace("ｧ", "ｱ")
            str文字列清音 = str文字列清音.Replace("ｨ", "ｲ")
            str文字列清音 = str文字列清音.Replace("ｩ", "ｳ")
            str文字列清音 = str文字列清音.Replace("ｪ", "ｴ")
            str文字列清音 = str文字列清音.Replace("ｫ", "ｵ")
            str文字列清音 = str文字列清音.Replace("ｯ", "ﾂ")
            str文字列清音 = str文字列清音.Replace("ｬ", "ﾔ")
            str文字列清音 = str文字列清音.Replace("ｭ", "ﾕ")
            str文字列清音 = str文字列清音.Replace("ｮ", "ﾖ")


        End If
        Return str文字列清音
    End Function

    '台帳データ頁行更新実行
    Private Function 台帳データ頁行更新実行(strヘッダーＩＤ As String,
                              str個人番号 As String,
                              obj挙人台帳 As st選挙人台帳,
                              Optional str台帳ＤＢ As String = "",
                              Optional str行番号も附番 As String = "1"
                             ) As Boolean
        ' The renumbering update sets only d_wkey, d_pj and optionally d_gyo for str個人番号. Callers
        ' pass a record created as Nothing, so デフォルト未設定 is False and 名簿番号 is composed from the new
        ' page and row.
        Dim objSqlAll As StringBuilder = New StringBuilder
        Dim objSqlSet As StringBuilder = New StringBuilder
        Dim objSqlWhere As StringBuilder = New StringBuilder
        '更新データ
        更新SQL編集(objSqlSet, "d_wkey", obj挙人台帳.名簿番号)
        更新SQL編集(objSqlSet, "d_pj", obj挙人台帳.頁番号)

        ' Any value other than "0", including "", also writes d_gyo. "0" leaves the stored row
        ' number and updates only the page and d_wkey.
        If str行番号も附番 <> "0" Then
            更新SQL編集(objSqlSet, "d_gyo", obj挙人台帳.行番号)
        End If

        '更新条件
        objSqlWhere.Append(" d_kojin = " & SqlString(str個人番号))
        '更新文
        With objSqlAll
            .Append("UPDATE " & str台帳ＤＢ & "E_SENDAI")
            .Append(" SET ")
            .Append(objSqlSet.ToString)
            .Append(" WHERE")
            .Append(objSqlWhere.ToString)
        End With

        台帳データ頁行更新実行 = SQL実行(objSqlAll.ToString, 30)

    End Function


    '
    '更新用データのＳＱＬ編集
    '
    Private Sub 更新SQL編集(
                         ByRef strSet As StringBuilder,
                         str列名 As String,
                         str更新データ As String,
                         Optional ByVal blnユニコード文字 As Boolean = False
                         )
        ' Appends "column = value" to the SET list, with a comma before every item except the
        ' first. A Nothing value skips the column entirely. Example: calls for d_pj and then d_gyo
        ' produce "d_pj = …,d_gyo = …", where each value is whatever SqlSpaceToNULL returns.
        If Not IsNothing(str更新データ) Then
            With strSet
                .Append(IIf(strSet.Length = 0, "", ","))
                .Append(str列名 & " = " & SqlSpaceToNULL(str更新データ, blnユニコード文字))
            End With
        End If
    End Sub

    '台帳データ登録実行
    Private Function 台帳データ登録実行(strヘッダーＩＤ As String, obj選挙人台帳 As st選挙人台帳, Optional str台帳ＤＢ As String = "") As Boolean
        ' Builds an INSERT into str台帳ＤＢ & E_SENDAI from the non-Nothing fields. d_hd is set to the
        ' header ID passed in, which is "00" from every caller in this class. Names and addresses
        ' get the same Unicode flag as in the update.
        Dim objSqlAll As StringBuilder = New StringBuilder
        Dim objSqlFields As StringBuilder = New StringBuilder
        Dim objSqlValues As StringBuilder = New StringBuilder
        '登録データ

        登録SQL編集(objSqlFields, objSqlValues, "d_hd", strヘッダーＩＤ)
        登録SQL編集(objSqlFields, objSqlValues, "d_wkey", obj選挙人台帳.名簿番号)
        登録SQL編集(objSqlFields, objSqlValues, "d_kojin", obj選挙人台帳.個人番号)
        登録SQL編集(objSqlFields, objSqlValues, "d_ku", obj選挙人台帳.区コード)
        登録SQL編集(objSqlFields, objSqlValues, "d_tou", obj選挙人台帳.投票区)
        登録SQL編集(objSqlFields, objSqlValues, "d_bo", obj選挙人台帳.簿冊番号)
        登録SQL編集(objSqlFields, objSqlValues, "d_pj", obj選挙人台帳.頁番号)
        登録SQL編集(objSqlFields, objSqlValues, "d_gyo", obj選挙人台帳.行番号)
        登録SQL編集(objSqlFields, objSqlValues, "d_sex", obj選挙人台帳.性別)
        登録SQL編集(objSqlFields, objSqlValues, "d_hoka", obj選挙人台帳.行番号)
        登録SQL編集(objSqlFields, objSqlValues, "d_kana", obj選挙人台帳.カナ氏名)
        登録SQL編集(objSqlFields, objSqlValues, "d_kanji", obj選挙人台帳.漢字氏名, True)
        登録SQL編集(objSqlFields, objSqlValues, "d_bday", obj選挙人台帳.生年月日)
        登録SQL編集(objSqlFields, objSqlValues, "d_gjcd", obj選挙人台帳.自治体コード)
        登録SQL編集(objSqlFields, objSqlValues, "d_maticd", obj選挙人台帳.町丁字コード)
        登録SQL編集(objSqlFields, objSqlValues, "d_matina", obj選挙人台帳.町丁字名)
        登録SQL編集(objSqlFields, objSqlValues, "d_gyubin", obj選挙人台帳.現住所郵便番号)
        登録SQL編集(objSqlFields, objSqlValues, "d_gad1", obj選挙人台帳.現住所１, True)
        登録SQL編集(objSqlFields, objSqlValues, "d_gad2", obj選挙人台帳.現住所２, True)
        登録SQL編集(objSqlFields, objSqlValues, "d_gad_banti", obj選挙人台帳.現住所_番地)
        登録SQL編集(objSqlFields, objSqlValues, "d_gad_gou", obj選挙人台帳.現住所_号)
        登録SQL編集(objSqlFields, objSqlValues, "d_gad_edaban", obj選挙人台帳.現住所_枝番)
        登録SQL編集(objSqlFields, objSqlValues, "d_stan", obj選挙人台帳.台帳基準日)
        登録SQL編集(objSqlFields, objSqlValues, "d_inday", obj選挙人台帳.転入届出日)
        登録SQL編集(objSqlFields, objSqlValues, "d_outmday", obj選挙人台帳.転出異動日)
        登録SQL編集(objSqlFields, objSqlValues, "d_smday1", obj選挙人台帳.選管異動日１)
        登録SQL編集(objSqlFields, objSqlValues, "d_smday2", obj選挙人台帳.選管異動日２)
        登録SQL編集(objSqlFields, objSqlValues, "d_jmday", obj選挙人台帳.住基異動日)
        登録SQL編集(objSqlFields, objSqlValues, "d_outjiu", obj選挙人台帳.転出異動事由)
        登録SQL編集(objSqlFields, objSqlValues, "d_sjiu1", obj選挙人台帳.選管異動事由１)
        登録SQL編集(objSqlFields, objSqlValues, "d_sjiu2", obj選挙人台帳.選管異動事由２)
        登録SQL編集(objSqlFields, objSqlValues, "d_jjiu", obj選挙人台帳.住基異動事由)
        登録SQL編集(objSqlFields, objSqlValues, "d_zok", obj選挙人台帳.属性)
        登録SQL編集(objSqlFields, objSqlValues, "d_mjcd", obj選挙人台帳.異動先自治体コード)
        登録SQL編集(objSqlFields, objSqlValues, "d_myubin", obj選挙人台帳.異動先郵便番号)
        登録SQL編集(objSqlFields, objSqlValues, "d_mad1", obj選挙人台帳.異動先住所１, True)
        登録SQL編集(objSqlFields, objSqlValues, "d_mad2", obj選挙人台帳.異動先住所２, True)
        登録SQL編集(objSqlFields, objSqlValues, "d_hday", obj選挙人台帳.修正日)
        登録SQL編集(objSqlFields, objSqlValues, "d_hjiu", obj選挙人台帳.修正理由)
        登録SQL編集(objSqlFields, objSqlValues, "d_zcng", obj選挙人台帳.属性変更)
        登録SQL編集(objSqlFields, objSqlValues, "d_setai", obj選挙人台帳.世帯コード)
        登録SQL編集(objSqlFields, objSqlValues, "d_zokugaracd", obj選挙人台帳.続柄コード)
        登録SQL編集(objSqlFields, objSqlValues, "d_hosdel", obj選挙人台帳.補正削除判定)
        登録SQL編集(objSqlFields, objSqlValues, "d_dv", obj選挙人台帳.ＤＶフラグ)
        '清音カナ氏名処理追加
        登録SQL編集(objSqlFields, objSqlValues, "d_kanasei", 清音処理(obj選挙人台帳.カナ氏名))
        '初回登録フラグ
        登録SQL編集(objSqlFields, objSqlValues, "d_syokai", obj選挙人台帳.初回登録フラグ)

        '登録文
        objSqlAll.Append("INSERT INTO " & str台帳ＤＢ & "E_SENDAI")
        ' The column and value lists are wrapped as "(…) VALUES (…)". Their positions match
        ' because 登録SQL編集 appends both in the same call.
        objSqlAll.Append(" (" & objSqlFields.ToString & ") VALUES (" & objSqlValues.ToString & ")")

        台帳データ登録実行 = SQL実行(objSqlAll.ToString, 30)

    End Function

    '
    '登録用データのＳＱＬ編集
    '
    Private Sub 登録SQL編集(ByRef strFields As StringBuilder, ByRef strValues As StringBuilder, str列名 As String, str登録データ As String, Optional ByVal blnユニコード文字 As Boolean = False)

        ' Adds the column and its value together, each preceded by a comma once anything is
        ' present, so both lists always hold the same count. A Nothing value adds to neither list.
        If Not IsNothing(str登録データ) Then

            If strFields.Length <> 0 Then
                strFields.Append(",")
                strValues.Append(",")
            End If
            strFields.Append(str列名)
            strValues.Append(SqlSpaceToNULL(str登録データ, blnユニコード文字))
        End If

    End Sub

    '台帳ＤＢ登録
    Friend Function 台帳ＤＢ登録(bln初回登録フラグ設定 As Boolean,
                                bln頁設定 As Boolean,
                                obj名簿登録状況 As st名簿登録状況) As Boolean

        ' Each step runs only while every earlier one succeeded. str実行処理 holds the current step's
        ' name so a failure can be prefixed with it. The flag step comes before the new database
        ' is created because it compares staging rows with the latest existing copy.
        Dim blnリターン As Boolean = True
        Dim str実行処理 As String = ""


        ' mstr処理時間 restarts for each run. This method and its helpers then append one timestamped
        ' line per phase.
        mstr処理時間 = ""

        '初回登録フラグ更新
        If bln初回登録フラグ設定 = True Then
            mstr処理時間 &= Now.ToString & " 初回登録フラグ更新　開始 " & vbCrLf
            str実行処理 = "初回登録フラグ更新"
            blnリターン = 初回登録フラグ更新()
            mstr処理時間 &= Now.ToString & " 初回登録フラグ更新　終了 " & vbCrLf
        End If
        '桁数統一実行
        If blnリターン = True Then
            ' Padding runs before renumbering and before the copy, so both see codes of equal
            ' width.
            blnリターン = 桁数統一実行()
        End If
        '台帳頁行番号設定実行
        Dim int名簿データ１頁行数 As Integer
        Dim str行番号も附番 As String
        If blnリターン = True Then
            If bln頁設定 = True Then
                str行番号も附番 = ""
                str実行処理 = "名簿データ１頁行数取得"
                ' Reads the page size and the row-numbering option from the detailed settings. A
                ' page size that is not numeric comes back as -1.
                blnリターン = 名簿データ１頁行数取得(int名簿データ１頁行数, str行番号も附番)
                ' Renumbering runs only for a page size of at least 1. A value of -1 or 0 skips
                ' it, and the batch continues.
                If blnリターン = True AndAlso 1 <= int名簿データ１頁行数 Then
                    mstr処理時間 &= Now.ToString & " 台帳頁行番号設定実行　開始 " & vbCrLf
                    str実行処理 = "台帳頁行番号設定実行"
                    blnリターン = 台帳頁行番号設定実行2000(int名簿データ１頁行数, str行番号も附番)
                    mstr処理時間 &= Now.ToString & " 台帳頁行番号設定実行　終了 " & vbCrLf
                End If
            End If
        End If

        '台帳ＤＢデータ登録
        If blnリターン = True Then
            str実行処理 = "台帳ＤＢデータ登録"
            ' Creates and fills the next numbered database from the staging rows. Only after that
            ' succeeds is the staging table emptied.
            blnリターン = 台帳ＤＢデータ登録(obj名簿登録状況)
            '台帳データ削除実行
            If blnリターン = True Then
                str実行処理 = "台帳データ削除実行"
                blnリターン = 台帳データ削除実行()
            End If
        End If

        If blnリターン = False Then
            ' The step name and "エラー" are placed in front of whatever message the failing helper
            ' left in mstrエラー内容.
            mstrエラー内容 = str実行処理 & "エラー" & vbCrLf & mstrエラー内容
        End If

        Return blnリターン
    End Function

    ''' <summary>
    ''' Deletes a registered database. Inside BeginTrans and CommitTrans, its E_SENJYO row is marked
    ''' j_del "1" and then C名簿管理.台帳ＤＢ削除 is called for that number. A failure in either rolls back.
    ''' str台帳ＤＢ番号 must convert with CInt.
    ''' </summary>
    Friend Function 登録済台帳ＤＢ削除(str台帳ＤＢ番号 As String) As Boolean
        Dim blnリターン As Boolean
        Dim str実行処理 As String
        Dim obj名簿管理 As C名簿管理

        str実行処理 = ""

        blnリターン = BeginTrans()
        If blnリターン = False Then
            str実行処理 = "トランザクションの開始でエラーが発生しました。" & vbCrLf & エラー内容
        Else
            '登録状況のフラグを削除に変更
            Dim obj名簿登録状況 As New st名簿登録状況
            ' All other fields stay Nothing, so 台帳登録状況更新 sets only j_del.
            obj名簿登録状況.削除フラグ = "1"
            blnリターン = 台帳登録状況更新(str台帳ＤＢ番号, obj名簿登録状況)
            If blnリターン = True Then
                obj名簿管理 = New C名簿管理
                With obj名簿管理
                    blnリターン = .台帳ＤＢ削除(CInt(str台帳ＤＢ番号))
                    If blnリターン = False Then
                        str実行処理 = .エラー内容
                    End If
                End With
            End If

            If blnリターン = True Then
                blnリターン = CommitTrans()
                If blnリターン = False Then
                    str実行処理 = "トランザクションの終了でエラーが発生しました。" & vbCrLf & エラー内容
                End If
            Else
                'エラー処理
                RollbackTrans()
            End If
        End If

        ' The message is replaced only when one was built here. After a failed status update
        ' str実行処理 is empty, and mstrエラー内容 keeps what the helper left.
        If str実行処理.Length <> 0 Then
            mstrエラー内容 = str実行処理
        End If

        Return blnリターン
    End Function

    ''' <summary>
    ''' Changes j_tday of one E_SENJYO row inside a transaction. The new date must be text that
    ''' CDate accepts. It is stored as yyyyMMdd, the same form 台帳登録状況登録 writes.
    ''' </summary>
    Friend Function 名簿登録日変更(str台帳ＤＢ番号 As String, str変更後名簿登録日 As String) As Boolean
        Dim blnリターン As Boolean
        Dim str実行処理 As String

        str実行処理 = ""

        blnリターン = BeginTrans()
        If blnリターン = False Then
            str実行処理 = "トランザクションの開始でエラーが発生しました。" & vbCrLf & エラー内容
        Else
            '登録状況の名簿登録日を変更する
            Dim obj名簿登録状況 As New st名簿登録状況
            obj名簿登録状況.名簿登録日 = CDate(str変更後名簿登録日).ToString("yyyyMMdd")
            blnリターン = 台帳登録状況更新(str台帳ＤＢ番号, obj名簿登録状況)
            If blnリターン = True Then
                blnリターン = CommitTrans()
                If blnリターン = False Then
                    str実行処理 = "トランザクションの終了でエラーが発生しました。" & vbCrLf & エラー内容
                End If
            Else
                str実行処理 = "名簿登録日の変更でエラーが発生しました。" & vbCrLf & エラー内容
                'エラー処理
                RollbackTrans()
            End If
        End If

        If str実行処理.Length <> 0 Then
            mstrエラー内容 = str実行処理
        End If

        Return blnリターン
    End Function

    '台帳ＤＢデータ登録
    Private Function 台帳ＤＢデータ登録(obj名簿登録状況 As st名簿登録状況) As Boolean
        ' Takes the largest j_renban, deleted rows included, and adds 1, so a new database never
        ' reuses a deleted one's number. Example: rows 1, 2 and 3 with 3 deleted give 4. The
        ' database is created through C名簿管理, then filled with SENCOM and staging rows and
        ' registered in E_SENJYO.
        Dim blnリターン As Boolean
        Dim int台帳ＤＢ番号 As Integer
        Dim obj名簿管理 As New C名簿管理
        Dim bln削除結果 As Boolean

        mstr処理時間 &= Now.ToString & " 登録準備開始 " & vbCrLf
        '最新台帳ＤＢ番号取得（削除済を含む）
        blnリターン = 最新台帳ＤＢ番号取得(int台帳ＤＢ番号, False)
        If blnリターン = True Then
            'ＤＢ作成
            mstr処理時間 &= Now.ToString & " 台帳ＤＢ作成開始 " & vbCrLf
            int台帳ＤＢ番号 += 1
            With obj名簿管理
                ' If creation itself fails, nothing is dropped, and C名簿管理's message becomes
                ' mstrエラー内容.
                blnリターン = .台帳ＤＢ作成(int台帳ＤＢ番号)
                If blnリターン = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
            If blnリターン = True Then
                mstr処理時間 &= Now.ToString & " 項目名テーブルデータ複写開始 " & vbCrLf
                ' The SENCOM rows are copied into the new database before the register rows.
                blnリターン = 項目名テーブルデータ複写(int台帳ＤＢ番号)
                If blnリターン = True Then
                    mstr処理時間 &= Now.ToString & " 台帳複写登録開始 " & vbCrLf
                    blnリターン = 台帳データ複写登録実行(int台帳ＤＢ番号)
                End If
                If blnリターン = True Then
                    mstr処理時間 &= Now.ToString & " 台帳登録状況登録開始 " & vbCrLf
                    ' The status row is written last, so E_SENJYO lists a number only after its
                    ' data copied successfully.
                    blnリターン = 台帳登録状況登録(int台帳ＤＢ番号, obj名簿登録状況)
                End If
                If blnリターン = False Then
                    mstr処理時間 &= Now.ToString & " 台帳ＤＢ削除開始 " & vbCrLf
                    ' If the lookup-table copy, the register copy or the status row fails, the new
                    ' database is dropped, and the earlier failure is what the method returns.
                    bln削除結果 = obj名簿管理.台帳ＤＢ削除(int台帳ＤＢ番号)
                End If
            End If

        End If
        mstr処理時間 &= Now.ToString & " 終了 " & vbCrLf

        Return blnリターン
    End Function

    '台帳頁行番号設定実行
    Private Function 台帳頁行番号設定実行(
                                    int１頁最大行数 As Integer) As Boolean

        ' Assigns page and row numbers while reading the staging rows, issuing one update per row
        ' with the recordset still open. int行番号 is fixed at 2, so only the 連番ソート branches run:
        ' rows are ordered by d_tou and d_gyo, d_maticd is never read, and the town-change branch
        ' never fires. Progress is also written to the Windows event log under the source 名簿閲覧.
        Dim blnリターン As Boolean
        Dim int行番号 As Integer
        Dim int簿冊内行番号 As Integer
        Dim intレコード数 As Integer
        Dim int簿冊内頁番号 As Integer
        Dim obj挙人台帳 As st選挙人台帳

        Dim str行初期値 As String
        Dim str頁初期値 As String
        Dim strSql As String = ""
        Dim str個人番号 As String = ""
        Dim strwk名簿番号 As String = ""

        Dim str投票区 As String = ""
        Dim str簿冊番号 As String = ""
        Dim str町丁字コード As String = ""
        Dim str前投票区 As String = ""
        Dim str前簿冊番号 As String = ""
        Dim str前町丁字コード As String = ""

        int簿冊内頁番号 = 1
        int簿冊内行番号 = 1
        intレコード数 = 0
        obj挙人台帳 = Nothing
        int行番号 = 2

        ' These are format strings for ToString. The row format has as many zeros as the page size
        ' has digits; the page format has 7 minus that, capped at 4. Example: page size 25 gives
        ' "00" and "0000", so row 3 on page 2 prints as "03" and "0002". A page size of 1000 gives
        ' "0000" and "000".
        str行初期値 = StrDup(int１頁最大行数.ToString.Length, "0")
        str頁初期値 = StrDup(7 - int１頁最大行数.ToString.Length, "0")
        If str頁初期値.Length > 4 Then
            str頁初期値 = StrDup(4, "0")
        End If

        'イベントログを登録するソースが登録されていない場合ソースを作成する
        If Not System.Diagnostics.EventLog.SourceExists("名簿閲覧") Then
            ' Registers the source 名簿閲覧 the first time, before any entry is written under it.
            System.Diagnostics.EventLog.CreateEventSource("名簿閲覧", "")
        End If

        strSql &= "SELECT"
        strSql &= " d_wkey"
        strSql &= ",d_bo"
        strSql &= ",d_tou"
        strSql &= ",d_maticd"
        strSql &= ",d_kojin"
        strSql &= " FROM E_SENDAI"
        strSql &= " ORDER BY "
        Select Case int行番号
            Case 2  '連番ソート
                strSql &= " d_tou,d_gyo"
            Case Else
                strSql &= " d_gyo,d_tou,d_bo,d_maticd,d_setai,d_zokugaracd,d_kana"
        End Select
        mstr処理時間 &= Now.ToString & " データ抽出 開始" & vbCrLf
        System.Diagnostics.EventLog.WriteEntry("名簿閲覧", Now.ToString & " データ抽出 開始", EventLogEntryType.Information, 0, 1S, Nothing)
        blnリターン = データ抽出(strSql, mobjRecordSet, 30)
        mstr処理時間 &= Now.ToString & " データ抽出 終了" & vbCrLf
        System.Diagnostics.EventLog.WriteEntry("名簿閲覧", Now.ToString & " データ抽出 終了", EventLogEntryType.Information, 0, 2S, Nothing)
        If blnリターン = True Then
            With mobjRecordSet
                Do Until .EOF
                    intレコード数 = intレコード数 + 1
                    ' A progress line is logged at records 1, 1001, 2001 and so on. The limit is
                    ' checked only at those records, so record 10001 ends the loop before it is
                    ' updated, and the method returns False.
                    If intレコード数 Mod 1000 = 1 Then
                        mstr処理時間 &= Now.ToString & " " & intレコード数.ToString & " 行目登録開始" & vbCrLf
                        If intレコード数 >= 10000 Then
                            blnリターン = False
                            Exit Do
                        End If
                    End If
                    strwk名簿番号 = NullToSpace(.Fields("d_wkey").Value).ToString
                    str個人番号 = NullToSpace(.Fields("d_kojin").Value).ToString
                    str投票区 = NullToSpace(.Fields("d_tou").Value).ToString
                    str簿冊番号 = NullToSpace(.Fields("d_bo").Value).ToString

                    Select Case int行番号
                        Case 2  '連番ソート
                        Case Else
                            str町丁字コード = NullToSpace(.Fields("d_maticd").Value).ToString
                    End Select

                    ' Checked in order: the first row, a new 投票区 or a new 簿冊番号 restarts at page 1
                    ' row 1; a new 町丁字コード in the same book starts the next page; a full page
                    ' starts the next page; otherwise the row advances. Example with page size 3
                    ' in one book and town: page 1 rows 1 to 3, then page 2 row 1.
                    If intレコード数 = 1 OrElse str投票区 <> str前投票区 Then
                        str前投票区 = str投票区
                        str前簿冊番号 = str簿冊番号
                        str前町丁字コード = str町丁字コード
                        int簿冊内頁番号 = 1
                        int簿冊内行番号 = 1
                    ElseIf str簿冊番号 <> str前簿冊番号 Then
                        str前投票区 = str投票区
                        str前簿冊番号 = str簿冊番号
                        str前町丁字コード = str町丁字コード
                        int簿冊内頁番号 = 1
                        int簿冊内行番号 = 1
                    ElseIf str町丁字コード <> str前町丁字コード Then
                        '町丁目が前と異なる
                        str前町丁字コード = str町丁字コード
                        int簿冊内頁番号 += 1
                        int簿冊内行番号 = 1
                    ElseIf int簿冊内行番号 >= int１頁最大行数 Then
                        '頁行数をオーバーした
                        int簿冊内頁番号 += 1
                        int簿冊内行番号 = 1
                    Else
                        int簿冊内行番号 += 1
                    End If

                    obj挙人台帳.投票区 = str投票区
                    obj挙人台帳.簿冊番号 = str簿冊番号
                    ' Only these fields are set on a record created as Nothing. デフォルト未設定 is
                    ' therefore False, and 名簿番号 is composed from them for d_wkey.
                    obj挙人台帳.頁番号 = int簿冊内頁番号.ToString(str頁初期値)
                    obj挙人台帳.行番号 = int簿冊内行番号.ToString(str行初期値)
                    obj挙人台帳.個人番号 = str個人番号

                    ' The omitted database argument targets the staging table, and "1" also writes
                    ' d_gyo.
                    blnリターン = 台帳データ頁行更新実行(
                                                ヘッダーＩＤ_共通, str個人番号, obj挙人台帳, , "1")
                    If blnリターン = False Then
                        Exit Do
                    End If
                    .MoveNext()
                Loop
                .Close()
            End With
        End If

        mobjRecordSet = Nothing
        mstr処理時間 &= Now.ToString & " データ登録 終了" & vbCrLf

        Return blnリターン
    End Function

    '台帳頁行番号設定実行
    Private Function 台帳頁行番号設定実行2000(
                                    int１頁最大行数 As Integer,
                                    str行番号も附番 As String) As Boolean

        ' Uses the same numbering rules as 台帳頁行番号設定実行, with these differences. All keys are first
        ' read into a list and the recordset is closed before any update runs. There is no record
        ' limit. The settings option decides whether d_gyo is written. The sort is d_tou, d_bo,
        ' d_hoka. int行番号 is fixed at 2, so 町丁字コード stays "" and only 投票区, 簿冊番号 and the page size
        ' start new pages.
        Dim blnリターン As Boolean
        Dim int行番号 As Integer
        Dim int簿冊内行番号 As Integer
        Dim intレコード数 As Integer
        Dim int簿冊内頁番号 As Integer
        Dim obj挙人台帳 As st選挙人台帳

        Dim str行初期値 As String
        Dim str頁初期値 As String
        Dim strSql As String = ""
        Dim str個人番号 As String = ""

        Dim str前投票区 As String = ""
        Dim str投票区 As String = ""
        Dim str前町丁字コード As String = ""
        Dim str町丁字コード As String = ""
        Dim str前簿冊番号 As String = ""
        Dim str簿冊番号 As String = ""

        int簿冊内頁番号 = 1
        int簿冊内行番号 = 1
        intレコード数 = 0
        obj挙人台帳 = Nothing
        int行番号 = 2

        ' Same format strings as 台帳頁行番号設定実行: a page size of 25 yields rows like "03" and pages
        ' like "0002".
        str行初期値 = StrDup(int１頁最大行数.ToString.Length, "0")
        str頁初期値 = StrDup(7 - int１頁最大行数.ToString.Length, "0")
        If str頁初期値.Length > 4 Then
            str頁初期値 = StrDup(4, "0")
        End If

        strSql &= "SELECT"
        strSql &= " d_bo"
        strSql &= ",d_tou"
        strSql &= ",d_maticd"
        strSql &= ",d_kojin"
        strSql &= " FROM E_SENDAI"
        strSql &= " ORDER BY "
        Select Case int行番号
            Case 2  '連番ソート
                strSql &= " d_tou,d_bo,d_hoka"
            Case Else
                strSql &= " d_gyo,d_tou,d_bo,d_maticd,d_setai,d_zokugaracd,d_kana"
        End Select
        mstr処理時間 &= Now.ToString & " データ抽出 開始" & vbCrLf
        blnリターン = データ抽出(strSql, mobjRecordSet, 600)
        mstr処理時間 &= Now.ToString & " データ抽出 終了" & vbCrLf
        If blnリターン = True Then
            '更新キーの収集
            Dim obj更新キー一覧 As New List(Of st更新キー)
            ' st更新キー is a structure, so Add stores a copy. Reusing one variable for every row
            ' still leaves each list entry with its own values.
            Dim obj更新キー As st更新キー
            With mobjRecordSet
                Do Until .EOF
                    obj更新キー.str個人番号 = NullToSpace(.Fields("d_kojin").Value).ToString
                    obj更新キー.str投票区 = NullToSpace(.Fields("d_tou").Value).ToString
                    obj更新キー.str簿冊番号 = NullToSpace(.Fields("d_bo").Value).ToString
                    Select Case int行番号
                        Case 2  '連番ソート
                        Case Else
                            obj更新キー.str町丁目 = NullToSpace(.Fields("d_maticd").Value).ToString
                    End Select
                    obj更新キー一覧.Add(obj更新キー)
                    .MoveNext()
                Loop
                .Close()
            End With
            mstr処理時間 &= Now.ToString & " データ配列保存 終了" & vbCrLf
            intレコード数 = 0
            ' Updates run from the list, so no recordset is open while E_SENDAI is being updated.
            For Each obj更新キー In obj更新キー一覧
                intレコード数 = intレコード数 + 1
                If intレコード数 Mod 1000 = 1 Then
                    mstr処理時間 &= Now.ToString & " " & intレコード数.ToString & " 行目登録開始" & vbCrLf
                End If

                str個人番号 = obj更新キー.str個人番号
                str投票区 = obj更新キー.str投票区
                str簿冊番号 = obj更新キー.str簿冊番号
                Select Case int行番号
                    Case 2  '連番ソート
                    Case Else
                        str町丁字コード = obj更新キー.str町丁目
                End Select

                ' The page and row counters carry over from one entry to the next. Example: after
                ' page 4 row 2 of book "001", the first row of book "002" in the same 投票区 restarts
                ' at page 1 row 1.
                If intレコード数 = 1 OrElse str投票区 <> str前投票区 Then
                    str前投票区 = str投票区
                    str前簿冊番号 = str簿冊番号
                    str前町丁字コード = str町丁字コード
                    int簿冊内頁番号 = 1
                    int簿冊内行番号 = 1
                ElseIf str簿冊番号 <> str前簿冊番号 Then
                    str前投票区 = str投票区
                    str前簿冊番号 = str簿冊番号
                    str前町丁字コード = str町丁字コード
                    int簿冊内頁番号 = 1
                    int簿冊内行番号 = 1
                ElseIf str町丁字コード <> str前町丁字コード Then
                    '町丁目が前と異なる
                    str前町丁字コード = str町丁字コード
                    int簿冊内頁番号 += 1
                    int簿冊内行番号 = 1
                ElseIf int簿冊内行番号 >= int１頁最大行数 Then
                    '頁行数をオーバーした
                    int簿冊内頁番号 += 1
                    int簿冊内行番号 = 1
                Else
                    int簿冊内行番号 += 1
                End If

                obj挙人台帳.投票区 = str投票区
                obj挙人台帳.簿冊番号 = str簿冊番号
                obj挙人台帳.頁番号 = int簿冊内頁番号.ToString(str頁初期値)
                obj挙人台帳.行番号 = int簿冊内行番号.ToString(str行初期値)
                obj挙人台帳.個人番号 = str個人番号

                ' The first failed update stops the loop and returns False. Rows already updated
                ' keep their new numbers.
                blnリターン = 台帳データ頁行更新実行(
                                            ヘッダーＩＤ_共通, str個人番号, obj挙人台帳, , str行番号も附番)
                If blnリターン = False Then
                    Exit For
                End If
            Next

        End If

        mobjRecordSet = Nothing
        mstr処理時間 &= Now.ToString & " データ登録 終了" & vbCrLf

        Return blnリターン
    End Function

    ''' <summary>
    ''' Zero-pads code columns in staging to a common width. One query reads each column's longest
    ''' length, then one UPDATE left-pads every value to that length with REPLICATE('0', width -
    ''' LEN). Example: d_tou values "1" and "12" give width 2 and become "01" and "12".
    ''' </summary>
    Private Function 桁数統一実行() As Boolean

        Dim blnリターン As Boolean
        Dim str簿冊 As String
        Dim str番地 As String
        Dim str枝番 As String
        Dim str号 As String
        Dim str行 As String
        Dim str町丁字コード As String
        Dim str頁 As String
        Dim str投票区 As String
        Dim strSql As String = ""
        str投票区 = ""
        str簿冊 = ""
        str頁 = ""
        str行 = ""
        str町丁字コード = ""
        str番地 = ""
        str号 = ""
        str枝番 = ""

        strSql = "SELECT"
        strSql &= " MAX(LEN(d_tou)) AS d_tou"
        strSql &= ",MAX(LEN(d_bo))  AS d_bo"
        strSql &= ",MAX(LEN(d_pj))  AS d_pj"
        strSql &= ",MAX(LEN(d_gyo))  AS d_gyo"
        strSql &= ",MAX(LEN(d_maticd))  AS d_maticd"
        strSql &= ",MAX(LEN(d_gad_banti))  AS d_gad_banti"
        strSql &= ",MAX(LEN(d_gad_gou))  AS d_gad_gou"
        strSql &= ",MAX(LEN(d_gad_edaban))  AS d_gad_edaban"
        strSql &= " FROM E_SENDAI"

        mstr処理時間 &= Now.ToString & " 桁統一　データ抽出 開始" & vbCrLf
        blnリターン = データ抽出(strSql, mobjRecordSet, 30)
        mstr処理時間 &= Now.ToString & " 桁統一　データ抽出 終了" & vbCrLf

        Dim strSpr As String
        If blnリターン = True Then
            With mobjRecordSet
                ' An empty result leaves every length as "", and then no column is added below.
                If Not .EOF Then
                    '最大桁数を取得する
                    str投票区 = NullToSpace(.Fields("d_tou").Value).ToString
                    str簿冊 = NullToSpace(.Fields("d_bo").Value).ToString
                    str頁 = NullToSpace(.Fields("d_pj").Value).ToString
                    str行 = NullToSpace(.Fields("d_gyo").Value).ToString
                    str町丁字コード = NullToSpace(.Fields("d_maticd").Value).ToString
                    str番地 = NullToSpace(.Fields("d_gad_banti").Value).ToString
                    str号 = NullToSpace(.Fields("d_gad_gou").Value).ToString
                    str枝番 = NullToSpace(.Fields("d_gad_edaban").Value).ToString
                End If
                .Close()
            End With

            mobjRecordSet = Nothing

            ' strSpr becomes a comma after the first SET item. For d_tou through d_maticd, NULL is
            ' read as '', so a NULL turns into a string of zeros of full width. For the address
            ' parts, the CASE below keeps NULL as NULL.
            strSpr = ""
            'Set用生成中
            strSql = "UPDATE E_SENDAI SET "
            'データ項目毎の数値をもとに
            If str投票区.Length > 0 Then
                'SQL 追加（投票区）
                strSql &= strSpr & "d_tou = " & "REPLICATE('0', " & str投票区 & " - LEN(IsNULL(d_tou,'')))+IsNULL(d_tou,'')"
                strSpr = ","
            End If
            If str簿冊.Length > 0 Then
                'SQL 追加（簿冊）
                strSql &= strSpr & "d_bo = " & "REPLICATE('0', " & str簿冊 & " - LEN(IsNULL(d_bo,'')))+IsNULL(d_bo,'')"
                strSpr = ","
            End If
            If str頁.Length > 0 Then
                'SQL 追加（頁）
                strSql &= strSpr & "d_pj = " & "REPLICATE('0', " & str頁 & " - LEN(IsNULL(d_pj,'')))+IsNULL(d_pj,'')"
                strSpr = ","
            End If
            If str行.Length > 0 Then
                'SQL 追加（行）
                strSql &= strSpr & "d_gyo = " & "REPLICATE('0', " & str行 & " - LEN(IsNULL(d_gyo,'')))+IsNULL(d_gyo,'')"
                strSpr = ","
            End If
            If str町丁字コード.Length > 0 Then
                'SQL 追加（町丁字コード）
                strSql &= strSpr & "d_maticd = " & "REPLICATE('0', " & str町丁字コード & " - LEN(IsNULL(d_maticd,'')))+IsNULL(d_maticd,'')"
                strSpr = ","
            End If
            If str番地.Length > 0 Then
                'SQL 追加（現住所_番地）
                strSql &= strSpr & "d_gad_banti = CASE WHEN d_gad_banti IS NULL THEN NULL"
                strSql &= " ELSE REPLICATE('0', " & str番地 & " - LEN(d_gad_banti))+d_gad_banti"
                strSql &= " END"
                strSpr = ","
            End If
            If str号.Length > 0 Then
                'SQL 追加（現住所_号）
                strSql &= strSpr & "d_gad_gou = CASE WHEN d_gad_gou IS NULL THEN NULL"
                strSql &= " ELSE REPLICATE('0', " & str号 & " - LEN(d_gad_gou))+d_gad_gou"
                strSql &= " END"
                strSpr = ","
            End If
            If str枝番.Length > 0 Then
                'SQL 追加（現住所_枝番）
                strSql &= strSpr & "d_gad_edaban = CASE WHEN d_gad_edaban IS NULL THEN NULL"
                strSql &= " ELSE REPLICATE('0', " & str枝番 & " - LEN(d_gad_edaban))+d_gad_edaban"
                strSql &= " END"
                strSpr = ","
            End If
            ' The UPDATE runs only when at least one column produced a SET item. Otherwise the
            ' query's success is returned.
            If strSpr <> "" Then
                blnリターン = SQL実行(strSql, 600)
            End If
        End If
        mstr処理時間 &= Now.ToString & " 桁統一更新 終了" & vbCrLf
        Return blnリターン
    End Function

    Friend Function 台帳データ項目別桁数取得(int台帳ＤＢ番号 As Integer, str列ID As String, ByRef int桁数 As Integer) As Boolean

        ' Returns one column's width in a numbered database. The item ID is mapped to a column
        ' name, and the length of the first non-empty value is read. Columns padded by 桁数統一実行
        ' before the copy have one width, so any row stands for all of them. int桁数 becomes 0 when
        ' no non-empty value exists.
        Dim blnリターン As Boolean
        Dim str列名 As String
        Dim strSql As String = ""
        str列名 = ""
        Dim str桁数 As String = ""

        '
        '対象フィールド名を求める
        '
        Select Case str列ID
            Case 投票区
                str列名 = "d_tou"
            Case 簿冊番号
                str列名 = "d_bo"
            Case 頁番号
                str列名 = "d_pj"
            Case 行番号
                str列名 = "d_gyo"
            Case 個人番号
                str列名 = "d_kojin"
            Case 町丁字コード
                str列名 = "d_maticd"
            Case 現住所_番地
                str列名 = "d_gad_banti"
            Case 現住所_号
                str列名 = "d_gad_gou"
            Case 現住所_枝番
                str列名 = "d_gad_edaban"

        End Select

        '対象フィールドの値の桁数を求める
        strSql &= "SELECT"
        strSql &= " TOP 1 LEN([" & str列名 & "]) AS 桁数"
        strSql &= " FROM " & Me.台帳ＤＢ名(int台帳ＤＢ番号) & "E_SENDAI"
        strSql &= " WHERE IsNULL(" & str列名 & ",'') <> ''"

        mstr処理時間 = ""
        mstr処理時間 &= Now.ToString & " データ検索 開始" & vbCrLf
        blnリターン = データ抽出(strSql, mobjRecordSet, 240)
        mstr処理時間 &= Now.ToString & " データ検索 終了" & vbCrLf

        If blnリターン = True Then
            With mobjRecordSet
                If Not .EOF Then
                    str桁数 = NullToSpace(.Fields("桁数").Value).ToString
                End If
                .Close()

            End With
            ' A length that does not parse as an integer also gives 0. int桁数 is left unchanged
            ' when the query fails.
            If Not Integer.TryParse(str桁数, int桁数) Then int桁数 = 0
        End If

        mobjRecordSet = Nothing

        Return blnリターン
    End Function

    '台帳検索処理　複数条件
    Friend Function 台帳データ検索_複数条件(int台帳ＤＢ番号 As Integer, ByRef obj選挙人台帳 As st選挙人台帳) As Boolean
        ' Builds a WHERE clause from the record's non-Nothing fields, joined with AND, and leaves
        ' the ordered result in mobjRecordSet for 台帳検索データ取得. 投票区 and 簿冊番号 are read through their
        ' getters. With デフォルト未設定 False, unset values therefore become d_tou = '0' and d_bo = '1'
        ' conditions.
        Dim blnリターン As Boolean
        Dim intレコード数 As Integer
        Dim str打ち分け As String
        Dim strSql As String = ""
        str打ち分け = ""
        Dim str条件 As String = ""
        intレコード数 = 0


        strSql &= "SELECT"
        strSql &= " d.*"
        strSql &= ",s.c_data as 性別名"
        strSql &= ",z.c_data as 属性名"
        strSql &= ",t.c_data as 続柄名"
        strSql &= ",j1.c_data as 転出異動事由名"
        strSql &= ",j2.c_data as 選管異動事由１名"
        strSql &= ",j3.c_data as 選管異動事由２名"
        strSql &= ",j4.c_data as 住基異動事由名"
        '優先順
        strSql &= ",j1.c_sb1 as 転出異動事由優先順"
        strSql &= ",j2.c_sb1 as 選管異動事由１優先順"
        strSql &= ",j3.c_sb1 as 選管異動事由２優先順"
        strSql &= ",j4.c_sb1 as 住基異動事由優先順"
        strSql &= " FROM " & Me.台帳ＤＢ名(int台帳ＤＢ番号) & "E_SENDAI AS d"
        strSql &= " LEFT JOIN vSENCOM_性別 as s ON d.d_sex = s.c_key"
        strSql &= " LEFT JOIN vSENCOM_選挙人属性 as z ON d.d_zok = z.c_key"
        strSql &= " LEFT JOIN vSENCOM_続柄 as t ON d.d_zokugaracd = t.c_key"
        strSql &= " LEFT JOIN vSENCOM_異動事由 as j1 ON d.d_outjiu = j1.c_key"
        strSql &= " LEFT JOIN vSENCOM_異動事由 as j2 ON d.d_sjiu1 = j2.c_key"
        strSql &= " LEFT JOIN vSENCOM_異動事由 as j3 ON d.d_sjiu2 = j3.c_key"
        strSql &= " LEFT JOIN vSENCOM_異動事由 as j4 ON d.d_jjiu = j4.c_key"
        strSql &= " WHERE"

        If Not obj選挙人台帳.個人番号 Is Nothing Then

            str条件 &= str打ち分け & " d.d_kojin = " & SqlString(obj選挙人台帳.個人番号)
            str打ち分け = " AND"

        End If

        If Not obj選挙人台帳.投票区 Is Nothing Then

            str条件 &= str打ち分け & " d.d_tou = " & SqlString(obj選挙人台帳.投票区)
            str打ち分け = " AND"

        End If

        If Not obj選挙人台帳.簿冊番号 Is Nothing Then

            str条件 &= str打ち分け & " d.d_bo = " & SqlString(obj選挙人台帳.簿冊番号)
            str打ち分け = " AND"

        End If

        If Not obj選挙人台帳.頁番号 Is Nothing Then

            str条件 &= str打ち分け & " d.d_pj = " & SqlString(obj選挙人台帳.頁番号)
            str打ち分け = " AND"

        End If

        If Not obj選挙人台帳.行番号 Is Nothing Then

            str条件 &= str打ち分け & " d.d_gyo = " & SqlString(obj選挙人台帳.行番号)
            str打ち分け = " AND"

        End If

        If Not obj選挙人台帳.カナ氏名 Is Nothing Then

            ' Name fields match by prefix: "%" is appended and compared with LIKE, so "ﾀﾅ" finds
            ' every d_kana beginning with those characters.
            str条件 &= str打ち分け & " d.d_kana LIKE " & SqlString(obj選挙人台帳.カナ氏名 & "%")
            str打ち分け = " AND"

        End If

        If Not obj選挙人台帳.漢字氏名 Is Nothing Then

            ' The kanji name is compared as a Unicode literal through the N prefix.
            str条件 &= str打ち分け & " d.d_kanji LIKE N" & SqlString(obj選挙人台帳.漢字氏名 & "%")
            str打ち分け = " AND"

        End If

        If Not obj選挙人台帳.生年月日 Is Nothing Then

            ' 生年月日 must be text that CDate accepts. It is compared in the stored yyyyMMdd form.
            str条件 &= str打ち分け & " d.d_bday = " & SqlString(CDate(obj選挙人台帳.生年月日).ToString("yyyyMMdd"))
            str打ち分け = " AND"

        End If

        If Not obj選挙人台帳.性別 Is Nothing Then
            str条件 &= str打ち分け & " d.d_sex = " & SqlString(obj選挙人台帳.性別)
            str打ち分け = " AND"

        End If

        ' Rows come back in register order: district, book, page, row.
        strSql &= str条件 & " ORDER BY d_tou,d_bo,d_pj,d_gyo"

        mstr処理時間 = ""
        mstr処理時間 &= Now.ToString & " データ検索 開始" & vbCrLf
        blnリターン = データ抽出(strSql, mobjRecordSet, 240)
        mstr処理時間 &= Now.ToString & " データ検索 終了" & vbCrLf

        Return blnリターン


    End Function

    '台帳検索処理　指定種別
    Friend Function 台帳データ検索_種別指定(int台帳ＤＢ番号 As Integer, enm検索種別 As 台帳データ検索種別enum) As Boolean
        ' Fetches rows marked for DV (d_dv '1') or with reason code "21" in d_sjiu1, joining only
        ' the sex-name view.
        Dim blnリターン As Boolean
        Dim intレコード数 As Integer

        Dim strSql As String = ""

        intレコード数 = 0

        strSql &= "SELECT"
        strSql &= " d.*"
        strSql &= ",s.c_data as 性別名"
        ' NULL placeholders keep the same column names as the joined searches. 台帳検索データ取得 always
        ' reads the name columns, so they must exist in every result.
        strSql &= ",NULL as 属性名"
        strSql &= ",NULL as 続柄名"
        strSql &= ",NULL as 転出異動事由名"
        strSql &= ",NULL as 選管異動事由１名"
        strSql &= ",NULL as 選管異動事由２名"
        strSql &= ",NULL as 住基異動事由名"
        '優先順
        strSql &= ",NULL as 転出異動事由優先順"
        strSql &= ",NULL as 選管異動事由１優先順"
        strSql &= ",NULL as 選管異動事由２優先順"
        strSql &= ",NULL as 住基異動事由優先順"
        strSql &= " FROM " & Me.台帳ＤＢ名(int台帳ＤＢ番号) & "E_SENDAI AS d"
        strSql &= " LEFT JOIN vSENCOM_性別 as s ON d.d_sex = s.c_key"
        strSql &= " WHERE"
        Select Case enm検索種別
            Case 台帳データ検索種別enum.種別_１１条
                strSql &= " d_sjiu1 = '" & 異動事由_１１条.Substring(1, 2) & "'"
            Case 台帳データ検索種別enum.種別_ＤＶ
                strSql &= " d_dv = '" & "1" & "'"
        End Select

        mstr処理時間 = ""
        mstr処理時間 &= Now.ToString & " データ検索 開始" & vbCrLf
        blnリターン = データ抽出(strSql, mobjRecordSet, 240)
        mstr処理時間 &= Now.ToString & " データ検索 終了" & vbCrLf

        Return blnリターン

    End Function

    '台帳検索処理　個人番号指定
    Friend Function 台帳データ検索_個人番号指定(int台帳ＤＢ番号 As Integer, ByRef str個人番号() As String) As Boolean
        ' Fetches the rows whose 個人番号 appears in the array, as one IN list. Example: two numbers
        ' give "d_kojin IN (…,… )", with each value passed through SqlString.
        Dim blnリターン As Boolean
        Dim intレコード数 As Integer

        Dim strSql As String = ""

        intレコード数 = 0

        strSql &= "SELECT"
        strSql &= " d.*"
        strSql &= ",s.c_data as 性別名"
        strSql &= ",NULL as 属性名"
        strSql &= ",NULL as 続柄名"
        strSql &= ",NULL as 転出異動事由名"
        strSql &= ",NULL as 選管異動事由１名"
        strSql &= ",NULL as 選管異動事由２名"
        strSql &= ",NULL as 住基異動事由名"
        '優先順
        strSql &= ",NULL as 転出異動事由優先順"
        strSql &= ",NULL as 選管異動事由１優先順"
        strSql &= ",NULL as 選管異動事由２優先順"
        strSql &= ",NULL as 住基異動事由優先順"
        strSql &= " FROM " & Me.台帳ＤＢ名(int台帳ＤＢ番号) & "E_SENDAI AS d"
        strSql &= " LEFT JOIN vSENCOM_性別 as s ON d.d_sex = s.c_key"
        strSql &= " WHERE"
        strSql &= " d_kojin IN ("
        For i As Integer = 0 To str個人番号.Length - 1
            If i > 0 Then
                strSql &= ","
            End If
            strSql &= SqlString(str個人番号(i))
        Next
        strSql &= " )"

        mstr処理時間 = ""
        mstr処理時間 &= Now.ToString & " データ検索 開始" & vbCrLf
        blnリターン = データ抽出(strSql, mobjRecordSet, 240)
        mstr処理時間 &= Now.ToString & " データ検索 終了" & vbCrLf

        Return blnリターン

    End Function

    '台帳検索処理
    Friend Function 台帳データ検索(int台帳ＤＢ番号 As Integer, int抽出開始行番号 As Integer, int抽出件数 As Integer) As Boolean
        ' Returns one page of the register: the first int抽出件数 rows in district, book, page, row
        ' order, after skipping the first int抽出開始行番号 - 1 positions. Example: start 101 and count
        ' 50 give rows 101 to 150.
        Dim blnリターン As Boolean
        Dim intレコード数 As Integer

        Dim strSql As String = ""

        intレコード数 = 0

        strSql &= "SELECT"
        strSql &= " TOP " & int抽出件数.ToString
        strSql &= " d.*"
        strSql &= ",s.c_data as 性別名"
        strSql &= ",z.c_data as 属性名"
        strSql &= ",t.c_data as 続柄名"
        strSql &= ",j1.c_data as 転出異動事由名"
        strSql &= ",j2.c_data as 選管異動事由１名"
        strSql &= ",j3.c_data as 選管異動事由２名"
        strSql &= ",j4.c_data as 住基異動事由名"
        '優先順
        strSql &= ",j1.c_sb1 as 転出異動事由優先順"
        strSql &= ",j2.c_sb1 as 選管異動事由１優先順"
        strSql &= ",j3.c_sb1 as 選管異動事由２優先順"
        strSql &= ",j4.c_sb1 as 住基異動事由優先順"
        strSql &= " FROM " & Me.台帳ＤＢ名(int台帳ＤＢ番号) & "E_SENDAI AS d"
        strSql &= " LEFT JOIN vSENCOM_性別 as s ON d.d_sex = s.c_key"
        strSql &= " LEFT JOIN vSENCOM_選挙人属性 as z ON d.d_zok = z.c_key"
        strSql &= " LEFT JOIN vSENCOM_続柄 as t ON d.d_zokugaracd = t.c_key"
        strSql &= " LEFT JOIN vSENCOM_異動事由 as j1 ON d.d_outjiu = j1.c_key"
        strSql &= " LEFT JOIN vSENCOM_異動事由 as j2 ON d.d_sjiu1 = j2.c_key"
        strSql &= " LEFT JOIN vSENCOM_異動事由 as j3 ON d.d_sjiu2 = j3.c_key"
        strSql &= " LEFT JOIN vSENCOM_異動事由 as j4 ON d.d_jjiu = j4.c_key"
        ' A start of 1 or less needs no skipping. Otherwise NOT EXISTS drops any row whose
        ' district, book, page and row equal one of the leading rows, so that four-part position
        ' must be unique for exact paging.
        If int抽出開始行番号 > 1 Then
            strSql &= " WHERE"
            strSql &= " NOT EXISTS ("
            strSql &= " SELECT 1"
            strSql &= " FROM"
            strSql &= " ("
            strSql &= " SELECT TOP " & (int抽出開始行番号 - 1).ToString
            strSql &= " *"
            strSql &= " FROM " & Me.台帳ＤＢ名(int台帳ＤＢ番号) & "E_SENDAI"
            strSql &= " ORDER BY d_tou,d_bo,d_pj,d_gyo"
            strSql &= " ) e "
            strSql &= " WHERE"
            strSql &= "     d.d_tou = e.d_tou"
            strSql &= " AND d.d_bo = e.d_bo"
            strSql &= " AND d.d_pj = e.d_pj"
            strSql &= " AND d.d_gyo = e.d_gyo"
            strSql &= ") "
        End If
        strSql &= " ORDER BY d_tou,d_bo,d_pj,d_gyo"

        mstr処理時間 = ""
        mstr処理時間 &= Now.ToString & " データ検索 開始" & vbCrLf
        blnリターン = データ抽出(strSql, mobjRecordSet, 240)
        mstr処理時間 &= Now.ToString & " データ検索 終了" & vbCrLf

        Return blnリターン

    End Function

    ''' <summary>
    ''' Copies the current row of the last search into the record and moves forward. The return
    ''' value is inverted: False means a row was delivered, and True means the end was reached, so a
    ''' caller loops until True. The recordset is not closed here.
    ''' </summary>
    Friend Function 台帳検索データ取得(ByRef obj選挙人台帳 As st選挙人台帳) As Boolean
        Dim blnリターン As Boolean = False

        With mobjRecordSet
            If Not .EOF Then
                台帳データ設定(mobjRecordSet, obj選挙人台帳, True)
                .MoveNext()
            Else
                blnリターン = True
            End If
        End With

        Return blnリターン
    End Function

    ''' <summary>
    ''' Copies every column of the current row through NullToSpace and ToString, so every field ends
    ''' up non-Nothing. Such a record passed to 選挙人台帳更新 writes all columns. d_wkey is not read
    ''' because 名簿番号 is derived. With bln名称取得 True, the result must contain the name and priority
    ''' columns the searches add.
    ''' </summary>
    Private Sub 台帳データ設定(ByRef objRecordSet As ADODB.Recordset, ByRef obj選挙人台帳 As st選挙人台帳, Optional bln名称取得 As Boolean = False)
        With objRecordSet
            obj選挙人台帳.ヘッダーＩＤ = NullToSpace(.Fields("d_hd").Value).ToString
            obj選挙人台帳.個人番号 = NullToSpace(.Fields("d_kojin").Value).ToString
            obj選挙人台帳.区コード = NullToSpace(.Fields("d_ku").Value).ToString
            obj選挙人台帳.投票区 = NullToSpace(.Fields("d_tou").Value).ToString
            obj選挙人台帳.簿冊番号 = NullToSpace(.Fields("d_bo").Value).ToString
            obj選挙人台帳.頁番号 = NullToSpace(.Fields("d_pj").Value).ToString
            obj選挙人台帳.行番号 = NullToSpace(.Fields("d_gyo").Value).ToString
            obj選挙人台帳.性別 = NullToSpace(.Fields("d_sex").Value).ToString
            obj選挙人台帳.その他 = NullToSpace(.Fields("d_hoka").Value).ToString
            obj選挙人台帳.カナ氏名 = NullToSpace(.Fields("d_kana").Value).ToString
            obj選挙人台帳.漢字氏名 = NullToSpace(.Fields("d_kanji").Value).ToString
            obj選挙人台帳.生年月日 = NullToSpace(.Fields("d_bday").Value).ToString
            obj選挙人台帳.自治体コード = NullToSpace(.Fields("d_gjcd").Value).ToString
            obj選挙人台帳.町丁字コード = NullToSpace(.Fields("d_maticd").Value).ToString
            obj選挙人台帳.町丁字名 = NullToSpace(.Fields("d_matina").Value).ToString
            obj選挙人台帳.現住所郵便番号 = NullToSpace(.Fields("d_gyubin").Value).ToString
            obj選挙人台帳.現住所１ = NullToSpace(.Fields("d_gad1").Value).ToString
            obj選挙人台帳.現住所２ = NullToSpace(.Fields("d_gad2").Value).ToString
            obj選挙人台帳.現住所_番地 = NullToSpace(.Fields("d_gad_banti").Value).ToString
            obj選挙人台帳.現住所_号 = NullToSpace(.Fields("d_gad_gou").Value).ToString
            obj選挙人台帳.現住所_枝番 = NullToSpace(.Fields("d_gad_edaban").Value).ToString
            obj選挙人台帳.台帳基準日 = NullToSpace(.Fields("d_stan").Value).ToString
            obj選挙人台帳.転入届出日 = NullToSpace(.Fields("d_inday").Value).ToString
            obj選挙人台帳.転出異動日 = NullToSpace(.Fields("d_outmday").Value).ToString
            obj選挙人台帳.選管異動日１ = NullToSpace(.Fields("d_smday1").Value).ToString
            obj選挙人台帳.選管異動日２ = NullToSpace(.Fields("d_smday2").Value).ToString
            obj選挙人台帳.住基異動日 = NullToSpace(.Fields("d_jmday").Value).ToString
            obj選挙人台帳.転出異動事由 = NullToSpace(.Fields("d_outjiu").Value).ToString
            obj選挙人台帳.選管異動事由１ = NullToSpace(.Fields("d_sjiu1").Value).ToString
            obj選挙人台帳.選管異動事由２ = NullToSpace(.Fields("d_sjiu2").Value).ToString
            obj選挙人台帳.住基異動事由 = NullToSpace(.Fields("d_jjiu").Value).ToString
            obj選挙人台帳.属性 = NullToSpace(.Fields("d_zok").Value).ToString
            obj選挙人台帳.異動先自治体コード = NullToSpace(.Fields("d_mjcd").Value).ToString
            obj選挙人台帳.異動先郵便番号 = NullToSpace(.Fields("d_myubin").Value).ToString
            obj選挙人台帳.異動先住所１ = NullToSpace(.Fields("d_mad1").Value).ToString
            obj選挙人台帳.異動先住所２ = NullToSpace(.Fields("d_mad2").Value).ToString
            obj選挙人台帳.修正日 = NullToSpace(.Fields("d_hday").Value).ToString
            obj選挙人台帳.修正理由 = NullToSpace(.Fields("d_hjiu").Value).ToString
            obj選挙人台帳.属性変更 = NullToSpace(.Fields("d_zcng").Value).ToString
            obj選挙人台帳.世帯コード = NullToSpace(.Fields("d_setai").Value).ToString
            obj選挙人台帳.続柄コード = NullToSpace(.Fields("d_zokugaracd").Value).ToString
            obj選挙人台帳.補正削除判定 = NullToSpace(.Fields("d_hosdel").Value).ToString
            obj選挙人台帳.ＤＶフラグ = NullToSpace(.Fields("d_dv").Value).ToString
            '追加項目
            obj選挙人台帳.清音カナ氏名 = NullToSpace(.Fields("d_kanasei").Value).ToString
            '初回登録フラグ追加項目
            obj選挙人台帳.初回登録フラグ = NullToSpace(.Fields("d_syokai").Value).ToString

            If bln名称取得 = True Then '名称項目取得
                obj選挙人台帳.性別名 = NullToSpace(.Fields("性別名").Value).ToString
                obj選挙人台帳.属性名 = NullToSpace(.Fields("属性名").Value).ToString
                obj選挙人台帳.続柄名 = NullToSpace(.Fields("続柄名").Value).ToString
                obj選挙人台帳.転出異動事由名 = NullToSpace(.Fields("転出異動事由名").Value).ToString
                obj選挙人台帳.選管異動事由１名 = NullToSpace(.Fields("選管異動事由１名").Value).ToString
                obj選挙人台帳.選管異動事由２名 = NullToSpace(.Fields("選管異動事由２名").Value).ToString
                obj選挙人台帳.住基異動事由名 = NullToSpace(.Fields("住基異動事由名").Value).ToString
                obj選挙人台帳.転出異動事由優先順 = NullToSpace(.Fields("転出異動事由優先順").Value).ToString
                obj選挙人台帳.選管異動事由１優先順 = NullToSpace(.Fields("選管異動事由１優先順").Value).ToString
                obj選挙人台帳.選管異動事由２優先順 = NullToSpace(.Fields("選管異動事由２優先順").Value).ToString
                obj選挙人台帳.住基異動事由優先順 = NullToSpace(.Fields("住基異動事由優先順").Value).ToString
            End If
        End With
    End Sub

    ''' <summary>
    ''' Marks first registrations against the latest non-deleted numbered database. When there is
    ''' none, the number stays 0, nothing is marked and the lookup's success is returned.
    ''' </summary>
    Private Function 初回登録フラグ更新() As Boolean
        Dim blnリターン As Boolean = False
        Dim int最新台帳ＤＢ番号 As Integer = 0

        '最新台帳ＤＢ番号取得
        blnリターン = 最新台帳ＤＢ番号取得(int最新台帳ＤＢ番号)
        If int最新台帳ＤＢ番号 >= 1 Then
            '一括設定実行
            blnリターン = 初回登録フラグ設定(int最新台帳ＤＢ番号)
        End If

        Return blnリターン
    End Function

    '初回登録フラグ設定
    Private Function 初回登録フラグ設定(int台帳ＤＢ番号 As Integer) As Boolean
        Dim strSetWhere As String
        Dim strSql As String = ""
        strSetWhere = ""
        Dim strATWhere As String = ""

        ' Sets d_syokai to '1' on every staging row whose 個人番号 does not appear in the given
        ' database. Example: a person absent from the latest copy gets '1', while a person already
        ' there keeps the imported value.
        strSql &= "UPDATE E_SENDAI"
        strSql &= " SET d_syokai = '1'"
        strSql &= " WHERE"
        strSql &= " NOT EXISTS"
        strSql &= " (SELECT 1 FROM " & Me.台帳ＤＢ名(int台帳ＤＢ番号) & "E_SENDAI AS b WHERE E_SENDAI.d_kojin = b.d_kojin)"

        Return SQL実行(strSql, 600)
    End Function

    '名簿データ１頁行数取得
    Private Function 名簿データ１頁行数取得(ByRef int名簿データ１頁行数 As Integer, ByRef str行番号も附番 As String) As Boolean

        ' Reads the page size and the row-numbering option through C詳細設定管理. A failed read puts a
        ' composed message into mstrエラー内容. A page size that is not numeric comes back as -1, which
        ' 台帳ＤＢ登録 treats as "no renumbering".
        Dim blnリターン As Boolean = False
        Dim obj詳細設定管理 As C詳細設定管理
        Dim str実行処理 As String = ""

        obj詳細設定管理 = New C詳細設定管理
        With obj詳細設定管理

            blnリターン = .詳細設定検索()
            If blnリターン = False Then
                str実行処理 = "名簿データ１頁行数（詳細設定情報）の取得でエラーが発生しました。"
                str実行処理 = mdlメイン.メッセージ編集(str実行処理, .エラー内容)
                mstrエラー内容 = str実行処理
            Else
                If IsNumeric(.名簿データ１頁行数) Then
                    int名簿データ１頁行数 = CInt(.名簿データ１頁行数)
                Else
                    int名簿データ１頁行数 = -1
                End If

                str行番号も附番 = .行番号も附番

            End If

        End With

        Return blnリターン
    End Function

    ''' <summary>
    ''' Reads MAX(j_renban) from E_SENJYO. By default rows with j_del '1' are excluded; 台帳ＤＢデータ登録
    ''' passes False so deleted numbers count too. A value that does not parse as an integer gives
    ''' 0, which callers treat as "no database".
    ''' </summary>
    Private Function 最新台帳ＤＢ番号取得(ByRef int台帳ＤＢ番号 As Integer, Optional bln未削除ＤＢのみ As Boolean = True) As Boolean
        Dim blnリターン As Boolean
        Dim strSql As String = ""
        Dim strDB番号 As String = ""
        '
        '最新（最大の台帳ＤＢ番号）の台帳ＤＢ番号を取得
        '
        strSql &= "SELECT MAX(j_renban) AS 最大連番"
        strSql &= " FROM E_SENJYO"
        If bln未削除ＤＢのみ = True Then
            strSql &= " WHERE IsNULL(j_del,'') <> '1'"
        End If
        blnリターン = データ抽出(strSql, mobjRecordSet, 30)
        If blnリターン = True Then
            With mobjRecordSet
                If Not .EOF Then
                    strDB番号 = NullToSpace(.Fields("最大連番").Value).ToString
                End If
                .Close()
            End With
            If Not Integer.TryParse(strDB番号, int台帳ＤＢ番号) Then int台帳ＤＢ番号 = 0
        End If
        mobjRecordSet = Nothing

        Return blnリターン
    End Function

    '台帳登録状況登録
    Private Function 台帳登録状況登録(int台帳ＤＢ番号 As Integer, obj名簿登録状況 As st名簿登録状況) As Boolean
        ' Registers a new numbered database in E_SENJYO. j_rday gets today's date and j_tday the
        ' roster date converted through CDate, both as yyyyMMdd. j_del is not written. The roster
        ' date must be text that CDate accepts, or the conversion throws.
        Dim objSqlAll As StringBuilder = New StringBuilder
        Dim objSqlFields As StringBuilder = New StringBuilder
        Dim objSqlValues As StringBuilder = New StringBuilder
        '登録データ

        登録SQL編集(objSqlFields, objSqlValues, "j_renban", int台帳ＤＢ番号.ToString)
        登録SQL編集(objSqlFields, objSqlValues, "j_rday", Now.ToString("yyyyMMdd"))
        登録SQL編集(objSqlFields, objSqlValues, "j_tday", CDate(obj名簿登録状況.名簿登録日).ToString("yyyyMMdd"))
        登録SQL編集(objSqlFields, objSqlValues, "j_kbn", obj名簿登録状況.登録区分)
        登録SQL編集(objSqlFields, objSqlValues, "j_moto", obj名簿登録状況.取り込み元)
        '登録文
        objSqlAll.Append("INSERT INTO E_SENJYO")

        objSqlAll.Append(" (" & objSqlFields.ToString & ") VALUES (" & objSqlValues.ToString & ")")

        Return SQL実行(objSqlAll.ToString, 30)

    End Function

    '台帳登録状況更新
    Private Function 台帳登録状況更新(str台帳ＤＢ番号 As String, obj名簿登録状況 As st名簿登録状況) As Boolean
        ' Updates one E_SENJYO row by j_renban, setting only the non-Nothing fields. Values are
        ' written as given, so the caller formats dates itself, as 名簿登録日変更 does.
        Dim objSqlAll As StringBuilder = New StringBuilder
        Dim objSqlSet As StringBuilder = New StringBuilder
        Dim objSqlWhere As StringBuilder = New StringBuilder
        '更新データ

        更新SQL編集(objSqlSet, "j_tday", obj名簿登録状況.名簿登録日)
        更新SQL編集(objSqlSet, "j_rday", obj名簿登録状況.登録日)
        更新SQL編集(objSqlSet, "j_kbn", obj名簿登録状況.登録区分)
        更新SQL編集(objSqlSet, "j_moto", obj名簿登録状況.取り込み元)
        更新SQL編集(objSqlSet, "j_del", obj名簿登録状況.削除フラグ)

        '更新条件
        objSqlWhere.Append(" j_renban = " & SqlString(str台帳ＤＢ番号))

        '更新文
        With objSqlAll
            .Append("UPDATE E_SENJYO")
            .Append(" SET ")
            .Append(objSqlSet.ToString)
            .Append(" WHERE")
            .Append(objSqlWhere.ToString)
        End With

        Return SQL実行(objSqlAll.ToString, 30)
    End Function

    Private Function 項目名テーブルデータ複写(int台帳ＤＢ番号 As Integer) As Boolean
        ' Copies every SENCOM row into the new database with SELECT *, so both tables must have
        ' the same column order.
        Dim strSql As String = ""

        '複写実行
        strSql &= "INSERT INTO " & Me.台帳ＤＢ名(int台帳ＤＢ番号) & "SENCOM"
        strSql &= " SELECT * FROM SENCOM"

        項目名テーブルデータ複写 = SQL実行(strSql, 30)

    End Function

    ''' <summary>
    ''' This is the default property, so Me(n) equals Me.台帳ＤＢ名(n). The result is the configured
    ''' database prefix, then the number, then ".dbo."; for 3 it ends in "3.dbo.", and appending
    ''' "E_SENDAI" gives a three-part table name.
    ''' </summary>
    Default Friend ReadOnly Property 台帳ＤＢ名(int台帳ＤＢ番号 As Integer) As String
        Get
            Return mdlメイン.gobjIni情報.DB_DatabaseD & int台帳ＤＢ番号.ToString & ".dbo."
        End Get
    End Property

    ''' <summary>
    ''' Loads into mobj最新名簿登録日, through 抽出日付西暦変換, the roster date of the non-deleted E_SENJYO row
    ''' with the highest j_renban.
    ''' </summary>
    Friend Function 登録済最新登録日取得() As Boolean
        Dim blnリターン As Boolean = False
        Dim strSql As String = ""

        '最新名簿登録日取得
        strSql &= "SELECT TOP 1"
        strSql &= " j_tday AS 名簿登録日"
        strSql &= " FROM"
        strSql &= " E_SENJYO"
        strSql &= " WHERE IsNULL(j_del,'') <> '1'"
        strSql &= " ORDER BY j_renban DESC"
        blnリターン = データ抽出(strSql, mobjRecordSet, 30)
        If blnリターン = True Then
            With mobjRecordSet
                If Not .EOF Then
                    mobj最新名簿登録日 = 抽出日付西暦変換(.Fields("名簿登録日").Value)
                End If
                .Close()
            End With
        End If
        mobjRecordSet = Nothing

        Return blnリターン
    End Function

    ''' <summary>
    ''' Returns the non-deleted E_SENJYO rows newest first. ReDim to -1 yields an empty array, so no
    ''' rows gives length 0. Each row grows the array by one with ReDim Preserve. Only 連番, 名簿登録日 and
    ''' 登録日 are filled.
    ''' </summary>
    Friend Function 名簿登録状況取得(ByRef obj名簿登録状況() As st名簿登録状況) As Boolean
        Dim blnリターン As Boolean = False
        Dim strSql As String = ""
        Dim intレコード数 As Integer

        '名簿登録状況取得
        strSql &= "SELECT"
        strSql &= " j_renban AS 連番"
        strSql &= ",j_tday AS 名簿登録日"
        strSql &= ",j_rday AS 登録日"
        strSql &= " FROM"
        strSql &= " E_SENJYO"
        strSql &= " WHERE IsNULL(j_del,'') <> '1'"
        strSql &= " ORDER BY j_renban DESC"
        blnリターン = データ抽出(strSql, mobjRecordSet, 30)
        If blnリターン = True Then

            intレコード数 = -1
            ReDim obj名簿登録状況(intレコード数)

            With mobjRecordSet
                Do Until .EOF
                    intレコード数 += 1
                    ReDim Preserve obj名簿登録状況(intレコード数)
                    With obj名簿登録状況(intレコード数)
                        .連番 = NullToSpace(mobjRecordSet.Fields("連番").Value).ToString
                        .名簿登録日 = 抽出日付西暦変換(NullToSpace(mobjRecordSet.Fields("名簿登録日").Value).ToString)
                        .登録日 = 抽出日付西暦変換(NullToSpace(mobjRecordSet.Fields("登録日").Value).ToString)
                    End With
                    .MoveNext()
                Loop
                .Close()
            End With
        End If
        mobjRecordSet = Nothing

        Return blnリターン
    End Function

    ''' <summary>
    ''' Finds the number of the non-deleted database registered for the given roster date, compared
    ''' in yyyyMMdd form. str台帳ＤＢ番号 is set empty when no row matches.
    ''' </summary>
    Friend Function 名簿登録日指定台帳ＤＢ番号取得(str名簿登録日 As String, ByRef str台帳ＤＢ番号 As String) As Boolean
        Dim blnリターン As Boolean = False
        Dim strSql As String = ""

        '名簿登録日指定台帳ＤＢ番号取得
        strSql &= "SELECT"
        strSql &= " j_renban AS 連番"
        strSql &= " FROM"
        strSql &= " E_SENJYO"
        strSql &= " WHERE j_tday = " & SqlString(CDate(str名簿登録日).ToString("yyyyMMdd"))
        strSql &= " AND IsNULL(j_del,'') <> '1'"
        blnリターン = データ抽出(strSql, mobjRecordSet, 30)
        If blnリターン = True Then
            str台帳ＤＢ番号 = ""
            With mobjRecordSet
                If Not .EOF Then
                    str台帳ＤＢ番号 = NullToSpace(mobjRecordSet.Fields("連番").Value).ToString
                End If
                .Close()
            End With
        End If
        mobjRecordSet = Nothing

        Return blnリターン
    End Function

    ''' <summary>
    ''' Finds the database in force on a base date. The inner query takes the latest non-deleted
    ''' j_tday not after that date; the outer query takes the largest j_renban with that date.
    ''' Example: if numbers 2 and 3 share that date, 3 is returned. When nothing qualifies, 0 is
    ''' returned.
    ''' </summary>
    Private Function 基準日指定最新台帳ＤＢ番号取得(str基準日 As String, ByRef int台帳ＤＢ番号 As Integer) As Boolean
        Dim blnリターン As Boolean = False
        Dim strSql As String = ""
        Dim strDB番号 As String = ""
        '
        '指定基準日時点における最新（最大の台帳ＤＢ番号）の台帳ＤＢ番号を取得
        '
        strSql &= "SELECT"
        strSql &= " MAX(j_renban) AS 連番"
        strSql &= " FROM"
        strSql &= " E_SENJYO"
        strSql &= " WHERE j_tday = "
        strSql &= "("
        strSql &= "SELECT"
        strSql &= " MAX(j_tday)"
        strSql &= " FROM"
        strSql &= " E_SENJYO"
        strSql &= " WHERE j_tday <= " & SqlString(CDate(str基準日).ToString("yyyyMMdd"))
        strSql &= " AND IsNULL(j_del,'') <> '1'"
        strSql &= ")"

        strSql &= " AND IsNULL(j_del,'') <> '1'"

        blnリターン = データ抽出(strSql, mobjRecordSet, 30)
        If blnリターン = True Then
            strDB番号 = ""
            With mobjRecordSet
                If Not .EOF Then
                    strDB番号 = NullToSpace(mobjRecordSet.Fields("連番").Value).ToString
                End If
                .Close()
            End With

            If Not Integer.TryParse(strDB番号, int台帳ＤＢ番号) Then int台帳ＤＢ番号 = 0
        End If

        mobjRecordSet = Nothing

        Return blnリターン
    End Function

    ''' <summary>
    ''' Returns the name of the latest non-deleted numbered database, or an empty name when the
    ''' number is 0. The name is set only when the lookup succeeds.
    ''' </summary>
    Friend Function 登録済最新台帳ＤＢ名取得(ByRef str台帳ＤＢ名 As String) As Boolean
        Dim blnリターン As Boolean = False
        Dim int台帳ＤＢ番号 As Integer

        '最新台帳ＤＢ番号取得
        blnリターン = 最新台帳ＤＢ番号取得(int台帳ＤＢ番号)
        If blnリターン = True Then
            If int台帳ＤＢ番号 = 0 Then
                str台帳ＤＢ名 = ""
            Else
                str台帳ＤＢ名 = Me.台帳ＤＢ名(int台帳ＤＢ番号)
            End If
        End If

        Return blnリターン
    End Function

    ''' <summary>
    ''' Works like 登録済最新台帳ＤＢ名取得, but for the database in force on str基準日.
    ''' </summary>
    Friend Function 指定日時点最新台帳ＤＢ名取得(str基準日 As String, ByRef str台帳ＤＢ名 As String) As Boolean
        Dim blnリターン As Boolean = False
        Dim int台帳ＤＢ番号 As Integer

        '最新台帳ＤＢ番号取得
        blnリターン = 基準日指定最新台帳ＤＢ番号取得(str基準日, int台帳ＤＢ番号)
        If blnリターン = True Then
            If int台帳ＤＢ番号 = 0 Then
                str台帳ＤＢ名 = ""
            Else
                str台帳ＤＢ名 = Me.台帳ＤＢ名(int台帳ＤＢ番号)
            End If
        End If

        Return blnリターン
    End Function

    Public Sub New()

    End Sub

End Class
