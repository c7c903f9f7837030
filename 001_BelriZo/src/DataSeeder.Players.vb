' Fills every empty slot between ScoreHelpers.RecordCountC and ScoreHelpers.RecordCountD in the
' shared RecordStore arrays with a randomly generated record, drawing all random values from
' ScoreHelpers.RandomBetween and all fixed text from StringDecoder.GetString. Each record gets a
' name pair, a date whose year lies a set distance below ScoreHelpers.LastResultCode, a ug label
' with an item chosen from tp, four stats shaped by that label, and sometimes a link to a unit in
' BatchProcessor found through QueueTables.TitleMatchesItem. Date and label choices are capped by
' quota pairs in ScoreHelpers, where element 1 counts uses and element 0 is the cap. These
' counters persist across calls, so repeated runs share one budget. Order matters: the thread
' culture is set before any CDate call, uk is filled before the unit search reads it, and the
' final stats copy is taken after the search.
Partial Module DataSeeder

    ''' <summary>
    ''' Works record by record inside one Try so that the Finally block resets every local even when
    ''' CDate or an array access throws. It has no Catch, so the exception still reaches the caller,
    ''' and slots already filled stay filled.
    ''' </summary>
    Public Sub Populate()
        ' Sets the calling thread's culture from a decoded name, with user overrides allowed.
        ' CDate later parses dateText under this culture, so the order in which day, month and
        ' year are read depends on it. Nothing resets the culture, so the change stays on the
        ' thread after Populate returns.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Uses the same decoded name for the UI culture, so formatting and resources on this
        ' thread follow the culture used for parsing.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim categoryDone, dateDone As Boolean
        Dim index As Integer
        Dim pick As Integer = 0
        Dim otherIndex As Integer
        Dim found As Boolean
        Dim prevIndex, attempt, choice, dayPart, kind, monthPart, yearPart As Integer
        Dim stats() As Integer
        Dim labels() As String
        index = 0
        otherIndex = 0
        prevIndex = 0
        attempt = 0
        found = False
        ' Cut-off that the four stats are tested against at the end of each record; the result
        ' goes into yf.
        Dim threshold As Integer
        Dim dateText As String
        ' Counts unit draws in the link search, which stops after 10 draws.
        Dim searchCount As Integer = 0
        dateDone = False
        dayPart = 0
        monthPart = 0
        yearPart = 0
        dateText = String.Empty
        kind = 0
        choice = 0
        categoryDone = False
        ' ReDim with an upper bound of 3 gives four elements, one for each of vi, vj, vl and vk.
        ' labels is sized the same so Array.Sort can keep the two arrays paired.
        ReDim stats(3)
        ReDim labels(3)
        threshold = 0
        Try
            ' sb selects the threshold: 1 gives 35, 2 gives 60, 3 gives 70. Any other value leaves
            ' it at 0, and then every non-negative stat passes the yf test. Example: sb = 2 and vl
            ' = 64 sets yf to True.
            If RecordStore.sb = 1 Then
                threshold = 35
            ElseIf RecordStore.sb = 2 Then
                threshold = 60
            ElseIf RecordStore.sb = 3 Then
                threshold = 70
            End If

            ' Both bounds are inclusive. Only slots whose ud is empty are generated, so slots that
            ' already hold a name keep all their fields.
            For index = ScoreHelpers.RecordCountC To ScoreHelpers.RecordCountD

                ' kind is drawn for every index, even one that is skipped. It chooses the name
                ' pool here and the text written to ui later, so the two always agree for a
                ' record.
                kind = CInt(ScoreHelpers.RandomBetween(0, 1))

                If RecordStore.ud(index) = String.Empty Then

                    If kind = 0 Then
                        ' The bounds 0 to qu - 1 mean qu must be a count of usable entries in qr.
                        ' Likewise qv for qt and qw for qs below.
                        pick = CInt(ScoreHelpers.RandomBetween(0, RecordStore.qu - 1))
                        RecordStore.ud(index) = RecordStore.qr(pick)
                    ElseIf kind = 1 Then
                        pick = CInt(ScoreHelpers.RandomBetween(0, RecordStore.qv - 1))
                        RecordStore.ud(index) = RecordStore.qt(pick)
                    End If

                    ' uc stores the slot's own index.
                    RecordStore.uc(index) = index

                    RecordStore.uq(index) = True

                    ' This scan looks for any slot in the range whose ue is empty, but every write
                    ' goes to index. The Exit For at the end of the body means the body runs at
                    ' most once per record. If no ue in the range is empty, the record keeps only
                    ' ud, uc and uq.
                    For otherIndex = ScoreHelpers.RecordCountC To ScoreHelpers.RecordCountD

                        If RecordStore.ue(otherIndex) = String.Empty Then
                            ' First pick of ue from the qs pool. The uniqueness test below may
                            ' replace it.
                            pick = CInt(ScoreHelpers.RandomBetween(0, RecordStore.qw - 1))
                            RecordStore.ue(index) = RecordStore.qs(pick)

                            ' Compares against every earlier slot from 0, including slots below
                            ' RecordCountC. It stops at the first collision.
                            For prevIndex = 0 To index - 1
                                ' A pair counts as a duplicate only when ud, a decoded separator
                                ' and ue, joined together, are equal for both slots.
                                If RecordStore.ud(prevIndex) & StringDecoder.GetString(1203339491) & RecordStore.ue(prevIndex) = RecordStore.ud(index) & StringDecoder.GetString(1203339491) & RecordStore.ue(index) Then
                                    pick = CInt(ScoreHelpers.RandomBetween(0, RecordStore.qw - 1))
                                    ' On a collision ue is drawn again and a number from the range
                                    ' 1 to 5555 is appended as text. The new value is not checked
                                    ' again, so a second collision is unlikely but not excluded.
                                    RecordStore.ue(index) = RecordStore.qs(pick) & ScoreHelpers.RandomBetween(1, 5555)
                                    Exit For
                                End If
                            Next

                            ' The loop ends only when the drawn branch still has quota left. The
                            ' five CategoryCounts caps together must leave room for every record
                            ' filled, or the loop keeps drawing.
                            dateDone = False
                            Do While dateDone = False

                                ' The five branches cover year offsets below LastResultCode that
                                ' join with no gap or overlap: 18–30, 31–35, 36–40, 41–50 and
                                ' 51–60. A draw whose branch quota is full simply loops again.
                                choice = CInt(ScoreHelpers.RandomBetween(1, 5))
                                If choice = 1 Then

                                    ' The branch is used only while its counter (element 1) is
                                    ' below its cap (element 0).
                                    If ScoreHelpers.CategoryCountsA(1) < ScoreHelpers.CategoryCountsA(0) Then
                                        ' Days stop at 28, so any month gives a valid date. CInt
                                        ' turns the padded text back into a number, so dayPart and
                                        ' monthPart hold plain integers and the zero padding is
                                        ' gone.
                                        dayPart = CInt(ScoreHelpers.RandomBetween(1, 28).ToString().PadLeft(2, "0"c))
                                        monthPart = CInt(ScoreHelpers.RandomBetween(1, 12).ToString().PadLeft(2, "0"c))
                                        ' Example: with LastResultCode = 500 the year falls
                                        ' between 470 and 482.
                                        yearPart = CInt(ScoreHelpers.RandomBetween(ScoreHelpers.LastResultCode - 30, ScoreHelpers.LastResultCode - 18))
                                        ' Joins day, month and year with the same decoded
                                        ' separator, in that order. CDate reads it under the
                                        ' thread culture set at the top.
                                        dateText = dayPart & StringDecoder.GetString(1203311224) & monthPart & StringDecoder.GetString(1203311224) & yearPart

                                        ' CDate throws InvalidCastException if the culture cannot
                                        ' parse dateText. The exception leaves the method after
                                        ' the Finally block runs.
                                        RecordStore.uf(index) = CDate(dateText)

                                        ' Counts this use against the quota so that later records
                                        ' and later calls see the branch filling up.
                                        ScoreHelpers.CategoryCountsA(1) = ScoreHelpers.CategoryCountsA(1) + 1
                                        dateDone = True
                                    End If

                                ElseIf choice = 2 Then

                                    ' Same steps as the first branch, with years 31 to 35 below
                                    ' LastResultCode. This branch, like the three after it, also
                                    ' clears vq; the first branch leaves vq as it was.
                                    If ScoreHelpers.CategoryCountsB(1) < ScoreHelpers.CategoryCountsB(0) Then
                                        dayPart = CInt(ScoreHelpers.RandomBetween(1, 28).ToString().PadLeft(2, "0"c))
                                        monthPart = CInt(ScoreHelpers.RandomBetween(1, 12).ToString().PadLeft(2, "0"c))
                                        ' Example: with LastResultCode = 500 the year falls
                                        ' between 465 and 469.
                                        yearPart = CInt(ScoreHelpers.RandomBetween(ScoreHelpers.LastResultCode - 35, ScoreHelpers.LastResultCode - 31))
                                        dateText = dayPart & StringDecoder.GetString(1203311224) & monthPart & StringDecoder.GetString(1203311224) & yearPart

                                        RecordStore.uf(index) = CDate(dateText)
                                        RecordStore.vq(index) = Nothing

                                        ScoreHelpers.CategoryCountsB(1) = ScoreHelpers.CategoryCountsB(1) + 1
                                        dateDone = True
                                    End If

                                ElseIf choice = 3 Then

                                    ' Years 36 to 40 below LastResultCode, with their own quota
                                    ' pair CategoryCountsC.
                                    If ScoreHelpers.CategoryCountsC(1) < ScoreHelpers.CategoryCountsC(0) Then
                                        dayPart = CInt(ScoreHelpers.RandomBetween(1, 28).ToString().PadLeft(2, "0"c))
                                        monthPart = CInt(ScoreHelpers.RandomBetween(1, 12).ToString().PadLeft(2, "0"c))
                                        yearPart = CInt(ScoreHelpers.RandomBetween(ScoreHelpers.LastResultCode - 40, ScoreHelpers.LastResultCode - 36))
                                        dateText = dayPart & StringDecoder.GetString(1203311224) & monthPart & StringDecoder.GetString(1203311224) & yearPart

                                        RecordStore.uf(index) = CDate(dateText)
                                        RecordStore.vq(index) = Nothing

                                        ScoreHelpers.CategoryCountsC(1) = ScoreHelpers.CategoryCountsC(1) + 1
                                        dateDone = True
                                    End If

                                ElseIf choice = 4 Then

                                    ' Years 41 to 50 below LastResultCode, with their own quota
                                    ' pair CategoryCountsD.
                                    If ScoreHelpers.CategoryCountsD(1) < ScoreHelpers.CategoryCountsD(0) Then
                                        dayPart = CInt(ScoreHelpers.RandomBetween(1, 28).ToString().PadLeft(2, "0"c))
                                        monthPart = CInt(ScoreHelpers.RandomBetween(1, 12).ToString().PadLeft(2, "0"c))
                                        yearPart = CInt(ScoreHelpers.RandomBetween(ScoreHelpers.LastResultCode - 50, ScoreHelpers.LastResultCode - 41))
                                        dateText = dayPart & StringDecoder.GetString(1203311224) & monthPart & StringDecoder.GetString(1203311224) & yearPart

                                        RecordStore.uf(index) = CDate(dateText)
                                        RecordStore.vq(index) = Nothing

                                        ScoreHelpers.CategoryCountsD(1) = ScoreHelpers.CategoryCountsD(1) + 1
                                        dateDone = True
                                    End If

                                ElseIf choice = 5 Then

                                    ' Years 51 to 60 below LastResultCode, with their own quota
                                    ' pair CategoryCountsE.
                                    If ScoreHelpers.CategoryCountsE(1) < ScoreHelpers.CategoryCountsE(0) Then
                                        dayPart = CInt(ScoreHelpers.RandomBetween(1, 28).ToString().PadLeft(2, "0"c))
                                        monthPart = CInt(ScoreHelpers.RandomBetween(1, 12).ToString().PadLeft(2, "0"c))
                                        yearPart = CInt(ScoreHelpers.RandomBetween(ScoreHelpers.LastResultCode - 60, ScoreHelpers.LastResultCode - 51))
                                        dateText = dayPart & StringDecoder.GetString(1203311224) & monthPart & StringDecoder.GetString(1203311224) & yearPart

                                        RecordStore.uf(index) = CDate(dateText)
                                        RecordStore.vq(index) = Nothing

                                        ScoreHelpers.CategoryCountsE(1) = ScoreHelpers.CategoryCountsE(1) + 1
                                        dateDone = True
                                    End If
                                End If
                            Loop

                            ' Seven independent draws, each from 15 to 100, fill ur through ux.
                            pick = CInt(ScoreHelpers.RandomBetween(15, 100))
                            RecordStore.ur(index) = pick

                            pick = CInt(ScoreHelpers.RandomBetween(15, 100))
                            RecordStore.us(index) = pick

                            pick = CInt(ScoreHelpers.RandomBetween(15, 100))
                            RecordStore.ut(index) = pick

                            pick = CInt(ScoreHelpers.RandomBetween(15, 100))
                            RecordStore.uu(index) = pick

                            pick = CInt(ScoreHelpers.RandomBetween(15, 100))
                            RecordStore.uv(index) = pick

                            pick = CInt(ScoreHelpers.RandomBetween(15, 100))
                            RecordStore.uw(index) = pick

                            pick = CInt(ScoreHelpers.RandomBetween(15, 100))
                            RecordStore.ux(index) = pick

                            ' Even coin: 1 sets uy to True, 2 sets it to False.
                            pick = CInt(ScoreHelpers.RandomBetween(1, 2))
                            If pick = 1 Then
                                RecordStore.uy(index) = True
                            ElseIf pick = 2 Then
                                RecordStore.uy(index) = False
                            End If

                            ' uz depends on uy. It is 0 when uy is False and a draw from 15 to 100
                            ' when uy is True.
                            If RecordStore.uy(index) = False Then
                                RecordStore.uz(index) = 0
                            ElseIf RecordStore.uy(index) = True Then
                                pick = CInt(ScoreHelpers.RandomBetween(15, 100))
                                RecordStore.uz(index) = pick
                            End If

                            ' va starts False. ve and vf are each drawn from 80 to 100, and vg
                            ' from 1 to 75.
                            RecordStore.va(index) = False
                            RecordStore.ve(index) = CInt(ScoreHelpers.RandomBetween(80, 100))
                            RecordStore.vf(index) = CInt(ScoreHelpers.RandomBetween(80, 100))

                            pick = CInt(ScoreHelpers.RandomBetween(1, 75))
                            RecordStore.vg(index) = pick

                            ' ui gets one of two decoded texts according to kind, matching the
                            ' pool the name came from.
                            If kind = 0 Then
                                RecordStore.ui(index) = StringDecoder.GetString(1203307816)
                            ElseIf kind = 1 Then
                                RecordStore.ui(index) = StringDecoder.GetString(1203311156)
                            End If

                            ' vh and ul start False and um starts empty.
                            RecordStore.vh(index) = False
                            RecordStore.ul(index) = False
                            RecordStore.um(index) = String.Empty

                            ' un is weighted by the share of 0–19 each case covers. With uniform
                            ' draws, 0–11 gives 60%, 12–14 gives 15%, 15–16 gives 10%, and 17, 18
                            ' and 19 give 5% each. Every value 0–19 hits a case, so un is always
                            ' one of six decoded texts.
                            pick = CInt(ScoreHelpers.RandomBetween(0, 19))
                            Select Case pick
                                Case 0 To 11
                                    RecordStore.un(index) = StringDecoder.GetString(1203324287)
                                Case 12 To 14
                                    RecordStore.un(index) = StringDecoder.GetString(1203324172)
                                Case 15 To 16
                                    RecordStore.un(index) = StringDecoder.GetString(1203324177)
                                Case 17
                                    RecordStore.un(index) = StringDecoder.GetString(1203288566)
                                Case 18
                                    RecordStore.un(index) = StringDecoder.GetString(1203288528)
                                Case 19
                                    RecordStore.un(index) = StringDecoder.GetString(1203288544)
                            End Select

                            ' Same quota pattern as the date loop, over four ug labels and the
                            ' CategoryScore pairs. The four caps together must leave room for
                            ' every record filled, or this loop keeps drawing.
                            categoryDone = False
                            Do While categoryDone = False

                                choice = CInt(ScoreHelpers.RandomBetween(1, 4))
                                If choice = 1 Then
                                    If ScoreHelpers.CategoryScoreA(1) < ScoreHelpers.CategoryScoreA(0) Then
                                        RecordStore.ug(index) = StringDecoder.GetString(1203340776)
                                        ' The index range 0 to 7 requires LabelsA to have at least
                                        ' 8 entries.
                                        RecordStore.uh(index) = ScoreHelpers.LabelsA(CInt(ScoreHelpers.RandomBetween(0, 7)))
                                        ScoreHelpers.CategoryScoreA(1) = ScoreHelpers.CategoryScoreA(1) + 1
                                        categoryDone = True
                                    End If
                                ElseIf choice = 2 Then
                                    If ScoreHelpers.CategoryScoreB(1) < ScoreHelpers.CategoryScoreB(0) Then
                                        RecordStore.ug(index) = StringDecoder.GetString(1203340676)
                                        ' The index range 0 to 3 requires LabelsB to have at least
                                        ' 4 entries.
                                        RecordStore.uh(index) = ScoreHelpers.LabelsB(CInt(ScoreHelpers.RandomBetween(0, 3)))
                                        ScoreHelpers.CategoryScoreB(1) = ScoreHelpers.CategoryScoreB(1) + 1
                                        categoryDone = True
                                    End If
                                ElseIf choice = 3 Then
                                    If ScoreHelpers.CategoryScoreC(1) < ScoreHelpers.CategoryScoreC(0) Then
                                        RecordStore.ug(index) = StringDecoder.GetString(1203340685)
                                        ' The index range 0 to 14 requires LabelsC to have at
                                        ' least 15 entries.
                                        RecordStore.uh(index) = ScoreHelpers.LabelsC(CInt(ScoreHelpers.RandomBetween(0, 14)))
                                        ScoreHelpers.CategoryScoreC(1) = ScoreHelpers.CategoryScoreC(1) + 1
                                        categoryDone = True
                                    End If
                                ElseIf choice = 4 Then
                                    If ScoreHelpers.CategoryScoreD(1) < ScoreHelpers.CategoryScoreD(0) Then
                                        RecordStore.ug(index) = StringDecoder.GetString(1203340690)
                                        ' The index range 0 to 11 requires LabelsD to have at
                                        ' least 12 entries.
                                        RecordStore.uh(index) = ScoreHelpers.LabelsD(CInt(ScoreHelpers.RandomBetween(0, 11)))
                                        ScoreHelpers.CategoryScoreD(1) = ScoreHelpers.CategoryScoreD(1) + 1
                                        categoryDone = True
                                    End If
                                End If
                            Loop

                            ' Rejection sampling with up to 2001 tries. Each try draws a tp entry
                            ' and tests it against exclusions set first by un and then by ug. The
                            ' first entry that passes is written to uk and ends the loop. If every
                            ' try is rejected, uk keeps whatever it held before.
                            For attempt = 0 To 2000
                                ' The range 0 to 16 requires tp to have at least 17 entries.
                                pick = CInt(ScoreHelpers.RandomBetween(0, 16))

                                ' Each un value has its own list of rejected tp entries, checked
                                ' before the ug rules.
                                Select Case RecordStore.un(index)
                                    Case StringDecoder.GetString(1203324287)

                                        Select Case RecordStore.tp(pick)
                                            ' An empty Case rejects the drawn entry, and the loop
                                            ' moves on to the next try.
                                            Case StringDecoder.GetString(1203344390), StringDecoder.GetString(1203344436), StringDecoder.GetString(1203344441)

                                            Case Else

                                                ' The ug rules are the same under every un value.
                                                ' The first label rejects one entry, the second
                                                ' rejects two, the third rejects three, and the
                                                ' fourth rejects its own three. Example: under the
                                                ' second label, an entry equal to either of its two
                                                ' rejected texts is skipped, and any other entry is
                                                ' taken.
                                                Select Case RecordStore.ug(index)
                                                    Case StringDecoder.GetString(1203340776)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340676)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340685)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340690)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846), StringDecoder.GetString(1203344799)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select
                                                End Select
                                        End Select

                                    Case StringDecoder.GetString(1203324172)

                                        ' Under the second un value, one entry is rejected first
                                        ' and then eleven more, before the ug rules apply.
                                        Select Case RecordStore.tp(pick)
                                            Case StringDecoder.GetString(1203344493)

                                            Case Else

                                                Select Case RecordStore.tp(pick)
                                                    Case StringDecoder.GetString(1203344390), StringDecoder.GetString(1203344436), StringDecoder.GetString(1203344441), StringDecoder.GetString(1203344503), StringDecoder.GetString(1203344868), StringDecoder.GetString(1203344879), StringDecoder.GetString(1203344849), StringDecoder.GetString(1203344883), StringDecoder.GetString(1203341555), StringDecoder.GetString(1203344775), StringDecoder.GetString(1203344799)

                                                    Case Else

                                                        Select Case RecordStore.ug(index)
                                                            Case StringDecoder.GetString(1203340776)
                                                                Select Case RecordStore.tp(pick)
                                                                    Case StringDecoder.GetString(1203344849)
                                                                    Case Else
                                                                        RecordStore.uk(index) = RecordStore.tp(pick)
                                                                        Exit For
                                                                End Select

                                                            Case StringDecoder.GetString(1203340676)
                                                                Select Case RecordStore.tp(pick)
                                                                    Case StringDecoder.GetString(1203344849)
                                                                    Case StringDecoder.GetString(1203341555)
                                                                    Case Else
                                                                        RecordStore.uk(index) = RecordStore.tp(pick)
                                                                        Exit For
                                                                End Select

                                                            Case StringDecoder.GetString(1203340685)
                                                                Select Case RecordStore.tp(pick)
                                                                    Case StringDecoder.GetString(1203344849)
                                                                    Case StringDecoder.GetString(1203341555)
                                                                    Case StringDecoder.GetString(1203344846)
                                                                    Case Else
                                                                        RecordStore.uk(index) = RecordStore.tp(pick)
                                                                        Exit For
                                                                End Select

                                                            Case StringDecoder.GetString(1203340690)
                                                                Select Case RecordStore.tp(pick)
                                                                    Case StringDecoder.GetString(1203341555)
                                                                    Case StringDecoder.GetString(1203344846)
                                                                    Case Else
                                                                        RecordStore.uk(index) = RecordStore.tp(pick)
                                                                        Exit For
                                                                End Select
                                                        End Select
                                                End Select
                                        End Select

                                    Case StringDecoder.GetString(1203324177)

                                        ' Under the third un value, the first Case and the list
                                        ' after it reject thirteen entries in total.
                                        Select Case RecordStore.tp(pick)
                                            Case StringDecoder.GetString(1203344493)
                                            Case StringDecoder.GetString(1203344394), StringDecoder.GetString(1203344412), StringDecoder.GetString(1203344846), StringDecoder.GetString(1203344849), StringDecoder.GetString(1203344868), StringDecoder.GetString(1203344879), StringDecoder.GetString(1203344883), StringDecoder.GetString(1203341555), StringDecoder.GetString(1203344503), StringDecoder.GetString(1203344418), StringDecoder.GetString(1203344775), StringDecoder.GetString(1203344799)

                                            Case Else

                                                Select Case RecordStore.ug(index)
                                                    Case StringDecoder.GetString(1203340776)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340676)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340685)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340690)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select
                                                End Select
                                        End Select

                                    Case StringDecoder.GetString(1203288566)
                                        ' The last three un values share the same eleven rejected
                                        ' entries. That list differs from the third value's list:
                                        ' it rejects entries the third allows and allows some the
                                        ' third rejects.
                                        Select Case RecordStore.tp(pick)
                                            Case StringDecoder.GetString(1203344493)
                                            Case StringDecoder.GetString(1203344394), StringDecoder.GetString(1203344412), StringDecoder.GetString(1203344390), StringDecoder.GetString(1203344436), StringDecoder.GetString(1203344441), StringDecoder.GetString(1203344846), StringDecoder.GetString(1203344849), StringDecoder.GetString(1203344778), StringDecoder.GetString(1203344503), StringDecoder.GetString(1203344418)

                                            Case Else

                                                Select Case RecordStore.ug(index)
                                                    Case StringDecoder.GetString(1203340776)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340676)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340685)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340690)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select
                                                End Select
                                        End Select

                                    Case StringDecoder.GetString(1203288528)
                                        Select Case RecordStore.tp(pick)
                                            Case StringDecoder.GetString(1203344493)
                                            Case StringDecoder.GetString(1203344394), StringDecoder.GetString(1203344412), StringDecoder.GetString(1203344390), StringDecoder.GetString(1203344436), StringDecoder.GetString(1203344441), StringDecoder.GetString(1203344846), StringDecoder.GetString(1203344849), StringDecoder.GetString(1203344778), StringDecoder.GetString(1203344503), StringDecoder.GetString(1203344418)

                                            Case Else
                                                Select Case RecordStore.ug(index)
                                                    Case StringDecoder.GetString(1203340776)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340676)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340685)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340690)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select
                                                End Select
                                        End Select

                                    Case StringDecoder.GetString(1203288544)
                                        Select Case RecordStore.tp(pick)
                                            Case StringDecoder.GetString(1203344493)
                                            Case StringDecoder.GetString(1203344394), StringDecoder.GetString(1203344412), StringDecoder.GetString(1203344390), StringDecoder.GetString(1203344436), StringDecoder.GetString(1203344441), StringDecoder.GetString(1203344846), StringDecoder.GetString(1203344849), StringDecoder.GetString(1203344778), StringDecoder.GetString(1203344503), StringDecoder.GetString(1203344418)

                                            Case Else
                                                Select Case RecordStore.ug(index)
                                                    Case StringDecoder.GetString(1203340776)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340676)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340685)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203344849)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select

                                                    Case StringDecoder.GetString(1203340690)
                                                        Select Case RecordStore.tp(pick)
                                                            Case StringDecoder.GetString(1203341555)
                                                            Case StringDecoder.GetString(1203344846)
                                                            Case Else
                                                                RecordStore.uk(index) = RecordStore.tp(pick)
                                                                Exit For
                                                        End Select
                                                End Select
                                        End Select

                                End Select

                            Next

                            ' Resets wl through wo before the optional link, so a record with no
                            ' link ends with False and 0 in all four.
                            RecordStore.wl(index) = False
                            RecordStore.wm(index) = 0
                            RecordStore.wn(index) = False
                            RecordStore.wo(index) = 0

                            ' Sets the four stats according to the ug label, so the label's
                            ' matching stat tends to be highest. Only the four labels the category
                            ' loop can write are tested, so one branch always runs.
                            If RecordStore.ug(index) = StringDecoder.GetString(1203340676) Then

                                ' The upper bound is itself random. Example: an inner draw of 55
                                ' limits vj to between 15 and 55, which pulls values toward the
                                ' low end compared with one flat draw.
                                pick = CInt(ScoreHelpers.RandomBetween(15, CInt(ScoreHelpers.RandomBetween(50, 80))))
                                RecordStore.vj(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(0, 60))
                                RecordStore.vi(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(10, 70))
                                RecordStore.vl(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(0, 50))
                                RecordStore.vk(index) = pick

                            ElseIf RecordStore.ug(index) = StringDecoder.GetString(1203340776) Then

                                ' Under the first label, vi gets the nested high-range draw and
                                ' the other three stay between 5 and 60.
                                pick = CInt(ScoreHelpers.RandomBetween(5, 60))
                                RecordStore.vj(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(15, CInt(ScoreHelpers.RandomBetween(50, 80))))
                                RecordStore.vi(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(5, 60))
                                RecordStore.vl(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(5, 50))
                                RecordStore.vk(index) = pick

                            ElseIf RecordStore.ug(index) = StringDecoder.GetString(1203340690) Then

                                ' Under the fourth label, vj, vi and vl stay between 0 and 15, and
                                ' only vk gets the nested draw starting at 25.
                                pick = CInt(ScoreHelpers.RandomBetween(0, 15))
                                RecordStore.vj(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(0, 15))
                                RecordStore.vi(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(0, 15))
                                RecordStore.vl(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(25, CInt(ScoreHelpers.RandomBetween(50, 100))))
                                RecordStore.vk(index) = pick

                            ElseIf RecordStore.ug(index) = StringDecoder.GetString(1203340685) Then

                                ' Under the third label, vl gets the nested draw and the others
                                ' fall between 10 and 70.
                                pick = CInt(ScoreHelpers.RandomBetween(10, 70))
                                RecordStore.vj(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(10, 65))
                                RecordStore.vi(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(25, CInt(ScoreHelpers.RandomBetween(50, 100))))
                                RecordStore.vl(index) = pick

                                pick = CInt(ScoreHelpers.RandomBetween(10, 60))
                                RecordStore.vk(index) = pick
                            End If

                            ' Even coin: 0 skips the unit link, and 1 tries up to ten draws to
                            ' find one.
                            pick = CInt(ScoreHelpers.RandomBetween(0, 1))
                            If pick = 0 Then
                                RecordStore.uo(index) = False
                                RecordStore.up(index) = String.Empty
                            ElseIf pick = 1 Then

                                ' uo is set True and then cleared straight away, along with up, so
                                ' that uo ends True only when a unit is actually assigned below.
                                RecordStore.uo(index) = True
                                found = False
                                searchCount = 0

                                RecordStore.up(index) = String.Empty
                                RecordStore.uo(index) = False

                                'Now check if a matching unit can be found
                                Dim matched As Boolean = False
                                Dim coin As Integer = 0
                                ' Stops after 10 draws, or as soon as found is set. found is set
                                ' both on a successful link and when a matched unit is full.
                                Do While found = False And searchCount < 10

                                    coin = 0
                                    matched = False

                                    ' When sc is set, unit 0 is a candidate; otherwise draws start
                                    ' at 1. MaxIndex must be valid for both UnitTitles and
                                    ' AccountCodes.
                                    If RecordStore.sc Then
                                        pick = CInt(ScoreHelpers.RandomBetween(0, RecordStore.MaxIndex))
                                    Else
                                        pick = CInt(ScoreHelpers.RandomBetween(1, RecordStore.MaxIndex))
                                    End If

                                    ' A candidate counts only when QueueTables.TitleMatchesItem returns True for
                                    ' that unit's title and this record's item in uk. uk must
                                    ' therefore be set by the item loop above before this point.
                                    matched = QueueTables.TitleMatchesItem(BatchProcessor.UnitTitles(pick), RecordStore.uk(index))

                                    If matched = True Then

                                        ' A matched unit whose CountMatchingSlots for this pick
                                        ' exceeds 7 ends the search with no link, because found is
                                        ' set without assigning up. Example: a count of 8 ends the
                                        ' search, while 7 goes on to assign.
                                        If BatchProcessor.CountMatchingSlots(pick, 1) > 7 Then
                                            found = True
                                        Else

                                            ' Links the record by copying the unit's account code
                                            ' into up and marking uo True.
                                            RecordStore.up(index) = BatchProcessor.AccountCodes(pick)
                                            RecordStore.uo(index) = True

                                            ' A link to unit 0 also sets yf, independent of the
                                            ' threshold test later.
                                            If pick = 0 Then
                                                RecordStore.yf(index) = True
                                            End If

                                            ' pick is reused here, so after this point it no
                                            ' longer holds the unit index. Any new code that needs
                                            ' the unit must read it before this line.
                                            pick = CInt(ScoreHelpers.RandomBetween(1, 5))

                                            ' vx and vy get the same draw from 1 to 5.
                                            RecordStore.vx(index) = pick
                                            RecordStore.vy(index) = pick

                                            ' Copies the four stats into a scratch array so that
                                            ' sorting does not reorder the stored fields.
                                            stats(0) = RecordStore.vi(index)
                                            stats(1) = RecordStore.vj(index)
                                            stats(2) = RecordStore.vl(index)
                                            stats(3) = RecordStore.vk(index)

                                            labels(0) = StringDecoder.GetString(1203340776)
                                            labels(1) = StringDecoder.GetString(1203340676)
                                            labels(2) = StringDecoder.GetString(1203340685)
                                            labels(3) = StringDecoder.GetString(1203340690)

                                            ' Array.Sort reorders stats using the given comparer
                                            ' and moves labels with it, keeping each label beside
                                            ' its stat. The bands below read only stats(0).
                                            Array.Sort(stats, labels, _
                                            New LegacyRecordTables.ReverseCaseInsensitiveComparer)

                                            ' Bands on stats(0) set wl, wm, wn and wo. Nothing is
                                            ' set up to 40. Above that, wm grows with the band, wo
                                            ' starts at 61, and wn can become True only from 96.
                                            ' Example: stats(0) = 73 falls in 61–80, so wm is 2 to
                                            ' 4 and wo is 5 to 10.
                                            If stats(0) >= 0 And stats(0) <= 40 Then
                                                RecordStore.wl(index) = False
                                                RecordStore.wm(index) = 0
                                                RecordStore.wn(index) = False
                                                RecordStore.wo(index) = 0
                                            ElseIf stats(0) >= 41 And stats(0) <= 60 Then

                                                coin = CInt(ScoreHelpers.RandomBetween(1, 2))
                                                If coin = 1 Then
                                                    RecordStore.wl(index) = True
                                                ElseIf coin = 2 Then
                                                    RecordStore.wl(index) = False
                                                End If
                                                RecordStore.wm(index) = CInt(ScoreHelpers.RandomBetween(1, 3))

                                                RecordStore.wn(index) = False
                                                RecordStore.wo(index) = 0
                                            ElseIf stats(0) >= 61 And stats(0) <= 80 Then

                                                coin = CInt(ScoreHelpers.RandomBetween(1, 2))
                                                If coin = 1 Then
                                                    RecordStore.wl(index) = True
                                                ElseIf coin = 2 Then
                                                    RecordStore.wl(index) = False
                                                End If
                                                RecordStore.wm(index) = CInt(ScoreHelpers.RandomBetween(2, 4))
                                                RecordStore.wn(index) = False
                                                RecordStore.wo(index) = CInt(ScoreHelpers.RandomBetween(5, 10))
                                            ElseIf stats(0) >= 81 And stats(0) <= 90 Then
                                                coin = CInt(ScoreHelpers.RandomBetween(1, 2))
                                                If coin = 1 Then
                                                    RecordStore.wl(index) = True
                                                ElseIf coin = 2 Then
                                                    RecordStore.wl(index) = False
                                                End If
                                                RecordStore.wm(index) = CInt(ScoreHelpers.RandomBetween(4, 8))
                                                RecordStore.wn(index) = False
                                                RecordStore.wo(index) = CInt(ScoreHelpers.RandomBetween(10, 20))
                                            ElseIf stats(0) >= 91 And stats(0) <= 95 Then
                                                coin = CInt(ScoreHelpers.RandomBetween(1, 2))
                                                If coin = 1 Then
                                                    RecordStore.wl(index) = True
                                                ElseIf coin = 2 Then
                                                    RecordStore.wl(index) = False
                                                End If
                                                RecordStore.wm(index) = CInt(ScoreHelpers.RandomBetween(6, 10))
                                                RecordStore.wn(index) = False
                                                RecordStore.wo(index) = CInt(ScoreHelpers.RandomBetween(20, 30))
                                            ElseIf stats(0) >= 96 And stats(0) <= 1000 Then
                                                coin = CInt(ScoreHelpers.RandomBetween(1, 2))
                                                If coin = 1 Then
                                                    RecordStore.wl(index) = True
                                                ElseIf coin = 2 Then
                                                    RecordStore.wl(index) = False
                                                End If

                                                RecordStore.wm(index) = CInt(ScoreHelpers.RandomBetween(8, 20))
                                                coin = CInt(ScoreHelpers.RandomBetween(1, 2))
                                                If coin = 1 Then
                                                    RecordStore.wn(index) = True
                                                ElseIf coin = 2 Then
                                                    RecordStore.wn(index) = False
                                                End If
                                                RecordStore.wo(index) = CInt(ScoreHelpers.RandomBetween(30, 50))
                                            End If
                                            ' Setting found ends the search after a successful
                                            ' link, whichever band ran.
                                            found = True

                                        End If
                                    End If
                                    ' Counts every draw, matched or not, so the search ends after
                                    ' ten draws.
                                    searchCount = searchCount + 1
                                Loop

                            End If

                            ' Runs after the stats and the link fields are final for this record.
                            ' Each call passes the record index and a different decoded key, with
                            ' zero in the last four arguments.
                            RecordStore.wc(index) = ComputeTierValue(1, index, StringDecoder.GetString(1203288981), 0, 0, 0, 0)
                            RecordStore.wa(index) = ComputeTierValue(1, index, StringDecoder.GetString(1203288987), 0, 0, 0, 0)
                            RecordStore.wd(index) = ComputeTierValue(1, index, StringDecoder.GetString(1203289001), 0, 0, 0, 0)

                            ' Copies the stats again: the scratch array was sorted only if a link
                            ' was made, and otherwise still holds values from an earlier record.
                            stats(0) = RecordStore.vi(index)
                            stats(1) = RecordStore.vj(index)
                            stats(2) = RecordStore.vl(index)
                            stats(3) = RecordStore.vk(index)

                            labels(0) = StringDecoder.GetString(1203340776)
                            labels(1) = StringDecoder.GetString(1203340676)
                            labels(2) = StringDecoder.GetString(1203340685)
                            labels(3) = StringDecoder.GetString(1203340690)

                            Array.Sort(stats, labels, _
                            New LegacyRecordTables.ReverseCaseInsensitiveComparer)

                            ' we rises with stats(0), from 85 for values up to 20 to at most 95
                            ' for values 91 to 100. Neighbouring bands share end values, for
                            ' example 86, 88 and 92. Example: stats(0) = 85 gives we from 90 to
                            ' 92.
                            If stats(0) >= 0 And stats(0) <= 20 Then
                                RecordStore.we(index) = CInt(ScoreHelpers.RandomBetween(85, 86))
                            ElseIf stats(0) >= 21 And stats(0) <= 40 Then
                                RecordStore.we(index) = CInt(ScoreHelpers.RandomBetween(86, 87))
                            ElseIf stats(0) >= 41 And stats(0) <= 60 Then
                                RecordStore.we(index) = CInt(ScoreHelpers.RandomBetween(87, 88))
                            ElseIf stats(0) >= 61 And stats(0) <= 80 Then
                                RecordStore.we(index) = CInt(ScoreHelpers.RandomBetween(88, 90))
                            ElseIf stats(0) >= 81 And stats(0) <= 90 Then
                                RecordStore.we(index) = CInt(ScoreHelpers.RandomBetween(90, 92))
                            ElseIf stats(0) >= 91 And stats(0) <= 100 Then
                                RecordStore.we(index) = CInt(ScoreHelpers.RandomBetween(92, 95))
                            End If

                            ' Zeroes xa through xe so a new record starts with no values in these
                            ' fields.
                            RecordStore.xa(index) = 0
                            RecordStore.xa(index) = 0
                            RecordStore.xb(index) = 0
                            RecordStore.xc(index) = 0
                            RecordStore.xd(index) = 0
                            RecordStore.xe(index) = 0

                            ' vd starts at 100 for each generated record.
                            RecordStore.vd(index) = 100

                            ' Any one of the four stats at or above the threshold sets yf. This
                            ' code only ever sets yf to True, so a True left by a unit-0 link or
                            ' from earlier data is never cleared.
                            If RecordStore.vi(index) >= threshold Then
                                RecordStore.yf(index) = True
                            End If

                            If RecordStore.vj(index) >= threshold Then
                                RecordStore.yf(index) = True
                            End If

                            If RecordStore.vl(index) >= threshold Then
                                RecordStore.yf(index) = True
                            End If

                            If RecordStore.vk(index) >= threshold Then
                                RecordStore.yf(index) = True
                            End If

                            ' Leaves the scan after one record is built, so the body runs at most
                            ' once per index.
                            Exit For
                        End If
                    Next
                End If
            Next

        Finally
            ' Clears every local, whether the loop finished or an exception is passing through.
            ' RecordStore and the ScoreHelpers counters are not restored.
            pick = 0
            index = 0
            otherIndex = 0
            prevIndex = 0
            attempt = 0
            found = False
            searchCount = 0
            dateDone = False
            dayPart = 0
            monthPart = 0
            yearPart = 0
            dateText = Nothing
            kind = 0
            choice = 0
            categoryDone = False
            stats = Nothing
            labels = Nothing
        End Try

    End Sub

End Module
