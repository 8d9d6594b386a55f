' Opens a workbook in a new Excel instance, prints or previews it, and then shuts that instance
' down. 印刷 and プレビュー both call PrintData, which works on the first worksheet only when pBook is
' False; neither of them passes pBook. The Finally block closes the book without saving and
' releases each COM reference so the Excel process can end. An error leaves its message in
' strエラー情報 and the call returns False.
Imports System.Runtime.InteropServices

Public Class Cエクセルアプリ


    ''' <summary>
    ''' Not cleared by a successful call.
    ''' </summary>
    Friend strエラー情報 As String = ""

    Friend Function 印刷(ByVal strファイルフルパス As String, Optional ByVal bln画面表示制御 As Boolean = False) As Boolean
        印刷 = PrintData(strファイルフルパス, False, bln画面表示制御:=bln画面表示制御)
    End Function

    Friend Function プレビュー(ByVal strファイルフルパス As String, Optional ByVal bln画面表示制御 As Boolean = False) As Boolean
        プレビュー = PrintData(strファイルフルパス, True, bln画面表示制御:=bln画面表示制御)
    End Function

    Private Function PrintData(ByVal strファイルフルパス As String, ByVal blnプレビュー As Boolean, Optional ByVal pBook As Boolean = False, Optional ByVal bln画面表示制御 As Boolean = False) As Boolean

        Dim xlApp As Excel.Application
        Dim xlBook As Excel.Workbook
        Dim xlBooks As Excel.Workbooks
        Dim xlSheet As Excel.Worksheet
        Dim xlSheets As Excel.Sheets
        Dim dblTop As Double

        Dim blnRet As Boolean = False

        ' Starts a separate Excel process for each call, apart from any Excel the user already has
        ' open.
        xlApp = New Excel.ApplicationClass

        Try

            If bln画面表示制御 Then
                With xlApp
                    .WindowState = Excel.XlWindowState.xlNormal
                    dblTop = .Top
                    ' Moves the window above the screen by its own height so the opening book is
                    ' not seen; Top is restored once the application is hidden.
                    .Top = .Height * -1
                End With
            End If

            xlBooks = xlApp.Workbooks
            xlBook = xlBooks.Open(strファイルフルパス)
            xlSheets = xlBook.Worksheets
            ' Index 1 is the first worksheet, because COM collections start at 1.
            xlSheet = xlSheets(1)
            If bln画面表示制御 Then
                With xlApp
                    .Visible = False
                    .Top = dblTop
                End With
            End If
            If blnプレビュー Then
                ' Preview needs Excel to be visible so that the preview window can be shown.
                xlApp.Visible = True
                If pBook Then
                    xlBook.PrintOut(Copies:=1, Preview:=True, Collate:=True)
                Else
                    xlSheet.PrintPreview()
                End If
            Else
                If pBook Then
                    xlBook.PrintOut()
                Else
                    xlSheet.PrintOut()
                End If
            End If

            blnRet = True

        Catch ex As Exception
            strエラー情報 = ex.Message

        Finally
            ' The book is only printed, so it is closed without saving, also after an error.
            If xlBook IsNot Nothing Then xlBook.Close(False)

            ' Children are released before their parents, and the application last. A reference
            ' left held can keep the Excel process running.
            MRComObject(xlSheet)
            MRComObject(xlSheets)
            MRComObject(xlBook)
            MRComObject(xlBooks)
            xlApp.Quit()
            MRComObject(xlApp)

        End Try
        Return blnRet

    End Function

    Private Sub MRComObject(ByVal objCom As Object)
        Try
            If Not objCom Is Nothing Then
                If Marshal.IsComObject(objCom) Then
                    Dim n As Integer
                    Do
                        ' ReleaseComObject returns the remaining reference count of the wrapper,
                        ' so the loop repeats until it reaches zero.
                        n = Marshal.ReleaseComObject(objCom)
                    Loop While (n > 0)
                End If
            End If
        Catch
        Finally
            objCom = Nothing
        End Try
    End Sub

End Class
