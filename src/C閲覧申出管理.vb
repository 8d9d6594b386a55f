''' <summary>
''' Loads and saves resident-register viewing requests across three tables: one header row per
''' request in E_SENSIN, viewer rows in E_SENSYA and range rows in E_SENHAN, all keyed by
''' application date (yyyyMMdd) and sequence number. 閲覧申出検索 fills the private array mobj閲覧申出 with
''' headers and then fills each header's viewers, and its ranges when asked; callers then read the
''' results through 閲覧申出件数 and the default indexer. 閲覧申出登録 saves a request by deleting its old rows
''' and inserting new ones inside one gobjDB transaction, and 閲覧申出削除 removes one the same way. Every
''' query reuses the shared mobjRecordSet field and sets it to Nothing afterwards, so queries must
''' run one after another and never overlap.
''' </summary>
Public Class C閲覧申出管理
    Inherits C管理ベース

    '閲覧範囲範囲選択区分
    Friend Const 閲覧範囲選択区分_投票区 As String = "1"
    Friend Const 閲覧範囲選択区分_町丁目 As String = "2"
    '申出様式
    Friend Const 申出様式_登録確認 As String = "1"
    Friend Const 申出様式_政治活動 As String = "2"
    Friend Const 申出様式_調査研究 As String = "3"
    '閲覧方法CD
    Friend Const 閲覧方法_抄本 As String = "01"
    Friend Const 閲覧方法_個人 As String = "02"
    Friend Const 閲覧方法_特定条件抽出 As String = "03"


    '閲覧申出情報
    Friend Structure st閲覧申出
        Dim 申請日 As String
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
        Dim 閲覧方法CD As String
        ''' <summary>
        ''' These arrays stay Nothing until something fills them. A successful search gives 閲覧者 at
        ''' least a zero-length array, but the two range arrays are filled only when range
        ''' extraction is requested.
        ''' </summary>
        Dim 閲覧者() As st申出閲覧者
        Dim 閲覧範囲_投票区() As st閲覧範囲
        Dim 閲覧範囲_町丁目() As st閲覧範囲
        ''' <summary>
        ''' A value that parses as a date is returned as 8-digit yyyyMMdd text. Anything else is
        ''' returned unchanged, so the delete and insert SQL receive it as it is.
        ''' </summary>
        Public ReadOnly Property 申請日DB登録形式() As String
            Get
                If IsDate(Me.申請日) Then
                    Return CDate(Me.申請日).ToString("yyyyMMdd")
                Else
                    Return Me.申請日
                End If
            End Get
        End Property
    End Structure

    Friend Structure st申出閲覧者
        Dim 閲覧者連番 As String
        Dim 閲覧者氏名 As String
        Dim 閲覧者住所 As String
    End Structure

    Friend Structure st閲覧範囲
        Dim 閲覧範囲CD As String
        Dim 閲覧範囲名 As String
    End Structure

    ''' <summary>
    ''' Starts with an upper bound of -1, so 閲覧申出件数 reports 0 before any search has run.
    ''' </summary>
    Dim mobj閲覧申出(-1) As st閲覧申出

    ''' <summary>
    ''' Loads the headers and then, for each header in order, its viewers and optionally its ranges.
    ''' The loop stops at the first child query that fails and returns False. Headers loaded up to
    ''' that point stay in the array, and later entries are left without child data.
    ''' </summary>
    Friend Function 閲覧申出検索(ByVal str申請日開始 As String, ByVal str申請日終了 As String, ByVal str申請連番 As String, Optional ByVal bln範囲データ抽出 As Boolean = False) As Boolean
        Dim blnOK As Boolean = False

        ' The field is passed ByRef, so the rows this call appends land directly in mobj閲覧申出.
        blnOK = 閲覧申出検索実行(str申請日開始, str申請日終了, str申請連番, mobj閲覧申出)

        If blnOK Then
            For i As Integer = 0 To mobj閲覧申出.GetUpperBound(0)
                blnOK = 申出閲覧者検索実行(mobj閲覧申出(i).申請日, mobj閲覧申出(i).申請連番, mobj閲覧申出(i).閲覧者)
                If blnOK Then
                    If bln範囲データ抽出 Then
                        blnOK = 申出閲覧範囲検索実行(mobj閲覧申出(i).申請日, mobj閲覧申出(i).申請連番, mobj閲覧申出(i).閲覧範囲_投票区, mobj閲覧申出(i).閲覧範囲_町丁目)
                    End If
                End If
                If blnOK = False Then Exit For
            Next

        End If

        閲覧申出検索 = blnOK

    End Function


    ''' <summary>
    ''' Each filter is applied only when its argument is non-empty, so three empty strings return
    ''' every request. A non-empty date that CDate cannot parse raises an exception instead of
    ''' returning False.
    ''' </summary>
    Private Function 閲覧申出検索実行(ByVal str申請日開始 As String, ByVal str申請日終了 As String, ByVal str申請連番 As String, ByRef obj閲覧申出() As st閲覧申出) As Boolean
        Dim blnOK As Boolean = False

        Dim strSQL As String = ""
        Dim strWhere As String = ""

        strSQL = strSQL & "SELECT"
        strSQL = strSQL & " a.s_sday AS 申請日"
        strSQL = strSQL & ",a.s_renban AS 申請連番"
        strSQL = strSQL & ",a.s_mna AS 申出者氏名"
        strSQL = strSQL & ",a.s_mad AS 申出者住所"
        strSQL = strSQL & ",a.s_mtel AS 申出者電話番号"
        strSQL = strSQL & ",a.s_mokutekicd AS 閲覧目的CD"
        strSQL = strSQL & ",b.c_data AS 閲覧目的名"
        strSQL = strSQL & ",a.s_mokuteki AS 閲覧事項利用目的"
        strSQL = strSQL & ",a.s_hanni AS 閲覧対象者範囲"
        strSQL = strSQL & ",a.s_sna AS 責任者氏名"
        strSQL = strSQL & ",a.s_sad AS 責任者住所"
        strSQL = strSQL & ",a.s_etsuransya AS 閲覧者事項"
        strSQL = strSQL & ",a.s_bikou AS 備考"
        strSQL = strSQL & ",a.s_houcd AS 閲覧方法CD"
        strSQL = strSQL & " FROM"
        strSQL = strSQL & " E_SENSIN AS a"
        ' The outer join keeps requests whose purpose code has no match. For those rows 閲覧目的名
        ' comes back null and is stored as NullToSpace's result.
        strSQL = strSQL & " LEFT OUTER JOIN vSENCOM_閲覧目的 AS b"
        strSQL = strSQL & " ON a.s_mokutekicd = b.c_key"

        ' Each filter starts the clause with WHERE if it is the first, or adds AND otherwise. For
        ' example, giving only an end date and a sequence number yields "WHERE a.s_sday <= ... AND
        ' a.s_renban = ...".
        If str申請日開始.Length <> 0 Then
            If strWhere.Length = 0 Then
                strWhere = " WHERE "
            Else
                strWhere = strWhere & " AND "
            End If
            strWhere = strWhere & " a.s_sday >= " & SqlString(CDate(str申請日開始).ToString("yyyyMMdd"))
        End If

        If str申請日終了.Length <> 0 Then
            If strWhere.Length = 0 Then
                strWhere = " WHERE "
            Else
                strWhere = strWhere & " AND "
            End If
            strWhere = strWhere & " a.s_sday <= " & SqlString(CDate(str申請日終了).ToString("yyyyMMdd"))
        End If

        If str申請連番.Length > 0 Then
            If strWhere.Length = 0 Then
                strWhere = " WHERE "
            Else
                strWhere = strWhere & " AND "
            End If
            strWhere = strWhere & " a.s_renban = " & SqlNumeric(str申請連番)
        End If

        strSQL = strSQL & strWhere

        strSQL = strSQL & " ORDER BY 申請日,申請連番"

        ' Called from 閲覧申出検索, obj閲覧申出 refers to this same field. Clearing it here makes the
        ' appends below start at index 0, so results from an earlier search do not remain.
        ReDim mobj閲覧申出(-1)

        blnOK = データ抽出(strSQL, mobjRecordSet, 30)

        If blnOK Then
            With mobjRecordSet

                Do Until .EOF

                    閲覧申出抽出データ保存(mobjRecordSet, obj閲覧申出)

                    .MoveNext()

                Loop

                .Close()

            End With

        End If

        ' Releases the shared recordset so the next query method starts without it.
        mobjRecordSet = Nothing

        閲覧申出検索実行 = blnOK

    End Function

    ''' <summary>
    ''' Grows the array by one element and fills it from the current record. On an empty array
    ''' UBound is -1, so the first row goes to index 0.
    ''' </summary>
    Private Sub 閲覧申出抽出データ保存(ByRef objRS As ADODB.Recordset, ByRef obj閲覧申出() As st閲覧申出)

        Dim lng添字 As Integer

        lng添字 = UBound(obj閲覧申出) + 1
        ReDim Preserve obj閲覧申出(lng添字)

        With obj閲覧申出(lng添字)

            ' The date goes through 抽出日付西暦変換 rather than NullToSpace. Its result is what the
            ' viewer and range queries later convert with CDate.
            .申請日 = 抽出日付西暦変換(objRS.Fields("申請日").Value)
            .申請連番 = CDB.NullToSpace(objRS.Fields("申請連番").Value).ToString()
            .申出者氏名 = CDB.NullToSpace(objRS.Fields("申出者氏名").Value).ToString()
            .申出者住所 = CDB.NullToSpace(objRS.Fields("申出者住所").Value).ToString()
            .申出者電話番号 = CDB.NullToSpace(objRS.Fields("申出者電話番号").Value).ToString()
            .閲覧目的CD = CDB.NullToSpace(objRS.Fields("閲覧目的CD").Value).ToString()
            .閲覧目的名 = CDB.NullToSpace(objRS.Fields("閲覧目的名").Value).ToString()
            .閲覧事項利用目的 = CDB.NullToSpace(objRS.Fields("閲覧事項利用目的").Value).ToString()
            .閲覧対象者範囲 = CDB.NullToSpace(objRS.Fields("閲覧対象者範囲").Value).ToString()
            .責任者氏名 = CDB.NullToSpace(objRS.Fields("責任者氏名").Value).ToString()
            .責任者住所 = CDB.NullToSpace(objRS.Fields("責任者住所").Value).ToString()
            .閲覧者事項 = CDB.NullToSpace(objRS.Fields("閲覧者事項").Value).ToString()
            .備考 = CDB.NullToSpace(objRS.Fields("備考").Value).ToString()
            .閲覧方法CD = CDB.NullToSpace(objRS.Fields("閲覧方法CD").Value).ToString()

        End With

    End Sub

    ''' <summary>
    ''' Replaces the viewer array with the rows for one request, ordered by viewer sequence. The
    ''' date argument is in display form and is converted to yyyyMMdd here.
    ''' </summary>
    Private Function 申出閲覧者検索実行(ByVal str申請日 As String, ByVal str申請連番 As String, ByRef obj申出閲覧者() As st申出閲覧者) As Boolean
        Dim blnOK As Boolean = False

        Dim strSQL As String = ""

        strSQL = strSQL & "SELECT"
        strSQL = strSQL & " a.s_erenban AS 閲覧者連番"
        strSQL = strSQL & ",a.s_ena AS 閲覧者氏名"
        strSQL = strSQL & ",a.s_ead AS 閲覧者住所"
        strSQL = strSQL & " FROM"
        strSQL = strSQL & " E_SENSYA AS a"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " a.s_sday = " & SqlString(CDate(str申請日).ToString("yyyyMMdd"))
        strSQL = strSQL & " AND a.s_renban = " & SqlNumeric(str申請連番)
        strSQL = strSQL & " ORDER BY 閲覧者連番"

        blnOK = データ抽出(strSQL, mobjRecordSet, 30)

        If blnOK Then

            Dim lng添字 As Integer = -1

            ' Resets the array to zero length before the loop. A request with no viewers therefore
            ' ends up with an empty array rather than Nothing, which the IsNothing check in 閲覧申出登録
            ' then loops over zero times.
            ReDim Preserve obj申出閲覧者(lng添字)

            With mobjRecordSet

                Do Until .EOF

                    lng添字 = lng添字 + 1
                    ReDim Preserve obj申出閲覧者(lng添字)

                    With obj申出閲覧者(lng添字)

                        .閲覧者連番 = CDB.NullToSpace(mobjRecordSet.Fields("閲覧者連番").Value).ToString()
                        .閲覧者氏名 = CDB.NullToSpace(mobjRecordSet.Fields("閲覧者氏名").Value).ToString()
                        .閲覧者住所 = CDB.NullToSpace(mobjRecordSet.Fields("閲覧者住所").Value).ToString()

                    End With

                    .MoveNext()

                Loop

                .Close()

            End With

        End If

        mobjRecordSet = Nothing

        申出閲覧者検索実行 = blnOK

    End Function

    ''' <summary>
    ''' Equals UBound + 1, so an empty array gives 0.
    ''' </summary>
    Friend ReadOnly Property 閲覧申出件数() As Integer
        Get
            閲覧申出件数 = UBound(mobj閲覧申出) + 1
        End Get
    End Property

    ''' <summary>
    ''' Because st閲覧申出 is a Structure, this returns a copy. Changing fields on the returned value
    ''' leaves the stored array unchanged, and an index outside 0 to count - 1 throws.
    ''' </summary>
    Default Friend ReadOnly Property 閲覧申出(ByVal intIndex As Integer) As st閲覧申出
        Get
            閲覧申出 = mobj閲覧申出(intIndex)
        End Get
    End Property

    ''' <summary>
    ''' Deletes the header, viewer, range and log rows in one transaction, so a failure at any step
    ''' rolls back all of them.
    ''' </summary>
    Friend Function 閲覧申出削除(ByRef obj閲覧申出 As st閲覧申出) As Boolean
        Dim blnOK As Boolean = False

        With gobjDB
            .DbBeginTrans()
            blnOK = 閲覧申出データ削除(obj閲覧申出.申請日DB登録形式, obj閲覧申出.申請連番, True)
            If blnOK Then
                .DbCommitTrans()
            Else
                .DbRollbackTrans()
            End If
        End With

        閲覧申出削除 = blnOK

    End Function

    ''' <summary>
    ''' Saves a request as a replacement. If 更新前.申請日 is not Nothing, the old rows are deleted first,
    ''' without their log rows. A new request, or one whose date changed, receives MAX + 1 for its
    ''' date; otherwise the old sequence number is kept. Because obj閲覧申出 is ByRef, the caller sees
    ''' the assigned 申請連番 and the renumbered viewers.
    ''' </summary>
    Friend Function 閲覧申出登録(ByVal bln閲覧範囲登録 As Boolean, ByRef obj閲覧申出 As st閲覧申出, ByRef obj閲覧申出更新前 As st閲覧申出) As Boolean
        Dim blnOK As Boolean = False

        Dim lng連番 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        With gobjDB
            .DbBeginTrans()
            If IsNothing(obj閲覧申出更新前.申請日) = False Then
                blnOK = 閲覧申出データ削除(obj閲覧申出更新前.申請日DB登録形式, obj閲覧申出更新前.申請連番, False)
            End If

            ' For example, a request moved to a date whose highest sequence is 3 is inserted as
            ' "4". A date with no rows yields 0 from 最大連番取得, so the new request becomes "1".
            If IsNothing(obj閲覧申出更新前.申請日) OrElse obj閲覧申出.申請日DB登録形式 <> obj閲覧申出更新前.申請日DB登録形式 Then

                ' For a new request nothing else has set blnOK. For a moved request a failed delete
                ' keeps it False, so nothing is inserted and the delete is rolled back.
                If IsNothing(obj閲覧申出更新前.申請日) OrElse blnOK Then blnOK = 最大連番取得(obj閲覧申出.申請日DB登録形式, lng連番)

                If blnOK Then
                    obj閲覧申出.申請連番 = (lng連番 + 1).ToString()
                End If
            Else
                ' On this path blnOK still holds the result of the delete above. A failed delete
                ' therefore stops the insert and rolls back.
                obj閲覧申出.申請連番 = obj閲覧申出更新前.申請連番

            End If

            If blnOK Then
                blnOK = 閲覧申出データ登録(obj閲覧申出)

                If blnOK Then
                    ' Viewers are renumbered 1 to n in array order, overwriting any numbers the
                    ' caller supplied. For example, three viewers become "1", "2" and "3" no
                    ' matter what they held before.
                    If IsNothing(obj閲覧申出.閲覧者) = False Then
                        For i = 0 To obj閲覧申出.閲覧者.GetUpperBound(0)
                            With obj閲覧申出.閲覧者(i)
                                .閲覧者連番 = (i + 1).ToString()
                            End With
                            blnOK = 申出閲覧者データ登録(obj閲覧申出.申請日DB登録形式, obj閲覧申出.申請連番, obj閲覧申出.閲覧者(i))
                            If blnOK = False Then Exit For
                        Next
                    End If

                End If


                If blnOK Then
                    ' Ranges are inserted only when bln閲覧範囲登録 is True. The delete above has
                    ' already removed the old range rows either way.
                    If bln閲覧範囲登録 Then
                        ' Voting-district rows are written with kind "1" and then town-block rows
                        ' with kind "2". The first failed insert stops the loop and leads to
                        ' rollback.
                        If IsNothing(obj閲覧申出.閲覧範囲_投票区) = False Then
                            For j = 0 To obj閲覧申出.閲覧範囲_投票区.GetUpperBound(0)
                                blnOK = 申出閲覧範囲データ登録(obj閲覧申出.申請日DB登録形式, obj閲覧申出.申請連番, 閲覧範囲選択区分_投票区, obj閲覧申出.閲覧範囲_投票区(j))
                                If blnOK = False Then Exit For
                            Next
                        End If

                        If IsNothing(obj閲覧申出.閲覧範囲_町丁目) = False Then

                            For k = 0 To obj閲覧申出.閲覧範囲_町丁目.GetUpperBound(0)
                                blnOK = 申出閲覧範囲データ登録(obj閲覧申出.申請日DB登録形式, obj閲覧申出.申請連番, 閲覧範囲選択区分_町丁目, obj閲覧申出.閲覧範囲_町丁目(k))
                                If blnOK = False Then Exit For
                            Next
                        End If
                    End If
                End If

            End If

            ' A single commit or rollback covers the delete and every insert above, so a partial
            ' save never remains.
            If blnOK Then
                .DbCommitTrans()
            Else
                .DbRollbackTrans()
            End If

        End With

        閲覧申出登録 = blnOK

    End Function


    ''' <summary>
    ''' Writes one header row. The date is written through 申請日DB登録形式, so a display-form date is
    ''' stored as yyyyMMdd.
    ''' </summary>
    Private Function 閲覧申出データ登録(ByRef obj閲覧申出 As st閲覧申出) As Boolean
        Dim strSQL As String = ""

        strSQL = strSQL & "INSERT INTO E_SENSIN"
        strSQL = strSQL & " ("
        strSQL = strSQL & " s_sday"
        strSQL = strSQL & ",s_renban"
        strSQL = strSQL & ",s_mna"
        strSQL = strSQL & ",s_mad"
        strSQL = strSQL & ",s_mtel"
        strSQL = strSQL & ",s_mokutekicd"
        strSQL = strSQL & ",s_mokuteki"
        strSQL = strSQL & ",s_hanni"
        strSQL = strSQL & ",s_sna"
        strSQL = strSQL & ",s_sad"
        strSQL = strSQL & ",s_etsuransya"
        strSQL = strSQL & ",s_bikou"
        strSQL = strSQL & ",s_houcd"

        strSQL = strSQL & ") VALUES ("

        strSQL = strSQL & SqlString(obj閲覧申出.申請日DB登録形式)
        strSQL = strSQL & "," & SqlNumeric(obj閲覧申出.申請連番)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.申出者氏名, True)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.申出者住所, True)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.申出者電話番号, False)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.閲覧目的CD, False)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.閲覧事項利用目的, True)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.閲覧対象者範囲, True)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.責任者氏名, True)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.責任者住所, True)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.閲覧者事項, True)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.備考, True)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj閲覧申出.閲覧方法CD, True)
        strSQL = strSQL & ")"

        閲覧申出データ登録 = SQL実行(strSQL, 30)

    End Function

    ''' <summary>
    ''' Writes one viewer row keyed by date, request sequence and the viewer sequence assigned in
    ''' 閲覧申出登録.
    ''' </summary>
    Private Function 申出閲覧者データ登録(ByVal str申請日DB登録形式 As String, ByVal str申請連番 As String, ByRef obj申出閲覧者 As st申出閲覧者) As Boolean
        Dim strSQL As String = ""

        strSQL = strSQL & "INSERT INTO E_SENSYA"
        strSQL = strSQL & " ("
        strSQL = strSQL & " s_sday"
        strSQL = strSQL & ",s_renban"
        strSQL = strSQL & ",s_erenban"
        strSQL = strSQL & ",s_ena"
        strSQL = strSQL & ",s_ead"
        strSQL = strSQL & ") VALUES ("

        strSQL = strSQL & SqlString(str申請日DB登録形式)
        strSQL = strSQL & "," & SqlNumeric(str申請連番)
        strSQL = strSQL & "," & SqlNumeric(obj申出閲覧者.閲覧者連番)
        strSQL = strSQL & ", " & SqlSpaceToNULL(obj申出閲覧者.閲覧者氏名, True)
        strSQL = strSQL & "," & SqlSpaceToNULL(obj申出閲覧者.閲覧者住所, True)
        strSQL = strSQL & ")"

        申出閲覧者データ登録 = SQL実行(strSQL, 30)

    End Function

    ''' <summary>
    ''' Writes one range row. The kind constant is passed through SqlNumeric even though it is
    ''' declared as a String.
    ''' </summary>
    Private Function 申出閲覧範囲データ登録(ByVal str申請日DB登録形式 As String, ByVal str申請連番 As String, ByVal str閲覧範囲選択区分 As String, ByRef obj閲覧範囲情報 As st閲覧範囲) As Boolean
        Dim strSQL As String = ""

        strSQL = strSQL & "INSERT INTO E_SENHAN"
        strSQL = strSQL & " ("
        strSQL = strSQL & " h_sday"
        strSQL = strSQL & ",h_renban"
        strSQL = strSQL & ",h_hannikbn"
        strSQL = strSQL & ",h_hannicd"

        strSQL = strSQL & ") VALUES ("

        strSQL = strSQL & SqlString(str申請日DB登録形式)
        strSQL = strSQL & "," & SqlNumeric(str申請連番)
        strSQL = strSQL & "," & SqlNumeric(str閲覧範囲選択区分)
        strSQL = strSQL & ", " & SqlSpaceToNULL(obj閲覧範囲情報.閲覧範囲CD, False)

        strSQL = strSQL & ")"

        申出閲覧範囲データ登録 = SQL実行(strSQL, 30)

    End Function


    ''' <summary>
    ''' Deletes the header, then the viewers, then the ranges, and, when blnログ削除 is True, the log
    ''' rows. Each step runs only if the previous one succeeded. The caller owns the transaction.
    ''' The date must already be in DB form, unlike the query methods, which convert it with CDate.
    ''' </summary>
    Private Function 閲覧申出データ削除(ByVal str申請日 As String, ByVal str申請連番 As String, Optional ByVal blnログ削除 As Boolean = False) As Boolean
        Dim blnOK As Boolean = False

        Dim strSQL As String = ""
        strSQL = ""
        strSQL = strSQL & "DELETE FROM E_SENSIN"
        strSQL = strSQL & " WHERE"
        strSQL = strSQL & " s_sday = " & SqlString(str申請日)
        strSQL = strSQL & " AND s_renban = " & SqlNumeric(str申請連番)

        blnOK = SQL実行(strSQL, 30)

        If blnOK Then
            strSQL = ""
            strSQL = strSQL & "DELETE FROM E_SENSYA"
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & " s_sday = " & SqlString(str申請日)
            strSQL = strSQL & " AND s_renban = " & SqlNumeric(str申請連番)

            blnOK = SQL実行(strSQL, 30)
        End If

        If blnOK Then
            strSQL = ""
            strSQL = strSQL & "DELETE FROM E_SENHAN"
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & " h_sday = " & SqlString(str申請日)
            strSQL = strSQL & " AND h_renban = " & SqlNumeric(str申請連番)

            blnOK = SQL実行(strSQL, 30)
        End If

        If blnログ削除 Then
            If blnOK Then
                strSQL = ""
                strSQL = strSQL & "DELETE FROM E_SENLOG"
                strSQL = strSQL & " WHERE"
                strSQL = strSQL & " l_sday = " & SqlString(str申請日)
                strSQL = strSQL & " AND l_renban = " & SqlNumeric(str申請連番)

                blnOK = SQL実行(strSQL, 30)
            End If
        End If

        閲覧申出データ削除 = blnOK
    End Function

    ''' <summary>
    ''' Reads the highest sequence number used for one DB-form date.
    ''' </summary>
    Private Function 最大連番取得(ByVal str申請日 As String, ByRef int申請連番 As Integer) As Boolean
        Dim blnOK As Boolean

        Dim strSQL As String = ""
        Dim str連番 As String = ""

        strSQL = strSQL & "SELECT MAX(s_renban) AS 最大連番"
        strSQL = strSQL & " FROM E_SENSIN"
        strSQL = strSQL & " WHERE s_sday = " & SqlString(str申請日)

        blnOK = データ抽出(strSQL, mobjRecordSet, 30)


        If blnOK Then
            With mobjRecordSet
                ' An aggregate with no GROUP BY returns one row even when no rows match, and MAX
                ' is then null. NullToSpace's result then fails TryParse below.
                If .EOF = False Then
                    str連番 = CDB.NullToSpace(.Fields("最大連番").Value).ToString()
                End If
                .Close()
            End With

            ' Any unparsable or null maximum is treated as 0, so the caller's MAX + 1 starts at 1.
            If Integer.TryParse(str連番, int申請連番) = False Then
                int申請連番 = 0
            End If

        End If

        mobjRecordSet = Nothing

        最大連番取得 = blnOK

    End Function

    ''' <summary>
    ''' Splits the request's range rows into the two arrays by kind, ordered by kind and then code.
    ''' </summary>
    Private Function 申出閲覧範囲検索実行(ByVal str申請日 As String, ByVal str申請連番 As String, ByRef obj閲覧範囲情報_投票区() As st閲覧範囲, ByRef obj閲覧範囲情報_町丁目() As st閲覧範囲) As Boolean
        Dim blnOK As Boolean = False

        Dim strSQL As String = ""

        Dim intCountT As Integer
        Dim intCountC As Integer

        strSQL = strSQL & "SELECT"
        strSQL = strSQL & " a.h_hannicd AS 選択範囲CD"
        strSQL = strSQL & ",a.h_hannikbn AS 閲覧範囲選択区分"
        strSQL = strSQL & " FROM E_SENHAN as a"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & "     h_sday = " & SqlString(CDate(str申請日).ToString("yyyyMMdd"))
        strSQL = strSQL & " AND h_renban = " & SqlNumeric(str申請連番)
        strSQL = strSQL & " ORDER BY 閲覧範囲選択区分,選択範囲CD"

        ' Both arrays are reset to zero length before the query, so they are empty rather than
        ' Nothing even when the query fails or returns no rows.
        ReDim obj閲覧範囲情報_投票区(-1)
        ReDim obj閲覧範囲情報_町丁目(-1)

        blnOK = データ抽出(strSQL, mobjRecordSet, 30)

        If blnOK Then

            intCountT = 0
            intCountC = 0

            With mobjRecordSet

                Do Until .EOF
                    ' Only kind "1" goes to the voting-district list. Every other value, including
                    ' a null converted by NullToSpace, goes to the town-block list.
                    If CDB.NullToSpace(mobjRecordSet.Fields("閲覧範囲選択区分").Value).ToString() = 閲覧範囲選択区分_投票区 Then
                        ReDim Preserve obj閲覧範囲情報_投票区(intCountT)
                        obj閲覧範囲情報_投票区(intCountT).閲覧範囲CD = CDB.NullToSpace(mobjRecordSet.Fields("選択範囲CD").Value).ToString()
                        intCountT = intCountT + 1
                    Else
                        ReDim Preserve obj閲覧範囲情報_町丁目(intCountC)
                        obj閲覧範囲情報_町丁目(intCountC).閲覧範囲CD = CDB.NullToSpace(mobjRecordSet.Fields("選択範囲CD").Value).ToString()
                        intCountC = intCountC + 1
                    End If

                    .MoveNext()
                Loop

                .Close()

            End With

        End If

        mobjRecordSet = Nothing

        申出閲覧範囲検索実行 = blnOK

    End Function


End Class
