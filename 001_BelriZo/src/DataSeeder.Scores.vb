' Walks a fixed range of RecordStore slots and rewrites some of them with four derived ratings. A
' slot is processed when its sub_V entry is non-empty and its sub_V0 text starts with a particular
' decoded prefix. For each such slot, three numeric fields are turned into a point total, which
' maps to a base rating; four ratings then get half-point bonuses against per-group thresholds.
' sub_VS chooses which four threshold tables are used, and sub_I0 gives the row in them. The
' result overwrites sub_V0, so a rewritten slot is skipped on a later run unless its new text
' still begins with the prefix.
Partial Module DataSeeder


    Public Sub ProcessScores()


        ' Setting the culture first matters because the & concatenations that build the result
        ' text convert each Decimal rating using the current culture. The decimal separator in the
        ' stored string therefore follows this culture, and the thread keeps it after the method
        ' returns.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Set alongside CurrentCulture so culture-dependent resources on this thread match;
        ' passing True lets user overrides of that culture's settings apply.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim intF As Integer

        ' Decimal keeps the half-point steps exact, so 2.5 plus 0.5 is exactly 3 and the
        ' comparisons against 5 are not affected by rounding.
        Dim rating1, rating2, rating3, rating4 As Decimal
        Dim pointsTotal As Integer
        rating1 = 0
        rating2 = 0
        rating3 = 0
        rating4 = 0
        pointsTotal = 0

        Try

            ' Both bounds are inclusive, so 2001 slots (0 through 2000) are visited. Every
            ' RecordStore array read here needs at least that many elements; otherwise the
            ' out-of-range exception goes to the Catch and the remaining slots are not processed.
            For intF = 0 To 2000

                If RecordStore.sub_V(intF) <> String.Empty Then
                    ' Substring(0, 4) throws when sub_V0 is shorter than four characters or is
                    ' Nothing. That exception ends the whole loop through the Catch rather than
                    ' skipping just this slot.
                    If RecordStore.sub_V0(intF).Substring(0, 4) = StringDecoder.GetString(1203353356) Then
                        ' The totals must be reset for each record because the point tables add to
                        ' pointsTotal. Without this, one record's points would carry into the next.
                        rating1 = 0
                        rating2 = 0
                        rating3 = 0
                        rating4 = 0
                        pointsTotal = 0
                        ' Three banded lookups add to pointsTotal. This first one gives V3 the
                        ' largest weight (up to 20), while V4 and V2 share a smaller table (up to
                        ' 10). Values below 0 or above 100 match no band and add nothing, so the
                        ' total ranges from 0 to 40.
                        If RecordStore.V3(intF) >= 0 And RecordStore.V3(intF) <= 10 Then
                            pointsTotal = pointsTotal + 0
                        ElseIf RecordStore.V3(intF) >= 11 And RecordStore.V3(intF) <= 20 Then
                            pointsTotal = pointsTotal + 1
                        ElseIf RecordStore.V3(intF) >= 21 And RecordStore.V3(intF) <= 30 Then
                            pointsTotal = pointsTotal + 3
                        ElseIf RecordStore.V3(intF) >= 31 And RecordStore.V3(intF) <= 50 Then
                            pointsTotal = pointsTotal + 5
                        ElseIf RecordStore.V3(intF) >= 51 And RecordStore.V3(intF) <= 60 Then
                            pointsTotal = pointsTotal + 8
                        ElseIf RecordStore.V3(intF) >= 61 And RecordStore.V3(intF) <= 80 Then
                            pointsTotal = pointsTotal + 12
                        ElseIf RecordStore.V3(intF) >= 81 And RecordStore.V3(intF) <= 90 Then
                            pointsTotal = pointsTotal + 15
                        ElseIf RecordStore.V3(intF) >= 91 And RecordStore.V3(intF) <= 95 Then
                            pointsTotal = pointsTotal + 18
                        ElseIf RecordStore.V3(intF) >= 96 And RecordStore.V3(intF) <= 100 Then
                            pointsTotal = pointsTotal + 20

                        End If

                        ' Same bands as the V2 table below; its 81–94 and 95–100 split differs
                        ' from the V3 table's 81–90, 91–95 and 96–100.
                        If RecordStore.V4(intF) >= 0 And RecordStore.V4(intF) <= 10 Then
                            pointsTotal = pointsTotal + 0
                        ElseIf RecordStore.V4(intF) >= 11 And RecordStore.V4(intF) <= 20 Then
                            pointsTotal = pointsTotal + 1
                        ElseIf RecordStore.V4(intF) >= 21 And RecordStore.V4(intF) <= 30 Then
                            pointsTotal = pointsTotal + 2
                        ElseIf RecordStore.V4(intF) >= 31 And RecordStore.V4(intF) <= 50 Then
                            pointsTotal = pointsTotal + 3
                        ElseIf RecordStore.V4(intF) >= 51 And RecordStore.V4(intF) <= 60 Then
                            pointsTotal = pointsTotal + 5
                        ElseIf RecordStore.V4(intF) >= 61 And RecordStore.V4(intF) <= 80 Then
                            pointsTotal = pointsTotal + 6
                        ElseIf RecordStore.V4(intF) >= 81 And RecordStore.V4(intF) <= 94 Then
                            pointsTotal = pointsTotal + 8
                        ElseIf RecordStore.V4(intF) >= 95 And RecordStore.V4(intF) <= 100 Then
                            pointsTotal = pointsTotal + 10
                        End If


                        ' Worked example: V3 = 55 gives 8, V4 = 70 gives 6 and V2 = 85 gives 8, so
                        ' pointsTotal = 22.
                        If RecordStore.V2(intF) >= 0 And RecordStore.V2(intF) <= 10 Then
                            pointsTotal = pointsTotal + 0
                        ElseIf RecordStore.V2(intF) >= 11 And RecordStore.V2(intF) <= 20 Then
                            pointsTotal = pointsTotal + 1
                        ElseIf RecordStore.V2(intF) >= 21 And RecordStore.V2(intF) <= 30 Then
                            pointsTotal = pointsTotal + 2
                        ElseIf RecordStore.V2(intF) >= 31 And RecordStore.V2(intF) <= 50 Then
                            pointsTotal = pointsTotal + 3
                        ElseIf RecordStore.V2(intF) >= 51 And RecordStore.V2(intF) <= 60 Then
                            pointsTotal = pointsTotal + 5
                        ElseIf RecordStore.V2(intF) >= 61 And RecordStore.V2(intF) <= 80 Then
                            pointsTotal = pointsTotal + 6
                        ElseIf RecordStore.V2(intF) >= 81 And RecordStore.V2(intF) <= 94 Then
                            pointsTotal = pointsTotal + 8
                        ElseIf RecordStore.V2(intF) >= 95 And RecordStore.V2(intF) <= 100 Then
                            pointsTotal = pointsTotal + 10
                        End If


                        ' sub_VS picks the threshold tables: 1 uses svB, svC, svD and svE, and 2
                        ' uses VXy, VXx, VXw and VXv. Any other value leaves sub_V0 as it was.
                        ' Both branches share the same base-rating table.
                        If RecordStore.sub_VS(intF) = 1 Then

                            ' Maps the 0–40 total to a base rating; the example total of 22 falls
                            ' in the 19–24 band and gives 2. A total outside 0–40 matches nothing
                            ' and leaves rating1 at the 0 set by the reset above.
                            If pointsTotal >= 0 And pointsTotal <= 3 Then 'Scale 1
                                rating1 = 0.5
                            ElseIf pointsTotal >= 4 And pointsTotal <= 7 Then
                                rating1 = 0.5
                            ElseIf pointsTotal >= 8 And pointsTotal <= 11 Then
                                rating1 = 1
                            ElseIf pointsTotal >= 12 And pointsTotal <= 18 Then
                                rating1 = 1.5
                            ElseIf pointsTotal >= 19 And pointsTotal <= 24 Then
                                rating1 = 2
                            ElseIf pointsTotal >= 25 And pointsTotal <= 31 Then
                                rating1 = 2.5
                            ElseIf pointsTotal >= 32 And pointsTotal <= 34 Then
                                rating1 = 3.5
                            ElseIf pointsTotal >= 35 And pointsTotal <= 40 Then
                                rating1 = 4

                            End If


                            ' All four ratings start from the same base and differ only by the
                            ' bonuses below, each judged against its own threshold table.
                            rating2 = rating1 'Scale 2
                            rating3 = rating1 'Scale 3
                            rating4 = rating1 'Scale 4

                            ' V3 and V4 each earn 0.5 when they are at least the threshold for
                            ' this slot's sub_I0 row minus 5. Example: base 2 with svB = 58 gives
                            ' a cutoff of 53, so V3 = 55 and V4 = 70 both pass and rating1 becomes
                            ' 3.
                            If rating1 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.svB(RecordStore.sub_I0(intF)) - 5) Then
                                    rating1 = rating1 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.svB(RecordStore.sub_I0(intF)) - 5) Then
                                    rating1 = rating1 + 0.5
                                End If

                                ' The clamp keeps the rating at or below 5, whatever the base and
                                ' bonuses add up to.
                                If rating1 > 5 Then
                                    rating1 = 5
                                End If

                            End If


                            ' Same bonus rule as rating1, against svC. rating1's bonuses do not
                            ' feed into this one, because rating2 was copied from the base before
                            ' rating1 was raised.
                            If rating2 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.svC(RecordStore.sub_I0(intF)) - 5) Then
                                    rating2 = rating2 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.svC(RecordStore.sub_I0(intF)) - 5) Then
                                    rating2 = rating2 + 0.5
                                End If

                                If rating2 > 5 Then
                                    rating2 = 5
                                End If

                            End If

                            ' Same rule against svD for rating3.
                            If rating3 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.svD(RecordStore.sub_I0(intF)) - 5) Then
                                    rating3 = rating3 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.svD(RecordStore.sub_I0(intF)) - 5) Then
                                    rating3 = rating3 + 0.5
                                End If

                                If rating3 > 5 Then
                                    rating3 = 5
                                End If

                            End If

                            ' Same rule against svE for rating4.
                            If rating4 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.svE(RecordStore.sub_I0(intF)) - 5) Then
                                    rating4 = rating4 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.svE(RecordStore.sub_I0(intF)) - 5) Then
                                    rating4 = rating4 + 0.5
                                End If

                                If rating4 > 5 Then
                                    rating4 = 5
                                End If

                            End If

                            ' Overwrites the slot's sub_V0 with four decoded labels, each followed
                            ' by its rating, in the order rating1 to rating4. The Decimal-to-text
                            ' conversion uses the culture set at the top.
                            RecordStore.sub_V0(intF) = StringDecoder.GetString(1203353367) & rating1 & StringDecoder.GetString(1203353387) & rating2 & StringDecoder.GetString(1203353794) & rating3 & StringDecoder.GetString(1203353808) & rating4

                        ElseIf RecordStore.sub_VS(intF) = 2 Then

                            ' Same base table as branch 1; only the threshold tables used for the
                            ' bonuses change.
                            If pointsTotal >= 0 And pointsTotal <= 3 Then 'Scale 1
                                rating1 = 0.5
                            ElseIf pointsTotal >= 4 And pointsTotal <= 7 Then
                                rating1 = 0.5
                            ElseIf pointsTotal >= 8 And pointsTotal <= 11 Then
                                rating1 = 1
                            ElseIf pointsTotal >= 12 And pointsTotal <= 18 Then
                                rating1 = 1.5
                            ElseIf pointsTotal >= 19 And pointsTotal <= 24 Then
                                rating1 = 2
                            ElseIf pointsTotal >= 25 And pointsTotal <= 31 Then
                                rating1 = 2.5
                            ElseIf pointsTotal >= 32 And pointsTotal <= 34 Then
                                rating1 = 3.5
                            ElseIf pointsTotal >= 35 And pointsTotal <= 40 Then
                                rating1 = 4

                            End If

                            rating2 = rating1 'Scale 2
                            rating3 = rating1 'Scale 3
                            rating4 = rating1 'Scale 4

                            ' Bonuses here compare V3 and V4 with VXy, VXx, VXw and VXv for the
                            ' sub_I0 row, using the same minus-5 cutoff and 0.5 step as branch 1.
                            If rating1 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.VXy(RecordStore.sub_I0(intF)) - 5) Then
                                    rating1 = rating1 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.VXy(RecordStore.sub_I0(intF)) - 5) Then
                                    rating1 = rating1 + 0.5
                                End If

                                If rating1 > 5 Then
                                    rating1 = 5
                                End If

                            End If


                            If rating2 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.VXx(RecordStore.sub_I0(intF)) - 5) Then
                                    rating2 = rating2 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.VXx(RecordStore.sub_I0(intF)) - 5) Then
                                    rating2 = rating2 + 0.5
                                End If

                                If rating2 > 5 Then
                                    rating2 = 5
                                End If

                            End If

                            If rating3 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.VXw(RecordStore.sub_I0(intF)) - 5) Then
                                    rating3 = rating3 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.VXw(RecordStore.sub_I0(intF)) - 5) Then
                                    rating3 = rating3 + 0.5
                                End If

                                If rating3 > 5 Then
                                    rating3 = 5
                                End If

                            End If

                            If rating4 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.VXv(RecordStore.sub_I0(intF)) - 5) Then
                                    rating4 = rating4 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.VXv(RecordStore.sub_I0(intF)) - 5) Then
                                    rating4 = rating4 + 0.5
                                End If

                                If rating4 > 5 Then
                                    rating4 = 5
                                End If

                            End If

                            ' Same output layout as branch 1, so code reading sub_V0 sees one
                            ' format whichever threshold set was used.
                            RecordStore.sub_V0(intF) = StringDecoder.GetString(1203353367) & rating1 & StringDecoder.GetString(1203353387) & rating2 & StringDecoder.GetString(1203353794) & rating3 & StringDecoder.GetString(1203353808) & rating4

                        End If

                    End If
                End If

            Next

            ' Leaves after a completed pass; the Finally block still runs.
            Exit Sub

        Catch ex As Exception
            ' Logs a decoded prefix, the message and the full exception text. No slot after the
            ' failing one is processed, but slots already rewritten keep their new sub_V0.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353734) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Runs both on the normal exit and after the log call; it only resets locals.
            intF = 0

            rating1 = 0
            rating2 = 0
            rating3 = 0
            rating4 = 0
            pointsTotal = 0
        End Try

    End Sub

End Module
