' Fills the first free slot of the RecordStore parallel arrays from a caret-separated line, and
' separately picks one eligible entry from another group of RecordStore arrays, bounded by
' RecordStore.ta, at random for StateUpdater.ApplyRecordChange. ParseRecord finds a slot whose zf
' key is empty and copies typed fields from the line into it. It sets the remaining fields from
' constants, ScoreHelpers random draws, and whether the slot's key matches CurrentCharacterKey.
' PickRandomSlot collects the keys of entries that pass three tests on ud, ul and up, draws one,
' then rescans to find its index. Both methods set the thread culture first and log errors through
' ScoreHelpers.WriteErrorLog instead of throwing.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.Text
Imports System.Globalization

Partial Module RecordBuilder

    ''' <summary>
    ''' Stores the line id in the first slot from 0 to RecordStore.tb whose zf is empty and then
    ''' stops. When no slot is empty the call changes nothing, and the split only happens for the
    ''' slot being filled.
    ''' </summary>
    Private Sub ParseRecord(ByVal id As String)
        ' The culture is set before any parsing because CInt, CLng, CBool and CDate on strings
        ' read numbers, booleans and dates using the thread's current culture. The setting stays
        ' on the thread after the method returns.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' i is declared outside the Try so the Catch can clear the key of the slot that was being
        ' filled when the error occurred.
        Dim i As Integer = Nothing
        Dim shl As String() = Nothing

        Try
            For i = 0 To RecordStore.tb
                ' If the line's first field is empty, zf(i) is still empty after filling, so on
                ' the next call this slot passes this test again and is overwritten.
                If RecordStore.zf(i) = String.Empty Then
                    shl = Nothing
                    shl = id.Split("^"c)
                    ' Only even-numbered fields of the split line are read, up to index 288, so a
                    ' line needs at least 289 fields. A shorter line throws partway through, after
                    ' zf(i) is already set. The slot key is then cleared again so the slot counts
                    ' as free, and the error is logged rather than rethrown.
                    RecordStore.zf(i) = CStr(shl(0))
                    RecordStore.zg(i) = CStr(shl(2))
                    RecordStore.zh(i) = CInt(shl(4))
                    RecordStore.zi(i) = CBool(shl(6))
                    RecordStore.zj(i) = CStr(shl(8))
                    RecordStore.zk(i) = CStr(shl(10))
                    RecordStore.zl(i) = CStr(shl(12))
                    RecordStore.zm(i, 0) = CStr(shl(14))
                    RecordStore.zm(i, 1) = CStr(shl(16))
                    RecordStore.zm(i, 2) = CStr(shl(18))
                    RecordStore.zm(i, 3) = CStr(shl(20))
                    RecordStore.zo(i) = CInt(shl(22))
                    RecordStore.zp(i) = CInt(shl(24))
                    RecordStore.zq(i) = CInt(shl(26))
                    RecordStore.zr(i) = CInt(shl(28))
                    RecordStore.zs(i) = CInt(shl(30))
                    RecordStore.zt(i) = CInt(shl(32))
                    RecordStore.zu(i) = CInt(shl(34))
                    RecordStore.zv(i) = CBool(shl(36))
                    RecordStore.zw(i, 0) = CStr(shl(38))
                    RecordStore.zw(i, 1) = CStr(shl(40))
                    RecordStore.zw(i, 2) = CStr(shl(42))
                    RecordStore.zw(i, 3) = CStr(shl(44))
                    RecordStore.zw(i, 4) = CStr(shl(46))
                    RecordStore.zw(i, 5) = CStr(shl(48))
                    RecordStore.zx(i) = CInt(shl(50))
                    ' Fields 52, 54 and 56 of the line are skipped. zy and aaa always start at
                    ' 100, and zz is drawn from ScoreHelpers.RandomBetween(70, 100).
                    RecordStore.zy(i) = 100
                    RecordStore.zz(i) = CInt(ScoreHelpers.RandomBetween(70, 100))

                    '*Conditioning

                    RecordStore.aaa(i) = 100
                    RecordStore.aab(i) = CBool(shl(58))
                    RecordStore.aac(i) = CInt(shl(60))
                    RecordStore.aad(i) = CInt(shl(62))
                    RecordStore.aae(i) = CInt(shl(64))
                    RecordStore.aaf(i) = CInt(shl(66))

                    ' aag, aah, aai and aaj come from fields 68 to 74 of the line, except for the
                    ' slot whose key equals a non-empty CurrentCharacterKey. That slot gets random
                    ' values instead, and only one of the four gets the 75 to 85 range.
                    If CurrentCharacterKey <> String.Empty Then
                        If RecordStore.zf(i) = CurrentCharacterKey Then
                            ' BatchProcessor.AccountTypes(0) picks which value gets the high
                            ' range: aag in the first case, aah in the second and third, and aai
                            ' in the fourth. If no case matches, the four fields are not assigned
                            ' and keep whatever this slot held before.
                            Select Case BatchProcessor.AccountTypes(0)
                                Case StringDecoder.GetString(1203340776)
                                    RecordStore.aag(i) = CInt(ScoreHelpers.RandomBetween(75, 85)) 'strength
                                    RecordStore.aah(i) = CInt(ScoreHelpers.RandomBetween(10, 25)) 'end
                                    RecordStore.aaj(i) = CInt(ScoreHelpers.RandomBetween(10, 25)) 'spd
                                    RecordStore.aai(i) = CInt(ScoreHelpers.RandomBetween(5, 15)) 'tec
                                Case StringDecoder.GetString(1203340676)
                                    RecordStore.aag(i) = CInt(ScoreHelpers.RandomBetween(10, 25)) 'strength
                                    RecordStore.aah(i) = CInt(ScoreHelpers.RandomBetween(75, 85)) 'end
                                    RecordStore.aaj(i) = CInt(ScoreHelpers.RandomBetween(10, 25)) 'spd
                                    RecordStore.aai(i) = CInt(ScoreHelpers.RandomBetween(5, 15)) 'tec
                                Case StringDecoder.GetString(1203340685)
                                    RecordStore.aag(i) = CInt(ScoreHelpers.RandomBetween(10, 25)) 'strength
                                    RecordStore.aah(i) = CInt(ScoreHelpers.RandomBetween(75, 85)) 'end
                                    RecordStore.aaj(i) = CInt(ScoreHelpers.RandomBetween(10, 25)) 'spd
                                    RecordStore.aai(i) = CInt(ScoreHelpers.RandomBetween(5, 15)) 'tec
                                Case StringDecoder.GetString(1203340690)
                                    RecordStore.aag(i) = CInt(ScoreHelpers.RandomBetween(5, 15)) 'strength
                                    RecordStore.aah(i) = CInt(ScoreHelpers.RandomBetween(5, 15)) 'end
                                    RecordStore.aaj(i) = CInt(ScoreHelpers.RandomBetween(5, 15)) 'spd
                                    RecordStore.aai(i) = CInt(ScoreHelpers.RandomBetween(75, 85)) 'tec
                            End Select
                        Else
                            RecordStore.aag(i) = CInt(shl(68)) 'strength
                            RecordStore.aah(i) = CInt(shl(70)) 'end
                            RecordStore.aai(i) = CInt(shl(72)) 'tec
                            RecordStore.aaj(i) = CInt(shl(74)) 'spd
                        End If
                    Else
                        RecordStore.aag(i) = CInt(shl(68)) 'strength
                        RecordStore.aah(i) = CInt(shl(70)) 'end
                        RecordStore.aai(i) = CInt(shl(72)) 'tec
                        RecordStore.aaj(i) = CInt(shl(74)) 'spd
                    End If


                    ' aak, aal, aam and aan each take twelve columns of row i, read from runs of
                    ' even fields starting at 76, 100, 124 and 148. For example, aal(i, 3) comes
                    ' from field 100 + 2 * 3 = 106.
                    RecordStore.aak(i, 0) = CInt(shl(76))
                    RecordStore.aak(i, 1) = CInt(shl(78))
                    RecordStore.aak(i, 2) = CInt(shl(80))
                    RecordStore.aak(i, 3) = CInt(shl(82))
                    RecordStore.aak(i, 4) = CInt(shl(84))
                    RecordStore.aak(i, 5) = CInt(shl(86))
                    RecordStore.aak(i, 6) = CInt(shl(88))
                    RecordStore.aak(i, 7) = CInt(shl(90))
                    RecordStore.aak(i, 8) = CInt(shl(92))
                    RecordStore.aak(i, 9) = CInt(shl(94))
                    RecordStore.aak(i, 10) = CInt(shl(96))
                    RecordStore.aak(i, 11) = CInt(shl(98))
                    RecordStore.aal(i, 0) = CInt(shl(100))
                    RecordStore.aal(i, 1) = CInt(shl(102))
                    RecordStore.aal(i, 2) = CInt(shl(104))
                    RecordStore.aal(i, 3) = CInt(shl(106))
                    RecordStore.aal(i, 4) = CInt(shl(108))
                    RecordStore.aal(i, 5) = CInt(shl(110))
                    RecordStore.aal(i, 6) = CInt(shl(112))
                    RecordStore.aal(i, 7) = CInt(shl(114))
                    RecordStore.aal(i, 8) = CInt(shl(116))
                    RecordStore.aal(i, 9) = CInt(shl(118))
                    RecordStore.aal(i, 10) = CInt(shl(120))
                    RecordStore.aal(i, 11) = CInt(shl(122))
                    RecordStore.aam(i, 0) = CInt(shl(124))
                    RecordStore.aam(i, 1) = CInt(shl(126))
                    RecordStore.aam(i, 2) = CInt(shl(128))
                    RecordStore.aam(i, 3) = CInt(shl(130))
                    RecordStore.aam(i, 4) = CInt(shl(132))
                    RecordStore.aam(i, 5) = CInt(shl(134))
                    RecordStore.aam(i, 6) = CInt(shl(136))
                    RecordStore.aam(i, 7) = CInt(shl(138))
                    RecordStore.aam(i, 8) = CInt(shl(140))
                    RecordStore.aam(i, 9) = CInt(shl(142))
                    RecordStore.aam(i, 10) = CInt(shl(144))
                    RecordStore.aam(i, 11) = CInt(shl(146))
                    RecordStore.aan(i, 0) = CInt(shl(148))
                    RecordStore.aan(i, 1) = CInt(shl(150))
                    RecordStore.aan(i, 2) = CInt(shl(152))
                    RecordStore.aan(i, 3) = CInt(shl(154))
                    RecordStore.aan(i, 4) = CInt(shl(156))
                    RecordStore.aan(i, 5) = CInt(shl(158))
                    RecordStore.aan(i, 6) = CInt(shl(160))
                    RecordStore.aan(i, 7) = CInt(shl(162))
                    RecordStore.aan(i, 8) = CInt(shl(164))
                    RecordStore.aan(i, 9) = CInt(shl(166))
                    RecordStore.aan(i, 10) = CInt(shl(168))
                    RecordStore.aan(i, 11) = CInt(shl(170))
                    RecordStore.aao(i) = CInt(shl(172))
                    RecordStore.aap(i) = CInt(shl(174))
                    RecordStore.aaq(i) = CLng(shl(176))
                    RecordStore.aar(i) = CLng(shl(178))
                    RecordStore.aas(i) = CInt(shl(180))
                    RecordStore.aat(i) = CLng(shl(182))
                    RecordStore.aau(i) = CInt(shl(184))
                    RecordStore.aav(i) = CLng(shl(186))
                    ' CDate here and for acf and acg parses with the culture set at the top. Date
                    ' text in another format fails the whole line into the Catch.
                    RecordStore.aaw(i) = CDate(shl(188))
                    RecordStore.aax(i) = CBool(shl(190))
                    RecordStore.aay(i) = CStr(shl(192))
                    RecordStore.aaz(i) = CStr(shl(194))
                    RecordStore.aba(i) = CLng(shl(196))
                    RecordStore.abb(i) = CLng(shl(198))
                    RecordStore.abc(i) = CBool(shl(200))
                    RecordStore.abd(i) = CInt(shl(202))
                    RecordStore.abe(i) = CBool(shl(204))
                    RecordStore.abf(i) = CInt(shl(206))
                    RecordStore.abg(i) = CInt(shl(208))
                    RecordStore.abh(i) = CInt(shl(210))
                    RecordStore.abi(i) = CInt(shl(212))
                    RecordStore.abj(i) = CInt(shl(214))
                    RecordStore.abk(i) = CInt(shl(216))
                    RecordStore.abl(i) = CInt(shl(218))
                    RecordStore.abm(i) = CInt(shl(220))
                    RecordStore.abn(i) = CInt(shl(222))
                    RecordStore.abo(i) = CInt(shl(224))
                    RecordStore.abp(i) = CInt(shl(226))
                    RecordStore.abq(i) = CInt(shl(228))
                    RecordStore.abr(i) = CInt(shl(230))
                    RecordStore.abs(i) = CInt(shl(232))
                    RecordStore.abt(i) = CInt(shl(234))
                    RecordStore.abu(i) = CInt(shl(236))
                    RecordStore.abv(i) = CInt(shl(238))
                    RecordStore.abw(i) = CInt(shl(240))
                    RecordStore.abx(i) = CInt(shl(242))
                    RecordStore.aby(i) = CInt(shl(244))
                    RecordStore.abz(i) = CInt(shl(246))
                    RecordStore.aca(i) = CInt(shl(248))
                    RecordStore.acb(i) = CInt(shl(250))
                    RecordStore.acc(i) = CInt(shl(252))
                    RecordStore.acd(i) = CInt(shl(254))
                    RecordStore.ace(i) = CInt(shl(256))
                    RecordStore.acf(i) = CDate(shl(258))
                    RecordStore.acg(i) = CDate(shl(260))
                    ' ach is always True for a filled slot and field 262 is not read. Likewise,
                    ' acr comes from ScoreHelpers.PickRandomCode and field 280 is skipped.
                    RecordStore.ach(i) = True
                    RecordStore.aci(i) = CStr(shl(264))
                    RecordStore.acj(i) = CInt(shl(266))
                    RecordStore.ack(i) = CInt(shl(268))
                    RecordStore.acl(i) = CInt(shl(270))
                    RecordStore.acm(i) = CInt(shl(272))
                    RecordStore.acn(i) = CStr(shl(274))
                    RecordStore.acp(i) = CStr(shl(276))
                    RecordStore.acq(i) = CInt(shl(278))
                    RecordStore.acr(i) = ScoreHelpers.PickRandomCode()
                    RecordStore.acs(i) = CBool(shl(282))
                    RecordStore.act(i) = CBool(shl(284))
                    RecordStore.acu(i) = CInt(shl(286))
                    RecordStore.acv(i) = CStr(shl(288))
                    ' acw, acy, ada, adb and adc get fixed values rather than values from the
                    ' line.
                    RecordStore.acw(i) = String.Empty
                    RecordStore.acy(i) = 50
                    ' The slot matching CurrentCharacterKey draws acz from 75 to 170, and every
                    ' other slot from 75 to 130. When CurrentCharacterKey and the line's first
                    ' field are both empty, they compare equal, so that slot also takes the wider
                    ' range.
                    If CurrentCharacterKey = RecordStore.zf(i) Then
                        RecordStore.acz(i) = CInt(ScoreHelpers.RandomBetween(75, 170))
                    Else
                        RecordStore.acz(i) = CInt(ScoreHelpers.RandomBetween(75, 130))
                    End If
                    RecordStore.ada(i) = False
                    RecordStore.adb(i) = False
                    RecordStore.adc(i) = True

                    If CurrentCharacterKey = RecordStore.zf(i) Then
                        ' ade marks the slot keyed by CurrentCharacterKey, using the same
                        ' comparison as acz above, so both fields always agree.
                        RecordStore.ade(i) = True
                    Else
                        RecordStore.ade(i) = False
                    End If
                    Exit For
                End If
            Next i

        Catch ex As Exception
            ' Only zf is cleared. Fields assigned before the failing field keep their new values
            ' until the slot is filled again.
            RecordStore.zf(i) = String.Empty
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Resetting the locals has no effect outside the method, and RecordStore keeps
            ' everything assigned above.
            i = Nothing
            shl = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Chooses one entry among indexes 0 to RecordStore.ta with a non-empty ud, ul False and an
    ''' empty up, and calls StateUpdater.ApplyRecordChange(1, i, 0) for it at most once per call.
    ''' When no entry qualifies, it does nothing.
    ''' </summary>
    Private Sub PickRandomSlot()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer = Nothing
        Dim pick As Integer = Nothing
        Dim candidateCount As Integer = Nothing

        ' Every element starts as Nothing, which VB compares equal to String.Empty. Because
        ' entries are only added in order, each new key lands at index candidateCount.
        Dim candidateKeys(2000) As String
        Dim changeApplied As Boolean = Nothing

        Dim pos As Integer = Nothing

        Try
            For i = 0 To RecordStore.ta
                ' And evaluates all three conditions each time. The second pass repeats the same
                ' test so that both passes agree on which entries are eligible.
                If RecordStore.ud(i) <> String.Empty And RecordStore.ul(i) = False And RecordStore.up(i) = String.Empty Then
                    pos = Nothing
                    ' Only 2001 candidates fit. Later eligible entries are neither stored nor
                    ' counted in candidateCount.
                    For pos = 0 To 2000
                        If candidateKeys(pos) = String.Empty Then
                            ' The key joins ud and ue with the string from
                            ' StringDecoder.GetString(1203339491), so two entries share a
                            ' candidate key only when both parts match. Example: eligible entries
                            ' at 4, 9 and 12 fill slots 0, 1 and 2 and leave candidateCount at 3.
                            candidateKeys(pos) = RecordStore.ud(i) & StringDecoder.GetString(1203339491) & RecordStore.ue(i)
                            candidateCount += 1
                            Exit For
                        End If
                    Next pos
                End If
            Next i

            ' candidateCount counts the stored candidates, so zero means nothing was eligible and the draw is
            ' skipped.
            If candidateCount > 0 Then
                Do Until changeApplied
                    ' Slots 0 to candidateCount - 1 hold the collected keys. Every key built here starts with
                    ' a non-empty ud value, so a draw that lands on an unfilled slot matches
                    ' nothing and the loop draws again.
                    pick = CInt(ScoreHelpers.RandomBetween(0, candidateCount))
                    ' Continuing the example, a pick of 1 matches only the key stored from index
                    ' 9. The rescan applies the change to entry 9 and sets changeApplied, which
                    ' ends the Do loop.
                    For i = 0 To RecordStore.ta
                        If RecordStore.ud(i) <> String.Empty And RecordStore.ul(i) = False And RecordStore.up(i) = String.Empty Then
                            ' With duplicate keys, the lowest eligible index carrying that key
                            ' gets the change.
                            If RecordStore.ud(i) & StringDecoder.GetString(1203339491) & RecordStore.ue(i) = candidateKeys(pick) Then
                                ' Because the lowest index with a repeated key wins, that index is
                                ' chosen as often as its key appears among the candidates. Later
                                ' entries sharing the key are never chosen.
                                StateUpdater.ApplyRecordChange(1, i, 0)
                                changeApplied = True
                                Exit For
                            End If
                        End If
                    Next i
                Loop
            End If

        Catch ex As Exception
            ' An exception from ApplyRecordChange or the scans ends the draw. The error is logged
            ' and the method returns without retrying.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
            pick = Nothing
            candidateCount = Nothing
            ' Erase drops the candidate array. Like the other resets, it does not touch
            ' RecordStore, so any change already applied stays.
            Erase candidateKeys
            changeApplied = Nothing
            pos = Nothing
        End Try
    End Sub

End Module
