' Fills module-wide tables that other code reads. LoadMessageTables fills ten fixed-size text
' tables from StringDecoder lookups. LoadRowsFromFile reads a "~"-separated file from the
' application folder and groups its rows by their first field into at most 18 categories of 31
' rows each. BuildSchedule needs RecordStore, BatchProcessor.ItemDescriptions(0) and StartDate to
' be filled first. It sets fixed labels and dates, picks up to four active keys and a current page
' from RecordStore's entry and item arrays, and works out ten weekly dates. Each method logs
' exceptions through ScoreHelpers.WriteErrorLog and does not rethrow them.
Imports System.Data.SqlClient.SqlCommand
Imports MySql.Data.MySqlClient
Imports Microsoft.Win32

Partial Module RecordBuilder
#Region "Variables"
#Region "Public"
    ''' <summary>
    ''' BuildSchedule reads this field but does not set it, so it must hold a date before that call.
    ''' Only its month and day matter, because BuildSchedule swaps its year for RecordStore.Now2's
    ''' year.
    ''' </summary>
    Public StartDate As DateTime
    Public Label As String
    ''' <summary>
    ''' Set by BuildSchedule by parsing text under the culture it has just set.
    ''' </summary>
    Public BaseDate As DateTime
    ''' <summary>
    ''' Always BaseDate plus 56 days (eight weeks) after BuildSchedule succeeds.
    ''' </summary>
    Public EndDate As DateTime
    Public Status As String
    Public FilePath As String
    ''' <summary>
    ''' Holds the last match BuildSchedule found for its second record kind. An item match
    ''' overwrites an entry match, because items are scanned after entries.
    ''' </summary>
    Public CurrentPageId As String
    ''' <summary>
    ''' Taken from RecordStore.ItemAmounts for the matching item only; an entry match leaves it
    ''' unchanged.
    ''' </summary>
    Public CurrentPageTicks As Long
    Public CurrentPageRetries As Integer
    ''' <summary>
    ''' Comes from the same ItemLevels value as CurrentPageRetries, so the two start out equal.
    ''' </summary>
    Public PrimaryRank As Integer
    Public IsEnabled As Boolean
    Public CurrentCharacterKey As String
    Public ScratchKeyB As String
    Public Caption As String
    Public ScratchKeyD As String
    Public ScratchCountA As Integer
    Public Height As Integer
    Public Depth As Integer
    Public NoticeName As String
    Public NoticeValue As Long
    Public NoticeKind As String
    Public Index As Integer
    Public PendingKey As String
    Public PendingAmount As Long
    Public IsLoaded As Boolean
    Public LastUpdated As DateTime
    ''' <summary>
    ''' 18 category names (indexes 0 to 17), filled in first-seen order by LoadRowsFromFile. The
    ''' first index of Labels, Codes and Notes points into this array.
    ''' </summary>
    Public Categories(17) As String
    ''' <summary>
    ''' 31 row slots per category, kept in step with Codes and Notes by index. LoadRowsFromFile
    ''' treats a slot as free while its label is empty.
    ''' </summary>
    Public Labels(17, 30) As String
    Public Codes(17, 30) As String
    Public Notes(17, 30) As String
    ''' <summary>
    ''' Four slots kept in step by index with ActiveValues, ActiveLevels and ActiveMaxLevels.
    ''' BuildSchedule clears only this array, so values in the other three arrays stay in place for
    ''' slots that no record fills.
    ''' </summary>
    Public ActiveKeys(3) As String
    Public ActiveStates(3) As Integer
    Public ActiveValues(3) As Long
    Public ActiveLevels(3) As Integer
    Public ActiveMaxLevels(3) As Integer
    Public Groups(7) As String
    Public Pair(1) As String
    Public Options(32) As String
    Public LocalEntries(3) As String
    Public Selections(3) As String
    ''' <summary>
    ''' Ten dates from BuildSchedule, each seven days after the one before.
    ''' </summary>
    Public WeekDates(9) As DateTime
    Public ChosenCategories(7) As String
    Public Flags(11) As Boolean
    Public Cells(7, 11) As String
    Public CellCounts(7, 11) As Integer
    Public CellLevels(7, 11) As Integer
    Public CellLabels(7, 11) As String
    Public CellCodes(7, 11) As String
    Public CellNotes(7, 11) As String
    Public CellDetails(7, 11, 3) As String
    Public CellDetailCounts(7, 11, 3) As Integer
    Public CellWeights(7, 11) As Double
    Public CellFlags(7, 11) As Boolean
    Public CellTitles(7, 11) As String
    Public CellSources(7, 11) As String
    Public CellTargets(7, 11) As String
    Public CellPriorities(7, 11) As Integer
    Public PageSlugs(7, 1) As String
    Public PageLinksA(7, 1) As String
    Public PageLinksB(7, 1) As String
    Public PageDates(7, 1) As DateTime
    Public PageOwnersA(7, 1) As String
    Public PageOwnersB(7, 1) As String
    Public PageLanguages(7, 3) As String
    Public PageFlagsA(7) As Boolean
    Public PageNames(1) As String
    Public PageFlagsB(3) As Boolean
    Public PageNameList(3) As String
    Public Picks(3, 1) As String
    Public PickCodes(3, 1) As String
    Public QuarterCounts(3, 1) As Integer
    Public QuarterRanks(3, 1) As Integer
    Public QuarterWeights(3) As Double
    Public QuarterDetails(3, 1, 3) As String
    Public QuarterGrid(3, 3) As Integer
    Public QuarterActive(3) As Boolean
    Public QuarterNames(3) As String
    Public QuarterLabels(3) As String
    Public QuarterSuffixes(3) As String
    Public QuarterLevels(3) As Integer
    Public HistoryNames(2) As String
    Public HistoryOwners(2) As String
    Public HistoryTokens(2) As String
    Public HistoryDates(2) As DateTime
    Public HistoryLabels(2) As String
    Public HistoryFlags(1) As String
    Public DraftKeys(3, 3) As String
    Public DraftNames(2) As String
    Public DraftFlags(2) As Boolean
    Public DraftTitles(2, 2) As String
    Public DraftUrls(2, 2) As String
    Public DraftWidths(2, 2) As Integer
    Public DraftHeights(2, 2) As Integer
    Public DraftScores(2, 2) As Double
    Public DraftTags(2, 3) As String
    Public DraftCounts(2, 3) As Integer
    Public ArchiveNames(2) As String
    Public ArchiveOwners(2) As String
    Public ArchiveFlags(2) As Boolean
    Public MirrorNames(2) As String
    Public MirrorOwners(2) As String
    Public MirrorTokens(2) As String
    Public MirrorDates(2) As DateTime
    Public MirrorLabels(2) As String
    ''' <summary>
    ''' Twenty entries (0 to 19); LoadMessageTables sets every index, as it does for the other four
    ''' message tables.
    ''' </summary>
    Public PrimaryMessages(19) As String
    Public SecondaryMessages(19) As String
    Public TertiaryMessages(19) As String
    Public QuaternaryMessages(19) As String
    Public QuinaryMessages(19) As String
    ''' <summary>
    ''' Eleven entries (0 to 10), like ShortLabels, ShortCodes, ShortTags and ShortNotes.
    ''' </summary>
    Public ShortMessages(10) As String
    Public ShortLabels(10) As String
    Public ShortCodes(10) As String
    Public ShortTags(10) As String
    Public ShortNotes(10) As String
    Public MonthNames(11) As String
    Public MonthCodes(11) As String
    Public Catalog(200) As String
    Public CatalogCodes(200) As String
    Public Choices(3) As String
    Public EvictedKeys(9) As String
    Public EvictedTicks(9) As Long
    Public EvictedCounts(9) As Integer
    Public EvictedReasons(9) As String
#End Region
#End Region
#Region "Functions"

#Region "Database"

    ''' <summary>
    ''' Tables are filled in the order Primary, Short, Secondary, ShortLabels, Tertiary, ShortCodes,
    ''' Quaternary, ShortTags, Quinary, ShortNotes. A lookup that throws stops the rest, so the
    ''' tables after it keep their earlier contents (Nothing before the first run).
    ''' </summary>
    Public Sub LoadMessageTables()
        Try

            PrimaryMessages(0) = StringDecoder.GetString(1203272081)
            PrimaryMessages(1) = StringDecoder.GetString(1203272049)
            PrimaryMessages(2) = StringDecoder.GetString(1203272412)
            PrimaryMessages(3) = StringDecoder.GetString(1203272262)
            PrimaryMessages(4) = StringDecoder.GetString(1203272210)
            PrimaryMessages(5) = StringDecoder.GetString(1203272577)
            PrimaryMessages(6) = StringDecoder.GetString(1203272527)
            PrimaryMessages(7) = StringDecoder.GetString(1203272902)
            PrimaryMessages(8) = StringDecoder.GetString(1203272845)
            PrimaryMessages(9) = StringDecoder.GetString(1203272787)
            PrimaryMessages(10) = StringDecoder.GetString(1203272732)
            PrimaryMessages(11) = StringDecoder.GetString(1203273173)
            PrimaryMessages(12) = StringDecoder.GetString(1203273139)
            PrimaryMessages(13) = StringDecoder.GetString(1203273066)
            PrimaryMessages(14) = StringDecoder.GetString(1203272992)
            PrimaryMessages(15) = StringDecoder.GetString(1203273443)
            PrimaryMessages(16) = StringDecoder.GetString(1203273403)
            PrimaryMessages(17) = StringDecoder.GetString(1203273246)
            PrimaryMessages(18) = StringDecoder.GetString(1203273708)
            PrimaryMessages(19) = StringDecoder.GetString(1203273661)

            ShortMessages(0) = StringDecoder.GetString(1203273472)
            ShortMessages(1) = StringDecoder.GetString(1203273534)
            ShortMessages(2) = StringDecoder.GetString(1203470581)
            ShortMessages(3) = StringDecoder.GetString(1203470512)
            ShortMessages(4) = StringDecoder.GetString(1203470438)
            ShortMessages(5) = StringDecoder.GetString(1203470357)
            ShortMessages(6) = StringDecoder.GetString(1203470800)
            ShortMessages(7) = StringDecoder.GetString(1203470721)
            ShortMessages(8) = StringDecoder.GetString(1203470670)
            ShortMessages(9) = StringDecoder.GetString(1203470708)
            ShortMessages(10) = StringDecoder.GetString(1203470641)

            SecondaryMessages(0) = StringDecoder.GetString(1203471075)
            SecondaryMessages(1) = StringDecoder.GetString(1203471036)
            SecondaryMessages(2) = StringDecoder.GetString(1203470968)
            SecondaryMessages(3) = StringDecoder.GetString(1203470909)
            SecondaryMessages(4) = StringDecoder.GetString(1203471359)
            SecondaryMessages(5) = StringDecoder.GetString(1203471211)
            SecondaryMessages(6) = StringDecoder.GetString(1203471567)
            SecondaryMessages(7) = StringDecoder.GetString(1203471497)
            SecondaryMessages(8) = StringDecoder.GetString(1203471434)
            SecondaryMessages(9) = StringDecoder.GetString(1203471409)
            SecondaryMessages(10) = StringDecoder.GetString(1203471748)
            SecondaryMessages(11) = StringDecoder.GetString(1203471708)
            SecondaryMessages(12) = StringDecoder.GetString(1203471645)
            SecondaryMessages(13) = StringDecoder.GetString(1203472100)
            SecondaryMessages(14) = StringDecoder.GetString(1203472063)
            SecondaryMessages(15) = StringDecoder.GetString(1203471893)
            SecondaryMessages(16) = StringDecoder.GetString(1203472338)
            SecondaryMessages(17) = StringDecoder.GetString(1203472201)
            SecondaryMessages(18) = StringDecoder.GetString(1203472138)
            SecondaryMessages(19) = StringDecoder.GetString(1203472184)

            ShortLabels(0) = StringDecoder.GetString(1203472519)
            ShortLabels(1) = StringDecoder.GetString(1203472566)
            ShortLabels(2) = StringDecoder.GetString(1203472507)
            ShortLabels(3) = StringDecoder.GetString(1203472435)
            ShortLabels(4) = StringDecoder.GetString(1203472894)
            ShortLabels(5) = StringDecoder.GetString(1203472820)
            ShortLabels(6) = StringDecoder.GetString(1203472734)
            ShortLabels(7) = StringDecoder.GetString(1203472659)
            ShortLabels(8) = StringDecoder.GetString(1203473119)
            ShortLabels(9) = StringDecoder.GetString(1203473079)
            ShortLabels(10) = StringDecoder.GetString(1203473016)

            TertiaryMessages(0) = StringDecoder.GetString(1203472950)
            TertiaryMessages(1) = StringDecoder.GetString(1203473385)
            TertiaryMessages(2) = StringDecoder.GetString(1203473335)
            TertiaryMessages(3) = StringDecoder.GetString(1203473173)
            TertiaryMessages(4) = StringDecoder.GetString(1203473650)
            TertiaryMessages(5) = StringDecoder.GetString(1203473526)
            TertiaryMessages(6) = StringDecoder.GetString(1203473886)
            TertiaryMessages(7) = StringDecoder.GetString(1203473731)
            TertiaryMessages(8) = StringDecoder.GetString(1203473671)
            TertiaryMessages(9) = StringDecoder.GetString(1203474166)
            TertiaryMessages(10) = StringDecoder.GetString(1203473998)
            TertiaryMessages(11) = StringDecoder.GetString(1203473946)
            TertiaryMessages(12) = StringDecoder.GetString(1203474317)
            TertiaryMessages(13) = StringDecoder.GetString(1203474268)
            TertiaryMessages(14) = StringDecoder.GetString(1203474207)
            TertiaryMessages(15) = StringDecoder.GetString(1203474670)
            TertiaryMessages(16) = StringDecoder.GetString(1203474615)
            TertiaryMessages(17) = StringDecoder.GetString(1203474435)
            TertiaryMessages(18) = StringDecoder.GetString(1203474485)
            TertiaryMessages(19) = StringDecoder.GetString(1203474928)

            ShortCodes(0) = StringDecoder.GetString(1203474756)
            ShortCodes(1) = StringDecoder.GetString(1203474779)
            ShortCodes(2) = StringDecoder.GetString(1203474710)
            ShortCodes(3) = StringDecoder.GetString(1203475142)
            ShortCodes(4) = StringDecoder.GetString(1203475193)
            ShortCodes(5) = StringDecoder.GetString(1203475039)
            ShortCodes(6) = StringDecoder.GetString(1203474958)
            ShortCodes(7) = StringDecoder.GetString(1203475396)
            ShortCodes(8) = StringDecoder.GetString(1203475332)
            ShortCodes(9) = StringDecoder.GetString(1203475389)
            ShortCodes(10) = StringDecoder.GetString(1203475317)

            QuaternaryMessages(0) = StringDecoder.GetString(1203475245)
            QuaternaryMessages(1) = StringDecoder.GetString(1203475584)
            QuaternaryMessages(2) = StringDecoder.GetString(1203475522)
            QuaternaryMessages(3) = StringDecoder.GetString(1203475576)
            QuaternaryMessages(4) = StringDecoder.GetString(1203475518)
            QuaternaryMessages(5) = StringDecoder.GetString(1203475869)
            QuaternaryMessages(6) = StringDecoder.GetString(1203475808)
            QuaternaryMessages(7) = StringDecoder.GetString(1203476168)
            QuaternaryMessages(8) = StringDecoder.GetString(1203476134)
            QuaternaryMessages(9) = StringDecoder.GetString(1203476048)
            QuaternaryMessages(10) = StringDecoder.GetString(1203476004)
            QuaternaryMessages(11) = StringDecoder.GetString(1203476358)
            QuaternaryMessages(12) = StringDecoder.GetString(1203476292)
            QuaternaryMessages(13) = StringDecoder.GetString(1203476234)
            QuaternaryMessages(14) = StringDecoder.GetString(1203476726)
            QuaternaryMessages(15) = StringDecoder.GetString(1203476670)
            QuaternaryMessages(16) = StringDecoder.GetString(1203476481)
            QuaternaryMessages(17) = StringDecoder.GetString(1203476536)
            QuaternaryMessages(18) = StringDecoder.GetString(1203476870)
            QuaternaryMessages(19) = StringDecoder.GetString(1203476812)

            ShortTags(0) = StringDecoder.GetString(1203476766)
            ShortTags(1) = StringDecoder.GetString(1203477206)
            ShortTags(2) = StringDecoder.GetString(1203477130)
            ShortTags(3) = StringDecoder.GetString(1203477056)
            ShortTags(4) = StringDecoder.GetString(1203477110)
            ShortTags(5) = StringDecoder.GetString(1203477040)
            ShortTags(6) = StringDecoder.GetString(1203477469)
            ShortTags(7) = StringDecoder.GetString(1203477407)
            ShortTags(8) = StringDecoder.GetString(1203477323)
            ShortTags(9) = StringDecoder.GetString(1203477253)
            ShortTags(10) = StringDecoder.GetString(1203477718)

            QuinaryMessages(0) = StringDecoder.GetString(1203477657)
            QuinaryMessages(1) = StringDecoder.GetString(1203477593)
            QuinaryMessages(2) = StringDecoder.GetString(1203477562)
            QuinaryMessages(3) = StringDecoder.GetString(1203478011)
            QuinaryMessages(4) = StringDecoder.GetString(1203477869)
            QuinaryMessages(5) = StringDecoder.GetString(1203477810)
            QuinaryMessages(6) = StringDecoder.GetString(1203478165)
            QuinaryMessages(7) = StringDecoder.GetString(1203478130)
            QuinaryMessages(8) = StringDecoder.GetString(1203478473)
            QuinaryMessages(9) = StringDecoder.GetString(1203478437)
            QuinaryMessages(10) = StringDecoder.GetString(1203478372)
            QuinaryMessages(11) = StringDecoder.GetString(1203478329)
            QuinaryMessages(12) = StringDecoder.GetString(1203478667)
            QuinaryMessages(13) = StringDecoder.GetString(1203478629)
            QuinaryMessages(14) = StringDecoder.GetString(1203478980)
            QuinaryMessages(15) = StringDecoder.GetString(1203479023)
            QuinaryMessages(16) = StringDecoder.GetString(1203478949)
            QuinaryMessages(17) = StringDecoder.GetString(1203478888)
            QuinaryMessages(18) = StringDecoder.GetString(1203479233)
            QuinaryMessages(19) = StringDecoder.GetString(1203479204)

            ShortNotes(0) = StringDecoder.GetString(1203479167)
            ShortNotes(1) = StringDecoder.GetString(1203479101)
            ShortNotes(2) = StringDecoder.GetString(1203479523)
            ShortNotes(3) = StringDecoder.GetString(1203479455)
            ShortNotes(4) = StringDecoder.GetString(1203479388)
            ShortNotes(5) = StringDecoder.GetString(1203479322)
            ShortNotes(6) = StringDecoder.GetString(1203479775)
            ShortNotes(7) = StringDecoder.GetString(1203479707)
            ShortNotes(8) = StringDecoder.GetString(1203479633)
            ShortNotes(9) = StringDecoder.GetString(1203479561)
            ShortNotes(10) = StringDecoder.GetString(1203480001)
        Catch ex As Exception
            ' Builds one log line from two decoded separators, the message and the full exception
            ' text. The exception is then swallowed, so callers cannot tell that loading stopped.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Adds to Categories, Labels, Codes and Notes without clearing them first. Calling it twice
    ''' therefore appends the file's rows again, into the free slots.
    ''' </summary>
    Public Sub LoadRowsFromFile()
        Dim i, j As Integer

        Dim TextLine As String
        Dim parts() As String = Nothing

        ' Sets the thread's culture (with user overrides allowed) before reading. The setting
        ' stays on the calling thread after this method returns.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        i = 0
        j = 0
        Try
            ' The file name is added to the application base directory. If the file is missing or
            ' cannot be opened, the constructor throws, the Catch logs the error, and no rows are
            ' loaded.
            Using objReader As New IO.StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203480047))
                Do
                    ' ReadLine returns Nothing at end of file. That ends the loop at the Loop
                    ' Until test.
                    TextLine = objReader.ReadLine()
                    If Not TextLine Is Nothing Then
                        parts = Nothing
                        ' Each line must split into at least seven "~" fields, because indexes 0,
                        ' 2, 4 and 6 are read. A shorter line is skipped and reading goes on with
                        ' the next line.
                        parts = TextLine.Split("~"c)
                        If parts.Length < 7 Then Continue Do
                        ' The loop looks for the category named by parts(0). An initial Nothing
                        ' element counts as empty, because VB string comparison treats Nothing
                        ' like "". A matching category takes the row in its first free slot. A row
                        ' arriving when all 31 slots are full is dropped without notice.
                        For i = 0 To 17
                            If Categories(i) <> String.Empty Then
                                ' Exit For after a match keeps the row from also being added as a
                                ' new category further on.
                                If Categories(i) = parts(0) Then
                                    For j = 0 To 30
                                        If Labels(i, j) = String.Empty Then
                                            Labels(i, j) = parts(4)
                                            Codes(i, j) = parts(2)
                                            Notes(i, j) = parts(6)
                                            Exit For
                                        End If
                                    Next
                                    Exit For
                                End If
                            Else
                                ' A new category is only made when the scan reaches index 17 and
                                ' that slot is empty. Because categories fill from index 0 upward,
                                ' every earlier name has been checked by then. Once all 18 are in
                                ' use, rows with an unknown first field are dropped. Example: the
                                ' first line "A~x~c~y~L~z~n" puts "A" in Categories(0) with
                                ' Codes(0,0)="c", Labels(0,0)="L", Notes(0,0)="n". A second "A"
                                ' line then lands in slot 1.
                                If i = 17 Then
                                    For j = 0 To 17
                                        If Categories(j) = String.Empty Then
                                            Categories(j) = parts(0)
                                            Codes(j, 0) = parts(2)
                                            Labels(j, 0) = parts(4)
                                            Notes(j, 0) = parts(6)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                Loop Until TextLine Is Nothing
                ' End Using disposes the reader again. StreamReader accepts a repeated Dispose.
                objReader.Dispose()
            End Using
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
            j = Nothing
            parts = Nothing
        End Try

    End Sub

    Public Sub BuildSchedule()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim targetMonth, targetYear As String
        Dim i As Integer = 0
        Dim j As Integer = 0
        targetMonth = String.Empty
        targetYear = String.Empty

        Try

            Label = StringDecoder.GetString(1203479947)
            ' The year is added to a decoded day-and-month text. If the text does not parse, CDate
            ' throws, the Catch logs it, and everything below is skipped, including clearing
            ' ActiveKeys.
            BaseDate = CDate(StringDecoder.GetString(1203479962) & RecordStore.Now2.Year)
            EndDate = BaseDate.AddDays(56)
            Status = StringDecoder.GetString(1203479983)
            FilePath = AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203479878)

            ' Clearing the four keys lets both record loops fill the slots from index 0.
            ActiveKeys(0) = String.Empty
            ActiveKeys(1) = String.Empty
            ActiveKeys(2) = String.Empty
            ActiveKeys(3) = String.Empty

            ' The upper bound is inclusive, so EntryNames and its parallel arrays need at least
            ' EntryCount + 1 elements.
            For i = 0 To RecordStore.EntryCount
                If RecordStore.EntryNames(i) <> String.Empty Then
                    ' If ItemDescriptions(0) matches any of four decoded values, the target month
                    ' and year become fixed decoded values. Otherwise they come from the
                    ' description and RecordStore.CurrentYear. VB's Or does not short-circuit, so
                    ' all four lookups run on every pass, even though the result does not change
                    ' inside the loop.
                    If BatchProcessor.ItemDescriptions(0) = StringDecoder.GetString(1203348678) Or BatchProcessor.ItemDescriptions(0) = StringDecoder.GetString(1203348696) Or BatchProcessor.ItemDescriptions(0) = StringDecoder.GetString(1203348692) Or BatchProcessor.ItemDescriptions(0) = StringDecoder.GetString(1203348719) Then
                        targetMonth = StringDecoder.GetString(1203315552)
                        targetYear = StringDecoder.GetString(1203340685)
                    Else
                        targetMonth = BatchProcessor.ItemDescriptions(0)
                        targetYear = RecordStore.CurrentYear
                    End If

                    ' An entry of the first kind for the target month and year takes the first
                    ' free active slot, keyed by name, a decoded separator and details. A fifth
                    ' match finds no free slot and is dropped. The max level starts equal to the
                    ' level.
                    If RecordStore.EntryKinds(i) = StringDecoder.GetString(1203299256) And RecordStore.EntryYears(i) = targetYear And RecordStore.EntryMonths(i) = targetMonth Then
                        For j = 0 To 3
                            If ActiveKeys(j) = String.Empty Then
                                ActiveKeys(j) = RecordStore.EntryNames(i) & StringDecoder.GetString(1203339491) & RecordStore.EntryDetails(i)
                                ActiveValues(j) = RecordStore.EntryAmounts(i)
                                ActiveLevels(j) = RecordStore.EntryLevels(i)
                                ActiveMaxLevels(j) = RecordStore.EntryLevels(i)
                                Exit For
                            End If
                        Next
                    Else
                        ' Unlike the test above, this one compares against the raw description and
                        ' CurrentYear rather than the chosen target. With one of the four special
                        ' descriptions, the two tests can therefore look at different months.
                        If RecordStore.EntryKinds(i) = StringDecoder.GetString(1203299253) And RecordStore.EntryYears(i) = RecordStore.CurrentYear And RecordStore.EntryMonths(i) = BatchProcessor.ItemDescriptions(0) Then
                            CurrentPageId = RecordStore.EntryNames(i) & StringDecoder.GetString(1203339491) & RecordStore.EntryDetails(i)
                        End If
                    End If
                End If
            Next
            ' The fixed bound of 250 needs ItemNames and its parallel arrays to have at least 251
            ' elements. Items only get active slots that entries left free, so entries come first.
            For i = 0 To 250
                If RecordStore.ItemNames(i) <> String.Empty Then
                    If BatchProcessor.ItemDescriptions(0) = StringDecoder.GetString(1203348678) Or BatchProcessor.ItemDescriptions(0) = StringDecoder.GetString(1203348696) Or BatchProcessor.ItemDescriptions(0) = StringDecoder.GetString(1203348692) Or BatchProcessor.ItemDescriptions(0) = StringDecoder.GetString(1203348719) Then
                        targetMonth = StringDecoder.GetString(1203315552)
                        targetYear = StringDecoder.GetString(1203340685)
                    Else
                        targetMonth = BatchProcessor.ItemDescriptions(0)
                        targetYear = RecordStore.CurrentYear
                    End If

                    ' An item's key is its name alone, without the separator and details that
                    ' entry keys have.
                    If RecordStore.ItemKinds(i) = StringDecoder.GetString(1203299256) And RecordStore.ItemYears(i) = targetYear And RecordStore.ItemMonths(i) = targetMonth Then
                        For j = 0 To 3
                            If ActiveKeys(j) = String.Empty Then
                                ActiveKeys(j) = RecordStore.ItemNames(i)
                                ActiveValues(j) = RecordStore.ItemAmounts(i)
                                ActiveLevels(j) = RecordStore.ItemLevels(i)
                                ActiveMaxLevels(j) = RecordStore.ItemLevels(i)
                                Exit For
                            End If
                        Next
                    Else
                        ' This item test uses the chosen target month and year. Each later match
                        ' overwrites all four current-page fields, so the last matching item wins.
                        If RecordStore.ItemKinds(i) = StringDecoder.GetString(1203299253) And RecordStore.ItemYears(i) = targetYear And RecordStore.ItemMonths(i) = targetMonth Then
                            CurrentPageId = RecordStore.ItemNames(i)
                            CurrentPageTicks = RecordStore.ItemAmounts(i)
                            CurrentPageRetries = RecordStore.ItemLevels(i)
                            PrimaryRank = RecordStore.ItemLevels(i)
                        End If
                    End If
                End If
            Next

            Dim auxDate As DateTime
            ' StartDate's day is moved into the current year once (29 February becomes 28
            ' February in a common year), and the search then steps on from there, so stepping
            ' past 31 December moves on to the next year.
            auxDate = StartDate.AddYears(RecordStore.Now2.Year - StartDate.Year)
            Dim change As Boolean = False
            Do While change = False
                ' The day is advanced before the test, so the shifted StartDate itself never
                ' qualifies. The first later day whose formatted text matches the decoded value
                ' becomes WeekDates(0). If no day ever matches, AddDays finally passes
                ' DateTime.MaxValue and throws into the Catch.
                auxDate = auxDate.AddDays(1)
                If auxDate.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203334136) Then
                    WeekDates(0) = auxDate
                    change = True
                End If
            Loop
            ' After the loop, WeekDates(i) = WeekDates(0) + 7·i for i = 1..7, and auxDate equals
            ' WeekDates(7).
            For i = 1 To 7
                WeekDates(i) = auxDate.AddDays(7)
                auxDate = auxDate.AddDays(7)
            Next
            ' Two more steps extend the series to ten dates. Example: WeekDates(0) = 3 March gives
            ' WeekDates(8) = 28 April and WeekDates(9) = 5 May, 63 days after the start.
            WeekDates(8) = auxDate.AddDays(7)
            auxDate = auxDate.AddDays(7)
            WeekDates(9) = auxDate.AddDays(7)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Locals are reset here only; module fields keep whatever was set before any
            ' exception.
            i = Nothing
            j = Nothing
            targetMonth = Nothing
            targetYear = Nothing
        End Try
    End Sub

#End Region

#End Region

End Module
