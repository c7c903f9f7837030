' Stand-in for the program's hidden string tables (StringTable, cn, i, g), which are not part of
' these files and are not decoded: every string the code asks for by number comes back empty.
Friend Module StringTable

    Public Function GetString(ByVal id As Integer) As String
        Return String.Empty
    End Function

    Public Function GetText(ByVal id As Integer) As String
        Return String.Empty
    End Function

    Public Function amp(ByVal id As Integer) As String
        Return String.Empty
    End Function

    Public Function Lookup(ByVal id As Integer) As String
        Return String.Empty
    End Function

End Module

Friend Module cn

    Public Function bcx(ByVal id As Integer) As String
        Return String.Empty
    End Function

End Module

Friend Module i

    Public Function amo(ByVal id As Integer) As String
        Return String.Empty
    End Function

End Module

Friend Module g

    Public Function rp(ByVal id As Integer) As String
        Return String.Empty
    End Function

End Module
