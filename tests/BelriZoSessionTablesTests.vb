Imports BelriZo
Imports Xunit

' The in-game mailbox and news feed: what the game's callers put in is what User_home and
' User_News list (their loops read the rows shown here).
<Collection("BelriZo game state")>
Public Class BelriZoSessionTablesTests

    Private Shared Sub ClearMailbox()
        Array.Clear(SessionTables.SessionNotes, 0, 1001)
        Array.Clear(SessionTables.SessionExpiries, 0, 1001)
        Array.Clear(SessionTables.SessionRoles, 0, 1001)
        Array.Clear(SessionTables.SessionScopes, 0, 1001)
        Array.Clear(SessionTables.SessionOrigins, 0, 1001)
        Array.Clear(SessionTables.SessionFlagged, 0, 1001)
        Array.Clear(SessionTables.SessionPinned, 0, 1001)
        Array.Clear(SessionTables.SessionLabels, 0, 1001)
        Array.Clear(SessionTables.SessionMarked, 0, 1001)
        Array.Clear(SessionTables.SessionTitles, 0, 1001)
        Array.Clear(SessionTables.SessionPaths, 0, 1001)
    End Sub

    ' User_home.LoadItems walks rows 1000 down to 0 and lists every row with a note.
    Private Shared Function ListedMails() As List(Of Integer)
        Dim rows As New List(Of Integer)
        For row As Integer = 1000 To 0 Step -1
            If Not SessionTables.SessionNotes(row) = String.Empty Then rows.Add(row)
        Next
        Return rows
    End Function

    <Fact>
    Public Sub EntriesForOtherAccountsAreNewsArticlesUntilTheNewGameResetClearsThem()
        ClearMailbox()
        BatchProcessor.AccountCodes(0) = "P0"
        RecordStore.Now2 = New Date(2022, 6, 1)
        SessionTables.fe(2, 3, "Band signs", "The band signed.", "sign.png", "P1", "Music", True, String.Empty, String.Empty)
        Assert.Empty(ListedMails())
        ' User_News counts a row as an article while its date is set.
        Dim row As Integer = Array.FindLastIndex(SessionTables.NewsTitle, Function(t) t = "Band signs")
        Assert.True(row >= 0)
        Assert.Equal(New Date(2022, 6, 1), SessionTables.NewsDateTime(row))
        Assert.Equal("The band signed.", SessionTables.NewsDescription(row))
        Assert.Equal("sign.png", SessionTables.NewsImage(row))
        Assert.Equal("Music", SessionTables.NewsLabel(row))
        Assert.True(SessionTables.NewsImportant(row))
        ' The new game's reset clears these rows under their Session names.
        ScoreHelpers.ResetAllState()
        Assert.True(SessionTables.NewsDateTime(row) = Nothing)
        Assert.Null(SessionTables.NewsTitle(row))
    End Sub

    <Fact>
    Public Sub TheDefaultCategoryNoticeIsAMailToThePlayer()
        ClearMailbox()
        BatchProcessor.AccountCodes(0) = "P0"
        RecordStore.Now2 = New Date(2022, 7, 1)
        For k As Integer = 0 To 3
            BatchProcessor.CategoryScoresA(0, k) = 0
            BatchProcessor.CategoryScoresB(0, k) = 0
            BatchProcessor.CategoryScoresC(0, k) = 0
            BatchProcessor.CategoryScoresD(0, k) = 0
            BatchProcessor.CategoryScoresE(0, k) = 0
        Next
        BatchProcessor.EnsureDefaultCategory()
        ' Its texts are hidden strings (empty here); the mail stands in the first row.
        Assert.Equal("P0", SessionTables.SessionOrigins(0))
        Assert.Equal(New Date(2022, 7, 1), SessionTables.SessionExpiries(0))
        Assert.True(SessionTables.SessionPinned(0))
    End Sub

End Class
