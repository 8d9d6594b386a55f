' Stand-in for the external import programs (期日前投票システム / 名簿管理システム) that eturan.ini
' [Import] EXE_Kijitsu and EXE_MeiboKanri name. They are host programs of their own: this one only
' reports that it was started, with its arguments, and ends with exit code 0.
Module ImportStub
    Function Main(ByVal args() As String) As Integer
        Console.WriteLine("ImportStub: started with arguments [" & String.Join(" ", args) & "]")
        Return 0
    End Function
End Module
