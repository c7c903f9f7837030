''' <summary>
''' The users read from the world data file (rows 0 to 20: name, creation date, level, e-mail,
''' phone, group, state, rank, code) and their profile rows (0 to 1000) that ResetAllState clears.
''' </summary>
Module UserTables
    Public UserNames(20) As String, UserCreated(20) As Date, UserLevels(20) As Integer, UserEmails(20) As String
    Public UserPhones(20) As String, UserGroups(20) As Integer, UserStates(20) As Integer, UserRanks(20) As Integer
    Public UserCodes(20) As String
    Public UserBios(1000) As String, UserAvatars(1000) As String, UserTokens(1000) As String, UserCounts(1000) As Integer
    Public UserPrefs(1000) As String, UserTags(1000) As String

    ''' <summary>
    ''' The turn calls this on the day user i was created. No file shows what the user's commands
    ''' do; the run is counted for that user.
    ''' </summary>
    Public Sub RunUserCommands(ByVal i As Integer)
        UserCounts(i) = UserCounts(i) + 1
    End Sub
End Module
