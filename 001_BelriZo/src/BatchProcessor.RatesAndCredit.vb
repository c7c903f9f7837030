' Derives per-record rates, draws usage amounts down against up to two stored balance slots, and
' computes pass percentages over two record sets, all by reading and writing the shared arrays in
' RecordStore. GetRate and ApplyUsage take a kind of 1 or 2 to choose which family of RecordStore
' arrays an index refers to. Any other kind leaves state untouched and returns zero or the input
' amount. ApplyUsage changes the slot arrays in place, so repeated calls for one index drain the
' primary slot before the secondary one. ComputePercentages writes its four results to
' module-level fields rather than returning them, and each public method first resets the current
' thread's culture.
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Data.DataTable
Imports Xceed.Wpf.Toolkit
Imports System.Text
Imports Xceed.Wpf.Toolkit.Primitives
Imports MySql.Data.MySqlClient
Imports System.Windows
Imports System.Data

Partial Module BatchProcessor

    Public Function GetRate(ByVal kind As Integer, ByVal index As Integer) As Double
        ' Both the culture and the UI culture are set on the calling thread before any work, so
        ' the change stays on that thread after the method returns; the True argument lets user
        ' overrides of that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)


        Dim rate As Double
        ' values(3) declares four elements, indices 0 to 3; keys stays all Nothing and is only
        ' passed to Array.Sort as the companion array reordered alongside values.
        Dim values(3) As Integer
        Dim keys(3) As String
        Try

            If kind = 1 Then
                values(0) = RecordStore.vi(index)
                values(1) = RecordStore.vj(index)
                values(2) = RecordStore.vl(index)
                values(3) = RecordStore.vk(index)
                Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                ' After sorting, only values(0) decides the rate, so the tier depends on which of
                ' the four values the comparer orders first.
                Array.Sort(values, keys, comparer)

                ' Bands are inclusive: 0 to 45 gives 0.79, 46 to 80 gives 0.99, and 81 and up
                ' gives 1.29. For example, values 50, 12, 90 and 3 yield 1.29 if 90 sorts first. A
                ' negative first value matches no band and leaves rate at 0.
                If values(0) >= 0 And values(0) <= 45 Then
                    rate = 0.79
                ElseIf values(0) >= 46 And values(0) <= 80 Then
                    rate = 0.99
                ElseIf values(0) >= 81 Then
                    rate = 1.29
                End If

            ElseIf kind = 2 Then
                ' Same four-value sort and banding as kind 1, applied to the second array family.
                values(0) = RecordStore.aag(index)
                values(1) = RecordStore.aah(index)
                values(2) = RecordStore.aaj(index)
                values(3) = RecordStore.aai(index)
                Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                Array.Sort(values, keys, comparer)

                If values(0) >= 0 And values(0) <= 45 Then
                    rate = 0.79
                ElseIf values(0) >= 46 And values(0) <= 80 Then
                    rate = 0.99
                ElseIf values(0) >= 81 Then
                    rate = 1.29
                End If

            End If


            ' Returns 0 for a kind other than 1 or 2. The return value is captured before Finally
            ' runs, so clearing rate there does not alter the result.
            Return rate
        Finally
            values = Nothing
            keys = Nothing
            rate = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Draws amount down against a primary and then a secondary balance slot for the record at
    ''' index, and returns the part left uncovered. A slot is used only when its code is non-empty,
    ''' its balance is positive and the code matches some entry of AccountCodes. A code with no
    ''' match leaves that slot and the amount unchanged.
    ''' </summary>
    Public Function ApplyUsage(ByVal kind As Integer, ByVal index As Integer, ByVal amount As Long) As Long
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)


        Dim slot As Integer = Nothing
        Dim remaining As Long = Nothing
        Try

            ' Starting from the full amount means a slot that is skipped or unmatched passes the
            ' whole amount through to the next step and to the caller.
            remaining = amount

            If kind = 1 Then

                ' When the flag is set, the slots are consumed; otherwise the secondary slot is
                ' promoted into the primary one and the amount is returned untouched.
                If RecordStore.wg(index) = True Then
                    If RecordStore.wh(index) <> String.Empty And RecordStore.wj(index) > 0 Then

                        For slot = 0 To RecordStore.MaxIndex
                            If AccountCodes(slot) = RecordStore.wh(index) Then
                                ' The comparison is strict, so an amount equal to the balance
                                ' takes the Else branch and leaves the balance at 0 with its code
                                ' still set; the <= 0 branch below clears such a slot on a later
                                ' call.
                                If amount > RecordStore.wj(index) Then

                                    ' Example: an amount of 100 against a balance of 30 leaves
                                    ' remaining at 70 and empties the slot.
                                    remaining = amount - RecordStore.wj(index)
                                    RecordStore.wh(index) = String.Empty
                                    RecordStore.wj(index) = Nothing

                                    Exit For
                                Else
                                    RecordStore.wj(index) = RecordStore.wj(index) - amount
                                    remaining = Nothing
                                    Exit For
                                End If

                            End If

                        Next

                    ElseIf RecordStore.wh(index) <> String.Empty And RecordStore.wj(index) <= 0 Then
                        ' A slot whose code is set but whose balance is zero or negative is
                        ' cleared without consuming anything.
                        RecordStore.wh(index) = String.Empty
                        RecordStore.wj(index) = Nothing

                    End If
                    ' Carries the leftover into the secondary slot; if the primary covered
                    ' everything, remaining is 0 and the secondary is not touched. Continuing the
                    ' example, 70 against a secondary balance of 50 returns 20, while against 200
                    ' it leaves 130 and returns 0.
                    amount = remaining
                    If amount > 0 Then
                        If RecordStore.wi(index) <> String.Empty And RecordStore.wk(index) > 0 Then

                            For slot = 0 To RecordStore.MaxIndex
                                If AccountCodes(slot) = RecordStore.wi(index) Then
                                    If amount > RecordStore.wk(index) Then

                                        remaining = amount - RecordStore.wk(index)
                                        RecordStore.wi(index) = String.Empty
                                        RecordStore.wk(index) = Nothing

                                        Exit For
                                    Else
                                        RecordStore.wk(index) = RecordStore.wk(index) - amount
                                        remaining = Nothing
                                        Exit For
                                    End If

                                End If

                            Next

                        ElseIf RecordStore.wi(index) <> String.Empty And RecordStore.wk(index) <= 0 Then
                            RecordStore.wi(index) = String.Empty
                            RecordStore.wk(index) = Nothing

                        End If
                    End If

                Else
                    ' Promotion overwrites the primary slot even if it still held a code and
                    ' balance.
                    RecordStore.wh(index) = RecordStore.wi(index)
                    RecordStore.wj(index) = RecordStore.wk(index)

                    RecordStore.wi(index) = String.Empty
                    RecordStore.wk(index) = Nothing
                End If

            ElseIf kind = 2 Then
                ' Kind 2 follows the same slot logic on the second array family, and also records
                ' each drawn portion through PostTransaction for the matched account code.
                If RecordStore.aax(index) = True Then
                    If RecordStore.aay(index) <> String.Empty And RecordStore.abb(index) > 0 Then


                        For slot = 0 To RecordStore.MaxIndex
                            If AccountCodes(slot) = RecordStore.aay(index) Then
                                If amount > RecordStore.abb(index) Then
                                    ' The posted amount is the whole balance when the amount
                                    ' exceeds it, and the amount otherwise, so the totals posted
                                    ' across both slots equal the original amount minus the value
                                    ' returned.
                                    PostTransaction(AccountCodes(slot), StringDecoder.GetString(1203325381), RecordStore.abb(index), String.Empty, StringDecoder.GetString(1203326939) & RecordStore.zf(index))
                                    remaining = amount - RecordStore.abb(index)
                                    RecordStore.aay(index) = String.Empty
                                    RecordStore.abb(index) = Nothing

                                    Exit For
                                Else
                                    PostTransaction(AccountCodes(slot), StringDecoder.GetString(1203325381), amount, String.Empty, StringDecoder.GetString(1203326939) & RecordStore.zf(index))
                                    RecordStore.abb(index) = RecordStore.abb(index) - amount
                                    remaining = Nothing
                                    Exit For
                                End If

                            End If
                        Next


                    ElseIf RecordStore.aay(index) <> String.Empty And RecordStore.abb(index) <= 0 Then
                        RecordStore.aay(index) = String.Empty
                        RecordStore.abb(index) = Nothing

                    End If

                    ' Same hand-off to the secondary slot as for kind 1.
                    amount = remaining
                    If amount > 0 Then
                        If RecordStore.aaz(index) <> String.Empty And RecordStore.aba(index) > 0 Then

                            For slot = 0 To RecordStore.MaxIndex
                                If AccountCodes(slot) = RecordStore.aaz(index) Then
                                    If amount > RecordStore.aba(index) Then
                                        PostTransaction(AccountCodes(slot), StringDecoder.GetString(1203325381), RecordStore.aba(index), String.Empty, StringDecoder.GetString(1203326939) & RecordStore.zf(index))
                                        remaining = amount - RecordStore.aba(index)
                                        RecordStore.aaz(index) = String.Empty
                                        RecordStore.aba(index) = Nothing

                                        Exit For
                                    Else
                                        PostTransaction(AccountCodes(slot), StringDecoder.GetString(1203325381), amount, String.Empty, StringDecoder.GetString(1203326939) & RecordStore.zf(index))
                                        RecordStore.aba(index) = RecordStore.aba(index) - amount
                                        remaining = Nothing
                                        Exit For
                                    End If

                                End If
                            Next


                        ElseIf RecordStore.aaz(index) <> String.Empty And RecordStore.aba(index) <= 0 Then
                            RecordStore.aaz(index) = String.Empty
                            RecordStore.aba(index) = Nothing


                        End If
                    End If
                Else
                    ' Same promotion as for kind 1, with no transaction posted.
                    RecordStore.aay(index) = RecordStore.aaz(index)
                    RecordStore.abb(index) = RecordStore.aba(index)

                    RecordStore.aaz(index) = String.Empty
                    RecordStore.aba(index) = Nothing
                End If

            End If


            ' For a kind other than 1 or 2, nothing is read or written and the input amount comes
            ' back unchanged.
            Return remaining
        Finally
            slot = Nothing
            remaining = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Tallies, for four categories, how many qualifying records exist and how many have passed
    ''' across two record sets. It then stores each pass rate as a whole-number percentage in
    ''' FirstPercent, RoundNumber, ThirdPercent and FourthPercent.
    ''' </summary>
    Public Sub ComputePercentages()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)


        Dim counter As Integer

        ' Index i of accountcount and passedcount belongs to the i-th category string compared
        ' below, and both loops share these indices.
        Dim accountcount(3) As Integer
        Dim passedcount(3) As Integer

        Try

            ' The loop bound is inclusive, so RecordStore.ta is the last index read, not a count.
            For il As Integer = 0 To RecordStore.ta

                ' A record in the first set counts only if its ud field is non-empty, its ul flag
                ' is False and IsSpecialCode accepts its un value; a category matching none of the
                ' four strings is ignored.
                If Not RecordStore.ud(il) = String.Empty And RecordStore.ul(il) = False And ScoreHelpers.IsSpecialCode(RecordStore.un(il)) = True Then
                    If RecordStore.ug(il) = StringDecoder.GetString(1203340776) Then
                        accountcount(0) += 1
                        If RecordStore.yf(il) = True Then
                            passedcount(0) += 1
                        End If
                    ElseIf RecordStore.ug(il) = StringDecoder.GetString(1203340676) Then
                        accountcount(1) += 1
                        If RecordStore.yf(il) = True Then
                            passedcount(1) += 1
                        End If
                    ElseIf RecordStore.ug(il) = StringDecoder.GetString(1203340685) Then
                        accountcount(2) += 1
                        If RecordStore.yf(il) = True Then
                            passedcount(2) += 1
                        End If
                    ElseIf RecordStore.ug(il) = StringDecoder.GetString(1203340690) Then
                        accountcount(3) += 1
                        If RecordStore.yf(il) = True Then
                            passedcount(3) += 1
                        End If
                    End If
                End If

            Next


            For il As Integer = 0 To RecordStore.tb

                ' The second set has just one filter, a non-empty zf, and adds into the same
                ' tallies, so each percentage covers both sets combined.
                If Not RecordStore.zf(il) = String.Empty Then

                    If RecordStore.zk(il) = StringDecoder.GetString(1203340776) Then
                        accountcount(0) += 1
                        If RecordStore.acs(il) = True Then
                            passedcount(0) += 1
                        End If
                    ElseIf RecordStore.zk(il) = StringDecoder.GetString(1203340676) Then
                        accountcount(1) += 1
                        If RecordStore.acs(il) = True Then
                            passedcount(1) += 1
                        End If
                    ElseIf RecordStore.zk(il) = StringDecoder.GetString(1203340685) Then
                        accountcount(2) += 1
                        If RecordStore.acs(il) = True Then
                            passedcount(2) += 1
                        End If
                    ElseIf RecordStore.zk(il) = StringDecoder.GetString(1203340690) Then
                        accountcount(3) += 1
                        If RecordStore.acs(il) = True Then
                            passedcount(3) += 1
                        End If
                    End If

                End If
            Next


            ' The count check avoids 0/0, which as Double division gives NaN and would make CInt
            ' throw. CInt rounds half to even: 2 of 3 gives 66.67 and becomes 67, while 1 of 8
            ' gives 12.5 and becomes 12.
            If accountcount(0) > 0 Then FirstPercent = CInt(passedcount(0) / accountcount(0) * 100) Else FirstPercent = 0
            If accountcount(1) > 0 Then RoundNumber = CInt(passedcount(1) / accountcount(1) * 100) Else RoundNumber = 0
            If accountcount(2) > 0 Then ThirdPercent = CInt(passedcount(2) / accountcount(2) * 100) Else ThirdPercent = 0
            If accountcount(3) > 0 Then FourthPercent = CInt(passedcount(3) / accountcount(3) * 100) Else FourthPercent = 0

        Finally

            accountcount = Nothing
            passedcount = Nothing

            counter = Nothing

        End Try
    End Sub


End Module
