' Evaluates chart standings over the 2001 record slots of RecordStore, indexed 0 to 2000, in a
' single call of RunEvaluation. The thread culture is fixed first, because the text formatted from
' RecordStore.Now2 decides which block of rankings runs. Eight figures are copied with their
' joined owner keys into local arrays, and each value array is sorted together with its key array.
' Every ranking then walks its sorted entries, finds the owning slot again by value and key, and
' rewrites that slot's placing fields. Milestone crossings raise shared counters in RecordStore
' and credit owners found in BatchProcessor.AccountCodes through AddStat and AddItemScore.
Partial Module TurnProcessor
    ''' <summary>
    ''' Ranks eight per-record figures from RecordStore and writes each record's current, previous
    ''' and best placing for every figure. It also grants milestone rewards when a turnover sum
    ''' crosses a fixed step. Chart2Figure, Chart1Figure, Chart3Figure and Chart4Figure are keyed on EventTitles &amp; EventArtists; Chart6Figure, Chart5Figure, Chart7Figure and
    ''' Chart8Figure are keyed on ahn &amp; aib. The Chart2Figure and Chart6Figure rankings run when dayText equals the first
    ''' tested string, and the other six when it equals the second; forceAll runs all eight in one
    ''' call. All writes go straight into the shared RecordStore and BatchProcessor arrays.
    ''' </summary>
    Public Sub RunEvaluation(ByVal forceAll As Boolean)
        ' Both the formatting culture and the UI culture of the calling thread are replaced before
        ' anything is formatted. The text produced from RecordStore.Now2 below is compared exactly
        ' with two fixed decoded strings, so it must not vary with the machine's regional
        ' settings. Passing True lets the user's own overrides of that culture apply when it is
        ' also the user's current culture. The Finally block does not restore either culture, so
        ' the thread keeps them after the method returns and later code on the same thread formats
        ' with them as well.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Eight parallel pairs of arrays follow, one pair per ranked figure, and each pair has its
        ' own count and comparer. afh holds Chart2Figure, ajq Chart6Figure, afi Chart1Figure, afj
        ' Chart3Figure, afk Chart4Figure, ajr Chart5Figure, ajs Chart7Figure and ajt Chart8Figure.
        ' Within a pair, Keys(i) and Values(i) describe the same record, and the sorts below keep
        ' that pairing. A further ranking would need another Keys array, Values array, count and
        ' comparer, plus its own Array.Clear lines and Finally resets.
        Dim ajtKeys() As String
        Dim ajtValues() As Long
        Dim afkKeys() As String
        Dim afkValues() As Long
        Dim ajsKeys() As String
        Dim ajsValues() As Long
        Dim afjKeys() As String
        Dim afjValues() As Long
        ' These loop counters are shared by every loop in the method rather than declared per
        ' loop. slotIndex serves both the 0 to 500 slot scans and, in the first-place blocks, the
        ' scan over BatchProcessor.AccountCodes. subIndex serves both the six ado columns and the
        ' account scans nested inside board loops. Each reuse works only because the earlier loop
        ' on the same variable has finished before the next one starts. Nesting a loop on a
        ' variable that an enclosing loop is still using would corrupt the outer iteration.
        Dim rankIndex As Integer = 0
        Dim recordIndex As Integer = 0
        Dim slotIndex As Integer = 0
        ' Each ranking gets its own comparer instance, created once per call and released in
        ' Finally. Whatever order this comparer defines decides which entry lands at sorted index
        ' 0. Every ranking loop below treats index 0 as first place and index i as placing i + 1,
        ' so replacing the comparer changes every placing written by this method.
        Dim afiComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim afhComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim afjComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim afkComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim ajrComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim ajqComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim ajsComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim ajtComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim ajrKeys() As String
        Dim ajrValues() As Long
        Dim afiKeys() As String
        ' An upper bound of 2000 gives 2001 elements, indices 0 to 2000, which is exactly the slot
        ' range copied from RecordStore. Arrays declared this way start with every Long at 0 and
        ' every String at Nothing. The other value and key arrays are given the same size a few
        ' lines below with New Long(2000) and New String(2000).
        Dim afiValues(2000) As Long
        afiKeys = New String(2000) {}
        Dim position As Integer
        Dim level As Integer
        Dim dayText As String
        Dim ajtCount As Integer
        Dim afkCount As Integer
        Dim ajsCount As Integer
        Dim afjCount As Integer
        Dim ajrCount As Integer
        ' Every count starts at 0 and grows by one for each slot whose figure is above zero. The
        ' counts declared without an initializer are set to 0 explicitly before their snapshot
        ' loops, so each count ends equal to the number of positive entries for its figure and
        ' bounds its ranking loop.
        Dim afiCount As Integer = 0
        ajrValues = New Long(2000) {}
        ajrKeys = New String(2000) {}
        ajrCount = 0
        Dim ajqCount As Integer
        Dim afhCount As Integer
        Dim ajqKeys() As String
        Dim ajqValues() As Long
        Dim afhKeys() As String
        Dim afhValues(2000) As Long
        afhKeys = New String(2000) {}
        afhCount = 0
        ajqValues = New Long(2000) {}
        ajqKeys = New String(2000) {}
        ajqCount = 0
        afjValues = New Long(2000) {}
        afjKeys = New String(2000) {}
        afjCount = 0
        ajsValues = New Long(2000) {}
        ajsKeys = New String(2000) {}
        ajsCount = 0
        afkValues = New Long(2000) {}
        afkKeys = New String(2000) {}
        afkCount = 0
        ajtValues = New Long(2000) {}
        ajtKeys = New String(2000) {}
        ajtCount = 0
        position = 1
        ' The decoded format pattern turns RecordStore.Now2 into the text that the two block tests
        ' below compare with two other decoded strings. Because the comparison is an exact string
        ' match, the result depends on the culture set above. Text that matches neither string
        ' leaves both blocks to forceAll alone, and text matching the first string runs only the
        ' Chart2 and Chart6 rankings.
        dayText = RecordStore.Now2.ToString(StringDecoder.GetString(1203342498))
        Dim subIndex As Integer = 0
        ' level is reused for every milestone step in turn. It is recomputed from the record's sum
        ' immediately before each test, so a value left over from the previous step or the
        ' previous record is never read.
        level = 0
        ' Everything from the snapshots to the last Array.Clear runs inside one Try. Examples of
        ' what lands in the Catch are an index past the bounds of a RecordStore or BatchProcessor
        ' array, or CInt on a level too large for Integer. Either one stops the remaining
        ' rankings, and every placing, milestone and counter already written during this call
        ' stays as it is.
        Try
            ' Each snapshot pairs a value with its owner key built as EventTitles & EventArtists. Keys are copied
            ' for every slot, but only values above zero are counted. After the descending sort,
            ' the counted entries occupy indices 0 to afhCount - 1, which is the only range the
            ' ranking loop reads, so zero and negative values are never ranked.
            For rankIndex = 0 To 2000
                afhKeys(rankIndex) = RecordStore.EventTitles(rankIndex) & RecordStore.EventArtists(rankIndex)
                ' The value goes into the local snapshot, while the ranking loop later matches
                ' against the live RecordStore.Chart2Figure. The match succeeds because nothing in
                ' this method writes a Chart figure between the snapshot and the scan. If a call
                ' inside the ranking loop changed one, that slot's entry would find no record and
                ' be passed over without any message.
                afhValues(rankIndex) = RecordStore.Chart2Figure(rankIndex)
                If afhValues(rankIndex) > 0 Then
                    afhCount += 1
                End If
            Next
            ' Same snapshot for Chart6Figure, keyed on ahn & aib instead of EventTitles & EventArtists.
            For rankIndex = 0 To 2000
                ajqKeys(rankIndex) = RecordStore.ahn(rankIndex) & RecordStore.aib(rankIndex)
                ajqValues(rankIndex) = RecordStore.Chart6Figure(rankIndex)
                If ajqValues(rankIndex) > 0 Then
                    ajqCount += 1
                End If
            Next
            ' Chart1Figure snapshot, keyed on EventTitles & EventArtists like Chart2Figure.
            ' Example: if 37 slots hold a positive Chart1Figure, afiCount ends at 37. The Chart1
            ' ranking later visits sorted indices 0 to 36 and hands out placings 1 to 37, and the
            ' remaining 1964 sorted entries are not read.
            For rankIndex = 0 To 2000
                afiKeys(rankIndex) = RecordStore.EventTitles(rankIndex) & RecordStore.EventArtists(rankIndex)
                afiValues(rankIndex) = RecordStore.Chart1Figure(rankIndex)
                If afiValues(rankIndex) > 0 Then
                    afiCount += 1
                End If
            Next
            ' Chart3Figure snapshot on the same joined key. A slot with a negative Chart3Figure is
            ' copied too, but it is not counted, and the value test inside the Chart3 ranking loop
            ' would pass over it even if it were reached.
            For rankIndex = 0 To 2000
                afjKeys(rankIndex) = RecordStore.EventTitles(rankIndex) & RecordStore.EventArtists(rankIndex)
                afjValues(rankIndex) = RecordStore.Chart3Figure(rankIndex)
                If afjValues(rankIndex) > 0 Then
                    afjCount += 1
                End If
            Next
            ' Chart4Figure snapshot on the joined key. A slot whose title and artist are both
            ' empty or Nothing still gets a key, because Visual Basic concatenation treats Nothing
            ' as an empty string. Such a slot is ranked like any other if its Chart4Figure is
            ' positive.
            For rankIndex = 0 To 2000
                afkKeys(rankIndex) = RecordStore.EventTitles(rankIndex) & RecordStore.EventArtists(rankIndex)
                afkValues(rankIndex) = RecordStore.Chart4Figure(rankIndex)
                If afkValues(rankIndex) > 0 Then
                    afkCount += 1
                End If
            Next
            ' Chart5Figure snapshot, keyed on ahn & aib as Chart6Figure is. The four ahn & aib
            ' rankings read the record's owner from aho and not from EventOwners, so ownership
            ' tests and credits in those charts follow aho alone.
            For rankIndex = 0 To 2000
                ajrKeys(rankIndex) = RecordStore.ahn(rankIndex) & RecordStore.aib(rankIndex)
                ajrValues(rankIndex) = RecordStore.Chart5Figure(rankIndex)
                If ajrValues(rankIndex) > 0 Then
                    ajrCount += 1
                End If
            Next
            ' Chart7Figure snapshot on ahn & aib. Like every snapshot loop, it reads slots 0 to
            ' 2000 of each RecordStore array it touches. Those arrays must hold at least 2001
            ' elements, or the index error ends the whole evaluation through the Catch.
            For rankIndex = 0 To 2000
                ajsKeys(rankIndex) = RecordStore.ahn(rankIndex) & RecordStore.aib(rankIndex)
                ajsValues(rankIndex) = RecordStore.Chart7Figure(rankIndex)
                If ajsValues(rankIndex) > 0 Then
                    ajsCount += 1
                End If
            Next
            ' Chart8Figure snapshot, the last of the eight. All copies are taken before any
            ' placing is written, so every ranking in this call works from the figures as they
            ' stood at its start.
            For rankIndex = 0 To 2000
                ajtKeys(rankIndex) = RecordStore.ahn(rankIndex) & RecordStore.aib(rankIndex)
                ajtValues(rankIndex) = RecordStore.Chart8Figure(rankIndex)
                If ajtValues(rankIndex) > 0 Then
                    ajtCount += 1
                End If
            Next
            ' Array.Sort with a keys array and an items array reorders the Long values by the
            ' comparer and moves each key string in step, so Values(i) and Keys(i) still belong
            ' together afterwards. All 2001 entries are sorted, zeros included. Array.Sort is not
            ' a stable sort, so entries with equal values may come out in any order relative to
            ' each other. Two records tied on a figure can therefore swap placings between runs
            ' even when nothing else changed.
            Array.Sort(afiValues, afiKeys, afiComparer)
            Array.Sort(afhValues, afhKeys, afhComparer)
            Array.Sort(afjValues, afjKeys, afjComparer)
            Array.Sort(afkValues, afkKeys, afkComparer)
            Array.Sort(ajrValues, ajrKeys, ajrComparer)
            Array.Sort(ajqValues, ajqKeys, ajqComparer)
            Array.Sort(ajsValues, ajsKeys, ajsComparer)
            Array.Sort(ajtValues, ajtKeys, ajtComparer)
            ' Or in Visual Basic evaluates both operands, which is harmless here because both are
            ' plain values. When the day text does not match and forceAll is False, the Chart2 and
            ' Chart6 rankings are skipped. Their placing and milestone fields then keep the values
            ' from the last run that processed them.
            If dayText = StringDecoder.GetString(1203354878) Or forceAll Then
                ' Placings come from sorted position alone: entry 0 is placing 1, entry 1 is
                ' placing 2, and so on up to afhCount. With afhCount of 0 the loop body never
                ' runs. Records tied on Chart2Figure receive consecutive placings rather than a
                ' shared one. For example, values 900, 900 and 500 give placings 1, 2 and 3.
                For rankIndex = 0 To afhCount - 1
                    position = rankIndex
                    If afhValues(rankIndex) > 0 And afhKeys(rankIndex) IsNot Nothing Then
                        ' A ranked entry holds only a value and a key, so the owning record is
                        ' found again by scanning all 2001 records for the same value and the same
                        ' joined key. That is up to 2001 × 2001 comparisons per figure. The key is
                        ' a plain concatenation, so different EventTitles/EventArtists splits that join to the same
                        ' text count as equal. Two records with equal value and equal key both
                        ' resolve to the lower index, which is then applied once per entry while
                        ' the other record is never reached.
                        For recordIndex = 0 To 2000
                            ' And does not short-circuit, so the joined key is built for all 2001
                            ' slots on every entry, even for slots whose figure already differs.
                            ' That multiplies the string work of the scan. The first slot that
                            ' passes both tests is taken as the owner of this entry.
                            If RecordStore.Chart2Figure(recordIndex) = afhValues(rankIndex) And RecordStore.EventTitles(recordIndex) & RecordStore.EventArtists(recordIndex) = afhKeys(rankIndex) Then
                                ' First place. The fe, az and ShowItemNotice calls run only for a
                                ' record owned by AccountCodes(0), and only when Chart2BestPlacing is not
                                ' already 1, so holding first place again does not repeat them.
                                ' The AddStat below runs on every first place, for any owner found
                                ' in AccountCodes.
                                If rankIndex = 0 Then
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) And RecordStore.Chart2BestPlacing(recordIndex) <> 1 Then
                                        ' The first two fe arguments here are the fixed values 1
                                        ' and 1. The text arguments are built from EventArtists,
                                        ' decoded fragments and Chart2Figure rendered by
                                        ' ScoreHelpers.FormatPlainNumber, and AccountCodes(0)
                                        ' follows them. Every fe call in this method ends with the
                                        ' same False and two empty strings.
                                        SessionTables.fe(1, 1, RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203274645), StringDecoder.GetString(1203274681) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203274594) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart2Figure(recordIndex)) & StringDecoder.GetString(1203274876), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        ' The first az call passes EventPerformerKinds and
                                        ' EventArtists, with EventTitles appended to a decoded
                                        ' prefix. The second passes EventPerformerKinds and
                                        ' EventPerformerIndexes.
                                        EventLogger.az(StringDecoder.GetString(1203274788), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), StringDecoder.GetString(1203274793) & RecordStore.EventTitles(recordIndex))
                                        EventLogger.az(StringDecoder.GetString(1203341001), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex))
                                        ' ShowItemNotice receives the owner code from EventOwners,
                                        ' which the enclosing test has already shown to equal
                                        ' AccountCodes(0).
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332133), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' The owner is looked up in AccountCodes from index 0 to
                                    ' RecordStore.MaxIndex, so AccountCodes must hold at least
                                    ' MaxIndex + 1 elements. Because of the Exit For, only the
                                    ' first matching index is credited. An owner found nowhere in
                                    ' that range is credited with nothing. The amount is
                                    ' ScoreHelpers.RandomBetween(1, 2) passed through CInt, drawn
                                    ' afresh on each first place.
                                    For slotIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(slotIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(slotIndex), CInt(ScoreHelpers.RandomBetween(1, 2)), StringDecoder.GetString(1203340676))
                                            Exit For
                                        End If
                                    Next
                                    ' Chart2BestPlacing holds the best placing ever reached; first place sets it
                                    ' straight to 1.
                                    RecordStore.Chart2BestPlacing(recordIndex) = 1
                                ElseIf RecordStore.Chart2BestPlacing(recordIndex) = 0 Then
                                    ' A record placed for the first time, shown by a
                                    ' Chart2BestPlacing of 0, takes this run's placing directly.
                                    ' Example: a record reaching sorted index 6 on its first
                                    ' ranking gets Chart2BestPlacing 7, and the same 7 is written
                                    ' into Chart2Placing below.
                                    RecordStore.Chart2BestPlacing(recordIndex) = position + 1
                                ElseIf RecordStore.Chart2Placing(recordIndex) < RecordStore.Chart2BestPlacing(recordIndex) Then
                                    ' The comparison here uses Chart2Placing from the previous
                                    ' run, because Chart2Placing is only rewritten after this
                                    ' step. Example: a record that held 5 last run and stands 3rd
                                    ' now keeps Chart2BestPlacing at 5 this run, since 5 is not
                                    ' below 5. On the next run Chart2Placing is 3, so if the
                                    ' record is then 4th, 3 < 5 makes Chart2BestPlacing 3.
                                    RecordStore.Chart2BestPlacing(recordIndex) = RecordStore.Chart2Placing(recordIndex)
                                End If
                                ' These two assignments must stay after the best-placing update
                                ' and in this order. Chart2PreviousPlacing first takes the old Chart2Placing as the placing
                                ' before last, then Chart2Placing takes this run's placing. Swapping them
                                ' would copy the current placing into both.
                                RecordStore.Chart2PreviousPlacing(recordIndex) = RecordStore.Chart2Placing(recordIndex)
                                ' Stored placings are one-based, with sorted index 0 becoming 1.
                                ' The best-placing test above therefore treats 0 as never placed.
                                ' A record that is not matched in this run keeps its old
                                ' Chart2Placing and Chart2PreviousPlacing, since only matched
                                ' slots are written.
                                RecordStore.Chart2Placing(recordIndex) = position + 1
                                ' The / operator divides as floating point, Math.Floor drops the
                                ' fraction, and only then does CInt convert. CInt alone rounds
                                ' half to even, turning 3.5 into 4, while this order yields 3. A
                                ' sum below 600000, or a negative sum, gives a level of 0 or less,
                                ' and neither milestone branch below does anything then.
                                level = CInt(Math.Floor((RecordStore.afp(recordIndex) + RecordStore.aft(recordIndex)) / 600000))
                                ' The first crossing stores Chart2MajorMilestone = 1 whatever the level is, and any
                                ' higher level is picked up by the ElseIf on a later run. Example:
                                ' a first crossing at 1900000 (level 3) stores 1 now, and the next
                                ' run raises it to 3 and sends the level notice.
                                If level > 0 And RecordStore.Chart2MajorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart2MajorMilestone(recordIndex) = 1
                                    ' This ShowItemNotice call is limited to a record owned by
                                    ' AccountCodes(0). Everything after it in this branch,
                                    ' including the slot counters, the ta and tb lookups and
                                    ' AddStat, runs for a record of any owner.
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332793), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' The record's adr is looked up among amo slots 0 to 500, and
                                    ' amx is raised by one at the first slot whose amo equals it.
                                    ' If adr matches no slot, nothing is counted. If the value
                                    ' sits in two amo slots, only the lower one is raised. amo,
                                    ' amx and the other 0 to 500 tables must hold at least 501
                                    ' elements.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amx(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    ' Each record has six ado columns, 0 to 5. Every non-empty
                                    ' column is looked up separately among aow slots 0 to 500 and
                                    ' raises ape by one at its first match, and an empty column is
                                    ' skipped before any search. A record listing the same value
                                    ' in two columns raises that ape slot twice.
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.ape(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' A ta slot matches when ud, the separator string and ue
                                    ' joined equal EventArtists.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            ' wp at the matching slot is raised by one. The az
                                            ' call then receives EventPerformerKinds,
                                            ' EventArtists, and EventTitles with a decoded suffix
                                            ' appended.
                                            RecordStore.wp(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203275216), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275240))
                                            ' The four values vi, vj, vl and vk at this slot are
                                            ' averaged with floating-point division, so the test
                                            ' passes for any sum above 380. Example: 90, 100, 96
                                            ' and 98 sum to 384 and average 96, which passes. Four
                                            ' values of 95 average exactly 95 and fail unless the
                                            ' record is owned by AccountCodes(0).
                                            If (RecordStore.vi(slotIndex) + RecordStore.vj(slotIndex) + RecordStore.vl(slotIndex) + RecordStore.vk(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                ' fe receives 1 and slotIndex as its first two
                                                ' arguments and texts built from ud, the decoded
                                                ' separator and ue. The slot's up value goes in the
                                                ' argument position where the first-place call
                                                ' passes AccountCodes(0).
                                                SessionTables.fe(1, slotIndex, RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275165), RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275192) & RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203275734), RecordStore.up(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                            ' The slot's up value is looked up in AccountCodes
                                            ' from index 0 to MaxIndex. At the first matching
                                            ' index, GeneratedNames 0 to 250 is scanned only if
                                            ' PrimaryNames or CurrentNames there is non-empty.
                                            ' AddItemScore is called once, for the first entry
                                            ' equal to either name. The Exit For after the name
                                            ' check ends the account scan whether or not a name
                                            ' matched.
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332793))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' tb slots are matched on zf equal to EventArtists as a whole,
                                    ' with no separator join as in the ta loop. abw at the
                                    ' matching slot is raised, the same average test is applied to
                                    ' aag, aah, aaj and aai, and the Exit For at the end of the
                                    ' match stops the scan after the first matching slot.
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abw(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203275216), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275240))
                                            If (RecordStore.aag(slotIndex) + RecordStore.aah(slotIndex) + RecordStore.aaj(slotIndex) + RecordStore.aai(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                ' fe receives 1 and slotIndex first, then texts
                                                ' built from zf and decoded fragments, then zj at
                                                ' this slot in the account position. zj is also the
                                                ' value looked up in AccountCodes just below.
                                                SessionTables.fe(1, slotIndex, RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275165), RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275763) & RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275544), StringDecoder.GetString(1203274763), RecordStore.zj(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332793))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' AddStat runs again here. A record that holds first place and
                                    ' crosses the 600000 step in the same run is therefore
                                    ' credited twice: once in the first-place block and once here,
                                    ' each with its own RandomBetween(1, 2) draw.
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(1, 2)), StringDecoder.GetString(1203340676))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart2MajorMilestone(recordIndex) > 0 Then
                                    ' The stored step only ever rises. Example: a flag stored at 3
                                    ' whose sum falls to 1300000, level 2, is left at 3. If the
                                    ' sum later reaches 2500000, level 4, the flag becomes 4 and
                                    ' the fe call below runs once for that rise.
                                    If level > RecordStore.Chart2MajorMilestone(recordIndex) Then
                                        RecordStore.Chart2MajorMilestone(recordIndex) = level
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            ' Unlike the first-place fe call, this one passes the
                                            ' record's EventPerformerKinds and
                                            ' EventPerformerIndexes as its first two arguments.
                                            ' The new Chart2MajorMilestone value is written into
                                            ' both texts between decoded fragments.
                                            SessionTables.fe(RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex), RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart2MajorMilestone(recordIndex) & StringDecoder.GetString(1203275820), StringDecoder.GetString(1203275835) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart2MajorMilestone(recordIndex) & StringDecoder.GetString(1203276272), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                ' Second step, 400000 on the same afp + aft sum. Unlike Chart2MajorMilestone, Chart2MinorMilestone
                                ' stores the actual level on first crossing. Example: 1350000 /
                                ' 400000 = 3.375, so Chart2MinorMilestone becomes 3.
                                level = CInt(Math.Floor((RecordStore.afp(recordIndex) + RecordStore.aft(recordIndex)) / 400000))
                                If level > 0 And RecordStore.Chart2MinorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart2MinorMilestone(recordIndex) = level
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332655), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' This uses the same adr lookup among amo slots 0 to 500 as
                                    ' the 600000 step, but the minor step raises amy instead of
                                    ' amx. The two steps therefore keep separate per-slot counts
                                    ' in the same slot layout.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amy(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    ' The six ado columns are matched against aow as before, but
                                    ' the minor step raises apf where the major step raised ape.
                                    ' Empty columns are again skipped.
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.apf(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' On the minor step the matching ta slot raises wq instead of
                                    ' wp, and the az call and both fe texts use their own decoded
                                    ' fragments. The average test and the account and name lookup
                                    ' follow the same rules as in the 600000 step.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wq(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203276097), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276125))
                                            If (RecordStore.vi(slotIndex) + RecordStore.vj(slotIndex) + RecordStore.vl(slotIndex) + RecordStore.vk(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, slotIndex, RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203276038), RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203276069) & RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.up(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332655))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' On the minor step the matching tb slot raises abx instead of
                                    ' abw. The fe call passes 2 rather than 1 as its first
                                    ' argument, as every minor tb fe call in the title-keyed
                                    ' charts does.
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abx(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203276097), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276125))
                                            If (RecordStore.aag(slotIndex) + RecordStore.aah(slotIndex) + RecordStore.aaj(slotIndex) + RecordStore.aai(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(2, slotIndex, RecordStore.zf(slotIndex) & StringDecoder.GetString(1203276038), RecordStore.zf(slotIndex) & StringDecoder.GetString(1203276069) & RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.zj(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332655))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' The minor step credits a fixed 2 through AddStat, whereas
                                    ' the major step and first place draw from RandomBetween(1,
                                    ' 2).
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), 2, StringDecoder.GetString(1203340676))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart2MinorMilestone(recordIndex) > 0 And level > RecordStore.Chart2MinorMilestone(recordIndex) Then
                                    ' Because the first crossing already stored the actual level,
                                    ' later raises step up from there. Example: a flag stored at 3
                                    ' from 1350000 whose sum reaches 2100000 gets 2100000 / 400000
                                    ' = 5.25, level 5, so it moves from 3 to 5 in one run. No
                                    ' counters are raised on this path.
                                    RecordStore.Chart2MinorMilestone(recordIndex) = level
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        SessionTables.fe(RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex), RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart2MinorMilestone(recordIndex) & StringDecoder.GetString(1203276432), StringDecoder.GetString(1203275835) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart2MinorMilestone(recordIndex) & StringDecoder.GetString(1203276451), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                    End If
                                End If
                                ' Leaving the record scan here limits each ranked entry to one
                                ' slot update. The next entry starts its own scan again from slot
                                ' 0.
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Chart6Figure ranking, keyed on ahn & aib. Chart6BestPlacing, Chart6Placing and Chart6PreviousPlacing hold the best, current and
                ' previous placing by the same rules as Chart2BestPlacing, Chart2Placing and Chart2PreviousPlacing.
                For rankIndex = 0 To ajqCount - 1
                    ' The sorted index is again stored as position, and position + 1 is the
                    ' one-based Chart6Placing written below. Entry 0 takes the first-place branch,
                    ' since position equals rankIndex.
                    position = rankIndex
                    ' Only the value is tested here. The joined key cannot be Nothing, because
                    ' concatenating ahn and aib yields a string even when both are Nothing.
                    If ajqValues(rankIndex) > 0 Then
                        For recordIndex = 0 To 2000
                            ' A Chart6 entry belongs to the first slot whose live Chart6Figure
                            ' equals the value and whose ahn & aib equals the key. EventTitles and
                            ' EventArtists play no part, so a slot is ranked here by its ahn and
                            ' aib alone.
                            If RecordStore.Chart6Figure(recordIndex) = ajqValues(rankIndex) And RecordStore.ahn(recordIndex) & RecordStore.aib(recordIndex) = ajqKeys(rankIndex) Then
                                If position = 0 Then
                                    ' The board counters below (wr and wt on ta slots, aby and aca
                                    ' on tb slots) are raised only when Chart6BestPlacing is not already 1, so
                                    ' holding first place again is counted once.
                                    If RecordStore.Chart6BestPlacing(recordIndex) = 0 Or RecordStore.Chart6BestPlacing(recordIndex) > 1 Then
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) And RecordStore.Chart6BestPlacing(recordIndex) <> 1 Then
                                            ' The Chart6 first-place fe call takes 1 and 1 first
                                            ' and builds its texts from aib and from Chart6Figure
                                            ' rendered by FormatPlainNumber. The owner test reads
                                            ' aho rather than EventOwners.
                                            SessionTables.fe(1, 1, RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276400), StringDecoder.GetString(1203274681) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203274594) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart6Figure(recordIndex)) & StringDecoder.GetString(1203274876), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                            ' For the ahn & aib charts, the az calls pass aid
                                            ' where the title-keyed charts pass
                                            ' EventPerformerKinds, and aic where they pass
                                            ' EventPerformerIndexes.
                                            EventLogger.az(StringDecoder.GetString(1203276315), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), StringDecoder.GetString(1203276341) & RecordStore.ahn(recordIndex))
                                            EventLogger.az(StringDecoder.GetString(1203340972), RecordStore.aid(recordIndex), RecordStore.aic(recordIndex))
                                            ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332374), RecordStore.aho(recordIndex))
                                        End If
                                        ' Only the first ta slot whose ud, separator and ue join
                                        ' to aib is touched: wr is raised by one and wt is set to
                                        ' 1. Unlike the Chart2 first place, this block credits no
                                        ' account through AddStat.
                                        For slotIndex = 0 To RecordStore.ta
                                            If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                                RecordStore.wr(slotIndex) += 1
                                                RecordStore.wt(slotIndex) = 1
                                                Exit For
                                            End If
                                        Next
                                        ' The first tb slot whose zf equals aib has aby raised and
                                        ' aca set to 1. If aib matches no slot in either table,
                                        ' nothing is counted, but Chart6BestPlacing still becomes
                                        ' 1 below.
                                        For slotIndex = 0 To RecordStore.tb
                                            If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                                RecordStore.aby(slotIndex) += 1
                                                RecordStore.aca(slotIndex) = 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ' Chart6BestPlacing is set to 1 only after the counters, so the check above
                                    ' sees the value from before this run.
                                    RecordStore.Chart6BestPlacing(recordIndex) = 1
                                ElseIf RecordStore.Chart6BestPlacing(recordIndex) = 0 Then
                                    ' Same first-placing rule as Chart2BestPlacing.
                                    RecordStore.Chart6BestPlacing(recordIndex) = position + 1
                                ElseIf RecordStore.Chart6Placing(recordIndex) < RecordStore.Chart6BestPlacing(recordIndex) Then
                                    ' Chart6Placing still holds last run's placing here, as in the
                                    ' Chart2 rule. Example: Chart6BestPlacing 8 and last run's
                                    ' Chart6Placing 4 give a new best of 4, whatever this run's
                                    ' placing is.
                                    RecordStore.Chart6BestPlacing(recordIndex) = RecordStore.Chart6Placing(recordIndex)
                                End If
                                ' Same order rule as Chart2PreviousPlacing and Chart2Placing: the old Chart6Placing is saved before it
                                ' is overwritten.
                                RecordStore.Chart6PreviousPlacing(recordIndex) = RecordStore.Chart6Placing(recordIndex)
                                RecordStore.Chart6Placing(recordIndex) = position + 1
                                ' Step 300000 on Chart6NetTotal + Chart6CutTotal, and Chart6MajorMilestone starts at 1 on first crossing.
                                ' Example: 700000 gives 2.33, level 2, stored as 1 this run and
                                ' raised to 2 on a later run.
                                level = CInt(Math.Floor((RecordStore.Chart6NetTotal(recordIndex) + RecordStore.Chart6CutTotal(recordIndex)) / 300000))
                                If level > 0 And RecordStore.Chart6MajorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart6MajorMilestone(recordIndex) = 1
                                    ' This ShowItemNotice call is limited to a record whose aho
                                    ' equals AccountCodes(0). The counter updates, RecordSiteVisit
                                    ' and AddStat that follow run for any owner.
                                    If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332721), RecordStore.aho(recordIndex))
                                    End If
                                    ' Chart6 records use the same adr and ado columns as the
                                    ' title-keyed charts. A crossing here therefore raises the
                                    ' same amx and ape tables that Chart2, Chart1, Chart3 and
                                    ' Chart4 major crossings raise, without recording which chart
                                    ' caused each count.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amx(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.ape(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' RecordSiteVisit receives aho and two decoded strings. It
                                    ' sits outside any owner test, so the first crossing of any
                                    ' owner's record triggers it.
                                    ScoreHelpers.RecordSiteVisit(RecordStore.aho(recordIndex), StringDecoder.GetString(1203324013), StringDecoder.GetString(1203340676))
                                    ' The ahn & aib charts match ta slots against aib, raise wp
                                    ' and credit the slot's up account through AddItemScore. There
                                    ' is no az call or average test on this path, and the scan
                                    ' stops at the first matching slot through the Exit For.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wp(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332721))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' The tb match compares zf with aib, raises abw and credits
                                    ' zj's generated name in the same way as the ta path, again
                                    ' without an average test or fe call.
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abw(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332721))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' This single az call comes after both board scans and passes
                                    ' aid, aib, and ahn with a decoded suffix. It runs even when
                                    ' aib matched no board slot.
                                    EventLogger.az(StringDecoder.GetString(1203276755), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276778))
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            ' Chart6 major crossings credit an amount from
                                            ' RandomBetween(1, 3), where the title-keyed charts
                                            ' use RandomBetween(1, 2). Only the first AccountCodes
                                            ' index equal to aho is credited.
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(1, 3)), StringDecoder.GetString(1203340676))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart6MajorMilestone(recordIndex) > 0 Then
                                    ' Chart6MajorMilestone only rises. The notice goes only to a record owned by
                                    ' AccountCodes(0) and uses aid and aic.
                                    If level > RecordStore.Chart6MajorMilestone(recordIndex) Then
                                        RecordStore.Chart6MajorMilestone(recordIndex) = level
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            ' The first two fe arguments are aid and aic, and the
                                            ' texts carry aib, ahn and the new
                                            ' Chart6MajorMilestone value. The closing decoded
                                            ' fragments are the same ones the Chart2 major rise
                                            ' uses.
                                            SessionTables.fe(RecordStore.aid(recordIndex), RecordStore.aic(recordIndex), RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart6MajorMilestone(recordIndex) & StringDecoder.GetString(1203275820), StringDecoder.GetString(1203275835) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart6MajorMilestone(recordIndex) & StringDecoder.GetString(1203276272), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                ' Step 100000 on the same Chart6NetTotal + Chart6CutTotal sum, and Chart6MinorMilestone also starts at 1.
                                ' Example: 250000 gives level 2, stored as 1 now and raised to 2
                                ' on a later run.
                                level = CInt(Math.Floor((RecordStore.Chart6NetTotal(recordIndex) + RecordStore.Chart6CutTotal(recordIndex)) / 100000))
                                If level > 0 And RecordStore.Chart6MinorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart6MinorMilestone(recordIndex) = 1
                                    If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333087), RecordStore.aho(recordIndex))
                                    End If
                                    ' The minor crossing calls RecordSiteVisit with its own
                                    ' decoded first string. Like every ahn & aib minor crossing,
                                    ' it raises no amy or apf counters; only the board counters wq
                                    ' and abx are touched below.
                                    ScoreHelpers.RecordSiteVisit(RecordStore.aho(recordIndex), StringDecoder.GetString(1203324028), StringDecoder.GetString(1203340676))
                                    ' wq at the first ta slot whose joined ud and ue equal aib is
                                    ' raised, and that slot's up account has its generated name
                                    ' credited with the minor item string.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wq(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203333087))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' abx at the first tb slot whose zf equals aib is raised. The
                                    ' zj account is credited through AddItemScore only when
                                    ' PrimaryNames or CurrentNames at its AccountCodes index is
                                    ' non-empty.
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abx(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203333087))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' az is called once after the board scans, with aid, aib and
                                    ' ahn plus a decoded suffix, whether or not either scan
                                    ' matched.
                                    EventLogger.az(StringDecoder.GetString(1203276716), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276735))
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            ' The minor crossing credits RandomBetween(3, 4), a
                                            ' larger draw than the major crossing's
                                            ' RandomBetween(1, 3).
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(3, 4)), StringDecoder.GetString(1203340676))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart6MinorMilestone(recordIndex) > 0 Then
                                    If level > RecordStore.Chart6MinorMilestone(recordIndex) Then
                                        ' Example: a flag stored at 1 after a first crossing at
                                        ' 250000 meets a later sum of 480000, which gives level 4.
                                        ' Chart6MinorMilestone jumps from 1 to 4 in one step, and
                                        ' the fe call runs once.
                                        RecordStore.Chart6MinorMilestone(recordIndex) = level
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.aid(recordIndex), RecordStore.aic(recordIndex), RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart6MinorMilestone(recordIndex) & StringDecoder.GetString(1203276432), StringDecoder.GetString(1203275835) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart6MinorMilestone(recordIndex) & StringDecoder.GetString(1203276451), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' The Chart2 and Chart6 arrays are emptied once both of their rankings have
                ' finished: Array.Clear sets the Long values to 0 and the keys to Nothing. When
                ' the first block is skipped, these arrays are not cleared here, and Finally drops
                ' the references instead.
                Array.Clear(afhValues, afhValues.GetLowerBound(0), afhValues.Length)
                Array.Clear(afhKeys, afhKeys.GetLowerBound(0), afhKeys.Length)
                Array.Clear(ajqValues, ajqValues.GetLowerBound(0), ajqValues.Length)
                Array.Clear(ajqKeys, ajqKeys.GetLowerBound(0), ajqKeys.Length)
            End If
            ' The other six rankings: Chart1Figure, Chart3Figure and Chart4Figure on EventTitles & EventArtists, and Chart5Figure, Chart7Figure and Chart8Figure on ahn &
            ' aib. Each reads only its own snapshot, so their order relative to the first block
            ' does not matter; with forceAll both blocks run in one call.
            If dayText = StringDecoder.GetString(1203354764) Or forceAll Then
                ' Chart1Figure ranking; Chart1BestPlacing, Chart1Placing and Chart1PreviousPlacing hold the best, current and previous placing.
                For rankIndex = 0 To afiCount - 1
                    ' position + 1 is the one-based Chart1Placing, and an afiCount of 0 skips this
                    ' loop.
                    position = rankIndex
                    If afiValues(rankIndex) > 0 Then
                        For recordIndex = 0 To 2000
                            ' Chart1 entries are found by live Chart1Figure plus EventTitles &
                            ' EventArtists. A Chart1 entry and a Chart2 entry for the same slot
                            ' each resolve to it independently.
                            If RecordStore.Chart1Figure(recordIndex) = afiValues(rankIndex) And RecordStore.EventTitles(recordIndex) & RecordStore.EventArtists(recordIndex) = afiKeys(rankIndex) Then
                                ' First-place notices are guarded by Chart1BestPlacing <> 1 so they are not
                                ' repeated.
                                If rankIndex = 0 Then
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) And RecordStore.Chart1BestPlacing(recordIndex) <> 1 Then
                                        ' The Chart1 fe call has the same shape as the Chart2 one,
                                        ' with Chart1Figure rendered by FormatPlainNumber and
                                        ' Chart1's own decoded fragments.
                                        SessionTables.fe(1, 1, RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203276647), StringDecoder.GetString(1203274681) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203276555) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart1Figure(recordIndex)) & StringDecoder.GetString(1203274876), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        EventLogger.az(StringDecoder.GetString(1203276844), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), StringDecoder.GetString(1203276849) & RecordStore.EventTitles(recordIndex))
                                        EventLogger.az(StringDecoder.GetString(1203340545), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex))
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332187), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' Each title-keyed chart shares its AddStat third argument
                                    ' with one ahn & aib chart: Chart2 with Chart6, Chart1 with
                                    ' Chart5, Chart3 with Chart7, and Chart4 with Chart8. This
                                    ' first-place credit uses the Chart1 string with
                                    ' RandomBetween(1, 2).
                                    For slotIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(slotIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(slotIndex), CInt(ScoreHelpers.RandomBetween(1, 2)), StringDecoder.GetString(1203341748))
                                            Exit For
                                        End If
                                    Next
                                    RecordStore.Chart1BestPlacing(recordIndex) = 1
                                ElseIf RecordStore.Chart1BestPlacing(recordIndex) = 0 Then
                                    ' A first-time Chart1 placing is taken as is. Example: sorted
                                    ' index 11 gives 12 for both Chart1BestPlacing and, below,
                                    ' Chart1Placing.
                                    RecordStore.Chart1BestPlacing(recordIndex) = position + 1
                                ElseIf RecordStore.Chart1Placing(recordIndex) < RecordStore.Chart1BestPlacing(recordIndex) Then
                                    ' Chart1BestPlacing improves only from last run's
                                    ' Chart1Placing, as it does for Chart2.
                                    RecordStore.Chart1BestPlacing(recordIndex) = RecordStore.Chart1Placing(recordIndex)
                                End If
                                ' Chart1Placing must be copied into Chart1PreviousPlacing before it takes the current placing.
                                RecordStore.Chart1PreviousPlacing(recordIndex) = RecordStore.Chart1Placing(recordIndex)
                                RecordStore.Chart1Placing(recordIndex) = position + 1
                                ' Step 1000000 on afq + afu, and Chart1MajorMilestone starts at 1. Example: 2500000
                                ' gives 2.5, level 2, stored as 1 now.
                                level = CInt(Math.Floor((RecordStore.afq(recordIndex) + RecordStore.afu(recordIndex)) / 1000000))
                                If level > 0 And RecordStore.Chart1MajorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart1MajorMilestone(recordIndex) = 1
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332793), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' Chart1 major crossings at 1000000 raise the same amx and ape
                                    ' tables as the Chart2 600000 step. A slot crossing both in
                                    ' one forceAll call is therefore counted twice at its adr
                                    ' slot.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amx(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.ape(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' The ta and tb handling on the Chart1 major crossing follows
                                    ' Chart2's. wp and abw are raised, az and fe use the Chart1
                                    ' decoded fragments, and the up or zj account has its
                                    ' generated name credited through AddItemScore.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wp(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203277283), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203277307))
                                            ' Example of the average test: 100, 100, 100 and 81
                                            ' sum to 381 and average 95.25, which passes.
                                            If (RecordStore.vi(slotIndex) + RecordStore.vj(slotIndex) + RecordStore.vl(slotIndex) + RecordStore.vk(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, slotIndex, RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203277235), RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203277150) & RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.up(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332793))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abw(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203277283), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203277307))
                                            If (RecordStore.aag(slotIndex) + RecordStore.aah(slotIndex) + RecordStore.aaj(slotIndex) + RecordStore.aai(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                ' The major tb fe call passes 1 as its first
                                                ' argument, as the Chart2 major one does.
                                                SessionTables.fe(1, slotIndex, RecordStore.zf(slotIndex) & StringDecoder.GetString(1203277235), RecordStore.zf(slotIndex) & StringDecoder.GetString(1203277150) & RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275544), StringDecoder.GetString(1203274763), RecordStore.zj(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332793))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' The Chart1 major crossing credits RandomBetween(1, 2) again.
                                    ' A first-place record that crosses 1000000 in the same run is
                                    ' credited in both places.
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(1, 2)), StringDecoder.GetString(1203341748))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart1MajorMilestone(recordIndex) > 0 Then
                                    ' Chart1MajorMilestone only rises; the notice goes only to a record owned by
                                    ' AccountCodes(0).
                                    If level > RecordStore.Chart1MajorMilestone(recordIndex) Then
                                        ' Example: a flag stored at 1 from 2500000 meets a sum of
                                        ' 4200000, level 4, so the flag becomes 4 and the fe call
                                        ' runs for that rise.
                                        RecordStore.Chart1MajorMilestone(recordIndex) = level
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex), RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart1MajorMilestone(recordIndex) & StringDecoder.GetString(1203277452), StringDecoder.GetString(1203275835) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart1MajorMilestone(recordIndex) & StringDecoder.GetString(1203277486), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                ' Step 500000 on the same afq + afu sum; Chart1MinorMilestone stores the actual
                                ' level. Example: 2500000 gives 5.
                                level = CInt(Math.Floor((RecordStore.afq(recordIndex) + RecordStore.afu(recordIndex)) / 500000))
                                If level > 0 And RecordStore.Chart1MinorMilestone(recordIndex) = 0 Then
                                    ' Chart1MinorMilestone takes the full level at once. Example:
                                    ' afq + afu of 1750000 gives 3.5, level 3, stored as 3.
                                    RecordStore.Chart1MinorMilestone(recordIndex) = level
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332655), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' The minor step raises amy and apf, mirroring the Chart2
                                    ' 400000 step.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amy(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.apf(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' On the Chart1 minor crossing, wq is raised at the matching
                                    ' ta slot, with the Chart1 minor az and fe fragments.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wq(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203277439), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203277323))
                                            If (RecordStore.vi(slotIndex) + RecordStore.vj(slotIndex) + RecordStore.vl(slotIndex) + RecordStore.vk(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, slotIndex, RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203277767), RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203277798) & RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.up(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332655))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abx(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203277439), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203277323))
                                            If (RecordStore.aag(slotIndex) + RecordStore.aah(slotIndex) + RecordStore.aaj(slotIndex) + RecordStore.aai(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                ' The minor tb fe call passes 2 as its first
                                                ' argument, matching every minor tb fe call in the
                                                ' title-keyed charts.
                                                SessionTables.fe(2, slotIndex, RecordStore.zf(slotIndex) & StringDecoder.GetString(1203277767), RecordStore.zf(slotIndex) & StringDecoder.GetString(1203277798) & RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.zj(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332655))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            ' The Chart1 minor crossing credits a fixed 2, as the
                                            ' Chart2 minor step does, under the Chart1 and Chart5
                                            ' AddStat string.
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), 2, StringDecoder.GetString(1203341748))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart1MajorMilestone(recordIndex) > 0 And level > RecordStore.Chart1MinorMilestone(recordIndex) Then
                                    RecordStore.Chart1MinorMilestone(recordIndex) = level
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        SessionTables.fe(RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex), RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart1MinorMilestone(recordIndex) & StringDecoder.GetString(1203277656), StringDecoder.GetString(1203275835) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart1MinorMilestone(recordIndex) & StringDecoder.GetString(1203277675), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Chart3Figure ranking; Chart3BestPlacing, Chart3Placing and Chart3PreviousPlacing hold the best, current and previous placing. The
                ' milestone steps are 500000 (Chart3MajorMilestone) and 100000 (Chart3MinorMilestone) on afr + afv.
                For rankIndex = 0 To afjCount - 1
                    ' This is the Chart3 ranking loop. position + 1 is the one-based
                    ' Chart3Placing, and an afjCount of 0 skips the loop.
                    position = rankIndex
                    If afjValues(rankIndex) > 0 Then
                        For recordIndex = 0 To 2000
                            ' The owner is found by live Chart3Figure and the joined title and
                            ' artist key. And evaluates both sides for every slot scanned.
                            If RecordStore.Chart3Figure(recordIndex) = afjValues(rankIndex) And RecordStore.EventTitles(recordIndex) & RecordStore.EventArtists(recordIndex) = afjKeys(rankIndex) Then
                                If rankIndex = 0 Then
                                    ' Guarded by Chart3BestPlacing <> 1 so a repeated first place is not
                                    ' announced again.
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) And RecordStore.Chart3BestPlacing(recordIndex) <> 1 Then
                                        ' The Chart3 first-place fe call is built from
                                        ' EventArtists and from Chart3Figure through
                                        ' FormatPlainNumber. Its middle decoded fragment is the
                                        ' one the Chart7 first place reuses.
                                        SessionTables.fe(1, 1, RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203277624), StringDecoder.GetString(1203274681) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203278056) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart3Figure(recordIndex)) & StringDecoder.GetString(1203274876), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        EventLogger.az(StringDecoder.GetString(1203278330), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), StringDecoder.GetString(1203278219) & RecordStore.EventTitles(recordIndex))
                                        EventLogger.az(StringDecoder.GetString(1203340575), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex))
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332572), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' The first-place credit for Chart3 uses RandomBetween(1, 2)
                                    ' with the decoded string shared by all Chart3 and Chart7
                                    ' AddStat calls.
                                    For slotIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(slotIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(slotIndex), CInt(ScoreHelpers.RandomBetween(1, 2)), StringDecoder.GetString(1203340685))
                                            Exit For
                                        End If
                                    Next
                                    RecordStore.Chart3BestPlacing(recordIndex) = 1
                                ElseIf RecordStore.Chart3BestPlacing(recordIndex) = 0 Then
                                    ' The first Chart3 placing is taken directly. Example: index 2
                                    ' gives Chart3BestPlacing 3, while index 0 never reaches this
                                    ' branch.
                                    RecordStore.Chart3BestPlacing(recordIndex) = position + 1
                                ElseIf RecordStore.Chart3Placing(recordIndex) < RecordStore.Chart3BestPlacing(recordIndex) Then
                                    ' The best placing is taken from last run's Chart3Placing,
                                    ' before that field is overwritten below.
                                    RecordStore.Chart3BestPlacing(recordIndex) = RecordStore.Chart3Placing(recordIndex)
                                End If
                                ' Chart3Placing must be saved into Chart3PreviousPlacing before it takes the current placing.
                                RecordStore.Chart3PreviousPlacing(recordIndex) = RecordStore.Chart3Placing(recordIndex)
                                RecordStore.Chart3Placing(recordIndex) = position + 1
                                ' Example: 1200000 gives 2.4, level 2, and Chart3MajorMilestone is stored as 1 on
                                ' first crossing.
                                level = CInt(Math.Floor((RecordStore.afr(recordIndex) + RecordStore.afv(recordIndex)) / 500000))
                                If level > 0 And RecordStore.Chart3MajorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart3MajorMilestone(recordIndex) = 1
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332793), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' These are the shared amx and ape tables again. When forceAll
                                    ' runs both blocks, a record crossing both the Chart2 and
                                    ' Chart3 major steps raises amx at its adr slot twice in one
                                    ' call.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amx(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.ape(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' The Chart3 major crossing raises wp on the matching ta slot
                                    ' and abw on the matching tb slot, with Chart3's own az and fe
                                    ' fragments.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wp(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203278270), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203278162))
                                            If (RecordStore.vi(slotIndex) + RecordStore.vj(slotIndex) + RecordStore.vl(slotIndex) + RecordStore.vk(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, slotIndex, RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203278083), RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203278122) & RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.up(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332793))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abw(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203278270), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203278162))
                                            ' This applies the same average test to the tb slot's
                                            ' aag, aah, aaj and aai, or passes outright when the
                                            ' owner is AccountCodes(0).
                                            If (RecordStore.aag(slotIndex) + RecordStore.aah(slotIndex) + RecordStore.aaj(slotIndex) + RecordStore.aai(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, slotIndex, RecordStore.zf(slotIndex) & StringDecoder.GetString(1203278083), RecordStore.zf(slotIndex) & StringDecoder.GetString(1203278122) & RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275544), StringDecoder.GetString(1203274763), RecordStore.zj(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332793))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' The Chart3 major crossing credits RandomBetween(1, 2) under
                                    ' the Chart3 and Chart7 AddStat string.
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(1, 2)), StringDecoder.GetString(1203340685))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart3MajorMilestone(recordIndex) > 0 Then
                                    ' Chart3MajorMilestone only rises; the notice goes only to a record owned by
                                    ' AccountCodes(0).
                                    If level > RecordStore.Chart3MajorMilestone(recordIndex) Then
                                        ' Example: a flag stored at 1 from 1200000 meets a sum of
                                        ' 2600000, which gives level 5, so the flag becomes 5.
                                        RecordStore.Chart3MajorMilestone(recordIndex) = level
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex), RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart3MajorMilestone(recordIndex) & StringDecoder.GetString(1203278423), StringDecoder.GetString(1203275835) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart3MajorMilestone(recordIndex) & StringDecoder.GetString(1203278442), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                ' Example: 1200000 / 100000 = 12, and Chart3MinorMilestone stores 12 on first
                                ' crossing.
                                level = CInt(Math.Floor((RecordStore.afr(recordIndex) + RecordStore.afv(recordIndex)) / 100000))
                                If level > 0 And RecordStore.Chart3MinorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart3MinorMilestone(recordIndex) = level
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332655), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' The minor crossing raises amy and apf at the record's
                                    ' matching slots, as in the other title-keyed charts.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amy(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.apf(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' The Chart3 minor crossing raises wq on the matching ta slot
                                    ' and abx on the matching tb slot, with its own decoded
                                    ' fragments.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wq(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203278397), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203278805))
                                            If (RecordStore.vi(slotIndex) + RecordStore.vj(slotIndex) + RecordStore.vl(slotIndex) + RecordStore.vk(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, slotIndex, RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203278842), RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203278757) & RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.up(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332655))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abx(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203278397), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203278805))
                                            If (RecordStore.aag(slotIndex) + RecordStore.aah(slotIndex) + RecordStore.aaj(slotIndex) + RecordStore.aai(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(2, slotIndex, RecordStore.zf(slotIndex) & StringDecoder.GetString(1203278842), RecordStore.zf(slotIndex) & StringDecoder.GetString(1203278757) & RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.zj(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332655))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' The Chart3 minor crossing credits a fixed 2.
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), 2, StringDecoder.GetString(1203340685))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart3MajorMilestone(recordIndex) > 0 And level > RecordStore.Chart3MinorMilestone(recordIndex) Then
                                    RecordStore.Chart3MinorMilestone(recordIndex) = level
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        SessionTables.fe(RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex), RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart3MinorMilestone(recordIndex) & StringDecoder.GetString(1203278608), StringDecoder.GetString(1203275835) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart3MinorMilestone(recordIndex) & StringDecoder.GetString(1203278639), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Chart4Figure ranking; Chart4BestPlacing, Chart4Placing and Chart4PreviousPlacing hold the best, current and previous placing. The
                ' steps are 250000 (Chart4MajorMilestone) and 100000 (Chart4MinorMilestone) on afs + afw.
                For rankIndex = 0 To afkCount - 1
                    ' This is the Chart4 ranking loop over afkCount entries, with position + 1 as
                    ' the one-based Chart4Placing.
                    position = rankIndex
                    If afkValues(rankIndex) > 0 Then
                        For recordIndex = 0 To 2000
                            ' The owner is found by live Chart4Figure and EventTitles &
                            ' EventArtists, and the first match wins.
                            If RecordStore.Chart4Figure(recordIndex) = afkValues(rankIndex) And RecordStore.EventTitles(recordIndex) & RecordStore.EventArtists(recordIndex) = afkKeys(rankIndex) Then
                                If rankIndex = 0 Then
                                    ' Guarded by Chart4BestPlacing <> 1 so a repeated first place is not
                                    ' announced again.
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) And RecordStore.Chart4BestPlacing(recordIndex) <> 1 Then
                                        ' The Chart4 first-place fe call has the same shape as the
                                        ' others. Its middle decoded fragment is the one the
                                        ' Chart8 first place reuses.
                                        SessionTables.fe(1, 1, RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203279094), StringDecoder.GetString(1203274681) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203279013) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart4Figure(recordIndex)) & StringDecoder.GetString(1203274876), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        EventLogger.az(StringDecoder.GetString(1203279285), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), StringDecoder.GetString(1203279172) & RecordStore.EventTitles(recordIndex))
                                        EventLogger.az(StringDecoder.GetString(1203340593), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex))
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332499), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' The first-place credit for Chart4 draws RandomBetween(1, 2)
                                    ' under the string shared by the Chart4 and Chart8 AddStat
                                    ' calls.
                                    For slotIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(slotIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(slotIndex), CInt(ScoreHelpers.RandomBetween(1, 2)), StringDecoder.GetString(1203340690))
                                            Exit For
                                        End If
                                    Next
                                    RecordStore.Chart4BestPlacing(recordIndex) = 1
                                ElseIf RecordStore.Chart4BestPlacing(recordIndex) = 0 Then
                                    ' A first-time Chart4 placing is taken as is. Example: index 9
                                    ' gives 10.
                                    RecordStore.Chart4BestPlacing(recordIndex) = position + 1
                                ElseIf RecordStore.Chart4Placing(recordIndex) < RecordStore.Chart4BestPlacing(recordIndex) Then
                                    ' The best placing is taken from last run's Chart4Placing, one
                                    ' run behind the current placing.
                                    RecordStore.Chart4BestPlacing(recordIndex) = RecordStore.Chart4Placing(recordIndex)
                                End If
                                ' Chart4Placing must be saved into Chart4PreviousPlacing before it takes the current placing.
                                RecordStore.Chart4PreviousPlacing(recordIndex) = RecordStore.Chart4Placing(recordIndex)
                                RecordStore.Chart4Placing(recordIndex) = position + 1
                                ' Example: 600000 gives 2.4, level 2, and Chart4MajorMilestone is stored as 1 on
                                ' first crossing.
                                level = CInt(Math.Floor((RecordStore.afs(recordIndex) + RecordStore.afw(recordIndex)) / 250000))
                                If level > 0 And RecordStore.Chart4MajorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart4MajorMilestone(recordIndex) = 1
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332793), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' The major crossing at 250000 raises amx and ape, the same
                                    ' tables as the other major steps.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amx(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.ape(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' The Chart4 major crossing raises wp and abw on matching
                                    ' board slots, with Chart4's az and fe fragments.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wp(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203279213), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203279111))
                                            If (RecordStore.vi(slotIndex) + RecordStore.vj(slotIndex) + RecordStore.vl(slotIndex) + RecordStore.vk(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, slotIndex, RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203279158), RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203279571) & RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.up(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332793))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abw(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203279213), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203279111))
                                            If (RecordStore.aag(slotIndex) + RecordStore.aah(slotIndex) + RecordStore.aaj(slotIndex) + RecordStore.aai(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, slotIndex, RecordStore.zf(slotIndex) & StringDecoder.GetString(1203279158), RecordStore.zf(slotIndex) & StringDecoder.GetString(1203279571) & RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275544), StringDecoder.GetString(1203274763), RecordStore.zj(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332793))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' The Chart4 major crossing credits RandomBetween(1, 2).
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(1, 2)), StringDecoder.GetString(1203340690))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart4MajorMilestone(recordIndex) > 0 Then
                                    ' Chart4MajorMilestone only rises; the notice goes only to a record owned by
                                    ' AccountCodes(0).
                                    If level > RecordStore.Chart4MajorMilestone(recordIndex) Then
                                        ' Example: a flag stored at 1 from 600000 meets a sum of
                                        ' 1100000, which gives 4.4, level 4, so the flag becomes
                                        ' 4.
                                        RecordStore.Chart4MajorMilestone(recordIndex) = level
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex), RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart4MajorMilestone(recordIndex) & StringDecoder.GetString(1203279486), StringDecoder.GetString(1203275835) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart4MajorMilestone(recordIndex) & StringDecoder.GetString(1203279383), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                ' Example: 600000 / 100000 = 6, and Chart4MinorMilestone stores 6 on first
                                ' crossing.
                                level = CInt(Math.Floor((RecordStore.afs(recordIndex) + RecordStore.afw(recordIndex)) / 100000))
                                If level > 0 And RecordStore.Chart4MinorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart4MinorMilestone(recordIndex) = level
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332655), RecordStore.EventOwners(recordIndex))
                                    End If
                                    ' The minor crossing at 100000 raises amy and apf.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amy(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.apf(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' The Chart4 minor crossing raises wq and abx, with its own az
                                    ' and fe fragments.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wq(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203279839), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203279861))
                                            If (RecordStore.vi(slotIndex) + RecordStore.vj(slotIndex) + RecordStore.vl(slotIndex) + RecordStore.vk(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, slotIndex, RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203279768), RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203279801) & RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.up(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332655))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.EventArtists(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abx(slotIndex) += 1
                                            EventLogger.az(StringDecoder.GetString(1203279839), RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventArtists(recordIndex), RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203279861))
                                            If (RecordStore.aag(slotIndex) + RecordStore.aah(slotIndex) + RecordStore.aaj(slotIndex) + RecordStore.aai(slotIndex)) / 4 > 95 Or RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(2, slotIndex, RecordStore.zf(slotIndex) & StringDecoder.GetString(1203279768), RecordStore.zf(slotIndex) & StringDecoder.GetString(1203279801) & RecordStore.zf(slotIndex) & StringDecoder.GetString(1203275492), StringDecoder.GetString(1203274763), RecordStore.zj(slotIndex), StringDecoder.GetString(1203275750), False, String.Empty, String.Empty)
                                            End If
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332655))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' The Chart4 minor crossing credits a fixed 2.
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), 2, StringDecoder.GetString(1203340690))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart4MajorMilestone(recordIndex) > 0 And level > RecordStore.Chart4MinorMilestone(recordIndex) Then
                                    RecordStore.Chart4MinorMilestone(recordIndex) = level
                                    If RecordStore.EventOwners(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        SessionTables.fe(RecordStore.EventPerformerKinds(recordIndex), RecordStore.EventPerformerIndexes(recordIndex), RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart4MinorMilestone(recordIndex) & StringDecoder.GetString(1203279658), StringDecoder.GetString(1203275835) & RecordStore.EventArtists(recordIndex) & StringDecoder.GetString(1203275784) & RecordStore.EventTitles(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart4MinorMilestone(recordIndex) & StringDecoder.GetString(1203280071), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Chart5Figure ranking; Chart5BestPlacing, Chart5Placing and Chart5PreviousPlacing hold the best, current and previous placing. The
                ' steps are 1000000 (Chart5MajorMilestone) and 500000 (Chart5MinorMilestone) on Chart5NetTotal + Chart5CutTotal, and both flags start at
                ' 1.
                For rankIndex = 0 To ajrCount - 1
                    ' This is the Chart5 ranking loop over ajrCount entries, keyed on ahn & aib.
                    position = rankIndex
                    If ajrValues(rankIndex) > 0 Then
                        For recordIndex = 0 To 2000
                            ' The owner is the first slot with equal live Chart5Figure and equal
                            ' ahn & aib.
                            If RecordStore.Chart5Figure(recordIndex) = ajrValues(rankIndex) And RecordStore.ahn(recordIndex) & RecordStore.aib(recordIndex) = ajrKeys(rankIndex) Then
                                If position = 0 Then
                                    ' Board counters are raised only when Chart5BestPlacing is not already 1.
                                    If RecordStore.Chart5BestPlacing(recordIndex) = 0 Or RecordStore.Chart5BestPlacing(recordIndex) > 1 Then
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) And RecordStore.Chart5BestPlacing(recordIndex) <> 1 Then
                                            ' The Chart5 first-place fe call uses aib and
                                            ' Chart5Figure, and its middle decoded fragment is the
                                            ' one Chart1 uses.
                                            SessionTables.fe(1, 1, RecordStore.aib(recordIndex) & StringDecoder.GetString(1203280003), StringDecoder.GetString(1203274681) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276555) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart5Figure(recordIndex)) & StringDecoder.GetString(1203274876), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                            EventLogger.az(StringDecoder.GetString(1203280054), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), StringDecoder.GetString(1203279936) & RecordStore.ahn(recordIndex))
                                            EventLogger.az(StringDecoder.GetString(1203341031), RecordStore.aid(recordIndex), RecordStore.aic(recordIndex))
                                            ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332438), RecordStore.aho(recordIndex))
                                        End If
                                        ' wr is raised at the matching ta slot, as in Chart6. ws
                                        ' is set to position + 1, and since this branch runs only
                                        ' when position is 0, ws receives 1.
                                        For slotIndex = 0 To RecordStore.ta
                                            If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                                RecordStore.wr(slotIndex) += 1
                                                RecordStore.ws(slotIndex) = position + 1
                                                Exit For
                                            End If
                                        Next
                                        ' aby is raised at the matching tb slot, and abz gets
                                        ' position + 1, which is 1 in this branch.
                                        For slotIndex = 0 To RecordStore.tb
                                            If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                                RecordStore.aby(slotIndex) += 1
                                                RecordStore.abz(slotIndex) = position + 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ' Chart5BestPlacing is set after the counters so the guard above sees the
                                    ' value from before this run.
                                    RecordStore.Chart5BestPlacing(recordIndex) = 1
                                ElseIf RecordStore.Chart5BestPlacing(recordIndex) = 0 Then
                                    ' A first-time Chart5 placing is taken directly from the
                                    ' sorted index plus one.
                                    RecordStore.Chart5BestPlacing(recordIndex) = position + 1
                                ElseIf RecordStore.Chart5Placing(recordIndex) < RecordStore.Chart5BestPlacing(recordIndex) Then
                                    ' The best placing is taken from last run's Chart5Placing.
                                    RecordStore.Chart5BestPlacing(recordIndex) = RecordStore.Chart5Placing(recordIndex)
                                End If
                                ' Chart5Placing must be saved into Chart5PreviousPlacing before it takes the current placing.
                                RecordStore.Chart5PreviousPlacing(recordIndex) = RecordStore.Chart5Placing(recordIndex)
                                RecordStore.Chart5Placing(recordIndex) = position + 1
                                ' Example: Chart5NetTotal + Chart5CutTotal of 3400000 gives 3.4,
                                ' level 3, and the flag is stored as 1 this run.
                                level = CInt(Math.Floor((RecordStore.Chart5NetTotal(recordIndex) + RecordStore.Chart5CutTotal(recordIndex)) / 1000000))
                                If level > 0 And RecordStore.Chart5MajorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart5MajorMilestone(recordIndex) = 1
                                    If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332721), RecordStore.aho(recordIndex))
                                    End If
                                    ' The major crossing raises amx and ape at the record's
                                    ' matching adr and ado slots.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amx(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.ape(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' RecordSiteVisit is called for any owner, with aho and two
                                    ' decoded strings.
                                    ScoreHelpers.RecordSiteVisit(RecordStore.aho(recordIndex), StringDecoder.GetString(1203324013), StringDecoder.GetString(1203340776))
                                    ' wp is raised on the matching ta slot, and the slot's up
                                    ' account is credited through AddItemScore.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wp(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332721))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abw(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332721))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' az is called once after the board scans.
                                    EventLogger.az(StringDecoder.GetString(1203279985), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203279880))
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            ' The Chart5 major crossing credits RandomBetween(1,
                                            ' 3) under the Chart1 and Chart5 string.
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(1, 3)), StringDecoder.GetString(1203341748))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart5MajorMilestone(recordIndex) > 0 Then
                                    ' Chart5MajorMilestone only rises; the notice uses aid and aic and goes only to
                                    ' a record owned by AccountCodes(0).
                                    If level > RecordStore.Chart5MajorMilestone(recordIndex) Then
                                        ' Example: a flag stored at 1 from 3400000 meets a sum of
                                        ' 5200000, level 5, so the flag becomes 5.
                                        RecordStore.Chart5MajorMilestone(recordIndex) = level
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.aid(recordIndex), RecordStore.aic(recordIndex), RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart5MajorMilestone(recordIndex) & StringDecoder.GetString(1203280327), StringDecoder.GetString(1203275835) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart5MajorMilestone(recordIndex) & StringDecoder.GetString(1203277486), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                ' Example: 1200000 / 500000 = 2.4, level 2, and Chart5MinorMilestone is stored as 1
                                ' on first crossing.
                                level = CInt(Math.Floor((RecordStore.Chart5NetTotal(recordIndex) + RecordStore.Chart5CutTotal(recordIndex)) / 500000))
                                ' Example: 3400000 / 500000 = 6.8, level 6, and
                                ' Chart5MinorMilestone is stored as 1 on first crossing.
                                If level > 0 And RecordStore.Chart5MinorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart5MinorMilestone(recordIndex) = 1
                                    If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333087), RecordStore.aho(recordIndex))
                                    End If
                                    ' The minor crossing calls RecordSiteVisit with its own
                                    ' decoded first string and raises no amy or apf counters.
                                    ScoreHelpers.RecordSiteVisit(RecordStore.aho(recordIndex), StringDecoder.GetString(1203324028), StringDecoder.GetString(1203340776))
                                    ' wq is raised on the matching ta slot, and abx on the
                                    ' matching tb slot below.
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wq(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203333087))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abx(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203333087))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' az is called once after the board scans.
                                    EventLogger.az(StringDecoder.GetString(1203280350), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203280361))
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            ' The Chart5 minor crossing credits RandomBetween(3,
                                            ' 4).
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(3, 4)), StringDecoder.GetString(1203341748))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart5MinorMilestone(recordIndex) > 0 Then
                                    ' Chart5MinorMilestone only rises; the notice goes only to a record owned by
                                    ' AccountCodes(0).
                                    If level > RecordStore.Chart5MinorMilestone(recordIndex) Then
                                        ' Example: a flag stored at 1 from 1200000 meets a sum of
                                        ' 2600000, level 5, so the flag jumps to 5.
                                        RecordStore.Chart5MinorMilestone(recordIndex) = level
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.aid(recordIndex), RecordStore.aic(recordIndex), RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart5MinorMilestone(recordIndex) & StringDecoder.GetString(1203277656), StringDecoder.GetString(1203275835) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart5MinorMilestone(recordIndex) & StringDecoder.GetString(1203277675), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' The Chart1 and Chart5 arrays are emptied here, because neither ranking reads
                ' them again in this call.
                Array.Clear(afiValues, afiValues.GetLowerBound(0), afiValues.Length)
                Array.Clear(afiKeys, afiKeys.GetLowerBound(0), afiKeys.Length)
                Array.Clear(ajrValues, ajrValues.GetLowerBound(0), ajrValues.Length)
                Array.Clear(ajrKeys, ajrKeys.GetLowerBound(0), ajrKeys.Length)
                ' Chart7Figure ranking; Chart7BestPlacing, Chart7Placing and Chart7PreviousPlacing hold the best, current and previous placing. The
                ' steps are 500000 (Chart7MajorMilestone) and 100000 (Chart7MinorMilestone) on Chart7NetTotal + Chart7CutTotal, and both flags start at 1.
                For rankIndex = 0 To ajsCount - 1
                    ' This is the Chart7 ranking loop over ajsCount entries, keyed on ahn & aib.
                    position = rankIndex
                    If ajsValues(rankIndex) > 0 Then
                        For recordIndex = 0 To 2000
                            ' The owner is the first slot with equal live Chart7Figure and equal
                            ' ahn & aib.
                            If RecordStore.Chart7Figure(recordIndex) = ajsValues(rankIndex) And RecordStore.ahn(recordIndex) & RecordStore.aib(recordIndex) = ajsKeys(rankIndex) Then
                                If position = 0 Then
                                    ' Board counters are raised only when Chart7BestPlacing is not already 1.
                                    If RecordStore.Chart7BestPlacing(recordIndex) = 0 Or RecordStore.Chart7BestPlacing(recordIndex) > 1 Then
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) And RecordStore.Chart7BestPlacing(recordIndex) <> 1 Then
                                            ' The Chart7 first-place fe call uses aib and
                                            ' Chart7Figure, and its middle decoded fragment is the
                                            ' one Chart3 uses.
                                            SessionTables.fe(1, 1, RecordStore.aib(recordIndex) & StringDecoder.GetString(1203280292), StringDecoder.GetString(1203274681) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203278056) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart7Figure(recordIndex)) & StringDecoder.GetString(1203274876), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                            EventLogger.az(StringDecoder.GetString(1203280203), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), StringDecoder.GetString(1203280225) & RecordStore.ahn(recordIndex))
                                            EventLogger.az(StringDecoder.GetString(1203341052), RecordStore.aid(recordIndex), RecordStore.aic(recordIndex))
                                            ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332803), RecordStore.aho(recordIndex))
                                        End If
                                        ' wr is raised and wu set to 1 at the matching ta slot,
                                        ' since position is 0 in this branch.
                                        For slotIndex = 0 To RecordStore.ta
                                            If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                                RecordStore.wr(slotIndex) += 1
                                                RecordStore.wu(slotIndex) = position + 1
                                                Exit For
                                            End If
                                        Next
                                        ' aby is raised and acb set to 1 at the matching tb slot.
                                        For slotIndex = 0 To RecordStore.tb
                                            If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                                RecordStore.aby(slotIndex) += 1
                                                RecordStore.acb(slotIndex) = position + 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ' Nothing in this method moves Chart7BestPlacing away from 1
                                    ' once it is set, so the guarded first-place calls and board
                                    ' counts above run only on the run the record first reaches
                                    ' the top.
                                    RecordStore.Chart7BestPlacing(recordIndex) = 1
                                ElseIf RecordStore.Chart7BestPlacing(recordIndex) = 0 Then
                                    ' A first-time Chart7 placing is taken directly.
                                    RecordStore.Chart7BestPlacing(recordIndex) = position + 1
                                ElseIf RecordStore.Chart7Placing(recordIndex) < RecordStore.Chart7BestPlacing(recordIndex) Then
                                    ' The best placing is taken from last run's Chart7Placing.
                                    RecordStore.Chart7BestPlacing(recordIndex) = RecordStore.Chart7Placing(recordIndex)
                                End If
                                ' Chart7Placing must be saved into Chart7PreviousPlacing before it takes the current placing.
                                RecordStore.Chart7PreviousPlacing(recordIndex) = RecordStore.Chart7Placing(recordIndex)
                                RecordStore.Chart7Placing(recordIndex) = position + 1
                                ' Example: Chart7NetTotal + Chart7CutTotal of 1250000 gives 2.5,
                                ' level 2, stored as 1 this run.
                                level = CInt(Math.Floor((RecordStore.Chart7NetTotal(recordIndex) + RecordStore.Chart7CutTotal(recordIndex)) / 500000))
                                If level > 0 And RecordStore.Chart7MajorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart7MajorMilestone(recordIndex) = 1
                                    If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332721), RecordStore.aho(recordIndex))
                                    End If
                                    ' The major crossing raises amx and ape at the record's
                                    ' matching adr and ado slots.
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amx(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.ape(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' RecordSiteVisit is called for any owner, with aho and two
                                    ' decoded strings.
                                    ScoreHelpers.RecordSiteVisit(RecordStore.aho(recordIndex), StringDecoder.GetString(1203324013), StringDecoder.GetString(1203340685))
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wp(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332721))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abw(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332721))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' az is called once after the board scans.
                                    EventLogger.az(StringDecoder.GetString(1203280139), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203280174))
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            ' The Chart7 major crossing credits RandomBetween(1,
                                            ' 3) under the Chart3 and Chart7 string.
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(1, 3)), StringDecoder.GetString(1203340685))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart7MajorMilestone(recordIndex) > 0 Then
                                    ' Example: a flag stored at 1 from 1250000 meets a sum of
                                    ' 2100000, level 4, so the flag becomes 4. The level text
                                    ' fragments are the ones Chart3 uses.
                                    If level > RecordStore.Chart7MajorMilestone(recordIndex) Then
                                        RecordStore.Chart7MajorMilestone(recordIndex) = level
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.aid(recordIndex), RecordStore.aic(recordIndex), RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart7MajorMilestone(recordIndex) & StringDecoder.GetString(1203278423), StringDecoder.GetString(1203275835) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart7MajorMilestone(recordIndex) & StringDecoder.GetString(1203278442), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                ' Example: 1250000 / 100000 = 12.5, level 12, and the flag is
                                ' stored as 1 now and raised to 12 on a later run.
                                level = CInt(Math.Floor((RecordStore.Chart7NetTotal(recordIndex) + RecordStore.Chart7CutTotal(recordIndex)) / 100000))
                                If level > 0 And RecordStore.Chart7MinorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart7MinorMilestone(recordIndex) = 1
                                    If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333087), RecordStore.aho(recordIndex))
                                    End If
                                    ' The minor crossing calls RecordSiteVisit with its own first
                                    ' string and raises no amy or apf counters.
                                    ScoreHelpers.RecordSiteVisit(RecordStore.aho(recordIndex), StringDecoder.GetString(1203324028), StringDecoder.GetString(1203340685))
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wq(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203333087))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abx(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203333087))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' az is called once after the board scans.
                                    EventLogger.az(StringDecoder.GetString(1203280606), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276735))
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            ' The Chart7 minor crossing credits RandomBetween(3,
                                            ' 4).
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(3, 4)), StringDecoder.GetString(1203340685))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart7MinorMilestone(recordIndex) > 0 Then
                                    ' The flag only rises, and the fe call runs for a record owned
                                    ' by AccountCodes(0).
                                    If level > RecordStore.Chart7MinorMilestone(recordIndex) Then
                                        RecordStore.Chart7MinorMilestone(recordIndex) = level
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.aid(recordIndex), RecordStore.aic(recordIndex), RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart7MinorMilestone(recordIndex) & StringDecoder.GetString(1203278608), StringDecoder.GetString(1203275835) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart7MinorMilestone(recordIndex) & StringDecoder.GetString(1203278639), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' The Chart3 and Chart7 arrays are emptied here, once both of their rankings are
                ' done.
                Array.Clear(afjValues, afjValues.GetLowerBound(0), afjValues.Length)
                Array.Clear(afjKeys, afjKeys.GetLowerBound(0), afjKeys.Length)
                Array.Clear(ajsValues, ajsValues.GetLowerBound(0), ajsValues.Length)
                Array.Clear(ajsKeys, ajsKeys.GetLowerBound(0), ajsKeys.Length)
                ' Chart8Figure ranking; Chart8BestPlacing, Chart8Placing and Chart8PreviousPlacing hold the best, current and previous placing. The
                ' steps are 500000 (Chart8MajorMilestone) and 100000 (Chart8MinorMilestone) on Chart8NetTotal + Chart8CutTotal, and both flags start at 1.
                For rankIndex = 0 To ajtCount - 1
                    ' This is the Chart8 ranking loop over ajtCount entries.
                    position = rankIndex
                    If ajtValues(rankIndex) > 0 Then
                        For recordIndex = 0 To 2000
                            ' The owner is the first slot with equal live Chart8Figure and equal
                            ' ahn & aib.
                            If RecordStore.Chart8Figure(recordIndex) = ajtValues(rankIndex) And RecordStore.ahn(recordIndex) & RecordStore.aib(recordIndex) = ajtKeys(rankIndex) Then
                                If position = 0 Then
                                    ' Board counters are raised only when Chart8BestPlacing is not already 1.
                                    If RecordStore.Chart8BestPlacing(recordIndex) = 0 Or RecordStore.Chart8BestPlacing(recordIndex) > 1 Then
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) And RecordStore.Chart8BestPlacing(recordIndex) <> 1 Then
                                            ' The Chart8 first-place fe call uses aib and
                                            ' Chart8Figure, and its middle decoded fragment is the
                                            ' one Chart4 uses.
                                            SessionTables.fe(1, 1, RecordStore.aib(recordIndex) & StringDecoder.GetString(1203280629), StringDecoder.GetString(1203274681) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203279013) & ScoreHelpers.FormatPlainNumber(RecordStore.Chart8Figure(recordIndex)) & StringDecoder.GetString(1203274876), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                            EventLogger.az(StringDecoder.GetString(1203280539), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), StringDecoder.GetString(1203280567) & RecordStore.ahn(recordIndex))
                                            EventLogger.az(StringDecoder.GetString(1203340949), RecordStore.aid(recordIndex), RecordStore.aic(recordIndex))
                                            ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332736), RecordStore.aho(recordIndex))
                                        End If
                                        ' wr is raised and wv set to 1 at the matching ta slot.
                                        For slotIndex = 0 To RecordStore.ta
                                            If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                                RecordStore.wr(slotIndex) += 1
                                                RecordStore.wv(slotIndex) = position + 1
                                                Exit For
                                            End If
                                        Next
                                        ' aby is raised and acc set to 1 at the matching tb slot.
                                        For slotIndex = 0 To RecordStore.tb
                                            If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                                RecordStore.aby(slotIndex) += 1
                                                RecordStore.acc(slotIndex) = position + 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ' Chart8BestPlacing is set to 1 even when neither board scan
                                    ' matched.
                                    RecordStore.Chart8BestPlacing(recordIndex) = 1
                                ElseIf RecordStore.Chart8BestPlacing(recordIndex) = 0 Then
                                    ' A first-time Chart8 placing is taken directly.
                                    RecordStore.Chart8BestPlacing(recordIndex) = position + 1
                                ElseIf RecordStore.Chart8Placing(recordIndex) < RecordStore.Chart8BestPlacing(recordIndex) Then
                                    ' The best placing is taken from last run's Chart8Placing.
                                    RecordStore.Chart8BestPlacing(recordIndex) = RecordStore.Chart8Placing(recordIndex)
                                End If
                                ' Chart8Placing must be saved into Chart8PreviousPlacing before it takes the current placing.
                                RecordStore.Chart8PreviousPlacing(recordIndex) = RecordStore.Chart8Placing(recordIndex)
                                RecordStore.Chart8Placing(recordIndex) = position + 1
                                ' Example: Chart8NetTotal + Chart8CutTotal of 750000 gives 1.5,
                                ' level 1, and the flag is stored as 1.
                                level = CInt(Math.Floor((RecordStore.Chart8NetTotal(recordIndex) + RecordStore.Chart8CutTotal(recordIndex)) / 500000))
                                If level > 0 And RecordStore.Chart8MajorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart8MajorMilestone(recordIndex) = 1
                                    If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203332721), RecordStore.aho(recordIndex))
                                    End If
                                    For slotIndex = 0 To 500
                                        If RecordStore.adr(recordIndex) = RecordStore.amo(slotIndex) Then
                                            RecordStore.amx(slotIndex) += 1
                                            Exit For
                                        End If
                                    Next
                                    For subIndex = 0 To 5
                                        If RecordStore.ado(recordIndex, subIndex) <> String.Empty Then
                                            For slotIndex = 0 To 500
                                                If RecordStore.ado(recordIndex, subIndex) = RecordStore.aow(slotIndex) Then
                                                    RecordStore.ape(slotIndex) += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' RecordSiteVisit is called for any owner.
                                    ScoreHelpers.RecordSiteVisit(RecordStore.aho(recordIndex), StringDecoder.GetString(1203324013), StringDecoder.GetString(1203340690))
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wp(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332721))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abw(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203332721))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' az is called once after the board scans.
                                    EventLogger.az(StringDecoder.GetString(1203280479), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203280496))
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            ' The Chart8 major crossing credits RandomBetween(1,
                                            ' 3).
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(1, 3)), StringDecoder.GetString(1203340690))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart8MajorMilestone(recordIndex) > 0 Then
                                    ' Example: a flag stored at 1 from 750000 meets a sum of
                                    ' 1600000, level 3, so the flag becomes 3.
                                    If level > RecordStore.Chart8MajorMilestone(recordIndex) Then
                                        RecordStore.Chart8MajorMilestone(recordIndex) = level
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.aid(recordIndex), RecordStore.aic(recordIndex), RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart8MajorMilestone(recordIndex) & StringDecoder.GetString(1203279486), StringDecoder.GetString(1203275835) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart8MajorMilestone(recordIndex) & StringDecoder.GetString(1203279383), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                ' Example: 750000 / 100000 = 7.5, level 7, and the flag is stored
                                ' as 1 now.
                                level = CInt(Math.Floor((RecordStore.Chart8NetTotal(recordIndex) + RecordStore.Chart8CutTotal(recordIndex)) / 100000))
                                If level > 0 And RecordStore.Chart8MinorMilestone(recordIndex) = 0 Then
                                    RecordStore.Chart8MinorMilestone(recordIndex) = 1
                                    If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333087), RecordStore.aho(recordIndex))
                                    End If
                                    ' The minor crossing calls RecordSiteVisit and raises no amy
                                    ' or apf counters.
                                    ScoreHelpers.RecordSiteVisit(RecordStore.aho(recordIndex), StringDecoder.GetString(1203324028), StringDecoder.GetString(1203340690))
                                    For slotIndex = 0 To RecordStore.ta
                                        If RecordStore.aib(recordIndex) = RecordStore.ud(slotIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(slotIndex) Then
                                            RecordStore.wq(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.up(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203333087))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    For slotIndex = 0 To RecordStore.tb
                                        If RecordStore.aib(recordIndex) = RecordStore.zf(slotIndex) Then
                                            RecordStore.abx(slotIndex) += 1
                                            For subIndex = 0 To RecordStore.MaxIndex
                                                If BatchProcessor.AccountCodes(subIndex) = RecordStore.zj(slotIndex) Then
                                                    If BatchProcessor.PrimaryNames(subIndex) <> String.Empty Or BatchProcessor.CurrentNames(subIndex) <> String.Empty Then
                                                        For nameIndex As Integer = 0 To 250
                                                            If BatchProcessor.PrimaryNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Or BatchProcessor.CurrentNames(subIndex) = BatchProcessor.GeneratedNames(nameIndex) Then
                                                                ItemCatalog2.AddItemScore(BatchProcessor.GeneratedNames(nameIndex), StringDecoder.GetString(1203333087))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                            Exit For
                                        End If
                                    Next
                                    ' az is called once after the board scans.
                                    EventLogger.az(StringDecoder.GetString(1203280422), RecordStore.aid(recordIndex), RecordStore.aib(recordIndex), RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203280435))
                                    For subIndex = 0 To RecordStore.MaxIndex
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(subIndex) Then
                                            ' The Chart8 minor crossing credits RandomBetween(3,
                                            ' 4).
                                            BatchProcessor.AddStat(BatchProcessor.AccountCodes(subIndex), CInt(ScoreHelpers.RandomBetween(3, 4)), StringDecoder.GetString(1203340690))
                                            Exit For
                                        End If
                                    Next
                                ElseIf level > 0 And RecordStore.Chart8MinorMilestone(recordIndex) > 0 Then
                                    ' Chart8MinorMilestone only rises; the notice goes only to a record owned by
                                    ' AccountCodes(0).
                                    If level > RecordStore.Chart8MinorMilestone(recordIndex) Then
                                        RecordStore.Chart8MinorMilestone(recordIndex) = level
                                        If RecordStore.aho(recordIndex) = BatchProcessor.AccountCodes(0) Then
                                            SessionTables.fe(RecordStore.aid(recordIndex), RecordStore.aic(recordIndex), RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203275807) & RecordStore.Chart8MinorMilestone(recordIndex) & StringDecoder.GetString(1203279658), StringDecoder.GetString(1203275835) & RecordStore.aib(recordIndex) & StringDecoder.GetString(1203276702) & RecordStore.ahn(recordIndex) & StringDecoder.GetString(1203276251) & RecordStore.Chart8MinorMilestone(recordIndex) & StringDecoder.GetString(1203280071), StringDecoder.GetString(1203274763), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        End If
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' The Chart4 and Chart8 arrays are emptied here, after their rankings.
                Array.Clear(afkValues, afkValues.GetLowerBound(0), afkValues.Length)
                Array.Clear(afkKeys, afkKeys.GetLowerBound(0), afkKeys.Length)
                Array.Clear(ajtValues, ajtValues.GetLowerBound(0), ajtValues.Length)
                Array.Clear(ajtKeys, ajtKeys.GetLowerBound(0), ajtKeys.Length)
            End If
        Catch ex As Exception
            ' The log text joins a decoded prefix, the exception message, the decoded separator
            ' that also sits between ud and ue, and the full ToString output. The exception is not
            ' rethrown, so the call returns normally, and the next call takes fresh snapshots from
            ' whatever this one had already written.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203280869) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            ' Finally resets every local and drops the array and comparer references whether or
            ' not an exception occurred. None of these assignments touches RecordStore or
            ' BatchProcessor, so the results written above are unaffected.
            rankIndex = 0
            recordIndex = 0
            slotIndex = 0
            afiComparer = Nothing
            afhComparer = Nothing
            afjComparer = Nothing
            afkComparer = Nothing
            ajrComparer = Nothing
            ajqComparer = Nothing
            ajsComparer = Nothing
            ajtComparer = Nothing
            afiValues = Nothing
            afiKeys = Nothing
            ajrValues = Nothing
            ajrKeys = Nothing
            afhValues = Nothing
            afhKeys = Nothing
            ajqValues = Nothing
            ajqKeys = Nothing
            afjValues = Nothing
            afjKeys = Nothing
            ajsValues = Nothing
            ajsKeys = Nothing
            afkValues = Nothing
            afkKeys = Nothing
            ajtValues = Nothing
            ajtKeys = Nothing
            position = 0
            dayText = Nothing
            level = 0
            afiCount = 0
            afhCount = 0
            afjCount = 0
            afkCount = 0
            ajrCount = 0
            ajqCount = 0
            ajsCount = 0
            ajtCount = 0
        End Try
    End Sub

End Module
