' Runs one simulated round for up to four teams named in PageNameList. First it pools every
' labelled entry from the category tables. Each unflagged team is scored for two periods with
' CalculateRiskScore and gets a rank and four message lines per period. Those totals become
' weights, which are sorted to pick two teams to face off. Each of the two draws a different
' pooled entry and is rescored against that entry's category. The pair then contest each active
' key: a matching company decides outright, otherwise the score comparison does, reversed when a
' random roll comes up 2. The team with fewer wins is set in PageFlagsB, and up to three unflagged
' teams go into DraftNames. All results pass through arrays declared outside this method, which
' must be filled before the call, and progress lines are built and handed to ApplyCulture along
' the way.
Option Explicit On
Imports System.Threading
Imports System.Globalization


Partial Module RecordBuilder


    ''' <summary>
    ''' Record layouts are fixed. Options records are split on '^' and read up to field 308, and
    ''' LocalEntries records up to field 290, so a shorter record throws IndexOutOfRangeException. A
    ''' field read with CInt or CDate that cannot be converted throws InvalidCastException. Nothing
    ''' here catches either, so a bad record stops the round partway, leaving some shared arrays
    ''' updated and others not.
    ''' </summary>
    Public Sub RunSimulation()

        ' CInt and CDate on strings convert using the current thread culture, so this culture
        ' governs how the numeric and date fields of every record are read below. Passing True
        ' lets user overrides for that culture apply. The setting stays on the thread after the
        ' method returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim j As Integer = 0
        Dim k As Integer = 0

        ' ManagerName and periodTotals are paired by index and sorted together. Only slots 0 to 3
        ' are ever filled, one per named team.
        Dim ManagerName(11) As String
        Dim periodTotals(11) As Integer

        Dim q As Integer = 0
        Dim r As Integer = 0

        Dim TempName As String = String.Empty

        Dim Counter As Integer = 0

        ' Percent shares for the four sorted positions, used by GiveFinalScore.
        Dim rankPercents As Double()
        ReDim rankPercents(11)
        Dim roll As Integer = 0

        Dim FinalScore As Double = 0.0

        Dim TotalPercent As Double = 0.0

        Dim entryFields As String() = Nothing

        ' SortedManagers and SortedWorks hold each named team with its final weight. Sorting keys
        ' SortedWorks and carries SortedManagers along.
        Dim SortedManagers(11) As String
        Dim SortedWorks(11) As Double

        Dim matchFound As Boolean = False
        ' Works is indexed by the Options position (0 to 32) and, in the LocalEntries pass, by
        ' positions 0 to 3, so the two passes overwrite each other's early slots. Each value is
        ' only read within the iteration that wrote it.
        Dim Works(32) As Integer
        ' This single comparer instance orders both the periodTotals sort and the SortedWorks
        ' sort.
        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer()


        ' WorstManager and BestManager are the last and second-last filled slots of
        ' SortedManagers. ManagerAsBest and ManagerAsWorst are the same two names after a random
        ' swap of roles.
        Dim WorstManager As String = String.Empty
        Dim BestManager As String = String.Empty
        Dim ManagerAsBest As String = String.Empty
        Dim ManagerAsWorst As String = String.Empty


        ' Four parallel 401-slot arrays form the entry pool. Slot i of ManagersCount, Managers,
        ' ManagerCountCounter and MaxCountCounter holds the label, code, note and category of the
        ' same pooled entry.
        Dim ManagersCount As String()
        ReDim ManagersCount(400)


        Dim ManagerCountCounter As String()
        ReDim ManagerCountCounter(400)


        Dim MaxCountCounter As String()
        ReDim MaxCountCounter(400)


        Dim Managers As String()
        ReDim Managers(400)

        ' Number of entries stored in the pool. PutManagers fills slots from 0 upward without
        ' gaps, so valid indexes run from 0 to MaxCount - 1.
        Dim MaxCount As Integer = 0

        ' ProjectsOnTime and Competition are the pool indexes drawn for ManagerAsBest and
        ' ManagerAsWorst respectively.
        Dim ProjectsOnTime As Integer = 0
        Dim Competition As Integer = 0

        ' CompetitionIndex(j) records who took active key j: 0 means undecided, 1 means
        ' ManagerAsBest and 2 means ManagerAsWorst.
        Dim CompetitionIndex As Integer()
        ReDim CompetitionIndex(3)

        Dim SumWork As Integer = 0
        Dim roleDraw As Integer = 0

        ' bestWins counts categories credited to ManagerAsBest, worstWins those credited to ManagerAsWorst.
        Dim bestWins As Integer = 0
        Dim worstWins As Integer = 0

        ' TempManager keeps the WorstManager chosen before the role swap. A tied contest flags
        ' this team whichever role it ended up playing.
        Dim TempManager As String = String.Empty


        ' Company values compared with Selections when the contest is decided. They come from
        ' field 308 for Options records and from a fixed decoded string for LocalEntries records.
        Dim bestCompany As String = String.Empty
        Dim worstCompany As String = String.Empty


#Region "DebugProjects"
        ' These calls only pass decoded strings, plus the two PageNames, to ApplyCulture before
        ' any scoring starts. They read and change no other state in this method.
        ApplyCulture(StringDecoder.GetString(1203480222))
        ApplyCulture(StringDecoder.GetString(1203480222))
        ApplyCulture(StringDecoder.GetString(1203480638))
        ApplyCulture(StringDecoder.GetString(1203480222))
        ApplyCulture(StringDecoder.GetString(1203480222))
        ApplyCulture(StringDecoder.GetString(1203480967) & PageNames(0) & StringDecoder.GetString(1203480986) & PageNames(1) & StringDecoder.GetString(1203481008))
#End Region

#Region "PutManagers"
        ' Walks 18 categories by 31 label positions and copies every non-empty label, with its
        ' code, note and category name, into the next free pool slot. A category whose name is
        ' empty is skipped entirely, even if it has labels.
        For j = 0 To 17
            If Categories(j) <> String.Empty Then
                For k = 0 To 30
                    If Labels(j, k) <> String.Empty Then
                        ' Freshly ReDim'd slots hold Nothing, and VB's string = treats Nothing as
                        ' equal to String.Empty, so they count as free. Each stored label is
                        ' non-empty, so the slot is taken from then on. Once all 401 slots are
                        ' full, further labels find no free slot and are skipped without raising
                        ' MaxCount.
                        For slot As Integer = 0 To 400
                            If ManagersCount(slot) = String.Empty Then
                                ManagersCount(slot) = Labels(j, k)
                                Managers(slot) = Codes(j, k)
                                ManagerCountCounter(slot) = Notes(j, k)
                                MaxCountCounter(slot) = Categories(j)
                                MaxCount = MaxCount + 1
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        Next
#End Region

#Region "FindWorks"
        ' The period loop is outermost, so each team is scored for period 0 and then, on the
        ' second pass, for period 1. A team flagged in PageFlagsB is skipped, and its
        ' QuarterCounts, QuarterRanks and QuarterDetails keep whatever they held before this call.
        For period As Integer = 0 To 1
            For j = 0 To 3
                If PageNameList(j) <> String.Empty And Not PageFlagsB(j) Then
                    matchFound = False
                    ' The loop has no Exit For, so if several Options records match the same team,
                    ' each one is scored in turn and the last one's values are kept.
                    For k = 0 To 32
                        If Options(k) <> String.Empty Then
                            entryFields = Nothing
                            entryFields = Options(k).Split("^"c)
                            ' A team is identified in Options by fields 0 and 2 joined by a
                            ' decoded string. LocalEntries below match on field 0 alone.
                            If PageNameList(j) = entryFields(0) & StringDecoder.GetString(1203339491) & entryFields(2) Then
                                matchFound = True
                                ' Both periods use the same record fields and differ only in the
                                ' first argument, PageNames(period). So QuarterCounts(j, 0) and
                                ' QuarterCounts(j, 1) can differ only through that name and
                                ' whatever CalculateRiskScore does with it.
                                QuarterCounts(j, period) = CalculateRiskScore(PageNames(period), CInt(entryFields(26)), CInt(entryFields(30)), CInt(entryFields(38)), CInt(entryFields(34)), CDate(entryFields(4)), StringDecoder.GetString(1203341508))
                                ' Maps the score to a random rank band. For example, a score of 60
                                ' falls in 51 to 70 and draws RandomBetween(45, 60). A score below
                                ' 0 or above 1000 matches no band and leaves QuarterRanks(j,
                                ' period) at its previous value.
                                If QuarterCounts(j, period) >= 0 And QuarterCounts(j, period) <= 50 Then
                                    QuarterRanks(j, period) = ScoreHelpers.RandomBetween(20, 40)
                                ElseIf QuarterCounts(j, period) >= 51 And QuarterCounts(j, period) <= 70 Then
                                    QuarterRanks(j, period) = ScoreHelpers.RandomBetween(45, 60)
                                ElseIf QuarterCounts(j, period) >= 71 And QuarterCounts(j, period) <= 85 Then
                                    QuarterRanks(j, period) = ScoreHelpers.RandomBetween(65, 80)
                                ElseIf QuarterCounts(j, period) >= 86 And QuarterCounts(j, period) <= 1000 Then
                                    QuarterRanks(j, period) = ScoreHelpers.RandomBetween(90, 100)
                                End If

                                ' A value above 80 in field 28 raises the rank by RandomBetween(1,
                                ' 8), capped at 100. For example, 97 + 6 is stored as 100.
                                If CInt(entryFields(28)) > 80 Then
                                    QuarterRanks(j, period) = QuarterRanks(j, period) + ScoreHelpers.RandomBetween(1, 8)
                                    If QuarterRanks(j, period) > 100 Then
                                        QuarterRanks(j, period) = 100
                                    End If
                                End If

                                ' Picks one message per selection slot from a tier set by the
                                ' score. Slots whose Selections value equals the team's field 308
                                ' get the next better list. For example, a score of 40 gives
                                ' TertiaryMessages to matching slots and QuaternaryMessages to the
                                ' others.
                                If QuarterCounts(j, period) >= 0 And QuarterCounts(j, period) <= 35 Then

                                    ' Each of the four Selections entries is tested separately
                                    ' against the same company field. Any mix of the two tiers can
                                    ' therefore appear among a team's four messages.
                                    If Selections(0) = entryFields(308) Then
                                        QuarterDetails(j, period, 0) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 0) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(1) = entryFields(308) Then
                                        QuarterDetails(j, period, 1) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 1) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(2) = entryFields(308) Then
                                        QuarterDetails(j, period, 2) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 2) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(3) = entryFields(308) Then
                                        QuarterDetails(j, period, 3) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 3) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                ElseIf QuarterCounts(j, period) >= 36 And QuarterCounts(j, period) <= 50 Then

                                    If Selections(0) = entryFields(308) Then
                                        QuarterDetails(j, period, 0) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 0) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(1) = entryFields(308) Then
                                        QuarterDetails(j, period, 1) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 1) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(2) = entryFields(308) Then
                                        QuarterDetails(j, period, 2) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 2) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(3) = entryFields(308) Then
                                        QuarterDetails(j, period, 3) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 3) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                ElseIf QuarterCounts(j, period) >= 51 And QuarterCounts(j, period) <= 75 Then

                                    If Selections(0) = entryFields(308) Then
                                        QuarterDetails(j, period, 0) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 0) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(1) = entryFields(308) Then
                                        QuarterDetails(j, period, 1) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 1) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(2) = entryFields(308) Then
                                        QuarterDetails(j, period, 2) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 2) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(3) = entryFields(308) Then
                                        QuarterDetails(j, period, 3) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 3) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                ElseIf QuarterCounts(j, period) >= 76 And QuarterCounts(j, period) <= 90 Then

                                    If Selections(0) = entryFields(308) Then
                                        QuarterDetails(j, period, 0) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 0) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(1) = entryFields(308) Then
                                        QuarterDetails(j, period, 1) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 1) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(2) = entryFields(308) Then
                                        QuarterDetails(j, period, 2) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 2) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                    If Selections(3) = entryFields(308) Then
                                        QuarterDetails(j, period, 3) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    Else
                                        QuarterDetails(j, period, 3) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    End If

                                ElseIf QuarterCounts(j, period) >= 91 And QuarterCounts(j, period) <= 1000 Then



                                    ' Above 90 every slot gets PrimaryMessages whether or not its
                                    ' selection matches, since no better tier exists. Scores
                                    ' outside 0 to 1000 leave all four details unchanged.
                                    QuarterDetails(j, period, 0) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    QuarterDetails(j, period, 1) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    QuarterDetails(j, period, 2) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                    QuarterDetails(j, period, 3) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))

                                End If


                            End If
                        End If
                    Next

                    ' Only a team with no Options match falls back to LocalEntries. A team present
                    ' in both uses the Options record alone.
                    If Not matchFound Then
                        matchFound = False

                        For k = 0 To 3
                            If LocalEntries(k) <> String.Empty Then
                                entryFields = Nothing
                                entryFields = LocalEntries(k).Split("^"c)
                                ' As with Options, this loop has no Exit For. Every LocalEntries
                                ' record with this name is scored, and the last one's values
                                ' remain.
                                If PageNameList(j) = entryFields(0) Then
                                    matchFound = True
                                    ' LocalEntries records keep the same values four positions
                                    ' earlier than Options records: fields 22, 26, 34 and 30
                                    ' instead of 26, 30, 38 and 34. They have no date field, so
                                    ' Date.MinValue is passed, together with a different decoded
                                    ' final argument.
                                    QuarterCounts(j, period) = CalculateRiskScore(PageNames(period), CInt(entryFields(22)), CInt(entryFields(26)), CInt(entryFields(34)), CInt(entryFields(30)), Date.MinValue, StringDecoder.GetString(1203341519))
                                    If QuarterCounts(j, period) >= 0 And QuarterCounts(j, period) <= 50 Then
                                        QuarterRanks(j, period) = ScoreHelpers.RandomBetween(20, 40)
                                    ElseIf QuarterCounts(j, period) >= 51 And QuarterCounts(j, period) <= 70 Then
                                        QuarterRanks(j, period) = ScoreHelpers.RandomBetween(45, 60)
                                    ElseIf QuarterCounts(j, period) >= 71 And QuarterCounts(j, period) <= 85 Then
                                        QuarterRanks(j, period) = ScoreHelpers.RandomBetween(65, 80)
                                    ElseIf QuarterCounts(j, period) >= 86 And QuarterCounts(j, period) <= 1000 Then
                                        QuarterRanks(j, period) = ScoreHelpers.RandomBetween(90, 100)
                                    End If


                                    ' Field 24 plays the role that field 28 plays for Options
                                    ' records: above 80 it adds RandomBetween(1, 8) to the rank,
                                    ' capped at 100.
                                    If CInt(entryFields(24)) > 80 Then
                                        QuarterRanks(j, period) = QuarterRanks(j, period) + ScoreHelpers.RandomBetween(1, 8)
                                        If QuarterRanks(j, period) > 100 Then
                                            QuarterRanks(j, period) = 100
                                        End If
                                    End If

                                    ' Same score-to-tier table as the Options branch, except the
                                    ' company is read from field 290.
                                    If QuarterCounts(j, period) >= 0 And QuarterCounts(j, period) <= 35 Then
                                        If Selections(0) = entryFields(290) Then
                                            QuarterDetails(j, period, 0) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 0) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(1) = entryFields(290) Then
                                            QuarterDetails(j, period, 1) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 1) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(2) = entryFields(290) Then
                                            QuarterDetails(j, period, 2) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 2) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(3) = entryFields(290) Then
                                            QuarterDetails(j, period, 3) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 3) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If


                                    ElseIf QuarterCounts(j, period) >= 36 And QuarterCounts(j, period) <= 50 Then

                                        If Selections(0) = entryFields(290) Then
                                            QuarterDetails(j, period, 0) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 0) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(1) = entryFields(290) Then
                                            QuarterDetails(j, period, 1) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 1) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(2) = entryFields(290) Then
                                            QuarterDetails(j, period, 2) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 2) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(3) = entryFields(290) Then
                                            QuarterDetails(j, period, 3) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 3) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If


                                    ElseIf QuarterCounts(j, period) >= 51 And QuarterCounts(j, period) <= 75 Then
                                        If Selections(0) = entryFields(290) Then
                                            QuarterDetails(j, period, 0) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 0) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(1) = entryFields(290) Then
                                            QuarterDetails(j, period, 1) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 1) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(2) = entryFields(290) Then
                                            QuarterDetails(j, period, 2) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 2) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(3) = entryFields(290) Then
                                            QuarterDetails(j, period, 3) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 3) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                    ElseIf QuarterCounts(j, period) >= 76 And QuarterCounts(j, period) <= 90 Then

                                        If Selections(0) = entryFields(290) Then
                                            QuarterDetails(j, period, 0) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 0) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(1) = entryFields(290) Then
                                            QuarterDetails(j, period, 1) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 1) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(2) = entryFields(290) Then
                                            QuarterDetails(j, period, 2) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 2) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                        If Selections(3) = entryFields(290) Then
                                            QuarterDetails(j, period, 3) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        Else
                                            QuarterDetails(j, period, 3) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        End If

                                    ElseIf QuarterCounts(j, period) >= 91 And QuarterCounts(j, period) <= 1000 Then

                                        QuarterDetails(j, period, 0) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        QuarterDetails(j, period, 1) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        QuarterDetails(j, period, 2) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))
                                        QuarterDetails(j, period, 3) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 19))

                                    End If

                                    matchFound = False

                                End If
                            End If

                        Next

                    End If
                End If
            Next
        Next
#End Region

        ' Clears the split record left over from FindWorks before the bonus pass reuses the
        ' variable.
        entryFields = Nothing

#Region "Competitive"
        ' This bonus is applied after QuarterRanks and QuarterDetails were drawn, so it raises
        ' QuarterCounts and the later periodTotals total without changing the rank or messages. Each period
        ' is capped at 100, e.g. 97 + 5 gives 100.
        For j = 0 To 3
            If PageNameList(j) <> String.Empty Then
                For k = 0 To 32
                    If Options(k) <> String.Empty Then
                        ' A team can earn the bonus once from each matching Options record and
                        ' once more from a matching LocalEntries record below. For example, 92 + 5
                        ' + 5 is capped at 100.
                        entryFields = Options(k).Split("^"c)

                        If entryFields(0) & StringDecoder.GetString(1203339491) & entryFields(2) = PageNameList(j) Then
                            If Not PageFlagsB(j) Then
                                ' This is the same field 28 that gave the rank bonus, but here the
                                ' threshold is 85, and the bonus lands only when the roll equals
                                ' 2.
                                Works(k) = CInt(entryFields(28))

                                If Works(k) >= 85 And Works(k) <= 1000 Then
                                    roll = ScoreHelpers.RandomBetween(1, 3)
                                    If roll = 2 Then
                                        ' The qualifying value is appended to a decoded string and
                                        ' passed to ApplyCulture before both periods are raised.
                                        ApplyCulture(StringDecoder.GetString(1203480119) & Works(k))
                                        QuarterCounts(j, 0) = QuarterCounts(j, 0) + 5
                                        QuarterCounts(j, 1) = QuarterCounts(j, 1) + 5
                                        If QuarterCounts(j, 0) > 100 Then
                                            QuarterCounts(j, 0) = 100
                                        End If
                                        If QuarterCounts(j, 1) > 100 Then
                                            QuarterCounts(j, 1) = 100
                                        End If
                                    End If
                                End If


                            End If


                        End If
                    End If

                Next

                For k = 0 To 3
                    If LocalEntries(k) <> String.Empty Then
                        entryFields = LocalEntries(k).Split("^"c)
                        ' The empty check on field 0 keeps a blank PageNameList entry from
                        ' matching a record without a name, although the outer test already
                        ' requires a non-empty team name.
                        If entryFields(0) <> String.Empty And entryFields(0) = PageNameList(j) Then
                            If Not PageFlagsB(j) Then
                                entryFields = LocalEntries(k).Split("^"c)
                                Works(k) = CInt(entryFields(24))

                                If Works(k) >= 85 And Works(k) <= 1000 Then
                                    roll = ScoreHelpers.RandomBetween(1, 3)
                                    If roll = 2 Then
                                        ApplyCulture(StringDecoder.GetString(1203480119) & Works(k))
                                        QuarterCounts(j, 0) = QuarterCounts(j, 0) + 5
                                        QuarterCounts(j, 1) = QuarterCounts(j, 1) + 5
                                        If QuarterCounts(j, 0) > 100 Then
                                            QuarterCounts(j, 0) = 100
                                        End If
                                        If QuarterCounts(j, 1) > 100 Then
                                            QuarterCounts(j, 1) = 100
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    End If

                Next

                ' Sends each named team's two period scores and four details per period to
                ' ApplyCulture, after the bonus has been added. Teams flagged in PageFlagsB are
                ' reported too, with values left from before this call.
                ApplyCulture(StringDecoder.GetString(1203360547) + PageNameList(j))
                ApplyCulture(StringDecoder.GetString(1203480901))
                ApplyCulture(StringDecoder.GetString(1203480522) & QuarterCounts(j, 0) & StringDecoder.GetString(1203282612))
                ApplyCulture(StringDecoder.GetString(1203480551) & QuarterDetails(j, 0, 0))
                ApplyCulture(StringDecoder.GetString(1203480572) & QuarterDetails(j, 0, 1))
                ApplyCulture(StringDecoder.GetString(1203480457) & QuarterDetails(j, 0, 2))
                ApplyCulture(StringDecoder.GetString(1203480486) & QuarterDetails(j, 0, 3))
                ApplyCulture(StringDecoder.GetString(1203480924))
                ApplyCulture(StringDecoder.GetString(1203480522) & QuarterCounts(j, 1) & StringDecoder.GetString(1203282612))
                ApplyCulture(StringDecoder.GetString(1203480551) & QuarterDetails(j, 1, 0))
                ApplyCulture(StringDecoder.GetString(1203480572) & QuarterDetails(j, 1, 1))
                ApplyCulture(StringDecoder.GetString(1203480457) & QuarterDetails(j, 1, 2))
                ApplyCulture(StringDecoder.GetString(1203480486) & QuarterDetails(j, 1, 3))
            End If
        Next
#End Region

#Region "FindMaxCount"
        ' Only rankPercents(0) and rankPercents(1) enter the formula below; slots 2 and 3 share the remainder
        ' instead.
        rankPercents(0) = 30
        rankPercents(1) = 30
        rankPercents(2) = 20
        rankPercents(3) = 20

        ' periodTotals is the two-period total less 100, e.g. 80 + 70 - 100 = 50. Flagged teams are
        ' included, since only PageNameList is checked.
        For j = 0 To 3
            ' Counter ends as the number of non-empty names among PageNameList(0) to
            ' PageNameList(3). The later sort ranges and the SortedManagers fill rely on that
            ' count.
            If PageNameList(j) <> String.Empty Then
                For rank As Integer = 0 To 3
                    If ManagerName(rank) = String.Empty Then
                        ManagerName(rank) = PageNameList(j)
                        periodTotals(rank) = QuarterCounts(j, 0)
                        periodTotals(rank) = periodTotals(rank) + QuarterCounts(j, 1)
                        periodTotals(rank) = periodTotals(rank) - 100
                        Counter = Counter + 1
                        Exit For
                    End If
                Next

            End If
        Next

        ' Array.Sort orders the periodTotals keys with the comparer and moves ManagerName in step. Only the
        ' Counter filled slots take part, so unused ones with key 0 and name Nothing stay after
        ' them; the loops below skip empty names. The order of equal keys is
        ' not guaranteed.
        System.Array.Sort(periodTotals, ManagerName, 0, Counter, comparer)

#End Region

#Region "GiveFinalScore"
        ' FinalScore collects the weights given to the first two sorted slots, so the remaining
        ' two can share what is left of 100.
        FinalScore = 0

        ' Each sorted name is looked up again in PageNameList to find which team's QuarterWeights
        ' entry to overwrite. With duplicate names, only the first matching index is updated.
        For j = 0 To 1
            If ManagerName(j) <> String.Empty Then
                For k = 0 To 3
                    If PageNameList(k) = ManagerName(j) Then
                        ' Slots 0 and 1 after the sort get rankPercents(j) * periodTotals / 100 + 10, e.g. 30 * 50 /
                        ' 100 + 10 = 25. A negative periodTotals gives a weight below 10.
                        QuarterWeights(k) = rankPercents(j) * periodTotals(j) / 100
                        QuarterWeights(k) = QuarterWeights(k) + 10
                        FinalScore = FinalScore + QuarterWeights(k)
                        Exit For
                    End If
                Next

            End If
        Next

        ' For example, weights of 25 and 16 give FinalScore 41, so TotalPercent is 59 and each of
        ' slots 2 and 3 receives 29.5.
        TotalPercent = 100 - FinalScore

        ' These slots add TotalPercent / 2 to the value QuarterWeights already holds, whereas
        ' slots 0 and 1 overwrite theirs. With only three named teams, one half of TotalPercent is
        ' handed out.
        For j = 2 To 3
            If ManagerName(j) <> String.Empty Then
                For k = 0 To 3
                    If PageNameList(k) = ManagerName(j) Then
                        QuarterWeights(k) = QuarterWeights(k) + (TotalPercent / 2)
                        Exit For
                    End If
                Next

            End If
        Next


#End Region

#Region "OrderManagers"

        ' The final weights are sorted with the same comparer, moving SortedManagers in step; as
        ' with periodTotals, only the Counter filled slots take part.
        For k = 0 To 3
            ' Teams enter SortedManagers in PageNameList order, one per non-empty name, so exactly
            ' Counter slots are filled before sorting.
            If PageNameList(k) <> String.Empty Then
                For j = 0 To 3
                    If SortedManagers(j) = String.Empty Then
                        SortedManagers(j) = PageNameList(k)
                        SortedWorks(j) = QuarterWeights(k)
                        Exit For
                    End If
                Next
            End If
        Next

        System.Array.Sort(SortedWorks, SortedManagers, 0, Counter, comparer)
#End Region

#Region "MakeExeption"
        ' Scans from the top slot down. Unfilled slots after the sort are empty, so the first name
        ' found is in slot Counter - 1 and the second is in slot Counter - 2. For example, with
        ' four teams, WorstManager is slot 3 and BestManager is slot 2.
        For j = 3 To 0 Step -1
            If SortedManagers(j) <> String.Empty Then
                If WorstManager = String.Empty Then
                    TempManager = SortedManagers(j)
                    WorstManager = SortedManagers(j)

                Else
                    ' Reaching a third name ends the scan, because both roles are already filled.
                    ' With only one named team, BestManager stays empty.
                    If BestManager <> String.Empty Then
                        Exit For
                    Else
                        BestManager = SortedManagers(j)
                    End If
                End If
            End If
        Next

        ' The draw either keeps the two names in their roles or swaps them. Only ManagerAsBest and
        ' ManagerAsWorst change; TempManager still holds the unswapped WorstManager.
        roleDraw = ScoreHelpers.RandomBetween(1, 2)
        If roleDraw = 1 Then
            ManagerAsBest = BestManager
            ManagerAsWorst = WorstManager
        ElseIf roleDraw = 2 Then
            ManagerAsBest = WorstManager
            ManagerAsWorst = BestManager
        End If

        ' The two role holders are joined with decoded strings and passed to ApplyCulture.
        ApplyCulture(StringDecoder.GetString(1203480499) & ManagerAsBest & StringDecoder.GetString(1203336514) & ManagerAsWorst)


#End Region
        ' Two different entry indexes are drawn, one per team. The loop only ends once
        ' RandomBetween(0, MaxCount - 1) yields a second value, so it runs only when PutManagers
        ' stored at least two entries; otherwise both teams take the same entry.
        ProjectsOnTime = ScoreHelpers.RandomBetween(0, MaxCount - 1)
        Competition = ScoreHelpers.RandomBetween(0, MaxCount - 1)

        If ProjectsOnTime = Competition And MaxCount > 1 Then
            Do While (ProjectsOnTime = Competition)
                Competition = ScoreHelpers.RandomBetween(0, MaxCount - 1)
            Loop
        End If


        ' The ManagerAsBest team takes over the drawn entry's label, code and note. Its level is
        ' set to 0 here and replaced by r in GiftFinder. If the role name is empty, the first
        ' blank PageNameList slot matches instead.
        For j = 0 To 3
            If PageNameList(j) = ManagerAsBest Then
                QuarterNames(j) = ManagersCount(ProjectsOnTime)
                QuarterLabels(j) = Managers(ProjectsOnTime)
                QuarterSuffixes(j) = ManagerCountCounter(ProjectsOnTime)
                QuarterLevels(j) = 0
                Exit For
            End If
        Next

        ' Same assignment for ManagerAsWorst using the entry drawn into Competition. Its level is
        ' later replaced by q.
        For j = 0 To 11
            If PageNameList(j) = ManagerAsWorst Then
                QuarterNames(j) = ManagersCount(Competition)
                QuarterLabels(j) = Managers(Competition)
                QuarterSuffixes(j) = ManagerCountCounter(Competition)
                QuarterLevels(j) = 0
                Exit For
            End If
        Next

        ' Each role holder is paired with the label of its drawn entry and passed to ApplyCulture.
        ApplyCulture(ManagerAsBest + StringDecoder.GetString(1203480419) + ManagersCount(ProjectsOnTime))
        ApplyCulture(ManagerAsWorst + StringDecoder.GetString(1203480419) + ManagersCount(Competition))

#Region "GiftFinder"
        ' r is ManagerAsBest's score against the category of its drawn entry, and bestCompany its
        ' company. Unlike FindWorks, the first matching record wins. Without any match r keeps its
        ' last value.
        matchFound = False

        For k = 0 To 32
            If Options(k) <> String.Empty Then
                entryFields = Nothing
                entryFields = Options(k).Split("^"c)
                If entryFields(0) & StringDecoder.GetString(1203339491) & entryFields(2) = ManagerAsBest Then
                    ' The first argument is the drawn entry's category, where FindWorks passed
                    ' PageNames(period). The fields match FindWorks, so r rates this team's record
                    ' against that category.
                    r = CalculateRiskScore(MaxCountCounter(ProjectsOnTime), CInt(entryFields(26)), CInt(entryFields(30)), CInt(entryFields(38)), CInt(entryFields(34)), CDate(entryFields(4)), StringDecoder.GetString(1203341508))
                    matchFound = True
                    bestCompany = entryFields(308)
                    Exit For
                End If
            End If
        Next

        If Not matchFound Then
            For k = 0 To 3
                If LocalEntries(k) <> String.Empty Then
                    entryFields = Nothing
                    entryFields = LocalEntries(k).Split("^"c)
                    If entryFields(0) = ManagerAsBest Then
                        r = CalculateRiskScore(MaxCountCounter(ProjectsOnTime), CInt(entryFields(22)), CInt(entryFields(26)), CInt(entryFields(34)), CInt(entryFields(30)), Date.MinValue, StringDecoder.GetString(1203341519))
                        matchFound = True
                        ' A team found only in LocalEntries gets a fixed decoded company string,
                        ' since the record has no field 308. Only Selections equal to that string
                        ' count as a company match.
                        bestCompany = StringDecoder.GetString(1203265878)
                        Exit For
                    End If
                End If
            Next
        End If

        ' The same lookup for ManagerAsWorst fills q and worstCompany.
        matchFound = False

        For k = 0 To 32
            If Options(k) <> String.Empty Then
                entryFields = Nothing
                entryFields = Options(k).Split("^"c)
                If entryFields(0) & StringDecoder.GetString(1203339491) & entryFields(2) = ManagerAsWorst Then
                    ' q is computed exactly as r, but from the entry drawn into Competition.
                    q = CalculateRiskScore(MaxCountCounter(Competition), CInt(entryFields(26)), CInt(entryFields(30)), CInt(entryFields(38)), CInt(entryFields(34)), CDate(entryFields(4)), StringDecoder.GetString(1203341508))
                    matchFound = True
                    worstCompany = entryFields(308)
                    Exit For
                End If
            End If
        Next
        If Not matchFound Then
            For k = 0 To 3
                If LocalEntries(k) <> String.Empty Then
                    entryFields = Nothing
                    entryFields = LocalEntries(k).Split("^"c)
                    If entryFields(0) = ManagerAsWorst Then
                        q = CalculateRiskScore(MaxCountCounter(Competition), CInt(entryFields(22)), CInt(entryFields(26)), CInt(entryFields(34)), CInt(entryFields(30)), Date.MinValue, StringDecoder.GetString(1203341519))

                        matchFound = True
                        worstCompany = StringDecoder.GetString(1203265878)
                        Exit For
                    End If
                End If
            Next
        End If

        ' Both contest scores are passed to ApplyCulture before they decide the categories.
        ApplyCulture(StringDecoder.GetString(1203480445) & r & StringDecoder.GetString(1203282612))
        ApplyCulture(StringDecoder.GetString(1203480338) & q & StringDecoder.GetString(1203282612))

        ' Overwrites the 0 set earlier with the contest score, so QuarterLevels ends holding r or
        ' q for the two teams.
        For j = 0 To 11
            If PageNameList(j) = ManagerAsBest Then
                QuarterLevels(j) = r
                Exit For
            End If
        Next

        For j = 0 To 11
            If PageNameList(j) = ManagerAsWorst Then
                QuarterLevels(j) = q
                Exit For
            End If
        Next
#End Region

#Region "Competition"

        ' HistoryFlags keeps the two role holders of this round.
        HistoryFlags(0) = ManagerAsBest
        HistoryFlags(1) = ManagerAsWorst

        ' Each active key j is decided once. PageNameList is searched for the first team holding
        ' either role, and only that team's branch runs. Keys with an empty ActiveKeys entry, or
        ' with neither role holder in PageNameList(0) to PageNameList(3), leave
        ' CompetitionIndex(j) at 0.
        For j = 0 To 3
            If ActiveKeys(j) <> String.Empty Then
                For k = 0 To 3
                    ' The Case order matters only when both role names are equal. Otherwise
                    ' whichever role holder comes first in PageNameList decides, so the other
                    ' team's company is never checked for this key.
                    Select Case PageNameList(k)
                        Case ManagerAsBest
                            ' A Selections value equal to the deciding team's company gives that
                            ' team the key outright, before any scores are compared.
                            If Selections(j) = bestCompany Then
                                QuarterGrid(k, j) = 1
                                CompetitionIndex(j) = 1
                                bestWins = bestWins + 1
                            Else

                                ' When the roll equals 2, the comparison is reversed and the lower
                                ' score wins. For example, with r = 70 and q = 55, ManagerAsWorst
                                ' takes the key.
                                roll = ScoreHelpers.RandomBetween(1, 5)
                                If roll = 2 Then

                                    If r > q Then
                                        QuarterGrid(k, j) = 2
                                        CompetitionIndex(j) = 2
                                        worstWins = worstWins + 1
                                    ElseIf q > r Then
                                        QuarterGrid(k, j) = 1
                                        CompetitionIndex(j) = 1
                                        bestWins = bestWins + 1
                                    Else
                                        roll = ScoreHelpers.RandomBetween(1, 2)
                                        If roll = 1 Then
                                            QuarterGrid(k, j) = 1
                                            CompetitionIndex(j) = 1
                                            bestWins = bestWins + 1
                                        ElseIf roll = 2 Then
                                            QuarterGrid(k, j) = 2
                                            CompetitionIndex(j) = 2
                                            worstWins = worstWins + 1
                                        End If
                                    End If
                                Else
                                    ' Without the reversal, the higher score wins. With r = 70 and
                                    ' q = 55, ManagerAsBest takes the key and bestWins rises.
                                    If r > q Then
                                        QuarterGrid(k, j) = 1
                                        CompetitionIndex(j) = 1
                                        bestWins = bestWins + 1
                                    ElseIf q > r Then
                                        QuarterGrid(k, j) = 2
                                        CompetitionIndex(j) = 2
                                        worstWins = worstWins + 1
                                    ElseIf r = q Then
                                        ' Equal scores are settled by a coin draw between the two
                                        ' roles, both with and without the reversal.
                                        roll = ScoreHelpers.RandomBetween(1, 2)
                                        If roll = 1 Then
                                            QuarterGrid(k, j) = 1
                                            CompetitionIndex(j) = 1
                                            bestWins = bestWins + 1
                                        ElseIf roll = 2 Then
                                            QuarterGrid(k, j) = 2
                                            CompetitionIndex(j) = 2
                                            worstWins = worstWins + 1
                                        End If
                                    End If
                                End If
                            End If
                            ' Exit For inside the Case leaves the k loop, so later PageNameList
                            ' entries are not examined for this key.
                            Exit For
                        ' Mirrors the ManagerAsBest branch, except that a company match here hands
                        ' the key to ManagerAsWorst. Apart from that, the reversed and normal
                        ' score rules give the same outcomes.
                        Case ManagerAsWorst
                            If Selections(j) = worstCompany Then
                                QuarterGrid(k, j) = 2
                                CompetitionIndex(j) = 2
                                worstWins = worstWins + 1
                            Else
                                roll = ScoreHelpers.RandomBetween(1, 5)
                                If roll = 2 Then
                                    If r > q Then
                                        QuarterGrid(k, j) = 2
                                        CompetitionIndex(j) = 2
                                        worstWins = worstWins + 1
                                    ElseIf q > r Then
                                        QuarterGrid(k, j) = 1
                                        CompetitionIndex(j) = 1
                                        bestWins = bestWins + 1
                                    Else
                                        roll = ScoreHelpers.RandomBetween(1, 2)
                                        If roll = 1 Then
                                            QuarterGrid(k, j) = 1
                                            CompetitionIndex(j) = 1
                                            bestWins = bestWins + 1
                                        ElseIf roll = 2 Then
                                            QuarterGrid(k, j) = 2
                                            CompetitionIndex(j) = 2
                                            worstWins = worstWins + 1
                                        End If
                                    End If
                                Else
                                    If r > q Then
                                        QuarterGrid(k, j) = 1
                                        CompetitionIndex(j) = 1
                                        bestWins = bestWins + 1
                                    ElseIf q > r Then
                                        QuarterGrid(k, j) = 2
                                        CompetitionIndex(j) = 2
                                        worstWins = worstWins + 1
                                    ElseIf r = q Then
                                        roll = ScoreHelpers.RandomBetween(1, 2)
                                        If roll = 1 Then
                                            QuarterGrid(k, j) = 1
                                            CompetitionIndex(j) = 1
                                            bestWins = bestWins + 1
                                        ElseIf roll = 2 Then
                                            QuarterGrid(k, j) = 2
                                            CompetitionIndex(j) = 2
                                            worstWins = worstWins + 1
                                        End If

                                    End If
                                End If
                            End If
                            Exit For
                    End Select
                Next
            End If
        Next

        ' Copies each decided key's winner into row 0 of DraftKeys. A key with CompetitionIndex 0
        ' leaves its DraftKeys cell as it was.
        If CompetitionIndex(0) = 1 Then
            DraftKeys(0, 0) = ManagerAsBest
        ElseIf CompetitionIndex(0) = 2 Then
            DraftKeys(0, 0) = ManagerAsWorst
        End If

        If CompetitionIndex(1) = 1 Then
            DraftKeys(0, 1) = ManagerAsBest
        ElseIf CompetitionIndex(1) = 2 Then
            DraftKeys(0, 1) = ManagerAsWorst
        End If

        If CompetitionIndex(2) = 1 Then
            DraftKeys(0, 2) = ManagerAsBest
        ElseIf CompetitionIndex(2) = 2 Then
            DraftKeys(0, 2) = ManagerAsWorst
        End If

        If CompetitionIndex(3) = 1 Then
            DraftKeys(0, 3) = ManagerAsBest
        ElseIf CompetitionIndex(3) = 2 Then
            DraftKeys(0, 3) = ManagerAsWorst
        End If

        ' A decoded heading goes out, then each active key with its outcome code of 0, 1 or 2.
        ApplyCulture(StringDecoder.GetString(1203480375))

        ApplyCulture(ActiveKeys(0) & StringDecoder.GetString(1203480790) & CStr(CompetitionIndex(0)))
        ApplyCulture(ActiveKeys(1) & StringDecoder.GetString(1203480790) & CStr(CompetitionIndex(1)))
        ApplyCulture(ActiveKeys(2) & StringDecoder.GetString(1203480790) & CStr(CompetitionIndex(2)))
        ApplyCulture(ActiveKeys(3) & StringDecoder.GetString(1203480790) & CStr(CompetitionIndex(3)))

        ' TempName is the team with fewer wins. For example, a 3 to 1 result for ManagerAsBest
        ' flags ManagerAsWorst.
        If bestWins > worstWins Then

            TempName = ManagerAsWorst
            ApplyCulture(StringDecoder.GetString(1203480805) & ManagerAsBest & StringDecoder.GetString(1203480939))

        ElseIf worstWins > bestWins Then
            TempName = ManagerAsBest
            ApplyCulture(StringDecoder.GetString(1203480805) & ManagerAsWorst & StringDecoder.GetString(1203480939))

        ElseIf bestWins = worstWins Then

            ' On a tie, including 0 to 0 when no key was decided, the pre-swap WorstManager is
            ' flagged. That is SortedManagers(Counter - 1), whichever role it played.
            ApplyCulture(StringDecoder.GetString(1203480706))
            ApplyCulture(StringDecoder.GetString(1203480832))
            ApplyCulture(TempManager + StringDecoder.GetString(1203480605))
            TempName = TempManager
        End If

        ' The flag is never cleared in this method. Later calls skip this team in FindWorks and
        ' the bonus pass and keep it out of DraftNames.
        For j = 0 To 3
            If PageNameList(j) = TempName Then
                PageFlagsB(j) = True
                Exit For
            End If
        Next

        ApplyCulture(StringDecoder.GetString(1203481282))

        ' Fills the first three empty DraftNames slots with unflagged teams in PageNameList order.
        ' Slots already holding a name keep it. A blank team name leaves its slot empty, so the
        ' next unflagged team can take it.
        For j = 0 To 3
            If PageFlagsB(j) = False Then
                If DraftNames(0) = String.Empty Then
                    DraftNames(0) = PageNameList(j)

                ElseIf DraftNames(0) <> String.Empty Then

                    If DraftNames(1) = String.Empty Then
                        DraftNames(1) = PageNameList(j)

                    ElseIf DraftNames(1) <> String.Empty Then

                        If DraftNames(2) = String.Empty Then
                            DraftNames(2) = PageNameList(j)
                        End If
                    End If
                End If
            End If
        Next

        ' The three DraftNames are passed to ApplyCulture after decoded labels, even when a slot
        ' is still empty.
        ApplyCulture(StringDecoder.GetString(1203481342) & DraftNames(0))
        ApplyCulture(StringDecoder.GetString(1203481232) & DraftNames(1))
        ApplyCulture(StringDecoder.GetString(1203481258) & DraftNames(2))

        ' IsEnabled is set only after DraftNames and the flags have been updated. Any exception
        ' earlier in the method leaves it unchanged.
        IsEnabled = True

#End Region

        ' These resets touch only locals. The arrays written above, such as QuarterCounts,
        ' QuarterWeights, PageFlagsB, DraftKeys and DraftNames, keep this round's results.
        j = 0
        k = 0
        entryFields = Nothing
        matchFound = False
        Works = Nothing
        roll = 0
        comparer = Nothing
        ManagerName = Nothing
        periodTotals = Nothing
        Counter = 0
        rankPercents = Nothing
        SumWork = 0
        FinalScore = 0.0
        TotalPercent = 0.0
        SortedManagers = Nothing
        SortedWorks = Nothing
        ManagerAsBest = Nothing
        ManagerAsWorst = Nothing
        bestCompany = Nothing
        worstCompany = Nothing
        MaxCountCounter = Nothing
        ManagersCount = Nothing
        Managers = Nothing
        ManagerCountCounter = Nothing
        MaxCount = 0
        ProjectsOnTime = 0
        Competition = 0
        r = 0
        q = 0
        CompetitionIndex = Nothing

    End Sub

End Module
