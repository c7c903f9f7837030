' Turns '^'-delimited text records into rows of the shared RecordStore tables, then picks a few of
' the resulting slots to pass to RegisterEntry. ApplyRecord fills row index from one record,
' drawing some values at random and resetting the rest. For each ItemCatalog.Prefixes entry whose
' field 18 equals the record's field 0, it then claims the first slot with an empty ud and fills
' that slot from the catalog entry. MatchRecords reads the ud, ue, un, up and ur values those
' slots hold, so it only finds candidates after ApplyRecord has run. Both methods reset the
' current thread's culture before parsing anything.
Imports System.Globalization
Imports System.Threading

Partial Public NotInheritable Class User_Eurovision
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Fields are read only at even positions (0, 2, 4, 12, 22 to 34), so the record must split
    ''' into at least 35 parts. A shorter record throws IndexOutOfRangeException partway through,
    ''' after some tables for this index have already been changed.
    ''' </summary>
    Private Sub ApplyRecord(ByVal index As Integer, ByVal record As String)
        'Define proper streams (comma and dots for double-point numbers)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' temp picks a role. tempTerm, tempLng and tempLng2 are drawn once per call, so every slot
        ' created by this call shares the same vz and wb values.
        Dim temp As Integer = 0
        Dim tempTerm As Integer = 0
        Dim tempLng As Long = 0
        Dim tempLng2 As Long = 0

        ' Runs before the record is parsed, so it sees the tables for this index as they were
        ' before this call.
        StateUpdater.ApplyRecordChange(2, index, 1)

        ' The split keeps empty fields, so positions stay fixed even when a field is blank.
        Dim temArr() As String = record.Split(New [Char]() {"^"c})

        ' Appends rather than replaces, so calling this method again for the same index adds
        ' another segment to acv.
        RecordStore.acv(index) = RecordStore.acv(index) & "| Administrative Area:Season: " & RecordStore.Now2.Year
        ' Clears columns 0 to 1000 of row index. VB string comparison treats Nothing as equal to
        ' String.Empty, so only entries with text are touched.
        For i = 0 To 1000
            If RecordStore.acx(index, i) <> String.Empty Then RecordStore.acx(index, i) = Nothing
        Next

        'Reformat the sponsor type for unnitiated clubs
        If temArr(12) = "Initiated" Then
            ' Example: a record with field 12 set to "Initiated" draws aah from 15 to 60. Any
            ' other value draws aah from 15 to 25 and keeps field 12 itself as zl.
            RecordStore.aag(index) = ScoreHelpers.RandomBetween(1, 10)
            RecordStore.aah(index) = ScoreHelpers.RandomBetween(15, 60)
            RecordStore.aaj(index) = ScoreHelpers.RandomBetween(15, 50)
            RecordStore.aai(index) = ScoreHelpers.RandomBetween(1, 5)
            RecordStore.zk(index) = "Founded"
            ' A result of 1 or 2 maps to "Individual Coach", 3 to "Club Manager" and 4 to "Club
            ' Chairman". Any other result leaves zl as it was.
            temp = ScoreHelpers.RandomBetween(1, 4)
            If temp = 1 Or temp = 2 Then
                RecordStore.zl(index) = "Individual Coach"
            ElseIf temp = 3 Then
                RecordStore.zl(index) = "Club Manager"
            ElseIf temp = 4 Then
                RecordStore.zl(index) = "Club Chairman"
            End If
        Else
            RecordStore.aag(index) = ScoreHelpers.RandomBetween(1, 10)
            RecordStore.aah(index) = ScoreHelpers.RandomBetween(15, 25)
            RecordStore.aaj(index) = ScoreHelpers.RandomBetween(20, 70)
            RecordStore.aai(index) = ScoreHelpers.RandomBetween(1, 5)
            RecordStore.zk(index) = "Unfunded"
            ' If field 12 is literally one of the three role strings, zl equals it, and the slot
            ' branch further down treats this record like an initiated one.
            RecordStore.zl(index) = temArr(12)
        End If

        'General Information
        RecordStore.ze(index) = index
        ' zf is copied raw from field 0. Both the later slot search and the catalog match compare
        ' against it as exact text.
        RecordStore.zf(index) = temArr(0)
        RecordStore.zg(index) = temArr(2)
        RecordStore.zh(index) = temArr(4)
        RecordStore.zi(index) = False
        RecordStore.zj(index) = String.Empty

        ' These four cells are cleared here, then filled in order by the catalog loop below. This
        ' reset is what lets that loop find free cells.
        RecordStore.zm(index, 0) = String.Empty
        RecordStore.zm(index, 1) = String.Empty
        RecordStore.zm(index, 2) = String.Empty
        RecordStore.zm(index, 3) = String.Empty

        RecordStore.zo(index) = temArr(22)
        RecordStore.zp(index) = temArr(24)
        RecordStore.zq(index) = temArr(26)
        RecordStore.zr(index) = temArr(28)
        RecordStore.zs(index) = temArr(30)
        RecordStore.zt(index) = temArr(32)
        RecordStore.zu(index) = temArr(34)

        'Extra information
        RecordStore.zv(index) = False
        RecordStore.zw(index, 0) = String.Empty
        RecordStore.zw(index, 1) = String.Empty
        RecordStore.zw(index, 2) = String.Empty
        RecordStore.zw(index, 3) = String.Empty
        RecordStore.zw(index, 4) = String.Empty
        RecordStore.zw(index, 5) = String.Empty
        RecordStore.zx(index) = 0

        ' zy, zz and aaa start at 100, matching the vd, ve and vf defaults given to each new slot
        ' below.
        RecordStore.zy(index) = 100
        RecordStore.zz(index) = 100
        RecordStore.aaa(index) = 100

        'Existing user
        RecordStore.aab(index) = False
        RecordStore.aac(index) = 0
        RecordStore.aad(index) = 0
        RecordStore.aae(index) = 0
        RecordStore.aaf(index) = 0
        RecordStore.aak(index, 0) = 0
        RecordStore.aak(index, 1) = 0
        RecordStore.aak(index, 2) = 0
        RecordStore.aak(index, 3) = 0
        RecordStore.aak(index, 4) = 0
        RecordStore.aak(index, 5) = 0
        RecordStore.aak(index, 6) = 0
        RecordStore.aak(index, 7) = 0
        RecordStore.aak(index, 8) = 0
        RecordStore.aak(index, 9) = 0
        RecordStore.aak(index, 10) = 0
        RecordStore.aak(index, 11) = 0
        RecordStore.aal(index, 0) = 0
        RecordStore.aal(index, 1) = 0
        RecordStore.aal(index, 2) = 0
        RecordStore.aal(index, 3) = 0
        RecordStore.aal(index, 4) = 0
        RecordStore.aal(index, 5) = 0
        RecordStore.aal(index, 6) = 0
        RecordStore.aal(index, 7) = 0
        RecordStore.aal(index, 8) = 0
        RecordStore.aal(index, 9) = 0
        RecordStore.aal(index, 10) = 0
        RecordStore.aal(index, 11) = 0
        RecordStore.aam(index, 0) = 0
        RecordStore.aam(index, 1) = 0
        RecordStore.aam(index, 2) = 0
        RecordStore.aam(index, 3) = 0
        RecordStore.aam(index, 4) = 0
        RecordStore.aam(index, 5) = 0
        RecordStore.aam(index, 6) = 0
        RecordStore.aam(index, 7) = 0
        RecordStore.aam(index, 8) = 0
        RecordStore.aam(index, 9) = 0
        RecordStore.aam(index, 10) = 0
        RecordStore.aam(index, 11) = 0
        RecordStore.aan(index, 0) = 0
        RecordStore.aan(index, 1) = 0
        RecordStore.aan(index, 2) = 0
        RecordStore.aan(index, 3) = 0
        RecordStore.aan(index, 4) = 0
        RecordStore.aan(index, 5) = 0
        RecordStore.aan(index, 6) = 0
        RecordStore.aan(index, 7) = 0
        RecordStore.aan(index, 8) = 0
        RecordStore.aan(index, 9) = 0
        RecordStore.aan(index, 10) = 0
        RecordStore.aan(index, 11) = 0
        RecordStore.aao(index) = 0
        RecordStore.aap(index) = 0

        RecordStore.aaq(index) = ScoreHelpers.RandomBetween(8, 12)
        RecordStore.aar(index) = ScoreHelpers.RandomBetween(250000, 500000)
        RecordStore.aas(index) = 0
        RecordStore.aat(index) = ScoreHelpers.RandomBetween(150000, 400000)

        RecordStore.aax(index) = False
        RecordStore.aay(index) = String.Empty
        RecordStore.aaz(index) = String.Empty
        RecordStore.aba(index) = 0
        RecordStore.abb(index) = 0
        RecordStore.aav(index) = 0

        RecordStore.abg(index) = 0
        RecordStore.abh(index) = 0
        RecordStore.abi(index) = 0
        RecordStore.abj(index) = 0
        RecordStore.abk(index) = 0
        RecordStore.abl(index) = 0
        RecordStore.abm(index) = 0
        RecordStore.abn(index) = 0
        RecordStore.abo(index) = 0
        RecordStore.abp(index) = 0
        RecordStore.abq(index) = 0
        RecordStore.abr(index) = 0
        RecordStore.abs(index) = 0
        RecordStore.abt(index) = 0
        RecordStore.abu(index) = 0
        RecordStore.abv(index) = 0

        RecordStore.abw(index) = 0
        RecordStore.abx(index) = 0
        RecordStore.aby(index) = 0
        RecordStore.abz(index) = 0
        RecordStore.aca(index) = 0
        RecordStore.acb(index) = 0
        RecordStore.acc(index) = 0
        RecordStore.acd(index) = 0
        RecordStore.ace(index) = 0

        RecordStore.acf(index) = Nothing
        RecordStore.acg(index) = Nothing

        RecordStore.ach(index) = False
        RecordStore.aci(index) = String.Empty
        RecordStore.acj(index) = 0
        RecordStore.ack(index) = 0
        RecordStore.acl(index) = 0
        RecordStore.acm(index) = 0

        RecordStore.acp(index) = String.Empty
        RecordStore.acq(index) = 0
        ' Gives the row a code from ScoreHelpers, separate from the one each new slot receives.
        RecordStore.acr(index) = ScoreHelpers.PickRandomCode()
        RecordStore.aaw(index) = Nothing
        RecordStore.aau(index) = ScoreHelpers.RandomBetween(85, 90)

        RecordStore.acs(index) = True
        RecordStore.act(index) = False
        RecordStore.acu(index) = 0

        'Create sponsor offer
        temArr = Nothing

        ' Runs before any slot is created in this call, so it reaches only slots left by earlier
        ' calls whose um equals this zf. Slots made below set um to that same value, so a later
        ' call with the same field 0 will reach them.
        If RecordStore.zf(index) <> String.Empty Then
            For i = 0 To RecordStore.ta
                If RecordStore.um(i) = RecordStore.zf(index) Then
                    StateUpdater.ApplyRecordChange(1, i, 1)
                End If
            Next
        End If

        ' An empty field 0 skips slot creation entirely, and zm stays blank.
        If RecordStore.zf(index) <> String.Empty Then
            tempTerm = ScoreHelpers.RandomBetween(8, 13)
            tempLng = ScoreHelpers.RandomBetween(400000, 800000)
            tempLng2 = CInt(ScoreHelpers.RandomBetween(150000, 250000))

            ' Scans all 47 catalog positions and skips empty ones. A catalog entry is used only
            ' when its field 18 equals the record's field 0 exactly.
            For t = 0 To 46
                If ItemCatalog.Prefixes(t) <> String.Empty Then
                    temArr = ItemCatalog.Prefixes(t).Split(New [Char]() {"^"c})
                    If temArr(18) = RecordStore.zf(index) Then
                        ' Takes the first slot from 0 to RecordStore.ta whose ud is empty. If no
                        ' slot is free, the catalog entry is silently skipped.
                        For al = 0 To RecordStore.ta
                            If RecordStore.ud(al) = String.Empty Then

                                ' Only the first four matching catalog entries get a "field 0 -
                                ' field 2" line in zm. Further matches still claim a slot but are
                                ' not listed.
                                For g = 0 To 3
                                    If RecordStore.zm(index, g) = String.Empty Then
                                        RecordStore.zm(index, g) = temArr(0) & " - " & temArr(2)
                                        Exit For
                                    End If
                                Next

                                ' Mirrors the row's earlier branch. A row that took the
                                ' "Initiated" path always holds one of these role strings (unless
                                ' the draw fell outside 1 to 4), so its slots get the wider random
                                ' ranges and a freshly drawn role.
                                If RecordStore.zl(index) = "Individual Coach" Or RecordStore.zl(index) = "Club Manager" Or RecordStore.zl(index) = "Club Chairman" Then
                                    RecordStore.vi(al) = ScoreHelpers.RandomBetween(1, 10)
                                    RecordStore.vj(al) = ScoreHelpers.RandomBetween(15, 60)
                                    RecordStore.vl(al) = ScoreHelpers.RandomBetween(15, 50)
                                    RecordStore.vk(al) = ScoreHelpers.RandomBetween(1, 5)
                                    RecordStore.ug(al) = "Founded"
                                    temp = ScoreHelpers.RandomBetween(1, 4)
                                    If temp = 1 Or temp = 2 Then
                                        RecordStore.uh(al) = "Individual Coach"
                                    ElseIf temp = 3 Then
                                        RecordStore.uh(al) = "Club Manager"
                                    ElseIf temp = 4 Then
                                        RecordStore.uh(al) = "Club Chairman"
                                    End If
                                Else
                                    RecordStore.vi(al) = ScoreHelpers.RandomBetween(1, 10)
                                    RecordStore.vj(al) = ScoreHelpers.RandomBetween(15, 25)
                                    RecordStore.vl(al) = ScoreHelpers.RandomBetween(20, 70)
                                    RecordStore.vk(al) = ScoreHelpers.RandomBetween(1, 5)
                                    RecordStore.ug(al) = "Unfunded"
                                    ' Unlike the row, the slot takes its role text from catalog
                                    ' field 8, not from the record.
                                    RecordStore.uh(al) = temArr(8)
                                End If

                                ' Links the slot back to the row that created it.
                                RecordStore.uc(al) = index
                                RecordStore.ud(al) = temArr(0)
                                RecordStore.ue(al) = temArr(2)
                                RecordStore.uf(al) = temArr(4)
                                RecordStore.ui(al) = temArr(10)
                                RecordStore.uj(al) = temArr(12)
                                RecordStore.uk(al) = temArr(14)
                                RecordStore.ul(al) = True
                                ' Field 18 equals zf(index) at this point, because that equality
                                ' is what selected the catalog entry.
                                RecordStore.um(al) = temArr(18)
                                RecordStore.un(al) = temArr(20)
                                RecordStore.uo(al) = temArr(22)
                                RecordStore.up(al) = temArr(24)
                                RecordStore.ur(al) = temArr(26)
                                RecordStore.us(al) = temArr(28)
                                RecordStore.ut(al) = temArr(30)
                                RecordStore.uu(al) = temArr(32)
                                RecordStore.uv(al) = temArr(34)
                                RecordStore.uw(al) = temArr(36)
                                RecordStore.ux(al) = temArr(38)
                                RecordStore.uy(al) = temArr(40)
                                RecordStore.uz(al) = temArr(42)

                                RecordStore.va(al) = False
                                RecordStore.vb(al, 0) = String.Empty
                                RecordStore.vb(al, 1) = String.Empty
                                RecordStore.vb(al, 2) = String.Empty
                                RecordStore.vb(al, 3) = String.Empty
                                RecordStore.vb(al, 4) = String.Empty
                                RecordStore.vb(al, 5) = String.Empty

                                RecordStore.vc(al) = 0

                                RecordStore.vd(al) = 100
                                RecordStore.ve(al) = 100
                                RecordStore.vf(al) = 100

                                ' Catalog entries used here must split into at least 67 parts, or
                                ' this line throws after the slot's earlier fields are already
                                ' written.
                                RecordStore.vg(al) = temArr(66)
                                RecordStore.vh(al) = False

                                RecordStore.vm(al, 0) = 0
                                RecordStore.vm(al, 1) = 0
                                RecordStore.vm(al, 2) = 0
                                RecordStore.vm(al, 3) = 0
                                RecordStore.vm(al, 4) = 0
                                RecordStore.vm(al, 5) = 0
                                RecordStore.vm(al, 6) = 0
                                RecordStore.vm(al, 7) = 0
                                RecordStore.vm(al, 8) = 0
                                RecordStore.vm(al, 9) = 0
                                RecordStore.vm(al, 10) = 0
                                RecordStore.vm(al, 11) = 0
                                RecordStore.vn(al, 0) = 0
                                RecordStore.vn(al, 1) = 0
                                RecordStore.vn(al, 2) = 0
                                RecordStore.vn(al, 3) = 0
                                RecordStore.vn(al, 4) = 0
                                RecordStore.vn(al, 5) = 0
                                RecordStore.vn(al, 6) = 0
                                RecordStore.vn(al, 7) = 0
                                RecordStore.vn(al, 8) = 0
                                RecordStore.vn(al, 9) = 0
                                RecordStore.vn(al, 10) = 0
                                RecordStore.vn(al, 11) = 0
                                RecordStore.vp(al, 0) = 0
                                RecordStore.vp(al, 1) = 0
                                RecordStore.vp(al, 2) = 0
                                RecordStore.vp(al, 3) = 0
                                RecordStore.vp(al, 4) = 0
                                RecordStore.vp(al, 5) = 0
                                RecordStore.vp(al, 6) = 0
                                RecordStore.vp(al, 7) = 0
                                RecordStore.vp(al, 8) = 0
                                RecordStore.vp(al, 9) = 0
                                RecordStore.vp(al, 10) = 0
                                RecordStore.vp(al, 11) = 0
                                RecordStore.vo(al, 0) = 0
                                RecordStore.vo(al, 1) = 0
                                RecordStore.vo(al, 2) = 0
                                RecordStore.vo(al, 3) = 0
                                RecordStore.vo(al, 4) = 0
                                RecordStore.vo(al, 5) = 0
                                RecordStore.vo(al, 6) = 0
                                RecordStore.vo(al, 7) = 0
                                RecordStore.vo(al, 8) = 0
                                RecordStore.vo(al, 9) = 0
                                RecordStore.vo(al, 10) = 0
                                RecordStore.vo(al, 11) = 0

                                RecordStore.vq(al) = Nothing
                                RecordStore.vr(al) = False
                                RecordStore.vs(al) = Nothing
                                RecordStore.vt(al) = 0
                                RecordStore.vu(al) = 0
                                RecordStore.vv(al) = 0
                                RecordStore.vw(al) = 0
                                RecordStore.vx(al) = 0
                                RecordStore.vy(al) = 0
                                ' tempTerm and tempLng were drawn before the catalog loop, so all
                                ' slots made in one call share them. wc and wd are drawn fresh for
                                ' each slot.
                                RecordStore.vz(al) = tempTerm
                                ' Divides 100 by the row's field 4 as a double, then rounds down.
                                ' For example, "4" gives 25 and "3" gives 33.33, which becomes 33.
                                ' The text is parsed with the thread culture set above.
                                RecordStore.wa(al) = Math.Floor(100 / RecordStore.zh(index))
                                RecordStore.wb(al) = tempLng
                                RecordStore.wc(al) = ScoreHelpers.RandomBetween(400000, 700000)
                                RecordStore.wd(al) = ScoreHelpers.RandomBetween(150000, 250000)
                                RecordStore.wg(al) = False
                                RecordStore.wh(al) = String.Empty
                                RecordStore.wi(al) = String.Empty
                                RecordStore.wk(al) = 0
                                RecordStore.wj(al) = 0
                                RecordStore.wp(al) = 0
                                RecordStore.wq(al) = 0
                                RecordStore.wr(al) = 0
                                RecordStore.ws(al) = 0
                                RecordStore.wt(al) = 0
                                RecordStore.wu(al) = 0
                                RecordStore.wv(al) = 0
                                RecordStore.ww(al) = 0
                                RecordStore.wx(al) = 0
                                RecordStore.wy(al) = Nothing
                                RecordStore.wz(al) = Nothing
                                RecordStore.xa(al) = 0
                                RecordStore.xb(al) = 0
                                RecordStore.xc(al) = 0
                                RecordStore.xd(al) = 0
                                RecordStore.xe(al) = 0
                                RecordStore.xf(al) = 0
                                RecordStore.xg(al) = 0
                                RecordStore.xh(al) = 0
                                RecordStore.xi(al) = 0
                                RecordStore.xj(al) = 0
                                RecordStore.xk(al) = 0
                                RecordStore.xl(al) = 0
                                RecordStore.xm(al) = 0
                                RecordStore.xn(al) = 0
                                RecordStore.xo(al) = 0
                                RecordStore.xp(al) = 0
                                RecordStore.xu(al) = 0
                                RecordStore.xv(al) = 0
                                RecordStore.xw(al) = 0
                                RecordStore.xx(al) = 0
                                RecordStore.xy(al) = 0
                                RecordStore.xz(al) = 0
                                RecordStore.ya(al) = String.Empty
                                RecordStore.yc(al) = String.Empty
                                RecordStore.yd(al) = 0
                                ' Each slot gets its own code, drawn independently from the row's
                                ' acr.
                                RecordStore.ye(al) = ScoreHelpers.PickRandomCode()
                                RecordStore.uq(al) = False
                                RecordStore.wf(al) = Nothing
                                RecordStore.we(al) = ScoreHelpers.RandomBetween(85, 90)
                                RecordStore.yf(al) = True
                                RecordStore.yg(al) = False
                                RecordStore.xq(al) = 0
                                RecordStore.xr(al) = 0
                                RecordStore.xs(al) = 0
                                RecordStore.xt(al) = 0
                                RecordStore.yi(al) = 0
                                RecordStore.yj(al) = 0

                                ' Ends the slot search so that one catalog entry fills exactly one
                                ' slot. The outer loop then moves on to the next catalog position.
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds two lists, one of qualifying slots with their scores and one of non-empty names from
    ''' _countryNames with scores from _entryScores. Sorts both with the same comparer type and
    ''' pairs them by position. For each of the first 3 to 5 positions, the candidate goes to
    ''' RegisterEntry together with the first ItemCatalog.SlotNames entry whose field 8 names the
    ''' paired nation.
    ''' </summary>
    Private Sub MatchRecords()
        ' Sets the thread culture again, because conversions from text in the slot tables into the
        ' Integer score array depend on it.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Arrays are declared with upper bounds, so there are 2001 candidate cells and 47 nation
        ' cells. Unused cells keep Nothing names and zero scores and still take part in the sorts.
        Dim candidateNames(2000) As String
        Dim candidateScores(2000) As Integer
        Dim nationNames(46) As String
        Dim nationScores(46) As Integer
        ' Two instances of the same comparer type are used. Which entries land in the first
        ' positions depends entirely on its ordering, and only those first positions are ever
        ' picked.
        Dim scoreComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim nameComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

        Dim tmp2 As Integer
        Dim pickCount As Integer

        Dim temArr() As String = Nothing

        tmp2 = 0
        ' Sets how many ranked pairs are tried. A position whose candidate name is empty is
        ' skipped rather than replaced by a later one.
        pickCount = ScoreHelpers.RandomBetween(3, 5)

        ' Copies non-empty names and their scores into nationNames and nationScores, keeping their order with no
        ' gaps. Both sources have 47 entries, so the inner loop always finds a free slot.
        For i = 0 To 46
            If _countryNames(i) <> String.Empty Then
                tmp2 = 0
                Do While tmp2 <= 46
                    If nationNames(tmp2) = String.Empty Then
                        nationNames(tmp2) = _countryNames(i)
                        nationScores(tmp2) = _entryScores(i)
                        Exit Do
                    End If
                    tmp2 = tmp2 + 1
                Loop
            End If
        Next

        For n = 0 To RecordStore.ta
            ' A slot qualifies only if ud is filled, IsSpecialCode accepts un, and up is empty.
            ' Because And does not short-circuit, IsSpecialCode is called for every slot,
            ' including empty ones.
            If RecordStore.ud(n) <> String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.un(n)) And RecordStore.up(n) = String.Empty Then
                tmp2 = 0
                ' Appends to the first free cell. Past 2001 qualifying slots, the loop runs out of
                ' cells without storing, so the extra ones are dropped.
                Do While tmp2 <= 2000
                    If candidateNames(tmp2) = String.Empty Then
                        candidateNames(tmp2) = RecordStore.ud(n) & " - " & RecordStore.ue(n)
                        ' ur is stored in an Integer array, so its value must convert to a whole
                        ' number under the thread culture.
                        candidateScores(tmp2) = RecordStore.ur(n)
                        Exit Do
                    End If
                    tmp2 = tmp2 + 1
                Loop

            End If
        Next

        ' Array.Sort reorders candidateNames in step with the scores used as keys, so each name
        ' stays with its own score.
        Array.Sort(candidateScores, candidateNames, scoreComparer)
        ' Sorts the nation names by their scores the same way. After this, position i in both
        ' arrays pairs the i-th candidate with the i-th nation.
        Array.Sort(nationScores, nationNames, nameComparer)

        For i = 0 To pickCount - 1
            ' After sorting, empty cells may sit among the first positions. The VB comparison
            ' treats Nothing as empty, so those positions are skipped.
            If (candidateNames(i) <> String.Empty) Then
                tmp2 = 0
                Do While tmp2 <= 46
                    If ItemCatalog.SlotNames(tmp2) <> String.Empty Then
                        temArr = ItemCatalog.SlotNames(tmp2).Split(New [Char]() {"^"c})

                        ' The non-empty test stops a blank field 8 from matching a nation cell
                        ' that holds Nothing. VB would otherwise compare the two as equal.
                        If temArr(8) <> String.Empty And temArr(8) = nationNames(i) Then
                            For n = 0 To RecordStore.ta
                                ' Slots are found again by their "ud - ue" text, so if two slots
                                ' share that text, the lower index is registered.
                                If RecordStore.ud(n) <> String.Empty And (RecordStore.ud(n) & " - " & RecordStore.ue(n)) = candidateNames(i) Then
                                    ' Passes the slot index, the raw catalog text and the catalog
                                    ' position. RegisterEntry receives the entry's text and its
                                    ' index separately.
                                    RegisterEntry(n, ItemCatalog.SlotNames(tmp2), tmp2)
                                    Exit For
                                End If
                            Next
                            ' Stops at the first catalog entry naming this nation, even if no slot
                            ' matched the candidate name. One pair registers at most once.
                            Exit Do
                        End If
                        temArr = Nothing
                    End If

                    tmp2 = tmp2 + 1
                Loop
            End If
        Next

    End Sub


End Class
