' Parses one caret-delimited record string into the first free slot of the parallel RecordStore
' arrays; a slot is free when its ud entry is empty. Only the even-indexed fields of the split are
' read, and the odd ones are skipped. Most values are converted straight from the text. Several
' are instead replaced with fixed starting values, random numbers from ScoreHelpers, or
' DataSeeder.ComputeTierValue results, and the record whose ud:ue pair equals CurrentCharacterKey
' gets its own random ranges and the za flag. Any exception is logged through
' ScoreHelpers.WriteErrorLog and not rethrown; if it came while filling a slot, that slot is freed
' again.
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Threading

Partial Module RecordBuilder
#Region "Public Subroutines"

#End Region

#Region "Private Subrutines"
    ''' <summary>
    ''' recordData must split into at least 307 fields, because the highest index read is 306; fewer
    ''' fields raise IndexOutOfRangeException, which the Catch handles. When useOverride is True, ul
    ''' is forced to True and um takes overrideValue, so parts 16 and 18 are neither read nor
    ''' validated.
    ''' </summary>
    Private Sub ImportRecord(recordData As String, useOverride As Boolean, overrideValue As String)
        ' Pins the thread to en-US so CDate, CInt, CLng and CBool parse the text with month-first
        ' dates and '.' as the decimal separator, whatever the machine's regional settings are.
        ' The True argument still lets user overrides of en-US apply. The change is not undone
        ' afterwards, so later code on this thread keeps en-US.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)

        Dim index As Integer = 0
        Dim parts As String() = Nothing

        Try
            ' Scans slots 0 through RecordStore.ta inclusive and fills only the first one whose ud
            ' is empty; Exit For stops after it. If no slot is free, the record is dropped without
            ' a log entry.
            For index = 0 To RecordStore.ta
                If RecordStore.ud(index) = String.Empty Then
                    parts = Nothing
                    ' Splitting on '^' keeps empty fields, so two adjacent carets still count as a
                    ' field and the even/odd positions stay aligned.
                    parts = recordData.Split("^"c)
                    ' ud is set before any conversion runs. If a later CDate, CInt, CLng or CBool
                    ' throws, or the record has too few fields, the fields already written stay in
                    ' place, but ud is cleared again so the slot counts as free.
                    RecordStore.ud(index) = parts(0)
                    RecordStore.ue(index) = parts(2)
                    RecordStore.uf(index) = CDate(parts(4))
                    RecordStore.ug(index) = parts(6)
                    RecordStore.uh(index) = parts(8)
                    RecordStore.ui(index) = parts(10)
                    RecordStore.uj(index) = parts(12)
                    RecordStore.uk(index) = parts(14)

                    ' The ElseIf covers the only other Boolean value, so exactly one branch runs.
                    If useOverride = True Then
                        RecordStore.ul(index) = True
                        RecordStore.um(index) = overrideValue
                    ElseIf useOverride = False Then
                        RecordStore.ul(index) = CBool(parts(16))
                        RecordStore.um(index) = parts(18)
                    End If

                    RecordStore.un(index) = parts(20)
                    RecordStore.uo(index) = CBool(parts(22))
                    RecordStore.up(index) = parts(24)

                    ' CInt rounds fractional text to the nearest even integer, so '2.5' becomes 2
                    ' and '3.5' becomes 4; non-numeric text throws InvalidCastException and ends
                    ' the import through the Catch.
                    RecordStore.ur(index) = CInt(parts(26))
                    RecordStore.us(index) = CInt(parts(28))
                    RecordStore.ut(index) = CInt(parts(30))
                    RecordStore.uu(index) = CInt(parts(32))
                    RecordStore.uv(index) = CInt(parts(34))
                    RecordStore.uw(index) = CInt(parts(36))
                    RecordStore.ux(index) = CInt(parts(38))
                    RecordStore.uy(index) = CBool(parts(40))
                    RecordStore.uz(index) = CInt(parts(42))
                    RecordStore.va(index) = CBool(parts(44))

                    RecordStore.vb(index, 0) = parts(46)
                    RecordStore.vb(index, 1) = parts(48)
                    RecordStore.vb(index, 2) = parts(50)
                    RecordStore.vb(index, 3) = parts(52)
                    RecordStore.vb(index, 4) = parts(54)
                    RecordStore.vb(index, 5) = parts(56)

                    RecordStore.vc(index) = CInt(parts(58))
                    ' vd, ve and vf are not taken from parts 60, 62 and 64. vd and vf are reset to
                    ' 100, and ve gets a fresh random value between 75 and 100 on each import.
                    RecordStore.vd(index) = 100
                    RecordStore.ve(index) = CInt(ScoreHelpers.RandomBetween(75, 100))
                    RecordStore.vf(index) = 100
                    RecordStore.vg(index) = CInt(parts(66))
                    RecordStore.vh(index) = CBool(parts(68))

                    ' The current character is the slot whose 'ud:ue' text equals
                    ' CurrentCharacterKey; for example, ud 'A' with ue '7' matches the key 'A:7'.
                    ' For that slot, vi, vj, vl and vk are rolled from ranges chosen by the first
                    ' entry of BatchProcessor.AccountTypes instead of parts 70-76, and the favored
                    ' field of the four gets 75-85. If that entry matches none of the four labels,
                    ' these fields keep whatever the slot held before.
                    If CurrentCharacterKey <> String.Empty And CurrentCharacterKey = RecordStore.ud(index) & ":" & RecordStore.ue(index) Then
                        Select Case BatchProcessor.AccountTypes(0)
                            Case "We Learn English"
                                RecordStore.vi(index) = CInt(ScoreHelpers.RandomBetween(75, 85))
                                RecordStore.vj(index) = CInt(ScoreHelpers.RandomBetween(10, 25))
                                RecordStore.vl(index) = CInt(ScoreHelpers.RandomBetween(10, 25))
                                RecordStore.vk(index) = CInt(ScoreHelpers.RandomBetween(5, 15))

                            Case "Let's Meet Mr. Honest Stone"
                                RecordStore.vi(index) = CInt(ScoreHelpers.RandomBetween(10, 25))
                                RecordStore.vj(index) = CInt(ScoreHelpers.RandomBetween(75, 85))
                                RecordStore.vl(index) = CInt(ScoreHelpers.RandomBetween(10, 25))
                                RecordStore.vk(index) = CInt(ScoreHelpers.RandomBetween(5, 15))

                            ' Same ranges as the previous case, with vj favored.
                            Case "Mind Traps"
                                RecordStore.vi(index) = CInt(ScoreHelpers.RandomBetween(10, 25))
                                RecordStore.vj(index) = CInt(ScoreHelpers.RandomBetween(75, 85))
                                RecordStore.vl(index) = CInt(ScoreHelpers.RandomBetween(10, 25))
                                RecordStore.vk(index) = CInt(ScoreHelpers.RandomBetween(5, 15))

                            Case "Activity"
                                ' This label favors vk instead.
                                RecordStore.vi(index) = CInt(ScoreHelpers.RandomBetween(5, 15))
                                RecordStore.vj(index) = CInt(ScoreHelpers.RandomBetween(5, 15))
                                RecordStore.vl(index) = CInt(ScoreHelpers.RandomBetween(5, 15))
                                RecordStore.vk(index) = CInt(ScoreHelpers.RandomBetween(75, 85))

                        End Select
                    Else
                        RecordStore.vi(index) = CInt(parts(70))
                        RecordStore.vj(index) = CInt(parts(72))
                        RecordStore.vl(index) = CInt(parts(74))
                        RecordStore.vk(index) = CInt(parts(76))
                    End If

                    ' vm, vn, vp and vo are 12-column rows read from consecutive even fields:
                    ' column c of vm comes from part 78 + 2c, so column 11 comes from part 100.
                    RecordStore.vm(index, 0) = CInt(parts(78))
                    RecordStore.vm(index, 1) = CInt(parts(80))
                    RecordStore.vm(index, 2) = CInt(parts(82))
                    RecordStore.vm(index, 3) = CInt(parts(84))
                    RecordStore.vm(index, 4) = CInt(parts(86))
                    RecordStore.vm(index, 5) = CInt(parts(88))
                    RecordStore.vm(index, 6) = CInt(parts(90))
                    RecordStore.vm(index, 7) = CInt(parts(92))
                    RecordStore.vm(index, 8) = CInt(parts(94))
                    RecordStore.vm(index, 9) = CInt(parts(96))
                    RecordStore.vm(index, 10) = CInt(parts(98))
                    RecordStore.vm(index, 11) = CInt(parts(100))

                    RecordStore.vn(index, 0) = CInt(parts(102))
                    RecordStore.vn(index, 1) = CInt(parts(104))
                    RecordStore.vn(index, 2) = CInt(parts(106))
                    RecordStore.vn(index, 3) = CInt(parts(108))
                    RecordStore.vn(index, 4) = CInt(parts(110))
                    RecordStore.vn(index, 5) = CInt(parts(112))
                    RecordStore.vn(index, 6) = CInt(parts(114))
                    RecordStore.vn(index, 7) = CInt(parts(116))
                    RecordStore.vn(index, 8) = CInt(parts(118))
                    RecordStore.vn(index, 9) = CInt(parts(120))
                    RecordStore.vn(index, 10) = CInt(parts(122))
                    RecordStore.vn(index, 11) = CInt(parts(124))

                    RecordStore.vp(index, 0) = CInt(parts(126))
                    RecordStore.vp(index, 1) = CInt(parts(128))
                    RecordStore.vp(index, 2) = CInt(parts(130))
                    RecordStore.vp(index, 3) = CInt(parts(132))
                    RecordStore.vp(index, 4) = CInt(parts(134))
                    RecordStore.vp(index, 5) = CInt(parts(136))
                    RecordStore.vp(index, 6) = CInt(parts(138))
                    RecordStore.vp(index, 7) = CInt(parts(140))
                    RecordStore.vp(index, 8) = CInt(parts(142))
                    RecordStore.vp(index, 9) = CInt(parts(144))
                    RecordStore.vp(index, 10) = CInt(parts(146))
                    RecordStore.vp(index, 11) = CInt(parts(148))

                    RecordStore.vo(index, 0) = CInt(parts(150))
                    RecordStore.vo(index, 1) = CInt(parts(152))
                    RecordStore.vo(index, 2) = CInt(parts(154))
                    RecordStore.vo(index, 3) = CInt(parts(156))
                    RecordStore.vo(index, 4) = CInt(parts(158))
                    RecordStore.vo(index, 5) = CInt(parts(160))
                    RecordStore.vo(index, 6) = CInt(parts(162))
                    RecordStore.vo(index, 7) = CInt(parts(164))
                    RecordStore.vo(index, 8) = CInt(parts(166))
                    RecordStore.vo(index, 9) = CInt(parts(168))
                    RecordStore.vo(index, 10) = CInt(parts(170))
                    RecordStore.vo(index, 11) = CInt(parts(172))

                    ' The date fields use the en-US culture set at the top; text that is not a
                    ' date throws InvalidCastException and aborts the import through the Catch.
                    RecordStore.vq(index) = CDate(parts(174))
                    RecordStore.vr(index) = CBool(parts(176))
                    RecordStore.vs(index) = CDate(parts(178))

                    RecordStore.vt(index) = CInt(parts(180))
                    RecordStore.vu(index) = CInt(parts(182))
                    RecordStore.vv(index) = CInt(parts(184))
                    RecordStore.vw(index) = CInt(parts(186))
                    RecordStore.vx(index) = CInt(parts(188))
                    RecordStore.vy(index) = CInt(parts(190))

                    ' CLng accepts values beyond Integer's ±2,147,483,647 range, which CInt would
                    ' reject with OverflowException; it rounds fractions the same way CInt does.
                    RecordStore.vz(index) = CLng(parts(192))
                    RecordStore.wa(index) = CLng(parts(194))
                    RecordStore.wb(index) = CLng(parts(196))
                    RecordStore.wc(index) = CLng(parts(198))
                    RecordStore.wd(index) = CLng(parts(200))

                    ' The wc, wa and wd values parsed just above are overwritten here by
                    ' ComputeTierValue, so their text is only validated and never kept; a bad
                    ' value in part 194, 198 or 200 still aborts the import. ComputeTierValue runs
                    ' after the slot's earlier fields are written and receives the slot index.
                    RecordStore.wc(index) = DataSeeder.ComputeTierValue(1, index, "imageTILculture.siya_rajasthani.png", 0, 0, 0, 0)
                    RecordStore.wa(index) = DataSeeder.ComputeTierValue(1, index, "imageTILculture.siya_maharastri.png", 0, 0, 0, 0)
                    RecordStore.wd(index) = DataSeeder.ComputeTierValue(1, index, "imageTILculture.siya_maithili.png", 0, 0, 0, 0)
                    RecordStore.wg(index) = CBool(parts(202))
                    RecordStore.wh(index) = parts(204)
                    RecordStore.wi(index) = parts(206)

                    RecordStore.wk(index) = CLng(parts(208))
                    RecordStore.wj(index) = CLng(parts(210))

                    RecordStore.wp(index) = CInt(parts(212))
                    RecordStore.wq(index) = CInt(parts(214))
                    RecordStore.wr(index) = CInt(parts(216))
                    RecordStore.ws(index) = CInt(parts(218))
                    RecordStore.wt(index) = CInt(parts(220))
                    RecordStore.wu(index) = CInt(parts(222))
                    RecordStore.wv(index) = CInt(parts(224))
                    RecordStore.ww(index) = CInt(parts(226))
                    RecordStore.wx(index) = CInt(parts(228))

                    RecordStore.wy(index) = CDate(parts(230))
                    RecordStore.wz(index) = CDate(parts(232))

                    RecordStore.xa(index) = CInt(parts(234))
                    RecordStore.xb(index) = CInt(parts(236))
                    RecordStore.xc(index) = CInt(parts(238))
                    RecordStore.xd(index) = CInt(parts(240))
                    RecordStore.xe(index) = CInt(parts(242))
                    RecordStore.xf(index) = CInt(parts(244))
                    RecordStore.xg(index) = CInt(parts(246))
                    RecordStore.xh(index) = CInt(parts(248))
                    RecordStore.xi(index) = CInt(parts(250))
                    RecordStore.xj(index) = CInt(parts(252))
                    RecordStore.xk(index) = CInt(parts(254))
                    RecordStore.xl(index) = CInt(parts(256))
                    RecordStore.xm(index) = CInt(parts(258))
                    RecordStore.xn(index) = CInt(parts(260))
                    RecordStore.xo(index) = CInt(parts(262))
                    RecordStore.xp(index) = CInt(parts(264))

                    RecordStore.xu(index) = CLng(parts(266))
                    RecordStore.xv(index) = CInt(parts(268))

                    RecordStore.xw(index) = CInt(parts(270))
                    RecordStore.xx(index) = CInt(parts(272))
                    RecordStore.xy(index) = CInt(parts(274))
                    RecordStore.xz(index) = CInt(parts(276))
                    RecordStore.ya(index) = parts(278)

                    RecordStore.yc(index) = parts(280)
                    RecordStore.yd(index) = CInt(parts(282))
                    ' ye is picked by ScoreHelpers.PickRandomCode, so part 284 is never read.
                    RecordStore.ye(index) = ScoreHelpers.PickRandomCode()
                    RecordStore.uq(index) = CBool(parts(286))

                    RecordStore.wf(index) = CDate(parts(288))
                    RecordStore.we(index) = CInt(parts(290))
                    RecordStore.yf(index) = CBool(parts(292))

                    RecordStore.yg(index) = CBool(parts(294))

                    RecordStore.xq(index) = CLng(parts(296))
                    RecordStore.xr(index) = CLng(parts(298))
                    RecordStore.xs(index) = CLng(parts(300))
                    RecordStore.xt(index) = CLng(parts(302))
                    RecordStore.yi(index) = CInt(parts(304))
                    RecordStore.yj(index) = CInt(parts(306))

                    ' The remaining fields are not in the record; they are reset to fixed starting
                    ' values, so nothing carries over from whatever occupied the slot before.
                    RecordStore.yk(index) = String.Empty
                    RecordStore.ym(index) = 50

                    ' The current character gets a wider random yn range: 75-170 instead of
                    ' 75-130.
                    If CurrentCharacterKey = RecordStore.ud(index) & ":" & RecordStore.ue(index) Then
                        RecordStore.yn(index) = CInt(ScoreHelpers.RandomBetween(75, 170))
                    Else
                        RecordStore.yn(index) = CInt(ScoreHelpers.RandomBetween(75, 130))
                    End If

                    RecordStore.yo(index) = False
                    RecordStore.yp(index) = False
                    RecordStore.yq(index) = 0

                    RecordStore.yr(index) = Nothing
                    RecordStore.ys(index) = Nothing

                    RecordStore.yt(index) = False
                    RecordStore.yu(index) = False
                    RecordStore.yv(index) = False
                    RecordStore.yw(index) = String.Empty
                    RecordStore.yx(index) = 0
                    RecordStore.yy(index) = 0
                    RecordStore.yz(index) = 0

                    ' za marks the slot as the current character, using the same key test as yn.
                    If CurrentCharacterKey = RecordStore.ud(index) & ":" & RecordStore.ue(index) Then
                        RecordStore.za(index) = True
                    Else
                        RecordStore.za(index) = False
                    End If

                    ' zb is set True only on this path, after every conversion has succeeded. zc
                    ' and zd take second copies of the text in parts 6 and 8, the same values
                    ' written to ug and uh.
                    RecordStore.zb(index) = True
                    RecordStore.zc(index) = parts(6)
                    RecordStore.zd(index) = parts(8)
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' parts is non-Nothing only after a free slot was found and the record split, so index
            ' then points at the slot being filled; clearing its ud lets a later import reuse that
            ' slot. A failure before the split, such as recordData being Nothing, leaves every
            ' slot as it was.
            If parts IsNot Nothing Then
                RecordStore.ud(index) = String.Empty
            End If
            ' The exception is swallowed after logging, so callers cannot tell that the import
            ' failed.
            ScoreHelpers.WriteErrorLog("Exception: " & ex.Message & ":" & ex.ToString)
        Finally
            index = 0
            parts = Nothing
        End Try
    End Sub

#End Region

End Module
