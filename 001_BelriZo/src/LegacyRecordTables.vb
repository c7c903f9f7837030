''' <summary>
''' The award shows read from the world data file: shows 0 to 20 (Titles, dates in Stamps, Codes,
''' Levels, ten award entries each in Scores, Flags, Labels), award items 0 to 100 (ItemNames ...
''' ItemNotes) and the nominee records 0 to 1000 that User_DisplayAwards shows (RecordNames,
''' RecordSizes and the Record* cells per award). RecordCount is the show on screen.
''' </summary>
Module LegacyRecordTables
    Public Titles(20) As String, Stamps(20) As Date, Codes(20) As String, Levels(20) As Integer
    Public Scores(20, 9) As Integer, Flags(20) As Boolean, Labels(20) As String
    Public ItemNames(100) As String, ItemCounts(100) As Integer, ItemCodes(100) As String, ItemLabels(100) As String
    Public ItemLevels(100) As Integer, ItemTags(100) As String, ItemNotes(100) As String
    Public RecordNames(1000) As String, RecordSizes(1000) As Integer
    Public RecordCells(1000, 9) As String, RecordValues(1000, 9) As String, RecordKeys(1000, 9) As String
    Public RecordSlots(1000, 9) As String, RecordDetails(1000, 9) As String, RecordExtras(1000, 9) As String
    Public RecordMarks(1000, 9) As String, RecordLinks(1000, 9) As String, RecordAliases(1000, 9) As String
    Public RecordOwners(1000, 9) As String, RecordRefs(1000, 9) As String, RecordTexts(1000, 9) As String
    Public RecordBlobs(1000, 9) As String
    Public RecordCount As Integer

    ''' <summary>
    ''' The turn calls this on the day of show i: show i becomes the one on screen and the player
    ''' gets a mail headed with its title.
    ''' </summary>
    Public Sub SendStampNotice(ByVal i As Integer)
        RecordCount = i
        SessionTables.SendMail(1, 1, Titles(i), String.Empty, String.Empty, BatchProcessor.AccountCodes(0), Labels(i), False, String.Empty, String.Empty)
    End Sub

    Public NotInheritable Class ReverseCaseInsensitiveComparer
        Implements IComparer

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim comparer As New CaseInsensitiveComparer()
            ' Swapped arguments give descending, case-insensitive order.
            Return comparer.Compare(y, x)
        End Function

    End Class

End Module
