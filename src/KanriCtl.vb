''' <summary>
''' Loads users, layout rows and centring codes through SQL on the shared base class, and writes
''' edited layout rows back. Each search first empties its array, reads the recordset from データ抽出,
''' and appends one structure per row with ReDim Preserve; the count properties return UBound + 1,
''' so an empty result gives 0. A search returning True only means the query ran, so callers check
''' the count to see whether a row matched. レイアウト登録 maps each row's centring name back to its code
''' through the table that 初期設定 loads, so 初期設定 must run first. It then applies every update in one
''' transaction.
''' </summary>
Public Class Cユーザー管理
    Inherits C管理ベース

    Friend Structure stユーザー
        ''' <summary>
        ''' Compared with ユーザー区分 in IsＤＢ更新可; any other value gives False.
        ''' </summary>
        Private Const ユーザー区分_管理機能ＤＢ更新 As String = "4"
        Public ユーザーID As String
        Public パスワード As String
        Public ユーザー区分 As String
        Public ReadOnly Property IsＤＢ更新可() As Boolean
            Get
                Return (Me.ユーザー区分 = ユーザー区分_管理機能ＤＢ更新)
            End Get
        End Property
    End Structure

    Private mobjユーザー(-1) As stユーザー
    Friend Function ユーザー検索(ByVal strユーザーID As String, ByVal strパスワード As String) As Boolean
        Return (Me.ユーザー検索実行(strユーザーID, strパスワード))
    End Function
    Private Function ユーザー検索実行(ByVal strユーザーID As String, ByVal strパスワード As String) As Boolean
        Dim blnRet As Boolean = False
        Dim strSql As String = ""
        strSql = strSql & "SELECT"
        strSql = strSql & " c_key as ユーザーID"
        strSql = strSql & ",c_data as パスワード"
        strSql = strSql & ",c_sdata as ユーザー区分"
        strSql = strSql & " FROM"
        strSql = strSql & " vSENCOM_ユーザー"
        ' An empty user ID drops the WHERE clause, so every user is loaded and the password is not
        ' checked.
        If strユーザーID <> "" Then
            strSql = strSql & " WHERE "
            strSql = strSql & "     c_key = " & SqlString(strユーザーID)
            strSql = strSql & " AND c_data = " & SqlString(strパスワード)
        End If
        strSql = strSql & " ORDER BY ユーザーID"
        ' An array of upper bound -1 is empty, so ユーザー件数 is 0 until rows are read.
        ReDim Me.mobjユーザー(-1)
        blnRet = データ抽出(strSql, Me.mobjRecordSet, 30)
        If blnRet = True Then
            With Me.mobjRecordSet
                Do Until .EOF
                    Call ユーザー抽出データ保存(Me.mobjRecordSet, Me.mobjユーザー)
                    .MoveNext()
                Loop
            End With
        End If
        Return (blnRet)
    End Function
    Private Sub ユーザー抽出データ保存(ByRef objRS As ADODB.Recordset, ByRef objユーザー() As stユーザー)
        ' Grows the array by one and fills the new last element; from an empty array (UBound -1)
        ' intMax is 0, giving one element.
        Dim intMax As Integer = UBound(objユーザー) + 1
        ReDim Preserve objユーザー(intMax)
        With objユーザー(intMax)
            .ユーザーID = CDB.NullToSpace(objRS.Fields("ユーザーID").Value).ToString
            .パスワード = CDB.NullToSpace(objRS.Fields("パスワード").Value).ToString
            .ユーザー区分 = CDB.NullToSpace(objRS.Fields("ユーザー区分").Value).ToString
        End With
    End Sub
    Public ReadOnly Property ユーザー件数() As Integer
        Get
            Return (UBound(Me.mobjユーザー) + 1)
        End Get
    End Property
    ''' <summary>
    ''' Valid indexes run from 0 to ユーザー件数 - 1.
    ''' </summary>
    Friend Default ReadOnly Property ユーザー(ByVal intIndex As Integer) As stユーザー
        Get
            Return (Me.mobjユーザー(intIndex))
        End Get
    End Property
End Class
Public Class Cレイアウト管理
    Inherits C管理ベース
    Friend Structure stレイアウト
        Public 項目CD As String
        Public 項目名 As String
        Public 表示項目名 As String
        Public 表示列 As String
        Public 表示行 As String
        Public 枠の幅 As String
        Public 枠の高さ As String
        Public フォントサイズ As String
        Public 太字 As String
        Public フォント名 As String
        Public センタリングCD As String
        Public センタリング名 As String
    End Structure
    Friend Structure stセンタリングデータ
        Public センタリングCD As String
        Public センタリング名 As String
    End Structure
    Private mobjレイアウト(-1) As stレイアウト
    Private mobjセンタリングデータ(-1) As stセンタリングデータ
    ''' <summary>
    ''' Loads the centring table that レイアウト登録 uses to turn names into codes; without this call its
    ''' lookup finds nothing.
    ''' </summary>
    Friend Function 初期設定() As Boolean
        Dim blnRet As Boolean = False
        blnRet = センタリングデータ検索実行()
        Return blnRet
    End Function
    Friend Function レイアウト検索() As Boolean
        Return (Me.レイアウト検索実行())
    End Function
    Private Function レイアウト検索実行() As Boolean
        Dim blnRet As Boolean = False
        Dim strSql As String = ""
        Dim strWhere As String = ""

        strSql = strSql & "SELECT"
        strSql = strSql & " a.l_itemcd AS 項目CD"
        strSql = strSql & ",a.l_itemna AS 項目名"
        strSql = strSql & ",a.l_itemdna AS 表示項目名"
        strSql = strSql & ",a.l_col AS 表示列"
        strSql = strSql & ",a.l_row AS 表示行"
        strSql = strSql & ",a.l_haba AS 枠の幅"
        strSql = strSql & ",a.l_takasa AS 枠の高さ"
        strSql = strSql & ",a.l_fsize AS フォントサイズ"
        strSql = strSql & ",a.l_bold AS 太字"
        strSql = strSql & ",a.l_font AS フォント名"
        strSql = strSql & ",a.l_align AS センタリングCD"
        strSql = strSql & ",b.c_data AS センタリング名"
        strSql = strSql & " FROM"
        strSql = strSql & " E_SENLAY AS a"
        ' The outer join keeps layout rows whose l_align has no centring entry; their センタリング名 is
        ' whatever NullToSpace yields for a null.
        strSql = strSql & " LEFT OUTER JOIN vSENCOM_センタリング AS b"
        strSql = strSql & " ON a.l_align = b.c_key"
        strSql = strSql & " ORDER BY 項目CD"
        ReDim Me.mobjレイアウト(-1)
        blnRet = データ抽出(strSql, Me.mobjRecordSet, 30)
        If blnRet = True Then
            With Me.mobjRecordSet
                Do Until .EOF
                    Call レイアウト抽出データ保存(Me.mobjRecordSet, Me.mobjレイアウト)
                    .MoveNext()
                Loop
            End With
        End If
        Return (blnRet)
    End Function
    Private Sub レイアウト抽出データ保存(ByRef objRS As ADODB.Recordset, ByRef objレイアウト() As stレイアウト)
        Dim intMax As Integer = UBound(objレイアウト) + 1
        ReDim Preserve objレイアウト(intMax)
        With objレイアウト(intMax)
            .項目CD = CDB.NullToSpace(objRS.Fields("項目CD").Value).ToString
            .項目名 = CDB.NullToSpace(objRS.Fields("項目名").Value).ToString
            .表示項目名 = CDB.NullToSpace(objRS.Fields("表示項目名").Value).ToString
            .表示列 = CDB.NullToSpace(objRS.Fields("表示列").Value).ToString
            .表示行 = CDB.NullToSpace(objRS.Fields("表示行").Value).ToString
            .枠の幅 = CDB.NullToSpace(objRS.Fields("枠の幅").Value).ToString
            .枠の高さ = CDB.NullToSpace(objRS.Fields("枠の高さ").Value).ToString
            .フォントサイズ = CDB.NullToSpace(objRS.Fields("フォントサイズ").Value).ToString
            .太字 = CDB.NullToSpace(objRS.Fields("太字").Value).ToString
            ' An empty bold flag is stored as "0", so the value is never empty when written back
            ' by レイアウトデータ更新.
            If .太字 = "" Then
                .太字 = "0"
            End If
            .フォント名 = CDB.NullToSpace(objRS.Fields("フォント名").Value).ToString
            .センタリングCD = CDB.NullToSpace(objRS.Fields("センタリングCD").Value).ToString
            .センタリング名 = CDB.NullToSpace(objRS.Fields("センタリング名").Value).ToString
        End With
    End Sub
    Friend ReadOnly Property レイアウト件数() As Integer
        Get
            Dim intRet As Integer = UBound(Me.mobjレイアウト) + 1
            Return (intRet)
        End Get
    End Property
    Friend Default ReadOnly Property レイアウト(ByVal intIndex As Integer) As stレイアウト
        Get
            Dim objRet As stレイアウト = mobjレイアウト(intIndex)
            Return (objRet)
        End Get
    End Property
    Private Function センタリングデータ検索実行() As Boolean
        Dim blnRet As Boolean = False
        Dim strSql As String = ""

        strSql = strSql & "SELECT"
        strSql = strSql & " a.c_key AS センタリングCD"
        strSql = strSql & ",a.c_data AS センタリング名"
        strSql = strSql & " FROM"
        strSql = strSql & " vSENCOM_センタリング AS a"
        strSql = strSql & " ORDER BY センタリングCD"
        ReDim Me.mobjセンタリングデータ(-1)
        blnRet = データ抽出(strSql, Me.mobjRecordSet, 30)
        If blnRet = True Then
            With Me.mobjRecordSet
                Do Until .EOF
                    Call センタリングデータ保存(Me.mobjRecordSet, Me.mobjセンタリングデータ)
                    .MoveNext()
                Loop
            End With
        End If
        Return (blnRet)
    End Function
    Friend Function レイアウト登録(ByRef objレイアウト() As stレイアウト) As Boolean
        Dim blnRet As Boolean = False
        Dim i As Integer
        Dim j As Integer

        With gobjDB
            .DbBeginTrans()
            For i = 0 To UBound(objレイアウト)
                ' The name lookup has no early exit, so with duplicate names the last match wins;
                ' when nothing matches, the code passed in by the caller is kept. The code is
                ' written into the caller's array because it is passed ByRef.
                For j = 0 To Me.mobjセンタリングデータ.GetUpperBound(0)
                    If Me.mobjセンタリングデータ(j).センタリング名 = objレイアウト(i).センタリング名 Then
                        objレイアウト(i).センタリングCD = Me.mobjセンタリングデータ(j).センタリングCD
                    End If
                Next
                ' The first failed update stops the loop, and everything already updated in this
                ' transaction is rolled back.
                blnRet = レイアウトデータ更新(objレイアウト(i))
                If blnRet = False Then
                    Exit For
                End If
            Next
            ' An empty array skips the loop and leaves blnRet False, so the transaction is rolled
            ' back and False is returned.
            If blnRet = True Then
                .DbCommitTrans()
            Else
                .DbRollbackTrans()
            End If
        End With
        Return (blnRet)
    End Function
    Private Function レイアウトデータ更新(ByRef objレイアウト As stレイアウト) As Boolean
        Dim strSql As String = ""

        ' Only display attributes are written; the row is chosen by 項目CD, and 項目名 and センタリング名 are
        ' never stored.
        strSql = strSql & "UPDATE E_SENLAY"
        strSql = strSql & " SET"
        strSql = strSql & " l_itemdna = " & SqlSpaceToNULL(objレイアウト.表示項目名, True)
        strSql = strSql & ",l_col = " & SqlNumeric(objレイアウト.表示列)
        strSql = strSql & ",l_row = " & SqlNumeric(objレイアウト.表示行)
        strSql = strSql & ",l_haba = " & SqlNumeric(objレイアウト.枠の幅)
        strSql = strSql & ",l_takasa = " & SqlNumeric(objレイアウト.枠の高さ)
        strSql = strSql & ",l_fsize = " & SqlNumeric(objレイアウト.フォントサイズ)
        strSql = strSql & ",l_bold = " & SqlString(objレイアウト.太字)
        strSql = strSql & ",l_font = " & SqlSpaceToNULL(objレイアウト.フォント名, False)
        strSql = strSql & ",l_align = " & SqlSpaceToNULL(objレイアウト.センタリングCD, False)
        strSql = strSql & " WHERE"
        strSql = strSql & " l_itemcd = " & SqlString(objレイアウト.項目CD)
        Return (SQL実行(strSql, 30))
    End Function
    Private Sub センタリングデータ保存(ByRef objRS As ADODB.Recordset, ByRef objセンタリングデータ() As stセンタリングデータ)
        Dim intMax As Integer = UBound(objセンタリングデータ) + 1
        ReDim Preserve objセンタリングデータ(intMax)
        With objセンタリングデータ(intMax)
            .センタリングCD = CDB.NullToSpace(objRS.Fields("センタリングCD").Value).ToString
            .センタリング名 = CDB.NullToSpace(objRS.Fields("センタリング名").Value).ToString
        End With
    End Sub
    Public ReadOnly Property センタリングデータ件数() As Integer
        Get
            Dim intRet As Integer = UBound(Me.mobjセンタリングデータ) + 1
            Return (intRet)
        End Get
    End Property
    Friend ReadOnly Property センタリングデータ(ByVal intIndex As Integer) As stセンタリングデータ
        Get
            Dim objRet As stセンタリングデータ
            objRet = mobjセンタリングデータ(intIndex)
            Return (objRet)
        End Get
    End Property
End Class
