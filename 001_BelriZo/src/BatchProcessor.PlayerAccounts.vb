' Keeps per-player account state in module-level arrays indexed by player number, with
' AccountCodes tying each index to the code that other tables store. ResetPlayer strips one
' player's holdings, swaps their generated name for a free one, halves four ratings, resets the
' balance and posts a notice. SettleAccounts walks every player and posts tax, costs and base
' value through PostTransaction. AddStat and SubtractStat change one of the same four ratings by
' account code, with clamping.
Imports System.Threading
Imports System.Globalization

Partial Module BatchProcessor

    ''' <summary>
    ''' The steps run in order inside one Try. An exception is logged and swallowed, and whatever
    ''' changed before it stays changed, so the caller cannot tell a partial reset from a full one.
    ''' </summary>
    Public Sub ResetPlayer(ByVal player As Integer)
        Dim index, slot As Integer
        Dim newName, oldName As String
        Dim reduction As Integer
        Dim ex As System.Exception
        ' The culture is set on the thread and never restored, so later code on this thread also
        ' formats numbers the en-US way.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        index = 0 : slot = 0
        oldName = String.Empty : newName = String.Empty
        reduction = 0
        Try
            '------------------------------------
            '0. HAPUS DLR NAMA GRUP LAMA
            '------------------------------------
            '''OK
            For index = 0 To o.ta
                ' Every matching index is released, not only the first one. The account code is
                ' still written into yc even though up is emptied.
                If o.up(index) = AccountCodes(player) Then
                    o.vx(index) = 0
                    o.vy(index) = 0
                    o.uo(index) = False
                    o.up(index) = String.Empty
                    o.wf(index) = Nothing
                    o.yc(index) = CStr(AccountCodes(player))
                End If
            Next
            '''OK
            For index = 0 To o.tb
                If o.zj(index) = AccountCodes(player) Then
                    o.aao(index) = 0
                    o.aap(index) = 0
                    o.zi(index) = False
                    o.zj(index) = String.Empty
                    o.aaw(index) = Nothing
                    o.acp(index) = AccountCodes(player)
                End If
            Next
            ' The fixed bounds assume ManufacturerOwners has at least 171 entries and
            ' BookedStudioOwners at least 271. An index out of range throws, and the Catch then
            ' skips the rest of the reset.
            For index = 0 To 170
                If o.ManufacturerOwners(index) = AccountCodes(player) Then
                    o.ManufacturerOwners(index) = String.Empty
                End If
            Next
            For index = 0 To 270
                If o.BookedStudioOwners(index) = AccountCodes(player) Then
                    o.BookedStudioOwners(index) = String.Empty
                End If
            Next
            '------------------------------------
            '1. HAPUS DLR NAMA DKN
            '------------------------------------
            For index = 0 To 250
                ' Only the first index whose name equals the player's current name triggers a
                ' swap, because newName is set once a replacement is found. Example: the current
                ' name equals GeneratedNames(7) and Claims(3) is the first empty claim, so the
                ' player takes name 3, slot 3 is claimed and slot 7 is freed. If no free slot
                ' exists, newName stays empty, the name is unchanged, and the notice below is
                ' built with an empty new name.
                If newName = String.Empty AndAlso CurrentNames(player) = GeneratedNames(index) Then
                    oldName = GeneratedNames(index)
                    slot = 1
                    ' The search starts at 1, so slot 0 is never handed out. It also skips slots
                    ' with the same name, so the player really does get a different name.
                    Do
                        If Claims(slot) = String.Empty And GeneratedNames(slot) <> GeneratedNames(index) Then
                            CurrentNames(player) = GeneratedNames(slot)
                            PrimaryNames(player) = GeneratedNames(slot)
                            newName = GeneratedNames(slot)
                            Claims(slot) = AccountCodes(player)
                            Exit Do
                        End If
                        slot += 1
                    Loop Until slot > 250
                    ' The old slot is freed after the search, so it cannot be chosen as its own
                    ' replacement. It is freed even when no replacement was found.
                    Claims(index) = String.Empty
                End If
            Next
            '------------------------------------
            '2. HAPUS DLR JABATA
            '------------------------------------
            '.pembina
            reduction = CInt(IncomeRatings(player) * 50 / 100)
            ' Each rating loses half, and CInt rounds a .5 result to the even number. A rating of
            ' 45 loses 22 and keeps 23, while a rating of 47 loses 24 and also keeps 23.
            IncomeRatings(player) = IncomeRatings(player) - reduction
            '.ldown
            reduction = CInt(CreditRatings(player) * 50 / 100)
            CreditRatings(player) = CreditRatings(player) - reduction
            '.ka
            reduction = CInt(Agility(player) * 50 / 100)
            Agility(player) = Agility(player) - reduction
            '.scaev
            reduction = CInt(ExpenseRatings(player) * 50 / 100)
            ExpenseRatings(player) = ExpenseRatings(player) - reduction
            '------------------------------------
            '4. HAPUS SALDO KOPERASI
            '------------------------------------
            BalanceTotals(player) = 10000000
            '''ADD CIRCULAR KOPERASI
            SessionTables.fe(1, 1, String.Concat(AccountCodes(player), " telah didepositokan "), String.Concat("Circular Koperasi: ", AccountCodes(player), " telah keluar dari Koperasi melalui Last Will with Will; sebanyak ", oldName, StringDecoder.GetString(1203326333), newName, StringDecoder.GetString(1203326236), AccountCodes(player), StringDecoder.GetString(1203326709)), "01-01-1900 00:00:00", AccountCodes(player), "Koperasi", False, String.Empty, String.Empty)
        Catch ex
            ' The error is logged with its message and full exception text and is not rethrown.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & ControlChars.NewLine & ex.ToString)
        Finally
            index = 0 : slot = 0
            oldName = Nothing : newName = Nothing
            reduction = 0
        End Try
    End Sub
    ''' <summary>
    ''' A player is skipped when their code is empty or when Incomes plus Bonuses plus DemandTotals
    ''' is not above zero. Every other player gets postings in this order: tax on their first
    ''' claimed slot, then costs, then base value. Because the Try wraps the whole loop, an
    ''' exception stops postings for all later players.
    ''' </summary>
    Public Sub SettleAccounts()
        Dim costs, total As Long
        Dim player, slot As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim ex As System.Exception
        Dim baseValue As Long
        baseValue = 0
        costs = 0 : total = 0
        slot = 0 : player = 0
        Try
            For player = 0 To RecordStore.MaxIndex
                If AccountCodes(player) <> String.Empty Then
                    If (Incomes(player) + Bonuses(player) + DemandTotals(player)) > 0 Then
                        '------------------------------------
                        '2. KURANGI ASET
                        '------------------------------------
                        ComputeEntryTotals(player)
                        ' BaseValues is read only after ComputeEntryTotals has run for this
                        ' player.
                        baseValue = BaseValues(player)
                        '''WAKTU KURANGI ASET; PENGELUARAN RUTIN DLL
                        costs = (Incomes(player) + Bonuses(player) + DemandTotals(player) + Interests(player) + Expenses(player))
                        total = baseValue + costs
                        slot = 0
                        Do
                            ' Only the first slot from 0 to 250 claimed by this account is taxed,
                            ' at 12% of its ItemValues entry rounded by CLng, so 2500000 gives
                            ' 300000. An account with no claimed slot gets no tax posting but
                            ' still gets the other two.
                            If Claims(slot) = AccountCodes(player) Then
                                '''PAJAK GAJI
                                PostTransaction(AccountCodes(player), StringDecoder.GetString(1203325261), CLng(ItemValues(slot) * 12 / 100), String.Empty, StringDecoder.GetString(1203326924))
                                Exit Do
                            End If
                            slot += 1
                        Loop Until slot > 250
                        '''BAYAR BUNGA ASMAN
                        PostTransaction(AccountCodes(player), StringDecoder.GetString(1203325261), costs, String.Empty, StringDecoder.GetString(1203326924))
                        '''BAYAR NERIM ASMAN
                        PostTransaction(AccountCodes(player), StringDecoder.GetString(1203342251), baseValue, String.Empty, StringDecoder.GetString(1203326924))
                    End If
                End If
            Next
        Catch ex
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & ControlChars.NewLine & ex.ToString)
        Finally
            baseValue = 0
            costs = 0 : total = 0
            player = 0 : slot = 0
        End Try
    End Sub
    ''' <summary>
    ''' Finds the first player whose code equals accountCode and adds amount to the rating that
    ''' statName selects, capped at 100. Every case ends with Exit For, so only that first player is
    ''' touched. There is no lower bound, so a negative amount can push a rating below zero. With no
    ''' Catch, exceptions go to the caller.
    ''' </summary>
    Public Sub AddStat(ByVal accountCode As String, ByVal amount As Integer, ByVal statName As String)
        Dim player As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        player = 0
        Try
            For player = 0 To RecordStore.MaxIndex
                If accountCode = AccountCodes(player) Then
                    Select Case statName
                        ' statName has to equal the text that StringDecoder returns for one of
                        ' these numbers. Any other text leaves every rating unchanged.
                        Case StringDecoder.GetString(1203341748)
                            '.pembina
                            IncomeRatings(player) = IncomeRatings(player) + amount
                            '.< 100%
                            If IncomeRatings(player) > 100 Then IncomeRatings(player) = 100
                            Exit For
                        Case StringDecoder.GetString(1203340676)
                            '.ldown
                            CreditRatings(player) = CreditRatings(player) + amount
                            '.< 100%
                            If CreditRatings(player) > 100 Then CreditRatings(player) = 100
                            Exit For
                        Case StringDecoder.GetString(1203340685)
                            '.ka
                            Agility(player) = Agility(player) + amount
                            '.< 100%
                            If Agility(player) > 100 Then Agility(player) = 100
                            Exit For
                        Case StringDecoder.GetString(1203340690)
                            '.scaev
                            ExpenseRatings(player) = ExpenseRatings(player) + amount
                            '.< 100%
                            If ExpenseRatings(player) > 100 Then ExpenseRatings(player) = 100
                            Exit For
                        Case Else
                            Exit For
                    End Select
                End If
            Next
        Finally
            player = 0
        End Try
    End Sub
    ''' <summary>
    ''' Works like AddStat but subtracts amount and floors the rating at 0. There is no upper cap,
    ''' so a negative amount can raise a rating past 100.
    ''' </summary>
    Public Sub SubtractStat(ByVal accountCode As String, ByVal amount As Integer, ByVal statName As String)
        Dim player As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        player = 0
        Try
            For player = 0 To RecordStore.MaxIndex
                If accountCode = AccountCodes(player) Then
                    Select Case statName
                        ' The keys for CreditRatings, Agility and ExpenseRatings use the same
                        ' numbers as in AddStat, but the IncomeRatings key uses a different
                        ' number.
                        Case StringDecoder.GetString(1203340776)
                            '.pembina
                            IncomeRatings(player) = IncomeRatings(player) - amount
                            '<0
                            If IncomeRatings(player) < 0 Then
                                IncomeRatings(player) = 0
                            End If
                            Exit For
                        Case StringDecoder.GetString(1203340676)
                            '.ldown
                            CreditRatings(player) = CreditRatings(player) - amount
                            '<0
                            If CreditRatings(player) < 0 Then
                                CreditRatings(player) = 0
                            End If
                            Exit For
                        Case StringDecoder.GetString(1203340685)
                            '.ka
                            Agility(player) = Agility(player) - amount
                            '<0
                            If Agility(player) < 0 Then
                                Agility(player) = 0
                            End If
                            Exit For
                        Case StringDecoder.GetString(1203340690)
                            '.scaev
                            ExpenseRatings(player) = ExpenseRatings(player) - amount
                            '<0
                            If ExpenseRatings(player) < 0 Then
                                ExpenseRatings(player) = 0
                            End If
                            Exit For
                        Case Else
                            Exit For
                    End Select
                End If
            Next
        Finally
            player = 0
        End Try
    End Sub
End Module
