''' -------------------------------------------------------------------------
''' <summary>
'''     項目名管理 のクラスの定義及び実装を行います。</summary>
''' -------------------------------------------------------------------------
Public Class C項目名管理
    Inherits C管理ベース

    '対象ＤＢ名
    Friend 対象ＤＢ名 As String = ""

    '--------------------------------------------------------------------
    '
    '   構造体の定義
    '
    '--------------------------------------------------------------------
    Friend Structure st項目名
        ''' <summary>
        ''' Each field receives the SELECT column of the same alias in 項目名検索実行 and is read back by
        ''' that name in 項目名抽出データ保存, so an alias and its field must be renamed together; ヘッダーID,
        ''' 管理区分 and キー１ to キー３ locate the row when it is written back.
        ''' </summary>
        Dim ヘッダーID As String
        Dim 管理区分 As String
        Dim キー１ As String
        Dim キー２ As String
        Dim キー３ As String
        Dim 翻訳１ As String
        Dim 翻訳２ As String
        Dim 翻訳３ As String
        Dim サブアイテム１ As String
        Dim サブアイテム２ As String
        Dim サブアイテム３ As String
        Dim サブアイテム４ As String
        Dim サブアイテム５ As String
        Dim サブアイテム６ As String
    End Structure
    '--------------------------------------------------------------------
    '
    '   定数(変更識別値)の定義
    '
    '--------------------------------------------------------------------
    Friend Const 管理区分_性別 As String = "01"
    Friend Const 管理区分_続柄 As String = "02"
    Friend Const 管理区分_選挙人属性 As String = "03"
    ''' <summary>
    ''' The "10" sub-values below are never used as c_id; 項目名検索 takes them as str管理区分詳細, and 項目名検索実行
    ''' turns each into the text after "10" (for example "10s1" becomes "s1") to filter 異動事由 rows
    ''' through vSENCOM_ホスト取込項目.
    ''' </summary>
    Friend Const 管理区分_異動事由 As String = "10"
    Friend Const 管理区分_異動事由_転出 As String = "10t"
    Friend Const 管理区分_異動事由_選管１ As String = "10s1"
    Friend Const 管理区分_異動事由_選管２ As String = "10s2"
    Friend Const 管理区分_異動事由_住基 As String = "10j"
    Friend Const 管理区分_投票区 As String = "21"
    Friend Const 管理区分_町丁目 As String = "22"
    Friend Const 管理区分_閲覧方法 As String = "31"
    Friend Const 管理区分_閲覧目的 As String = "32"
    Friend Const 管理区分_詳細設定 As String = "41"
    Friend Const 管理区分_自治体 As String = "43"
    Friend Const 管理区分_ホスト取込設定 As String = "Z1"
    Friend Const 管理区分_ホスト取込項目新規用 As String = "Z2"
    Friend Const 管理区分_ホスト取込項目異動用 As String = "Z3"
    Friend Const 管理区分_日付形式 As String = "Z4"
    Friend Const 管理区分_和暦元号 As String = "Z9"

    ''' <summary>
    ''' Used only by 項目種別名検索; every other read and every write in this class uses ヘッダーＩＤ_名簿閲覧.
    ''' </summary>
    Const ヘッダーＩＤ_共通 As String = "00"
    Const ヘッダーＩＤ_名簿閲覧 As String = "50"   '名簿閲覧のヘッダーＩＤは"50"で固定
    Const 管理区分_名簿閲覧 As String = "50"       '名簿閲覧の管理区分は"50"で固定
    Const 管理区分_共通 As String = "00"

    '--------------------------------------------------------------------
    '
    '    メンバーフィールドの定義
    '
    '--------------------------------------------------------------------
    Private mobj項目名(-1) As st項目名

    '============================================================================
    '                   公開メソッド
    '============================================================================

    '-----------------------------------------------------------------------
    ''' <summary>   項目名検索</summary>
    '''<returns>   true=データあり</returns>
    '''-----------------------------------------------------------------------
    Friend Function 項目名検索(ByVal str管理区分 As String, Optional ByVal str管理区分詳細 As String = "") As Boolean
        ' Always reads under header "50" with no key filters, so the result is every row of the
        ' given 管理区分, narrowed further only when str管理区分詳細 is one of the four 異動事由 sub-values.
        Return 項目名検索実行(ヘッダーＩＤ_名簿閲覧, str管理区分, str管理区分詳細:=str管理区分詳細)
    End Function
    Friend Function 項目種別名検索() As Boolean
        ' Reads the rows whose header is "00" and 管理区分 is "50", limited to c_skey = "1", into the
        ' same cache that 項目名検索 fills, replacing its previous contents.
        Return 項目名検索実行(ヘッダーＩＤ_共通, 管理区分_名簿閲覧, strキー２:="1")
    End Function
    ''' <summary>
    ''' Builds one SELECT over SENCOM, fills the instance cache mobj項目名 from it and returns the
    ''' result of データ抽出 unchanged; the indexer, 項目名件数 and 項目名抽出データ検索 all read that cache, so they
    ''' reflect whichever search ran last.
    ''' </summary>
    Private Function 項目名検索実行(ByVal strヘッダーＩＤ As String, ByVal str管理区分 As String, Optional ByVal strキー１ As String = "", _
                              Optional ByVal strキー２ As String = "", Optional ByVal strキー３ As String = "", Optional ByVal str管理区分詳細 As String = "") As Boolean
        Dim blnRtn As Boolean = False
        Dim strSQL As String = ""
        Dim strASQL As String = ""
        strSQL += "SELECT"
        strSQL += " a.c_hd AS ヘッダーID"
        strSQL += ",a.c_id AS 管理区分"
        strSQL += ",a.c_key AS キー１"
        strSQL += ",a.c_skey AS キー２"
        strSQL += ",a.c_sskey AS キー３"
        strSQL += ",a.c_data AS 翻訳１"
        strSQL += ",a.c_sdata AS 翻訳２"
        strSQL += ",a.c_ssdata AS 翻訳３"
        strSQL += ",a.c_sb1 AS サブアイテム１"
        strSQL += ",a.c_sb2 AS サブアイテム２"
        strSQL += ",a.c_sb3 AS サブアイテム３"
        strSQL += ",a.c_sb4 AS サブアイテム４"
        strSQL += ",a.c_sb5 AS サブアイテム５"
        strSQL += ",a.c_sb6 AS サブアイテム６"
        strSQL += " FROM"
        ' 対象ＤＢ名 is pasted directly in front of SENCOM with nothing between, so it must carry its
        ' own trailing separator; left empty, the unqualified table name is queried.
        strSQL += " " & 対象ＤＢ名 & "SENCOM" & " AS a"
        strSQL += " WHERE"
        strSQL += " a.c_hd = " & SqlString(strヘッダーＩＤ)
        strSQL += " AND a.c_id = " & SqlString(str管理区分)
        ' Key arguments left at "" add no condition, so an empty key value cannot be searched for
        ' explicitly.
        If strキー１.Length <> 0 Then
            strSQL += " AND a.c_key = " & SqlString(strキー１)
        End If
        If strキー２.Length <> 0 Then
            strSQL += " AND a.c_skey = " & SqlString(strキー２)
        End If
        If strキー３.Length <> 0 Then
            strSQL += " AND a.c_sskey = " & SqlString(strキー３)
        End If

        Dim strテーブル接尾辞 As String = ""

        ' Any other value, including the default "", leaves the suffix empty and skips the
        ' subquery below.
        Select Case str管理区分詳細
            Case 管理区分_異動事由_転出
                strテーブル接尾辞 = "t"
            Case 管理区分_異動事由_選管１
                strテーブル接尾辞 = "s1"
            Case 管理区分_異動事由_選管２
                strテーブル接尾辞 = "s2"
            Case 管理区分_異動事由_住基
                strテーブル接尾辞 = "j"
        End Select

        If strテーブル接尾辞 <> "" Then
            ' Keeps only rows whose c_key equals characters 2 and 3 of a matching vSENCOM_ホスト取込項目
            ' key (SQL SUBSTRING counts from 1); for example a view row with c_key "A05", c_sdata
            ' 'jiyu' and c_ssdata 's1' lets the row with c_key "05" through when "10s1" was asked
            ' for.
            strSQL += " AND a.c_key IN "
            strSQL += "("
            strSQL += " SELECT  SUBSTRING(b.c_key,2,2) FROM vSENCOM_ホスト取込項目 b"
            strSQL += " WHERE b.c_sdata = 'jiyu'"
            strSQL += " AND b.c_ssdata = " & SqlString(strテーブル接尾辞)
            strSQL += ")"
        End If

        ' Sorting by the three keys fixes the cache order, so 項目名抽出データ検索 returns the matching row
        ' with the lowest キー２ and キー３ when several rows share a キー１.
        strSQL += " ORDER BY キー１,キー２,キー３"
        ' Emptied before the query so a failed query leaves 項目名件数 at 0 instead of rows from an
        ' earlier search.
        ReDim mobj項目名(-1)
        blnRtn = データ抽出(strSQL, mobjRecordSet, 30)
        If blnRtn = True Then
            ' Every row is copied into the cache before the recordset is closed; mobjRecordSet is
            ' set to Nothing below on both the success and failure paths.
            With mobjRecordSet
                Do Until .EOF
                    項目名抽出データ保存(mobjRecordSet, mobj項目名)

                    .MoveNext()
                Loop
                .Close()
            End With
        End If
        mobjRecordSet = Nothing
        Return blnRtn
    End Function
    ''' <summary>
    ''' Grows the array by one with ReDim Preserve and fills the new last slot; starting from the
    ''' empty (-1) array, UBound is -1, so the first row lands at index 0. Each append copies the
    ''' whole array.
    ''' </summary>
    Private Sub 項目名抽出データ保存(ByRef objRS As ADODB.Recordset, ByRef obj項目名() As st項目名)
        Dim iMaxIndex As Integer = UBound(obj項目名) + 1
        ReDim Preserve obj項目名(iMaxIndex)
        obj項目名(iMaxIndex).ヘッダーID = CDB.NullToSpace(objRS.Fields("ヘッダーID").Value).ToString
        obj項目名(iMaxIndex).管理区分 = CDB.NullToSpace(objRS.Fields("管理区分").Value).ToString
        obj項目名(iMaxIndex).キー１ = CDB.NullToSpace(objRS.Fields("キー１").Value).ToString
        obj項目名(iMaxIndex).キー２ = CDB.NullToSpace(objRS.Fields("キー２").Value).ToString
        obj項目名(iMaxIndex).キー３ = CDB.NullToSpace(objRS.Fields("キー３").Value).ToString
        obj項目名(iMaxIndex).翻訳１ = CDB.NullToSpace(objRS.Fields("翻訳１").Value).ToString
        obj項目名(iMaxIndex).翻訳２ = CDB.NullToSpace(objRS.Fields("翻訳２").Value).ToString
        obj項目名(iMaxIndex).翻訳３ = CDB.NullToSpace(objRS.Fields("翻訳３").Value).ToString
        obj項目名(iMaxIndex).サブアイテム１ = CDB.NullToSpace(objRS.Fields("サブアイテム１").Value).ToString
        obj項目名(iMaxIndex).サブアイテム２ = CDB.NullToSpace(objRS.Fields("サブアイテム２").Value).ToString
        obj項目名(iMaxIndex).サブアイテム３ = CDB.NullToSpace(objRS.Fields("サブアイテム３").Value).ToString
        obj項目名(iMaxIndex).サブアイテム４ = CDB.NullToSpace(objRS.Fields("サブアイテム４").Value).ToString
        obj項目名(iMaxIndex).サブアイテム５ = CDB.NullToSpace(objRS.Fields("サブアイテム５").Value).ToString
        obj項目名(iMaxIndex).サブアイテム６ = CDB.NullToSpace(objRS.Fields("サブアイテム６").Value).ToString
    End Sub


    ''' <summary>
    ''' Linear scan comparing キー１ only, returning the first matching index, or -1 when nothing
    ''' matches or the cache is empty (the loop then runs 0 To -1 and does not execute).
    ''' </summary>
    Friend Function 項目名抽出データ検索(ByVal str項目コード As String) As Integer
        Dim intRtn As Integer = -1
        Dim i As Integer
        For i = 0 To mobj項目名.GetUpperBound(0)
            If mobj項目名(i).キー１ = str項目コード Then
                intRtn = i
                Exit For
            End If
        Next i
        Return intRtn
    End Function

    Friend ReadOnly Property 項目名件数() As Integer
        Get
            ' UBound of the empty (-1) array is -1, giving a count of 0.
            Return UBound(mobj項目名) + 1
        End Get
    End Property

    ''' <summary>
    ''' Default property, so an instance can be indexed directly as obj(i); st項目名 is a Structure, so
    ''' the caller gets a copy and changing it does not alter the cache. Indices outside 0 to 項目名件数
    ''' - 1 throw IndexOutOfRangeException.
    ''' </summary>
    Default Friend ReadOnly Property 項目名(ByVal intIndex As Integer) As st項目名
        Get
            Return mobj項目名(intIndex)
        End Get
    End Property

    '-----------------------------------------------------------------------
    ''' <summary>   項目名登録</summary>
    '''-----------------------------------------------------------------------
    Friend Function 項目名登録(ByRef obj項目名() As st項目名) As Boolean
        ' Replaces a whole 管理区分 under header "50": it deletes every existing row of
        ' obj項目名(0).管理区分, then inserts each element, all in one transaction. The array needs at
        ' least one element, and every element is stored under element 0's 管理区分 whatever its own
        ' field holds.
        Dim blnRtn As Boolean = False
        Dim i As Integer
        With gobjDB
            .DbBeginTrans()
            ' No キー１ is passed, so the delete removes all rows of this 管理区分, not only those being
            ' re-inserted.
            blnRtn = 項目名データ削除(ヘッダーＩＤ_名簿閲覧, obj項目名(0).管理区分)
            If blnRtn Then
                For i = 0 To obj項目名.GetUpperBound(0)
                    blnRtn = 項目名データ登録(ヘッダーＩＤ_名簿閲覧, obj項目名(0).管理区分, obj項目名(i))
                    If Not blnRtn Then
                        Exit For
                    End If
                Next i
            End If
            ' Commits only when the delete and every insert succeeded; the first failure stops the
            ' loop, and the rollback also restores the deleted rows.
            If blnRtn Then
                .DbCommitTrans()
            Else
                .DbRollbackTrans()
            End If
        End With
        Return blnRtn
    End Function
    '-----------------------------------------------------------------------
    ''' <summary>   項目名更新</summary>
    '''-----------------------------------------------------------------------
    Friend Function 項目名更新(ByRef obj項目名() As st項目名) As Boolean
        ' Updates existing rows in place without deleting, in one transaction, using element 0's
        ' 管理区分 for every element; the first failed update stops the loop and rolls back all
        ' earlier ones.
        Dim blnRtn As Boolean = False
        Dim i As Integer
        With gobjDB
            .DbBeginTrans()
            For i = 0 To obj項目名.GetUpperBound(0)
                blnRtn = 項目名データ更新(ヘッダーＩＤ_名簿閲覧, obj項目名(0).管理区分, obj項目名(i))
                If Not blnRtn Then
                    Exit For
                End If
            Next i
            If blnRtn Then
                .DbCommitTrans()
            Else
                .DbRollbackTrans()
            End If
        End With
        Return blnRtn
    End Function

    '============================================================================
    '                   命令実行メソッド
    '============================================================================
    Private Function 項目名データ更新(ByVal strヘッダーＩＤ As String, ByVal str管理区分 As String, ByRef obj項目名 As st項目名) As Boolean
        ' Sets only the columns whose field is not Nothing, so a Nothing field keeps its stored
        ' value while an empty string is still written through SqlSpaceToNULL; for example, with
        ' only 翻訳１ and サブアイテム２ set, the clause becomes "c_data =…,c_sb2 = …".
        Dim strSQL As String
        Dim strSQL1 As String = ""
        '
        strSQL = ""
        ' Writes go to the unqualified SENCOM table, while the SELECT in 項目名検索実行 prepends 対象ＤＢ名.
        strSQL += "UPDATE SENCOM"
        strSQL += " SET "
        If Not IsNothing(obj項目名.翻訳１) Then
            ' IIf returns Object, hence ToString; the comma goes before every column except the
            ' first one added.
            strSQL1 += IIf(strSQL1.Length = 0, "", ",").ToString
            strSQL1 += "c_data =" & SqlSpaceToNULL(obj項目名.翻訳１, False)
        End If
        If Not IsNothing(obj項目名.翻訳２) Then
            strSQL1 += IIf(strSQL1.Length = 0, "", ",").ToString
            strSQL1 += "c_sdata = " & SqlSpaceToNULL(obj項目名.翻訳２, False)
        End If
        If Not IsNothing(obj項目名.翻訳３) Then
            strSQL1 += IIf(strSQL1.Length = 0, "", ",").ToString
            strSQL1 += "c_ssdata = " & SqlSpaceToNULL(obj項目名.翻訳３, False)
        End If
        If Not IsNothing(obj項目名.サブアイテム１) Then
            strSQL1 += IIf(strSQL1.Length = 0, "", ",").ToString
            strSQL1 += "c_sb1 = " & SqlSpaceToNULL(obj項目名.サブアイテム１, False)
        End If
        If Not IsNothing(obj項目名.サブアイテム２) Then
            strSQL1 += IIf(strSQL1.Length = 0, "", ",").ToString
            strSQL1 += "c_sb2 = " & SqlSpaceToNULL(obj項目名.サブアイテム２, False)
        End If
        If Not IsNothing(obj項目名.サブアイテム３) Then
            strSQL1 += IIf(strSQL1.Length = 0, "", ",").ToString
            strSQL1 += "c_sb3 = " & SqlSpaceToNULL(obj項目名.サブアイテム３, False)
        End If
        If Not IsNothing(obj項目名.サブアイテム４) Then
            strSQL1 += IIf(strSQL1.Length = 0, "", ",").ToString
            strSQL1 += "c_sb4 = " & SqlSpaceToNULL(obj項目名.サブアイテム４, False)
        End If
        If Not IsNothing(obj項目名.サブアイテム５) Then
            strSQL1 += IIf(strSQL1.Length = 0, "", ",").ToString
            strSQL1 += "c_sb5 = " & SqlSpaceToNULL(obj項目名.サブアイテム５, False)
        End If
        If Not IsNothing(obj項目名.サブアイテム６) Then
            strSQL1 += IIf(strSQL1.Length = 0, "", ",").ToString
            strSQL1 += "c_sb6 = " & SqlSpaceToNULL(obj項目名.サブアイテム６, False)
        End If
        strSQL += strSQL1
        ' All five key columns must match, so an update can change values but never a row's keys.
        strSQL += " WHERE"
        strSQL += " c_hd = " & SqlString(strヘッダーＩＤ)
        strSQL += " AND c_id = " & SqlString(str管理区分)
        strSQL += " AND c_key = " & SqlString(obj項目名.キー１)
        strSQL += " AND c_skey = " & SqlString(obj項目名.キー２)
        strSQL += " AND c_sskey = " & SqlString(obj項目名.キー３)
        Return SQL実行(strSQL, 30)
    End Function
    ''' <summary>
    ''' Inserts every column; the keys always go through SqlString, while value columns go through
    ''' SqlSpaceToNULL with True here, against False in 項目名データ更新.
    ''' </summary>
    Private Function 項目名データ登録(ByVal strヘッダーＩＤ As String, ByVal str管理区分 As String, ByRef obj項目名 As st項目名) As Boolean
        Dim strSQL As String = ""
        strSQL += "INSERT INTO SENCOM"
        strSQL += " ("
        strSQL += " c_hd"
        strSQL += ",c_id"
        strSQL += ",c_key"
        strSQL += ",c_skey"
        strSQL += ",c_sskey"
        strSQL += ",c_data"
        strSQL += ",c_sdata"
        strSQL += ",c_ssdata"
        strSQL += ",c_sb1"
        strSQL += ",c_sb2"
        strSQL += ",c_sb3"
        strSQL += ",c_sb4"
        strSQL += ",c_sb5"
        strSQL += ",c_sb6"
        strSQL += ") VALUES ("
        strSQL += SqlString(strヘッダーＩＤ)
        strSQL += "," & SqlString(str管理区分)
        strSQL += "," & SqlString(obj項目名.キー１)
        strSQL += "," & SqlString(obj項目名.キー２)
        strSQL += "," & SqlString(obj項目名.キー３)
        strSQL += "," & SqlSpaceToNULL(obj項目名.翻訳１, True)
        strSQL += "," & SqlSpaceToNULL(obj項目名.翻訳２, True)
        strSQL += ", " & SqlSpaceToNULL(obj項目名.翻訳３, True)
        strSQL += "," & SqlSpaceToNULL(obj項目名.サブアイテム１, True)
        strSQL += "," & SqlSpaceToNULL(obj項目名.サブアイテム２, True)
        strSQL += "," & SqlSpaceToNULL(obj項目名.サブアイテム３, True)
        strSQL += "," & SqlSpaceToNULL(obj項目名.サブアイテム４, True)
        strSQL += "," & SqlSpaceToNULL(obj項目名.サブアイテム５, True)
        strSQL += "," & SqlSpaceToNULL(obj項目名.サブアイテム６, True)
        strSQL += ")"
        Return SQL実行(strSQL, 30)
    End Function
    ''' <summary>
    ''' With キー１ left at "", the statement deletes every row of the header and 管理区分, which is how
    ''' 項目名登録 clears a category before re-inserting it.
    ''' </summary>
    Private Function 項目名データ削除(ByVal strヘッダーＩＤ As String, ByVal str管理区分 As String, Optional ByVal strキー１ As String = "") As Boolean
        Dim strSQL As String = ""
        strSQL += "DELETE FROM SENCOM"
        strSQL += " WHERE"
        strSQL += " c_hd = " & SqlString(strヘッダーＩＤ)
        strSQL += " AND c_id = " & SqlString(str管理区分)
        If strキー１.Length <> 0 Then
            strSQL += " AND c_key = " & SqlString(strキー１)
        End If
        Return SQL実行(strSQL, 30)
    End Function

    Sub New()

    End Sub

End Class
