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

    Public Function GetLevelValue(ByVal index As Integer, ByVal category As String) As Integer
        Return CalculateCategoryScore(index, category)
    End Function

    ''' <summary>
    ''' New game: fills the name pools the world is generated from, from the name lists next to
    ''' the program: first names (Firstnames.txt and FirstnamesTa.txt) and surnames (Surnames.txt)
    ''' for the people (qr, qt, qs with counts qu, qv, qw), the managers (Telo, Telu, Fname_s_b with
    ''' fa, ma, Fname_s) and the profiles (FirstNamesA, FirstNamesB, Surnames with FirstNameCountA,
    ''' FirstNameCountB, SurnameCount). Each pool takes the lines in order, as many as it holds.
    ''' </summary>
    Public Sub HelperStoryTypes()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim firstNames As String() = Nothing
        Dim altFirstNames As String() = Nothing
        Dim surnames As String() = Nothing
        Try
            firstNames = File.ReadAllLines(AppDomain.CurrentDomain.BaseDirectory & "Firstnames.txt")
            altFirstNames = File.ReadAllLines(AppDomain.CurrentDomain.BaseDirectory & "FirstnamesTa.txt")
            surnames = File.ReadAllLines(AppDomain.CurrentDomain.BaseDirectory & "Surnames.txt")
            RecordStore.qu = FillPool(firstNames, RecordStore.qr)
            RecordStore.qv = FillPool(altFirstNames, RecordStore.qt)
            RecordStore.qw = FillPool(surnames, RecordStore.qs)
            RecordStore.fa = FillPool(firstNames, RecordStore.Telo)
            RecordStore.ma = FillPool(altFirstNames, RecordStore.Telu)
            RecordStore.Fname_s = FillPool(surnames, RecordStore.Fname_s_b)
            RecordStore.FirstNameCountA = FillPool(firstNames, RecordStore.FirstNamesA)
            RecordStore.FirstNameCountB = FillPool(altFirstNames, RecordStore.FirstNamesB)
            RecordStore.SurnameCount = FillPool(surnames, RecordStore.Surnames)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            firstNames = Nothing
            altFirstNames = Nothing
            surnames = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Puts the lines into the pool from slot 0 on, as many as it holds, and returns how many.
    ''' </summary>
    Private Function FillPool(ByVal lines As String(), ByVal pool As String()) As Integer
        Dim count As Integer = Math.Min(lines.Length, pool.Length)
        Array.Copy(lines, pool, count)
        Return count
    End Function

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
