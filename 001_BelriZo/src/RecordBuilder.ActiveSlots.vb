' Refills empty active slots (ActiveKeys 0 to 3) from the record store and from tagged groups, and
' changes nothing when no slot is empty. Unactive records whose region matches the target, and
' unowned groups carrying the tag, become candidates if they meet the rating threshold. The
' candidates are sorted and trimmed to a ten-entry shortlist with at most one own record, and the
' shortlist is written into the free positions of the module-level EvictedKeys arrays. A pending
' record may then take a slot on a roll weighted by its amount. Any slots still empty are filled
' at random from EvictedKeys, with HasFillableSlot deciding when that loop can stop.
Imports MySql.Data.Types
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Threading

Partial Module RecordBuilder

    ''' <summary>
    ''' One level per EvictedKeys position, set when the shortlist is recorded and later copied into
    ''' ActiveLevels and ActiveMaxLevels when that position fills a slot.
    ''' </summary>
    Public EvictedLevels(9) As Integer

    ''' <summary>
    ''' intMinimumRating is compared with whichever rating array matches the target region. When no
    ''' candidate qualifies, the method calls itself once with a threshold of 60.
    ''' </summary>
    Public Sub RefreshSlots(intMinimumRating As Integer)
        With System.Threading.Thread.CurrentThread
            ' The culture stays set on the calling thread after the method returns, so later
            ' formatting on that thread uses it as well.
            .CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True) ' Set the cultures so that numbers and currencies have the correct separators
            .CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        End With

        Dim intCrt As Integer = 0
        Dim intCrt2 As Integer = 0
        Dim intCrt3 As Integer = 0
        Dim intEmptySlots As Integer = 0
        ' These are parallel arrays of 3001 entries indexed by candidate position, with name,
        ' rating, source and own flag kept at the same index.
        Dim strCandidates(3000) As String
        Dim intCandidateRatings(3000) As Integer
        Dim strCandidateSources(3000) As String
        Dim blnCandidateIsOwn(3000) As Boolean
        Dim strSortedCandidates(3000) As String
        Dim intSortedRatings(3000) As Integer
        Dim intCandidateCount As Integer = 0
        ' These are parallel shortlist arrays of ten entries. Index i here becomes index i of
        ' EvictedKeys, EvictedTicks, EvictedLevels and EvictedReasons.
        Dim strShortlist(9) As String
        Dim blnShortlistIsOwn(9) As Boolean
        Dim strShortlistSources(9) As String
        Dim strCategory As String = String.Empty
        Dim strRegion As String = String.Empty
        Dim blnHasTag As Boolean = False
        ' This comparer alone sets the order of the sorted candidates, so it decides which ratings
        ' count as the best.
        Dim objComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim strTargetRegion As String = String.Empty
        Dim intRandom As Integer = 0
        Dim blnSkip As Boolean = False
        Dim blnOwnAdded As Boolean = False
        Dim intFilledSlots As Integer = 0
        Dim blnPendingAdded As Boolean = False
        Dim intChanceLimit As Integer = 0
        Dim intChanceRoll As Integer = 0
        ' Holds the keys placed into slots during this call, one per slot, so the random fill
        ' never picks the same key twice.
        Dim strAddedKeys(3) As String
        Dim blnIsNew As Boolean = False
        Dim blnFound As Boolean = False
        Dim intAddedCrt As Integer
        Try

            ' Count the empty active slots.
            For intCrt = 0 To 3
                ' In VB an unset string (Nothing) compares equal to String.Empty, so both an unset
                ' slot and a cleared slot count as empty.
                If ActiveKeys(intCrt) = String.Empty Then
                    intEmptySlots = intEmptySlots + 1
                End If
            Next intCrt

            ' When every slot is taken, the method skips all the work below, including the pending
            ' record check.
            If intEmptySlots > 0 Then

                ' When the current region equals one particular decoded value, the target becomes
                ' the region tested by the first Case below. Otherwise the current region is used
                ' as it is.
                If RecordStore.CurrentRegion = StringDecoder.GetString(1203340676) Then
                    strTargetRegion = StringDecoder.GetString(1203340685)
                Else
                    strTargetRegion = RecordStore.CurrentRegion
                End If

                ' Collect the records that meet the minimum rating and are not already active.
                For intCrt = 0 To RecordStore.RecordCount

                    ' A record qualifies only if it has a name, ScoreHelpers.IsSpecialCode accepts
                    ' its code, and it is not already tracked.
                    If Not RecordStore.RecordNames(intCrt) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.RecordCodes(intCrt)) And Not RecordStore.IsTracked(intCrt) Then

                        blnFound = False
                        For intCrt2 = 0 To 3
                            ' The key is built as name, the decoded separator, then suffix.
                            ' ActiveKeys, PendingKey and EvictedKeys all use this same form.
                            If ActiveKeys(intCrt2) = RecordStore.RecordNames(intCrt) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt) Then
                                blnFound = True
                                Exit For
                            End If
                        Next intCrt2

                        If Not blnFound Then

                            ' Records in any of these four categories are folded into one category
                            ' and one fixed region. They therefore compete on region regardless of
                            ' their own RecordRegions value.
                            If RecordStore.RecordCategories(intCrt) = StringDecoder.GetString(1203348678) Or RecordStore.RecordCategories(intCrt) = StringDecoder.GetString(1203348696) Or RecordStore.RecordCategories(intCrt) = StringDecoder.GetString(1203348692) Or RecordStore.RecordCategories(intCrt) = StringDecoder.GetString(1203348719) Then
                                strCategory = StringDecoder.GetString(1203315552)
                                strRegion = StringDecoder.GetString(1203340685)
                            Else
                                strCategory = RecordStore.RecordCategories(intCrt)
                                strRegion = RecordStore.RecordRegions(intCrt)
                            End If

                            ' Records whose effective region differs from the target are dropped
                            ' here.
                            If strRegion = strTargetRegion Then

                                ' The target region picks the rating array used. A target that
                                ' matches none of the three cases adds no record candidates, but
                                ' groups are still collected below.
                                Select Case strTargetRegion

                                    Case StringDecoder.GetString(1203340685)
                                        If strCategory = StringDecoder.GetString(1203315552) Then
                                            ' In the first region, records in the folded category
                                            ' are judged by PrimaryRatings and all other
                                            ' categories by SecondaryRatings. Example: with a
                                            ' threshold of 70, a folded-category record with
                                            ' primary rating 72 is kept.
                                            If RecordStore.PrimaryRatings(intCrt) >= intMinimumRating Then
                                                For intCrt2 = 0 To 3000
                                                    ' Each candidate takes the first empty position. If
                                                    ' all 3001 are taken, the record is dropped and
                                                    ' intCandidateCount does not grow.
                                                    If strCandidates(intCrt2) = String.Empty Then
                                                        strCandidates(intCrt2) = RecordStore.RecordNames(intCrt) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt)
                                                        intCandidateRatings(intCrt2) = RecordStore.PrimaryRatings(intCrt)
                                                        strCandidateSources(intCrt2) = StringDecoder.GetString(1203345976)
                                                        ' A record counts as own when its owner equals
                                                        ' AccountCodes(0). That flag later limits the
                                                        ' shortlist to one own record and can stop the
                                                        ' random fill.
                                                        If RecordStore.RecordOwners(intCrt) = BatchProcessor.AccountCodes(0) Then
                                                            blnCandidateIsOwn(intCrt2) = True
                                                        Else
                                                            blnCandidateIsOwn(intCrt2) = False
                                                        End If
                                                        intCandidateCount = intCandidateCount + 1
                                                        Exit For
                                                    End If
                                                Next intCrt2
                                            End If
                                        ElseIf RecordStore.SecondaryRatings(intCrt) >= intMinimumRating Then
                                            For intCrt2 = 0 To 3000
                                                If strCandidates(intCrt2) = String.Empty Then
                                                    strCandidates(intCrt2) = RecordStore.RecordNames(intCrt) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt)
                                                    intCandidateRatings(intCrt2) = RecordStore.SecondaryRatings(intCrt)
                                                    strCandidateSources(intCrt2) = StringDecoder.GetString(1203345976)
                                                    If RecordStore.RecordOwners(intCrt) = BatchProcessor.AccountCodes(0) Then
                                                        blnCandidateIsOwn(intCrt2) = True
                                                    Else
                                                        blnCandidateIsOwn(intCrt2) = False
                                                    End If
                                                    intCandidateCount = intCandidateCount + 1
                                                    Exit For
                                                End If
                                            Next intCrt2
                                        End If

                                    ' In this region every category is judged by TertiaryRatings
                                    ' against the threshold.
                                    Case StringDecoder.GetString(1203340690)
                                        If RecordStore.TertiaryRatings(intCrt) >= intMinimumRating Then
                                            For intCrt2 = 0 To 3000
                                                If strCandidates(intCrt2) = String.Empty Then
                                                    strCandidates(intCrt2) = RecordStore.RecordNames(intCrt) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt)
                                                    intCandidateRatings(intCrt2) = RecordStore.TertiaryRatings(intCrt)
                                                    strCandidateSources(intCrt2) = StringDecoder.GetString(1203345976)
                                                    If RecordStore.RecordOwners(intCrt) = BatchProcessor.AccountCodes(0) Then
                                                        blnCandidateIsOwn(intCrt2) = True
                                                    Else
                                                        blnCandidateIsOwn(intCrt2) = False
                                                    End If
                                                    intCandidateCount = intCandidateCount + 1
                                                    Exit For
                                                End If
                                            Next intCrt2
                                        End If

                                    ' In this region every category is judged by QuaternaryRatings
                                    ' against the threshold.
                                    Case StringDecoder.GetString(1203340776)
                                        If RecordStore.QuaternaryRatings(intCrt) >= intMinimumRating Then
                                            For intCrt2 = 0 To 3000
                                                If strCandidates(intCrt2) = String.Empty Then
                                                    strCandidates(intCrt2) = RecordStore.RecordNames(intCrt) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt)
                                                    intCandidateRatings(intCrt2) = RecordStore.QuaternaryRatings(intCrt)
                                                    strCandidateSources(intCrt2) = StringDecoder.GetString(1203345976)
                                                    If RecordStore.RecordOwners(intCrt) = BatchProcessor.AccountCodes(0) Then
                                                        blnCandidateIsOwn(intCrt2) = True
                                                    Else
                                                        blnCandidateIsOwn(intCrt2) = False
                                                    End If
                                                    intCandidateCount = intCandidateCount + 1
                                                    Exit For
                                                End If
                                            Next intCrt2
                                        End If

                                End Select

                            End If

                        End If

                    End If

                Next intCrt

                ' Collect the groups that carry the tag and are not already active.
                For intCrt = 0 To 250

                    ' A group qualifies only if it has a key, is not tracked and has no owner.
                    ' Indexes 0 to 250 are scanned.
                    If Not RecordStore.GroupKeys(intCrt) = String.Empty And Not RecordStore.GroupIsTracked(intCrt) And RecordStore.GroupOwners(intCrt) = String.Empty Then

                        blnHasTag = False
                        blnFound = False
                        For intCrt2 = 0 To 3
                            If ActiveKeys(intCrt2) = RecordStore.GroupKeys(intCrt) Then
                                blnFound = True
                                Exit For
                            End If
                        Next intCrt2

                        If Not blnFound Then

                            For intCrt2 = 0 To 5
                                ' The tag is searched in six tag columns (0 to 5). The same
                                ' decoded string serves as the activation kind and as the
                                ' cost-calculation argument further down.
                                If RecordStore.GroupTags(intCrt, intCrt2) = StringDecoder.GetString(1203299256) Then
                                    blnHasTag = True
                                    Exit For
                                End If
                            Next intCrt2

                            If blnHasTag Then
                                For intCrt2 = 0 To 3000
                                    If strCandidates(intCrt2) = String.Empty Then
                                        strCandidates(intCrt2) = RecordStore.GroupKeys(intCrt)
                                        ' Example: group ratings 60, 70, 80 and 90 plus a random 3
                                        ' give 303.
                                        intCandidateRatings(intCrt2) = RecordStore.GroupRatingA(intCrt) + RecordStore.GroupRatingB(intCrt) + RecordStore.GroupRatingC(intCrt) + RecordStore.GroupRatingD(intCrt) + CInt(ScoreHelpers.RandomBetween(1, 8))
                                        ' Continuing the example, 303 / 4 = 75.75 and CInt gives
                                        ' 76. A sum of 298 gives 74.5, and CInt rounds that half
                                        ' to the even 74.
                                        intCandidateRatings(intCrt2) = CInt(intCandidateRatings(intCrt2) / 4)
                                        strCandidateSources(intCrt2) = StringDecoder.GetString(1203482019)
                                        blnCandidateIsOwn(intCrt2) = False
                                        intCandidateCount = intCandidateCount + 1
                                        Exit For
                                    End If
                                Next intCrt2
                            End If

                        End If

                    End If

                Next intCrt

                ' Copy the candidates and rank them by rating.
                For intCrt = 0 To 3000
                    ' Candidates are stored with no gaps, so this is a straight copy. It leaves
                    ' strCandidates in insertion order so its own flags and sources can still be
                    ' looked up by key after sorting.
                    If strCandidates(intCrt) <> String.Empty Then
                        For intCrt2 = 0 To 3000
                            If strSortedCandidates(intCrt2) = String.Empty Then
                                strSortedCandidates(intCrt2) = strCandidates(intCrt)
                                intSortedRatings(intCrt2) = intCandidateRatings(intCrt)
                                Exit For
                            End If
                        Next intCrt2
                    End If
                Next intCrt

                ' The ratings are the sort keys, and the names move with them. All 3001 positions
                ' are sorted, so empty entries (rating 0, no name) are also placed by objComparer,
                ' and the passes below skip empty names.
                Array.Sort(intSortedRatings, strSortedCandidates, objComparer)

                ' Build the shortlist from the best ranked candidates.
                If intCandidateCount > 3 Then

                    ' First pass over the top 16 sorted positions. While no own record is in yet,
                    ' each own candidate met here gets one random roll.
                    For intCrt = 0 To 15
                        If Not strSortedCandidates(intCrt) = String.Empty And Not blnOwnAdded Then
                            For intCrt2 = 0 To 3000
                                ' The original candidate is looked up by key to read its own flag
                                ' and source. With duplicate keys, the first matching position is
                                ' used.
                                If strCandidates(intCrt2) <> String.Empty AndAlso strCandidates(intCrt2) = strSortedCandidates(intCrt) AndAlso blnCandidateIsOwn(intCrt2) Then
                                    ' On a roll of 2 the own candidate goes straight into
                                    ' shortlist position 0, because the shortlist is still empty
                                    ' at this point.
                                    intRandom = CInt(ScoreHelpers.RandomBetween(1, 3))
                                    If intRandom = 2 Then
                                        For intCrt3 = 0 To 9
                                            If strShortlist(intCrt3) = String.Empty Then
                                                strShortlist(intCrt3) = strCandidates(intCrt2)
                                                blnShortlistIsOwn(intCrt3) = True
                                                strShortlistSources(intCrt3) = strCandidateSources(intCrt2)
                                                blnOwnAdded = True
                                                Exit For
                                            End If
                                        Next intCrt3
                                    End If
                                    Exit For
                                End If
                            Next intCrt2
                        End If
                    Next intCrt

                    ' Second pass over the same 16 positions. It adds candidates in sorted order,
                    ' skips any already listed, and lets in at most one own record. Once ten
                    ' entries are filled, later candidates find no free position and are dropped.
                    For intCrt = 0 To 15
                        If strSortedCandidates(intCrt) <> String.Empty Then
                            For intCrt2 = 0 To 3000
                                If strCandidates(intCrt2) <> String.Empty AndAlso strCandidates(intCrt2) = strSortedCandidates(intCrt) Then
                                    blnSkip = False
                                    For intCrt3 = 0 To 9
                                        If strShortlist(intCrt3) = strCandidates(intCrt2) Then
                                            blnSkip = True
                                            Exit For
                                        End If
                                    Next intCrt3
                                    ' Example: sorted entries A (own), B, C (own), with both
                                    ' first-pass rolls failing. This pass admits A and marks an
                                    ' own record as added, then adds B and skips C.
                                    If blnCandidateIsOwn(intCrt2) And blnOwnAdded Then
                                        blnSkip = True
                                    ElseIf Not blnOwnAdded And blnCandidateIsOwn(intCrt2) Then
                                        blnOwnAdded = True
                                    End If
                                    If Not blnSkip Then
                                        For intCrt3 = 0 To 9
                                            If strShortlist(intCrt3) = String.Empty Then
                                                strShortlist(intCrt3) = strCandidates(intCrt2)
                                                blnShortlistIsOwn(intCrt3) = blnCandidateIsOwn(intCrt2)
                                                strShortlistSources(intCrt3) = strCandidateSources(intCrt2)
                                                Exit For
                                            End If
                                        Next intCrt3
                                    End If
                                    Exit For
                                End If
                            Next intCrt2
                        End If
                    Next intCrt

                ElseIf intCandidateCount < 4 Then

                    blnOwnAdded = False
                    If intCandidateCount = 0 Then
                        ' With no candidates at all, the whole refresh runs again with the minimum
                        ' rating set to 60, unless it already is 60. That call has its own locals
                        ' and its own Try block.
                        ' This call then carries on with its own empty shortlist.
                        If intMinimumRating <> 60 Then RefreshSlots(60)
                    ElseIf intCandidateCount > 0 And intCandidateCount <= 3 Then
                        ' With one to three candidates, the same admission rules apply: no
                        ' duplicates and at most one own record.
                        For intCrt = 0 To intCandidateCount
                            If strSortedCandidates(intCrt) <> String.Empty Then
                                For intCrt2 = 0 To 3000
                                    If strCandidates(intCrt2) <> String.Empty AndAlso strCandidates(intCrt2) = strSortedCandidates(intCrt) Then
                                        blnSkip = False
                                        For intCrt3 = 0 To 9
                                            If strShortlist(intCrt3) = strCandidates(intCrt2) Then
                                                blnSkip = True
                                                Exit For
                                            End If
                                        Next intCrt3
                                        If blnCandidateIsOwn(intCrt2) And blnOwnAdded Then
                                            blnSkip = True
                                        ElseIf Not blnOwnAdded And blnCandidateIsOwn(intCrt2) Then
                                            blnOwnAdded = True
                                        End If
                                        If Not blnSkip Then
                                            For intCrt3 = 0 To 9
                                                If strShortlist(intCrt3) = String.Empty Then
                                                    strShortlist(intCrt3) = strCandidates(intCrt2)
                                                    blnShortlistIsOwn(intCrt3) = blnCandidateIsOwn(intCrt2)
                                                    strShortlistSources(intCrt3) = strCandidateSources(intCrt2)
                                                    Exit For
                                                End If
                                            Next intCrt3
                                        End If
                                        Exit For
                                    End If
                                Next intCrt2
                            End If
                        Next intCrt
                    End If

                End If

                ' Record the shortlist and notify when one of the own records is on it.
                For intCrt = 0 To 9
                    ' Only EvictedKeys positions that are empty take the shortlist entry with the
                    ' same index. An occupied position keeps its old key, ticks, level and reason,
                    ' and the shortlist entry for that index is discarded.
                    If EvictedKeys(intCrt) = String.Empty Then
                        EvictedKeys(intCrt) = strShortlist(intCrt)
                        ' This random level is later used as both the level and the maximum level
                        ' when the position fills a slot.
                        EvictedLevels(intCrt) = CInt(ScoreHelpers.RandomBetween(2, 4))
                        ' The cost function depends on the candidate's source. A source matching
                        ' neither value, such as an empty shortlist entry, leaves EvictedTicks at
                        ' that index unchanged.
                        If strShortlistSources(intCrt) = StringDecoder.GetString(1203482019) Then
                            EvictedTicks(intCrt) = CalculateCostFromPage(StringDecoder.GetString(1203299256), strShortlist(intCrt))
                        ElseIf strShortlistSources(intCrt) = StringDecoder.GetString(1203345976) Then
                            EvictedTicks(intCrt) = CalculateCostFromEntry(StringDecoder.GetString(1203299256), strShortlist(intCrt))
                        End If
                        EvictedReasons(intCrt) = strShortlistSources(intCrt)
                        ' For an own entry, the notice fields are set and a message is posted to
                        ' AccountCodes(0).
                        If blnShortlistIsOwn(intCrt) Then
                            NoticeName = strShortlist(intCrt)
                            NoticeValue = EvictedTicks(intCrt)
                            NoticeKind = StringDecoder.GetString(1203299256)
                            Index = EvictedLevels(intCrt)
                            SessionTables.PostMessage(1, 1, StringDecoder.GetString(1203482035), StringDecoder.GetString(1203481973) & NoticeName & StringDecoder.GetString(1203481856), StringDecoder.GetString(1203254525), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203335455), True, StringDecoder.GetString(1203254525), String.Empty)
                        End If
                    End If
                Next intCrt

                ' Check whether the pending record can be added.
                blnPendingAdded = False
                blnFound = False
                For intCrt = 0 To 3
                    ' Checks whether the pending key already sits in a slot. An empty PendingKey
                    ' is handled by the ElseIf further down.
                    If ActiveKeys(intCrt) = PendingKey Then
                        blnFound = True
                        Exit For
                    End If
                Next intCrt

                ' A pending key that already occupies a slot is left alone, and the flag stays
                ' False.
                If Not PendingKey = String.Empty And Not blnFound Then

                    ' The amount bands give a limit from 1 to 7. Example: an amount of 200000
                    ' falls in the third band, so the limit is 3. An amount of zero or less
                    ' matches no band and leaves the limit at 0.
                    If PendingAmount > 0 And PendingAmount < 125000 Then
                        intChanceLimit = 1
                    ElseIf PendingAmount >= 125000 And PendingAmount < 175000 Then
                        intChanceLimit = 2
                    ElseIf PendingAmount >= 175000 And PendingAmount < 350000 Then
                        intChanceLimit = 3
                    ElseIf PendingAmount >= 350000 And PendingAmount < 500000 Then
                        intChanceLimit = 4
                    ElseIf PendingAmount >= 500000 And PendingAmount < 1000000 Then
                        intChanceLimit = 5
                    ElseIf PendingAmount >= 1000000 And PendingAmount < 3000000 Then
                        intChanceLimit = 6
                    ElseIf PendingAmount >= 3000000 Then
                        intChanceLimit = 7
                    End If

                    ' The roll wins only when it is at least 1 and no more than the limit, so
                    ' larger amounts widen the winning range. A limit of 0 can never win.
                    intChanceRoll = CInt(ScoreHelpers.RandomBetween(1, 15))
                    If intChanceRoll > 0 And intChanceRoll <= intChanceLimit Then

                        blnPendingAdded = True
                        ' Only the first empty slot is used. The store scan marks the record whose
                        ' composite key equals PendingKey as active and tracked, and mirrors its
                        ' level and value into the slot arrays.
                        For intCrt = 0 To 3
                            If ActiveKeys(intCrt) = String.Empty Then
                                For intCrt2 = 0 To RecordStore.RecordCount
                                    If RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2) = PendingKey Then
                                        RecordStore.IsActive(intCrt2) = True
                                        RecordStore.ActiveKind(intCrt2) = StringDecoder.GetString(1203299256)
                                        ' The same random level becomes both ActiveLevel and
                                        ' ActiveMaxLevel, and also ActiveLevels and
                                        ' ActiveMaxLevels for the slot.
                                        RecordStore.ActiveLevel(intCrt2) = CInt(ScoreHelpers.RandomBetween(2, 4))
                                        RecordStore.ActiveMaxLevel(intCrt2) = RecordStore.ActiveLevel(intCrt2)
                                        RecordStore.ActiveValue(intCrt2) = CalculateCostFromEntry(StringDecoder.GetString(1203299256), RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2))
                                        RecordStore.IsTracked(intCrt2) = True
                                        ActiveKeys(intCrt) = RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2)
                                        ActiveStates(intCrt) = 0
                                        ActiveValues(intCrt) = RecordStore.ActiveValue(intCrt2)
                                        ActiveLevels(intCrt) = RecordStore.ActiveLevel(intCrt2)
                                        ActiveMaxLevels(intCrt) = RecordStore.ActiveLevel(intCrt2)
                                        SessionTables.PostMessage(1, 1, RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2) & StringDecoder.GetString(1203481911), StringDecoder.GetString(1203482327) & RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2) & StringDecoder.GetString(1203482243) & RecordStore.ActiveLevel(intCrt2) & StringDecoder.GetString(1203482170) & RecordStore.ActiveValue(intCrt2) & StringDecoder.GetString(1203347105), StringDecoder.GetString(1203254525), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203482508), False, String.Empty, String.Empty)
                                        EventLogger.LogEvent(String.Empty, 1, RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2), StringDecoder.GetString(1203482526))
                                        ' The new key is remembered so the random fill below
                                        ' cannot pick it again in this call.
                                        For intAddedCrt = 0 To 3
                                            If strAddedKeys(intAddedCrt) = String.Empty Then
                                                strAddedKeys(intAddedCrt) = ActiveKeys(intCrt)
                                                Exit For
                                            End If
                                        Next intAddedCrt
                                        Exit For
                                    End If
                                Next intCrt2
                                ' The counter is raised for the chosen slot so the fill loop's
                                ' target of intEmptySlots needs one fewer.
                                intFilledSlots = intFilledSlots + 1
                                Exit For
                            End If
                        Next intCrt

                        ' After a winning roll the pending key and amount are cleared, whether or
                        ' not a matching store record was found.
                        PendingKey = String.Empty
                        PendingAmount = 0
                        ' The flag drops back to False if any slot is still empty, so the random
                        ' fill can run. It stays True only when every slot is now full.
                        For intCrt = 0 To 3
                            If ActiveKeys(intCrt) = String.Empty Then
                                blnPendingAdded = False
                                Exit For
                            End If
                        Next intCrt

                    ElseIf intChanceRoll > intChanceLimit Then
                        blnPendingAdded = False
                    End If

                ElseIf PendingKey = String.Empty Then
                    blnPendingAdded = False
                End If

                ' Fill the remaining empty slots with random records from the shortlist.
                If Not blnPendingAdded Then
                    ' When an own record made the shortlist, the random fill is skipped, and any
                    ' empty slots stay empty until a later call.
                    If Not blnOwnAdded Then

                        ' Capping at 9 keeps the random index within the ten EvictedKeys
                        ' positions.
                        If intCandidateCount > 9 Then
                            intCandidateCount = 9
                        End If

                        ' The loop ends when the number of slots filled in this call equals the
                        ' number that were empty at the start, or when no slot is empty or no
                        ' pick could fill one. A pick that is already added,
                        ' or that lands on an empty position, fills nothing and just rolls again.
                        Do Until intFilledSlots = intEmptySlots OrElse Not HasFillableSlot(intCandidateCount, strAddedKeys)

                            ' Picks an EvictedKeys position from a range tied to the capped
                            ' candidate count, not to the number of shortlist entries actually
                            ' written.
                            intRandom = CInt(ScoreHelpers.RandomBetween(0, intCandidateCount - 1))
                            blnIsNew = True
                            For intCrt2 = 0 To 3
                                ' A key already placed during this call is rejected, and the loop
                                ' rolls again.
                                If strAddedKeys(intCrt2) <> String.Empty AndAlso strAddedKeys(intCrt2) = EvictedKeys(intRandom) Then
                                    blnIsNew = False
                                    Exit For
                                End If
                            Next intCrt2

                            If blnIsNew AndAlso EvictedKeys(intRandom) <> String.Empty Then

                                ' The reason decides the branch. The record source string
                                ' activates a store record, and a second decoded reason activates
                                ' a group. Any other reason fills nothing.
                                If EvictedReasons(intRandom) = StringDecoder.GetString(1203345976) Then

                                    For intCrt = 0 To 3
                                        If ActiveKeys(intCrt) = String.Empty Then
                                            ActiveKeys(intCrt) = EvictedKeys(intRandom)
                                            ActiveStates(intCrt) = 0
                                            ActiveValues(intCrt) = EvictedTicks(intRandom)
                                            ActiveLevels(intCrt) = EvictedLevels(intRandom)
                                            ActiveMaxLevels(intCrt) = EvictedLevels(intRandom)
                                            For intCrt2 = 0 To RecordStore.RecordCount
                                                ' The store record is found by composite key and
                                                ' flagged as active and tracked. If none matches,
                                                ' the slot is still filled but the store is
                                                ' unchanged.
                                                If RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2) = EvictedKeys(intRandom) Then
                                                    RecordStore.IsActive(intCrt2) = True
                                                    RecordStore.ActiveKind(intCrt2) = StringDecoder.GetString(1203299256)
                                                    RecordStore.ActiveLevel(intCrt2) = EvictedLevels(intRandom)
                                                    RecordStore.ActiveMaxLevel(intCrt2) = EvictedLevels(intRandom)
                                                    RecordStore.ActiveValue(intCrt2) = EvictedTicks(intRandom)
                                                    RecordStore.IsTracked(intCrt2) = True
                                                    ' The message goes to the record's owner. The two
                                                    ' calls differ only in the title string, which
                                                    ' depends on whether the owner is AccountCodes(0).
                                                    If RecordStore.RecordOwners(intCrt2) <> BatchProcessor.AccountCodes(0) Then
                                                        SessionTables.PostMessage(1, 1, StringDecoder.GetString(1203482439), StringDecoder.GetString(1203482466) & RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2) & StringDecoder.GetString(1203482854) & RecordStore.ActiveValue(intCrt2) & StringDecoder.GetString(1203482677) & RecordStore.ActiveLevel(intCrt2), StringDecoder.GetString(1203254525), RecordStore.RecordOwners(intCrt2), StringDecoder.GetString(1203482508), False, String.Empty, String.Empty)
                                                    ElseIf RecordStore.RecordOwners(intCrt2) = BatchProcessor.AccountCodes(0) Then
                                                        SessionTables.PostMessage(1, 1, StringDecoder.GetString(1203483095), StringDecoder.GetString(1203482466) & RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2) & StringDecoder.GetString(1203482854) & RecordStore.ActiveValue(intCrt2) & StringDecoder.GetString(1203482677) & RecordStore.ActiveLevel(intCrt2), StringDecoder.GetString(1203254525), RecordStore.RecordOwners(intCrt2), StringDecoder.GetString(1203482508), False, String.Empty, String.Empty)
                                                    End If
                                                    EventLogger.LogEvent(String.Empty, 1, RecordStore.RecordNames(intCrt2) & StringDecoder.GetString(1203339491) & RecordStore.RecordSuffixes(intCrt2), StringDecoder.GetString(1203482526))
                                                    Exit For
                                                End If
                                            Next intCrt2
                                            For intCrt2 = 0 To 3
                                                If strAddedKeys(intCrt2) = String.Empty Then
                                                    strAddedKeys(intCrt2) = ActiveKeys(intCrt)
                                                    Exit For
                                                End If
                                            Next intCrt2
                                            intFilledSlots = intFilledSlots + 1
                                            Exit For
                                        End If
                                    Next intCrt

                                ElseIf EvictedReasons(intRandom) = StringDecoder.GetString(1203483131) Then

                                    ' A group goes into the first empty slot. Its values come from
                                    ' the EvictedKeys position rather than from the store.
                                    For intCrt = 0 To 3
                                        If ActiveKeys(intCrt) = String.Empty Then
                                            ActiveKeys(intCrt) = EvictedKeys(intRandom)
                                            For intCrt2 = 0 To 250
                                                If RecordStore.GroupKeys(intCrt2) = EvictedKeys(intRandom) Then
                                                    ' For a group slot, ActiveStates holds the group's
                                                    ' index. Record slots set it to 0. The message below
                                                    ' uses this index to find the group's owner.
                                                    ActiveStates(intCrt) = intCrt2
                                                    Exit For
                                                End If
                                            Next intCrt2
                                            ActiveValues(intCrt) = EvictedTicks(intRandom)
                                            ActiveLevels(intCrt) = EvictedLevels(intRandom)
                                            ActiveMaxLevels(intCrt) = EvictedLevels(intRandom)
                                            For intCrt2 = 0 To 3
                                                If strAddedKeys(intCrt2) = String.Empty Then
                                                    strAddedKeys(intCrt2) = ActiveKeys(intCrt)
                                                    Exit For
                                                End If
                                            Next intCrt2
                                            ' The message recipient is the GroupOwners entry at
                                            ' the index stored in ActiveStates for this slot.
                                            SessionTables.PostMessage(1, 1, StringDecoder.GetString(1203482439), StringDecoder.GetString(1203482466) & ActiveKeys(intCrt) & StringDecoder.GetString(1203482854) & ActiveValues(intCrt) & StringDecoder.GetString(1203482677) & ActiveLevels(intCrt), StringDecoder.GetString(1203254525), RecordStore.GroupOwners(ActiveStates(intCrt)), StringDecoder.GetString(1203482508), False, String.Empty, String.Empty)
                                            intFilledSlots = intFilledSlots + 1
                                            Exit For
                                        End If
                                    Next intCrt

                                End If

                            End If

                        Loop

                    End If
                End If

            End If

        Catch ex As Exception
            ' Errors are logged and not rethrown. Any slot, store and EvictedKeys changes made
            ' before the failure remain.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Only locals are reset here. Module arrays such as ActiveKeys and EvictedKeys keep
            ' everything this call wrote.
            intCrt = 0
            intCrt2 = 0
            intCrt3 = 0
            intEmptySlots = 0
            Erase strCandidates
            Erase intCandidateRatings
            Erase strCandidateSources
            Erase blnCandidateIsOwn
            Erase strSortedCandidates
            Erase intSortedRatings
            intCandidateCount = 0
            Erase strShortlist
            Erase blnShortlistIsOwn
            Erase strShortlistSources
            strCategory = Nothing
            strRegion = Nothing
            blnHasTag = False
            objComparer = Nothing
            strTargetRegion = Nothing
            intRandom = 0
            blnSkip = False
            blnOwnAdded = False
            intFilledSlots = 0
            blnPendingAdded = False
            intChanceLimit = 0
            intChanceRoll = 0
            Erase strAddedKeys
            blnIsNew = False
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a slot from 0 to 3 is empty and some position below intPickCount
    ''' holds a key that is not yet added and whose reason matches one of the fill loop's two
    ''' branches. Because these are the same conditions that let a pick fill a slot, the Do Until
    ''' loop ends instead of rolling forever.
    ''' </summary>
    Private Function HasFillableSlot(intPickCount As Integer, strAddedKeys() As String) As Boolean
        Dim blnEmptySlot As Boolean = False
        For intSlot As Integer = 0 To 3
            ' Every slot is checked without exiting early. Any single empty slot is enough.
            If ActiveKeys(intSlot) = String.Empty Then blnEmptySlot = True
        Next intSlot
        If Not blnEmptySlot Then Return False
        For intPick As Integer = 0 To intPickCount - 1
            ' An empty EvictedKeys entry, an already-added key or an unmatched reason would make a
            ' pick fill nothing, so such positions do not count as fillable.
            If EvictedKeys(intPick) <> String.Empty AndAlso Array.IndexOf(strAddedKeys, EvictedKeys(intPick)) < 0 AndAlso (EvictedReasons(intPick) = StringDecoder.GetString(1203345976) OrElse EvictedReasons(intPick) = StringDecoder.GetString(1203483131)) Then
                Return True
            End If
        Next intPick
        Return False
    End Function

End Module
