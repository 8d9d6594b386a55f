''' <summary>
''' Loads viewing-request log records for a date range from the database and holds them for indexed
''' reading. 閲覧ログ検索 first runs one query that lists each application (申請日 plus 申請連番) having log rows
''' in the range, ordered by earliest viewing date. For each application it then fills the viewer
''' rows from E_SENLOG and the selected range rows from E_SENHAN; the range rows are joined against
''' the ledger database chosen as of the application date. Results accumulate in the private array
''' mobj閲覧ログ, which 閲覧ログ件数 and the default property read. 処理モード must be set before searching, and
''' every query reuses the inherited mobjRecordSet.
''' </summary>
Public Class C閲覧ログ管理
    Inherits C管理ベース

    ''' <summary>
    ''' One E_SENLOG row of an application. 閲覧日 goes through the date conversion helper and the two
    ''' times through 抽出時刻変換; the remaining fields pass through CDB.NullToSpace and are kept as
    ''' text.
    ''' </summary>
    Friend Structure st閲覧者情報
        Dim 閲覧連番 As String
        Dim 閲覧日 As String '〇抽出時西暦日付変換対象
        Dim ログイン時刻 As String '〇抽出時西暦変換対象
        Dim ログアウト時刻 As String '〇抽出時西暦変換対象
        Dim 閲覧者氏名 As String
        Dim 閲覧者住所 As String
    End Structure

    ''' <summary>
    ''' One selected range of an application. 閲覧範囲名 is taken from either the district lookup or the
    ''' block lookup, depending on 閲覧範囲選択区分.
    ''' </summary>
    Friend Structure st閲覧範囲情報
        Dim 閲覧範囲選択区分 As String
        Dim 閲覧範囲CD As String
        Dim 閲覧範囲名 As String
    End Structure

    ''' <summary>
    ''' One application row with its child arrays. 閲覧ログ抽出データ保存 does not set the two arrays, so they
    ''' stay Nothing until 閲覧ログ検索 fills them for this entry.
    ''' </summary>
    Friend Structure st閲覧ログ
        Dim 閲覧者情報() As st閲覧者情報
        Dim 閲覧範囲情報() As st閲覧範囲情報
        Dim 申請日 As String '〇抽出時西暦日付変換対象
        Dim 申請連番 As String
        Dim 申出者氏名 As String
        Dim 申出者住所 As String
        Dim 申出者電話番号 As String
        Dim 閲覧目的CD As String
        Dim 閲覧目的名 As String
        Dim 閲覧事項利用目的 As String
        Dim 閲覧対象者範囲 As String
        Dim 責任者氏名 As String
        Dim 責任者住所 As String
        Dim 閲覧者事項 As String
        Dim 備考 As String
        ''' <summary>
        ''' 閲覧者情報の情報を重複しない状態で取得する。
        ''' </summary>
        ''' <param name="obj閲覧者重複なし">閲覧者情報が返される。閲覧者氏名と閲覧者住所の組合せに重複はないことが保証されている。</param>
        ''' <param name="obj閲覧日重複なし">閲覧者情報が返される。閲覧日に重複はないことが保証されている。</param>
        Sub 閲覧者情報重複なし( _
            ByRef obj閲覧者重複なし() As st閲覧者情報, _
            ByRef obj閲覧日重複なし() As st閲覧者情報 _
            )
            ' Both outputs start empty with an upper bound of -1, so the scan loops below run zero
            ' times for the first viewer, and that viewer is always added.
            ReDim obj閲覧者重複なし(-1)
            ReDim obj閲覧日重複なし(-1)

            Dim i As Integer
            Dim f閲覧者重複 As Boolean
            Dim f閲覧日重複 As Boolean
            Dim obj閲覧者 As st閲覧者情報

            ' Needs 閲覧者情報 to have been filled by 閲覧者情報検索実行 first. Example: (A, addr1, day1), (A,
            ' addr1, day2), (B, addr2, day1) yield two unique viewers, A and B, and two unique
            ' days, day1 and day2, in first-seen order.
            For Each obj閲覧者 In Me.閲覧者情報

                f閲覧者重複 = False
                f閲覧日重複 = False

                ' A linear scan against everything kept so far, so the whole method is quadratic
                ' in the number of viewer rows.
                For i = 0 To obj閲覧者重複なし.GetUpperBound(0)
                    If obj閲覧者重複なし(i).閲覧者氏名 = obj閲覧者.閲覧者氏名 AndAlso _
                       obj閲覧者重複なし(i).閲覧者住所 = obj閲覧者.閲覧者住所 Then
                        f閲覧者重複 = True
                    End If
                Next
                For i = 0 To obj閲覧日重複なし.GetUpperBound(0)
                    If obj閲覧日重複なし(i).閲覧日 = obj閲覧者.閲覧日 Then
                        f閲覧日重複 = True
                    End If
                Next

                If Not f閲覧者重複 Then
                    ' Only the name and the address are copied, so the other fields of the
                    ' appended element keep their default values.
                    ReDim Preserve obj閲覧者重複なし(obj閲覧者重複なし.GetUpperBound(0) + 1)
                    With obj閲覧者重複なし(obj閲覧者重複なし.GetUpperBound(0))
                        .閲覧者氏名 = obj閲覧者.閲覧者氏名
                        .閲覧者住所 = obj閲覧者.閲覧者住所
                    End With
                End If

                If Not f閲覧日重複 Then
                    ReDim Preserve obj閲覧日重複なし(obj閲覧日重複なし.GetUpperBound(0) + 1)
                    With obj閲覧日重複なし(obj閲覧日重複なし.GetUpperBound(0))
                        ' Only 閲覧日 is copied, so each element of this output carries a date and
                        ' nothing else.
                        .閲覧日 = obj閲覧者.閲覧日
                    End With
                End If

            Next

        End Sub

    End Structure

    ''' <summary>
    ''' 処理モードenum
    ''' </summary>
    Friend Enum 処理モードenum
        閲覧ログ
        閲覧詳細ログ
    End Enum

    ''' <summary>
    ''' 処理モード
    ''' </summary>
    Friend 処理モード As 処理モードenum = 処理モードenum.閲覧ログ

    ''' <summary>
    ''' 閲覧ログ管理
    ''' </summary>
    Private mobj閲覧ログ() As st閲覧ログ = {}

    ''' <summary>
    ''' 閲覧日開始
    ''' </summary>
    Friend 閲覧日開始 As String = ""

    ''' <summary>
    ''' 閲覧日終了
    ''' </summary>
    Friend 閲覧日終了 As String = ""

    ''' <summary>
    ''' 閲覧ログ検索
    ''' </summary>
    ''' <param name="str閲覧日開始">維持する。</param>
    ''' <param name="str閲覧日終了">維持する。</param>
    ''' <param name="str閲覧申請日">指定しない場合(""規定値)は、すべてOr条件で抽出する。</param>
    ''' <param name="str閲覧申請連番">指定しない場合(""規定値)は、すべてOr条件で抽出する。</param>
    Friend Function 閲覧ログ検索( _
        ByVal str閲覧日開始 As String, _
        ByVal str閲覧日終了 As String, _
        Optional ByVal str閲覧申請日 As String = "", _
        Optional ByVal str閲覧申請連番 As String = "" _
        ) As Boolean

        Dim f As Boolean
        Dim objC選挙人台帳管理 As New C選挙人台帳管理
        Dim i As Integer
        Dim str閲覧ログ台帳DB名称 As String = ""

        ' The range is kept on the instance for callers to read back. The same arguments are also
        ' passed on to the viewer search for each application.
        Me.閲覧日開始 = str閲覧日開始
        Me.閲覧日終了 = str閲覧日終了

        '閲覧ログ検索実行
        f = Me.閲覧ログ検索実行(str閲覧日開始, str閲覧日終了, str閲覧申請日, str閲覧申請連番)

        ' Child searches run only after the header query succeeds. If that query succeeds with no
        ' rows, the loop runs zero times and the method returns True.
        If f Then

            With Me

                '閲覧者情報検索実行
                '閲覧範囲情報検索実行
                For i = 0 To mobj閲覧ログ.GetUpperBound(0)

                    '閲覧者情報検索実行
                    f = Me.閲覧者情報検索実行(mobj閲覧ログ(i).申請日, mobj閲覧ログ(i).申請連番, str閲覧日開始, str閲覧日終了, mobj閲覧ログ(i).閲覧者情報)

                    ' The ledger database name is looked up only after that application's viewer
                    ' rows have loaded.
                    If f Then

                        '指定日時点最新台帳ＤＢ名取得
                        f = objC選挙人台帳管理.指定日時点最新台帳ＤＢ名取得(mobj閲覧ログ(i).申請日, str閲覧ログ台帳DB名称)
                        If Not f Then

                            ' The ledger manager's error text is copied here, so callers read the
                            ' failure from this object whichever step failed.
                            Me.mstrエラー内容 = objC選挙人台帳管理.エラー内容

                        Else

                            '閲覧範囲情報検索実行
                            f = Me.閲覧範囲情報検索実行(mobj閲覧ログ(i).申請日, mobj閲覧ログ(i).申請連番, str閲覧ログ台帳DB名称, mobj閲覧ログ(i).閲覧範囲情報)

                        End If

                    End If

                    ' Stops at the first failing application and returns False. Entries before it
                    ' are complete, and entries after it keep Nothing in their child arrays.
                    If Not f Then Exit For

                Next

            End With

        End If

        閲覧ログ検索 = f

    End Function

    ''' <summary>
    ''' 閲覧ログ検索実行
    ''' </summary>
    Private Function 閲覧ログ検索実行( _
        ByVal str閲覧日開始 As String, _
        ByVal str閲覧日終了 As String, _
        Optional ByVal str申請日 As String = "", _
        Optional ByVal str申請連番 As String = "" _
        ) As Boolean

        Dim f As Boolean = False
        Dim str実行sql文 As String = ""
        Dim str条件 As String = ""

        ' The outer query takes application rows from E_SENSIN and left-joins the purpose names.
        ' It inner-joins subquery d, which groups E_SENLOG per application and keeps the minimum
        ' viewing date. Applications with no log row passing the filters below therefore drop out.
        str実行sql文 += "SELECT"
        str実行sql文 += " d.最古閲覧日"
        str実行sql文 += ",a.s_sday AS 申請日"
        str実行sql文 += ",a.s_renban AS 申請連番"
        str実行sql文 += ",a.s_mna AS 申出者氏名"
        str実行sql文 += ",a.s_mad AS 申出者住所"
        str実行sql文 += ",a.s_mtel AS 申出者電話番号"
        str実行sql文 += ",a.s_mokutekicd AS 閲覧目的CD"
        str実行sql文 += ",b.c_data AS 閲覧目的名"
        str実行sql文 += ",a.s_mokuteki AS 閲覧事項利用目的"
        str実行sql文 += ",a.s_hanni AS 閲覧対象者範囲"
        str実行sql文 += ",a.s_sna AS 責任者氏名"
        str実行sql文 += ",a.s_sad AS 責任者住所"
        str実行sql文 += ",a.s_etsuransya AS 閲覧者事項"
        str実行sql文 += ",a.s_bikou AS 備考"
        str実行sql文 += " FROM"
        str実行sql文 += " E_SENSIN AS a"  '閲覧.[申請]
        str実行sql文 += " LEFT OUTER JOIN vSENCOM_閲覧目的 AS b"  'vSENCOM_選挙人コード
        str実行sql文 += " ON a.s_mokutekicd = b.c_key"  'vSENCOM_選挙人コード.c_key
        str実行sql文 += " INNER JOIN ("
        str実行sql文 += "SELECT"
        str実行sql文 += " x.l_sday AS 申請日"
        str実行sql文 += ",x.l_renban AS 申請連番"
        str実行sql文 += ",MIN(x.l_eday) AS 最古閲覧日"
        str実行sql文 += " FROM"
        str実行sql文 += " E_SENLOG AS x"

        ' Each filter starts the clause with WHERE if it is first and with AND otherwise. With
        ' both bounds given, str条件 becomes a WHERE on the lower bound AND the upper bound. Dates
        ' pass through CDate and are formatted as yyyyMMdd.
        If str閲覧日開始.Length <> 0 Then
            If str条件.Length = 0 Then
                str条件 = " WHERE "
            Else
                str条件 += " AND "
            End If
            str条件 += " x.l_eday >= " + SqlString(CDate(str閲覧日開始).ToString("yyyyMMdd"))
        End If

        If str閲覧日終了.Length <> 0 Then
            If str条件.Length = 0 Then
                str条件 = " WHERE "
            Else
                str条件 += " AND "
            End If
            str条件 += " x.l_eday <= " + SqlString(CDate(str閲覧日終了).ToString("yyyyMMdd"))
        End If

        If str申請日.Length <> 0 Then
            If str条件.Length = 0 Then
                str条件 = " WHERE "
            Else
                str条件 += " AND "
            End If
            str条件 += " x.l_sday = " + SqlString(CDate(str申請日).ToString("yyyyMMdd"))
            ' 申請連番 is applied only together with 申請日; on its own it is ignored.
            If str申請連番.Length <> 0 Then str条件 += " AND x.l_renban = " + SqlNumeric(str申請連番)
        End If

        str実行sql文 += str条件
        ' Grouping by application key gives d one row per application, which carries its earliest
        ' viewing date.
        str実行sql文 += " GROUP BY l_sday,l_renban"
        str実行sql文 += ") AS d"
        str実行sql文 += " ON a.s_sday = d.申請日"
        str実行sql文 += " AND a.s_renban = d.申請連番"

        ' Because b is left-joined, applications whose purpose code finds no match have a null
        ' c_sb1, and this mode drops them. In 閲覧詳細ログ mode no purpose filter is added.
        If 処理モード = 処理モードenum.閲覧ログ Then

            str実行sql文 += " WHERE b.c_sb1 IN (" & SqlString("2") & "," & SqlString("3") & ")"    '2:台帳 3:記号番号簿

        End If
        ' Earliest viewing date comes first, and ties are broken by application date and then
        ' serial number.
        str実行sql文 += " ORDER BY d.最古閲覧日,d.申請日,d.申請連番"

        ' The array is cleared before querying, so a failed query leaves zero records.
        ReDim mobj閲覧ログ(-1)

        'データ抽出
        f = Me.データ抽出(str実行sql文, mobjRecordSet, 30)

        If f Then

            ' Each row is appended in query order. The recordset is then closed and released, so
            ' the next query can reuse the shared field.
            With mobjRecordSet
                Do Until .EOF

                    '閲覧ログ抽出データ保存
                    Call Me.閲覧ログ抽出データ保存(mobjRecordSet, mobj閲覧ログ)
                    .MoveNext()
                Loop
                .Close()
                mobjRecordSet = Nothing
            End With

        End If

        閲覧ログ検索実行 = f

    End Function

    ''' <summary>
    ''' 閲覧ログ抽出データ保存
    ''' </summary>
    ''' <param name="objRS">レコードセットオブジェクト</param>
    ''' <param name="obj閲覧ログ">閲覧ログ</param>
    Private Sub 閲覧ログ抽出データ保存( _
        ByRef objRS As ADODB.Recordset, _
        ByRef obj閲覧ログ() As st閲覧ログ _
        )

        Dim nextArrayIndex As Integer

        ' UBound of an empty array is -1, so the first append lands at index 0 and each later one
        ' at the current count.
        nextArrayIndex = UBound(obj閲覧ログ) + 1
        ReDim Preserve obj閲覧ログ(nextArrayIndex)

        With obj閲覧ログ(nextArrayIndex)
            ' The converted 申請日 is later fed back through CDate by both child searches, so the
            ' output of 抽出日付西暦変換 has to be parseable as a date.
            .申請日 = 抽出日付西暦変換(objRS.Fields("申請日").Value)
            .申請連番 = CDB.NullToSpace(objRS.Fields("申請連番").Value).ToString
            .申出者氏名 = CDB.NullToSpace(objRS.Fields("申出者氏名").Value).ToString
            .申出者住所 = CDB.NullToSpace(objRS.Fields("申出者住所").Value).ToString
            .申出者電話番号 = CDB.NullToSpace(objRS.Fields("申出者電話番号").Value).ToString
            .閲覧目的CD = CDB.NullToSpace(objRS.Fields("閲覧目的CD").Value).ToString
            .閲覧目的名 = CDB.NullToSpace(objRS.Fields("閲覧目的名").Value).ToString
            .閲覧事項利用目的 = CDB.NullToSpace(objRS.Fields("閲覧事項利用目的").Value).ToString
            .閲覧対象者範囲 = CDB.NullToSpace(objRS.Fields("閲覧対象者範囲").Value).ToString
            .責任者氏名 = CDB.NullToSpace(objRS.Fields("責任者氏名").Value).ToString
            .責任者住所 = CDB.NullToSpace(objRS.Fields("責任者住所").Value).ToString
            .閲覧者事項 = CDB.NullToSpace(objRS.Fields("閲覧者事項").Value).ToString
            .備考 = CDB.NullToSpace(objRS.Fields("備考").Value).ToString
        End With

    End Sub

    ''' <summary>
    ''' 閲覧者情報検索実行
    ''' </summary>
    ''' <param name="str申請日">台帳検索にて抽出した申請日から西暦変換済み。</param>
    ''' <param name="str申請連番">台帳検索にて抽出した申請連番。</param>
    ''' <param name="str閲覧日開始">維持する。</param>
    ''' <param name="str閲覧日終了">維持する。</param>
    ''' <param name="obj閲覧者情報">閲覧者情報が返される。</param>
    Private Function 閲覧者情報検索実行( _
        ByVal str申請日 As String, _
        ByVal str申請連番 As String, _
        ByVal str閲覧日開始 As String, _
        ByVal str閲覧日終了 As String, _
        ByRef obj閲覧者情報() As st閲覧者情報 _
        ) As Boolean

        Dim f As Boolean = False
        Dim str実行sql文 As String = ""
        Dim i As Integer

        ' Selects every log row of one application, narrowed by the same optional date bounds as
        ' the header query. Viewings outside the range are therefore left out, even when the
        ' application has other rows in range.
        str実行sql文 += "SELECT"
        str実行sql文 += " a.l_erenban AS 閲覧連番"
        str実行sql文 += ",a.l_eday AS 閲覧日"
        str実行sql文 += ",a.l_stim AS ログイン時刻"
        str実行sql文 += ",a.l_etim AS ログアウト時刻"
        str実行sql文 += ",a.l_ena AS 閲覧者氏名"
        str実行sql文 += ",a.l_ead AS 閲覧者住所"
        str実行sql文 += " FROM"
        str実行sql文 += " E_SENLOG AS a"
        str実行sql文 += " WHERE "
        str実行sql文 += "     a.l_sday = " + SqlString(CDate(str申請日).ToString("yyyyMMdd"))
        str実行sql文 += " AND a.l_renban = " + SqlNumeric(str申請連番)

        If str閲覧日開始.Length <> 0 Then
            str実行sql文 += " AND a.l_eday >= " + SqlString(CDate(str閲覧日開始).ToString("yyyyMMdd"))
        End If

        If str閲覧日終了.Length <> 0 Then
            str実行sql文 += " AND a.l_eday <= " + SqlString(CDate(str閲覧日終了).ToString("yyyyMMdd"))
        End If

        ' Rows come out by viewing date and then login time, which is the order 閲覧者情報重複なし later
        ' keeps.
        str実行sql文 += " ORDER BY 閲覧日,ログイン時刻"

        ' The output is reset first, so it is empty rather than Nothing even when no rows match.
        ReDim obj閲覧者情報(-1)

        'データ抽出
        f = Me.データ抽出(str実行sql文, mobjRecordSet, 30)

        If f Then
            i = 0
            Do Until mobjRecordSet.EOF

                ' The array grows by one per row; i always equals the number of rows stored so
                ' far.
                ReDim Preserve obj閲覧者情報(i)
                With obj閲覧者情報(i)
                    .閲覧連番 = CDB.NullToSpace(mobjRecordSet.Fields("閲覧連番").Value).ToString
                    .閲覧日 = 抽出日付西暦変換(mobjRecordSet.Fields("閲覧日").Value)
                    .閲覧者氏名 = CDB.NullToSpace(mobjRecordSet.Fields("閲覧者氏名").Value).ToString
                    .閲覧者住所 = CDB.NullToSpace(mobjRecordSet.Fields("閲覧者住所").Value).ToString
                    .ログイン時刻 = 抽出時刻変換(mobjRecordSet.Fields("ログイン時刻").Value)
                    .ログアウト時刻 = 抽出時刻変換(mobjRecordSet.Fields("ログアウト時刻").Value)
                End With

                mobjRecordSet.MoveNext()
                i += 1
            Loop
            mobjRecordSet.Close()
            mobjRecordSet = Nothing
        End If

        閲覧者情報検索実行 = f

    End Function

    ''' <summary>
    ''' 閲覧範囲情報検索実行
    ''' </summary>
    ''' <param name="str申請日">台帳検索にて抽出した申請日から西暦変換済み。</param>
    ''' <param name="str申請連番">台帳検索にて抽出した申請連番。</param>
    ''' <param name="strDB名">台帳検索にて抽出したDB名を指定。</param>
    ''' <param name="obj閲覧範囲情報">閲覧範囲情報が返される。</param>
    Private Function 閲覧範囲情報検索実行( _
        ByVal str申請日 As String, _
        ByVal str申請連番 As String, _
        ByVal strDB名 As String, _
        ByRef obj閲覧範囲情報() As st閲覧範囲情報 _
        ) As Boolean

        Dim f As Boolean = False
        Dim str実行sql文 As String = ""
        Dim str条件 As String = ""
        Dim i As Integer

        ' Each range row is left-joined against both the district view and the block view. 閲覧範囲名
        ' is picked from one of them below.
        str実行sql文 += "SELECT"
        str実行sql文 += " a.h_hannicd AS 選択範囲CD"
        str実行sql文 += ",a.h_hannikbn AS 閲覧範囲選択区分"
        str実行sql文 += ",b1.c_data AS 閲覧範囲名_投票区"
        str実行sql文 += ",b2.c_data AS 閲覧範囲名_町丁目"
        str実行sql文 += " FROM"
        str実行sql文 += " E_SENHAN AS a"  '閲覧.[範囲]
        ' strDB名 is prefixed directly to the view name, so it must already end with whatever
        ' separator forms a qualified name.
        str実行sql文 += " LEFT OUTER JOIN " & strDB名 & "vSENCOM_投票区 AS b1"  'vSENCOM_選挙人コード
        str実行sql文 += " ON a.h_hannicd = b1.c_key"  'vSENCOM_選挙人コード.c_key
        str実行sql文 += " LEFT OUTER JOIN " & strDB名 & "vSENCOM_町丁目 AS b2"  'vSENCOM_選挙人コード
        str実行sql文 += " ON a.h_hannicd = b2.c_key"  'vSENCOM_選挙人コード.c_key
        str実行sql文 += " WHERE "
        str実行sql文 += "     a.h_sday = " + SqlString(CDate(str申請日).ToString("yyyyMMdd"))
        str実行sql文 += " AND a.h_renban = " + SqlNumeric(str申請連番)
        ' Rows are ordered by selection kind and then range code.
        str実行sql文 += " ORDER BY 閲覧範囲選択区分,選択範囲CD"

        ReDim obj閲覧範囲情報(-1)

        'データ抽出
        f = Me.データ抽出(str実行sql文, mobjRecordSet, 30)

        If f Then
            i = 0
            Do Until mobjRecordSet.EOF

                ReDim Preserve obj閲覧範囲情報(i)
                With obj閲覧範囲情報(i)
                    .閲覧範囲CD = CDB.NullToSpace(mobjRecordSet.Fields("選択範囲CD").Value).ToString
                    .閲覧範囲選択区分 = CDB.NullToSpace(mobjRecordSet.Fields("閲覧範囲選択区分").Value).ToString
                    ' Only the district kind reads the district name. Every other 閲覧範囲選択区分 value
                    ' falls through to the block name.
                    If obj閲覧範囲情報(i).閲覧範囲選択区分 = C閲覧申出管理.閲覧範囲選択区分_投票区 Then
                        .閲覧範囲名 = CDB.NullToSpace(mobjRecordSet.Fields("閲覧範囲名_投票区").Value).ToString
                    Else
                        .閲覧範囲名 = CDB.NullToSpace(mobjRecordSet.Fields("閲覧範囲名_町丁目").Value).ToString
                    End If
                End With

                mobjRecordSet.MoveNext()
                i += 1
            Loop
            mobjRecordSet.Close()
            mobjRecordSet = Nothing
        End If

        閲覧範囲情報検索実行 = f

    End Function

    ''' <summary>
    ''' 閲覧ログ件数
    ''' </summary>
    Friend ReadOnly Property 閲覧ログ件数() As Integer
        Get
            閲覧ログ件数 = UBound(mobj閲覧ログ) + 1
        End Get
    End Property

    ''' <summary>
    ''' 閲覧ログ請求
    ''' </summary>
    ''' <param name="intIndex">閲覧請求記録のインデックス</param>
    Default Friend ReadOnly Property 閲覧ログ( _
        ByVal intIndex As Integer _
        ) As st閲覧ログ
        Get
            閲覧ログ = mobj閲覧ログ(intIndex)
        End Get
    End Property

    ''' <summary>
    ''' Does no setup, so 処理モード starts as 閲覧ログ and the record array is empty until a search runs.
    ''' </summary>
    Sub New()
    End Sub
End Class
