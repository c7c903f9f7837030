' Turns one entry, given by its index into the shared RecordStore arrays, into a generated mission
' run, but only when the gate on vy, un and ul lets it through. The run first adjusts xu(e) and
' the wg/wh/wi/wj/wk fields, then draws bonus codes, a mission and 10 to 14 scored entries with
' optional partners. Each entry is appended to RecordStore.DatabaseSongs, and loot, item and
' reward picks follow. The results fill the first free mission slot in the ahn family of arrays
' and are posted through BatchProcessor.PostTransaction. All lasting state lives in module arrays,
' so an exception caught near the end leaves every earlier write in place.
Partial Module DataSeeder
    ''' <summary>
    ''' e indexes every per-entry RecordStore array used here (ud, ue, uk, vi to vl, xu and the
    ''' rest), so it must be a valid row. Nothing is returned; all results go into shared arrays,
    ''' the SessionTables.fe call and the posting calls.
    ''' </summary>
    Public Sub ProcessEntry(ByVal e As Integer)
        ' Both dates keep their Nothing value, which is Date.MinValue, when the weekday search
        ' further down finds no match. That default is then stored in wz(e), ajm, ajn, ajo and ajp
        ' and passed to SlotScheduler.AssignSlot.
        Dim weekEnd As Date = Nothing, weekStart As Date = Nothing
        ' Both cultures are set before any formatting, because the CStr calls in the DatabaseSongs record
        ' and the day string compared in the week search depend on the thread culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' These four counters are reused by nearly every loop in the method. The value j holds
        ' after one loop is read later (the BookedStudioNames count), so inserting a loop on j
        ' between those steps changes the result.
        Dim i As Integer = 0, j As Integer = 0, k As Integer = 0, l As Integer = 0
        Dim pick As Integer = 0, entryCount As Integer = 0
        Dim hostName As String = String.Empty
        ' The per-entry arrays have 14 slots, 0 to 13. entryCount is drawn between 9 and 13 and
        ' every entry loop runs 0 To entryCount, so at most 14 entries are made and a larger draw
        ' would run past the end.
        Dim entryKeys(13) As String, altScores(13) As Integer, weightedScores(13) As Integer, extendedScores(13) As Integer
        Dim premiumPartners(13) As String, basePartners(13) As String
        Dim premiumTotal As Long = 0, baseTotal As Long = 0
        Dim avgAlt As Integer = 0, avgExtended As Integer = 0, avgWeighted As Integer = 0
        Dim missionKey As String = String.Empty, levelCost As Long = 0
        Dim lootName As String = String.Empty, lootValue As Long = 0, rewardAmount As Long = 0, statTotal As Integer = 0
        Dim loot0 As Long = 0, loot1 As Long = 0, loot2 As Long = 0, loot3 As Long = 0
        Dim itemName0 As String = String.Empty, itemName1 As String = String.Empty, itemName2 As String = String.Empty, itemName3 As String = String.Empty
        Dim itemTotal As Long = 0
        Dim draw As Integer = 0
        Dim stats(3) As Integer, statNames(3) As String, lowestStat As Integer = 0
        ' The 171 pool slots match the 0 to 170 scan of the Manufacturer tables. Each category
        ' pass clears and refills them, and the filled slots are always packed from index 0.
        Dim poolNames(170) As String, poolValues(170) As Long, poolOwners(170) As String
        Dim itemOwners(3) As String, itemValues(3) As Long
        Dim itemValue As Long = 0, poolCount As Integer = 0, poolPick As Integer = 0, itemAmount As Integer = 0
        ' fallbackCodes takes at most 101 codes. When aow holds more non-empty rows than that, the
        ' extra ones find no empty slot and are dropped without an error.
        Dim fallbackCodes(100) As String
        Dim accountIndex As Integer = 0
        Dim payoutShares(3) As Long
        Dim bonusCodes(5) As String, codeLimit As Integer = 0, bonusCodeStart As Integer = 0
        ' codePool has 501 slots for the 0 to 500 scan of apa, aoz and aow. codeCount counts the
        ' filled slots, and because filling starts at slot 0, indexes 0 to codeCount - 1 are the
        ' drawable codes.
        Dim codePool(500) As String, codeCount As Integer = 0
        Dim statComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        Dim rewardNames(3) As String, rewardIsOwn(3) As Boolean, rewardOwners(3) As String, rewardValues(3) As Long
        Dim rewardPick As Integer = 0
        ' Each reward pool has 101 slots for the 0 to 100 scan of aqr. rewardPoolCounts holds one
        ' count per pool at the matching index.
        Dim rewardPool0(100) As String, rewardPool1(100) As String, rewardPool2(100) As String, rewardPool3(100) As String
        Dim rewardPoolCounts(3) As Integer
        Dim roll As Integer = 0
        Dim secondaryNames(100) As String, secondaryIndexes(100) As Integer, secondaryCount As Integer = 0
        Dim candidateNames(100) As String, candidateIndexes(100) As Integer, candidateCount As Integer = 0
        ' usedPartners keeps the key of every partner assigned during this call, so the partner
        ' filters can skip a record already used for an earlier entry. It starts empty on each
        ' call, so this check does not reach across calls; the yi and yj counters do.
        Dim usedPartners(15) As String, alreadyUsed As Boolean = False
        ' missionNames and missionLevels are parallel: slot n holds the amo name and the amt value
        ' of the same eligible row.
        Dim missionCount As Integer = 0, missionNames(500) As String, missionLevels(500) As Long
        Dim tierA As Integer = 0, tierB As Integer = 0, tierC As Integer = 0
        Dim partnerStats(3) As Integer, partnerStatNames(3) As String
        Dim partnerComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        Dim missionDate As Date, candidateDay As Date
        Try
            Dim code As String
            Dim joined As String
            Dim powerA, powerB, powerC, powerD As Integer
            Dim lootShares As Long()
            Dim commission As Long

            ' The first AccountCodes slot equal to up(e) gives accountIndex. When none matches,
            ' accountIndex stays 0, so AccountCodes(0) is what gets written into wh or wi below.
            For i = 0 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(i) = RecordStore.up(e) Then
                    accountIndex = i
                    Exit For
                End If
            Next
            ' The whole run happens only when vy(e) is positive, IsSpecialCode accepts un(e) and
            ' ul(e) is False. Otherwise the method goes straight to Finally and changes nothing
            ' shared. Because plain And evaluates both sides, IsSpecialCode is called even when
            ' ul(e) is True.
            If RecordStore.vy(e) > 0 AndAlso (ScoreHelpers.IsSpecialCode(RecordStore.un(e)) And Not RecordStore.ul(e)) Then
                ' wc(e) is added to xu(e) before missions are filtered by amt(i) <= xu(e). That
                ' makes the added amount count toward which missions are eligible. levelCost is
                ' subtracted again only in the posting step near the end.
                RecordStore.xu(e) += RecordStore.wc(e)
                ' wh/wj and wi/wk act as two slots of account code and wc amount. On the first run
                ' (wg False) the first slot is set, the second is cleared and wg becomes True.
                ' After that, a filled wh causes the second slot to be overwritten on every later
                ' run, while an empty wh is refilled first.
                If RecordStore.wg(e) Then
                    If RecordStore.wh(e) <> String.Empty Then
                        RecordStore.wi(e) = BatchProcessor.AccountCodes(accountIndex)
                        RecordStore.wk(e) = RecordStore.wc(e)
                    ElseIf RecordStore.wh(e) = String.Empty Then
                        RecordStore.wh(e) = BatchProcessor.AccountCodes(accountIndex)
                        RecordStore.wj(e) = RecordStore.wc(e)
                    End If
                ElseIf Not RecordStore.wg(e) Then
                    RecordStore.wh(e) = BatchProcessor.AccountCodes(accountIndex)
                    RecordStore.wj(e) = RecordStore.wc(e)
                    RecordStore.wi(e) = String.Empty
                    RecordStore.wk(e) = 0
                    RecordStore.wg(e) = True
                End If
                ' statTotal is taken from the four stats before they are sorted. Only a quarter of
                ' it is used later, to choose the band for rewardAmount.
                statTotal = RecordStore.vi(e) + RecordStore.vj(e) + RecordStore.vk(e) + RecordStore.vl(e)
                pick = 0
                ' The host name comes from HostNames at an index drawn between 0 and 9988, so that
                ' table needs entries up to index 9988. The same name is stored in ahn and used in
                ' the fe messages.
                pick = CInt(ScoreHelpers.RandomBetween(0, 9988))
                hostName = HostNameTables.HostNames(pick)
                ' entryCount is the last entry index, not a count. A draw of 9 gives entries 0 to
                ' 9, that is 10 entries, and the averages below divide by entryCount + 1.
                pick = CInt(ScoreHelpers.RandomBetween(9, 13))
                entryCount = pick
                ' When uy(e) is True, a higher uz(e) gives a narrower draw range and so better
                ' odds that bonusCodes(0) becomes the entry's own key. For uz 30 the draw from 1
                ' to 7 must equal 5; for uz 95 a draw from 1 to 2 must equal 1. A negative uz
                ' matches no band and adds nothing. bonusCodeStart = 1 cuts one draw from the code
                ' loop below.
                If RecordStore.uy(e) Then
                    If RecordStore.uz(e) >= 0 And RecordStore.uz(e) <= 25 Then
                        draw = CInt(ScoreHelpers.RandomBetween(1, 8))
                        If draw = 5 Then
                            ' The ud and ue values joined with the separator decoded from
                            ' 1203339491 form the text key this method uses everywhere to identify
                            ' a record. Comparisons with partners, usedPartners, aib, ajh and the
                            ' fe messages all rely on this same form.
                            bonusCodes(0) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)
                            bonusCodeStart = 1
                        End If
                    ElseIf RecordStore.uz(e) >= 26 And RecordStore.uz(e) <= 40 Then
                        draw = CInt(ScoreHelpers.RandomBetween(1, 7))
                        If draw = 5 Then
                            bonusCodes(0) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)
                            bonusCodeStart = 1
                        End If
                    ElseIf RecordStore.uz(e) >= 41 And RecordStore.uz(e) <= 60 Then
                        draw = CInt(ScoreHelpers.RandomBetween(1, 6))
                        If draw = 5 Then
                            bonusCodes(0) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)
                            bonusCodeStart = 1
                        End If
                    ElseIf RecordStore.uz(e) >= 61 And RecordStore.uz(e) <= 80 Then
                        draw = CInt(ScoreHelpers.RandomBetween(1, 5))
                        If draw = 5 Then
                            bonusCodes(0) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)
                            bonusCodeStart = 1
                        End If
                    ElseIf RecordStore.uz(e) >= 81 And RecordStore.uz(e) <= 90 Then
                        draw = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If draw = 3 Then
                            bonusCodes(0) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)
                            bonusCodeStart = 1
                        End If
                    ElseIf RecordStore.uz(e) >= 91 Then
                        draw = CInt(ScoreHelpers.RandomBetween(1, 2))
                        If draw = 1 Then
                            bonusCodes(0) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)
                            bonusCodeStart = 1
                        End If
                    End If
                End If
                ' vl goes into slot 2 and vk into slot 3. The same order is kept for statNames,
                ' the four category strings, and later for powerC/loot2 (vl) and powerD/loot3
                ' (vk), so reordering one of these lists breaks the pairing.
                stats(0) = RecordStore.vi(e)
                stats(1) = RecordStore.vj(e)
                stats(2) = RecordStore.vl(e)
                stats(3) = RecordStore.vk(e)
                statNames(0) = StringDecoder.GetString(1203340776)
                statNames(1) = StringDecoder.GetString(1203340676)
                statNames(2) = StringDecoder.GetString(1203340685)
                statNames(3) = StringDecoder.GetString(1203340690)
                ' Array.Sort with two arrays reorders statNames along with stats by statComparer.
                ' Only stats(0) is read afterwards, so whatever value the comparer puts first
                ' becomes lowestStat.
                Array.Sort(stats, statNames, statComparer)
                lowestStat = stats(0)
                ' lowestStat chooses how many codes are drawn. For example, 60 falls in the 51 to
                ' 90 band and draws codeLimit from 1 to 3, and 95 draws from 2 to 4. A negative
                ' value matches no band and leaves codeLimit at 0.
                If lowestStat >= 0 And lowestStat <= 20 Then
                    codeLimit = 1
                ElseIf lowestStat >= 21 And lowestStat <= 40 Then
                    codeLimit = CInt(ScoreHelpers.RandomBetween(1, 2))
                ElseIf lowestStat >= 41 And lowestStat <= 50 Then
                    codeLimit = CInt(ScoreHelpers.RandomBetween(1, 2))
                ElseIf lowestStat >= 51 And lowestStat <= 90 Then
                    codeLimit = CInt(ScoreHelpers.RandomBetween(1, 3))
                ElseIf lowestStat >= 91 Then
                    codeLimit = CInt(ScoreHelpers.RandomBetween(2, 4))
                End If
                ' A code joins the pool when apa(i) equals the fixed decoded string or the entry's
                ' uk(e), and aoz(i) is at least lowestStat - 20. With lowestStat 50, rows with aoz
                ' 30 and up qualify. The same aow value from several rows appears several times,
                ' which weights the draw toward it.
                For i = 0 To 500
                    If (RecordStore.apa(i) = StringDecoder.GetString(1203340774) Or RecordStore.apa(i) = RecordStore.uk(e)) AndAlso RecordStore.aoz(i) >= lowestStat - 20 Then
                        For j = 0 To 500
                            If codePool(j) = String.Empty Then
                                codePool(j) = RecordStore.aow(i)
                                codeCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Only when no row qualified: every non-empty aow is gathered into fallbackCodes,
                ' with draw reused as their count. Then ten random picks from them fill codePool,
                ' so codeCount becomes 10 and repeats are possible.
                If codeCount = 0 Then
                    draw = 0
                    For j = 0 To 500
                        If RecordStore.aow(j) <> String.Empty Then
                            For p As Integer = 0 To 100
                                If fallbackCodes(p) = String.Empty Then
                                    fallbackCodes(p) = RecordStore.aow(j)
                                    draw += 1
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    For j = 1 To 10
                        For q As Integer = 0 To 500
                            If codePool(q) = String.Empty Then
                                codePool(q) = fallbackCodes(CInt(ScoreHelpers.RandomBetween(0, draw - 1)))
                                codeCount += 1
                                Exit For
                            End If
                        Next
                    Next
                End If
                code = String.Empty
                ' The loop makes codeLimit - bonusCodeStart + 1 draws. For codeLimit 3 that is
                ' four draws without the own-key code, or three when bonusCodes(0) already holds
                ' it. Six slots are enough for the largest case, codeLimit 4 with no bonus.
                For i = bonusCodeStart To codeLimit
                    draw = CInt(ScoreHelpers.RandomBetween(0, codeCount - 1))
                    ' Each draw goes into the first empty slot. A code already present in any slot
                    ' is replaced by Nothing before storing. Because VB compares Nothing equal to
                    ' String.Empty, that slot stays free for the next draw, so repeated draws only
                    ' reduce how many codes end up stored.
                    For j = 0 To 5
                        If bonusCodes(j) = String.Empty Then
                            code = codePool(draw)
                            For r As Integer = 0 To 5
                                If bonusCodes(r) = code Then
                                    code = Nothing
                                    Exit For
                                End If
                            Next
                            bonusCodes(j) = code
                            Exit For
                        End If
                    Next
                Next
                ' The mission lists are cleared before filling so that slot emptiness can mark the
                ' end of the filled part.
                For j = 0 To 500
                    missionNames(j) = Nothing
                    missionLevels(j) = 0
                Next
                tierA = 0
                tierB = 0
                tierC = 0
                missionCount = 0
                For i = 0 To 500
                    ' A mission row is eligible when amo(i) is non-empty and amt(i) does not
                    ' exceed xu(e), which already includes wc(e). missionCount counts these rows,
                    ' and they are packed from slot 0 so that a draw from 0 to missionCount - 1
                    ' lands on a filled slot.
                    If Not (RecordStore.amo(i) = String.Empty) And RecordStore.amt(i) <= RecordStore.xu(e) Then
                        For j = 0 To 500
                            If missionNames(j) = String.Empty Then
                                missionNames(j) = RecordStore.amo(i)
                                missionLevels(j) = RecordStore.amt(i)
                                Exit For
                            End If
                        Next
                        missionCount += 1
                    End If
                Next
                ' With no eligible mission, the entry's own key stands in as missionKey and
                ' levelCost is 0, so the later deduction from xu(e) removes nothing. All three
                ' tiers take ur(e).
                If missionCount = 0 Then
                    missionKey = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)
                    levelCost = 0
                    tierA = RecordStore.ur(e)
                    tierB = RecordStore.ur(e)
                    tierC = RecordStore.ur(e)
                Else
                    ' levelCost comes from the drawn slot. The tiers, however, come from the first
                    ' amo row whose name equals missionKey, so if two rows share a name, the tiers
                    ' of the earlier row are used.
                    pick = CInt(ScoreHelpers.RandomBetween(0, missionCount - 1))
                    missionKey = missionNames(pick)
                    levelCost = missionLevels(pick)
                    For i = 0 To 500
                        If RecordStore.amo(i) = missionKey Then
                            tierA = RecordStore.ams(i)
                            tierB = RecordStore.amq(i)
                            tierC = RecordStore.amr(i)
                            Exit For
                        End If
                    Next
                End If
                ' Candidate slots are filled starting at index 1. That lets a roll from 1 to
                ' candidateCount index candidateIndexes directly, and slot 0 is never used.
                For s As Integer = 0 To 100
                    candidateNames(s) = String.Empty
                    candidateIndexes(s) = 0
                    secondaryNames(s) = String.Empty
                    secondaryIndexes(s) = 0
                Next
                ' One pass per entry builds its key and three scores and may attach one partner.
                ' Any later bonus or tier addition changes only this entry's scores.
                For i = 0 To entryCount
                    joined = String.Empty
                    ' joined is the concatenation of every key built so far in this call, each
                    ' followed by the separator decoded from 1203336582, and it is given to
                    ' BuildRecordKey. On the first pass every key is still empty, so joined is
                    ' empty.
                    For j = 0 To entryCount
                        If entryKeys(j) <> String.Empty Then
                            If j = 0 Then
                                joined = entryKeys(j) & StringDecoder.GetString(1203336582)
                            Else
                                joined = joined & entryKeys(j) & StringDecoder.GetString(1203336582)
                            End If
                        End If
                    Next
                    entryKeys(i) = ScoreHelpers.BuildRecordKey(1, e, joined)
                    ' All three score helpers get the same arguments: the entry key, e, uz(e) and
                    ' all six bonus code slots. Empty slots are passed as empty or Nothing
                    ' strings.
                    altScores(i) = ScoreHelpers.ComputeWeightedScoreAlt(1, RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e), e, RecordStore.uz(e), bonusCodes(0), bonusCodes(1), bonusCodes(2), bonusCodes(3), bonusCodes(4), bonusCodes(5))
                    extendedScores(i) = ScoreHelpers.ComputeWeightedScoreExtended(1, RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e), e, RecordStore.uz(e), bonusCodes(0), bonusCodes(1), bonusCodes(2), bonusCodes(3), bonusCodes(4), bonusCodes(5))
                    weightedScores(i) = ScoreHelpers.ComputeWeightedScore(1, RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e), e, RecordStore.uz(e), bonusCodes(0), bonusCodes(1), bonusCodes(2), bonusCodes(3), bonusCodes(4), bonusCodes(5))
                    ' The counts and alreadyUsed are reset for each entry. Each uk(e) branch below
                    ' decides its own partner chance: a partner search happens only when its roll
                    ' equals 2. uk values that match no branch never get a partner.
                    candidateCount = 0
                    secondaryCount = 0
                    alreadyUsed = False
                    If RecordStore.uk(e) = StringDecoder.GetString(1203344394) Or RecordStore.uk(e) = StringDecoder.GetString(1203344412) Then
                        ' In this branch a roll from 1 to 4 must equal 2. Partner records may
                        ' carry any of three uk values.
                        roll = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If roll = 2 Then
                            For j = 0 To RecordStore.ta
                                alreadyUsed = False
                                ' A partner must have a non-empty ud, pass IsSpecialCode on un(j)
                                ' and have a yi of at most 1. yi is raised each time a record is
                                ' picked, so a record can be picked at most twice in this role
                                ' across all calls. It must also have a key other than the entry's
                                ' and an allowed uk.
                                If Not (RecordStore.ud(j) = String.Empty) And ScoreHelpers.IsSpecialCode(RecordStore.un(j)) And RecordStore.yi(j) <= 1 AndAlso RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) <> RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) AndAlso (RecordStore.uk(j) = StringDecoder.GetString(1203344394) Or RecordStore.uk(j) = StringDecoder.GetString(1203344412) Or RecordStore.uk(j) = StringDecoder.GetString(1203344418)) Then
                                    partnerStats(0) = RecordStore.vi(j)
                                    partnerStats(1) = RecordStore.vj(j)
                                    partnerStats(2) = RecordStore.vl(j)
                                    partnerStats(3) = RecordStore.vk(j)
                                    partnerComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
                                    ' partnerStats(0) after this sort is the stat passed to
                                    ' ComputePremium in the cost test. The same comparer and order
                                    ' are used as for the entry's own stats.
                                    Array.Sort(partnerStats, partnerStatNames, partnerComparer)
                                    ' Half of ComputePremium(j, partnerStats(0)) must be below
                                    ' xu(e). For example, a premium of 30,000 passes only when
                                    ' xu(e) is over 15,000. The division is floating point, so odd
                                    ' premiums compare on the half value.
                                    If ScoreHelpers.ComputePremium(j, partnerStats(0)) / 2 < RecordStore.xu(e) Then
                                        For k = 0 To 15
                                            ' Only non-empty usedPartners slots are compared, so a
                                            ' record already attached to an earlier entry in this
                                            ' call is skipped.
                                            If usedPartners(k) <> String.Empty AndAlso usedPartners(k) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) Then
                                                alreadyUsed = True
                                            End If
                                        Next
                                        If Not alreadyUsed Then
                                            For slot As Integer = 1 To 100
                                                If candidateNames(slot) = String.Empty Then
                                                    candidateNames(slot) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j)
                                                    candidateIndexes(slot) = j
                                                    candidateCount += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                ' The roll from 1 to candidateCount indexes candidateIndexes
                                ' directly, because slots start at 1. With a single candidate the
                                ' roll can only pick slot 1.
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                premiumPartners(i) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                ' premiumTotal adds half of ComputePremium for the partner with 0
                                ' as its second argument, while the eligibility test used the
                                ' sorted stat. The two halves can differ. CLng rounds .5 to the
                                ' nearest even number.
                                premiumTotal = CLng(premiumTotal + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                ' The partner key is appended to the entry key after the separator
                                ' decoded from 1203336591. The record written to DatabaseSongs and
                                ' the ahp columns therefore carry the suffix.
                                entryKeys(i) &= StringDecoder.GetString(1203336591) & RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                RecordStore.yi(candidateIndexes(roll)) += 1
                                basePartners(i) = String.Empty
                                ' Each score gains ComputeBonus of the partner and is cut to 100.
                                ' For example, a weighted score of 92 with a bonus of 15 becomes
                                ' 100.
                                weightedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extendedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If weightedScores(i) > 100 Then weightedScores(i) = 100
                                If extendedScores(i) > 100 Then extendedScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                For j = 0 To 15
                                    If usedPartners(j) = String.Empty Then
                                        usedPartners(j) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                    End If
                                Next
                            ElseIf candidateCount = 0 Then
                                ' With no candidates both partner fields are cleared. When the
                                ' roll itself misses, the fields keep Nothing, which concatenates
                                ' as an empty string in the stored record.
                                premiumPartners(i) = String.Empty
                                basePartners(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.uk(e) = StringDecoder.GetString(1203344493) Or RecordStore.uk(e) = StringDecoder.GetString(1203344503) Then
                        ' In this branch the premium attempt needs a roll from 1 to 6 equal to 2.
                        ' A separate roll from 1 to 8 then gives a second, independent chance at a
                        ' base partner.
                        roll = CInt(ScoreHelpers.RandomBetween(1, 6))
                        If roll = 2 Then
                            For j = 0 To RecordStore.ta
                                alreadyUsed = False
                                If Not (RecordStore.ud(j) = String.Empty) And ScoreHelpers.IsSpecialCode(RecordStore.un(j)) And RecordStore.yi(j) <= 1 And Not (RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)) AndAlso RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) <> RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) AndAlso (RecordStore.uk(j) = StringDecoder.GetString(1203344394) Or RecordStore.uk(j) = StringDecoder.GetString(1203344412) Or RecordStore.uk(j) = StringDecoder.GetString(1203344493)) Then
                                    partnerStats(0) = RecordStore.vi(j)
                                    partnerStats(1) = RecordStore.vj(j)
                                    partnerStats(2) = RecordStore.vl(j)
                                    partnerStats(3) = RecordStore.vk(j)
                                    partnerComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
                                    Array.Sort(partnerStats, partnerStatNames, partnerComparer)
                                    If ScoreHelpers.ComputePremium(j, partnerStats(0)) / 2 < RecordStore.xu(e) Then
                                        For k = 0 To 15
                                            If usedPartners(k) <> String.Empty AndAlso usedPartners(k) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) Then
                                                alreadyUsed = True
                                            End If
                                        Next
                                        If Not alreadyUsed Then
                                            For slot As Integer = 1 To 100
                                                If candidateNames(slot) = String.Empty Then
                                                    candidateNames(slot) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j)
                                                    candidateIndexes(slot) = j
                                                    candidateCount += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                premiumPartners(i) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                premiumTotal = CLng(premiumTotal + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                entryKeys(i) &= StringDecoder.GetString(1203336591) & RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                RecordStore.yi(candidateIndexes(roll)) += 1
                                basePartners(i) = String.Empty
                                weightedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extendedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If weightedScores(i) > 100 Then weightedScores(i) = 100
                                If extendedScores(i) > 100 Then extendedScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                For j = 0 To 15
                                    If usedPartners(j) = String.Empty Then
                                        usedPartners(j) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                    End If
                                Next
                            ElseIf candidateCount = 0 Then
                                premiumPartners(i) = String.Empty
                                basePartners(i) = String.Empty
                            End If
                        End If
                        roll = CInt(ScoreHelpers.RandomBetween(1, 8))
                        If roll = 2 Then
                            For j = 0 To RecordStore.ta
                                alreadyUsed = False
                                ' Base partners are filtered differently from premium ones: yj(j)
                                ' must be at most 10, the uk values form another set, and half of
                                ' ComputeBaseAmount(j) must be below xu(e). No stat sort is needed
                                ' because ComputeBaseAmount takes only j.
                                If Not (RecordStore.ud(j) = String.Empty) And ScoreHelpers.IsSpecialCode(RecordStore.un(j)) And RecordStore.yj(j) <= 10 And Not (RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)) AndAlso RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) <> RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) AndAlso (RecordStore.uk(j) = StringDecoder.GetString(1203344390) Or RecordStore.uk(j) = StringDecoder.GetString(1203344441) Or RecordStore.uk(j) = StringDecoder.GetString(1203344436)) AndAlso ScoreHelpers.ComputeBaseAmount(j) / 2 < RecordStore.xu(e) Then
                                    For k = 0 To 15
                                        If usedPartners(k) <> String.Empty AndAlso usedPartners(k) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) Then
                                            alreadyUsed = True
                                        End If
                                    Next
                                    If Not alreadyUsed Then
                                        For slot As Integer = 1 To 100
                                            If secondaryNames(slot) = String.Empty Then
                                                secondaryNames(slot) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j)
                                                secondaryIndexes(slot) = j
                                                secondaryCount += 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                            If secondaryCount > 0 Then
                                ' The base pick mirrors the premium pick, but it adds to
                                ' baseTotal, appends with the separator decoded from 1203336605,
                                ' raises yj instead of yi and clears premiumPartners(i). A base
                                ' success therefore replaces a premium name set earlier in the
                                ' same pass.
                                roll = CInt(ScoreHelpers.RandomBetween(1, secondaryCount))
                                basePartners(i) = RecordStore.ud(secondaryIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(secondaryIndexes(roll))
                                baseTotal = CLng(baseTotal + ScoreHelpers.ComputeBaseAmount(secondaryIndexes(roll)) / 2)
                                entryKeys(i) &= StringDecoder.GetString(1203336605) & RecordStore.ud(secondaryIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(secondaryIndexes(roll))
                                RecordStore.yj(secondaryIndexes(roll)) += 1
                                premiumPartners(i) = String.Empty
                                weightedScores(i) += ScoreHelpers.ComputeBonus(secondaryIndexes(roll))
                                extendedScores(i) += ScoreHelpers.ComputeBonus(secondaryIndexes(roll))
                                altScores(i) += ScoreHelpers.ComputeBonus(secondaryIndexes(roll))
                                If weightedScores(i) > 100 Then weightedScores(i) = 100
                                If extendedScores(i) > 100 Then extendedScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                For j = 0 To 15
                                    If usedPartners(j) = String.Empty Then
                                        usedPartners(j) = RecordStore.ud(secondaryIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(secondaryIndexes(roll))
                                    End If
                                Next
                            ElseIf secondaryCount = 0 Then
                                premiumPartners(i) = String.Empty
                                basePartners(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.uk(e) = StringDecoder.GetString(1203341555) Then
                        ' This uk value only pairs with records of the same uk, with the chance
                        ' set by a roll from 1 to 6.
                        roll = CInt(ScoreHelpers.RandomBetween(1, 6))
                        If roll = 2 Then
                            For j = 0 To RecordStore.ta
                                alreadyUsed = False
                                If Not (RecordStore.ud(j) = String.Empty) And ScoreHelpers.IsSpecialCode(RecordStore.un(j)) And RecordStore.yi(j) <= 1 And Not (RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)) AndAlso RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) <> RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) AndAlso RecordStore.uk(j) = StringDecoder.GetString(1203341555) Then
                                    partnerStats(0) = RecordStore.vi(j)
                                    partnerStats(1) = RecordStore.vj(j)
                                    partnerStats(2) = RecordStore.vl(j)
                                    partnerStats(3) = RecordStore.vk(j)
                                    partnerComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
                                    Array.Sort(partnerStats, partnerStatNames, partnerComparer)
                                    If ScoreHelpers.ComputePremium(j, partnerStats(0)) / 2 < RecordStore.xu(e) Then
                                        For k = 0 To 15
                                            If usedPartners(k) <> String.Empty AndAlso usedPartners(k) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) Then
                                                alreadyUsed = True
                                            End If
                                        Next
                                        If Not alreadyUsed Then
                                            For slot As Integer = 1 To 100
                                                If candidateNames(slot) = String.Empty Then
                                                    candidateNames(slot) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j)
                                                    candidateIndexes(slot) = j
                                                    candidateCount += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                premiumPartners(i) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                premiumTotal = CLng(premiumTotal + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                entryKeys(i) &= StringDecoder.GetString(1203336591) & RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                RecordStore.yi(candidateIndexes(roll)) += 1
                                basePartners(i) = String.Empty
                                weightedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extendedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If weightedScores(i) > 100 Then weightedScores(i) = 100
                                If extendedScores(i) > 100 Then extendedScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                For j = 0 To 15
                                    If usedPartners(j) = String.Empty Then
                                        usedPartners(j) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                    End If
                                Next
                            ElseIf candidateCount = 0 Then
                                premiumPartners(i) = String.Empty
                                basePartners(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.uk(e) = StringDecoder.GetString(1203344390) Or RecordStore.uk(e) = StringDecoder.GetString(1203344436) Or RecordStore.uk(e) = StringDecoder.GetString(1203344441) Then
                        ' This branch has the best odds (a roll from 1 to 2 equal to 2) and a
                        ' looser cost test: xu(e) must be at least a quarter of the premium. For a
                        ' premium of 40,000 that means 10,000, where the other branches need more
                        ' than 20,000.
                        roll = CInt(ScoreHelpers.RandomBetween(1, 2))
                        If roll = 2 Then
                            For j = 0 To RecordStore.ta
                                alreadyUsed = False
                                If Not (RecordStore.ud(j) = String.Empty) And ScoreHelpers.IsSpecialCode(RecordStore.un(j)) And RecordStore.yi(j) <= 1 And Not (RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)) AndAlso RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) <> RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) AndAlso (RecordStore.uk(j) = StringDecoder.GetString(1203344493) Or RecordStore.uk(j) = StringDecoder.GetString(1203344503) Or RecordStore.uk(j) = StringDecoder.GetString(1203344418) Or RecordStore.uk(j) = StringDecoder.GetString(1203341555) Or RecordStore.uk(j) = StringDecoder.GetString(1203344412)) Then
                                    partnerStats(0) = RecordStore.vi(j)
                                    partnerStats(1) = RecordStore.vj(j)
                                    partnerStats(2) = RecordStore.vl(j)
                                    partnerStats(3) = RecordStore.vk(j)
                                    partnerComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
                                    Array.Sort(partnerStats, partnerStatNames, partnerComparer)
                                    If RecordStore.xu(e) >= ScoreHelpers.ComputePremium(j, partnerStats(0)) / 4 Then
                                        For k = 0 To 15
                                            If usedPartners(k) <> String.Empty AndAlso usedPartners(k) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) Then
                                                alreadyUsed = True
                                            End If
                                        Next
                                        If Not alreadyUsed Then
                                            For slot As Integer = 1 To 100
                                                If candidateNames(slot) = String.Empty Then
                                                    candidateNames(slot) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j)
                                                    candidateIndexes(slot) = j
                                                    candidateCount += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                premiumPartners(i) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                premiumTotal = CLng(premiumTotal + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                entryKeys(i) &= StringDecoder.GetString(1203336591) & RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                RecordStore.yi(candidateIndexes(roll)) += 1
                                basePartners(i) = String.Empty
                                weightedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extendedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If weightedScores(i) > 100 Then weightedScores(i) = 100
                                If extendedScores(i) > 100 Then extendedScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                For j = 0 To 15
                                    If usedPartners(j) = String.Empty Then
                                        usedPartners(j) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                    End If
                                Next
                            ElseIf candidateCount = 0 Then
                                premiumPartners(i) = String.Empty
                                basePartners(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.uk(e) = StringDecoder.GetString(1203344418) Then
                        ' For this uk the roll runs from 1 to 7, with the same partner uk set as
                        ' the first branch.
                        roll = CInt(ScoreHelpers.RandomBetween(1, 7))
                        If roll = 2 Then
                            For j = 0 To RecordStore.ta
                                alreadyUsed = False
                                If Not (RecordStore.ud(j) = String.Empty) And ScoreHelpers.IsSpecialCode(RecordStore.un(j)) And RecordStore.yi(j) <= 1 And Not (RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)) AndAlso RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) <> RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) AndAlso (RecordStore.uk(j) = StringDecoder.GetString(1203344394) Or RecordStore.uk(j) = StringDecoder.GetString(1203344412) Or RecordStore.uk(j) = StringDecoder.GetString(1203344418)) Then
                                    partnerStats(0) = RecordStore.vi(j)
                                    partnerStats(1) = RecordStore.vj(j)
                                    partnerStats(2) = RecordStore.vl(j)
                                    partnerStats(3) = RecordStore.vk(j)
                                    partnerComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
                                    Array.Sort(partnerStats, partnerStatNames, partnerComparer)
                                    If ScoreHelpers.ComputePremium(j, partnerStats(0)) / 2 < RecordStore.xu(e) Then
                                        For k = 0 To 15
                                            If usedPartners(k) <> String.Empty AndAlso usedPartners(k) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) Then
                                                alreadyUsed = True
                                            End If
                                        Next
                                        If Not alreadyUsed Then
                                            For slot As Integer = 1 To 100
                                                If candidateNames(slot) = String.Empty Then
                                                    candidateNames(slot) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j)
                                                    candidateIndexes(slot) = j
                                                    candidateCount += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                premiumPartners(i) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                premiumTotal = CLng(premiumTotal + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                entryKeys(i) &= StringDecoder.GetString(1203336591) & RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                RecordStore.yi(candidateIndexes(roll)) += 1
                                basePartners(i) = String.Empty
                                weightedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extendedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If weightedScores(i) > 100 Then weightedScores(i) = 100
                                If extendedScores(i) > 100 Then extendedScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                For j = 0 To 15
                                    If usedPartners(j) = String.Empty Then
                                        usedPartners(j) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                    End If
                                Next
                            ElseIf candidateCount = 0 Then
                                premiumPartners(i) = String.Empty
                                basePartners(i) = String.Empty
                            End If
                        End If
                    ElseIf RecordStore.uk(e) = StringDecoder.GetString(1203344849) Then
                        ' Like the branch for 1203341555, this uk only pairs with records of its
                        ' own uk, with a roll from 1 to 7.
                        roll = CInt(ScoreHelpers.RandomBetween(1, 7))
                        If roll = 2 Then
                            For j = 0 To RecordStore.ta
                                alreadyUsed = False
                                If Not (RecordStore.ud(j) = String.Empty) And ScoreHelpers.IsSpecialCode(RecordStore.un(j)) And RecordStore.yi(j) <= 1 And Not (RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)) AndAlso RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) <> RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) AndAlso RecordStore.uk(j) = StringDecoder.GetString(1203344849) Then
                                    partnerStats(0) = RecordStore.vi(j)
                                    partnerStats(1) = RecordStore.vj(j)
                                    partnerStats(2) = RecordStore.vl(j)
                                    partnerStats(3) = RecordStore.vk(j)
                                    partnerComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
                                    Array.Sort(partnerStats, partnerStatNames, partnerComparer)
                                    If ScoreHelpers.ComputePremium(j, partnerStats(0)) / 2 < RecordStore.xu(e) Then
                                        For k = 0 To 15
                                            If usedPartners(k) <> String.Empty AndAlso usedPartners(k) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j) Then
                                                alreadyUsed = True
                                            End If
                                        Next
                                        If Not alreadyUsed Then
                                            For slot As Integer = 1 To 100
                                                If candidateNames(slot) = String.Empty Then
                                                    candidateNames(slot) = RecordStore.ud(j) & StringDecoder.GetString(1203339491) & RecordStore.ue(j)
                                                    candidateIndexes(slot) = j
                                                    candidateCount += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                            If candidateCount > 0 Then
                                roll = CInt(ScoreHelpers.RandomBetween(1, candidateCount))
                                premiumPartners(i) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                premiumTotal = CLng(premiumTotal + ScoreHelpers.ComputePremium(candidateIndexes(roll), 0) / 2)
                                entryKeys(i) &= StringDecoder.GetString(1203336591) & RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                RecordStore.yi(candidateIndexes(roll)) += 1
                                basePartners(i) = String.Empty
                                weightedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                extendedScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                altScores(i) += ScoreHelpers.ComputeBonus(candidateIndexes(roll))
                                If weightedScores(i) > 100 Then weightedScores(i) = 100
                                If extendedScores(i) > 100 Then extendedScores(i) = 100
                                If altScores(i) > 100 Then altScores(i) = 100
                                For j = 0 To 15
                                    If usedPartners(j) = String.Empty Then
                                        usedPartners(j) = RecordStore.ud(candidateIndexes(roll)) & StringDecoder.GetString(1203339491) & RecordStore.ue(candidateIndexes(roll))
                                    End If
                                Next
                            ElseIf candidateCount = 0 Then
                                premiumPartners(i) = String.Empty
                                basePartners(i) = String.Empty
                            End If
                        End If
                    End If
                Next
                ' Each tier adds a fresh random amount to each of the three scores, so the three
                ' usually differ. For example, tierA 50 adds a draw from 4 to 10 to each. A tier
                ' outside 0 to 100 adds nothing. The sum can pass 100 until the final cap.
                For i = 0 To entryCount
                    If tierA >= 0 And tierA <= 20 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(1, 4))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(1, 4))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(1, 4))
                    ElseIf tierA >= 21 And tierA <= 40 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(2, 6))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(2, 6))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(2, 6))
                    ElseIf tierA >= 41 And tierA <= 60 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(4, 10))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(4, 10))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(4, 10))
                    ElseIf tierA >= 61 And tierA <= 80 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(8, 15))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(8, 15))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(8, 15))
                    ElseIf tierA >= 81 And tierA <= 90 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(12, 20))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(12, 20))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(12, 20))
                    ElseIf tierA >= 91 And tierA <= 100 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(18, 25))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(18, 25))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(18, 25))
                    End If
                    If tierB >= 0 And tierB <= 20 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(1, 3))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(1, 3))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(1, 3))
                    ElseIf tierB >= 21 And tierB <= 40 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(2, 5))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(2, 5))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(2, 5))
                    ElseIf tierB >= 41 And tierB <= 60 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(3, 8))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(3, 8))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(3, 8))
                    ElseIf tierB >= 61 And tierB <= 80 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(8, 13))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(8, 13))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(8, 13))
                    ElseIf tierB >= 81 And tierB <= 90 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(10, 18))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(10, 18))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(10, 18))
                    ElseIf tierB >= 91 And tierB <= 100 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(15, 22))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(15, 22))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(15, 22))
                    End If
                    If tierC >= 0 And tierC <= 20 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(1, 3))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(1, 3))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(1, 3))
                    ElseIf tierC >= 21 And tierC <= 40 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(2, 5))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(2, 5))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(2, 5))
                    ElseIf tierC >= 41 And tierC <= 60 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(3, 8))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(3, 8))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(3, 8))
                    ElseIf tierC >= 61 And tierC <= 80 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(8, 13))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(8, 13))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(8, 13))
                    ElseIf tierC >= 81 And tierC <= 90 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(10, 18))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(10, 18))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(10, 18))
                    ElseIf tierC >= 91 And tierC <= 100 Then
                        weightedScores(i) += CInt(ScoreHelpers.RandomBetween(15, 22))
                        extendedScores(i) += CInt(ScoreHelpers.RandomBetween(15, 22))
                        altScores(i) += CInt(ScoreHelpers.RandomBetween(15, 22))
                    End If
                Next
                ' Averages divide by entryCount + 1 and CInt rounds .5 to the nearest even number.
                ' For example, 10 entries totalling 855 give 85.5, which becomes 86. They are
                ' taken from the uncapped scores, so they can exceed 100 here.
                For i = 0 To entryCount
                    avgWeighted += weightedScores(i)
                Next
                avgWeighted = CInt(avgWeighted / (entryCount + 1))
                For i = 0 To entryCount
                    avgAlt += altScores(i)
                Next
                avgAlt = CInt(avgAlt / (entryCount + 1))
                For i = 0 To entryCount
                    avgExtended += extendedScores(i)
                Next
                avgExtended = CInt(avgExtended / (entryCount + 1))
                ' One record per entry goes into the first empty DatabaseSongs slot of 30,001; when none is
                ' free, that entry is not stored. The fields are joined in a fixed order with one
                ' separator, so adding or moving a field changes the record layout. The scores
                ' written here include the tier bonuses and are not yet capped.
                For j = 0 To entryCount
                    For i = 0 To 30000
                        If RecordStore.DatabaseSongs(i) = String.Empty Then
                            RecordStore.DatabaseSongs(i) = entryKeys(j) & StringDecoder.GetString(1203355583) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) & StringDecoder.GetString(1203355583) & CStr(e) & StringDecoder.GetString(1203355583) & CStr(1) & StringDecoder.GetString(1203355583) & bonusCodes(0) & StringDecoder.GetString(1203355583) & bonusCodes(1) & StringDecoder.GetString(1203355583) & bonusCodes(2) & StringDecoder.GetString(1203355583) & bonusCodes(3) & StringDecoder.GetString(1203355583) & bonusCodes(4) & StringDecoder.GetString(1203355583) & bonusCodes(5) & StringDecoder.GetString(1203355583) & CStr(weightedScores(j)) & StringDecoder.GetString(1203355583) & CStr(extendedScores(j)) & StringDecoder.GetString(1203355583) & CStr(altScores(j)) & StringDecoder.GetString(1203355583) & CStr(RecordStore.Now2) & StringDecoder.GetString(1203355583) & basePartners(j) & StringDecoder.GetString(1203355583) & premiumPartners(j) & StringDecoder.GetString(1203355583) & RecordStore.uk(e) & StringDecoder.GetString(1203355583) & CStr(True) & StringDecoder.GetString(1203355583) & CStr(True) & StringDecoder.GetString(1203355583) & CStr(9) & StringDecoder.GetString(1203355583) & CStr(9) & StringDecoder.GetString(1203355583) & missionKey & StringDecoder.GetString(1203355583) & lootName & StringDecoder.GetString(1203355583) & CStr(True)
                            Exit For
                        End If
                    Next
                Next
                j = 0
                For i = 0 To 270
                    If RecordStore.BookedStudioNames(i) <> String.Empty Then
                        j += 1
                    End If
                Next
                ' j holds the number of non-empty BookedStudioNames slots; the draw picks one of them by its
                ' place among them. lootValue from the chosen slot is posted to the player at the end.
                pick = CInt(ScoreHelpers.RandomBetween(0, j - 1))
                For i = 0 To 270
                    If RecordStore.BookedStudioNames(i) <> String.Empty Then
                        ' In a single-line If, both statements after Then belong to it, so the
                        ' loop ends on the chosen slot. For example, with slots 0, 3 and 7 filled
                        ' and pick 2, the count falls to 1 at slot 0 and to 0 at slot 3, and slot
                        ' 7 is chosen.
                        If pick = 0 Then pick = i : Exit For
                        pick -= 1
                    End If
                Next
                lootName = RecordStore.BookedStudioNames(pick)
                lootValue = RecordStore.BookedStudioPrices(pick)
                ' CInt of a quarter of the stat sum rounds .5 to the nearest even number. For
                ' example, stats 70, 80, 90 and 85 sum to 325, a quarter is 81.25 and gives 81.
                ' That selects 250,000, plus 750,000 when a draw from 1 to 5 equals 3. Below 20
                ' the amount is 0.
                statTotal = CInt(statTotal * 0.25)
                If statTotal >= 80 Then
                    rewardAmount = 250000
                    pick = CInt(ScoreHelpers.RandomBetween(1, 5))
                    If pick = 3 Then rewardAmount += 750000
                ElseIf statTotal >= 50 And statTotal < 80 Then
                    rewardAmount = 100000
                    pick = CInt(ScoreHelpers.RandomBetween(1, 10))
                    If pick = 3 Then rewardAmount += 750000
                ElseIf statTotal >= 20 And statTotal < 50 Then
                    rewardAmount = 20000
                    pick = CInt(ScoreHelpers.RandomBetween(1, 30))
                    If pick = 3 Then rewardAmount += 750000
                Else
                    rewardAmount = 0
                End If
                ' missionDate lies 15 to 25 days before Now2. The search steps back 1 to 8 days
                ' from it and stops at the first day whose text in the decoded format equals the
                ' decoded value. That day is weekStart and the day before it is weekEnd.
                pick = CInt(ScoreHelpers.RandomBetween(15, 25))
                missionDate = RecordStore.Now2.AddDays(-pick)
                For j = 1 To 8
                    candidateDay = missionDate.AddDays(-j)
                    If candidateDay.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                        weekEnd = candidateDay.AddDays(-1)
                        weekStart = candidateDay
                        Exit For
                    End If
                Next
                powerA = 0
                powerB = 0
                powerC = 0
                powerD = 0
                ' One draw from 70 to 100 is shared by all four power values. For example, vi 60,
                ' averages 80, 75 and 70, and a draw of 85 give 370. A fifth of that is 74, which
                ' chooses a loot0 from 350,000 to 500,000. A negative power matches no band and
                ' leaves the loot at 0.
                pick = CInt(ScoreHelpers.RandomBetween(70, 100))
                powerA = RecordStore.vi(e) + avgExtended + avgAlt + avgWeighted + pick
                powerA = CInt(powerA * 0.2)
                If powerA >= 0 And powerA < 20 Then
                    loot0 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf powerA > 19 And powerA < 40 Then
                    loot0 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf powerA > 39 And powerA < 50 Then
                    loot0 = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf powerA > 49 And powerA < 60 Then
                    loot0 = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf powerA > 59 And powerA < 70 Then
                    loot0 = ScoreHelpers.RandomBetween(150000, 200000)
                ElseIf powerA > 69 And powerA < 80 Then
                    loot0 = ScoreHelpers.RandomBetween(350000, 500000)
                ElseIf powerA > 79 And powerA < 90 Then
                    loot0 = ScoreHelpers.RandomBetween(500000, 1000000)
                ElseIf powerA > 89 Then
                    loot0 = ScoreHelpers.RandomBetween(1000000, 1500000)
                End If
                ' loot1 uses the same power formula with vj but has its own amount bands above 59.
                ' Its top band tops out at 1,000,000 instead of loot0's 1,500,000.
                powerB = RecordStore.vj(e) + avgExtended + avgAlt + avgWeighted + pick
                powerB = CInt(powerB * 0.2)
                If powerB >= 0 And powerB < 20 Then
                    loot1 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf powerB > 19 And powerB < 40 Then
                    loot1 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf powerB > 39 And powerB < 50 Then
                    loot1 = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf powerB > 49 And powerB < 60 Then
                    loot1 = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf powerB > 59 And powerB < 70 Then
                    loot1 = ScoreHelpers.RandomBetween(150000, 300000)
                ElseIf powerB > 69 And powerB < 80 Then
                    loot1 = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf powerB > 79 And powerB < 90 Then
                    loot1 = ScoreHelpers.RandomBetween(400000, 500000)
                ElseIf powerB > 89 Then
                    loot1 = ScoreHelpers.RandomBetween(500000, 1000000)
                End If
                powerC = RecordStore.vl(e) + avgExtended + avgAlt + avgWeighted + pick
                powerC = CInt(powerC * 0.2)
                If powerC >= 0 And powerC < 20 Then
                    loot2 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf powerC > 19 And powerC < 40 Then
                    loot2 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf powerC > 39 And powerC < 50 Then
                    loot2 = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf powerC > 49 And powerC < 60 Then
                    loot2 = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf powerC > 59 And powerC < 70 Then
                    loot2 = ScoreHelpers.RandomBetween(150000, 300000)
                ElseIf powerC > 69 And powerC < 80 Then
                    loot2 = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf powerC > 79 And powerC < 90 Then
                    loot2 = ScoreHelpers.RandomBetween(400000, 500000)
                ElseIf powerC > 89 Then
                    loot2 = ScoreHelpers.RandomBetween(500000, 1000000)
                End If
                ' powerD bands include their upper bound (<= 20, <= 40 and so on), unlike the
                ' other three. A power of exactly 20 therefore gets the lowest loot3 range while
                ' powerA 20 gets the second range.
                powerD = RecordStore.vk(e) + avgExtended + avgAlt + avgWeighted + pick
                powerD = CInt(powerD * 0.2)
                If powerD >= 0 And powerD <= 20 Then
                    loot3 = ScoreHelpers.RandomBetween(2000, 5000)
                ElseIf powerD > 20 And powerD <= 40 Then
                    loot3 = ScoreHelpers.RandomBetween(10000, 40000)
                ElseIf powerD > 40 And powerD <= 50 Then
                    loot3 = ScoreHelpers.RandomBetween(50000, 100000)
                ElseIf powerD > 50 And powerD <= 60 Then
                    loot3 = ScoreHelpers.RandomBetween(100000, 150000)
                ElseIf powerD > 60 And powerD <= 70 Then
                    loot3 = ScoreHelpers.RandomBetween(150000, 300000)
                ElseIf powerD > 70 And powerD <= 80 Then
                    loot3 = ScoreHelpers.RandomBetween(300000, 400000)
                ElseIf powerD > 80 And powerD <= 90 Then
                    loot3 = ScoreHelpers.RandomBetween(400000, 500000)
                ElseIf powerD > 90 Then
                    loot3 = ScoreHelpers.RandomBetween(500000, 1000000)
                End If
                ' The four pool passes share the same arrays and counters. Each pass resets them
                ' first, so a pass sees none of the previous category's rows.
                itemTotal = 0
                itemAmount = 0
                itemValue = 0
                poolCount = 0
                poolPick = 0
                For l = 0 To 170
                    poolNames(l) = String.Empty
                    poolValues(l) = 0
                    poolOwners(l) = String.Empty
                Next
                For j = 0 To 170
                    ' Only rows with a filled ManufacturerNames, an ManufacturerCategories equal to the string used for the first
                    ' stat name, and aqh false join this pool. Each row's value is ManufacturerPriceFactors times
                    ' loot0.
                    If Not (RecordStore.ManufacturerNames(j) = String.Empty) And RecordStore.ManufacturerCategories(j) = StringDecoder.GetString(1203340776) And Not RecordStore.aqh(j) Then
                        ' CInt on the product throws OverflowException once it passes
                        ' 2,147,483,647. For example, ManufacturerPriceFactors 3000 times a loot0 of 1,000,000 gives
                        ' 3,000,000,000. The outer Catch then ends the method after the DatabaseSongs entry
                        ' records, the partner counters and xu(e) have already changed.
                        itemAmount = CInt(CDbl(RecordStore.ManufacturerPriceFactors(j)) * loot0)
                        itemValue = itemAmount
                        For l = 0 To 170
                            If poolNames(l) = String.Empty Then
                                poolNames(l) = RecordStore.ManufacturerNames(j)
                                poolValues(l) = itemValue
                                poolOwners(l) = RecordStore.ManufacturerOwners(j)
                                poolCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' The pool is filled from slot 0, so slots 0 to poolCount - 1 are the candidates.
                ' With none, the draw gives slot 0, which is empty with value 0.
                poolPick = CInt(ScoreHelpers.RandomBetween(0, poolCount - 1))
                ' The chosen row's name, value and owner are kept for item 0. Its value goes into
                ' itemTotal, which is stored in aln, and it is posted at the end to the owner when
                ' there is one and to up(e).
                itemName0 = poolNames(poolPick)
                itemTotal += poolValues(poolPick)
                itemValues(0) = poolValues(poolPick)
                itemOwners(0) = poolOwners(poolPick)
                itemAmount = 0
                itemValue = 0
                poolCount = 0
                poolPick = 0
                For l = 0 To 170
                    poolNames(l) = String.Empty
                    poolValues(l) = 0
                    poolOwners(l) = String.Empty
                Next
                ' The second pass uses the second stat name as its category and loot1 as its
                ' multiplier. The same overflow limit applies as in the first pass.
                For j = 0 To 170
                    If Not (RecordStore.ManufacturerNames(j) = String.Empty) And RecordStore.ManufacturerCategories(j) = StringDecoder.GetString(1203340676) And Not RecordStore.aqh(j) Then
                        itemAmount = CInt(CDbl(RecordStore.ManufacturerPriceFactors(j)) * loot1)
                        itemValue = itemAmount
                        For l = 0 To 170
                            If poolNames(l) = String.Empty Then
                                poolNames(l) = RecordStore.ManufacturerNames(j)
                                poolValues(l) = itemValue
                                poolOwners(l) = RecordStore.ManufacturerOwners(j)
                                poolCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                poolPick = CInt(ScoreHelpers.RandomBetween(0, poolCount - 1))
                itemName1 = poolNames(poolPick)
                itemTotal += poolValues(poolPick)
                itemValues(1) = poolValues(poolPick)
                itemOwners(1) = poolOwners(poolPick)
                itemAmount = 0
                itemValue = 0
                poolCount = 0
                poolPick = 0
                For l = 0 To 170
                    poolNames(l) = String.Empty
                    poolValues(l) = 0
                    poolOwners(l) = String.Empty
                Next
                For j = 0 To 170
                    ' The third pass pairs the category of statNames(2) with loot2, which came
                    ' from powerC and so from vl.
                    If Not (RecordStore.ManufacturerNames(j) = String.Empty) And RecordStore.ManufacturerCategories(j) = StringDecoder.GetString(1203340685) And Not RecordStore.aqh(j) Then
                        itemAmount = CInt(CDbl(RecordStore.ManufacturerPriceFactors(j)) * loot2)
                        itemValue = itemAmount
                        For l = 0 To 170
                            If poolNames(l) = String.Empty Then
                                poolNames(l) = RecordStore.ManufacturerNames(j)
                                poolValues(l) = itemValue
                                poolOwners(l) = RecordStore.ManufacturerOwners(j)
                                poolCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                poolPick = CInt(ScoreHelpers.RandomBetween(0, poolCount - 1))
                itemName2 = poolNames(poolPick)
                itemTotal += poolValues(poolPick)
                itemValues(2) = poolValues(poolPick)
                itemOwners(2) = poolOwners(poolPick)
                itemAmount = 0
                itemValue = 0
                poolCount = 0
                poolPick = 0
                For l = 0 To 170
                    poolNames(l) = String.Empty
                    poolValues(l) = 0
                    poolOwners(l) = String.Empty
                Next
                For j = 0 To 170
                    ' The fourth pass pairs the category of statNames(3) with loot3, which came
                    ' from powerD and so from vk.
                    If Not (RecordStore.ManufacturerNames(j) = String.Empty) And RecordStore.ManufacturerCategories(j) = StringDecoder.GetString(1203340690) And Not RecordStore.aqh(j) Then
                        itemAmount = CInt(CDbl(RecordStore.ManufacturerPriceFactors(j)) * loot3)
                        itemValue = itemAmount
                        For l = 0 To 170
                            If poolNames(l) = String.Empty Then
                                poolNames(l) = RecordStore.ManufacturerNames(j)
                                poolValues(l) = itemValue
                                poolOwners(l) = RecordStore.ManufacturerOwners(j)
                                poolCount += 1
                                Exit For
                            End If
                        Next
                    End If
                Next
                poolPick = CInt(ScoreHelpers.RandomBetween(0, poolCount - 1))
                itemName3 = poolNames(poolPick)
                itemTotal += poolValues(poolPick)
                itemValues(3) = poolValues(poolPick)
                itemOwners(3) = poolOwners(poolPick)
                ' The averages are capped only after they fed the four power values. Loot used the
                ' uncapped values, while ajb, ajc and ajd store the capped ones.
                If avgAlt > 100 Then avgAlt = 100
                If avgExtended > 100 Then avgExtended = 100
                If avgWeighted > 100 Then avgWeighted = 100
                For j = 0 To 100
                    ' A reward row qualifies when aqr is non-empty and aqy is False. Each aqx(j,
                    ' c) flag that is True adds the row to pool c, so a row can be in several
                    ' pools, and each pool's count goes up by one per row added.
                    If Not (RecordStore.aqr(j) = String.Empty) And Not RecordStore.aqy(j) Then
                        If RecordStore.aqx(j, 0) Then
                            For l = 0 To 100
                                If rewardPool0(l) = String.Empty Then
                                    rewardPool0(l) = RecordStore.aqr(j)
                                    rewardPoolCounts(0) += 1
                                    Exit For
                                End If
                            Next
                        End If
                        If RecordStore.aqx(j, 1) Then
                            For l = 0 To 100
                                If rewardPool1(l) = String.Empty Then
                                    rewardPool1(l) = RecordStore.aqr(j)
                                    rewardPoolCounts(1) += 1
                                    Exit For
                                End If
                            Next
                        End If
                        If RecordStore.aqx(j, 2) Then
                            For l = 0 To 100
                                If rewardPool2(l) = String.Empty Then
                                    rewardPool2(l) = RecordStore.aqr(j)
                                    rewardPoolCounts(2) += 1
                                    Exit For
                                End If
                            Next
                        End If
                        If RecordStore.aqx(j, 3) Then
                            For l = 0 To 100
                                If rewardPool3(l) = String.Empty Then
                                    rewardPool3(l) = RecordStore.aqr(j)
                                    rewardPoolCounts(3) += 1
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
                ' Subtracting 1 and then drawing from 1 to count + 1 and subtracting 1 again gives
                ' an index from 0 to the original count - 1. For example, 3 rows give a count of
                ' 2, a draw from 1 to 3 and an index from 0 to 2.
                rewardPoolCounts(0) -= 1
                rewardPoolCounts(1) -= 1
                rewardPoolCounts(2) -= 1
                rewardPoolCounts(3) -= 1
                rewardPick = CInt(ScoreHelpers.RandomBetween(1, rewardPoolCounts(0) + 1))
                rewardPick -= 1
                ' The drawn name is matched to its first aqr row. That row supplies the value, aqv
                ' times loot0, and the owner aqs. When the drawn slot is empty nothing is set, so
                ' the name and owner stay Nothing and the value stays 0.
                For l = 0 To 100
                    If Not (rewardPool0(rewardPick) = String.Empty) And rewardPool0(rewardPick) = RecordStore.aqr(l) Then
                        rewardNames(0) = RecordStore.aqr(l)
                        rewardValues(0) = CLng(RecordStore.aqv(l) * loot0)
                        rewardOwners(0) = RecordStore.aqs(l)
                        If RecordStore.aqs(l) = BatchProcessor.AccountCodes(0) Then
                            rewardIsOwn(0) = True
                        Else
                            rewardIsOwn(0) = False
                        End If
                        Exit For
                    End If
                Next
                ' The second reward repeats the lookup with rewardPool1 and scales aqv by loot1.
                rewardPick = CInt(ScoreHelpers.RandomBetween(1, rewardPoolCounts(1) + 1))
                rewardPick -= 1
                For l = 0 To 100
                    If Not (rewardPool1(rewardPick) = String.Empty) And rewardPool1(rewardPick) = RecordStore.aqr(l) Then
                        rewardNames(1) = RecordStore.aqr(l)
                        rewardValues(1) = CLng(RecordStore.aqv(l) * loot1)
                        rewardOwners(1) = RecordStore.aqs(l)
                        If RecordStore.aqs(l) = BatchProcessor.AccountCodes(0) Then
                            rewardIsOwn(1) = True
                        Else
                            rewardIsOwn(1) = False
                        End If
                        Exit For
                    End If
                Next
                ' The third reward uses rewardPool2 and loot2.
                rewardPick = CInt(ScoreHelpers.RandomBetween(1, rewardPoolCounts(2) + 1))
                rewardPick -= 1
                For l = 0 To 100
                    If Not (rewardPool2(rewardPick) = String.Empty) And rewardPool2(rewardPick) = RecordStore.aqr(l) Then
                        rewardNames(2) = RecordStore.aqr(l)
                        rewardValues(2) = CLng(RecordStore.aqv(l) * loot2)
                        rewardOwners(2) = RecordStore.aqs(l)
                        If RecordStore.aqs(l) = BatchProcessor.AccountCodes(0) Then
                            rewardIsOwn(2) = True
                        Else
                            rewardIsOwn(2) = False
                        End If
                        Exit For
                    End If
                Next
                ' The fourth reward uses rewardPool3 and loot3. The four values are later summed
                ' into alo and posted together to up(e).
                rewardPick = CInt(ScoreHelpers.RandomBetween(1, rewardPoolCounts(3) + 1))
                rewardPick -= 1
                For l = 0 To 100
                    If Not (rewardPool3(rewardPick) = String.Empty) And rewardPool3(rewardPick) = RecordStore.aqr(l) Then
                        rewardNames(3) = RecordStore.aqr(l)
                        rewardValues(3) = CLng(RecordStore.aqv(l) * loot3)
                        rewardOwners(3) = RecordStore.aqs(l)
                        If RecordStore.aqs(l) = BatchProcessor.AccountCodes(0) Then
                            rewardIsOwn(3) = True
                        Else
                            rewardIsOwn(3) = False
                        End If
                        Exit For
                    End If
                Next
                ' This is the final cap. The mission slot below stores these capped values, while
                ' the DatabaseSongs records already hold the uncapped ones.
                For i = 0 To entryCount
                    If weightedScores(i) > 100 Then weightedScores(i) = 100
                    If extendedScores(i) > 100 Then extendedScores(i) = 100
                    If altScores(i) > 100 Then altScores(i) = 100
                Next
                ' Only the first empty ahn slot of 2001 is filled, and ww(e) counts each filled
                ' one. When every slot is taken, no mission slot or fe message is made, but the
                ' transactions below are still posted.
                For i = 0 To 2000
                    If RecordStore.ahn(i) = String.Empty Then
                        RecordStore.ww(e) += 1
                        RecordStore.ahn(i) = hostName
                        RecordStore.aho(i) = RecordStore.up(e)
                        RecordStore.aia(i) = RecordStore.Now2
                        RecordStore.aic(i) = e
                        RecordStore.wz(e) = weekEnd
                        RecordStore.aid(i) = 1
                        RecordStore.aib(i) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)
                        RecordStore.aif(i) = missionKey
                        ' The second index 0 of ajg and ajh is the first column for this slot.
                        ' Only that column is written here.
                        RecordStore.ajg(i, 0) = CInt(RecordStore.wa(e))
                        RecordStore.ajh(i, 0) = RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e)
                        RecordStore.ahz(i) = RecordStore.uk(e)
                        RecordStore.aig(i) = True
                        RecordStore.aih(i) = False
                        RecordStore.ail(i) = String.Empty
                        RecordStore.aik(i) = rewardAmount
                        RecordStore.aim(i, 0) = itemName0
                        RecordStore.aim(i, 1) = itemName1
                        RecordStore.aim(i, 2) = itemName2
                        RecordStore.aim(i, 3) = itemName3
                        RecordStore.ain(i) = CStr(1)
                        RecordStore.aio(i) = missionDate
                        RecordStore.ajb(i) = avgExtended
                        RecordStore.ajc(i) = avgWeighted
                        RecordStore.ajd(i) = avgAlt
                        RecordStore.aje(i) = 0
                        RecordStore.aji(i) = loot0
                        RecordStore.ajj(i) = loot1
                        RecordStore.ajk(i) = loot2
                        RecordStore.ajl(i) = loot3
                        RecordStore.ajm(i) = weekStart
                        RecordStore.ajn(i) = weekEnd
                        RecordStore.ajo(i) = weekEnd
                        RecordStore.ajp(i) = weekEnd
                        ' The eight payouts share every argument except the decoded selector
                        ' string. The first four are cut with CInt and feed the ais shares, and
                        ' the last four are stored as returned.
                        RecordStore.ait(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.up(e), StringDecoder.GetString(1203354769), 1, e))
                        RecordStore.aiu(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.up(e), StringDecoder.GetString(1203354806), 1, e))
                        RecordStore.aiv(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.up(e), StringDecoder.GetString(1203354688), 1, e))
                        RecordStore.aiw(i) = CInt(BatchProcessor.CalculatePayout(2, 1, RecordStore.up(e), StringDecoder.GetString(1203354718), 1, e))
                        RecordStore.aix(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.up(e), StringDecoder.GetString(1203354730), 1, e)
                        RecordStore.aiy(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.up(e), StringDecoder.GetString(1203354629), 1, e)
                        RecordStore.aiz(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.up(e), StringDecoder.GetString(1203354645), 1, e)
                        RecordStore.aja(i) = BatchProcessor.CalculatePayout(2, 1, RecordStore.up(e), StringDecoder.GetString(1203354668), 1, e)
                        ' ais adds fixed shares of the four payouts and the four loots: 20, 25, 21
                        ' and 15 percent. It also adds the EventFeeA to EventFeeD values already in slot i.
                        ' For example, a loot0 and a loot1 of 100,000 each contribute 20,000 and
                        ' 25,000. CLng rounds half to even.
                        payoutShares(0) = CLng(RecordStore.ait(i) * 0.2)
                        payoutShares(1) = CLng(RecordStore.aiu(i) * 0.25)
                        payoutShares(2) = CLng(RecordStore.aiv(i) * 0.21)
                        payoutShares(3) = CLng(RecordStore.aiw(i) * 0.15)
                        lootShares = New Long(3) {}
                        lootShares(0) = CLng(loot0 * 0.2)
                        lootShares(1) = CLng(loot1 * 0.25)
                        lootShares(2) = CLng(loot2 * 0.21)
                        lootShares(3) = CLng(loot3 * 0.15)
                        RecordStore.ais(i) = payoutShares(0) + payoutShares(1) + payoutShares(2) + payoutShares(3) + lootShares(0) + lootShares(1) + lootShares(2) + lootShares(3) + RecordStore.EventFeeA(i) + RecordStore.EventFeeB(i) + RecordStore.EventFeeC(i) + RecordStore.EventFeeD(i)
                        ' For each non-empty apw row from 0 to 10, its text goes into column j of
                        ' aip and a payout computed with j as the second argument goes into aiq.
                        ' Columns for empty rows keep whatever they held.
                        For j = 0 To 10
                            If RecordStore.apw(j) <> String.Empty Then
                                RecordStore.aip(i, j) = RecordStore.apw(j)
                                RecordStore.aiq(i, j) = CStr(BatchProcessor.CalculatePayout(2, j, RecordStore.up(e), StringDecoder.GetString(1203354685), 1, e))
                            End If
                        Next
                        RecordStore.air(i) = BatchProcessor.GetRate(1, e)
                        ' Each entry takes the first empty of the 16 ahp columns of this slot, so
                        ' up to 14 entries fit while the slot is fresh. The capped scores, both
                        ' partner fields and the two totals are copied, and ahx and ahy are
                        ' rewritten with the same totals each time.
                        For j = 0 To entryCount
                            For k = 0 To 15
                                If RecordStore.ahp(i, k) = String.Empty Then
                                    RecordStore.ahp(i, k) = entryKeys(j)
                                    RecordStore.ahr(i, k) = altScores(j)
                                    RecordStore.ahq(i, k) = weightedScores(j)
                                    RecordStore.ahs(i, k) = extendedScores(j)
                                    RecordStore.aht(i, k) = premiumPartners(j)
                                    RecordStore.ahu(i, k) = basePartners(j)
                                    RecordStore.ahx(i) = premiumTotal
                                    RecordStore.ahy(i) = baseTotal
                                    If RecordStore.aht(i, k) <> String.Empty Then
                                        For g As Integer = 0 To RecordStore.ta
                                            ' A message is sent only when the premium partner, or
                                            ' otherwise the base partner, matches a record whose
                                            ' up equals AccountCodes(0). The message carries both
                                            ' keys, the host name, the entry key and the three
                                            ' capped scores. The two partner kinds differ only in
                                            ' their decoded fragments.
                                            If RecordStore.ud(g) <> String.Empty AndAlso RecordStore.ud(g) & StringDecoder.GetString(1203339491) & RecordStore.ue(g) = RecordStore.aht(i, k) AndAlso RecordStore.up(g) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, 1, StringDecoder.GetString(1203336621) & RecordStore.ud(g) & StringDecoder.GetString(1203339491) & RecordStore.ue(g) & StringDecoder.GetString(1203336514) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e), StringDecoder.GetString(1203336534) & RecordStore.ud(g) & StringDecoder.GetString(1203339491) & RecordStore.ue(g) & StringDecoder.GetString(1203336568) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) & StringDecoder.GetString(1203336501) & hostName & StringDecoder.GetString(1203336901) & RecordStore.ahp(i, k) & StringDecoder.GetString(1203347373) & CStr(RecordStore.ahq(i, k)) & StringDecoder.GetString(1203336939) & CStr(RecordStore.ahs(i, k)) & StringDecoder.GetString(1203336844) & CStr(RecordStore.ahr(i, k)) & StringDecoder.GetString(1203336859), StringDecoder.GetString(1203336805), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203336830), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                        Next
                                    ElseIf RecordStore.ahu(i, k) <> String.Empty Then
                                        For g As Integer = 0 To RecordStore.ta
                                            If RecordStore.ud(g) <> String.Empty AndAlso RecordStore.ud(g) & StringDecoder.GetString(1203339491) & RecordStore.ue(g) = RecordStore.ahu(i, k) AndAlso RecordStore.up(g) = BatchProcessor.AccountCodes(0) Then
                                                SessionTables.fe(1, 1, StringDecoder.GetString(1203336726) & RecordStore.ud(g) & StringDecoder.GetString(1203339491) & RecordStore.ue(g) & StringDecoder.GetString(1203336742) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e), StringDecoder.GetString(1203336534) & RecordStore.ud(g) & StringDecoder.GetString(1203339491) & RecordStore.ue(g) & StringDecoder.GetString(1203336746) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e) & StringDecoder.GetString(1203336501) & hostName & StringDecoder.GetString(1203336901) & RecordStore.ahp(i, k) & StringDecoder.GetString(1203347373) & CStr(RecordStore.ahq(i, k)) & StringDecoder.GetString(1203336939) & CStr(RecordStore.ahs(i, k)) & StringDecoder.GetString(1203336844) & CStr(RecordStore.ahr(i, k)) & StringDecoder.GetString(1203336859), StringDecoder.GetString(1203336805), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203337190), False, String.Empty, String.Empty)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    Exit For
                                End If
                            Next
                        Next
                        ' Only filled bonus code slots are copied. An empty code leaves the
                        ' matching aie column with its earlier contents.
                        If bonusCodes(0) <> String.Empty Then
                            RecordStore.aie(i, 0) = bonusCodes(0)
                        End If
                        If bonusCodes(1) <> String.Empty Then
                            RecordStore.aie(i, 1) = bonusCodes(1)
                        End If
                        If bonusCodes(2) <> String.Empty Then
                            RecordStore.aie(i, 2) = bonusCodes(2)
                        End If
                        If bonusCodes(3) <> String.Empty Then
                            RecordStore.aie(i, 3) = bonusCodes(3)
                        End If
                        If bonusCodes(4) <> String.Empty Then
                            RecordStore.aie(i, 4) = bonusCodes(4)
                        End If
                        If bonusCodes(5) <> String.Empty Then
                            RecordStore.aie(i, 5) = bonusCodes(5)
                        End If
                        RecordStore.ajf(i) = False
                        RecordStore.all(i) = StringDecoder.GetString(1203353356)
                        RecordStore.aln(i) = itemTotal
                        RecordStore.alo(i) = rewardValues(0) + rewardValues(1) + rewardValues(2) + rewardValues(3)
                        RecordStore.alm(i, 0) = rewardNames(0)
                        RecordStore.alm(i, 1) = rewardNames(1)
                        RecordStore.alm(i, 2) = rewardNames(2)
                        RecordStore.alm(i, 3) = rewardNames(3)
                        ' AssignSlot runs after every field of the slot is set. It gets ajn(i),
                        ' which is weekEnd, together with the host name and the entry key stored
                        ' in aib.
                        SlotScheduler.AssignSlot(1, e, RecordStore.ajn(i), RecordStore.ahn(i), RecordStore.aib(i))
                        Exit For
                    End If
                Next
                ' The deduction and the three postings happen only when up(e) is found in
                ' AccountCodes. If it is not, xu(e) keeps the wc(e) added at the start and none of
                ' these three postings occur.
                For j = 0 To RecordStore.MaxIndex
                    If RecordStore.up(e) = BatchProcessor.AccountCodes(j) Then
                        RecordStore.xu(e) -= levelCost
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(j), StringDecoder.GetString(1203349504), lootValue, String.Empty, StringDecoder.GetString(1203297583))
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(j), StringDecoder.GetString(1203355030), rewardAmount, String.Empty, StringDecoder.GetString(1203297988))
                        commission = 0
                        For i = 0 To 1500
                            If RecordStore.apm(i) = RecordStore.ye(e) Then
                                ' Commission comes from the first apm row equal to ye(e) and is
                                ' wc(e) times CommissionPercents over 100. For example, 50,000 at an CommissionPercents of 10
                                ' gives 5,000, which is credited to CommissionEarned and taken off the amount
                                ' posted to the player. With no match, the full wc(e) is posted.
                                commission = CLng(RecordStore.wc(e) * RecordStore.CommissionPercents(i) / 100)
                                RecordStore.CommissionEarned(i) += commission
                                Exit For
                            End If
                        Next
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(j), StringDecoder.GetString(1203325359), RecordStore.wc(e) - commission, String.Empty, StringDecoder.GetString(1203298007))
                        Exit For
                    End If
                Next
                ' An item with an owner posts its value twice: once to the owner's account when
                ' that owner is found in AccountCodes, and once to up(e) under a different label.
                ' An item without an owner posts only to up(e), including a value of 0 from an
                ' empty pool.
                If itemOwners(0) <> String.Empty Then
                    For l = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(l) = itemOwners(0) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(l), StringDecoder.GetString(1203354941), itemValues(0), String.Empty, StringDecoder.GetString(1203337469))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), itemValues(0), String.Empty, StringDecoder.GetString(1203337398))
                Else
                    BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), itemValues(0), String.Empty, StringDecoder.GetString(1203337398))
                End If
                If itemOwners(1) <> String.Empty Then
                    For l = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(l) = itemOwners(1) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(l), StringDecoder.GetString(1203354941), itemValues(1), String.Empty, StringDecoder.GetString(1203337321))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), itemValues(1), String.Empty, StringDecoder.GetString(1203337247))
                Else
                    BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), itemValues(1), String.Empty, StringDecoder.GetString(1203337247))
                End If
                If itemOwners(2) <> String.Empty Then
                    For l = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(l) = itemOwners(2) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(l), StringDecoder.GetString(1203354941), itemValues(2), String.Empty, StringDecoder.GetString(1203337679))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), itemValues(2), String.Empty, StringDecoder.GetString(1203337721))
                Else
                    BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), itemValues(2), String.Empty, StringDecoder.GetString(1203337721))
                End If
                If itemOwners(3) <> String.Empty Then
                    For l = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(l) = itemOwners(3) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(l), StringDecoder.GetString(1203354941), itemValues(3), String.Empty, StringDecoder.GetString(1203337653))
                            Exit For
                        End If
                    Next
                    BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), itemValues(3), String.Empty, StringDecoder.GetString(1203337573))
                Else
                    BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203347585), itemValues(3), String.Empty, StringDecoder.GetString(1203337573))
                End If
                ' Rewards are paid to their owner only when the owner is set and found in
                ' AccountCodes, with that account's AccountTypes entry and the entry key in the
                ' text. An empty draw skips this, because Nothing compares equal to String.Empty.
                If rewardOwners(0) <> String.Empty Then
                    For l = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(l) = rewardOwners(0) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(l), StringDecoder.GetString(1203355591), rewardValues(0), BatchProcessor.AccountTypes(l), StringDecoder.GetString(1203337982) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e))
                            Exit For
                        End If
                    Next
                End If
                If rewardOwners(1) <> String.Empty Then
                    For l = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(l) = rewardOwners(1) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(l), StringDecoder.GetString(1203355591), rewardValues(1), BatchProcessor.AccountTypes(l), StringDecoder.GetString(1203337982) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e))
                            Exit For
                        End If
                    Next
                End If
                If rewardOwners(2) <> String.Empty Then
                    For l = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(l) = rewardOwners(2) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(l), StringDecoder.GetString(1203355591), rewardValues(2), BatchProcessor.AccountTypes(l), StringDecoder.GetString(1203337982) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e))
                            Exit For
                        End If
                    Next
                End If
                If rewardOwners(3) <> String.Empty Then
                    For l = 0 To RecordStore.MaxIndex
                        If BatchProcessor.AccountCodes(l) = rewardOwners(3) Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(l), StringDecoder.GetString(1203355591), rewardValues(3), BatchProcessor.AccountTypes(l), StringDecoder.GetString(1203337982) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e))
                            Exit For
                        End If
                    Next
                End If
                ' The sum of the four reward values is posted to up(e) in one transaction,
                ' regardless of which owners were paid above.
                BatchProcessor.PostTransaction(RecordStore.up(e), StringDecoder.GetString(1203355525), rewardValues(0) + rewardValues(1) + rewardValues(2) + rewardValues(3), String.Empty, StringDecoder.GetString(1203337429) & RecordStore.ud(e) & StringDecoder.GetString(1203339491) & RecordStore.ue(e))
            End If
        Catch ex As Exception
            ' The exception is logged with its message and full text and is not rethrown. Every
            ' write to RecordStore, the counters and any postings made before the failure remain.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            ' The Finally block only clears local variables. It undoes none of the shared
            ' RecordStore or BatchProcessor changes made in the Try block.
            i = 0
            j = 0
            k = 0
            l = 0
            entryCount = 0
            pick = 0
            hostName = Nothing
            entryKeys = Nothing
            altScores = Nothing
            weightedScores = Nothing
            extendedScores = Nothing
            avgAlt = 0
            avgExtended = 0
            avgWeighted = 0
            missionKey = Nothing
            levelCost = 0
            lootName = Nothing
            lootValue = 0
            rewardAmount = 0
            statTotal = 0
            missionDate = Nothing
            candidateDay = Nothing
            weekEnd = Nothing
            weekStart = Nothing
            loot0 = 0
            itemName0 = Nothing
            loot1 = 0
            itemName1 = Nothing
            loot2 = 0
            itemName2 = Nothing
            loot3 = 0
            itemName3 = Nothing
            itemTotal = 0
            draw = 0
            stats = Nothing
            statNames = Nothing
            lowestStat = 0
            fallbackCodes = Nothing
            accountIndex = 0
            payoutShares = Nothing
            bonusCodes = Nothing
            codeLimit = 0
            bonusCodeStart = 0
            codePool = Nothing
            codeCount = 0
            statComparer = Nothing
            rewardNames = Nothing
            rewardIsOwn = Nothing
            rewardOwners = Nothing
            rewardValues = Nothing
            rewardPick = 0
            rewardPool0 = Nothing
            rewardPool1 = Nothing
            rewardPool2 = Nothing
            rewardPool3 = Nothing
            rewardPoolCounts = Nothing
            roll = 0
            secondaryNames = Nothing
            secondaryIndexes = Nothing
            secondaryCount = 0
            candidateNames = Nothing
            candidateIndexes = Nothing
            candidateCount = 0
            usedPartners = Nothing
            alreadyUsed = False
            missionCount = 0
            missionNames = Nothing
            missionLevels = Nothing
            tierA = 0
            tierB = 0
            tierC = 0
            partnerStats = Nothing
            partnerStatNames = Nothing
            partnerComparer = Nothing
            poolNames = Nothing
            poolValues = Nothing
            poolOwners = Nothing
            itemOwners = Nothing
            itemValues = Nothing
            itemValue = 0
            poolCount = 0
            poolPick = 0
            itemAmount = 0
        End Try
    End Sub
End Module
