' Runs one sync pass of the simulation's scheduled work, keyed on RecordStore.Now2. RunSync sets
' the thread culture, then compares Now2, formatted with several patterns, against fixed strings
' to choose date-specific maintenance. It then runs a fixed pipeline, updating Progress and
' StatusText as it goes, and finishes with per-slot notices, an optional full reset and the ten
' WeekDates milestones. CheckExpiredItems walks the item and group tables and uses GetItemStatus
' and GetRetentionStatus to decide which records get a turn. The reset decision is made before any
' work starts but is carried out only near the end of the pass.
Imports System.Threading
Imports System.Globalization
Partial Module TurnProcessor
    Public ReservedCount As Integer
    ''' <summary>
    ''' Set by RunSync in steps from 0 up to 100, so code outside the routine can follow how far the
    ''' pass has got.
    ''' </summary>
    Public Progress As Integer
    ''' <summary>
    ''' Overwritten before each stage, so after a pass it holds the text of the last stage reached.
    ''' </summary>
    Public StatusText As String
    Public RunCount As Integer = 0
    Public StartDate As Date
    ''' <summary>
    ''' Compared with Now2 using Date equality, which includes the time of day, so the plain
    ''' SendMail call fires only on an exact match.
    ''' </summary>
    Public SyncDate As Date
    ''' <summary>
    ''' Reset to zero in only one of the date branches in RunSync.
    ''' </summary>
    Public BytesDone As Long
    Public BytesTotal As Long
    Public Checkpoint As Long
    ''' <summary>
    ''' Performs the full pass. Any exception aborts every remaining step, because all the work sits
    ''' inside a single Try, and is written to the error log.
    ''' </summary>
    Public Sub RunSync()
        ' Fixes the thread culture so that every Date.ToString comparison and CInt parse below
        ' uses the same formatting. Passing True lets user overrides of that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Dim todayText As String
        Dim triggerText As String
        Dim resetDue As Boolean = False
        triggerText = String.Empty
        ' Today's formatted value is computed once, using the same pattern as triggerText, so the
        ' two strings can be compared directly.
        todayText = RecordStore.Now2.ToString(StringDecoder.GetString(1203341104))

        ' Each stage depends on the ones before it, so an exception at any point skips everything
        ' after it, including the reset and the milestone handling.
        Try
            ' A Date equal to Nothing is the default Date, which is treated here as "no schedule
            ' yet". In that case BuildSchedule runs and triggerText stays empty, so resetDue
            ' cannot become True on this pass.
            If RecordBuilder.WeekDates(0) <> Nothing Then
                ' The trigger is 14 days before the first milestone. If WeekDates(0) is 20 days
                ' ahead, the reset fires on the pass whose Now2 is 6 days ahead.
                triggerText = RecordBuilder.WeekDates(0).AddDays(-14).ToString(StringDecoder.GetString(1203341104))
            ElseIf RecordBuilder.WeekDates(0) = Nothing Then
                RecordBuilder.BuildSchedule()
            End If
            ' This is the only place resetDue is set. It is acted on at the end of the pass, after
            ' the daily pipeline has run against the old tables.
            If RecordBuilder.WeekDates(0) <> Nothing And triggerText = todayText Then
                resetDue = True
            End If
            ' Blocks the calling thread for 800 ms before any work starts.
            Thread.Sleep(800)
            Progress = 0
            Progress = 10
            If RecordStore.Now2 = SyncDate Then SessionTables.SendMail()
            ' This block runs when Now2, formatted with this pattern, converts to the integer 1. A
            ' non-numeric result would make CInt throw, which the outer Catch turns into an
            ' aborted pass.
            If CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203310585))) = 1 Then
                ' The monthly steps run in this fixed order: duplicate removal, charges, loads,
                ' record processing, then liquidation and losses.
                SlotScheduler.RemoveDuplicateEntries()
                BatchProcessor.ApplyPeriodicCharges()
                HostNameTables.LoadCommands()
                HostNameTables.LoadPendingUpdates()
                StateUpdater.ProcessAllRecords()
                Gateway.LoadGroups()
                BatchProcessor.RefreshOrder()
                HostNameTables.LoadPaths()
                BatchProcessor.ProcessTimedEntries()
                HostNameTables.LoadPriorityHosts()
                StatusText = StringDecoder.GetString(1203333726)
                BatchProcessor.LiquidateDistressedEntries()
                StatusText = StringDecoder.GetString(1203333758)
                HostNameTables.LoadOriginalData()
                EconomyUpdater.ApplyRandomLosses()

                ' This is a two-way choice: one matching value settles the third pool, and every
                ' other value settles the second.
                If RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203333661) Then
                    BatchProcessor.SettleThirdPool()
                Else
                    BatchProcessor.SettleSecondPool()
                End If
                ' Twelve values are compared, and LoadPrefixes runs only on the first, fourth,
                ' seventh and tenth of them. The other branches do nothing.
                If RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203333661) Then
                    HostNameTables.LoadPrefixes()
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203333670) Then
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203333679) Then
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203333680) Then
                    HostNameTables.LoadPrefixes()
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203333689) Then
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203334082) Then
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203334091) Then
                    HostNameTables.LoadPrefixes()
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203334108) Then
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203334117) Then
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203334126) Then
                    HostNameTables.LoadPrefixes()
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203323919) Then
                ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203334135) Then
                End If
            End If

            ' Each branch of this chain matches one formatted value, so at most one of these
            ' maintenance sets runs per pass.
            If RecordStore.Now2.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203334136) Then
                StatusText = StringDecoder.GetString(1203334029)
                CheckExpiredItems()
                StatusText = StringDecoder.GetString(1203334059)
                QueueTables.ProcessQueue()
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354764) Then
                ' This is the heaviest branch. It processes pending entries, cleans folders and
                ' refreshes groups, then updates tracking, counters and the evaluation.
                ScoreHelpers.RemoveDuplicateEntries()
                StatusText = StringDecoder.GetString(1203333964)
                BatchProcessor.ProcessPending()
                StatusText = StringDecoder.GetString(1203333977)
                HostNameTables.CleanSourceFolders()
                HostNameTables.CleanTargetFolders()
                StatusText = StringDecoder.GetString(1203334014)
                Gateway.RefreshGroups()
                StatusText = StringDecoder.GetString(1203333922)
                BatchProcessor.ComputePercentages()
                HostNameTables.UpdateTrackingA()
                HostNameTables.UpdateTrackingB()
                RefreshCounters(False)
                StatusText = StringDecoder.GetString(1203334345)
                RunEvaluation(False)
                ' IsSyncing is cleared only in this branch.
                RecordStore.IsSyncing = False
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203334379) Then
                ' Slot renewal and the server status check come before the value recalculation,
                ' which in turn comes before the first pool is settled.
                SlotScheduler.RenewExpiredSlots()
                BatchProcessor.CheckServerStatus()
                EconomyUpdater.RecalculateAllValues()
                BatchProcessor.SettleFirstPool()
                BytesDone = 0
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203354878) Then
                ' Repeats the tracking, counter and evaluation tail of the earlier branch, without
                ' the pending processing or the folder cleanup.
                EconomyUpdater.RecalculateAllValues()
                HostNameTables.UpdateTrackingA()
                HostNameTables.UpdateTrackingB()
                RefreshCounters(False)
                StatusText = StringDecoder.GetString(1203334345)
                RunEvaluation(False)
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203342498)) = StringDecoder.GetString(1203342517) Then
                HostNameTables.UpdateShiftTracking()
            End If

            ' This chain uses the same pattern as todayText, and each branch fires on one specific
            ' formatted value of the current date.
            If RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203334394) Then
                StatusText = StringDecoder.GetString(1203334286)
                ScoreHelpers.PurgeOldEntries()
                StatusText = StringDecoder.GetString(1203334301)
                HostNameTables.SyncTablesA()
                HostNameTables.SyncTablesB()
                HostNameTables.SyncTablesC()
                HostNameTables.SyncTablesD()
                DataSeeder.ResetCounters()
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203334331) Then
                StatusText = StringDecoder.GetString(1203334223)
                ' Several branches repeat the same sequence: group alerts, then unit alerts, then
                ' SyncTablesA and SyncTablesB. The larger branches add assignments or further
                ' table syncs around it.
                RaiseGroupAlerts()
                StatusText = StringDecoder.GetString(1203334250)
                RaiseUnitAlerts()
                StatusText = StringDecoder.GetString(1203334301)
                HostNameTables.SyncTablesA()
                HostNameTables.SyncTablesB()
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203323436) Then
                StatusText = StringDecoder.GetString(1203334164)
                ' The value matched here also selects the market event and the monthly update
                ' later in the pass, so both happen on the same date after the pipeline.
                EconomyUpdater.AccrueInterest()
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203334197) Then
                StatusText = StringDecoder.GetString(1203334223)
                RaiseGroupAlerts()
                StatusText = StringDecoder.GetString(1203334250)
                RaiseUnitAlerts()
                StatusText = StringDecoder.GetString(1203334201)
                BatchProcessor.RunAssignments()
                ScoreHelpers.RemoveExpiredEntries()
                StatusText = StringDecoder.GetString(1203334623)
                StatusText = StringDecoder.GetString(1203334301)
                HostNameTables.SyncTablesA()
                HostNameTables.SyncTablesB()
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203334646) Then
                StatusText = StringDecoder.GetString(1203334223)
                RaiseGroupAlerts()
                StatusText = StringDecoder.GetString(1203334250)
                RaiseUnitAlerts()
                StatusText = StringDecoder.GetString(1203334301)
                HostNameTables.SyncTablesA()
                HostNameTables.SyncTablesB()
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203334650) Then
                StateUpdater.ProcessAllRecords()
                StatusText = StringDecoder.GetString(1203334542)
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203334566) Then
                HostNameTables.DeleteExpiredMembers()
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203334570) Then
                StatusText = StringDecoder.GetString(1203334223)
                RaiseGroupAlerts()
                StatusText = StringDecoder.GetString(1203334250)
                RaiseUnitAlerts()
                StatusText = StringDecoder.GetString(1203334201)
                BatchProcessor.RunAssignments()
                StatusText = StringDecoder.GetString(1203334301)
                HostNameTables.SyncTablesA()
                HostNameTables.SyncTablesB()
            End If

            ' Scans user slots 0 through 20, which is 21 slots. The first named user whose
            ' creation date formats to today's value runs its commands, and Exit Do limits this to
            ' one user per pass.
            i = 0
            Do
                If UserTables.UserNames(i) <> String.Empty And UserTables.UserCreated(i).ToString(StringDecoder.GetString(1203341104)) = RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) Then
                    UserTables.RunUserCommands(i)
                    StatusText = StringDecoder.GetString(1203334590)
                    Exit Do
                End If
                i = i + 1
            Loop Until i = 20 + 1

            ' From here the pipeline runs on every pass regardless of date, with Progress
            ' checkpoints from 20 to 90 marking its stages.
            Progress = 20
            StatusText = StringDecoder.GetString(1203334494)
            HostNameTables.CheckCommands()
            StatusText = StringDecoder.GetString(1203334525)
            HostNameTables.CheckQueue()
            StatusText = StringDecoder.GetString(1203334421)
            Progress = 40
            StatusText = StringDecoder.GetString(1203334449)
            ' RunTurn sits between the command and queue checks and the schedule and slot stages,
            ' so it sees commands checked earlier in the same pass.
            RunTurn()
            Progress = 50
            StatusText = StringDecoder.GetString(1203334864)
            HostNameTables.CheckSchedules()
            Progress = 60
            StatusText = StringDecoder.GetString(1203334909)
            SlotScheduler.ProcessSlots()
            Progress = 70
            StatusText = StringDecoder.GetString(1203334820)
            Recalculate()
            Progress = 80
            StatusText = StringDecoder.GetString(1203334740)
            HostNameTables.CheckReplacements()
            Progress = 90
            StatusText = StringDecoder.GetString(1203334770)
            BatchProcessor.ProcessDailyLedgers()
            StatusText = StringDecoder.GetString(1203334679)
            QueueTables.CopyQueueFiles()
            StatusText = StringDecoder.GetString(1203334696)
            ' The copy and record steps run after the ledgers, with no progress change until the
            ' pass completes.
            CopySnapshots()
            ProcessRecords()
            WatchEntries()

            ' The first value selects nothing here. The second is the same value that triggered
            ' AccrueInterest earlier.
            If RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203334394) Then
            ElseIf RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203323436) Then
                GameEngine.ApplyMarketEvent()
                GameEngine.ProcessMonthlyUpdate()
            End If
            ' On one specific date, records are generated and a single mail is sent with
            ' AccountCodes(0) among its arguments.
            If RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) = StringDecoder.GetString(1203335106) Then
                ItemCatalog.GenerateRecords()
                SessionTables.SendMail(1, 1, StringDecoder.GetString(1203335126), StringDecoder.GetString(1203335154), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203335408), False, String.Empty, String.Empty)
            End If
            ' Scans stamp slots 0 through 20. Unlike the user loop this one has no Exit Do, so
            ' every slot whose stamp formats to today sends its own notice.
            i = 0
            Do
                ' Default Date values mark empty slots and are skipped before formatting.
                If LegacyRecordTables.Stamps(i) <> Nothing Then
                    If LegacyRecordTables.Stamps(i).ToString(StringDecoder.GetString(1203341104)) = RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) Then
                        StatusText = StringDecoder.GetString(1203335297)
                        LegacyRecordTables.SendStampNotice(i)
                    End If
                End If
                i = i + 1
            Loop Until i = 20 + 1

            EconomyUpdater.ProcessPendingTrades()
            ' LastStatus rises by one per pass until it reaches 60. From then on each pass prunes
            ' instead, because nothing here lowers the counter. Starting from 0, the 61st pass is
            ' the first to prune.
            If BatchProcessor.LastStatus >= 60 Then
                BatchProcessor.PruneRecentEntries()
            Else
                BatchProcessor.LastStatus = BatchProcessor.LastStatus + 1
            End If


            ' Rebuilds all schedule tables, clears three archive flags and eight page flags
            ' (indices 0 to 7), disables the builder and sends two announcement mails. resetDue
            ' was fixed at the start of the pass, so rebuilding the tables here does not change
            ' that decision.
            If resetDue = True Then
                RecordBuilder.ClearAllTables()
                RecordBuilder.ReleaseStalePages()
                RecordBuilder.BuildRecords()
                RecordBuilder.BuildRecords2()
                RecordBuilder.Initialize()
                RecordBuilder.ArchiveFlags(0) = False
                RecordBuilder.ArchiveFlags(1) = False
                RecordBuilder.ArchiveFlags(2) = False
                RecordBuilder.PageFlagsA(0) = False
                RecordBuilder.PageFlagsA(1) = False
                RecordBuilder.PageFlagsA(2) = False
                RecordBuilder.PageFlagsA(3) = False
                RecordBuilder.PageFlagsA(4) = False
                RecordBuilder.PageFlagsA(5) = False
                RecordBuilder.PageFlagsA(6) = False
                RecordBuilder.PageFlagsA(7) = False
                RecordBuilder.IsEnabled = False
                SessionTables.SendMail(1, 1, StringDecoder.GetString(1203335321), StringDecoder.GetString(1203335233), StringDecoder.GetString(1203311073), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203335455), False, String.Empty, String.Empty)
                SessionTables.SendMail(1, 1, StringDecoder.GetString(1203335465), StringDecoder.GetString(1203335875), StringDecoder.GetString(1203311073), String.Empty, StringDecoder.GetString(1203335455), False, String.Empty, String.Empty)
                resetDue = False
            End If

            ' Checks milestone slots 0 through 9 against today. The first match acts and exits the
            ' loop, so at most one milestone fires per pass.
            i = 0
            Do
                If RecordBuilder.WeekDates(i) <> Nothing Then
                    If RecordBuilder.WeekDates(i).ToString(StringDecoder.GetString(1203341104)) = RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) Then
                        ' Slots 0 to 7 are team rounds. The mail uses the 1-based number, so index
                        ' 2 announces round 3.
                        If (i >= 0 And i <= 7) Then
                            RecordBuilder.ProcessTeam(i)
                            SessionTables.SendMail(1, 1, StringDecoder.GetString(1203336112) + CStr(i + 1) + StringDecoder.GetString(1203336012), StringDecoder.GetString(1203336025) + CStr(i + 1) + StringDecoder.GetString(1203335972), StringDecoder.GetString(1203311073), String.Empty, StringDecoder.GetString(1203335455), False, String.Empty, String.Empty)
                            Exit Do
                        ElseIf i = 8 Then
                            RecordBuilder.RunSimulation()
                            SessionTables.SendMail(1, 1, StringDecoder.GetString(1203336419), StringDecoder.GetString(1203336329), StringDecoder.GetString(1203311073), String.Empty, StringDecoder.GetString(1203335455), False, String.Empty, String.Empty)
                            Exit Do
                        ElseIf i = 9 Then
                            ' The last milestone closes the cycle. It reports, refreshes items and
                            ' moves all ten dates forward a year, which also moves the next reset
                            ' trigger forward a year.
                            RecordBuilder.BuildReport()
                            RecordBuilder.RefreshItems()
                            For k As Integer = 0 To 9
                                ' AddYears keeps the month and day where it can. A leap-day date
                                ' becomes the 28th of February in a non-leap year.
                                RecordBuilder.WeekDates(k) = RecordBuilder.WeekDates(k).AddYears(1)
                            Next
                            Exit Do
                        End If
                    End If
                End If
                i = i + 1
            Loop Until i = 9 + 1
            Progress = 100
            StatusText = StringDecoder.GetString(1203336669)
        Catch ex As Exception
            ' The log entry holds a fixed prefix, the short message and then the full exception
            ' text with its stack trace.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = Nothing
            resetDue = Nothing
            triggerText = Nothing
            todayText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Selects records that are due for a turn. Items must be named, unlocked, active, not owned by
    ''' AccountCodes(0), have level 80 or more, have a non-empty owner and carry a special code.
    ''' Groups use the same filter but without the lock and code checks.
    ''' </summary>
    Private Sub CheckExpiredItems()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Dim total As Integer = 0
        Dim startIndex As Integer = 0

        ' The upper bound ItemMaxIndex is inclusive.
        For i = startIndex To RecordStore.ItemMaxIndex
            If RecordStore.ItemNames(i) <> String.Empty And RecordStore.ItemLocked(i) = False And RecordStore.ItemActive(i) = True And RecordStore.ItemOwners(i) <> BatchProcessor.AccountCodes(0) Then
                If RecordStore.ItemLevels(i) >= 80 And RecordStore.ItemOwners(i) <> String.Empty Then
                    If ScoreHelpers.IsSpecialCode(RecordStore.ItemCodes(i)) Then
                        Dim status As String = String.Empty
                        ' An unset check date counts as due. The status check and the service
                        ' check below are independent, so one item can receive both
                        ' ProcessEntityTurn and ProcessRecord in the same pass.
                        If RecordStore.ItemCheckDates(i) = Nothing Or RecordStore.ItemCheckDates(i) < RecordStore.Now2 Then
                            status = GetItemStatus(i)
                            ' This compared value is the one GetItemStatus returns for an unset or
                            ' overdue check date.
                            If status = StringDecoder.GetString(1203336681) Then
                                ProcessEntityTurn(i, False)
                            End If
                        End If

                        If RecordStore.ItemServiceDates(i) = Nothing Or RecordStore.ItemServiceDates(i) < RecordStore.Now2 Then
                            ProcessRecord(i)
                        End If
                    End If
                End If
            End If
        Next

        For i = 0 To RecordStore.GroupMaxIndex
            If RecordStore.GroupNames(i) <> String.Empty And RecordStore.GroupActive(i) = True And RecordStore.GroupOwners(i) <> BatchProcessor.AccountCodes(0) Then
                If RecordStore.GroupLevels(i) >= 80 And RecordStore.GroupOwners(i) <> String.Empty Then
                    ' Unlike items, groups have their retention status evaluated on every pass.
                    ' GetRetentionStatus handles an unset check date itself.
                    Dim groupStatus As String = GetRetentionStatus(i)
                    If groupStatus = StringDecoder.GetString(1203336681) Then
                        ProcessCompanyTurn(i)
                    End If

                    ' As with items, an unset or past service date triggers ProcessTurn
                    ' independently of the status branch.
                    If RecordStore.GroupServiceDates(i) = Nothing Or RecordStore.GroupServiceDates(i) < RecordStore.Now2 Then
                        ProcessTurn(i)
                    End If
                End If
            End If
        Next

        i = Nothing
        total = Nothing
        startIndex = Nothing
    End Sub
    ''' <summary>
    ''' Returns one of two fixed strings. It starts with the "not due" value, and an unset check
    ''' date yields the "due" value that CheckExpiredItems looks for. Otherwise the record is
    ''' evaluated only when the random roll equals 3.
    ''' </summary>
    Public Function GetItemStatus(ByVal index As Integer) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim result As String = String.Empty
        Dim daysElapsed As Integer = 0
        Dim roll As Integer = ScoreHelpers.RandomBetween(1, 3)

        Try
            result = StringDecoder.GetString(1203336691)
            If RecordStore.ItemCheckDates(index) = Nothing Then
                result = StringDecoder.GetString(1203336681)
            ElseIf roll = 3 Then
                ' Counts whole days from the last check up to Now2.
                daysElapsed = DateDiff(DateInterval.Day, RecordStore.ItemCheckDates(index), RecordStore.Now2)
                ' The threshold depends on the item's age. Items up to 29 months old become due
                ' after more than 240 days, and older items after more than 300. For example, a
                ' 12-month-old item last checked 250 days ago is due on a roll of 3, while a
                ' 40-month-old item would not be.
                If CInt(ScoreHelpers.MonthsBetween(RecordStore.ItemStartDates(index), RecordStore.Now2)) <= 29 Then
                    If daysElapsed > 240 Then
                        Return StringDecoder.GetString(1203336681)
                    Else
                        Return StringDecoder.GetString(1203336691)
                    End If
                ElseIf CInt(ScoreHelpers.MonthsBetween(RecordStore.ItemStartDates(index), RecordStore.Now2)) > 29 Then
                    If daysElapsed > 300 Then
                        Return StringDecoder.GetString(1203336681)
                    Else
                        Return StringDecoder.GetString(1203336691)
                    End If
                End If
            End If
            Return result

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
            ' On an exception the function returns whatever result held at that moment, normally
            ' the "not due" value.
            Return result
        Finally
            result = Nothing
            daysElapsed = 0
            roll = 0
        End Try
    End Function
    ''' <summary>
    ''' Uses the same two strings and the same random gate as GetItemStatus, but with a single
    ''' threshold. A group with an unset check date is due, and otherwise it is due only on a roll
    ''' of 3 with more than 300 days since its last check.
    ''' </summary>
    Public Function GetRetentionStatus(ByVal index As Integer) As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim result As String = String.Empty
        Dim daysElapsed As Integer
        Dim roll As Integer = ScoreHelpers.RandomBetween(1, 3)

        Try
            result = StringDecoder.GetString(1203336691)
            If RecordStore.GroupCheckDates(index) = Nothing Then
                result = StringDecoder.GetString(1203336681)
            ElseIf roll = 3 Then
                ' For example, 301 days since the last check with a roll of 3 returns the "due"
                ' value, while a roll of 1 or 2 leaves the default in place.
                daysElapsed = DateDiff(DateInterval.Day, RecordStore.GroupCheckDates(index), RecordStore.Now2)
                If daysElapsed > 300 Then
                    Return StringDecoder.GetString(1203336681)
                Else
                    Return StringDecoder.GetString(1203336691)
                End If
            End If
            Return result

        Catch ex As Exception
            ' A failure is logged and the preset value is returned, so the caller simply treats
            ' the group as not due.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
            Return result
        Finally
            result = Nothing
            daysElapsed = 0
            roll = 0
        End Try
    End Function
End Module
