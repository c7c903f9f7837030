Partial Module BatchProcessor
    ''' <summary>
    ''' The callers read one account's category score under these names, with the same account
    ''' index and category codes as CalculateCategoryScore, which works it out.
    ''' </summary>
    Public Function SelectFromDatabase(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function GetWeight(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function GetStatValue(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function CountMembers(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function GetStatPoints(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function GetStatLevel(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function GetPercentValue(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function GetCountryPopularity(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function GetCodeWeight(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function CalculatePoints(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function GetRecordValue(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    Public Function ov(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    ''' <summary>
    ''' New game: the name lists are read and the random profiles generated.
    ''' </summary>
    Public Sub HelperStoryTypes()
        LoadNameTables()
    End Sub

    ''' <summary>
    ''' New game: players without a name take one of the generated profiles.
    ''' </summary>
    Public Sub RefreshAssignments()
        AssignStartingNames()
    End Sub

    ''' <summary>
    ''' Periodic turn: every player's running costs, taxes and base value are settled.
    ''' </summary>
    Public Sub RunAssignments()
        SettleAccounts()
    End Sub

    ''' <summary>
    ''' Weekly turn: player 0 gets its default category entry when it has none.
    ''' </summary>
    Public Sub CheckServerStatus()
        EnsureDefaultCategory()
    End Sub

    ''' <summary>
    ''' Monthly turn: the label table is filled again.
    ''' </summary>
    Public Sub RefreshOrder()
        LoadLabelTable()
    End Sub

    ''' <summary>
    ''' Once the run counter has reached its limit, the account log lines are cleared.
    ''' </summary>
    Public Sub PruneRecentEntries()
        ClearLogLines()
    End Sub

    ''' <summary>
    ''' After a merge the account shares are tallied again.
    ''' </summary>
    Public Sub RefreshSummary()
        ComputePercentages()
    End Sub
End Module
