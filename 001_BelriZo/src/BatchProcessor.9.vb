Imports System.Globalization
Imports System.IO
Imports System.Threading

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
    ''' New game: fills the three name pools the world is generated from, qr and qt (first names,
    ''' counts qu and qv) and qs (surnames, count qw), from the name lists next to the program.
    ''' Each line goes into the next slot; lines past a pool's size are dropped.
    ''' </summary>
    Public Sub HelperStoryTypes()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim line As String
        Try
            RecordStore.qu = 0
            Using reader As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & "Firstnames.txt")
                line = reader.ReadLine()
                Do While line IsNot Nothing And RecordStore.qu <= 3361
                    RecordStore.qr(RecordStore.qu) = line
                    RecordStore.qu = RecordStore.qu + 1
                    line = reader.ReadLine()
                Loop
            End Using
            RecordStore.qv = 0
            Using reader As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & "FirstnamesTa.txt")
                line = reader.ReadLine()
                Do While line IsNot Nothing And RecordStore.qv <= 3905
                    RecordStore.qt(RecordStore.qv) = line
                    RecordStore.qv = RecordStore.qv + 1
                    line = reader.ReadLine()
                Loop
            End Using
            RecordStore.qw = 0
            Using reader As New StreamReader(AppDomain.CurrentDomain.BaseDirectory & "Surnames.txt")
                line = reader.ReadLine()
                Do While line IsNot Nothing And RecordStore.qw <= 7255
                    RecordStore.qs(RecordStore.qw) = line
                    RecordStore.qw = RecordStore.qw + 1
                    line = reader.ReadLine()
                Loop
            End Using
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            line = Nothing
        End Try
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
