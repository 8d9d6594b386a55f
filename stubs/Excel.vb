' Stands in for Excel (the Microsoft Excel automation, the Excel.* members Cエクセルアプリ calls).
' Excel is a host program, so this is a plain stand-in: Workbooks.Open opens the workbook for real
' with NPOI (a missing or broken file throws), and PrintOut / PrintPreview write what would be
' printed (file, sheets, rows) to standard output. It has no window.
Imports System.IO
Imports NPOI.SS.UserModel

Namespace Excel

    Public Enum XlWindowState
        xlNormal = -4143
    End Enum

    ''' <summary>
    ''' Excel アプリケーション
    ''' </summary>
    Public Class Application
        Private mobjBooks As New Workbooks

        Public Property WindowState As XlWindowState = XlWindowState.xlNormal
        Public Property Top As Double = 0
        ''' <summary>ウィンドウを持たないので 0</summary>
        Public ReadOnly Property Height As Double = 0
        Public Property Visible As Boolean = False

        Public ReadOnly Property Workbooks() As Workbooks
            Get
                Return mobjBooks
            End Get
        End Property

        ''' <summary>
        ''' 終了する。ブックは開いたときに読み終えているので、閉じるものはない。
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    ''' <summary>
    ''' New Excel.ApplicationClass で作られるアプリケーション
    ''' </summary>
    Public Class ApplicationClass
        Inherits Application
    End Class

    ''' <summary>
    ''' 開いているブックの集まり
    ''' </summary>
    Public Class Workbooks

        ''' <summary>
        ''' ブックを開く。ないファイルや読めないファイルは例外になる。
        ''' </summary>
        Public Function Open(ByVal strファイル As String) As Workbook
            Dim objBook As Workbook
            Using fs As New FileStream(strファイル, FileMode.Open, FileAccess.Read)
                objBook = New Workbook(strファイル, WorkbookFactory.Create(fs))
            End Using
            Return objBook
        End Function
    End Class

    ''' <summary>
    ''' ブック
    ''' </summary>
    Public Class Workbook
        Private mstrファイル As String
        Private mobjSheets As Sheets

        Friend Sub New(ByVal strファイル As String, ByVal objBook As IWorkbook)
            mstrファイル = strファイル
            mobjSheets = New Sheets(Me, objBook)
        End Sub

        Friend ReadOnly Property ファイル() As String
            Get
                Return mstrファイル
            End Get
        End Property

        Public ReadOnly Property Worksheets() As Sheets
            Get
                Return mobjSheets
            End Get
        End Property

        ''' <summary>
        ''' ブックの全シートを印刷する（Preview = True ならプレビュー）。印刷する内容を標準出力に書く。
        ''' </summary>
        Public Sub PrintOut(Optional ByVal Copies As Integer = 1, Optional ByVal Preview As Boolean = False, Optional ByVal Collate As Boolean = True)
            For i As Integer = 1 To mobjSheets.Count
                For n As Integer = 1 To Copies
                    mobjSheets(i).印刷内容出力(If(Preview, "PrintPreview", "PrintOut"))
                Next
            Next
        End Sub

        ''' <summary>
        ''' ブックを閉じる。この代わりはブックを変更しないので、SaveChanges が True でも書き戻すものはない。
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Boolean = False)
        End Sub
    End Class

    ''' <summary>
    ''' ブックのワークシートの集まり（1 起点）
    ''' </summary>
    Public Class Sheets
        Private mcolSheets As New List(Of Worksheet)

        Friend Sub New(ByVal objOwner As Workbook, ByVal objBook As IWorkbook)
            For i As Integer = 0 To objBook.NumberOfSheets - 1
                mcolSheets.Add(New Worksheet(objOwner, objBook.GetSheetAt(i)))
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Worksheet
            Get
                Return mcolSheets(intIndex - 1)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return mcolSheets.Count
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ワークシート
    ''' </summary>
    Public Class Worksheet
        Private mobjOwner As Workbook
        Private mobjSheet As ISheet

        Friend Sub New(ByVal objOwner As Workbook, ByVal objSheet As ISheet)
            mobjOwner = objOwner
            mobjSheet = objSheet
        End Sub

        Public Sub PrintOut()
            印刷内容出力("PrintOut")
        End Sub

        Public Sub PrintPreview()
            印刷内容出力("PrintPreview")
        End Sub

        ''' <summary>
        ''' 印刷する内容を標準出力に書く。1 行目は操作、ファイル、シート名、以降はシートの行
        ''' （行番号（1 起点）とセルの表示文字列をタブ区切り）。
        ''' </summary>
        Friend Sub 印刷内容出力(ByVal str操作 As String)
            Dim objFormatter As New DataFormatter
            Console.WriteLine(str操作 & vbTab & mobjOwner.ファイル & vbTab & mobjSheet.SheetName)
            For y As Integer = mobjSheet.FirstRowNum To mobjSheet.LastRowNum
                Dim objRow As IRow = mobjSheet.GetRow(y)
                If objRow Is Nothing Then Continue For
                Dim strLine As String = (y + 1).ToString
                For x As Integer = 0 To objRow.LastCellNum - 1
                    strLine &= vbTab & objFormatter.FormatCellValue(objRow.GetCell(x)).Replace(vbLf, " ")
                Next
                Console.WriteLine(strLine)
            Next
        End Sub
    End Class

End Namespace
