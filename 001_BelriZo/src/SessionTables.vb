''' <summary>
''' The in-game mailbox and news feed. The mailbox rows (SessionNotes ... SessionPaths) are what
''' User_home lists as e-mails; the news rows (NewsTitle ... NewsImportant, also held under the
''' names SessionTokens ... SessionLocked that ResetAllState clears) are what User_News lists.
''' Rows 0 to 1000 are used; a new entry takes the first free row, and when all are taken the
''' oldest row (0) drops out and the entry goes into row 1000. Every entry is dated with the game
''' date RecordStore.Now2.
''' </summary>
Module SessionTables
    ' Mailbox: subject, date, text, picture, account, flag, new, subject filter, keep/action,
    ' action name, action value.
    Public SessionNotes(1000) As String
    Public SessionExpiries(1000) As Date
    Public SessionRoles(1000) As String
    Public SessionScopes(1000) As String
    Public SessionOrigins(1000) As String
    Public SessionFlagged(1000) As Boolean
    Public SessionPinned(1000) As Boolean
    Public SessionLabels(1000) As String
    Public SessionMarked(1000) As Boolean
    Public SessionTitles(1000) As String
    Public SessionPaths(1000) As String

    ' News feed: title, date, text, picture, type label, shown on home, important.
    Public SessionTokens(1000) As String
    Public SessionStarts(1000) As Date
    Public SessionUsers(1000) As String
    Public SessionHosts(1000) As String
    Public SessionAgents(1000) As String
    Public SessionActive(1000) As Boolean
    Public SessionLocked(1000) As Boolean
    Public NewsTitle() As String = SessionTokens
    Public NewsDateTime() As Date = SessionStarts
    Public NewsDescription() As String = SessionUsers
    Public NewsImage() As String = SessionHosts
    Public NewsLabel() As String = SessionAgents
    Public NewsDisplayonhome() As Boolean = SessionActive
    Public NewsImportant() As Boolean = SessionLocked

    ''' <summary>
    ''' A full mailbox or feed (rows 0 to 1000) drops its oldest row: each table moves up by one.
    ''' </summary>
    Private Sub DropOldest(ByVal ParamArray tables() As Array)
        For Each table As Array In tables
            Array.Copy(table, 1, table, 0, 1000)
        Next
    End Sub

    ''' <summary>
    ''' Puts one e-mail into the mailbox. keep marks a mail that "delete all" keeps and whose action
    ''' (action, actionValue) User_home offers.
    ''' </summary>
    Private Sub AddMail(ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal keep As Boolean, ByVal action As String, ByVal actionValue As String)
        Dim row As Integer = 0
        Do While row <= 1000 AndAlso SessionNotes(row) <> String.Empty
            row = row + 1
        Loop
        If row > 1000 Then
            DropOldest(SessionNotes, SessionExpiries, SessionRoles, SessionScopes, SessionOrigins, SessionFlagged, SessionPinned,
                       SessionLabels, SessionMarked, SessionTitles, SessionPaths)
            row = 1000
        End If
        SessionNotes(row) = subject
        SessionExpiries(row) = RecordStore.Now2
        SessionRoles(row) = text
        SessionScopes(row) = picture
        SessionOrigins(row) = account
        SessionFlagged(row) = False
        SessionPinned(row) = True
        SessionLabels(row) = label
        SessionMarked(row) = keep
        SessionTitles(row) = action
        SessionPaths(row) = actionValue
    End Sub

    ''' <summary>
    ''' Puts one article into the news feed. User_News counts a row as an article while its date
    ''' is set.
    ''' </summary>
    Private Sub AddNews(ByVal title As String, ByVal text As String, ByVal picture As String, ByVal label As String, ByVal important As Boolean)
        Dim row As Integer = 0
        Do While row <= 1000 AndAlso NewsDateTime(row) <> Nothing
            row = row + 1
        Loop
        If row > 1000 Then
            DropOldest(NewsTitle, NewsDateTime, NewsDescription, NewsImage, NewsLabel, NewsDisplayonhome, NewsImportant)
            row = 1000
        End If
        NewsTitle(row) = title
        NewsDateTime(row) = RecordStore.Now2
        NewsDescription(row) = text
        NewsImage(row) = picture
        NewsLabel(row) = label
        NewsDisplayonhome(row) = False
        NewsImportant(row) = important
    End Sub

    ''' <summary>
    ''' Every caller hands over the same ten values: the kind (1 person, 2 group) and index of whom
    ''' the entry is about, subject, text, picture, the account it concerns, its label, a flag, and
    ''' an action with its value. An entry for the player's account (BatchProcessor.AccountCodes(0))
    ''' is a mail, with the flag marking a mail that offers its action; any other is news, with the
    ''' flag marking it important.
    ''' </summary>
    Private Sub Post(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        If account = BatchProcessor.AccountCodes(0) Then
            AddMail(subject, text, picture, account, label, flag, action, actionValue)
        Else
            AddNews(subject, text, picture, label, flag)
        End If
    End Sub

    Public Sub fe(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub Message_Send(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub AddNotification(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub AddEntry(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub SendMail(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    ''' <summary>
    ''' The turn calls this once, on TurnProcessor.SyncDate. No file says what mail goes out then,
    ''' so it puts nothing into the mailbox.
    ''' </summary>
    Public Sub SendMail()
    End Sub

    Public Sub AddMessage(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub PostMessage(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub AddNotice(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub Sub_AddEventReport(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub AddTransactionRecord(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub CreateNewOutput(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub Select_Buy_sourse(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub

    Public Sub AddForumPost(ByVal kind As Integer, ByVal index As Integer, ByVal subject As String, ByVal text As String, ByVal picture As String, ByVal account As String, ByVal label As String, ByVal flag As Boolean, ByVal action As String, ByVal actionValue As String)
        Post(kind, index, subject, text, picture, account, label, flag, action, actionValue)
    End Sub
End Module
