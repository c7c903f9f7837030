' Removes an amount from one of four per-index holdings in RecordStore, chosen by a decoded key
' string, after an optional percentage fee, and reports how much was actually removed.
' WithdrawFromPool works on EventTargetA to EventTargetD and settles with first argument 1, while
' ReturnToPool works on aji to ajl and settles with 2. In both, a holding larger than the net
' amount is reduced by it. Otherwise the holding is zeroed, only the old holding is reported, and
' a bonus payout runs after settlement. Each call rewrites the current thread's culture and
' swallows exceptions after logging them, so callers see 0 or a partial figure instead of an
' error.
Imports MySql.Data.MySqlClient
Imports System.Math
Partial Module TurnProcessor
    ''' <summary>
    ''' i indexes the per-record arrays, v is the gross amount, t selects the holding and m is a fee
    ''' percentage. The result is net when the holding exceeds it, or the whole holding when it does
    ''' not. It is 0 for a holding of zero or less, for an unknown t, or when an exception occurs
    ''' before any amount is recorded.
    ''' </summary>
    Public Function WithdrawFromPool(ByVal i As Integer, ByVal v As Int64, ByVal t As String, ByVal m As Integer) As Int64
        ' Both cultures are replaced on the calling thread and stay changed after this function
        ' returns, so any later code on the same thread uses them too; the True argument lets user
        ' overrides of that culture apply.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim tbId As Integer = 0
        Dim tbId2 As Integer = 0
        Dim amountTaken As Int64 = 0
        Dim remaining As Int64 = 0
        Dim tbType As String = String.Empty
        Dim tbSum As Int64 = 0
        Dim oldHolding As Int64 = 0
        Dim feeAmount As Int64 = 0
        Dim netAmount As Int64 = 0
        Try
            ' A zero percentage skips the fee arithmetic; the Else branch would give the same net,
            ' since v * 0 is 0.
            If m = 0 Then
                netAmount = v
            Else
                ' The fee is m percent of v, rounded: v = 1000 and m = 5 give tbSum 5000, fee 50
                ' and net 950. Math.Round rounds halves to even, so v = 250 and m = 1 give 2.5,
                ' fee 2 and net 248. A negative m pushes net above v, and m = 100 makes net 0.
                tbSum = v * m
                feeAmount = Round(tbSum / 100)
                netAmount = v - feeAmount
            End If
            ' Each matched key is passed on to DistributeSettlement and the bonus call, so
            ' downstream code knows which holding was touched.
            Select Case t
                Case StringDecoder.GetString(1203340776)
                    ' The first kind uses EventTargetA(i); a holding of zero or less returns 0
                    ' without settlement or bonus.
                    If RecordStore.EventTargetA(i) > 0 Then
                        ' Partial take: a holding of 2000 with net 950 drops to 1050, settlement
                        ' receives 950, and no bonus is paid.
                        If RecordStore.EventTargetA(i) > netAmount Then
                            remaining = 0
                            remaining = RecordStore.EventTargetA(i) - netAmount
                            ' The holding is written before DistributeSettlement. If that call
                            ' throws, the reduction stays, and the Catch returns 0 because amountTaken
                            ' is not yet set.
                            RecordStore.EventTargetA(i) = remaining
                            DistributeSettlement(1, i, netAmount, StringDecoder.GetString(1203340776))
                            amountTaken = netAmount
                            Return amountTaken
                        Else
                            ' Full drain: a holding of 600 with net 950 is zeroed, and 600 is
                            ' reported rather than 950.
                            If RecordStore.EventTargetA(i) <= netAmount Then
                                oldHolding = RecordStore.EventTargetA(i)
                                RecordStore.EventTargetA(i) = 0
                                ' The holding was just set to 0, so settlement receives the old
                                ' holding, which is also what the caller is told.
                                DistributeSettlement(1, i, oldHolding, StringDecoder.GetString(1203340776))
                                ' amountTaken is set before the bonus call, so if ApplyBonusPayout
                                ' throws, the Catch returns the drained holding rather than 0.
                                amountTaken = oldHolding
                                ' The holding is already zero when the bonus runs, and the bonus
                                ' gets the amount actually taken.
                                ApplyBonusPayout(i, RecordStore.Chart1Weeks(i), oldHolding, StringDecoder.GetString(1203340776))
                                Return amountTaken
                            End If
                        End If
                    Else
                        Return 0
                    End If
                ' The second kind mirrors the first on EventTargetB, with Chart2Weeks supplying
                ' the bonus weeks.
                Case StringDecoder.GetString(1203340676)
                    If RecordStore.EventTargetB(i) > 0 Then
                        If RecordStore.EventTargetB(i) > netAmount Then
                            remaining = 0
                            remaining = RecordStore.EventTargetB(i) - netAmount
                            RecordStore.EventTargetB(i) = remaining
                            DistributeSettlement(1, i, netAmount, StringDecoder.GetString(1203340676))
                            amountTaken = netAmount
                            Return amountTaken
                        Else
                            If RecordStore.EventTargetB(i) <= netAmount Then
                                oldHolding = RecordStore.EventTargetB(i)
                                RecordStore.EventTargetB(i) = 0
                                DistributeSettlement(1, i, oldHolding, StringDecoder.GetString(1203340676))
                                amountTaken = oldHolding
                                ' Here the bonus receives netAmount, not oldHolding: with a
                                ' holding of 600 and net 950, the bonus sees 950 while the caller
                                ' is told 600. The third and fourth kinds do the same.
                                ApplyBonusPayout(i, RecordStore.Chart2Weeks(i), netAmount, StringDecoder.GetString(1203340676))
                                Return amountTaken
                            End If
                        End If
                    Else
                        Return 0
                    End If
                ' The third and fourth kinds follow the same pattern on EventTargetC and
                ' EventTargetD, using Chart3Weeks and Chart4Weeks respectively.
                Case StringDecoder.GetString(1203340685)
                    If RecordStore.EventTargetC(i) > 0 Then
                        If RecordStore.EventTargetC(i) > netAmount Then
                            remaining = 0
                            remaining = RecordStore.EventTargetC(i) - netAmount
                            RecordStore.EventTargetC(i) = remaining
                            DistributeSettlement(1, i, netAmount, StringDecoder.GetString(1203340685))
                            amountTaken = netAmount
                            Return amountTaken
                        Else
                            If RecordStore.EventTargetC(i) <= netAmount Then
                                oldHolding = RecordStore.EventTargetC(i)
                                RecordStore.EventTargetC(i) = 0
                                DistributeSettlement(1, i, oldHolding, StringDecoder.GetString(1203340685))
                                amountTaken = oldHolding
                                ApplyBonusPayout(i, RecordStore.Chart3Weeks(i), netAmount, StringDecoder.GetString(1203340685))
                                Return amountTaken
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340690)
                    If RecordStore.EventTargetD(i) > 0 Then
                        If RecordStore.EventTargetD(i) > netAmount Then
                            remaining = 0
                            remaining = RecordStore.EventTargetD(i) - netAmount
                            RecordStore.EventTargetD(i) = remaining
                            DistributeSettlement(1, i, netAmount, StringDecoder.GetString(1203340690))
                            amountTaken = netAmount
                            Return amountTaken
                        Else
                            If RecordStore.EventTargetD(i) <= netAmount Then
                                oldHolding = RecordStore.EventTargetD(i)
                                RecordStore.EventTargetD(i) = 0
                                DistributeSettlement(1, i, oldHolding, StringDecoder.GetString(1203340690))
                                amountTaken = oldHolding
                                ApplyBonusPayout(i, RecordStore.Chart4Weeks(i), netAmount, StringDecoder.GetString(1203340690))
                                Return amountTaken
                            End If
                        End If
                    Else
                        Return 0
                    End If
            End Select
            ' Reached with amountTaken still 0 when t matches none of the four keys, so an unknown
            ' kind moves nothing.
            Return amountTaken
        Catch er As Exception
            ' Failures are only logged, as the message followed by the full exception text between
            ' decoded separators. The caller cannot tell a failure from a genuine zero result.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203339042) & er.Message & StringDecoder.GetString(1203339491) & er.ToString)
            Return amountTaken
        Finally
            ' Return has already captured amountTaken before Finally runs, so clearing these
            ' locals does not change the value handed back.
            tbId = Nothing
            tbId2 = Nothing
            amountTaken = Nothing
            remaining = Nothing
            tbType = Nothing
            oldHolding = Nothing
            feeAmount = Nothing
            tbSum = Nothing
            netAmount = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same contract as WithdrawFromPool, but for the aji, ajj, ajk and ajl holdings. Settlement is
    ''' called with first argument 2, and the bonus is paid through ApplySecondaryBonusPayout.
    ''' </summary>
    Public Function ReturnToPool(ByVal i As Integer, ByVal v As Int64, ByVal t As String, ByVal m As Integer) As Int64
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim tbId As Integer = 0
        Dim tbId2 As Integer = 0
        Dim amountTaken As Int64 = 0
        Dim remaining As Int64
        Dim settledHolding As Int64 = 0
        Dim tbSum As Int64
        Dim feeAmount As Int64
        Dim oldHolding As Int64
        Dim netAmount As Int64
        remaining = 0
        oldHolding = 0
        tbSum = 0
        feeAmount = 0
        netAmount = 0
        Try
            ' The fee is always computed here; m = 0 still yields fee 0 and net v, matching
            ' WithdrawFromPool's shortcut. For example, v = 400 and m = 3 give tbSum 1200, fee 12
            ' and net 388.
            tbSum = v * m
            feeAmount = Round(tbSum / 100)
            netAmount = v - feeAmount
            Select Case t
                Case StringDecoder.GetString(1203340776)
                    ' A value of zero or less in aji(i) returns 0 with no settlement and no bonus.
                    If RecordStore.aji(i) > 0 Then
                        If RecordStore.aji(i) > netAmount Then
                            remaining = 0
                            remaining = RecordStore.aji(i) - netAmount
                            RecordStore.aji(i) = remaining
                            DistributeSettlement(2, i, netAmount, StringDecoder.GetString(1203340776))
                            amountTaken = netAmount
                            Return amountTaken
                        Else
                            If RecordStore.aji(i) <= netAmount Then
                                oldHolding = RecordStore.aji(i)
                                RecordStore.aji(i) = 0
                                ' settledHolding is a copy of the drained amount for the
                                ' settlement call; it equals both oldHolding and the reported
                                ' amountTaken.
                                settledHolding = oldHolding
                                DistributeSettlement(2, i, settledHolding, StringDecoder.GetString(1203340776))
                                amountTaken = oldHolding
                                ' All four kinds in this function pass Chart5Weeks(i) to the bonus,
                                ' whereas WithdrawFromPool uses a separate field per kind.
                                ApplySecondaryBonusPayout(i, RecordStore.Chart5Weeks(i), netAmount, StringDecoder.GetString(1203340776))
                                Return amountTaken
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340676)
                    ' The second kind uses ajj; its partial branch differs from the others only in
                    ' how it reaches the Return.
                    If RecordStore.ajj(i) > 0 Then
                        If RecordStore.ajj(i) > netAmount Then
                            remaining = 0
                            remaining = RecordStore.ajj(i) - netAmount
                            RecordStore.ajj(i) = remaining
                            DistributeSettlement(2, i, netAmount, StringDecoder.GetString(1203340676))
                            ' This branch has no Return and reaches the final Return amountTaken,
                            ' which yields the same net amount.
                            amountTaken = netAmount
                        Else
                            If RecordStore.ajj(i) <= netAmount Then
                                oldHolding = RecordStore.ajj(i)
                                RecordStore.ajj(i) = 0
                                settledHolding = oldHolding
                                DistributeSettlement(2, i, settledHolding, StringDecoder.GetString(1203340676))
                                amountTaken = oldHolding
                                ApplySecondaryBonusPayout(i, RecordStore.Chart5Weeks(i), netAmount, StringDecoder.GetString(1203340676))
                                Return amountTaken
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340685)
                    ' The third kind uses ajk; a holding of 1000 with net 388 leaves 612 and
                    ' reports 388.
                    If RecordStore.ajk(i) > 0 Then
                        If RecordStore.ajk(i) > netAmount Then
                            remaining = 0
                            remaining = RecordStore.ajk(i) - netAmount
                            RecordStore.ajk(i) = remaining
                            DistributeSettlement(2, i, netAmount, StringDecoder.GetString(1203340685))
                            amountTaken = netAmount
                            Return amountTaken
                        Else
                            If RecordStore.ajk(i) <= netAmount Then
                                oldHolding = RecordStore.ajk(i)
                                RecordStore.ajk(i) = 0
                                settledHolding = oldHolding
                                DistributeSettlement(2, i, settledHolding, StringDecoder.GetString(1203340685))
                                amountTaken = oldHolding
                                ApplySecondaryBonusPayout(i, RecordStore.Chart5Weeks(i), netAmount, StringDecoder.GetString(1203340685))
                                Return amountTaken
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340690)
                    ' The fourth kind uses ajl and follows the same partial and full-drain steps.
                    If RecordStore.ajl(i) > 0 Then
                        If RecordStore.ajl(i) > netAmount Then
                            remaining = 0
                            remaining = RecordStore.ajl(i) - netAmount
                            RecordStore.ajl(i) = remaining
                            DistributeSettlement(2, i, netAmount, StringDecoder.GetString(1203340690))
                            amountTaken = netAmount
                            Return amountTaken
                        Else
                            If RecordStore.ajl(i) <= netAmount Then
                                oldHolding = RecordStore.ajl(i)
                                RecordStore.ajl(i) = 0
                                settledHolding = oldHolding
                                DistributeSettlement(2, i, settledHolding, StringDecoder.GetString(1203340690))
                                amountTaken = oldHolding
                                ApplySecondaryBonusPayout(i, RecordStore.Chart5Weeks(i), netAmount, StringDecoder.GetString(1203340690))
                                Return amountTaken
                            End If
                        End If
                    Else
                        Return 0
                    End If
            End Select
            ' amountTaken is 0 here unless a kind's branch fell through after setting it.
            Return amountTaken
        Catch er As Exception
            ' If DistributeSettlement throws, 0 is returned even though the holding was already
            ' written. If ApplySecondaryBonusPayout throws after a full drain, the drained holding
            ' is returned.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203339042) & er.Message & StringDecoder.GetString(1203339491) & er.ToString)
            Return amountTaken
        Finally
            ' As in WithdrawFromPool, these resets run after the return value is fixed and do not
            ' affect it.
            tbId = Nothing
            tbId2 = Nothing
            amountTaken = Nothing
            settledHolding = Nothing
            remaining = Nothing
            oldHolding = Nothing
            tbSum = Nothing
            netAmount = Nothing
        End Try
    End Function
End Module
