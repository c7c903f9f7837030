' Advances each eligible stored item by one step per call. Items are kept as caret-separated
' strings in the shared RecordStore group and addition tables. Each item is split and checked, and
' then one of two things happens: three numeric fields are raised by random amounts picked from
' weight bands in two answer lookup tables, or a step counter moves toward a target. Group slots
' are processed first, then addition slots, and only slots owned by the first
' BatchProcessor.AccountCodes entry are touched. Each changed item is joined back into its slot.
' The weighting path, and a random bonus, also queue a SessionTables notification.
Partial Module TurnProcessor

    ''' <summary>
    ''' Works on both tables in place and returns nothing; its results are the rewritten strings in
    ''' RecordStore and the notifications it queues. RecordStore, ScoreHelpers, StringDecoder,
    ''' BatchProcessor and SessionTables must be populated before it runs. The answer key and weight
    ''' arrays must have the indices the lookups probe: 0 to 500 for the first answer table and 0 to
    ''' 270 for the second. An exception anywhere ends the rest of the pass, but rows already
    ''' rewritten keep their new values.
    ''' </summary>
    Private Sub ProcessRecords()

        'Set a new culture...
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Sets the UI culture to the same name, so anything on this thread that looks up resources
        ' gets the same culture as the formatting above.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Row index within one group or addition slot. It is reset to 0 for each slot and runs to
        ' 1000, so 1001 rows are probed per slot whether they are filled or not.
        Dim MyRow As Integer = 0

        ' Search position in the answer key arrays. It is reset to 0 before each of the two
        ' lookups per item.
        Dim MyCounter As Integer = 0
        ' Holds the split fields of the current item. It is set to Nothing before each split so no
        ' fields from the previous row carry over.
        Dim temp() As String = Nothing

        ' Random draw that decides whether the target field in position 40 gets a bonus. Only a
        ' draw equal to 8 triggers it.
        Dim TempNo As Integer = 0
        ' Size of that bonus: a draw from ScoreHelpers.RandomBetween(1, 5) that is added to field
        ' 40 and reported in a notification.
        Dim ReturnValue As Integer = 0


        ' Both passes sit inside one Try. A single bad row therefore stops every remaining row and
        ' slot, not just that item, and the error is logged instead of rethrown. A bad row is one
        ' with a field that does not convert or an index beyond an array's end.
        Try

            'Add weighted marks
            For GroupLetterCounter As Integer = 0 To RecordStore.GroupCount
                ' Slots with an empty name are skipped entirely. The For bound is inclusive, so
                ' the index equal to GroupCount is also read.
                If RecordStore.GroupNames(GroupLetterCounter) <> String.Empty Then
                    ' A group is processed only if its code passes ScoreHelpers.IsSpecialCode and
                    ' its owner is the first account code. The two tests are joined with And,
                    ' which does not short-circuit, so IsSpecialCode is also called for groups
                    ' owned by other accounts.
                    If ScoreHelpers.IsSpecialCode(RecordStore.GroupCodes(GroupLetterCounter)) And RecordStore.GroupOwners(GroupLetterCounter) = BatchProcessor.AccountCodes(0) Then
                        ' Each eligible group starts at its first row.
                        MyRow = 0
                        ' Fixed-bound loop over rows 0 to 1000. An empty row in the middle does
                        ' not stop the scan, and later occupied rows are still reached.
                        Do
                            ' Empty strings mark unused rows and are never split. For an occupied
                            ' row, field 40 is compared with field 38. If they are equal, weights
                            ' are applied now. If 40 is larger, field 38 moves one step toward it.
                            ' If 40 is smaller, the row matches neither branch and its string is
                            ' not rewritten.
                            If RecordStore.GroupItems(GroupLetterCounter, MyRow) <> String.Empty Then
                                temp = Nothing
                                ' The row is split on the caret. The following test joins its
                                ' three parts with And, which evaluates all of them. Fields 34 and
                                ' 36 are therefore converted with CBool even when field 0 is
                                ' empty, so they must hold values CBool accepts. Later code reads
                                ' fields up to index 44. The item is processed only when field 0
                                ' is non-empty, field 34 converts to False and field 36 converts
                                ' to True.
                                temp = RecordStore.GroupItems(GroupLetterCounter, MyRow).Split("^"c)
                                'Check to see if the answers list is not an empty one
                                If temp(0) <> String.Empty And Not CBool(temp(34)) And CBool(temp(36)) Then
                                    'Check if item needs to have weights adjusted
                                    If CInt(temp(40)) = CInt(temp(38)) Then
                                        'Perform relevant addition

                                        'Answer 1
                                        MyCounter = 0
                                        ' Linear search of the first answer table for the key in
                                        ' field 42, trying indices 0 through 500. The first match
                                        ' is used and the search stops there, so a duplicate key
                                        ' further on is never reached. If nothing matches, this
                                        ' table leaves fields 20, 22 and 24 unchanged.
                                        Do
                                            ' Keys are compared as strings. A matching index gives
                                            ' three weights, one each for fields 20, 22 and 24.
                                            If RecordStore.AnswerOneKeys(MyCounter) = temp(42) Then
                                                ' The first weight sets how much field 20 grows. The
                                                ' bands are inclusive and run 0–20, 21–40, 41–60,
                                                ' 61–70, 71–85, 86–93 and 94–1000. A weight below 0
                                                ' or above 1000 matches no branch and adds nothing.
                                                ' Example: weight 65 falls in 61–70, so
                                                ' RandomBetween(2, 5) is added; if field 20 was 40
                                                ' and the draw is 3, it becomes 43.
                                                If RecordStore.AnswerOneFirstWeights(MyCounter) >= 0 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 20 Then
                                                    'Strongly disagree (probability=0)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(0, 3)))
                                                ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 21 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 40 Then
                                                    'Disagree (probability=1)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                                ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 41 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 60 Then
                                                    'Neutral (probability=2)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(2, 4)))
                                                ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 61 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 70 Then
                                                    'Agree (probability=3)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(2, 5)))
                                                ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 71 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 85 Then
                                                    'Strongly agree (probability=4)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(3, 7)))
                                                ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 86 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 93 Then
                                                    'Never(probability=5)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(4, 8)))
                                                ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 94 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 1000 Then
                                                    'Always (probability=6)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(5, 10)))
                                                End If
                                                ' Checked right after field 20's own addition,
                                                ' before the next weight or the second table adds
                                                ' more. A sum over 100 is replaced by the decoded
                                                ' string rather than reduced by arithmetic. Example:
                                                ' 97 plus a draw of 6 gives 103 and triggers the
                                                ' replacement; 97 plus 3 gives exactly 100 and does
                                                ' not.
                                                If CInt(temp(20)) > 100 Then
                                                    temp(20) = StringDecoder.GetString(1203313504)
                                                End If
                                                ' The second weight drives field 22 with the same
                                                ' band edges as field 20. In several bands the
                                                ' ranges are smaller than field 20's. For instance,
                                                ' 94–1000 adds RandomBetween(4, 9) here against (5,
                                                ' 10) for field 20, and 41–60 adds (2, 3) against
                                                ' (2, 4).
                                                If RecordStore.AnswerOneSecondWeights(MyCounter) >= 0 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 20 Then
                                                    'Strongly disagree (probability=0)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(0, 3)))
                                                ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 21 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 40 Then
                                                    'Disagree (probability=1)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                                ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 41 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 60 Then
                                                    'Neutral (probability=2)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                                ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 61 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 70 Then
                                                    'Agree (probability=3)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(2, 4)))
                                                ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 71 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 85 Then
                                                    'Strongly agree (probability=4)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(3, 6)))
                                                ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 86 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 93 Then
                                                    'Never(probability=5)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(4, 7)))
                                                ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 94 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 1000 Then
                                                    'Always (probability=6)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(4, 9)))
                                                End If
                                                ' The over-100 check for field 22, run before field
                                                ' 24 is touched. Each field is judged only on its
                                                ' own sum.
                                                If CInt(temp(22)) > 100 Then
                                                    temp(22) = StringDecoder.GetString(1203313504)
                                                End If
                                                ' The third weight drives field 24. It uses exactly
                                                ' the same ranges as field 22 in this table, so the
                                                ' same weight gives both fields the same draw range.
                                                If RecordStore.AnswerOneThirdWeights(MyCounter) >= 0 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 20 Then
                                                    'Strongly disagree (probability=0)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(0, 3)))
                                                ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 21 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 40 Then
                                                    'Disagree (probability=1)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                                ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 41 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 60 Then
                                                    'Neutral (probability=2)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                                ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 61 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 70 Then
                                                    'Agree (probability=3)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(2, 4)))
                                                ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 71 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 85 Then
                                                    'Strongly agree (probability=4)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(3, 6)))
                                                ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 86 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 93 Then
                                                    'Never(probability=5)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(4, 7)))
                                                ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 94 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 1000 Then
                                                    'Always (probability=6)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(4, 9)))
                                                End If
                                                ' The over-100 check for field 24. After this, all
                                                ' three fields have taken their share from the first
                                                ' answer table.
                                                If CInt(temp(24)) > 100 Then
                                                    temp(24) = StringDecoder.GetString(1203313504)
                                                End If
                                                ' Leaves the search once the matched entry's three
                                                ' weights are applied. Later entries with the same
                                                ' key have no effect.
                                                Exit Do

                                            End If
                                            ' Reached only on a miss. The loop ends after index
                                            ' 500 has been compared.
                                            MyCounter = MyCounter + 1
                                        Loop Until MyCounter > 500
                                        'End of answer 1

                                        'Answer 2
                                        MyCounter = 0
                                        ' The second lookup runs whether or not the first found a
                                        ' match, and its additions stack on the first table's. It
                                        ' searches indices 0 through 270 of the second answer
                                        ' table for the key in field 44.
                                        Do
                                            ' A match gives three weights for fields 20, 22 and
                                            ' 24, just as in the first table.
                                            If RecordStore.AnswerTwoKeys(MyCounter) = temp(44) Then
                                                ' Same band edges as the first table but narrower,
                                                ' lower ranges. Example: weight 95 adds
                                                ' RandomBetween(4, 6) to field 20 here, against (5,
                                                ' 10) from the first table. An item whose keys match
                                                ' in both tables with top weights gets both draws in
                                                ' the same pass.
                                                If RecordStore.AnswerTwoFirstWeights(MyCounter) >= 0 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 20 Then
                                                    'Strongly disagree (probability=0)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(0, 1)))
                                                ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 21 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 40 Then
                                                    'Disagree (probability=1)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(1, 2)))
                                                ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 41 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 60 Then
                                                    'Neutral (probability=2)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                                ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 61 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 70 Then
                                                    'Agree (probability=3)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                                ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 71 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 85 Then
                                                    'Strongly agree (probability=4)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(3, 4)))
                                                ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 86 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 93 Then
                                                    'Never(probability=5)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(3, 5)))
                                                ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 94 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 1000 Then
                                                    'Always (probability=6)
                                                    temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(4, 6)))
                                                End If
                                                ' The addition above parses field 20 again with
                                                ' CInt, including any value left by the first
                                                ' table's replacement. This check then applies to
                                                ' the combined total.
                                                If CInt(temp(20)) > 100 Then
                                                    temp(20) = StringDecoder.GetString(1203313504)
                                                End If
                                                ' In the second table all three fields use identical
                                                ' ranges. Field 22 grows exactly like field 20 would
                                                ' under the same weight.
                                                If RecordStore.AnswerTwoSecondWeights(MyCounter) >= 0 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 20 Then
                                                    'Strongly disagree (probability=0)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(0, 1)))
                                                ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 21 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 40 Then
                                                    'Disagree (probability=1)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(1, 2)))
                                                ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 41 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 60 Then
                                                    'Neutral (probability=2)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                                ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 61 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 70 Then
                                                    'Agree (probability=3)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                                ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 71 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 85 Then
                                                    'Strongly agree (probability=4)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(3, 4)))
                                                ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 86 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 93 Then
                                                    'Never(probability=5)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(3, 5)))
                                                ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 94 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 1000 Then
                                                    'Always (probability=6)
                                                    temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(4, 6)))
                                                End If
                                                ' The over-100 check for field 22 after the second
                                                ' table's addition.
                                                If CInt(temp(22)) > 100 Then
                                                    temp(22) = StringDecoder.GetString(1203313504)
                                                End If
                                                ' The third weight drives field 24 with the same
                                                ' ranges as the other two fields in this table.
                                                If RecordStore.AnswerTwoThirdWeights(MyCounter) >= 0 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 20 Then
                                                    'Strongly disagree (probability=0)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(0, 1)))
                                                ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 21 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 40 Then
                                                    'Disagree (probability=1)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(1, 2)))
                                                ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 41 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 60 Then
                                                    'Neutral (probability=2)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                                ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 61 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 70 Then
                                                    'Agree (probability=3)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                                ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 71 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 85 Then
                                                    'Strongly agree (probability=4)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(3, 4)))
                                                ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 86 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 93 Then
                                                    'Never(probability=5)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(3, 5)))
                                                ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 94 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 1000 Then
                                                    'Always (probability=6)
                                                    temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(4, 6)))
                                                End If
                                                ' The last over-100 check. Whatever these checks
                                                ' leave in fields 20, 22 and 24 is what gets written
                                                ' back below.
                                                If CInt(temp(24)) > 100 Then
                                                    temp(24) = StringDecoder.GetString(1203313504)
                                                End If

                                                ' Stops at the first matching key, so only one entry
                                                ' of the second table applies per item per pass.
                                                Exit Do

                                            End If
                                            ' Reached only on a miss. The loop ends after index
                                            ' 270 is compared, a smaller range than the first
                                            ' table's 500.
                                            MyCounter = MyCounter + 1
                                        Loop Until MyCounter > 270
                                        'End of answer 2

                                        RecordStore.GroupItems(GroupLetterCounter, MyRow) = temp(0) & StringDecoder.GetString(1203355583) & temp(2) & StringDecoder.GetString(1203355583) & temp(4) & StringDecoder.GetString(1203355583) & temp(6) & StringDecoder.GetString(1203355583) & temp(8) & StringDecoder.GetString(1203355583) & temp(10) & StringDecoder.GetString(1203355583) & temp(12) & StringDecoder.GetString(1203355583) & temp(14) & StringDecoder.GetString(1203355583) & temp(16) & StringDecoder.GetString(1203355583) & temp(18) & StringDecoder.GetString(1203355583) & temp(20) & StringDecoder.GetString(1203355583) & temp(22) & StringDecoder.GetString(1203355583) & temp(24) & StringDecoder.GetString(1203355583) & temp(26) & StringDecoder.GetString(1203355583) & temp(28) & StringDecoder.GetString(1203355583) & temp(30) & StringDecoder.GetString(1203355583) & temp(32) & StringDecoder.GetString(1203283255) & temp(38) & StringDecoder.GetString(1203355583) & temp(40) & StringDecoder.GetString(1203355583) & temp(42) & StringDecoder.GetString(1203355583) & temp(44) & StringDecoder.GetString(1203355583) & CStr(True)
                                        ' The row has just been rejoined from its even-indexed
                                        ' fields only. A different decoded separator sits between
                                        ' field 32 and field 38, fields 34 and 36 are left out,
                                        ' and True is written last. This notification reports the
                                        ' three updated values, each passed through CInt so they
                                        ' appear as whole numbers. Fields 2 and 0 make up its
                                        ' first text argument, and the first account code is
                                        ' passed along.
                                        SessionTables.AddNotification(1, 1, temp(2) & StringDecoder.GetString(1203283661) & temp(0), StringDecoder.GetString(1203283693) & temp(0) & StringDecoder.GetString(1203283636) & CStr(CInt(temp(20))) & StringDecoder.GetString(1203349658) & CStr(CInt(temp(22))) & StringDecoder.GetString(1203349687) & CStr(CInt(temp(24))) & StringDecoder.GetString(1203283563), StringDecoder.GetString(1203283856), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)

                                    ElseIf CInt(temp(40)) > CInt(temp(38)) Then
                                        ' Moves field 38 one step toward field 40. Equality is
                                        ' tested before this increment, so the pass that brings 38
                                        ' level with 40 does not apply weights; the next pass
                                        ' does. Example: with 38 = 3 and 40 = 5, this pass gives
                                        ' 4, the next gives 5, and the pass after that applies the
                                        ' weights.
                                        temp(38) = CStr(CInt(temp(38)) + 1)
                                        ' Draw from RandomBetween(1, 20) that decides whether
                                        ' field 40 is pushed further out on this pass.
                                        TempNo = CInt(ScoreHelpers.RandomBetween(1, 20))
                                        ' Only the single value 8 triggers the bonus. Every other
                                        ' draw leaves field 40 alone.
                                        If TempNo = 8 Then
                                            ' Bonus amount between 1 and 5, added to field 40
                                            ' after the notification below.
                                            ReturnValue = CInt(ScoreHelpers.RandomBetween(1, 5))
                                            ' The notification goes out before field 40 changes.
                                            ' Its text includes field 2 and the bonus amount about
                                            ' to be added.
                                            SessionTables.AddNotification(1, 1, temp(2) & StringDecoder.GetString(1203283886), StringDecoder.GetString(1203283786) & temp(2) & StringDecoder.GetString(1203283825) & CStr(ReturnValue) & StringDecoder.GetString(1203283763), StringDecoder.GetString(1203283856), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                            ' Raising field 40 moves the target away from field 38
                                            ' and delays weighting. Example: after the increment
                                            ' 38 = 4 and 40 = 5; a bonus of 3 makes 40 = 8, so
                                            ' four more increments are needed before the two are
                                            ' equal.
                                            temp(40) = CStr(CInt(temp(40)) + ReturnValue)
                                        End If
                                        ' Rejoined from the even-indexed fields, this time keeping
                                        ' fields 34 and 36, using one separator throughout and
                                        ' ending with False. The whole string is replaced in the
                                        ' slot even when only field 38 changed.
                                        RecordStore.GroupItems(GroupLetterCounter, MyRow) = temp(0) & StringDecoder.GetString(1203355583) & temp(2) & StringDecoder.GetString(1203355583) & temp(4) & StringDecoder.GetString(1203355583) & temp(6) & StringDecoder.GetString(1203355583) & temp(8) & StringDecoder.GetString(1203355583) & temp(10) & StringDecoder.GetString(1203355583) & temp(12) & StringDecoder.GetString(1203355583) & temp(14) & StringDecoder.GetString(1203355583) & temp(16) & StringDecoder.GetString(1203355583) & temp(18) & StringDecoder.GetString(1203355583) & temp(20) & StringDecoder.GetString(1203355583) & temp(22) & StringDecoder.GetString(1203355583) & temp(24) & StringDecoder.GetString(1203355583) & temp(26) & StringDecoder.GetString(1203355583) & temp(28) & StringDecoder.GetString(1203355583) & temp(30) & StringDecoder.GetString(1203355583) & temp(32) & StringDecoder.GetString(1203355583) & temp(34) & StringDecoder.GetString(1203355583) & temp(36) & StringDecoder.GetString(1203355583) & temp(38) & StringDecoder.GetString(1203355583) & temp(40) & StringDecoder.GetString(1203355583) & temp(42) & StringDecoder.GetString(1203355583) & temp(44) & StringDecoder.GetString(1203355583) & CStr(False)
                                    End If
                                End If
                            End If
                            ' Next row. The slot is done once row 1000 has been handled.
                            MyRow = MyRow + 1
                        Loop Until MyRow > 1000
                    End If
                End If
            Next GroupLetterCounter

            ' Addition slots are processed after all group slots, using the same per-row rules.
            ' The inclusive bound also reads the index equal to AdditionCount.
            For AdditionLetterCounter As Integer = 0 To RecordStore.AdditionCount
                ' Unlike groups, there is no IsSpecialCode test; a non-empty name and ownership by
                ' the first account code are enough. AndAlso short-circuits, so the owner array is
                ' read only for named slots.
                If RecordStore.AdditionNames(AdditionLetterCounter) <> String.Empty AndAlso RecordStore.AdditionOwners(AdditionLetterCounter) = BatchProcessor.AccountCodes(0) Then
                    ' Each eligible addition slot starts at row 0.
                    MyRow = 0
                    ' Probes rows 0 to 1000 in each addition slot. Empty rows are skipped without
                    ' ending the scan.
                    Do
                        ' Only occupied rows are split. An empty row stays empty and is never
                        ' rewritten.
                        If RecordStore.AdditionItems(AdditionLetterCounter, MyRow) <> String.Empty Then
                            temp = Nothing
                            ' Same field requirements as the group pass. The And test below again
                            ' converts fields 34 and 36 even when field 0 is empty, and later
                            ' steps read up to field 44.
                            temp = RecordStore.AdditionItems(AdditionLetterCounter, MyRow).Split("^"c)
                            'Check to see if the answers list is not an empty one
                            If temp(0) <> String.Empty And Not CBool(temp(34)) And CBool(temp(36)) Then
                                'Check if item needs to have weights adjusted
                                If CInt(temp(40)) = CInt(temp(38)) Then
                                    'Perform relevant addition

                                    'Answer 1
                                    MyCounter = 0
                                    ' Search of the first answer table for field 42 over indices 0
                                    ' to 500, identical to the group pass. The bands below repeat
                                    ' the group pass's numbers, so a change to one copy alone
                                    ' makes group items and addition items score differently.
                                    Do
                                        ' First matching key wins. Its three weights feed fields
                                        ' 20, 22 and 24.
                                        If RecordStore.AnswerOneKeys(MyCounter) = temp(42) Then
                                            ' Field 20 uses the same bands and ranges as in the
                                            ' group pass. Example: weight 88 falls in 86–93 and
                                            ' adds RandomBetween(4, 8); weight 1200 matches
                                            ' nothing and adds nothing.
                                            If RecordStore.AnswerOneFirstWeights(MyCounter) >= 0 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 20 Then
                                                'Strongly disagree (probability=0)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(0, 3)))
                                            ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 21 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 40 Then
                                                'Disagree (probability=1)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                            ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 41 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 60 Then
                                                'Neutral (probability=2)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(2, 4)))
                                            ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 61 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 70 Then
                                                'Agree (probability=3)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(2, 5)))
                                            ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 71 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 85 Then
                                                'Strongly agree (probability=4)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(3, 7)))
                                            ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 86 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 93 Then
                                                'Never(probability=5)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(4, 8)))
                                            ElseIf RecordStore.AnswerOneFirstWeights(MyCounter) >= 94 And RecordStore.AnswerOneFirstWeights(MyCounter) <= 1000 Then
                                                'Always (probability=6)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(5, 10)))
                                            End If
                                            ' Replaces field 20 with the decoded string once its
                                            ' sum passes 100, before any further addition.
                                            If CInt(temp(20)) > 100 Then
                                                temp(20) = StringDecoder.GetString(1203313504)
                                            End If
                                            ' Field 22 uses the smaller ranges, as in the group
                                            ' pass. For example, 71–85 adds RandomBetween(3, 6)
                                            ' here against (3, 7) for field 20.
                                            If RecordStore.AnswerOneSecondWeights(MyCounter) >= 0 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 20 Then
                                                'Strongly disagree (probability=0)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(0, 3)))
                                            ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 21 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 40 Then
                                                'Disagree (probability=1)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                            ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 41 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 60 Then
                                                'Neutral (probability=2)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                            ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 61 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 70 Then
                                                'Agree (probability=3)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(2, 4)))
                                            ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 71 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 85 Then
                                                'Strongly agree (probability=4)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(3, 6)))
                                            ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 86 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 93 Then
                                                'Never(probability=5)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(4, 7)))
                                            ElseIf RecordStore.AnswerOneSecondWeights(MyCounter) >= 94 And RecordStore.AnswerOneSecondWeights(MyCounter) <= 1000 Then
                                                'Always (probability=6)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(4, 9)))
                                            End If
                                            ' The over-100 check for field 22, applied to its own
                                            ' sum only.
                                            If CInt(temp(22)) > 100 Then
                                                temp(22) = StringDecoder.GetString(1203313504)
                                            End If
                                            ' Field 24 uses the same ranges as field 22 for this
                                            ' table.
                                            If RecordStore.AnswerOneThirdWeights(MyCounter) >= 0 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 20 Then
                                                'Strongly disagree (probability=0)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(0, 3)))
                                            ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 21 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 40 Then
                                                'Disagree (probability=1)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                            ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 41 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 60 Then
                                                'Neutral (probability=2)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                            ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 61 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 70 Then
                                                'Agree (probability=3)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(2, 4)))
                                            ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 71 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 85 Then
                                                'Strongly agree (probability=4)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(3, 6)))
                                            ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 86 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 93 Then
                                                'Never(probability=5)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(4, 7)))
                                            ElseIf RecordStore.AnswerOneThirdWeights(MyCounter) >= 94 And RecordStore.AnswerOneThirdWeights(MyCounter) <= 1000 Then
                                                'Always (probability=6)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(4, 9)))
                                            End If
                                            ' The over-100 check for field 24. The first table's
                                            ' contribution is now complete.
                                            If CInt(temp(24)) > 100 Then
                                                temp(24) = StringDecoder.GetString(1203313504)
                                            End If
                                            ' Stops after the first matching key, so duplicates
                                            ' later in the table do nothing.
                                            Exit Do

                                        End If
                                        ' Reached only on a miss. The search gives up after index
                                        ' 500.
                                        MyCounter = MyCounter + 1
                                    Loop Until MyCounter > 500
                                    'End of answer 1

                                    'Answer 2
                                    MyCounter = 0
                                    ' The second lookup always runs and adds on top of the first,
                                    ' searching indices 0 to 270 for field 44.
                                    Do
                                        ' A match supplies three weights for the same three
                                        ' fields.
                                        If RecordStore.AnswerTwoKeys(MyCounter) = temp(44) Then
                                            ' Second-table bands for field 20. Example: weight 50
                                            ' falls in 41–60 and adds RandomBetween(1, 3), against
                                            ' (2, 4) from the first table for the same weight.
                                            If RecordStore.AnswerTwoFirstWeights(MyCounter) >= 0 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 20 Then
                                                'Strongly disagree (probability=0)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(0, 1)))
                                            ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 21 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 40 Then
                                                'Disagree (probability=1)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(1, 2)))
                                            ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 41 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 60 Then
                                                'Neutral (probability=2)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                            ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 61 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 70 Then
                                                'Agree (probability=3)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                            ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 71 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 85 Then
                                                'Strongly agree (probability=4)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(3, 4)))
                                            ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 86 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 93 Then
                                                'Never(probability=5)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(3, 5)))
                                            ElseIf RecordStore.AnswerTwoFirstWeights(MyCounter) >= 94 And RecordStore.AnswerTwoFirstWeights(MyCounter) <= 1000 Then
                                                'Always (probability=6)
                                                temp(20) = CStr(CInt(temp(20)) + CInt(ScoreHelpers.RandomBetween(4, 6)))
                                            End If
                                            ' Over-100 check on field 20's combined total after
                                            ' both tables.
                                            If CInt(temp(20)) > 100 Then
                                                temp(20) = StringDecoder.GetString(1203313504)
                                            End If
                                            ' Field 22 uses the same second-table ranges as field
                                            ' 20.
                                            If RecordStore.AnswerTwoSecondWeights(MyCounter) >= 0 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 20 Then
                                                'Strongly disagree (probability=0)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(0, 1)))
                                            ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 21 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 40 Then
                                                'Disagree (probability=1)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(1, 2)))
                                            ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 41 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 60 Then
                                                'Neutral (probability=2)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                            ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 61 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 70 Then
                                                'Agree (probability=3)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                            ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 71 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 85 Then
                                                'Strongly agree (probability=4)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(3, 4)))
                                            ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 86 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 93 Then
                                                'Never(probability=5)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(3, 5)))
                                            ElseIf RecordStore.AnswerTwoSecondWeights(MyCounter) >= 94 And RecordStore.AnswerTwoSecondWeights(MyCounter) <= 1000 Then
                                                'Always (probability=6)
                                                temp(22) = CStr(CInt(temp(22)) + CInt(ScoreHelpers.RandomBetween(4, 6)))
                                            End If
                                            ' The over-100 check for field 22 after the second
                                            ' table.
                                            If CInt(temp(22)) > 100 Then
                                                temp(22) = StringDecoder.GetString(1203313504)
                                            End If
                                            ' Field 24 uses the same second-table ranges as the
                                            ' other two fields.
                                            If RecordStore.AnswerTwoThirdWeights(MyCounter) >= 0 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 20 Then
                                                'Strongly disagree (probability=0)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(0, 1)))
                                            ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 21 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 40 Then
                                                'Disagree (probability=1)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(1, 2)))
                                            ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 41 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 60 Then
                                                'Neutral (probability=2)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(1, 3)))
                                            ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 61 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 70 Then
                                                'Agree (probability=3)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(2, 3)))
                                            ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 71 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 85 Then
                                                'Strongly agree (probability=4)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(3, 4)))
                                            ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 86 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 93 Then
                                                'Never(probability=5)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(3, 5)))
                                            ElseIf RecordStore.AnswerTwoThirdWeights(MyCounter) >= 94 And RecordStore.AnswerTwoThirdWeights(MyCounter) <= 1000 Then
                                                'Always (probability=6)
                                                temp(24) = CStr(CInt(temp(24)) + CInt(ScoreHelpers.RandomBetween(4, 6)))
                                            End If
                                            ' The last check on field 24. These values go into the
                                            ' rejoined string.
                                            If CInt(temp(24)) > 100 Then
                                                temp(24) = StringDecoder.GetString(1203313504)
                                            End If

                                            ' Stops after the first matching key in the second
                                            ' table.
                                            Exit Do

                                        End If
                                        ' Reached only on a miss. The loop ends after index 270.
                                        MyCounter = MyCounter + 1
                                    Loop Until MyCounter > 270
                                    'End of answer 2

                                    RecordStore.AdditionItems(AdditionLetterCounter, MyRow) = temp(0) & StringDecoder.GetString(1203355583) & temp(2) & StringDecoder.GetString(1203355583) & temp(4) & StringDecoder.GetString(1203355583) & temp(6) & StringDecoder.GetString(1203355583) & temp(8) & StringDecoder.GetString(1203355583) & temp(10) & StringDecoder.GetString(1203355583) & temp(12) & StringDecoder.GetString(1203355583) & temp(14) & StringDecoder.GetString(1203355583) & temp(16) & StringDecoder.GetString(1203355583) & temp(18) & StringDecoder.GetString(1203355583) & temp(20) & StringDecoder.GetString(1203355583) & temp(22) & StringDecoder.GetString(1203355583) & temp(24) & StringDecoder.GetString(1203355583) & temp(26) & StringDecoder.GetString(1203355583) & temp(28) & StringDecoder.GetString(1203355583) & temp(30) & StringDecoder.GetString(1203355583) & temp(32) & StringDecoder.GetString(1203283255) & temp(38) & StringDecoder.GetString(1203355583) & temp(40) & StringDecoder.GetString(1203355583) & temp(42) & StringDecoder.GetString(1203355583) & temp(44) & StringDecoder.GetString(1203355583) & CStr(True)
                                    ' The row was just rejoined in the same shape as in the group
                                    ' pass: fields 34 and 36 left out, a different separator
                                    ' before field 38, and True last. This notification carries
                                    ' the same title and value layout as the group one, built from
                                    ' fields 2 and 0 and the CInt forms of fields 20, 22 and 24.
                                    SessionTables.AddNotification(1, 1, temp(2) & StringDecoder.GetString(1203283661) & temp(0), StringDecoder.GetString(1203283693) & temp(0) & StringDecoder.GetString(1203283636) & CStr(CInt(temp(20))) & StringDecoder.GetString(1203349658) & CStr(CInt(temp(22))) & StringDecoder.GetString(1203349687) & CStr(CInt(temp(24))) & StringDecoder.GetString(1203283563), StringDecoder.GetString(1203283856), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)

                                ElseIf CInt(temp(40)) > CInt(temp(38)) Then
                                    ' Advances field 38 by one. Weights apply only on a later pass
                                    ' where 38 already equals 40 before this step.
                                    temp(38) = CStr(CInt(temp(38)) + 1)
                                    ' Draw from 1 to 20. Only the value 8 leads to a bonus.
                                    TempNo = CInt(ScoreHelpers.RandomBetween(1, 20))
                                    ' A single matching value is required. All other draws skip
                                    ' the bonus and the notification.
                                    If TempNo = 8 Then
                                        ' Bonus between 1 and 5, later added to field 40.
                                        ReturnValue = CInt(ScoreHelpers.RandomBetween(1, 5))
                                        ' Reports the bonus amount with field 2 before field 40 is
                                        ' updated.
                                        SessionTables.AddNotification(1, 1, temp(2) & StringDecoder.GetString(1203283886), StringDecoder.GetString(1203283786) & temp(2) & StringDecoder.GetString(1203283825) & CStr(ReturnValue) & StringDecoder.GetString(1203283763), StringDecoder.GetString(1203283856), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                                        ' Pushes the target out. Example: 38 = 6 and 40 = 6 after
                                        ' the step; a bonus of 2 makes 40 = 8, so weighting waits
                                        ' two more increments.
                                        temp(40) = CStr(CInt(temp(40)) + ReturnValue)
                                    End If
                                    ' Rejoins all even-indexed fields, including 34 and 36, with
                                    ' False last. Rows where field 40 is below field 38 never
                                    ' reach this point and are left as they were.
                                    RecordStore.AdditionItems(AdditionLetterCounter, MyRow) = temp(0) & StringDecoder.GetString(1203355583) & temp(2) & StringDecoder.GetString(1203355583) & temp(4) & StringDecoder.GetString(1203355583) & temp(6) & StringDecoder.GetString(1203355583) & temp(8) & StringDecoder.GetString(1203355583) & temp(10) & StringDecoder.GetString(1203355583) & temp(12) & StringDecoder.GetString(1203355583) & temp(14) & StringDecoder.GetString(1203355583) & temp(16) & StringDecoder.GetString(1203355583) & temp(18) & StringDecoder.GetString(1203355583) & temp(20) & StringDecoder.GetString(1203355583) & temp(22) & StringDecoder.GetString(1203355583) & temp(24) & StringDecoder.GetString(1203355583) & temp(26) & StringDecoder.GetString(1203355583) & temp(28) & StringDecoder.GetString(1203355583) & temp(30) & StringDecoder.GetString(1203355583) & temp(32) & StringDecoder.GetString(1203355583) & temp(34) & StringDecoder.GetString(1203355583) & temp(36) & StringDecoder.GetString(1203355583) & temp(38) & StringDecoder.GetString(1203355583) & temp(40) & StringDecoder.GetString(1203355583) & temp(42) & StringDecoder.GetString(1203355583) & temp(44) & StringDecoder.GetString(1203355583) & CStr(False)
                                End If
                            End If
                        End If
                        ' Moves to the next row. Row 1000 is the last one read in each addition
                        ' slot.
                        MyRow = MyRow + 1
                    Loop Until MyRow > 1000
                End If
            Next AdditionLetterCounter

        Catch ex As Exception
            ' The log text joins the message and the full exception text with a decoded separator.
            ' The exception is not rethrown, so the caller sees a normal return even when the pass
            ' stopped partway.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Runs after success or failure alike and resets only locals. RecordStore slots
            ' rewritten before a failure keep their new contents, so a failed pass can leave some
            ' items advanced and others not.
            MyRow = 0
            MyCounter = 0
            temp = Nothing
            TempNo = 0
            ReturnValue = 0
        End Try
    End Sub

End Module
