' Declares the Win32 INI-file functions from KERNEL32.DLL: reading a key value, writing a key
' value, reading a whole section, and fetching the last error code. Every declaration sits inside
' the WINDOWS conditional block, so none of them is compiled unless that symbol is defined.
Imports System.Runtime.InteropServices
Imports System.Text

Module mdlAPI
    ' KERNEL32.DLL は Mono では読み込めないため、下の Declare はコンパイルしません（WINDOWS はどこでも定義していません）。
    ' ここでは stubs の KERNEL32 モジュール(同じ名前と引数)がその代わりに呼ばれます。
#If WINDOWS Then
    Public Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" _
        (ByVal lpAppName As String, _
         ByVal lpKeyName As String, _
         ByVal lpDefault As String, _
         ByVal lpReturnedString As String, _
         ByVal nSize As Integer, _
         ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' This overload takes a StringBuilder instead of a String so the native call can write into
    ''' its buffer. Its capacity must be at least nSize.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" _
                                        (ByVal lpAppName As String, _
                                         ByVal lpKeyName As String, _
                                         ByVal lpDefault As String, _
                                         ByVal lpReturnedString As StringBuilder, _
                                         ByVal nSize As Integer, _
                                         ByVal lpFileName As String) As Integer

    Declare Auto Function WritePrivateProfileString Lib "KERNEL32.DLL" _
        (ByVal lpApplicationName As String, _
         ByVal lpKeyName As String, _
         ByVal lpString As String, _
         ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' The returned buffer holds key=value pairs, each ending in a null character, with an extra
    ''' null after the last pair.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileSection Lib "KERNEL32.DLL" _
       (ByVal lpAppName As String, _
        ByVal lpReturnedString As String, _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer

    Public Declare Auto Function GetLastError Lib "KERNEL32.DLL" () As Integer
#End If
End Module
