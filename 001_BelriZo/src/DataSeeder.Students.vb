' Fills empty student slots in RecordStore in nine groups sized from RecordStore.tb, and links
' each new student to free proctor entries in the same store. For each student, the code takes the
' first slot between RecordCountE and RecordCountF whose zf is empty. It draws a name, rolls one
' of four trait profiles, derives tier values and a band value, then scans proctors 0 to ta to
' claim a lead and helpers. Claimed proctors are marked through ul and receive the student's
' values, while the student's zo to zu become ceiling averages of the claimed proctors' ur to ux.
' Earlier groups get first pick of both slots and proctors.
Imports System.Globalization
Imports System.Threading

Partial Module DataSeeder

    ''' <summary>
    ''' Takes no parameters and returns nothing; every result is a side effect on RecordStore arrays
    ''' or on the calling thread's culture. All nine loops below share one skeleton: claim a free
    ''' slot, roll traits, compute tier values and aau, then claim proctors in a fixed role order
    ''' and average their stats into the slot. The code only takes slots whose zf is still empty and
    ''' proctors whose ul is still False. A second call therefore adds to the data left by the first
    ''' instead of replacing it.
    ''' </summary>
    Public Sub Initialize()
        ' Both the formatting culture and the UI culture of the current thread are replaced by the
        ' culture named by StringDecoder id 1203339487; the True argument lets user overrides
        ' apply. This runs before the Try, so a name that CultureInfo does not recognise throws
        ' CultureNotFoundException before any slot is written. Nothing restores the previous
        ' culture, so the thread keeps this one after the method returns. Inside this method it
        ' governs culture-sensitive conversions such as the CStr on Now2 whose text is stored in
        ' aci.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' LoadUniqueWords runs before any quota is computed or any name is drawn, so whatever it
        ' prepares is in place when the name loops first read ReservedNames and call
        ' IsNotInBlockList. Like the culture change, it sits outside the Try, so an exception here
        ' reaches the caller before this method has written any slot.
        LoadUniqueWords()

        ' studentNo counts students within the current group and proctor indexes the proctor
        ' scans. nameIndex first holds a ReservedNames index; the two-tag groups later reuse it as
        ' a coin flip for zg. proctorMode picks between a group's two claim layouts, and
        ' personalityType picks the trait profile. All of them are method locals, so every call
        ' starts them fresh, and each loop assigns them before reading them.
        Dim studentNo As Integer = 0
        Dim proctor As Integer = 0
        Dim unusedCount As Integer = 0
        Dim nameIndex As Integer = 0
        Dim proctorMode As Integer = 0
        Dim personalityType As Integer = 0
        Dim unusedValue As Integer = 0

        '15% of max. core student count
        Dim quota1 As Integer
        ' Each quota is Math.Ceiling of a percentage of RecordStore.tb. VB's / operator gives a
        ' Double, so the fraction survives until Ceiling rounds it up, and the whole-number result
        ' is then narrowed back to Integer without further change. With tb = 22, 22 * 15 / 100 =
        ' 3.3, which rounds up to 4. Any positive tb gives every group at least one student. A tb
        ' of 0 gives 0 for all nine quotas, so every group loop below runs zero times and nothing
        ' is seeded.
        quota1 = Math.Ceiling((RecordStore.tb * 15) / 100)

        '15% of max. core student count
        Dim quota2 As Integer
        ' quota2 drives the first group loop. That loop is the only one that draws name indices
        ' from 0 to 970 and the only one that clears abc to abf. Its zg tag, the string for id
        ' 1203344868, is also the value its lead searches compare with uk.
        quota2 = Math.Ceiling((RecordStore.tb * 15) / 100)

        '15% of max. core student count
        Dim quota3 As Integer
        ' quota3 drives the fifth loop, which runs after quota1's loop. Its students take the zg
        ' string for id 1203344883. Its four-search lead may carry either that value or the id
        ' 1203344868 value in uk.
        quota3 = Math.Ceiling((RecordStore.tb * 15) / 100)

        '5% of max. core student count
        Dim quota4 As Integer
        ' quota4 drives the second loop. At 5%, tb = 22 gives 1.1, which rounds up to 2, so the
        ' separate rounding weighs most on the small groups when tb is small.
        quota4 = Math.Ceiling((RecordStore.tb * 5) / 100)

        '5% of max. core student count
        Dim quota5 As Integer
        ' quota5 drives the third loop. Its students receive the same zg string as quota4's
        ' students, id 1203344775, while its lead searches compare uk with the string for id
        ' 1203344799.
        quota5 = Math.Ceiling((RecordStore.tb * 5) / 100)

        '15% of max. core student count
        Dim quota6 As Integer
        ' quota6 drives the sixth loop. Its students get one of two zg strings at random, and
        ' every one of its proctor searches also requires ui to equal the string for id
        ' 1203307816.
        quota6 = Math.Ceiling((RecordStore.tb * 15) / 100)

        '10% of max. core student count
        Dim quota7 As Integer
        ' quota7 drives the seventh loop, which mirrors the sixth but filters proctors on ui for
        ' id 1203311156. At 10%, tb = 22 gives 2.2, which rounds up to 3.
        quota7 = Math.Ceiling((RecordStore.tb * 10) / 100)

        '5% of max. core student count
        Dim quota8 As Integer
        ' quota8 drives the eighth loop. Its helper searches look for role id 1203324172 in un
        ' instead of the helper role ids that the first five groups use.
        quota8 = Math.Ceiling((RecordStore.tb * 5) / 100)

        '15% of max. core student count
        Dim quota9 As Integer
        ' quota9 drives the last loop, the only one without a random mode: it always attempts
        ' exactly two proctor claims. The nine percentages add up to 100, but each is rounded up
        ' separately. With tb = 22 the quotas are 4, 4, 4, 2, 2, 4, 3, 2 and 4, for a total of 29.
        ' When the slot range has no empty zf left, a student pass finds no slot and writes
        ' nothing, so any shortfall falls on the groups that run last.
        quota9 = Math.Ceiling((RecordStore.tb * 15) / 100)

        ' leadShare holds the lead proctor's wa share, and the first five groups compute helper
        ' shares from it. It is assigned only when a lead is actually claimed and is never reset
        ' between students or groups. A student whose lead search finds nobody therefore splits
        ' helper shares from the previous student's value. Before any lead is found it is 0, which
        ' gives 100 * 33 / 100 = 33 per helper in the four-search layout and 50 in the
        ' three-search layout.
        Dim leadShare As Integer
        ' studentName persists across all nine loops. Each name loop tests the current value
        ' before drawing, so a student starts from the previous student's name. A new name is
        ' drawn only when that carried value is empty or fails the IsNotInBlockList check.
        Dim studentName As String = String.Empty
        leadShare = 0
        Dim unusedIndex As Integer = 0
        ' Dim x(3) declares indices 0 through 3, one element per trait. Both arrays are reused for
        ' every student, and each student overwrites all four entries before sorting, so nothing
        ' left from the previous student's sort reaches the next one.
        Dim traitScores(3) As Integer
        Dim traitNames(3) As String

        ' The Try has a Finally but no Catch. An exception raised inside the loops, whether from
        ' ReservedNames, RandomBetween, ComputeTierValue or an array index, reaches the caller
        ' after the Finally runs. Every slot and proctor written before the failure stays as
        ' written; nothing is rolled back.
        Try

            ' First group: quota2 students. Each pass places at most one student, because the slot
            ' scan exits as soon as it fills an empty slot. If no slot between RecordCountE and
            ' RecordCountF has an empty zf, the pass ends without writing anything and the next
            ' pass finds the same situation.
            For studentNo = 1 To quota2
                ' The scan restarts at RecordCountE for every student, so slots fill in ascending
                ' index order across all nine groups, and each scan walks past every slot already
                ' filled. Both bounds are inclusive, as with any VB For.
                For slot As Integer = ScoreHelpers.RecordCountE To ScoreHelpers.RecordCountF
                    ' A slot counts as free when its zf equals String.Empty. VB's = operator on
                    ' strings treats Nothing as equal to the empty string, so a zf entry that was
                    ' never assigned is free as well.
                    If RecordStore.zf(slot) = String.Empty Then
                        ' The condition is checked before the first draw. Because Or evaluates
                        ' both sides, IsNotInBlockList is called even when studentName is empty.
                        ' For the very first student the name is empty, so at least one draw
                        ' happens. Later students draw only if the carried-over name now fails the
                        ' check. The loop keeps drawing until it reaches a non-empty name that
                        ' passes.
                        Do While ScoreHelpers.IsNotInBlockList(studentName) = False Or studentName = String.Empty
                            ' This group draws indices with RandomBetween(0, 970), a far wider
                            ' range than the 0 to 100 used by every later group. ReservedNames
                            ' needs entries for every index RandomBetween can return here; an
                            ' index past its end throws, and the Try lets that exception escape.
                            nameIndex = ScoreHelpers.RandomBetween(0, 970)
                            studentName = ReservedNames(nameIndex)
                        Loop

                        ' The slot is claimed by writing the name into zf first, so later scans in
                        ' this group and in every following group see it as taken. The same name
                        ' also goes into um on each proctor this student claims, so the link
                        ' between them is by name rather than by slot index.
                        RecordStore.zf(slot) = studentName
                        RecordStore.ach(slot) = True
                        ' aci stores the text form of RecordStore.Now2, produced by CStr under the
                        ' culture set at the top of the method.
                        RecordStore.aci(slot) = CStr(RecordStore.Now2)
                        ' zg receives the group tag, the string for id 1203344868. The lead
                        ' searches for this group require a proctor whose uk equals the same
                        ' string, which is what ties a student's group to the lead it can receive.
                        RecordStore.zg(slot) = StringDecoder.GetString(1203344868)

                        ' personalityType selects among four trait profiles. The Select Case maps
                        ' three of its seven values (1 to 3) to the first profile, two (4 and 5)
                        ' to the second, and one each to the third (6) and the fourth (7). If
                        ' RandomBetween returns each value from 1 to 7 equally often, the profiles
                        ' are weighted 3:2:1:1.
                        personalityType = ScoreHelpers.RandomBetween(1, 7)

                        ' Each profile sets zk to one of four StringDecoder strings and gives one
                        ' trait a high range starting at 30, with lower caps for the other three.
                        ' For example, values 1 to 3 draw aag from 30 to 100, while aah and aaj
                        ' top out at 80 and aai at 50. The zk set here is provisional, because a
                        ' claimed lead proctor overwrites it with its own ug.
                        Select Case personalityType
                            Case 1, 2, 3
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340776)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 50)
                            Case 4, 5
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340676)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 40)
                            Case 6
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340685)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 35)
                            Case 7
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340690)
                                ' The fourth profile inverts the pattern: aag, aah and aaj stay
                                ' between 5 and 25, while aai takes the 40 to 100 range. Across
                                ' all four profiles every trait bound lies between 5 and 100,
                                ' which keeps the value tested for aau inside the 0 to 100 bands
                                ' below.
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(40, 100)
                        End Select

                        ' The three tier values depend on the traits drawn above, so these calls
                        ' must stay after the Select Case. Each call passes 2, the slot index, a
                        ' different StringDecoder key and the four traits, and the results land in
                        ' aar, aaq and aat. Only aar and aaq are copied later to the claimed
                        ' proctors, into wb and vz respectively.
                        RecordStore.aar(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288981), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aaq(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288987), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aat(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203289001), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))

                        ' Only this first group clears abc, abd, abe and abf. The other eight
                        ' groups leave those four entries with whatever values the slot already
                        ' held.
                        RecordStore.abc(slot) = False
                        RecordStore.abd(slot) = 0
                        RecordStore.abe(slot) = False
                        RecordStore.abf(slot) = 0

                        ' aao and aap start at 0, zi at False and zj empty for every newly seeded
                        ' student in all nine groups.
                        RecordStore.aao(slot) = 0
                        RecordStore.aap(slot) = 0
                        RecordStore.zi(slot) = False
                        RecordStore.zj(slot) = String.Empty

                        ' The four traits are copied into a scratch array so they can be sorted
                        ' without disturbing the slot's own values. The order aag, aah, aaj, aai
                        ' lines up element by element with traitNames below.
                        traitScores(0) = RecordStore.aag(slot)
                        traitScores(1) = RecordStore.aah(slot)
                        traitScores(2) = RecordStore.aaj(slot)
                        traitScores(3) = RecordStore.aai(slot)

                        ' These are the same four StringDecoder strings the profiles write into
                        ' zk, placed in the same order as the scores, so after the sort each name
                        ' still sits beside the score it started next to.
                        traitNames(0) = StringDecoder.GetString(1203340776)
                        traitNames(1) = StringDecoder.GetString(1203340676)
                        traitNames(2) = StringDecoder.GetString(1203340685)
                        traitNames(3) = StringDecoder.GetString(1203340690)

                        ' A new comparer instance is created for every student. It decides the
                        ' order Array.Sort produces, and so which trait lands in element 0 for the
                        ' band test.
                        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                        ' This overload sorts traitScores with the comparer and applies every swap
                        ' to traitNames as well, keeping the pairs aligned. Only traitScores(0) is
                        ' read afterwards, so the comparer's ordering alone decides which of the
                        ' four traits selects the band.
                        Array.Sort(traitScores, traitNames, comparer)

                        ' aau is drawn from a narrow range chosen by traitScores(0). For example,
                        ' 73 falls in 61 to 80, so aau comes from RandomBetween(88, 90), while 95
                        ' falls in 91 to 100 and uses RandomBetween(92, 95). The bands cover every
                        ' integer from 0 to 100 without overlap, so any value within the profile
                        ' bounds selects exactly one branch. And is used instead of AndAlso, so
                        ' both comparisons are evaluated, which changes nothing here.
                        If traitScores(0) >= 0 And traitScores(0) <= 20 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(85, 86)

                        ElseIf traitScores(0) >= 21 And traitScores(0) <= 40 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(86, 87)

                        ElseIf traitScores(0) >= 41 And traitScores(0) <= 60 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(87, 88)

                        ElseIf traitScores(0) >= 61 And traitScores(0) <= 80 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(88, 90)

                        ElseIf traitScores(0) >= 81 And traitScores(0) <= 90 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(90, 92)

                        ElseIf traitScores(0) >= 91 And traitScores(0) <= 100 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(92, 95)

                        End If

                        ' proctorMode picks the claim layout. Value 1 runs four searches, a lead
                        ' and three helpers, and averages over 4. Value 2 runs three searches, a
                        ' lead and two helpers, and averages over 3. Each student rolls
                        ' independently, so students of one group can claim different numbers of
                        ' proctors.
                        proctorMode = ScoreHelpers.RandomBetween(1, 2)

                        ' Four-search layout. The lead search must come first. It sets leadShare,
                        ' which the three helper searches read to split the remaining share, and
                        ' it is the only search that writes zk and zl on the slot.
                        If proctorMode = 1 Then

                            ' Lead search: the first proctor from 0 to ta whose ud is non-empty,
                            ' whose un equals role id 1203324287, whose uq is True, whose ul is
                            ' still False and whose uk equals this group's zg tag. Exit For stops
                            ' at the first match, so lower indices are preferred. If nothing
                            ' matches, the slot keeps its profile zk, zm(slot, 0) is not written,
                            ' and leadShare keeps its earlier value.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344868) Then
                                            ' A claimed lead replaces the profile string in zk
                                            ' with its own ug and sets zl from uh. No helper
                                            ' search touches these two entries.
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            ' Setting ul to True reserves the proctor. Every
                                            ' search in every group skips entries whose ul is
                                            ' True, so within one run a proctor is claimed by at
                                            ' most one student. um records the name of the student
                                            ' who claimed it.
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' The lead's share is drawn with RandomBetween(30,
                                            ' 40), then stored in wa and kept in leadShare for the
                                            ' helper searches that follow.
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wa(proctor) = leadShare
                                            ' Every claimed proctor has wc, wd, vx and vy cleared,
                                            ' uo set to False and up emptied. we receives the
                                            ' student's aau, so the band value drawn above ends up
                                            ' on each proctor this student claims.
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)
                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            ' The claimed proctor's ur to ux are added into the
                                            ' slot's zo to zu, one for one. These sums start from
                                            ' whatever zo to zu already held, since nothing in
                                            ' this method clears them first. They become averages
                                            ' only after all searches for the student finish.
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            ' zm(slot, 0) stores the lead as ud, then the string
                                            ' for id 1203339491, then ue. The second index of zm
                                            ' records which search filled the entry: 0 for the
                                            ' lead and 1 to 3 for the helpers.
                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' First helper: the same free-proctor test as the lead, but matching
                            ' role id 1203288528 in un and with no uk condition, so a helper may
                            ' carry any group's tag.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        ' Each helper gets 33% of what the lead left. With
                                        ' leadShare = 34, (100 - 34) * 33 / 100 = 21.78 before
                                        ' conversion to wa's type. Three helpers then sum to
                                        ' 65.34, so lead and helpers together total 99.34, not
                                        ' exactly 100.
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)
                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Second helper, matching role id 1203288566. It runs whether or not
                            ' the first helper search found anyone, and it fills zm(slot, 2).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288566) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)
                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Third helper, matching role id 1203298334 and filling zm(slot, 3).
                            ' This block writes we before vx and vy, unlike the searches above.
                            ' The order has no effect, because the writes are independent.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203298334) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 3) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' The sums become averages by dividing by a fixed 4, whatever number
                            ' of searches matched, then rounding up. Starting from zo = 0, ur
                            ' values of 60, 70, 80 and 91 give 301 / 4 = 75.25, stored as 76. If
                            ' only three proctors were claimed, say 60, 70 and 80, the result is
                            ' 210 / 4 = 52.5, stored as 53, so an unmatched role counts as zero.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 4)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 4)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 4)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 4)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 4)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 4)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 4)


                        ElseIf proctorMode = 2 Then

                            ' Three-search layout: the same lead search, followed by two helpers
                            ' that each get half of the lead's remainder. The roles are matched in
                            ' the order lead, 1203288528, then 1203288544. The last one differs
                            ' from the four-search layout, which uses 1203288566 and then
                            ' 1203298334.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344868) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' As in the four-search layout, leadShare changes only
                                            ' when a lead is found. This assignment has to stay
                                            ' ahead of the helper searches that read it.
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.wa(proctor) = leadShare
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)

                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        ' Half of the remainder for each helper. With leadShare =
                                        ' 37, (100 - 37) * 50 / 100 = 31.5, and the lead plus both
                                        ' helpers total 37 + 31.5 + 31.5 = 100 before any
                                        ' conversion to wa's type.
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Second helper of the three-search layout, matching role id
                            ' 1203288544 in un and filling zm(slot, 2). This layout never writes
                            ' zm(slot, 3).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288544) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Averages over a fixed 3. A zq sum of 150 gives exactly 50, while 151
                            ' gives 50.33, which rounds up to 51.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 3)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 3)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 3)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 3)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 3)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 3)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 3)

                        End If

                        ' Every seeded student ends with aaa, zy and zz at 100, whichever layout
                        ' ran and whether or not any proctor was found.
                        RecordStore.aaa(slot) = 100
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = 100

                        ' Leaves the slot scan once a slot has been filled, so the outer loop
                        ' moves on to the next student of the group. Without it, one pass would
                        ' write this same student into every empty slot of the range.
                        Exit For
                    End If

                Next
            Next

            ' Second group: quota4 students. The body repeats the first group's steps with three
            ' differences: names come from RandomBetween(0, 100), zg gets the string for id
            ' 1203344775, and abc to abf are not reset.
            For studentNo = 1 To quota4
                For slot As Integer = ScoreHelpers.RecordCountE To ScoreHelpers.RecordCountF
                    If RecordStore.zf(slot) = String.Empty Then
                        Do While ScoreHelpers.IsNotInBlockList(studentName) = False Or studentName = String.Empty
                            ' Indices run from 0 to 100 here and in every later group. studentName
                            ' still holds the last name from the previous group, so the first
                            ' student of this group takes that name unless it fails the
                            ' IsNotInBlockList check.
                            nameIndex = ScoreHelpers.RandomBetween(0, 100)
                            studentName = ReservedNames(nameIndex)
                        Loop

                        RecordStore.zf(slot) = studentName
                        RecordStore.ach(slot) = True
                        RecordStore.aci(slot) = CStr(RecordStore.Now2)
                        ' This tag, the string for id 1203344775, is the value both lead searches
                        ' below compare with uk. Leads for this group therefore come only from
                        ' proctors whose uk equals that string.
                        RecordStore.zg(slot) = StringDecoder.GetString(1203344775)

                        ' Each student of this group rolls its own profile. The weights and ranges
                        ' match the first group exactly, so the groups differ only in their tags
                        ' and proctor rules, not in trait distribution.
                        personalityType = ScoreHelpers.RandomBetween(1, 7)

                        Select Case personalityType
                            Case 1, 2, 3
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340776)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 50)
                            Case 4, 5
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340676)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 40)
                            Case 6
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340685)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 35)
                            Case 7
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340690)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(40, 100)
                        End Select

                        ' These calls follow the profile draw because ComputeTierValue takes the
                        ' four traits as arguments. aar and aaq are later copied into wb and vz on
                        ' every proctor this student claims.
                        RecordStore.aar(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288981), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aaq(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288987), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aat(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203289001), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))

                        ' Unlike the first group, this block leaves abc, abd, abe and abf
                        ' untouched; it resets only aao, aap, zi and zj.
                        RecordStore.aao(slot) = 0
                        RecordStore.aap(slot) = 0
                        RecordStore.zi(slot) = False
                        RecordStore.zj(slot) = String.Empty

                        traitScores(0) = RecordStore.aag(slot)
                        traitScores(1) = RecordStore.aah(slot)
                        traitScores(2) = RecordStore.aaj(slot)
                        traitScores(3) = RecordStore.aai(slot)

                        traitNames(0) = StringDecoder.GetString(1203340776)
                        traitNames(1) = StringDecoder.GetString(1203340676)
                        traitNames(2) = StringDecoder.GetString(1203340685)
                        traitNames(3) = StringDecoder.GetString(1203340690)

                        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                        ' traitScores and traitNames are sorted as pairs, and traitScores(0)
                        ' afterwards chooses the band. For traits 45, 20, 18 and 12, element 0
                        ' holds whichever value the comparer ranks first. If that is 45, the band
                        ' is 41 to 60 and aau comes from RandomBetween(87, 88); if it were 12, the
                        ' band would be 0 to 20 with RandomBetween(85, 86).
                        Array.Sort(traitScores, traitNames, comparer)

                        If traitScores(0) >= 0 And traitScores(0) <= 20 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(85, 86)

                        ElseIf traitScores(0) >= 21 And traitScores(0) <= 40 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(86, 87)

                        ElseIf traitScores(0) >= 41 And traitScores(0) <= 60 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(87, 88)

                        ElseIf traitScores(0) >= 61 And traitScores(0) <= 80 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(88, 90)

                        ElseIf traitScores(0) >= 81 And traitScores(0) <= 90 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(90, 92)

                        ElseIf traitScores(0) >= 91 And traitScores(0) <= 100 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(92, 95)

                        End If

                        ' The mode is rolled per student, so in this group too some students try
                        ' for four proctors and others for three, depending only on this draw.
                        proctorMode = ScoreHelpers.RandomBetween(1, 2)

                        If proctorMode = 1 Then

                            ' Lead search for the four-search layout, limited to proctors whose uk
                            ' equals this group's tag. Earlier groups may already have claimed
                            ' proctors and set their ul to True, so this group sees only the
                            ' entries left over.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344775) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' A fresh leadShare is drawn for each claimed lead.
                                            ' With 31, the lead keeps 31 and each helper below
                                            ' gets 69 * 33 / 100 = 22.77.
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wa(proctor) = leadShare
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)
                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Helper search for role 1203288528. It does not check uk, so any free
                            ' proctor with that role qualifies, whatever group tag it carries.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)
                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Helper search for role 1203288566. The claimed proctor's ur to ux
                            ' are added to zo to zu alongside the lead's.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288566) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)
                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Last helper of this layout, role 1203298334, filling zm(slot, 3).
                            ' The one free-proctor test covers ud, un, uq and ul in that order.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203298334) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 3) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Ceiling average over 4. Starting from zero, zr contributions of 55,
                            ' 62, 70 and 48 total 235, and 235 / 4 = 58.75, stored as 59.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 4)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 4)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 4)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 4)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 4)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 4)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 4)


                        ElseIf proctorMode = 2 Then

                            ' Three-search layout for this group: a lead with the same uk
                            ' condition, then helper roles 1203288528 and 1203288544.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344775) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' leadShare is set here only when this lead is found.
                                            ' If it is not found, the 50% helper shares below use
                                            ' the most recent earlier value.
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.wa(proctor) = leadShare
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)

                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        ' Each of the two helpers gets half of what the lead left.
                                        ' A leadShare of 40 leaves 60, so each helper's wa is 30.
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Second helper, role 1203288544, written to zm(slot, 2). No fourth
                            ' search exists in this layout.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288544) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Averaged over a fixed 3 and rounded up. A missing claim still counts
                            ' in the divisor, so zs contributions of 80 and 90 from two claimed
                            ' proctors give 170 / 3 = 56.67, stored as 57.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 3)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 3)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 3)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 3)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 3)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 3)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 3)

                        End If

                        ' Closing values written for every student of this group, as in all
                        ' others.
                        RecordStore.aaa(slot) = 100
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = 100

                        ' Ends the slot scan for this student; the outer loop advances to the next
                        ' quota4 student.
                        Exit For
                    End If

                Next
            Next

            ' Third group: quota5 students. They store the same zg string as the second group, id
            ' 1203344775, while both of this group's lead searches require uk to equal the string
            ' for id 1203344799.
            For studentNo = 1 To quota5
                For slot As Integer = ScoreHelpers.RecordCountE To ScoreHelpers.RecordCountF
                    If RecordStore.zf(slot) = String.Empty Then
                        Do While ScoreHelpers.IsNotInBlockList(studentName) = False Or studentName = String.Empty
                            ' The name draw here starts from whatever name the last quota4 student
                            ' received, with the same 0 to 100 range.
                            nameIndex = ScoreHelpers.RandomBetween(0, 100)
                            studentName = ReservedNames(nameIndex)
                        Loop

                        RecordStore.zf(slot) = studentName
                        RecordStore.ach(slot) = True
                        RecordStore.aci(slot) = CStr(RecordStore.Now2)
                        ' zg gets the string for id 1203344775, the same value written by the
                        ' second group.
                        RecordStore.zg(slot) = StringDecoder.GetString(1203344775)

                        personalityType = ScoreHelpers.RandomBetween(1, 7)

                        Select Case personalityType
                            Case 1, 2, 3
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340776)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 50)
                            Case 4, 5
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340676)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 40)
                            Case 6
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340685)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 35)
                            Case 7
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340690)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(40, 100)
                        End Select

                        ' aar, aaq and aat are recomputed for this student from its own four
                        ' traits; nothing from the previous slot is reused.
                        RecordStore.aar(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288981), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aaq(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288987), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aat(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203289001), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))

                        RecordStore.aao(slot) = 0
                        RecordStore.aap(slot) = 0
                        RecordStore.zi(slot) = False
                        RecordStore.zj(slot) = String.Empty

                        traitScores(0) = RecordStore.aag(slot)
                        traitScores(1) = RecordStore.aah(slot)
                        traitScores(2) = RecordStore.aaj(slot)
                        traitScores(3) = RecordStore.aai(slot)

                        traitNames(0) = StringDecoder.GetString(1203340776)
                        traitNames(1) = StringDecoder.GetString(1203340676)
                        traitNames(2) = StringDecoder.GetString(1203340685)
                        traitNames(3) = StringDecoder.GetString(1203340690)

                        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                        ' Band selection works exactly as in earlier groups; for instance, a
                        ' leading trait of 88 falls in 81 to 90 and draws aau from
                        ' RandomBetween(90, 92).
                        Array.Sort(traitScores, traitNames, comparer)

                        If traitScores(0) >= 0 And traitScores(0) <= 20 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(85, 86)

                        ElseIf traitScores(0) >= 21 And traitScores(0) <= 40 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(86, 87)

                        ElseIf traitScores(0) >= 41 And traitScores(0) <= 60 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(87, 88)

                        ElseIf traitScores(0) >= 61 And traitScores(0) <= 80 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(88, 90)

                        ElseIf traitScores(0) >= 81 And traitScores(0) <= 90 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(90, 92)

                        ElseIf traitScores(0) >= 91 And traitScores(0) <= 100 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(92, 95)

                        End If

                        proctorMode = ScoreHelpers.RandomBetween(1, 2)

                        If proctorMode = 1 Then

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        ' The lead condition compares uk with the string for id
                                        ' 1203344799. No other group compares with this id, so a
                                        ' proctor carrying that uk can be claimed as a lead only
                                        ' here, and only while its ul is still False.
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344799) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' leadShare is redrawn only for a claimed lead; the
                                            ' three 33% helper shares below depend on it.
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wa(proctor) = leadShare
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)
                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        ' The helper share is computed from leadShare. If the lead
                                        ' search above found nobody, leadShare still holds the
                                        ' value from whichever student last claimed a lead,
                                        ' possibly in an earlier group.
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)
                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288566) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)
                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Third helper, role 1203298334, filling zm(slot, 3) and adding its ur
                            ' to ux into the running sums.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203298334) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 3) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Ceiling average over 4 for the four-search layout. Starting from
                            ' zero, a zs total of 203 becomes 50.75, stored as 51.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 4)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 4)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 4)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 4)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 4)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 4)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 4)


                        ElseIf proctorMode = 2 Then

                            ' Three-search layout: a lead with the id 1203344799 uk condition,
                            ' then helper roles 1203288528 and 1203288544.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344799) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.wa(proctor) = leadShare
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)

                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        ' With leadShare = 30, each of the two helpers gets wa =
                                        ' 70 * 50 / 100 = 35, so the three shares total 100.
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288544) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Average over 3, rounded up. A zt sum of 200 gives 66.67, stored as
                            ' 67.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 3)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 3)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 3)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 3)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 3)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 3)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 3)

                        End If

                        ' Closing values for the third group's students.
                        RecordStore.aaa(slot) = 100
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = 100

                        Exit For
                    End If
                Next
            Next

            ' Fourth group: quota1 students, tagged with the string for id 1203344879 in zg. Both
            ' lead searches match uk against that same string.
            For studentNo = 1 To quota1
                For slot As Integer = ScoreHelpers.RecordCountE To ScoreHelpers.RecordCountF
                    If RecordStore.zf(slot) = String.Empty Then
                        Do While ScoreHelpers.IsNotInBlockList(studentName) = False Or studentName = String.Empty
                            ' Name draw with indices 0 to 100, starting from the name carried over
                            ' from the last quota5 student.
                            nameIndex = ScoreHelpers.RandomBetween(0, 100)
                            studentName = ReservedNames(nameIndex)
                        Loop

                        RecordStore.zf(slot) = studentName
                        RecordStore.ach(slot) = True
                        RecordStore.aci(slot) = CStr(RecordStore.Now2)
                        ' zg tag for this group, which the lead searches in both layouts read back
                        ' through uk.
                        RecordStore.zg(slot) = StringDecoder.GetString(1203344879)

                        personalityType = ScoreHelpers.RandomBetween(1, 7)

                        Select Case personalityType
                            Case 1, 2, 3
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340776)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 50)
                            Case 4, 5
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340676)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 40)
                            Case 6
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340685)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 35)
                            Case 7
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340690)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(40, 100)
                        End Select

                        ' Tier values for the new student, computed from the traits just drawn and
                        ' later copied onto claimed proctors.
                        RecordStore.aar(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288981), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aaq(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288987), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aat(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203289001), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))

                        RecordStore.aao(slot) = 0
                        RecordStore.aap(slot) = 0
                        RecordStore.zi(slot) = False
                        RecordStore.zj(slot) = String.Empty

                        traitScores(0) = RecordStore.aag(slot)
                        traitScores(1) = RecordStore.aah(slot)
                        traitScores(2) = RecordStore.aaj(slot)
                        traitScores(3) = RecordStore.aai(slot)

                        traitNames(0) = StringDecoder.GetString(1203340776)
                        traitNames(1) = StringDecoder.GetString(1203340676)
                        traitNames(2) = StringDecoder.GetString(1203340685)
                        traitNames(3) = StringDecoder.GetString(1203340690)

                        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                        ' The paired sort decides which trait feeds the band test. For example, a
                        ' leading trait of 50 selects 41 to 60 and RandomBetween(87, 88).
                        Array.Sort(traitScores, traitNames, comparer)

                        If traitScores(0) >= 0 And traitScores(0) <= 20 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(85, 86)

                        ElseIf traitScores(0) >= 21 And traitScores(0) <= 40 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(86, 87)

                        ElseIf traitScores(0) >= 41 And traitScores(0) <= 60 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(87, 88)

                        ElseIf traitScores(0) >= 61 And traitScores(0) <= 80 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(88, 90)

                        ElseIf traitScores(0) >= 81 And traitScores(0) <= 90 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(90, 92)

                        ElseIf traitScores(0) >= 91 And traitScores(0) <= 100 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(92, 95)

                        End If

                        ' Per-student mode roll for the fourth group.
                        proctorMode = ScoreHelpers.RandomBetween(1, 2)

                        If proctorMode = 1 Then

                            ' Lead search for the four-search layout. Compared with the first
                            ' group's lead search, only the uk id differs: here it is 1203344879.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344879) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' The lead's share. In this block wa is written before
                                            ' vz, which is only a matter of statement order.
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.wa(proctor) = leadShare
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)

                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)

                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        ' Helper share from this student's leadShare. With 39,
                                        ' each of the three helpers gets 61 * 33 / 100 = 20.13.
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288566) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Third helper, role 1203298334, filling zm(slot, 3).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203298334) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 3) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Ceiling average over 4. Starting from zero, a zp total of 322 gives
                            ' 80.5, stored as 81.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 4)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 4)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 4)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 4)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 4)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 4)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 4)


                        ElseIf proctorMode = 2 Then

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        ' Three-search lead, with the same uk id 1203344879 as the
                                        ' four-search layout.
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344879) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.wa(proctor) = leadShare
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)

                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        ' Each helper's share is half of the lead's remainder.
                                        ' With leadShare 35, each gets 32.5 before conversion.
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288544) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Average over a fixed 3. A zu total of 241 gives 80.33, stored as 81.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 3)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 3)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 3)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 3)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 3)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 3)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 3)

                        End If

                        ' Closing values for the fourth group's students.
                        RecordStore.aaa(slot) = 100
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = 100

                        Exit For
                    End If
                Next
            Next

            ' Fifth group: quota3 students, tagged with the string for id 1203344883. Its two
            ' layouts use different lead conditions, described at each lead search.
            For studentNo = 1 To quota3
                For slot As Integer = ScoreHelpers.RecordCountE To ScoreHelpers.RecordCountF
                    If RecordStore.zf(slot) = String.Empty Then
                        Do While ScoreHelpers.IsNotInBlockList(studentName) = False Or studentName = String.Empty
                            ' Name draw with indices 0 to 100, starting from the name carried over
                            ' from the last quota1 student.
                            nameIndex = ScoreHelpers.RandomBetween(0, 100)
                            studentName = ReservedNames(nameIndex)
                        Loop

                        RecordStore.zf(slot) = studentName
                        RecordStore.ach(slot) = True
                        RecordStore.aci(slot) = CStr(RecordStore.Now2)
                        ' zg tag for the fifth group. The four-search lead accepts this value or
                        ' the first group's tag, while the three-search lead accepts a different
                        ' id.
                        RecordStore.zg(slot) = StringDecoder.GetString(1203344883)

                        personalityType = ScoreHelpers.RandomBetween(1, 7)

                        Select Case personalityType
                            Case 1, 2, 3
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340776)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 50)
                            Case 4, 5
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340676)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 40)
                            Case 6
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340685)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 35)
                            Case 7
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340690)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(40, 100)
                        End Select

                        RecordStore.aar(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288981), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aaq(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288987), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aat(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203289001), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))

                        RecordStore.aao(slot) = 0
                        RecordStore.aap(slot) = 0
                        RecordStore.zi(slot) = False
                        RecordStore.zj(slot) = String.Empty

                        traitScores(0) = RecordStore.aag(slot)
                        traitScores(1) = RecordStore.aah(slot)
                        traitScores(2) = RecordStore.aaj(slot)
                        traitScores(3) = RecordStore.aai(slot)

                        traitNames(0) = StringDecoder.GetString(1203340776)
                        traitNames(1) = StringDecoder.GetString(1203340676)
                        traitNames(2) = StringDecoder.GetString(1203340685)
                        traitNames(3) = StringDecoder.GetString(1203340690)

                        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                        ' The paired sort and band test follow the same rules as earlier groups. A
                        ' leading trait of 30 selects 21 to 40 and RandomBetween(86, 87).
                        Array.Sort(traitScores, traitNames, comparer)

                        If traitScores(0) >= 0 And traitScores(0) <= 20 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(85, 86)

                        ElseIf traitScores(0) >= 21 And traitScores(0) <= 40 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(86, 87)

                        ElseIf traitScores(0) >= 41 And traitScores(0) <= 60 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(87, 88)

                        ElseIf traitScores(0) >= 61 And traitScores(0) <= 80 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(88, 90)

                        ElseIf traitScores(0) >= 81 And traitScores(0) <= 90 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(90, 92)

                        ElseIf traitScores(0) >= 91 And traitScores(0) <= 100 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(92, 95)

                        End If

                        ' Per-student mode roll for the fifth group.
                        proctorMode = ScoreHelpers.RandomBetween(1, 2)

                        If proctorMode = 1 Then

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        ' In the four-search layout, the lead may carry either of
                                        ' two uk values: id 1203344883 or id 1203344868. Or
                                        ' evaluates both comparisons, and the first proctor in
                                        ' index order that satisfies either one is claimed.
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344883) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344868) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' leadShare is drawn here only when the two-value lead
                                            ' condition above matched.
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.wa(proctor) = leadShare
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)

                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        ' Each of the three helpers gets 33% of the remainder.
                                        ' With leadShare 32, that is 68 * 33 / 100 = 22.44.
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288566) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Third helper, role 1203298334, filling zm(slot, 3).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203298334) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 33 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty

                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 3) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Ceiling average over 4 for the fifth group's four-search layout.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 4)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 4)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 4)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 4)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 4)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 4)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 4)


                        ElseIf proctorMode = 2 Then

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        ' In the three-search layout, the lead condition uses a
                                        ' single uk value, id 1203344879, the same id the fourth
                                        ' group writes into zg, rather than the pair checked in
                                        ' the four-search layout above.
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344879) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            leadShare = ScoreHelpers.RandomBetween(30, 40)
                                            RecordStore.wa(proctor) = leadShare
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)

                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288528) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        ' Half of the remainder for each helper. With leadShare
                                        ' 33, each gets 33.5 before conversion.
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203288544) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        RecordStore.ul(proctor) = True
                                        RecordStore.um(proctor) = studentName
                                        RecordStore.wb(proctor) = RecordStore.aar(slot)
                                        RecordStore.wa(proctor) = (100 - leadShare) * 50 / 100
                                        RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                        RecordStore.wc(proctor) = 0
                                        RecordStore.wd(proctor) = 0

                                        RecordStore.we(proctor) = RecordStore.aau(slot)

                                        RecordStore.vx(proctor) = 0
                                        RecordStore.vy(proctor) = 0

                                        RecordStore.uo(proctor) = False
                                        RecordStore.up(proctor) = String.Empty
                                        RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                        RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                        RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                        RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                        RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                        RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                        RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                        RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                        Exit For
                                    End If
                                End If
                            Next

                            ' Average over 3, rounded up. A zr total of 99 gives exactly 33.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 3)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 3)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 3)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 3)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 3)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 3)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 3)

                        End If

                        ' Closing values for the fifth group's students.
                        RecordStore.aaa(slot) = 100
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = 100

                        Exit For
                    End If
                Next
            Next

            ' Sixth group: quota6 students. zg is chosen at random between two strings, and every
            ' proctor search adds a ui condition and uses the same role id. Shares are fixed
            ' numbers instead of being derived from leadShare.
            For studentNo = 1 To quota6
                For slot As Integer = ScoreHelpers.RecordCountE To ScoreHelpers.RecordCountF
                    If RecordStore.zf(slot) = String.Empty Then
                        Do While ScoreHelpers.IsNotInBlockList(studentName) = False Or studentName = String.Empty
                            ' Name draw with indices 0 to 100, starting from the name carried over
                            ' from the last quota3 student.
                            nameIndex = ScoreHelpers.RandomBetween(0, 100)
                            studentName = ReservedNames(nameIndex)
                        Loop

                        RecordStore.zf(slot) = studentName
                        RecordStore.ach(slot) = True
                        RecordStore.aci(slot) = CStr(RecordStore.Now2)
                        ' nameIndex is reused as a coin flip between the two zg strings. The name
                        ' has already been copied into zf, so overwriting nameIndex does not
                        ' affect it.
                        nameIndex = ScoreHelpers.RandomBetween(1, 2)

                        If nameIndex = 1 Then ' ( GT branch takes either H1 or H2 )
                            RecordStore.zg(slot) = StringDecoder.GetString(1203344503)
                        ElseIf nameIndex = 2 Then
                            RecordStore.zg(slot) = StringDecoder.GetString(1203344493)
                        End If

                        personalityType = ScoreHelpers.RandomBetween(1, 7)

                        Select Case personalityType
                            Case 1, 2, 3
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340776)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 50)
                            Case 4, 5
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340676)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 40)
                            Case 6
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340685)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 35)
                            Case 7
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340690)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(40, 100)
                        End Select

                        RecordStore.aar(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288981), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aaq(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288987), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        ' Tier values for this student. They must follow the profile draw, as in
                        ' every group.
                        RecordStore.aat(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203289001), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))

                        RecordStore.aao(slot) = 0
                        RecordStore.aap(slot) = 0
                        RecordStore.zi(slot) = False
                        RecordStore.zj(slot) = String.Empty

                        traitScores(0) = RecordStore.aag(slot)
                        traitScores(1) = RecordStore.aah(slot)
                        traitScores(2) = RecordStore.aaj(slot)
                        traitScores(3) = RecordStore.aai(slot)

                        traitNames(0) = StringDecoder.GetString(1203340776)
                        traitNames(1) = StringDecoder.GetString(1203340676)
                        traitNames(2) = StringDecoder.GetString(1203340685)
                        traitNames(3) = StringDecoder.GetString(1203340690)

                        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                        ' Paired sort and band test. A leading trait of 85 falls in 81 to 90 and
                        ' gives RandomBetween(90, 92).
                        Array.Sort(traitScores, traitNames, comparer)

                        If traitScores(0) >= 0 And traitScores(0) <= 20 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(85, 86)

                        ElseIf traitScores(0) >= 21 And traitScores(0) <= 40 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(86, 87)

                        ElseIf traitScores(0) >= 41 And traitScores(0) <= 60 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(87, 88)

                        ElseIf traitScores(0) >= 61 And traitScores(0) <= 80 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(88, 90)

                        ElseIf traitScores(0) >= 81 And traitScores(0) <= 90 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(90, 92)

                        ElseIf traitScores(0) >= 91 And traitScores(0) <= 100 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(92, 95)

                        End If

                        ' Per-student mode roll: four identical searches with a share of 25 each,
                        ' or three with 33 each and a boost afterwards.
                        proctorMode = ScoreHelpers.RandomBetween(1, 2)

                        If proctorMode = 1 Then

                            For proctor = 0 To RecordStore.ta
                                ' All four searches in this layout share one test: role id
                                ' 1203324287 in un, id 1203307816 in ui, uq True, ul False, and uk
                                ' equal to either of the two tags. Because each claim sets ul to
                                ' True, the four searches pick up the first four distinct matching
                                ' proctors in index order.
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203307816) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            ' Only this first search writes zk and zl, so the
                                            ' student takes its ug and uh from the lowest-index
                                            ' match.
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' Fixed share of 25 for each of the four claims,
                                            ' totalling exactly 100. leadShare is neither read nor
                                            ' written in this group.
                                            RecordStore.wa(proctor) = 25
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)

                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Second claim under the identical condition. It finds the next
                            ' matching proctor after the one just marked, and fills zm(slot, 1).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203307816) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 25
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Third claim, same condition again, filling zm(slot, 2).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203307816) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 25
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next


                            ' Fourth claim under the same condition, filling zm(slot, 3). If fewer
                            ' than four proctors match, the later searches simply claim nothing.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203307816) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 25
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 3) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Plain ceiling average over 4 with no adjustment, unlike the
                            ' three-search averaging below.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 4)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 4)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 4)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 4)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 4)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 4)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 4)

                        ElseIf proctorMode = 2 Then

                            ' Three-search layout: the same combined test on un, ui, uq, ul and
                            ' uk, applied three times.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203307816) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' Fixed 33 per claim, so three claims total 99.
                                            RecordStore.wa(proctor) = 33
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)

                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Second claim of the three-search layout, filling zm(slot, 1).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203307816) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 33
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Third claim of the three-search layout, filling zm(slot, 2).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203307816) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 33
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' This three-search averaging adds two boosts. zp and zu each rise by
                            ' a quarter of their averaged value and are then capped at 100. A zp
                            ' sum of 219 gives 73, then 73 + 73 * 25 / 100 = 91.25 before
                            ' narrowing to zp's type. A sum of 270 gives 90, then 112.5, which the
                            ' cap reduces to 100.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 3)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 3)
                            ' The boost is computed after the ceiling average and is not itself
                            ' passed through Ceiling.
                            RecordStore.zp(slot) = RecordStore.zp(slot) + ((RecordStore.zp(slot) * 25) / 100)
                            If RecordStore.zp(slot) > 100 Then
                                RecordStore.zp(slot) = 100
                            End If
                            ' zq, zr, zs and zt are averaged without any boost.
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 3)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 3)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 3)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 3)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 3)
                            ' The same quarter boost and cap of 100 are applied to zu after its
                            ' ceiling average.
                            RecordStore.zu(slot) = RecordStore.zu(slot) + ((RecordStore.zu(slot) * 25) / 100)
                            If RecordStore.zu(slot) > 100 Then
                                RecordStore.zu(slot) = 100
                            End If
                        End If

                        ' Closing values for the sixth group's students.
                        RecordStore.aaa(slot) = 100
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = 100

                        Exit For
                    End If
                Next
            Next

            ' Seventh group: quota7 students. Identical to the sixth group, except that every
            ' proctor search requires ui to equal the string for id 1203311156.
            For studentNo = 1 To quota7
                For slot As Integer = ScoreHelpers.RecordCountE To ScoreHelpers.RecordCountF
                    If RecordStore.zf(slot) = String.Empty Then
                        Do While ScoreHelpers.IsNotInBlockList(studentName) = False Or studentName = String.Empty
                            ' Name draw with indices 0 to 100, starting from the name carried over
                            ' from the last quota6 student.
                            nameIndex = ScoreHelpers.RandomBetween(0, 100)
                            studentName = ReservedNames(nameIndex)
                        Loop

                        RecordStore.zf(slot) = studentName
                        RecordStore.ach(slot) = True
                        RecordStore.aci(slot) = CStr(RecordStore.Now2)
                        ' Coin flip between the same two zg strings the sixth group uses.
                        nameIndex = ScoreHelpers.RandomBetween(1, 2)

                        If nameIndex = 1 Then ' ( GT branch takes either H1 or H2 )
                            RecordStore.zg(slot) = StringDecoder.GetString(1203344503)
                        ElseIf nameIndex = 2 Then
                            RecordStore.zg(slot) = StringDecoder.GetString(1203344493)
                        End If

                        personalityType = ScoreHelpers.RandomBetween(1, 7)

                        Select Case personalityType
                            Case 1, 2, 3
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340776)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 50)
                            Case 4, 5
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340676)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 40)
                            Case 6
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340685)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 35)
                            Case 7
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340690)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(40, 100)
                        End Select

                        RecordStore.aar(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288981), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aaq(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288987), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        ' Tier values for this student, computed before any proctor claim reads
                        ' them.
                        RecordStore.aat(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203289001), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))

                        RecordStore.aao(slot) = 0
                        RecordStore.aap(slot) = 0
                        RecordStore.zi(slot) = False
                        RecordStore.zj(slot) = String.Empty

                        traitScores(0) = RecordStore.aag(slot)
                        traitScores(1) = RecordStore.aah(slot)
                        traitScores(2) = RecordStore.aaj(slot)
                        traitScores(3) = RecordStore.aai(slot)

                        traitNames(0) = StringDecoder.GetString(1203340776)
                        traitNames(1) = StringDecoder.GetString(1203340676)
                        traitNames(2) = StringDecoder.GetString(1203340685)
                        traitNames(3) = StringDecoder.GetString(1203340690)

                        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                        ' Paired sort and band test. A leading trait of 60 selects 41 to 60 and
                        ' RandomBetween(87, 88).
                        Array.Sort(traitScores, traitNames, comparer)

                        If traitScores(0) >= 0 And traitScores(0) <= 20 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(85, 86)

                        ElseIf traitScores(0) >= 21 And traitScores(0) <= 40 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(86, 87)

                        ElseIf traitScores(0) >= 41 And traitScores(0) <= 60 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(87, 88)

                        ElseIf traitScores(0) >= 61 And traitScores(0) <= 80 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(88, 90)

                        ElseIf traitScores(0) >= 81 And traitScores(0) <= 90 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(90, 92)

                        ElseIf traitScores(0) >= 91 And traitScores(0) <= 100 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(92, 95)

                        End If

                        ' Per-student mode roll for the seventh group.
                        proctorMode = ScoreHelpers.RandomBetween(1, 2)

                        If proctorMode = 1 Then

                            For proctor = 0 To RecordStore.ta
                                ' Four-search layout: each search needs role id 1203324287, ui
                                ' equal to id 1203311156, uq True, ul False, and uk equal to
                                ' either of the two sixth-group tags.
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203311156) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' Fixed share of 25 per claim, totalling 100.
                                            RecordStore.wa(proctor) = 25
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)

                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Second claim, same condition, the next free match after the first.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203311156) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 25
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Third claim, same condition, filling zm(slot, 2).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203311156) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 25
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next


                            ' Fourth claim, same condition, filling zm(slot, 3).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203311156) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 25
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 3) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Ceiling average over 4. Starting from zero, a zt total of 150 gives
                            ' 37.5, stored as 38.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 4)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 4)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 4)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 4)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 4)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 4)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 4)

                        ElseIf proctorMode = 2 Then

                            ' Three-search layout for the seventh group, with the same combined ui
                            ' and uk test.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203311156) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' Fixed 33 per claim, totalling 99.
                                            RecordStore.wa(proctor) = 33
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)

                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203311156) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 33
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) And RecordStore.ui(proctor) = StringDecoder.GetString(1203311156) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344493) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344503) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 33
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 2) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Averages over 3, then boosts zp and caps it at 100. A zp sum of 240
                            ' gives 80, and 80 + 20 = 100, which the cap leaves unchanged because
                            ' it is not above 100.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 3)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 3)
                            RecordStore.zp(slot) = RecordStore.zp(slot) + ((RecordStore.zp(slot) * 25) / 100)
                            If RecordStore.zp(slot) > 100 Then
                                RecordStore.zp(slot) = 100
                            End If
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 3)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 3)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 3)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 3)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 3)
                            ' zu receives the same quarter boost. An average of 60 becomes 75,
                            ' well under the cap.
                            RecordStore.zu(slot) = RecordStore.zu(slot) + ((RecordStore.zu(slot) * 25) / 100)
                            If RecordStore.zu(slot) > 100 Then
                                RecordStore.zu(slot) = 100
                            End If
                        End If

                        ' Closing values for the seventh group's students.
                        RecordStore.aaa(slot) = 100
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = 100

                        Exit For
                    End If
                Next
            Next

            ' Eighth group: quota8 students, tagged with the string for id 1203344394. Its layouts
            ' are smaller than the others: three searches averaged over 3 in mode 1 and two
            ' searches averaged over 2 in mode 2, all with fixed shares.
            For studentNo = 1 To quota8
                For slot As Integer = ScoreHelpers.RecordCountE To ScoreHelpers.RecordCountF
                    If RecordStore.zf(slot) = String.Empty Then
                        Do While ScoreHelpers.IsNotInBlockList(studentName) = False Or studentName = String.Empty
                            ' Name draw with indices 0 to 100, starting from the name carried over
                            ' from the last quota7 student.
                            nameIndex = ScoreHelpers.RandomBetween(0, 100)
                            studentName = ReservedNames(nameIndex)
                        Loop

                        RecordStore.zf(slot) = studentName
                        RecordStore.ach(slot) = True
                        RecordStore.aci(slot) = CStr(RecordStore.Now2)
                        ' zg tag for the eighth group. Every search below accepts this value or
                        ' the id 1203344412 value in uk.
                        RecordStore.zg(slot) = StringDecoder.GetString(1203344394)

                        personalityType = ScoreHelpers.RandomBetween(1, 7)

                        Select Case personalityType
                            Case 1, 2, 3
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340776)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 50)
                            Case 4, 5
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340676)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 40)
                            Case 6
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340685)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 35)
                            Case 7
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340690)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(40, 100)
                        End Select

                        ' Tier values for this student, later copied into wb and vz on its claimed
                        ' proctors.
                        RecordStore.aar(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288981), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aaq(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288987), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aat(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203289001), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))

                        RecordStore.aao(slot) = 0
                        RecordStore.aap(slot) = 0
                        RecordStore.zi(slot) = False
                        RecordStore.zj(slot) = String.Empty

                        traitScores(0) = RecordStore.aag(slot)
                        traitScores(1) = RecordStore.aah(slot)
                        traitScores(2) = RecordStore.aaj(slot)
                        traitScores(3) = RecordStore.aai(slot)

                        traitNames(0) = StringDecoder.GetString(1203340776)
                        traitNames(1) = StringDecoder.GetString(1203340676)
                        traitNames(2) = StringDecoder.GetString(1203340685)
                        traitNames(3) = StringDecoder.GetString(1203340690)

                        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                        ' Paired sort and band test. A leading trait of 15 selects 0 to 20 and
                        ' RandomBetween(85, 86).
                        Array.Sort(traitScores, traitNames, comparer)

                        If traitScores(0) >= 0 And traitScores(0) <= 20 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(85, 86)

                        ElseIf traitScores(0) >= 21 And traitScores(0) <= 40 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(86, 87)

                        ElseIf traitScores(0) >= 41 And traitScores(0) <= 60 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(87, 88)

                        ElseIf traitScores(0) >= 61 And traitScores(0) <= 80 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(88, 90)

                        ElseIf traitScores(0) >= 81 And traitScores(0) <= 90 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(90, 92)

                        ElseIf traitScores(0) >= 91 And traitScores(0) <= 100 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(92, 95)

                        End If

                        ' Per-student mode roll for the eighth group.
                        proctorMode = ScoreHelpers.RandomBetween(1, 2)

                        If proctorMode = 1 Then

                            ' Mode 1 lead: role 1203324287 with uk equal to id 1203344394 or id
                            ' 1203344412. It is the only search in this layout that writes zk and
                            ' zl.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344394) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344412) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' Fixed share of 33 per claim, so three claims total
                                            ' 99.
                                            RecordStore.wa(proctor) = 33
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)

                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Both helpers of this layout look for role id 1203324172 and apply
                            ' the same uk pair as the lead.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324172) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344394) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344412) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 33
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' This second helper writes zm(slot, 3), so in this layout zm(slot, 2)
                            ' keeps whatever the slot already held.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324172) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344394) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344412) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 33
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 3) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Ceiling average over 3 for the three searches of mode 1. A zq total
                            ' of 200 gives 66.67, stored as 67.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 3)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 3)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 3)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 3)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 3)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 3)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 3)

                        ElseIf proctorMode = 2 Then

                            ' The mode 2 lead searches role 1203324172 instead of mode 1's
                            ' 1203324287, so both claims in this layout come from that role.
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324172) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344394) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344412) Then
                                            RecordStore.zk(slot) = RecordStore.ug(proctor)
                                            RecordStore.zl(slot) = RecordStore.uh(proctor)
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            ' Fixed share of 50 for each of the two claims,
                                            ' totalling 100.
                                            RecordStore.wa(proctor) = 50
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty

                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Second claim on role 1203324172 with the same uk pair, filling
                            ' zm(slot, 1).
                            For proctor = 0 To RecordStore.ta
                                If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324172) Then
                                    If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                        If RecordStore.uk(proctor) = StringDecoder.GetString(1203344394) Or RecordStore.uk(proctor) = StringDecoder.GetString(1203344412) Then
                                            RecordStore.ul(proctor) = True
                                            RecordStore.um(proctor) = studentName
                                            RecordStore.wb(proctor) = RecordStore.aar(slot)
                                            RecordStore.wa(proctor) = 50
                                            RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                            RecordStore.wc(proctor) = 0
                                            RecordStore.wd(proctor) = 0

                                            RecordStore.we(proctor) = RecordStore.aau(slot)

                                            RecordStore.vx(proctor) = 0
                                            RecordStore.vy(proctor) = 0

                                            RecordStore.uo(proctor) = False
                                            RecordStore.up(proctor) = String.Empty
                                            RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                            RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                            RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                            RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                            RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                            RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                            RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                            RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Ceiling average over 2. A zo sum of 131 gives 65.5, stored as 66.
                            RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 2)
                            RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 2)
                            RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 2)
                            RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 2)
                            RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 2)
                            RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 2)
                            RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 2)

                        End If

                        ' Closing values for the eighth group's students.
                        RecordStore.aaa(slot) = 100
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = 100

                        Exit For
                    End If
                Next
            Next

            ' Last group: quota9 students. There is no mode roll; every student attempts exactly
            ' two claims, each with a share of 50, averaged over 2.
            For studentNo = 1 To quota9
                For slot As Integer = ScoreHelpers.RecordCountE To ScoreHelpers.RecordCountF
                    If RecordStore.zf(slot) = String.Empty Then
                        Do While ScoreHelpers.IsNotInBlockList(studentName) = False Or studentName = String.Empty
                            ' Name draw with indices 0 to 100, starting from the name carried over
                            ' from the last quota8 student.
                            nameIndex = ScoreHelpers.RandomBetween(0, 100)
                            studentName = ReservedNames(nameIndex)
                        Loop

                        RecordStore.zf(slot) = studentName
                        RecordStore.ach(slot) = True
                        RecordStore.aci(slot) = CStr(RecordStore.Now2)
                        ' nameIndex again serves as a coin flip, here through Select Case, between
                        ' the strings for ids 1203344390 and 1203344436.
                        nameIndex = ScoreHelpers.RandomBetween(1, 2)

                        Select Case nameIndex
                            Case 1
                                RecordStore.zg(slot) = StringDecoder.GetString(1203344390)
                            Case 2
                                RecordStore.zg(slot) = StringDecoder.GetString(1203344436)
                        End Select

                        personalityType = ScoreHelpers.RandomBetween(1, 7)

                        Select Case personalityType
                            Case 1, 2, 3
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340776)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 50)
                            Case 4, 5
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340676)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 80)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 40)
                            Case 6
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340685)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(10, 70)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(30, 100)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(10, 35)
                            Case 7
                                RecordStore.zk(slot) = StringDecoder.GetString(1203340690)
                                RecordStore.aag(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aah(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aaj(slot) = ScoreHelpers.RandomBetween(5, 25)
                                RecordStore.aai(slot) = ScoreHelpers.RandomBetween(40, 100)
                        End Select

                        ' Tier values for this student, copied to both claimed proctors below.
                        RecordStore.aar(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288981), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aaq(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203288987), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))
                        RecordStore.aat(slot) = ComputeTierValue(2, slot, StringDecoder.GetString(1203289001), RecordStore.aag(slot), RecordStore.aah(slot), RecordStore.aaj(slot), RecordStore.aai(slot))

                        RecordStore.aao(slot) = 0
                        RecordStore.aap(slot) = 0
                        RecordStore.zi(slot) = False
                        RecordStore.zj(slot) = String.Empty

                        traitScores(0) = RecordStore.aag(slot)
                        traitScores(1) = RecordStore.aah(slot)
                        traitScores(2) = RecordStore.aaj(slot)
                        traitScores(3) = RecordStore.aai(slot)

                        traitNames(0) = StringDecoder.GetString(1203340776)
                        traitNames(1) = StringDecoder.GetString(1203340676)
                        traitNames(2) = StringDecoder.GetString(1203340685)
                        traitNames(3) = StringDecoder.GetString(1203340690)

                        Dim comparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

                        ' Paired sort and band test. A leading trait of 100 selects 91 to 100 and
                        ' RandomBetween(92, 95).
                        Array.Sort(traitScores, traitNames, comparer)

                        If traitScores(0) >= 0 And traitScores(0) <= 20 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(85, 86)

                        ElseIf traitScores(0) >= 21 And traitScores(0) <= 40 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(86, 87)

                        ElseIf traitScores(0) >= 41 And traitScores(0) <= 60 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(87, 88)

                        ElseIf traitScores(0) >= 61 And traitScores(0) <= 80 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(88, 90)

                        ElseIf traitScores(0) >= 81 And traitScores(0) <= 90 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(90, 92)

                        ElseIf traitScores(0) >= 91 And traitScores(0) <= 100 Then
                            RecordStore.aau(slot) = ScoreHelpers.RandomBetween(92, 95)

                        End If

                        ' Lead search on role id 1203324177 with no uk or ui condition, so any
                        ' free proctor with that role qualifies. Only this search sets zk and zl.
                        For proctor = 0 To RecordStore.ta
                            If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324177) Then
                                If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                    RecordStore.zk(slot) = RecordStore.ug(proctor)
                                    RecordStore.zl(slot) = RecordStore.uh(proctor)
                                    RecordStore.ul(proctor) = True
                                    RecordStore.um(proctor) = studentName
                                    RecordStore.wb(proctor) = RecordStore.aar(slot)
                                    ' Fixed share of 50; the second claim takes the other 50.
                                    RecordStore.wa(proctor) = 50
                                    RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                    RecordStore.wc(proctor) = 0
                                    RecordStore.wd(proctor) = 0

                                    RecordStore.we(proctor) = RecordStore.aau(slot)

                                    RecordStore.vx(proctor) = 0
                                    RecordStore.vy(proctor) = 0

                                    RecordStore.uo(proctor) = False
                                    RecordStore.up(proctor) = String.Empty

                                    RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                    RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                    RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                    RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                    RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                    RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                    RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                    RecordStore.zm(slot, 0) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                    Exit For
                                End If
                            End If
                        Next

                        ' Second claim on role id 1203324287, the role the other groups use for
                        ' leads, again with no uk condition. Since this group runs last, earlier
                        ' groups may already have claimed all such proctors.
                        For proctor = 0 To RecordStore.ta
                            If RecordStore.ud(proctor) <> String.Empty And RecordStore.un(proctor) = StringDecoder.GetString(1203324287) Then
                                If RecordStore.uq(proctor) = True And RecordStore.ul(proctor) = False Then
                                    RecordStore.ul(proctor) = True
                                    RecordStore.um(proctor) = studentName
                                    RecordStore.wb(proctor) = RecordStore.aar(slot)
                                    RecordStore.wa(proctor) = 50
                                    RecordStore.vz(proctor) = RecordStore.aaq(slot)
                                    RecordStore.wc(proctor) = 0
                                    RecordStore.wd(proctor) = 0

                                    RecordStore.we(proctor) = RecordStore.aau(slot)

                                    RecordStore.vx(proctor) = 0
                                    RecordStore.vy(proctor) = 0

                                    RecordStore.uo(proctor) = False
                                    RecordStore.up(proctor) = String.Empty
                                    RecordStore.zo(slot) = RecordStore.zo(slot) + RecordStore.ur(proctor)
                                    RecordStore.zp(slot) = RecordStore.zp(slot) + RecordStore.us(proctor)
                                    RecordStore.zq(slot) = RecordStore.zq(slot) + RecordStore.ut(proctor)
                                    RecordStore.zr(slot) = RecordStore.zr(slot) + RecordStore.uu(proctor)
                                    RecordStore.zs(slot) = RecordStore.zs(slot) + RecordStore.uv(proctor)
                                    RecordStore.zt(slot) = RecordStore.zt(slot) + RecordStore.uw(proctor)
                                    RecordStore.zu(slot) = RecordStore.zu(slot) + RecordStore.ux(proctor)
                                    RecordStore.zm(slot, 1) = RecordStore.ud(proctor) & StringDecoder.GetString(1203339491) & RecordStore.ue(proctor)
                                    Exit For
                                End If
                            End If
                        Next

                        ' Ceiling average over 2. A missing claim still halves the sum, so a
                        ' single claimed proctor with uu of 70 leaves zr at 35.
                        RecordStore.zo(slot) = Math.Ceiling(RecordStore.zo(slot) / 2)
                        RecordStore.zp(slot) = Math.Ceiling(RecordStore.zp(slot) / 2)
                        RecordStore.zq(slot) = Math.Ceiling(RecordStore.zq(slot) / 2)
                        RecordStore.zr(slot) = Math.Ceiling(RecordStore.zr(slot) / 2)
                        RecordStore.zs(slot) = Math.Ceiling(RecordStore.zs(slot) / 2)
                        RecordStore.zt(slot) = Math.Ceiling(RecordStore.zt(slot) / 2)
                        RecordStore.zu(slot) = Math.Ceiling(RecordStore.zu(slot) / 2)

                        ' Closing values for the last group's students.
                        RecordStore.aaa(slot) = 100
                        RecordStore.zy(slot) = 100
                        RecordStore.zz(slot) = 100

                        ' Ends the slot scan for this student; once quota9 passes are done, the
                        ' Try body is complete.
                        Exit For
                    End If
                Next
            Next

        Finally
            ' The Finally reassigns only method locals. It runs whether the loops finish or throw,
            ' and it undoes neither the writes to RecordStore nor the thread culture set at the
            ' top.
            studentNo = 0
            proctor = 0
            unusedCount = 0
            nameIndex = 0
            proctorMode = 0
            personalityType = 0
            unusedValue = 0
            quota1 = 0
            quota2 = 0
            quota3 = 0
            quota6 = 0
            quota7 = 0
            quota8 = 0
            quota9 = 0
            studentName = Nothing
            leadShare = 0
            unusedIndex = 0
            traitScores(3) = 0
            traitNames(3) = Nothing
        End Try

    End Sub

End Module
