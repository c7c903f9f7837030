' Chooses the current page from market and wish records, prices it, and keeps the four active
' slots and the evicted list in step with those records. RefreshPages gathers market entries whose
' level field for the trade mode reaches a minimum, plus tagged wish entries, sorts them by level,
' draws one at random and stamps the matching wish and market records, with CalculateCostFromEntry
' supplying the market price. ReleaseStalePages frees spent active slots and a spent current page,
' then calls RefreshSlots and RefreshPages to refill them. RebuildPendingQueue moves evicted
' entries into free slots, and HasUsableEvicted decides when it stops. ClearAllTables resets the
' page, cell, quarter, draft and history tables.
Partial Module RecordBuilder

    Public Sub RefreshPages(ByVal minLevel As Integer)
        ' Sets the calling thread's culture and UI culture to the one named by the decoded string,
        ' with user overrides allowed. The setting stays on the thread after the method returns,
        ' so later formatting and comparisons on that thread use it too.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim by As Integer = 0 'for loop
        Dim searchGate As Integer = 0
        Dim donesearching As Boolean = False
        ' Parallel candidate arrays with indexes 0 to 3000. The same index in itemsfound,
        ' pricefound, Levelfound and itemisnotfiltered describes one candidate, and they are
        ' filled from index 0 upward.
        Dim itemsfound(3000) As String
        Dim pricefound(3000) As String
        Dim Levelfound(3000) As Integer
        ' tempitemname and temprice are the copies that get sorted. temprice holds levels despite
        ' its name, and each unused slot keeps level 0.
        Dim tempitemname(3000) As String
        Dim temprice(3000) As Integer
        Dim o As Integer = 0
        Dim found_count As Integer = 0

        Dim checkitemname(9) As String
        Dim checkeditem(9) As Boolean
        Dim checkprice(9) As String
        Dim maxprice As String = String.Empty
        Dim entryCategory As String = String.Empty
        Dim use_goodluck As Boolean = False
        ' Passed to Array.Sort below as the comparer for the level keys.
        Dim levelComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim tradeCategory As String = String.Empty
        Dim final_sell_price As Integer = 0
        Dim int_item As Integer = 0
        Dim itemisnotfiltered(3000) As Boolean
        Dim use_filter As Boolean = False
        Dim days As Integer = 0
        Dim questisincaravan As Boolean = False
        Dim aa As Integer = 0
        Dim donethis As Boolean = False
        Dim temp_selllevel As Integer = 0
        Dim currentQuestName(3) As String
        Dim questalreadydone As Boolean = False

        Try
            ' The search runs only while no page is current. searchGate serves only as that gate.
            If CurrentPageId = String.Empty Then
                searchGate = searchGate + 1
            End If
            If searchGate > 0 Then
                ' The mode label "Item Name" is mapped to "ItemName" so it can be compared with
                ' the category values stored on market entries. Any other mode is used as it
                ' stands.
                If RecordStore.TradeMode = "Item Name" Then tradeCategory = "ItemName" Else tradeCategory = RecordStore.TradeMode
                For by = 0 To RecordStore.MarketCount
                    ' A market entry is a candidate only if it has a name, its code passes
                    ' ScoreHelpers.IsSpecialCode and it is not excluded. RefreshPages itself
                    ' excludes the entry it picks, so that entry is skipped on later passes.
                    If Not RecordStore.MarketNames(by) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.MarketCodes(by)) And Not RecordStore.MarketExcluded(by) Then
                        donesearching = False
                        If Not donesearching Then
                            ' Four named types are treated as treasure and filed under the
                            ' ItemName category whatever their stored category. Every other entry
                            ' keeps its own type and category.
                            If RecordStore.MarketTypes(by) = "Holy Incense" Or RecordStore.MarketTypes(by) = "Holy Pendant" Or RecordStore.MarketTypes(by) = "Holy Symbol" Or RecordStore.MarketTypes(by) = "Persephone's Fruit" Then
                                maxprice = "Treasure"
                                entryCategory = "ItemName"
                            Else
                                maxprice = RecordStore.MarketTypes(by)
                                entryCategory = RecordStore.MarketCategories(by)
                            End If
                            ' Only entries whose category equals the current trade mode go on, and
                            ' the Select then picks which level field is compared with minLevel.
                            If entryCategory = tradeCategory Then
                                Select Case tradeCategory
                                    Case "ItemName"
                                        If maxprice = "Treasure" Then
                                            ' Treasure entries are judged by MarketLevelB.
                                            If RecordStore.MarketLevelB(by) >= minLevel Then
                                                'Adding nice item to an array
                                                For int_item = 0 To 3000
                                                    ' An unset String element is Nothing, and VB's =
                                                    ' treats Nothing as equal to String.Empty, so this
                                                    ' finds the first unused slot. If all 3001 slots are
                                                    ' taken, the entry is not added and found_count does
                                                    ' not grow.
                                                    If itemsfound(int_item) = String.Empty Then
                                                        ' Market candidates are keyed as name, comma, space,
                                                        ' suffix. The selection code after the sort rebuilds
                                                        ' the same key to find this entry again.
                                                        itemsfound(int_item) = RecordStore.MarketNames(by) & ", " & RecordStore.MarketSuffixes(by)
                                                        Levelfound(int_item) = RecordStore.MarketLevelB(by)
                                                        ' Market candidates are tagged "M", while the wish
                                                        ' candidates below get a different tag.
                                                        pricefound(int_item) = "M"
                                                        ' itemisnotfiltered records whether the entry's
                                                        ' owner equals BatchProcessor.AccountCodes(0).
                                                        If RecordStore.MarketOwners(by) = BatchProcessor.AccountCodes(0) Then
                                                            itemisnotfiltered(int_item) = True
                                                        Else
                                                            itemisnotfiltered(int_item) = False
                                                        End If
                                                        found_count = found_count + 1
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        ElseIf RecordStore.MarketLevelD(by) >= minLevel Then
                                            'Adding nice item to an array
                                            For int_item = 0 To 3000
                                                If itemsfound(int_item) = String.Empty Then
                                                    itemsfound(int_item) = RecordStore.MarketNames(by) & ", " & RecordStore.MarketSuffixes(by)
                                                    Levelfound(int_item) = RecordStore.MarketLevelD(by)
                                                    pricefound(int_item) = "M"
                                                    If RecordStore.MarketOwners(by) = BatchProcessor.AccountCodes(0) Then
                                                        itemisnotfiltered(int_item) = True
                                                    Else
                                                        itemisnotfiltered(int_item) = False
                                                    End If
                                                    found_count = found_count + 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Case "Location"
                                        ' Location entries are judged by MarketLevelC.
                                        If RecordStore.MarketLevelC(by) >= minLevel Then
                                            'Adding nice item to an array
                                            For int_item = 0 To 3000
                                                If itemsfound(int_item) = String.Empty Then
                                                    itemsfound(int_item) = RecordStore.MarketNames(by) & ", " & RecordStore.MarketSuffixes(by)
                                                    Levelfound(int_item) = RecordStore.MarketLevelC(by)
                                                    pricefound(int_item) = "M"
                                                    If RecordStore.MarketOwners(by) = BatchProcessor.AccountCodes(0) Then
                                                        itemisnotfiltered(int_item) = True
                                                    Else
                                                        itemisnotfiltered(int_item) = False
                                                    End If
                                                    found_count = found_count + 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Case "Equipment type"
                                        ' Equipment type entries are judged by MarketLevelA.
                                        If RecordStore.MarketLevelA(by) >= minLevel Then
                                            'Adding nice item to an array
                                            For int_item = 0 To 3000
                                                If itemsfound(int_item) = String.Empty Then
                                                    itemsfound(int_item) = RecordStore.MarketNames(by) & ", " & RecordStore.MarketSuffixes(by)
                                                    Levelfound(int_item) = RecordStore.MarketLevelA(by)
                                                    pricefound(int_item) = "M"
                                                    If RecordStore.MarketOwners(by) = BatchProcessor.AccountCodes(0) Then
                                                        itemisnotfiltered(int_item) = True
                                                    Else
                                                        itemisnotfiltered(int_item) = False
                                                    End If
                                                    found_count = found_count + 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                End Select
                            End If
                        End If
                    End If
                Next
                ' Wish entries are scanned over indexes 0 to 3000. One qualifies when it has a
                ' name, is not disabled and has an empty status, and the selection below sets that
                ' status on the entry it picks.
                For by = 0 To 3000
                    If Not RecordStore.WishNames(by) = String.Empty And Not RecordStore.WishDisabled(by) And RecordStore.WishStatus(by) = String.Empty Then
                        use_goodluck = False
                        donesearching = False
                        For int_item = 0 To 3
                            ' A wish already held in one of the four active slots is not offered
                            ' again.
                            If ActiveKeys(int_item) = RecordStore.WishNames(by) Then
                                donesearching = True
                                Exit For
                            End If
                        Next
                        If CurrentPageId = RecordStore.WishNames(by) And Not CurrentPageId = String.Empty Then donesearching = True
                        If Not donesearching Then
                            For int_item = 0 To 5
                                ' Only wish entries carrying the decoded tag in one of their six
                                ' tag positions become candidates.
                                If RecordStore.WishTags(by, int_item) = StringDecoder.GetString(1203299253) Then
                                    use_goodluck = True
                                    Exit For
                                End If
                            Next
                            ' Unlike market candidates, wish candidates are not compared with
                            ' minLevel.
                            If use_goodluck Then
                                For int_item = 0 To 3000
                                    If itemsfound(int_item) = String.Empty Then
                                        ' Wish candidates are keyed by their name alone, with no
                                        ' suffix, unlike the name, comma, space, suffix keys of
                                        ' market candidates.
                                        itemsfound(int_item) = RecordStore.WishNames(by)
                                        ' The level is the four wish levels plus the value drawn
                                        ' by RandomBetween(1, 8), divided by 4 and rounded by CInt
                                        ' to the nearest integer, halves to even. For levels 40,
                                        ' 50, 60 and 70 with a draw of 5, the sum is 225, and 225
                                        ' / 4 = 56.25 gives 56.
                                        Levelfound(int_item) = RecordStore.WishLevelA(by) + RecordStore.WishLevelB(by) + RecordStore.WishLevelC(by) + RecordStore.WishLevelD(by) + CInt(ScoreHelpers.RandomBetween(1, 8))
                                        Levelfound(int_item) = CInt(Levelfound(int_item) / 4)
                                        pricefound(int_item) = "Items under filter"
                                        itemisnotfiltered(int_item) = False
                                        found_count = found_count + 1
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
                ' Copies each named candidate into the first free slot of the arrays that will be
                ' sorted. Candidates were filled from index 0 with no gaps, so the copy keeps
                ' their order.
                For by = 0 To 3000
                    If Not itemsfound(by) = String.Empty Then
                        For int_item = 0 To 3000
                            If tempitemname(int_item) = String.Empty Then
                                tempitemname(int_item) = itemsfound(by)
                                temprice(int_item) = Levelfound(by)
                                Exit For
                            End If
                        Next
                    End If
                Next
                'Sort function
                Array.Sort(temprice, tempitemname, levelComparer)

                ' found_count grows only when a slot is filled, so it equals the number of names
                ' in the sorted arrays.
                If found_count >= 1 Then
                    ' o indexes the sorted arrays. Each unused slot keeps a level of 0 and an
                    ' empty name, and the descending sort puts those slots after the found
                    ' ones, so the range 0..found_count - 1 holds the found names.
                    o = CInt(ScoreHelpers.RandomBetween(0, found_count - 1))
                    CurrentPageId = tempitemname(o)
                    ' The page gets a random tick count and a retry count from
                    ' ScoreHelpers.RandomBetween. PrimaryRank starts equal to the retry count, and
                    ' ReleaseStalePages drops the page once PrimaryRank is 0.
                    CurrentPageTicks = CInt(ScoreHelpers.RandomBetween(250000, 500000))
                    CurrentPageRetries = CInt(ScoreHelpers.RandomBetween(2, 3))
                    PrimaryRank = CurrentPageRetries
                    ' Every wish entry named like the page is stamped, not just the first. The
                    ' non-empty status then keeps it out of later wish scans in this method.
                    For by = 0 To 3000
                        If Not RecordStore.WishNames(by) = String.Empty Then
                            If RecordStore.WishNames(by) = CurrentPageId Then
                                RecordStore.WishStatus(by) = StringDecoder.GetString(1203299253)
                                RecordStore.WishDates(by) = RecordStore.Now2
                                RecordStore.WishRounds(by) = CurrentPageRetries
                                ' The wish entry records the trade mode and the description in
                                ' force when it was picked, and its price field gets the tick
                                ' count.
                                RecordStore.WishModes(by) = tradeCategory
                                RecordStore.WishDescriptions(by) = BatchProcessor.ItemDescriptions(0)
                                RecordStore.WishPrices(by) = CurrentPageTicks
                                RecordStore.WishActive(by) = True
                                RecordStore.WishRoundsLeft(by) = CurrentPageRetries
                            End If
                        End If
                    Next
                    ' Only the first market entry whose rebuilt key equals the page is stamped.
                    For int_item = 0 To RecordStore.MarketCount
                        If RecordStore.MarketNames(int_item) & ", " & RecordStore.MarketSuffixes(int_item) = CurrentPageId Then
                            RecordStore.MarketSelected(int_item) = True
                            RecordStore.MarketStatus(int_item) = StringDecoder.GetString(1203299253)
                            RecordStore.MarketRounds(int_item) = CurrentPageRetries
                            RecordStore.MarketRoundsLeft(int_item) = CurrentPageRetries
                            ' The price comes from CalculateCostFromEntry with the same name and
                            ' suffix key, so it reflects that entry's four levels and its sub and
                            ' minor levels.
                            RecordStore.MarketPrices(int_item) = CalculateCostFromEntry(StringDecoder.GetString(1203299253), RecordStore.MarketNames(int_item) & ", " & RecordStore.MarketSuffixes(int_item))
                            ' Marking the entry excluded keeps later RefreshPages passes from
                            ' offering it again.
                            RecordStore.MarketExcluded(int_item) = True
                            Exit For
                        End If
                    Next
                ElseIf found_count = 0 And minLevel > 60 Then
                    ' If nothing qualified at a minimum above 60, the search runs once more at 60.
                    ' At 60 this branch cannot fire again, so the recursion is one level deep;
                    ' ReleaseStalePages, for example, calls with 85 and falls back to 60.
                    RefreshPages(60)
                End If
            End If
            ' Exit Sub still runs the Finally block below.
            Exit Sub
        Catch ex As Exception
            ' Any exception is logged with a decoded prefix, the message and the full exception
            ' text, and the method returns without rethrowing. Stamps already written to the
            ' records stay.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & ", " & ex.ToString)
        Finally
            by = 0
            int_item = 0
            aa = 0
            searchGate = 0
            itemsfound = Nothing
            Levelfound = Nothing
            pricefound = Nothing
            itemisnotfiltered = Nothing
            tempitemname = Nothing
            temprice = Nothing
            found_count = 0
            checkitemname = Nothing
            checkeditem = Nothing
            checkprice = Nothing
            maxprice = Nothing
            entryCategory = Nothing
            use_goodluck = Nothing
            levelComparer = Nothing
            tradeCategory = Nothing
            final_sell_price = 0
            use_filter = Nothing
            questisincaravan = Nothing
            days = 0
            donethis = Nothing
            temp_selllevel = 0
            o = 0
            currentQuestName = Nothing
            questalreadydone = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Prices a wish entry. The first entry from 0 to 3000 whose name equals key sets the price
    ''' from its average level and its B and C levels, and a key with no match returns 0.
    ''' </summary>
    Private Function CalculateCostFromPage(ByVal mode As String, ByVal key As String) As Long
        'Purpose: Calculating the price for selling an item, based on filter.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim by As Integer = 0 'for loops
        Dim price_calc As Long = 0
        Dim Filters_Lvl As Integer = 0
        Try
            For by = 0 To 3000
                If RecordStore.WishNames(by) = key Then
                    Filters_Lvl = RecordStore.WishLevelA(by) + RecordStore.WishLevelB(by) + RecordStore.WishLevelC(by) + RecordStore.WishLevelD(by)
                    ' Filters_Lvl is an Integer, so the Double from / is rounded to the nearest
                    ' whole number, halves to even. A sum of 246 gives 61.5, stored as 62.
                    Filters_Lvl = Filters_Lvl / 4
                    price_calc = 0
                    ' Tiers are checked in order and the first match sets the base, while a
                    ' negative average matches none and leaves the base at 0. For levels 90, 92,
                    ' 85 and 80, the sum 347 gives 86.75, stored as 87, so the base is 600000;
                    ' LevelB 92 adds 75000 and LevelC 85 adds 75000, for 750000.
                    If Filters_Lvl >= 0 And Filters_Lvl <= 20 Then
                        price_calc = price_calc + 50000
                    ElseIf Filters_Lvl >= 21 And Filters_Lvl <= 30 Then
                        price_calc = price_calc + 75000
                    ElseIf Filters_Lvl >= 31 And Filters_Lvl <= 40 Then
                        price_calc = price_calc + 85000
                    ElseIf Filters_Lvl >= 41 And Filters_Lvl <= 50 Then
                        price_calc = price_calc + 200000
                    ElseIf Filters_Lvl >= 51 And Filters_Lvl <= 60 Then
                        price_calc = price_calc + 275000
                    ElseIf Filters_Lvl >= 61 And Filters_Lvl <= 70 Then
                        price_calc = price_calc + 350000
                    ElseIf Filters_Lvl >= 71 And Filters_Lvl <= 80 Then
                        price_calc = price_calc + 500000
                    ElseIf Filters_Lvl >= 81 And Filters_Lvl <= 90 Then
                        price_calc = price_calc + 600000
                    ElseIf Filters_Lvl >= 91 Then
                        price_calc = price_calc + 850000
                    End If

                    'Add sub filter
                    If RecordStore.WishLevelB(by) >= 81 And RecordStore.WishLevelB(by) <= 90 Then
                        price_calc = price_calc + 50000
                    ElseIf RecordStore.WishLevelB(by) >= 91 Then
                        price_calc = price_calc + 75000
                    End If
                    'Add minor filter
                    If RecordStore.WishLevelC(by) >= 81 And RecordStore.WishLevelC(by) <= 90 Then
                        price_calc = price_calc + 75000
                    ElseIf RecordStore.WishLevelC(by) >= 91 Then
                        price_calc = price_calc + 100000
                    End If
                    ' Only the first entry with the key is priced.
                    Exit For
                End If
            Next
            ' The value to return is taken before Finally runs, so clearing price_calc there does
            ' not change the result. On an exception the caller gets whatever had been added so
            ' far.
            Return price_calc
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & ", " & ex.ToString)
            Return price_calc
        Finally
            by = 0
            price_calc = Nothing
            Filters_Lvl = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Prices a market entry found by its name, comma, space, suffix key. It uses the same tier
    ''' scheme as CalculateCostFromPage with its own amounts, and takes the bonuses from
    ''' MarketSubLevels and MarketMinorLevels. A key that matches no entry from 0 to MarketCount
    ''' returns 0.
    ''' </summary>
    Private Function CalculateCostFromEntry(ByVal mode As String, ByVal key As String) As Long
        'Purpose: Calculating the price for selling an item, based on filter and level.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim marketIndex As Integer = 0
        Dim price_calc As Long = 0
        Dim Filters_Lvl As Integer = 0
        Try
            For marketIndex = 0 To RecordStore.MarketCount
                If RecordStore.MarketNames(marketIndex) & ", " & RecordStore.MarketSuffixes(marketIndex) = key Then
                    ' The average uses all four market level fields, rounded halves to even when
                    ' stored in the Integer.
                    Filters_Lvl = RecordStore.MarketLevelA(marketIndex) + RecordStore.MarketLevelB(marketIndex) + RecordStore.MarketLevelD(marketIndex) + RecordStore.MarketLevelC(marketIndex)
                    Filters_Lvl = Filters_Lvl / 4
                    price_calc = 0
                    ' Worked case: levels 70, 75, 80 and 65 sum to 290, and 72.5 rounds to even as
                    ' 72, so the base is 400000. A sub level of 88 adds 25000 and a minor level of
                    ' 95 adds 75000, for 500000.
                    If Filters_Lvl >= 0 And Filters_Lvl <= 20 Then
                        price_calc = price_calc + 50000
                    ElseIf Filters_Lvl >= 21 And Filters_Lvl <= 30 Then
                        price_calc = price_calc + 75000
                    ElseIf Filters_Lvl >= 31 And Filters_Lvl <= 40 Then
                        price_calc = price_calc + 85000
                    ElseIf Filters_Lvl >= 41 And Filters_Lvl <= 50 Then
                        price_calc = price_calc + 100000
                    ElseIf Filters_Lvl >= 51 And Filters_Lvl <= 60 Then
                        price_calc = price_calc + 175000
                    ElseIf Filters_Lvl >= 61 And Filters_Lvl <= 70 Then
                        price_calc = price_calc + 250000
                    ElseIf Filters_Lvl >= 71 And Filters_Lvl <= 80 Then
                        price_calc = price_calc + 400000
                    ElseIf Filters_Lvl >= 81 And Filters_Lvl <= 90 Then
                        price_calc = price_calc + 500000
                    ElseIf Filters_Lvl >= 91 Then
                        price_calc = price_calc + 750000
                    End If
                    'Add sub filter
                    If RecordStore.MarketSubLevels(marketIndex) >= 81 And RecordStore.MarketSubLevels(marketIndex) <= 90 Then
                        price_calc = price_calc + 25000
                    ElseIf RecordStore.MarketSubLevels(marketIndex) >= 91 Then
                        price_calc = price_calc + 50000
                    End If
                    'Add minor filter
                    If RecordStore.MarketMinorLevels(marketIndex) >= 81 And RecordStore.MarketMinorLevels(marketIndex) <= 90 Then
                        price_calc = price_calc + 50000
                    ElseIf RecordStore.MarketMinorLevels(marketIndex) >= 91 Then
                        price_calc = price_calc + 75000
                    End If
                    Exit For
                End If
            Next
            ' As in CalculateCostFromPage, on an exception the partial sum is returned after
            ' logging.
            Return price_calc
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & ", " & ex.ToString)
            Return price_calc
        Finally
            marketIndex = 0
            price_calc = Nothing
            Filters_Lvl = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Resets the page, cell, option, quarter, draft, archive, mirror, history and month tables to
    ''' their defaults, with one index range per table.
    ''' </summary>
    Public Sub ClearAllTables()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim by As Integer = 0
        Dim do_save As Integer = 0
        Try
            For by = 0 To 7
                ' Assigning Nothing gives a value-type element its default, such as 0 or False,
                ' and leaves a reference element null. A null String still compares equal to
                ' String.Empty under VB's =.
                Groups(by) = Nothing
            Next
            For by = 0 To 1
                Pair(by) = Nothing
            Next
            For by = 0 To 32
                Options(by) = Nothing
            Next
            For by = 0 To 3
                LocalEntries(by) = Nothing
                Selections(by) = Nothing
            Next
            ' Tables indexed by a page from 0 to 7 are cleared together, and the inner loop covers
            ' their twelve cells.
            For by = 0 To 7
                ChosenCategories(by) = Nothing
                PageFlagsA(by) = False
                PageSlugs(by, 0) = Nothing
                PageSlugs(by, 1) = Nothing
                PageLinksA(by, 0) = Nothing
                PageLinksA(by, 1) = Nothing
                PageLinksB(by, 0) = Nothing
                PageLinksB(by, 1) = Nothing
                PageDates(by, 0) = Nothing
                PageDates(by, 1) = Nothing
                PageOwnersA(by, 0) = Nothing
                PageOwnersA(by, 1) = Nothing
                PageOwnersB(by, 0) = Nothing
                PageOwnersB(by, 1) = Nothing
                PageLanguages(by, 0) = Nothing
                PageLanguages(by, 1) = Nothing
                PageLanguages(by, 2) = Nothing
                PageLanguages(by, 3) = Nothing
                For do_save = 0 To 11
                    ' Flags has one dimension, so its twelve entries are cleared again on each of
                    ' the eight outer passes. The result is the same as clearing them once.
                    Flags(do_save) = False
                    Cells(by, do_save) = Nothing
                    CellCounts(by, do_save) = Nothing
                    CellLevels(by, do_save) = Nothing
                    CellLabels(by, do_save) = Nothing
                    CellCodes(by, do_save) = Nothing
                    CellNotes(by, do_save) = Nothing
                    CellDetails(by, do_save, 0) = Nothing
                    CellDetails(by, do_save, 1) = Nothing
                    CellDetails(by, do_save, 2) = Nothing
                    CellDetails(by, do_save, 3) = Nothing
                    CellDetailCounts(by, do_save, 0) = Nothing
                    CellDetailCounts(by, do_save, 1) = Nothing
                    CellDetailCounts(by, do_save, 2) = Nothing
                    CellDetailCounts(by, do_save, 3) = Nothing
                    CellWeights(by, do_save) = Nothing
                    CellFlags(by, do_save) = Nothing
                    CellTitles(by, do_save) = Nothing
                    CellSources(by, do_save) = Nothing
                    CellTargets(by, do_save) = Nothing
                    CellPriorities(by, do_save) = Nothing
                Next
            Next
            ' Only the listed indexes are touched, and an element outside these loop bounds keeps
            ' its value.
            PageNames(0) = Nothing
            PageNames(1) = Nothing
            For by = 0 To 2
                HistoryNames(by) = Nothing
                HistoryOwners(by) = Nothing
                HistoryTokens(by) = Nothing
                HistoryDates(by) = Nothing
                HistoryLabels(by) = Nothing
            Next
            HistoryFlags(0) = Nothing
            HistoryFlags(1) = Nothing
            ' IsEnabled goes back to False along with the tables.
            IsEnabled = False
            For by = 0 To 3
                PageFlagsB(by) = False
                PageNameList(by) = Nothing
                Picks(by, 0) = Nothing
                Picks(by, 1) = Nothing
                PickCodes(by, 0) = Nothing
                PickCodes(by, 1) = Nothing
                QuarterCounts(by, 0) = Nothing
                QuarterCounts(by, 1) = Nothing
                QuarterRanks(by, 0) = Nothing
                QuarterRanks(by, 1) = Nothing
                QuarterWeights(by) = Nothing
                QuarterDetails(by, 0, 0) = Nothing
                QuarterDetails(by, 0, 1) = Nothing
                QuarterDetails(by, 0, 2) = Nothing
                QuarterDetails(by, 0, 3) = Nothing
                QuarterDetails(by, 1, 0) = Nothing
                QuarterDetails(by, 1, 1) = Nothing
                QuarterDetails(by, 1, 2) = Nothing
                QuarterDetails(by, 1, 3) = Nothing
                QuarterGrid(by, 0) = Nothing
                QuarterGrid(by, 1) = Nothing
                QuarterGrid(by, 2) = Nothing
                QuarterGrid(by, 3) = Nothing
                QuarterActive(by) = Nothing
                QuarterNames(by) = Nothing
                QuarterLabels(by) = Nothing
                QuarterSuffixes(by) = Nothing
                QuarterLevels(by) = Nothing
                DraftKeys(by, 0) = Nothing
                DraftKeys(by, 1) = Nothing
                DraftKeys(by, 2) = Nothing
                DraftKeys(by, 3) = Nothing
            Next
            For by = 0 To 2
                DraftNames(by) = Nothing
                DraftFlags(by) = Nothing
                For do_save = 0 To 2
                    DraftTitles(by, do_save) = Nothing
                    DraftUrls(by, do_save) = Nothing
                    DraftWidths(by, do_save) = Nothing
                    DraftHeights(by, do_save) = Nothing
                    DraftScores(by, do_save) = Nothing
                Next
                For do_save = 0 To 3
                    DraftTags(by, do_save) = Nothing
                    DraftCounts(by, do_save) = Nothing
                Next
                ArchiveNames(by) = Nothing
                ArchiveOwners(by) = Nothing
                ArchiveFlags(by) = Nothing
            Next
            ' Single scratch values are reset to their defaults.
            CurrentCharacterKey = Nothing
            ScratchKeyB = Nothing
            Caption = Nothing
            ScratchKeyD = Nothing
            ScratchCountA = Nothing
            Height = Nothing
            Depth = Nothing
            For by = 0 To 2
                MirrorNames(by) = Nothing
                MirrorOwners(by) = Nothing
                MirrorTokens(by) = Nothing
                MirrorDates(by) = Nothing
                MirrorLabels(by) = Nothing
            Next
            For by = 0 To 11
                MonthNames(by) = Nothing
                MonthCodes(by) = Nothing
            Next
            ' On an exception the clearing stops where it failed and the error is logged. The
            ' tables past that point keep their values.
            Exit Sub
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & ", " & ex.ToString)
            Exit Sub
        Finally
            by = 0
            do_save = 0
        End Try
    End Sub
    ''' <summary>
    ''' Releases spent active slots and a spent current page. A slot counts as spent when its key is
    ''' empty or its max level is 0; the market and wish records for that key are reset first, then
    ''' the slot is cleared, and RefreshSlots(91) runs if any slot was cleared. Once the current
    ''' page is dropped, RefreshPages(85) picks a new one.
    ''' </summary>
    Public Sub ReleaseStalePages()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim by As Integer = 0
        Dim do_save As Integer = 0
        Dim done_reset As Boolean = False
        Dim done_reset_market As Boolean = False
        Try
            For by = 0 To 3
                ' An empty key matches no record here, because market keys always contain a comma
                ' and a space and wish entries with empty names are skipped. So only a slot with a
                ' key and a max level of 0 changes records.
                If ActiveKeys(by) = String.Empty Or ActiveMaxLevels(by) = 0 Then
                    For do_save = 0 To RecordStore.MarketCount
                        If Not RecordStore.MarketNames(do_save) = String.Empty Then
                            If RecordStore.MarketNames(do_save) & ", " & RecordStore.MarketSuffixes(do_save) = ActiveKeys(by) Then
                                ' Only the first market entry with the key is reset. It is left
                                ' excluded, so RefreshPages does not offer it again.
                                RecordStore.MarketStatus(do_save) = String.Empty
                                RecordStore.MarketRounds(do_save) = Nothing
                                RecordStore.MarketRoundsLeft(do_save) = Nothing
                                RecordStore.MarketPrices(do_save) = Nothing
                                RecordStore.MarketExcluded(do_save) = True
                                Exit For
                            End If
                        End If
                    Next
                    ' Every wish entry with the key is reset and disabled, and a disabled entry is
                    ' skipped by the wish scan in RefreshPages.
                    For do_save = 0 To 3000
                        If Not RecordStore.WishNames(do_save) = String.Empty Then
                            If RecordStore.WishNames(do_save) = ActiveKeys(by) Then
                                RecordStore.WishNotes(do_save) = String.Empty
                                RecordStore.WishDates(do_save) = Nothing
                                RecordStore.WishRounds(do_save) = Nothing
                                RecordStore.WishModes(do_save) = String.Empty
                                RecordStore.WishDescriptions(do_save) = String.Empty
                                RecordStore.WishDisabled(do_save) = True
                            End If
                        End If
                    Next
                    ' The slot is cleared only after both loops, since they compare records
                    ' against ActiveKeys(by).
                    ActiveKeys(by) = String.Empty
                    ActiveValues(by) = Nothing
                    ActiveLevels(by) = Nothing
                    ActiveMaxLevels(by) = Nothing
                    done_reset = True
                End If
            Next
            ' RefreshSlots runs once after all four slots are checked, not once per slot.
            If done_reset Then RefreshSlots(91)
            ' The current page is dropped when it is empty or has no rank left. Its wish entries
            ' in 0 to 3000 are reset and disabled.
            If CurrentPageId = String.Empty Or PrimaryRank = 0 Then
                For do_save = 0 To 3000
                    If Not RecordStore.WishNames(do_save) = String.Empty Then
                        If RecordStore.WishNames(do_save) = CurrentPageId Then
                            RecordStore.WishNotes(do_save) = String.Empty
                            RecordStore.WishDates(do_save) = Nothing
                            RecordStore.WishRounds(do_save) = Nothing
                            RecordStore.WishModes(do_save) = String.Empty
                            RecordStore.WishDescriptions(do_save) = String.Empty
                            RecordStore.WishDisabled(do_save) = True
                        End If
                    End If
                Next
                ' The page is cleared only after the wish loop, since that loop matches on
                ' CurrentPageId. With an empty page id the loop matches nothing, because empty
                ' names are skipped.
                CurrentPageId = String.Empty
                CurrentPageTicks = Nothing
                CurrentPageRetries = Nothing
                PrimaryRank = Nothing
                done_reset_market = True
            End If
            ' CurrentPageId is empty at this point, which RefreshPages needs before it searches.
            ' 85 is the first minimum, with its fallback to 60.
            If done_reset_market Then RefreshPages(85)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & ", " & ex.ToString)
        Finally
            by = 0
            do_save = 0
            done_reset = Nothing
            done_reset_market = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Fills free active slots from the ten-entry evicted list. Evicted entries whose key still
    ''' names a market entry are dropped first. The rest are counted, and entries are then drawn at
    ''' random and moved into free slots.
    ''' </summary>
    Public Sub RebuildPendingQueue()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim by As Integer = 0
        Dim drawableCount As Integer = 0
        Dim freeSlots As Integer = 0
        Dim matchesMarket As Boolean = False
        Dim o As Integer = 0
        Try
            'How many slot do we got where we can keep the things?
            For slot As Integer = 0 To 3
                ' freeSlots is counted once, before any slot is filled, and is the target for o in
                ' the loop below.
                If ActiveKeys(slot) = String.Empty Then
                    freeSlots = freeSlots + 1
                End If
            Next
            ' Evicted entries that still match a market entry are cleared. drawableCount counts the
            ' rest, and that count bounds the random pick below.
            For entry As Integer = 0 To 9
                If Not EvictedKeys(entry) = String.Empty Then
                    matchesMarket = False
                    For market As Integer = 0 To RecordStore.MarketCount
                        ' The evicted key is compared with the same name, comma, space, suffix key
                        ' that RefreshPages builds.
                        If RecordStore.MarketNames(market) & ", " & RecordStore.MarketSuffixes(market) = EvictedKeys(entry) Then
                            matchesMarket = True
                            Exit For
                        End If
                    Next
                    If Not matchesMarket Then
                        drawableCount = drawableCount + 1
                    ElseIf matchesMarket Then
                        ' A matching entry is cleared in all four evicted arrays, so
                        ' HasUsableEvicted and the draw below treat it as empty.
                        EvictedKeys(entry) = Nothing
                        EvictedTicks(entry) = Nothing
                        EvictedLevels(entry) = Nothing
                        EvictedReasons(entry) = Nothing
                    End If
                End If
            Next
            ' The loop ends when o equals the number of free slots counted above, or when no
            ' drawable entry is left. Each pass places at most one entry, and a pass places
            ' nothing when the drawn entry is empty or has another reason.
            Do While o <> freeSlots And HasUsableEvicted(drawableCount - 1)
                ' The draw covers indexes 0 to drawableCount - 1, the same range HasUsableEvicted
                ' checks. So the loop keeps drawing only while a usable entry lies within reach of
                ' the draw.
                by = CInt(ScoreHelpers.RandomBetween(0, (drawableCount - 1)))
                If Not EvictedKeys(by) = String.Empty Then
                    ' Reason "M" matches the tag RefreshPages gives market candidates. These slots
                    ' get ActiveStates reset to its default.
                    If EvictedReasons(by) = "M" Then
                        For ss = 0 To 3
                            ' Fewer than freeSlots entries have been placed so far, so at least
                            ' one slot from 0 to 3 is still empty when this runs.
                            If ActiveKeys(ss) = String.Empty Then
                                ActiveKeys(ss) = EvictedKeys(by)
                                ActiveStates(ss) = Nothing
                                ActiveValues(ss) = EvictedTicks(by)
                                ActiveLevels(ss) = EvictedLevels(by)
                                ActiveMaxLevels(ss) = EvictedLevels(by)
                                ' Only the key is cleared, and the ticks, level and reason stay in
                                ' the arrays. The empty key makes HasUsableEvicted and later draws
                                ' skip the entry, which lets the loop end.
                                EvictedKeys(by) = Nothing
                                o = o + 1
                                Exit For
                            End If
                        Next
                    ElseIf EvictedReasons(by) = StringDecoder.GetString(1203483131) Then
                        For ss = 0 To 3
                            If ActiveKeys(ss) = String.Empty Then
                                ActiveKeys(ss) = EvictedKeys(by)
                                For cd = 0 To 3000
                                    If RecordStore.WishNames(cd) = EvictedKeys(by) Then
                                        ' ActiveStates gets the index of the first wish entry
                                        ' named like the key, from 0 to 3000. If no wish entry
                                        ' matches, the slot keeps whatever value it held before.
                                        ActiveStates(ss) = cd
                                        Exit For
                                    End If
                                Next
                                ActiveValues(ss) = EvictedTicks(by)
                                ActiveLevels(ss) = EvictedLevels(by)
                                ActiveMaxLevels(ss) = EvictedLevels(by)
                                EvictedKeys(by) = Nothing
                                o = o + 1
                                Exit For
                            End If
                        Next
                    End If
                End If
            Loop
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & ", " & ex.ToString)
        Finally
            o = Nothing
            by = Nothing
            freeSlots = Nothing
            drawableCount = Nothing
            matchesMarket = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether any evicted entry from 0 to lastIndex has a key and one of the two reasons
    ''' that RebuildPendingQueue can place. A negative lastIndex scans nothing and returns False.
    ''' </summary>
    Private Function HasUsableEvicted(ByVal lastIndex As Integer) As Boolean
        For entry As Integer = 0 To lastIndex
            If Not EvictedKeys(entry) = String.Empty Then
                ' The check matches the two branches in RebuildPendingQueue, so a True result
                ' means a draw can still place something in this range.
                If EvictedReasons(entry) = "M" Or EvictedReasons(entry) = StringDecoder.GetString(1203483131) Then Return True
            End If
        Next
        Return False
    End Function

End Module
