' Stand-in for the program's hidden string table, which is not part of these files and is not
' decoded: every text the code asks for by number comes back empty.
Friend Module Language

    Public Function TextEnglish(ByVal id As Integer) As String
        Return String.Empty
    End Function

End Module
