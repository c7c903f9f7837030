''' <summary>
''' Applies random simulation changes to shared game state held in RecordStore, with no return
''' values. ApplyMarketEvent may scale the country's population and recruit pool up or down by a
''' random percentage and then files an event report through SessionTables. ProcessMonthlyUpdate
''' walks the antagonist and contact arrays and nudges their yearly stats up or down by small random
''' amounts, clamped to 0..100. Both subs switch the calling thread to the en-GB culture first. Both
''' log any exception through ScoreHelpers.WriteErrorLog instead of rethrowing, so a failure
''' part-way leaves earlier changes in place.
''' </summary>
Module GameEngine

    Public Sub ApplyMarketEvent()

        ' The culture change applies to the whole calling thread and persists after the sub
        ' returns, so the FormatNumber output in the report and any later formatting on this
        ' thread follow en-GB conventions.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-GB", True)
        Dim i As Integer = 0
        ' Only a roll of exactly 3 triggers the event; every other roll leaves state untouched and
        ' files no report.
        Dim EventRoll As Integer = CInt(ScoreHelpers.RandomBetween(1, 5))
        Dim Direction As Integer = CInt(ScoreHelpers.RandomBetween(1, 2))
        ' StartPer is used as a whole percentage. For example, 12 means twelve hundredths of the
        ' current value.
        Dim StartPer As Integer = CInt(ScoreHelpers.RandomBetween(10, 25))

        Dim RndValue As Long = 0
        Dim RealValue As Integer = 0

        Try

            ' movon 1 population, 2 RecruitPool
            If EventRoll = 3 Then
                'DirectionA 
                If Direction = 1 Then
                    ' The product is widened to Long before multiplying so a large population
                    ' times up to 25 can exceed Integer range without overflow; only the result
                    ' divided by 100 is narrowed back with CInt.
                    RndValue = CLng(RecordStore.datacountry_Population) * StartPer
                    ' CInt rounds the Double quotient to the nearest integer. For example,
                    ' population 1,234,567 at 12 gives 14,814,804 / 100 = 148,148.04, which
                    ' becomes 148,148.
                    RealValue = CInt(RndValue / 100)
                    RecordStore.datacountry_Population = RecordStore.datacountry_Population + RealValue
                    RndValue = 0
                    RealValue = 0
                    ' RealValue is reused here, so from this point it holds the recruit pool
                    ' change rather than the population change.
                    RndValue = RecordStore.datacountry_RecruitPool * StartPer
                    RealValue = CInt(RndValue / 100)
                    ' Forces a change of at least 1, so a small pool still moves. For example, a
                    ' pool of 3 at 10 gives 0.3, which rounds to 0 and is raised to 1.
                    If RealValue = 0 Then
                        RealValue = 1
                    End If
                    RecordStore.datacountry_RecruitPool = RecordStore.datacountry_RecruitPool + RealValue
                    ' The number placed in the message is the recruit pool change, because
                    ' RealValue was overwritten after the population update.
                    SessionTables.Sub_AddEventReport(1, 1, Language.Textenglish(2740), Language.TextEnglish(2841) & ScoreHelpers.FormatNumber(RealValue) & Language.TextEnglish(2741), Language.Textenglish(2739), BatchProcessor.AccountCodes(0), Language.textEnglish(2742), False, String.Empty, String.Empty)

                ElseIf Direction = 2 Then

                    'DirectionB
                    RndValue = CLng(RecordStore.datacountry_Population) * StartPer
                    RealValue = CInt(RndValue / 100)
                    ' Only the recruit pool is floored at zero below; population is reduced
                    ' without a lower bound check.
                    RecordStore.datacountry_Population = RecordStore.datacountry_Population - RealValue
                    RndValue = 0
                    RealValue = 0
                    RndValue = RecordStore.datacountry_RecruitPool * StartPer
                    RealValue = CInt(RndValue / 100)
                    If RealValue = 0 Then
                        RealValue = 1
                    End If
                    RecordStore.datacountry_RecruitPool = RecordStore.datacountry_RecruitPool - RealValue
                    ' Clamps the pool so that subtracting the minimum change of 1 from an empty
                    ' pool cannot leave it negative.
                    If RecordStore.datacountry_RecruitPool < 0 Then RecordStore.datacountry_RecruitPool = 0
                    ' Uses the same report shape as the growth branch, but with different text
                    ' indices, and again reports the recruit pool change.
                    SessionTables.Sub_AddEventReport(1, 1, Language.Textenglish(2807), Language.TextEnglish(2927) & ScoreHelpers.FormatNumber(RealValue) & Language.TextEnglish(2808), Language.Textenglish(2739), BatchProcessor.AccountCodes(0), Language.textEnglish(2742), False, String.Empty, String.Empty)

                End If

            End If


        Catch ex As Exception
            ' Any exception is logged with message and stack trace and swallowed. A failure after
            ' the population update therefore keeps that update even though the pool and report
            ' steps did not run.
            ScoreHelpers.WriteErrorLog(Language.Textenglish(2743) & ex.Message & vbCrLf & ex.ToString)
        Finally
            ' Locals are zeroed on every exit path, whether or not an exception occurred.
            i = 0
            EventRoll = 0
            Direction = 0
            StartPer = 0
            RndValue = 0
            RealValue = 0
        End Try
    End Sub


    Public Sub ProcessMonthlyUpdate()
        ' Sets the same thread-wide en-GB culture as ApplyMarketEvent, with the same lasting
        ' effect on the caller's thread.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-GB", True)
        Dim i As Integer = 0
        Dim ChanceB As Integer = 0
        Dim Dice As Integer = 0

        Try
            ' 18-25: GrowAdult, Growemployed, GrowContemployed
            For i = 0 To RecordStore.General_CountAntagonist
                If RecordStore.gb_Antagonist_PeoplesName(i) <> String.Empty Then

                    ' Bands are chosen from the value MonthsBetween returns for the birthdate
                    ' against the fixed date 1 January 1700. It is recomputed for each comparison,
                    ' and And evaluates both sides. Bands are tested in order and at most one
                    ' applies. Values below 18 fall through every band and change nothing.
                    If CInt(ScoreHelpers.MonthsBetween(RecordStore.gb_Antagonist_Birthdate(i), #1/1/1700#)) >= 18 And CInt(ScoreHelpers.MonthsBetween(RecordStore.gb_Antagonist_Birthdate(i), #1/1/1700#)) <= 25 Then
                        'GrowAdult
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                        ' Each stat gets its own independent roll. A hit on 2 adds a random 1..3,
                        ' so one antagonist can gain in several stats or none in the same pass.
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_AdultYear(i) = RecordStore.gb_Antagonist_AdultYear(i) + ChanceB
                            ' Growth is capped at 100. For example, AdultYear 99 plus a gain of 3
                            ' gives 102, which is stored as 100.
                            If RecordStore.gb_Antagonist_AdultYear(i) > 100 Then RecordStore.gb_Antagonist_AdultYear(i) = 100
                        End If
                        ' Growemployed 
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_EmployedYear(i) = RecordStore.gb_Antagonist_EmployedYear(i) + ChanceB
                            If RecordStore.gb_Antagonist_EmployedYear(i) > 100 Then RecordStore.gb_Antagonist_EmployedYear(i) = 100
                        End If
                        ' GrowContemployed
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_ContempYear(i) = RecordStore.gb_Antagonist_ContempYear(i) + ChanceB
                            If RecordStore.gb_Antagonist_ContempYear(i) > 100 Then RecordStore.gb_Antagonist_ContempYear(i) = 100
                        End If

                        '26-35: GrowAdult, GrowExperience, Growemployed, decline Retired
                    ElseIf CInt(ScoreHelpers.MonthsBetween(RecordStore.gb_Antagonist_Birthdate(i), #1/1/1700#)) >= 26 And CInt(ScoreHelpers.MonthsBetween(RecordStore.gb_Antagonist_Birthdate(i), #1/1/1700#)) <= 35 Then
                        'GrowAdult
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_AdultYear(i) = RecordStore.gb_Antagonist_AdultYear(i) + ChanceB
                            If RecordStore.gb_Antagonist_AdultYear(i) > 100 Then RecordStore.gb_Antagonist_AdultYear(i) = 100
                        End If
                        ' GrowExperience
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_Experience(i) = RecordStore.gb_Antagonist_Experience(i) + ChanceB
                            If RecordStore.gb_Antagonist_Experience(i) > 100 Then RecordStore.gb_Antagonist_Experience(i) = 100
                        End If
                        ' Growemployed
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_EmployedYear(i) = RecordStore.gb_Antagonist_EmployedYear(i) + ChanceB
                            If RecordStore.gb_Antagonist_EmployedYear(i) > 100 Then RecordStore.gb_Antagonist_EmployedYear(i) = 100
                        End If
                        'decline Retired
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 3))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_Retired(i) = RecordStore.gb_Antagonist_Retired(i) - ChanceB
                            If RecordStore.gb_Antagonist_Retired(i) < 0 Then RecordStore.gb_Antagonist_Retired(i) = 0
                        End If

                        '36-40: GrowAdult, Growemployed, decline Contemployed, decline Retired
                    ElseIf CInt(ScoreHelpers.MonthsBetween(RecordStore.gb_Antagonist_Birthdate(i), #1/1/1700#)) >= 36 And CInt(ScoreHelpers.MonthsBetween(RecordStore.gb_Antagonist_Birthdate(i), #1/1/1700#)) <= 40 Then
                        'GrowAdult
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_AdultYear(i) = RecordStore.gb_Antagonist_AdultYear(i) + ChanceB
                            If RecordStore.gb_Antagonist_AdultYear(i) > 100 Then RecordStore.gb_Antagonist_AdultYear(i) = 100
                        End If
                        ' Growemployed 
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_EmployedYear(i) = RecordStore.gb_Antagonist_EmployedYear(i) + ChanceB
                            If RecordStore.gb_Antagonist_EmployedYear(i) > 100 Then RecordStore.gb_Antagonist_EmployedYear(i) = 100
                        End If
                        'decline Contemployed
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 3))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_ContempYear(i) = RecordStore.gb_Antagonist_ContempYear(i) - ChanceB
                            If RecordStore.gb_Antagonist_ContempYear(i) < 0 Then RecordStore.gb_Antagonist_ContempYear(i) = 0
                        End If
                        'decline Retired
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 3))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_Retired(i) = RecordStore.gb_Antagonist_Retired(i) - ChanceB
                            If RecordStore.gb_Antagonist_Retired(i) < 0 Then RecordStore.gb_Antagonist_Retired(i) = 0
                        End If

                        ' rest: decline Contemployed, decline Retired, decline Experience
                    ElseIf CInt(ScoreHelpers.MonthsBetween(RecordStore.gb_Antagonist_Birthdate(i), #1/1/1700#)) >= 41 Then
                        'decline Contemployed
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 3))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_ContempYear(i) = RecordStore.gb_Antagonist_ContempYear(i) - ChanceB
                            If RecordStore.gb_Antagonist_ContempYear(i) < 0 Then RecordStore.gb_Antagonist_ContempYear(i) = 0
                        End If
                        'decline Retired
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 2))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(2, 4))
                            RecordStore.gb_Antagonist_Retired(i) = RecordStore.gb_Antagonist_Retired(i) - ChanceB
                            If RecordStore.gb_Antagonist_Retired(i) < 0 Then RecordStore.gb_Antagonist_Retired(i) = 0
                        End If
                        'decline Experience
                        Dice = CInt(ScoreHelpers.RandomBetween(1, 3))
                        If Dice = 2 Then
                            ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                            RecordStore.gb_Antagonist_Experience(i) = RecordStore.gb_Antagonist_Experience(i) - ChanceB
                            If RecordStore.gb_Antagonist_Experience(i) < 0 Then RecordStore.gb_Antagonist_Experience(i) = 0
                        End If

                    End If
                End If
            Next

            'playerFaction Growths
            For i = 0 To RecordStore.General_CountContact
                ' Contacts get no age banding: every named contact may gain AdultYear and
                ' EmployedYear, capped at 100, on every call.
                If RecordStore.gb_Contacts_Name(i) <> String.Empty Then
                    ' GrowAdult
                    Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                    If Dice = 2 Then
                        ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                        RecordStore.gb_Contacts_AdultYear(i) = RecordStore.gb_Contacts_AdultYear(i) + ChanceB
                        If RecordStore.gb_Contacts_AdultYear(i) > 100 Then RecordStore.gb_Contacts_AdultYear(i) = 100
                    End If
                    ' Growemployed
                    Dice = CInt(ScoreHelpers.RandomBetween(1, 4))
                    If Dice = 2 Then
                        ChanceB = CInt(ScoreHelpers.RandomBetween(1, 3))
                        RecordStore.gb_Contacts_EmployedYear(i) = RecordStore.gb_Contacts_EmployedYear(i) + ChanceB
                        If RecordStore.gb_Contacts_EmployedYear(i) > 100 Then RecordStore.gb_Contacts_EmployedYear(i) = 100
                    End If
                End If
            Next

        Catch ex As Exception
            ' An exception aborts the remaining iterations of both loops. Entries already
            ' processed keep their changes, and later entries are untouched for this call.
            ScoreHelpers.WriteErrorLog(Language.Textenglish(2743) & ex.Message & vbCrLf & ex.ToString)
        Finally
            i = 0
            ChanceB = 0
        End Try
    End Sub
End Module
