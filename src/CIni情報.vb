''' <summary>
''' Loads and saves settings in eturan.ini, kept in the program's folder, through the Win32 private
''' profile calls. The constructor fixes the path once. 取得 reads every known entry from the 詳細設定,
''' DB, Import and Layout sections into the public fields. 出力 writes one 詳細設定 entry chosen by 項目enum
''' and updates the matching field only when the write succeeds. Results are reported as Boolean,
''' with a message in エラー内容 when the file is missing.
''' </summary>
Public Class CIni情報

    ''' <summary>
    ''' Each member names a writable entry of the 詳細設定 section, and 出力 maps it to the entry key of
    ''' the same name.
    ''' </summary>
    Friend Enum 項目enum
        DefaultPrint
        DefaultFileSave
        ExcelFolder
        市情報
        帳票ファイル保存フォルダ
        ホストデータ取込先フォルダ
    End Enum

    ''' <summary>
    ''' Full path of the ini file, set once in the constructor and used by every read and write.
    ''' </summary>
    Dim mstrIni As String
    Dim mstrエラー内容 As String

    Public ReadOnly Property エラー内容() As String
        Get
            Return mstrエラー内容
        End Get
    End Property

    ''' <summary>
    ''' Filled by 取得 and stay Nothing until it has run on an existing file.
    ''' </summary>
    Friend DefaultPrint As String
    Friend DefaultFileSave As String
    Friend ExcelFolder As String
    Friend 市情報 As String
    Friend 帳票ファイル保存フォルダ As String
    Friend ホストデータ取込先フォルダ As String

    Friend DB_Server As String
    Friend DB_Database As String
    Friend DB_DatabaseD As String
    Friend DB_User As String
    Friend DB_Password As String
    Friend DB_DataFolder As String
    Friend DB_BackupFolder As String

    Friend Import_EXE_Kijitsu As String
    Friend Import_EXE_MeiboKanri As String
    Friend Import_LogOutput As String
    ''' <summary>
    ''' The file holds this value as text, which is compared against the two constants below.
    ''' </summary>
    Friend Import_Compulsory As String
    Friend Const Import_Compulsory_無視 As String = "1"
    Friend Const Import_Compulsory_強制登録 As String = "2"

    Friend Layout_Page As String

    ''' <summary>
    ''' These strings are the section and entry keys looked up in the file.
    ''' </summary>
    Private Const SectionSyousai As String = "詳細設定"
    Private Const EntryDefaultPrint As String = "DefaultPrint"
    Private Const EntryDefaultFileSave As String = "DefaultFileSave"
    Private Const EntryExcelFolder As String = "ExcelFolder"
    Private Const Entry市情報 As String = "市情報"
    Private Const Entry帳票ファイル保存フォルダ As String = "帳票ファイル保存フォルダ"
    Private Const Entryホストデータ取込先フォルダ As String = "ホストデータ取込先フォルダ"

    Private Const SectionDB As String = "DB"
    Private Const EntryDB_Server As String = "Server"
    Private Const EntryDB_Database As String = "Database"
    Private Const EntryDB_DatabaseD As String = "DatabaseD"
    Private Const EntryDB_User As String = "User"
    Private Const EntryDB_Password As String = "Password"
    Private Const EntryDB_DataFolder As String = "DataFolder"
    Private Const EntryDB_BackupFolder As String = "BackupFolder"

    Private Const SectionImport As String = "Import"
    Private Const EntryImport_EXE_Kijitsu As String = "EXE_Kijitsu"
    Private Const EntryImport_EXE_MeiboKanri As String = "EXE_MeiboKanri"
    Private Const EntryImport_LogOutput As String = "LogOutput"
    Private Const EntryImport_Compulsory As String = "Compulsory"

    Private Const SectionLayout As String = "Layout"
    Private Const EntryLayout_Page As String = "Page"


    ''' <summary>
    ''' Returns False without reading anything when the file does not exist. Absent keys read as
    ''' empty strings, so a file that exists but lacks entries still returns True.
    ''' </summary>
    Friend Function 取得() As Boolean

        取得 = False
        If Not My.Computer.FileSystem.FileExists(mstrIni) Then
            mstrエラー内容 = mstrIni & "が見つかりません。"

        Else

            Dim Section As String
            Dim Entry As String

            Section = SectionSyousai
            Entry = EntryDefaultPrint : DefaultPrint = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryDefaultFileSave : DefaultFileSave = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryExcelFolder : ExcelFolder = GetPrivateIni(mstrIni, Section, Entry)
            Entry = Entry市情報 : 市情報 = GetPrivateIni(mstrIni, Section, Entry)
            Entry = Entry帳票ファイル保存フォルダ : 帳票ファイル保存フォルダ = GetPrivateIni(mstrIni, Section, Entry)
            Entry = Entryホストデータ取込先フォルダ : ホストデータ取込先フォルダ = GetPrivateIni(mstrIni, Section, Entry)

            Section = SectionDB
            Entry = EntryDB_Server : DB_Server = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryDB_Database : DB_Database = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryDB_DatabaseD : DB_DatabaseD = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryDB_User : DB_User = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryDB_Password : DB_Password = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryDB_DataFolder : DB_DataFolder = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryDB_BackupFolder : DB_BackupFolder = GetPrivateIni(mstrIni, Section, Entry)

            Section = SectionImport
            Entry = EntryImport_EXE_Kijitsu : Import_EXE_Kijitsu = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryImport_EXE_MeiboKanri : Import_EXE_MeiboKanri = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryImport_LogOutput : Import_LogOutput = GetPrivateIni(mstrIni, Section, Entry)
            Entry = EntryImport_Compulsory : Import_Compulsory = GetPrivateIni(mstrIni, Section, Entry)

            Section = SectionLayout
            Entry = EntryLayout_Page : Layout_Page = GetPrivateIni(mstrIni, Section, Entry)

            取得 = True

        End If

    End Function


    ''' <summary>
    ''' Only the six 詳細設定 entries can be written here; the DB, Import and Layout values can only be
    ''' read.
    ''' </summary>
    Friend Function 出力(ByVal enm出力項目 As 項目enum, ByVal str出力値 As String) As Boolean

        出力 = True

        Dim lngVal As Integer
        Dim Section As String
        ' Starts empty, but every enum member has its own Case, so it is always set before the
        ' write.
        Dim Entry As String = ""

        Section = SectionSyousai
        Select Case enm出力項目
            Case 項目enum.DefaultPrint : Entry = EntryDefaultPrint
            Case 項目enum.DefaultFileSave : Entry = EntryDefaultFileSave
            Case 項目enum.ExcelFolder : Entry = EntryExcelFolder
            Case 項目enum.市情報 : Entry = Entry市情報
            Case 項目enum.帳票ファイル保存フォルダ : Entry = Entry帳票ファイル保存フォルダ
            Case 項目enum.ホストデータ取込先フォルダ : Entry = Entryホストデータ取込先フォルダ
        End Select
        ' WritePrivateProfileString returns zero on failure; in that case the field keeps its old
        ' value, so the fields and the file stay in step.
        lngVal = WritePrivateIni(mstrIni, Section, Entry, str出力値)
        If lngVal = 0 Then
            出力 = False
            lngVal = GetLastError()
        Else
            Select Case enm出力項目
                Case 項目enum.DefaultPrint : DefaultPrint = str出力値
                Case 項目enum.DefaultFileSave : DefaultFileSave = str出力値
                Case 項目enum.ExcelFolder : ExcelFolder = str出力値
                Case 項目enum.市情報 : 市情報 = str出力値
                Case 項目enum.帳票ファイル保存フォルダ : 帳票ファイル保存フォルダ = str出力値
                Case 項目enum.ホストデータ取込先フォルダ : ホストデータ取込先フォルダ = str出力値
            End Select
        End If

    End Function


    Private Function GetPrivateIni(ByVal pIniFile As String, ByVal pSection As String, ByVal pEntry As String) As String
        Dim iRet As Integer
        ' The buffer capacity of 255 limits the value length, so longer values come back cut
        ' short.
        Dim strBuf As New System.Text.StringBuilder(" ", 255)
        ' The empty default means a missing section or key yields an empty string rather than an
        ' error.
        iRet = GetPrivateProfileString(pSection, pEntry, "", strBuf, strBuf.Capacity, pIniFile)
        ' Trim removes leading and trailing spaces from the value read.
        GetPrivateIni = Trim(strBuf.ToString)
    End Function

    Private Function WritePrivateIni(ByVal pIniFile As String, ByVal pSection As String, ByVal pEntry As String, ByVal pValue As String) As Integer
        WritePrivateIni = WritePrivateProfileString(pSection, pEntry, pValue, pIniFile)
    End Function

    Sub New()
        MyBase.New()
        ' Built from the executable's directory, so the file is looked for beside the program and
        ' not in the working directory.
        mstrIni = My.Application.Info.DirectoryPath & "\eturan.ini"
    End Sub


End Class
