''' <summary>
''' The names of the two employee lists that TurnProcessor.CalculatePayout2 books into.
''' </summary>
Module DB
    Public Const Emp As String = "Emp"
    Public Const OUEm As String = "OUEm"
End Module
