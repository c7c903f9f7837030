' Builds and checks the shared data held in RecordStore and the neighbouring modules. Three name
' lists are read from files beside the executable, and from them GenerateSquads creates up to 301
' random employees and hands five to each active account. ValidateRecords and RegisterNames
' reconcile member and group records with the account codes and the job table. RunStartup drives
' loading in a fixed order while raising Progress from 60 to 100. All state lives in public fields
' and arrays, so each routine relies on earlier ones having filled them, and each routine catches
' and logs its own failures through ScoreHelpers.WriteErrorLog instead of rethrowing.
Imports System.IO
Imports System.Globalization
Imports System.Threading

Partial Module DataSeeder
    ''' <summary>
    ''' Startup progress percentage. RunStartup sets it in steps of 60, 65, 70, 80, 85, 95 and 100,
    ''' and it keeps the last value reached if a step throws.
    ''' </summary>
    Public Progress As Integer
    Public StatusMessage As String
    Private _pendingCount As Integer
    Public Stage As Integer
    ''' <summary>
    ''' Visual Basic array bounds are inclusive upper indices, so this holds 971 entries (0 to 970).
    ''' RoleLabels below holds 64 entries and ExtraLabels holds 51.
    ''' </summary>
    Public ReservedNames(970) As String
    ''' <summary>
    ''' Filled by InitRoleLabels, which writes every one of its 64 slots by position.
    ''' </summary>
    Public RoleLabels(63) As String
    Public ExtraLabels(50) As String

    ''' <summary>
    ''' Reads three text files, one entry per line, into RecordStore.LastNameMale, LastNameFemale
    ''' and Patronymic. Each path is the application base directory followed by a decoded file name.
    ''' The matching CountLeight field ends as the index of the last slot filled, not the line
    ''' count, so a 500-line file leaves 499. GenerateSquads uses these indices as the top of its
    ''' random picks, so this method must run first.
    ''' </summary>
    Public Sub LoadDataFiles()

        Try
            Using CurrentFile As StreamReader = New StreamReader(System.AppDomain.CurrentDomain.BaseDirectory + StringDecoder.GetString(1203325726))
                Dim line As String
                Do
                    line = CurrentFile.ReadLine()
                    If line IsNot Nothing Then
                        ' Each line rescans from slot 0 for the first free slot. After all 3362
                        ' slots (0 to 3361) are used, further lines are still read but dropped,
                        ' and the counter stays at 3361.
                        For i As Integer = 0 To 3361
                            ' The Visual Basic = operator treats Nothing as equal to String.Empty,
                            ' so never-assigned slots count as free. A blank line in the file is
                            ' stored as an empty string, leaves its slot looking free, and the
                            ' next line overwrites it at the same index.
                            If RecordStore.LastNameMale(i) = String.Empty Then
                                RecordStore.LastNameMale(i) = line
                                RecordStore.CountLeightLastNameMale = i
                                Exit For
                            End If
                        Next
                    End If
                Loop Until line Is Nothing
                CurrentFile.Dispose()
            End Using
            ' Same procedure for the female surname list, which has 3906 slots (0 to 3905) and
            ' updates CountLeightLastNameFemale.
            Using CurrentFile As StreamReader = New StreamReader(System.AppDomain.CurrentDomain.BaseDirectory + StringDecoder.GetString(1203288106))
                Dim line As String
                Do
                    line = CurrentFile.ReadLine()
                    If line IsNot Nothing Then
                        For i As Integer = 0 To 3905
                            If RecordStore.LastNameFemale(i) = String.Empty Then
                                RecordStore.LastNameFemale(i) = line
                                RecordStore.CountLeightLastNameFemale = i
                                Exit For
                            End If
                        Next
                    End If
                Loop Until line Is Nothing
                CurrentFile.Dispose()
            End Using
            ' Same procedure for the patronymic list, which has 7256 slots (0 to 7255) and updates
            ' CountLeightPatronymic.
            Using CurrentFile As StreamReader = New StreamReader(System.AppDomain.CurrentDomain.BaseDirectory + StringDecoder.GetString(1203325754))
                Dim line As String
                Do
                    line = CurrentFile.ReadLine()
                    If line IsNot Nothing Then
                        For i As Integer = 0 To 7255
                            If RecordStore.Patronymic(i) = String.Empty Then
                                RecordStore.Patronymic(i) = line
                                RecordStore.CountLeightPatronymic = i
                                Exit For
                            End If
                        Next
                    End If
                Loop Until line Is Nothing
                CurrentFile.Dispose()
            End Using


        Catch ex As Exception
            ' Any exception, such as a missing file, ends the whole method here, so lists after
            ' the failing one stay unread. The log text joins a decoded prefix, the message, a
            ' decoded separator and the full exception text.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try

    End Sub

#Region "Процедура обновления списка работников в менеджере кадров"
    ''' <summary>
    ''' Fills employee slots 0 to 300 with random names, birth and start dates, skills and pay, then
    ''' gives each active account five free employees. It depends on the name lists and their
    ''' CountLeight indices from LoadDataFiles. Employees are marked as taken through
    ''' EmployeeAssignedEmployee, which holds the account code that took them.
    ''' </summary>
    Public Sub GenerateSquads()
        ' The thread culture is set from a decoded name before any date work, because CDate below
        ' parses the assembled birth-date text with the current culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim AgeOfEmployee As Integer
        Dim EmployeeConfirmation As Boolean
        Dim CounterEmployee As Integer = 0
        Dim SumCheckStatsEmployee As Integer
        Dim FreeCounterEmployee As Integer = 0
        Dim DayCalendarNow As Integer
        Dim MonthCalendarNow As Integer
        Dim CounterGenerationNewEmployer As Integer = 0
        Dim RandomIndex As Integer = 0
        Dim YearCalendarNow As Integer
        Dim FractionCalendarNow As String = String.Empty
        DayCalendarNow = 0
        MonthCalendarNow = 0
        YearCalendarNow = 0
        AgeOfEmployee = 0
        EmployeeConfirmation = False
        SumCheckStatsEmployee = 0
        Try
            ' Finds the first empty name among 0 to 300. If every slot is filled,
            ' FreeCounterEmployee keeps its initial 0 and the loop below regenerates all 301
            ' slots.
            For CounterEmployee = 0 To 300
                If RecordStore.EmployeeName(CounterEmployee) = String.Empty Then
                    FreeCounterEmployee = CounterEmployee
                    Exit For
                End If
            Next
            ' Every slot from the first free one up to 300 is rewritten, including filled slots
            ' that come after a gap.
            For CounterEmployee = FreeCounterEmployee To 300
                '--- Генерация ФИО Работника (START)
                CounterGenerationNewEmployer = 0
                ' A roll of 1 takes a male surname and a roll of 2 takes a female one. Both then
                ' append a decoded separator and a random patronymic.
                CounterGenerationNewEmployer = CInt(ScoreHelpers.RandomBetween(1, 2))
                If CounterGenerationNewEmployer = 1 Then
                    RandomIndex = CInt(ScoreHelpers.RandomBetween(0, RecordStore.CountLeightLastNameMale))
                    RecordStore.EmployeeName(CounterEmployee) = RecordStore.LastNameMale(RandomIndex)
                    RandomIndex = CInt(ScoreHelpers.RandomBetween(0, RecordStore.CountLeightPatronymic))
                    RecordStore.EmployeeName(CounterEmployee) = RecordStore.EmployeeName(CounterEmployee) & StringDecoder.GetString(1203339491) & RecordStore.Patronymic(RandomIndex)
                ElseIf CounterGenerationNewEmployer = 2 Then
                    RandomIndex = CInt(ScoreHelpers.RandomBetween(0, RecordStore.CountLeightLastNameFemale))
                    RecordStore.EmployeeName(CounterEmployee) = RecordStore.LastNameFemale(RandomIndex)
                    RandomIndex = CInt(ScoreHelpers.RandomBetween(0, RecordStore.CountLeightPatronymic))
                    RecordStore.EmployeeName(CounterEmployee) = RecordStore.EmployeeName(CounterEmployee) & StringDecoder.GetString(1203339491) & RecordStore.Patronymic(RandomIndex)
                End If

                ' The day is capped at 28 so the date is valid in every month, February included.
                ' PadLeft adds a leading zero that CInt strips again, so 7 reaches the string as 7
                ' and not 07.
                Dim RandomValue As Long = ScoreHelpers.RandomBetween(1, 28)
                DayCalendarNow = CInt(RandomValue.ToString.PadLeft(2, "0"c))
                RandomValue = ScoreHelpers.RandomBetween(1, 12)
                MonthCalendarNow = CInt(RandomValue.ToString.PadLeft(2, "0"c))
                ' The birth year lies 30 to 60 years before ScoreHelpers.LastResultCode. For
                ' example, with a value of 2000 the year falls between 1940 and 1970.
                YearCalendarNow = CInt(ScoreHelpers.RandomBetween(ScoreHelpers.LastResultCode - 60, ScoreHelpers.LastResultCode - 30))
                ' The five parts are day, separator, month, separator and year. Day-before-month
                ' order only works if the culture set above reads dates that way.
                Dim values(4) As String
                values(0) = CStr(DayCalendarNow)
                values(1) = StringDecoder.GetString(1203311224)
                values(2) = CStr(MonthCalendarNow)
                values(3) = StringDecoder.GetString(1203311224)
                values(4) = CStr(YearCalendarNow)
                FractionCalendarNow = String.Concat(values)
                RecordStore.EmployeeDateOfBorn(CounterEmployee) = CDate(FractionCalendarNow)

                ' The start date depends on the age band from YearsSince. At age 35 it is the
                ' birth date plus 18 to 25 years, then 1 to 80 days, then 1 to 4 months. Days are
                ' added before months, so the month step shifts the already moved date. Ages 0 to
                ' 18 get a fixed 50 years, and a negative age matches no band, so the slot keeps
                ' its previous start date.
                AgeOfEmployee = ScoreHelpers.YearsSince(RecordStore.EmployeeDateOfBorn(CounterEmployee))
                If AgeOfEmployee >= 0 And AgeOfEmployee <= 18 Then
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeDateOfBorn(CounterEmployee).AddYears(50)
                ElseIf AgeOfEmployee >= 19 And AgeOfEmployee <= 30 Then
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeDateOfBorn(CounterEmployee).AddYears(CInt(ScoreHelpers.RandomBetween(25, 32)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddDays(CInt(ScoreHelpers.RandomBetween(1, 80)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddMonths(CInt(ScoreHelpers.RandomBetween(1, 4)))
                ElseIf AgeOfEmployee >= 31 And AgeOfEmployee <= 40 Then
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeDateOfBorn(CounterEmployee).AddYears(CInt(ScoreHelpers.RandomBetween(18, 25)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddDays(CInt(ScoreHelpers.RandomBetween(1, 80)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddMonths(CInt(ScoreHelpers.RandomBetween(1, 4)))
                ElseIf AgeOfEmployee >= 41 And AgeOfEmployee <= 50 Then
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeDateOfBorn(CounterEmployee).AddYears(CInt(ScoreHelpers.RandomBetween(10, 15)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddDays(CInt(ScoreHelpers.RandomBetween(1, 80)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddMonths(CInt(ScoreHelpers.RandomBetween(1, 4)))
                ElseIf AgeOfEmployee >= 51 And AgeOfEmployee <= 60 Then
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeDateOfBorn(CounterEmployee).AddYears(CInt(ScoreHelpers.RandomBetween(2, 8)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddDays(CInt(ScoreHelpers.RandomBetween(1, 80)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddMonths(CInt(ScoreHelpers.RandomBetween(1, 4)))
                ElseIf AgeOfEmployee >= 61 Then
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeDateOfBorn(CounterEmployee).AddYears(CInt(ScoreHelpers.RandomBetween(1, 2)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddDays(CInt(ScoreHelpers.RandomBetween(1, 80)))
                    RecordStore.EmployeeStartDate(CounterEmployee) = RecordStore.EmployeeStartDate(CounterEmployee).AddMonths(CInt(ScoreHelpers.RandomBetween(1, 4)))
                End If
                '--- Генерация ФИО Работника (END)
                RecordStore.EmployeePayable(CounterEmployee) = 0
                ' A roll of 1 to 4 picks the strong sphere skill. That skill is drawn from 40 to
                ' 100 and the other three from 1 to 60. Only the strong skill adds 500 per point
                ' to EmployeePayable, which was zeroed just above.
                CounterGenerationNewEmployer = CInt(ScoreHelpers.RandomBetween(1, 4))
                '--- Генерация Профессии Работника (START)
                If CounterGenerationNewEmployer = 1 Then
                    ' Professions come from ScoreHelpers.LabelsA indices 0 to 7 here. The other
                    ' spheres use five decoded strings, LabelsC indices 0 to 14, or LabelsD
                    ' indices 0 to 11.
                    RecordStore.EmployeeProfession(CounterEmployee) = ScoreHelpers.LabelsA(CInt(ScoreHelpers.RandomBetween(0, 7)))
                    RecordStore.EmployeeSphere(CounterEmployee) = StringDecoder.GetString(1203340776)
                    RecordStore.Employeemanufacture(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(40, 100))
                    RecordStore.EmployeeLogistics(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeeRetail(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeeFinance(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    ' EmployeePayable is reset to zero above and then added to. Starting from
                    ' zero, a sphere skill of 80,
                    ' programming lead 70, accounting 50 and security 60 add (80+70+50+60)×500 =
                    ' 130,000.
                    RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.Employeemanufacture(CounterEmployee) * 500)
                ElseIf CounterGenerationNewEmployer = 2 Then
                    ' Four of these five profession keys are the same decoder keys as RoleLabels
                    ' entries 12, 47, 62 and 37. The fifth key does not appear among the role
                    ' labels.
                    RecordStore.EmployeeSphere(CounterEmployee) = StringDecoder.GetString(1203340676)
                    RandomIndex = CInt(ScoreHelpers.RandomBetween(1, 5))
                    If RandomIndex = 1 Then
                        RecordStore.EmployeeProfession(CounterEmployee) = StringDecoder.GetString(1203348678)
                    ElseIf RandomIndex = 2 Then
                        RecordStore.EmployeeProfession(CounterEmployee) = StringDecoder.GetString(1203348696)
                    ElseIf RandomIndex = 3 Then
                        RecordStore.EmployeeProfession(CounterEmployee) = StringDecoder.GetString(1203348692)
                    ElseIf RandomIndex = 4 Then
                        RecordStore.EmployeeProfession(CounterEmployee) = StringDecoder.GetString(1203348719)
                    ElseIf RandomIndex = 5 Then
                        RecordStore.EmployeeProfession(CounterEmployee) = StringDecoder.GetString(1203297704)
                    End If
                    RecordStore.Employeemanufacture(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeeLogistics(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(40, 100))
                    RecordStore.EmployeeRetail(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeeFinance(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.EmployeeLogistics(CounterEmployee) * 500)
                ElseIf CounterGenerationNewEmployer = 3 Then
                    RecordStore.EmployeeSphere(CounterEmployee) = StringDecoder.GetString(1203340685)
                    RecordStore.EmployeeProfession(CounterEmployee) = ScoreHelpers.LabelsC(CInt(ScoreHelpers.RandomBetween(0, 14)))
                    RecordStore.Employeemanufacture(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeeLogistics(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeeRetail(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(40, 100))
                    RecordStore.EmployeeFinance(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.EmployeeRetail(CounterEmployee) * 500)
                ElseIf CounterGenerationNewEmployer = 4 Then
                    RecordStore.EmployeeSphere(CounterEmployee) = StringDecoder.GetString(1203340690)
                    RecordStore.EmployeeProfession(CounterEmployee) = ScoreHelpers.LabelsD(CInt(ScoreHelpers.RandomBetween(0, 11)))
                    RecordStore.Employeemanufacture(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeeLogistics(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeeRetail(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 60))
                    RecordStore.EmployeeFinance(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(40, 100))
                    RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.EmployeeFinance(CounterEmployee) * 500)
                End If
                '--- Генерация Профессии Работника (END)
                '--- Генерация Дохода Работника  (START)
                CounterGenerationNewEmployer = CInt(ScoreHelpers.RandomBetween(1, 5))
                ' A second roll of 1 to 5 picks the strong programming skill. Manufacture,
                ' logistics, retail or finance is then drawn from 35 to 100, while marketing as
                ' the strong skill is drawn from 40 to 100. The other four stay within 1 to 65,
                ' and only the strong value adds 500 per point to pay.
                If CounterGenerationNewEmployer = 1 Then
                    RecordStore.EmployeeProgrammerManufacture(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(35, 100))
                    RecordStore.EmployeeProgrammerLogistics(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerRetail(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerFinance(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.Employeemarketing(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.EmployeeProgrammerManufacture(CounterEmployee) * 500)
                ElseIf CounterGenerationNewEmployer = 2 Then
                    RecordStore.EmployeeProgrammerManufacture(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerLogistics(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(35, 100))
                    RecordStore.EmployeeProgrammerRetail(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerFinance(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.Employeemarketing(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.EmployeeProgrammerLogistics(CounterEmployee) * 500)
                ElseIf CounterGenerationNewEmployer = 3 Then
                    RecordStore.EmployeeProgrammerManufacture(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerLogistics(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerRetail(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(35, 100))
                    RecordStore.EmployeeProgrammerFinance(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.Employeemarketing(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.EmployeeProgrammerRetail(CounterEmployee) * 500)
                ElseIf CounterGenerationNewEmployer = 4 Then
                    RecordStore.EmployeeProgrammerManufacture(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerLogistics(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerRetail(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerFinance(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(35, 100))
                    RecordStore.Employeemarketing(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.EmployeeProgrammerFinance(CounterEmployee) * 500)
                ElseIf CounterGenerationNewEmployer = 5 Then
                    RecordStore.EmployeeProgrammerManufacture(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerLogistics(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerRetail(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.EmployeeProgrammerFinance(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(1, 65))
                    RecordStore.Employeemarketing(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(40, 100))
                    RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.Employeemarketing(CounterEmployee) * 500)
                End If

                ' Accounting and security are drawn from 25 to 100 for every employee, and both
                ' add to pay. Pay therefore totals (sphere strong + programming strong +
                ' accounting + security) × 500, from (40 + 35 + 25 + 25) × 500 = 62,500 up to 400
                ' × 500 = 200,000.
                RecordStore.EmployeeProgrammerBuhAccounting(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(25, 100))

                RecordStore.EmployeeProgrammerSecurity(CounterEmployee) = CInt(ScoreHelpers.RandomBetween(25, 100))
                RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.EmployeeProgrammerBuhAccounting(CounterEmployee) * 500)
                RecordStore.EmployeePayable(CounterEmployee) = RecordStore.EmployeePayable(CounterEmployee) + (RecordStore.EmployeeProgrammerSecurity(CounterEmployee) * 500)
                ' An empty assignment marks the new employee as free for the distribution pass
                ' below.
                RecordStore.EmployeeAssignedEmployee(CounterEmployee) = String.Empty
                '--- Генерация Дохода Работника  (END)
            Next


            ' Each account with a non-empty code, from index 1 to RecordStore.MaxIndex, receives
            ' five employees in UnitNotes2 to UnitNotes6. Account 0 receives none here.
            For CounterEmployee = 1 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(CounterEmployee) <> String.Empty Then
                    '--- Распределение сотрудников по отделам согласно среднего арифметического
                    SumCheckStatsEmployee = CInt((BatchProcessor.IncomeRatings(CounterEmployee) + BatchProcessor.CreditRatings(CounterEmployee) + BatchProcessor.Agility(CounterEmployee) + BatchProcessor.ExpenseRatings(CounterEmployee)) / 4)
                    ' The threshold is the mean of four ratings rounded by CInt, which rounds
                    ' halves to even. Ratings 70, 80, 65 and 75 give 290 / 4 = 72.5, stored as 72,
                    ' so the first pick needs a manufacture programming skill of at least 52.
                    EmployeeConfirmation = False
                    ' Random indices from 1 to 300 are drawn until one is named, unassigned and
                    ' skilled enough. The loop has no other exit, so it keeps drawing for as long
                    ' as no such employee remains.
                    Do Until EmployeeConfirmation = True
                        CounterGenerationNewEmployer = CInt(ScoreHelpers.RandomBetween(1, 300))
                        ' The pick must have a name and no owner yet. Writing the account code
                        ' into EmployeeAssignedEmployee keeps the same employee from being handed
                        ' out twice.
                        If RecordStore.EmployeeName(CounterGenerationNewEmployer) <> String.Empty And RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = String.Empty Then
                            If RecordStore.EmployeeProgrammerManufacture(CounterGenerationNewEmployer) >= (SumCheckStatsEmployee - 20) Then
                                BatchProcessor.UnitNotes2(CounterEmployee) = RecordStore.EmployeeName(CounterGenerationNewEmployer)
                                RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = BatchProcessor.AccountCodes(CounterEmployee)
                                ' After a match the threshold becomes 0, so the four later loops
                                ' for this account compare against -20 and accept any free named
                                ' employee.
                                SumCheckStatsEmployee = 0
                                EmployeeConfirmation = True
                            End If
                        End If
                    Loop

                    '---
                    EmployeeConfirmation = False
                    ' The second pick is tested against the logistics programming skill and stored
                    ' in UnitNotes3.
                    Do Until EmployeeConfirmation = True
                        CounterGenerationNewEmployer = CInt(ScoreHelpers.RandomBetween(1, 300))
                        If RecordStore.EmployeeName(CounterGenerationNewEmployer) <> String.Empty And RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = String.Empty Then
                            If RecordStore.EmployeeProgrammerLogistics(CounterGenerationNewEmployer) >= (SumCheckStatsEmployee - 20) Then
                                BatchProcessor.UnitNotes3(CounterEmployee) = RecordStore.EmployeeName(CounterGenerationNewEmployer)
                                RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = BatchProcessor.AccountCodes(CounterEmployee)
                                SumCheckStatsEmployee = 0
                                EmployeeConfirmation = True
                            End If
                        End If
                    Loop
                    '---
                    EmployeeConfirmation = False
                    ' The third pick is tested against the retail programming skill and stored in
                    ' UnitNotes4.
                    Do Until EmployeeConfirmation = True
                        CounterGenerationNewEmployer = CInt(ScoreHelpers.RandomBetween(1, 300))
                        If RecordStore.EmployeeName(CounterGenerationNewEmployer) <> String.Empty And RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = String.Empty Then
                            If RecordStore.EmployeeProgrammerRetail(CounterGenerationNewEmployer) >= (SumCheckStatsEmployee - 20) Then
                                BatchProcessor.UnitNotes4(CounterEmployee) = RecordStore.EmployeeName(CounterGenerationNewEmployer)
                                RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = BatchProcessor.AccountCodes(CounterEmployee)
                                SumCheckStatsEmployee = 0
                                EmployeeConfirmation = True
                            End If
                        End If
                    Loop
                    '---
                    EmployeeConfirmation = False
                    ' The fourth pick is tested against the finance programming skill and stored
                    ' in UnitNotes5.
                    Do Until EmployeeConfirmation = True
                        CounterGenerationNewEmployer = CInt(ScoreHelpers.RandomBetween(1, 300))
                        If RecordStore.EmployeeName(CounterGenerationNewEmployer) <> String.Empty And RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = String.Empty Then
                            If RecordStore.EmployeeProgrammerFinance(CounterGenerationNewEmployer) >= (SumCheckStatsEmployee - 20) Then
                                BatchProcessor.UnitNotes5(CounterEmployee) = RecordStore.EmployeeName(CounterGenerationNewEmployer)
                                RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = BatchProcessor.AccountCodes(CounterEmployee)
                                SumCheckStatsEmployee = 0
                                EmployeeConfirmation = True
                            End If
                        End If
                    Loop
                    '---
                    EmployeeConfirmation = False
                    ' The fifth pick uses the accounting skill. Every employee has at least 25 in
                    ' it, so any free named employee passes.
                    Do Until EmployeeConfirmation = True
                        CounterGenerationNewEmployer = CInt(ScoreHelpers.RandomBetween(1, 300))
                        If RecordStore.EmployeeName(CounterGenerationNewEmployer) <> String.Empty And RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = String.Empty Then
                            If RecordStore.EmployeeProgrammerBuhAccounting(CounterGenerationNewEmployer) >= (SumCheckStatsEmployee - 20) Then
                                BatchProcessor.UnitNotes6(CounterEmployee) = RecordStore.EmployeeName(CounterGenerationNewEmployer)
                                RecordStore.EmployeeAssignedEmployee(CounterGenerationNewEmployer) = BatchProcessor.AccountCodes(CounterEmployee)
                                SumCheckStatsEmployee = 0
                                EmployeeConfirmation = True
                            End If
                        End If
                    Loop
                End If
            Next

        Catch ex As Exception
            ' A failure anywhere stops generation and distribution at that point, so slots and
            ' accounts already handled keep their new values.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            'Очищаем используемые переменные
            CounterEmployee = 0
            ' TurnProcessor.ReservedCount is zeroed whether generation succeeded or failed. The
            ' other resets here touch only local variables.
            TurnProcessor.ReservedCount = 0
            EmployeeConfirmation = False
            FreeCounterEmployee = 0
            CounterGenerationNewEmployer = 0
            RandomIndex = 0
            FractionCalendarNow = Nothing
            DayCalendarNow = 0
            MonthCalendarNow = 0
            YearCalendarNow = 0
            AgeOfEmployee = 0
            EmployeeConfirmation = False
            SumCheckStatsEmployee = 0
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Fills all 64 role labels from decoder keys by position. Readers index into RoleLabels, so
    ''' swapping two of these lines changes which text each index returns.
    ''' </summary>
    Public Sub InitRoleLabels()
        RoleLabels(0) = StringDecoder.GetString(1203348521)
        RoleLabels(1) = StringDecoder.GetString(1203349206)
        RoleLabels(2) = StringDecoder.GetString(1203348543)
        RoleLabels(3) = StringDecoder.GetString(1203348568)
        RoleLabels(4) = StringDecoder.GetString(1203348941)
        RoleLabels(5) = StringDecoder.GetString(1203348962)
        RoleLabels(6) = StringDecoder.GetString(1203349186)
        RoleLabels(7) = StringDecoder.GetString(1203349223)
        RoleLabels(8) = StringDecoder.GetString(1203349238)
        RoleLabels(9) = StringDecoder.GetString(1203348977)
        RoleLabels(10) = StringDecoder.GetString(1203348871)
        RoleLabels(11) = StringDecoder.GetString(1203348480)
        RoleLabels(12) = StringDecoder.GetString(1203348678)
        RoleLabels(13) = StringDecoder.GetString(1203348892)
        RoleLabels(14) = StringDecoder.GetString(1203348898)
        RoleLabels(15) = StringDecoder.GetString(1203348735)
        RoleLabels(16) = StringDecoder.GetString(1203348555)
        RoleLabels(17) = StringDecoder.GetString(1203348620)
        RoleLabels(18) = StringDecoder.GetString(1203348912)
        RoleLabels(19) = StringDecoder.GetString(1203349242)
        RoleLabels(20) = StringDecoder.GetString(1203349134)
        RoleLabels(21) = StringDecoder.GetString(1203348502)
        RoleLabels(22) = StringDecoder.GetString(1203349150)
        RoleLabels(23) = StringDecoder.GetString(1203348551)
        RoleLabels(24) = StringDecoder.GetString(1203349155)
        RoleLabels(25) = StringDecoder.GetString(1203349175)
        RoleLabels(26) = StringDecoder.GetString(1203349078)
        RoleLabels(27) = StringDecoder.GetString(1203349083)
        RoleLabels(28) = StringDecoder.GetString(1203348806)
        RoleLabels(29) = StringDecoder.GetString(1203349102)
        RoleLabels(30) = StringDecoder.GetString(1203348811)
        RoleLabels(31) = StringDecoder.GetString(1203348827)
        RoleLabels(32) = StringDecoder.GetString(1203349116)
        RoleLabels(33) = StringDecoder.GetString(1203348843)
        RoleLabels(34) = StringDecoder.GetString(1203348863)
        RoleLabels(35) = StringDecoder.GetString(1203349014)
        RoleLabels(36) = StringDecoder.GetString(1203348626)
        RoleLabels(37) = StringDecoder.GetString(1203348719)
        RoleLabels(38) = StringDecoder.GetString(1203348595)
        RoleLabels(39) = StringDecoder.GetString(1203348995)
        RoleLabels(40) = StringDecoder.GetString(1203349018)
        RoleLabels(41) = StringDecoder.GetString(1203349033)
        RoleLabels(42) = StringDecoder.GetString(1203348516)
        RoleLabels(43) = StringDecoder.GetString(1203348652)
        RoleLabels(44) = StringDecoder.GetString(1203349051)
        RoleLabels(45) = StringDecoder.GetString(1203348659)
        RoleLabels(46) = StringDecoder.GetString(1203349468)
        RoleLabels(47) = StringDecoder.GetString(1203348696)
        RoleLabels(48) = StringDecoder.GetString(1203348749)
        RoleLabels(49) = StringDecoder.GetString(1203349487)
        RoleLabels(50) = StringDecoder.GetString(1203348769)
        RoleLabels(51) = StringDecoder.GetString(1203349060)
        RoleLabels(52) = StringDecoder.GetString(1203349503)
        RoleLabels(53) = StringDecoder.GetString(1203348590)
        RoleLabels(54) = StringDecoder.GetString(1203348784)
        RoleLabels(55) = StringDecoder.GetString(1203349391)
        RoleLabels(56) = StringDecoder.GetString(1203349455)
        RoleLabels(57) = StringDecoder.GetString(1203349395)
        RoleLabels(58) = StringDecoder.GetString(1203349410)
        RoleLabels(59) = StringDecoder.GetString(1203349431)
        RoleLabels(60) = StringDecoder.GetString(1203341545)
        RoleLabels(61) = StringDecoder.GetString(1203349322)
        RoleLabels(62) = StringDecoder.GetString(1203348692)
        RoleLabels(63) = StringDecoder.GetString(1203349336)
    End Sub

    ''' <summary>
    ''' Makes two passes over RecordStore: first over named members outside a group, then over named
    ''' groups. In each pass, any of the three values still at 0 is computed by ComputeTierValue,
    ''' with kind 1 for members and 2 for groups. An account code that is not among
    ''' BatchProcessor.AccountCodes 0 to 40 is cleared, together with slot, contract and the
    ''' assigned flag.
    ''' </summary>
    Public Sub ValidateRecords()
        Dim Found As Boolean
        Dim CounterRecord As Integer = 0
        Dim CounterSearch As Integer = 0
        Found = False
        Try
            For CounterRecord = 0 To RecordStore.MaxMemberIndex
                If RecordStore.MemberName(CounterRecord) <> String.Empty And Not RecordStore.MemberInGroup(CounterRecord) Then
                    ' Only values still at 0 are computed, so existing values are kept, and a
                    ' result of 0 is computed again on the next call. The fourth parameter is
                    ' passed before the third.
                    If RecordStore.MemberValue1(CounterRecord) = 0 Then
                        RecordStore.MemberValue1(CounterRecord) = ComputeTierValue(1, CounterRecord, StringDecoder.GetString(1203288981), RecordStore.MemberParam1(CounterRecord), RecordStore.MemberParam2(CounterRecord), RecordStore.MemberParam4(CounterRecord), RecordStore.MemberParam3(CounterRecord))
                    End If
                    If RecordStore.MemberValue2(CounterRecord) = 0 Then
                        RecordStore.MemberValue2(CounterRecord) = ComputeTierValue(1, CounterRecord, StringDecoder.GetString(1203289001), RecordStore.MemberParam1(CounterRecord), RecordStore.MemberParam2(CounterRecord), RecordStore.MemberParam4(CounterRecord), RecordStore.MemberParam3(CounterRecord))
                    End If
                    If RecordStore.MemberValue3(CounterRecord) = 0 Then
                        RecordStore.MemberValue3(CounterRecord) = ComputeTierValue(1, CounterRecord, StringDecoder.GetString(1203288987), RecordStore.MemberParam1(CounterRecord), RecordStore.MemberParam2(CounterRecord), RecordStore.MemberParam4(CounterRecord), RecordStore.MemberParam3(CounterRecord))
                    End If
                    If RecordStore.MemberAccount(CounterRecord) <> String.Empty Then
                        Found = False
                        ' Linear search of the first 41 account codes. Found ends True only when
                        ' the loop exits on a match.
                        For CounterSearch = 0 To 40
                            If BatchProcessor.AccountCodes(CounterSearch) = RecordStore.MemberAccount(CounterRecord) Then
                                Found = True
                                Exit For
                            End If
                            Found = False
                        Next
                        If Not Found Then
                            ' For a grouped member the release covers the whole group. Every named
                            ' member with the same group name, and the first group record with
                            ' that name, lose slot, contract, assigned flag and account.
                            If RecordStore.MemberInGroup(CounterRecord) Then
                                For CounterSearch = 0 To RecordStore.MaxMemberIndex
                                    If RecordStore.MemberName(CounterSearch) <> String.Empty AndAlso RecordStore.MemberGroupName(CounterSearch) = RecordStore.MemberGroupName(CounterRecord) Then
                                        RecordStore.MemberSlot(CounterSearch) = 0
                                        RecordStore.MemberContract(CounterSearch) = 0
                                        RecordStore.MemberAssigned(CounterSearch) = False
                                        RecordStore.MemberAccount(CounterSearch) = String.Empty
                                    End If
                                Next
                                For CounterSearch = 0 To RecordStore.MaxGroupIndex
                                    If RecordStore.GroupName(CounterSearch) <> String.Empty And RecordStore.GroupName(CounterSearch) = RecordStore.MemberGroupName(CounterRecord) Then
                                        RecordStore.GroupSlot(CounterSearch) = 0
                                        RecordStore.GroupContract(CounterSearch) = 0
                                        RecordStore.GroupAssigned(CounterSearch) = False
                                        RecordStore.GroupAccount(CounterSearch) = String.Empty
                                        Exit For
                                    End If
                                Next
                            Else
                                ' An ungrouped member with an unknown account is released on its
                                ' own.
                                RecordStore.MemberSlot(CounterRecord) = 0
                                RecordStore.MemberContract(CounterRecord) = 0
                                RecordStore.MemberAssigned(CounterRecord) = False
                                RecordStore.MemberAccount(CounterRecord) = String.Empty
                            End If
                        End If
                    End If
                End If
            Next
            ' The group pass uses kind 2 and the group parameter arrays in the same 1, 2, 4, 3
            ' order as members.
            For CounterRecord = 0 To RecordStore.MaxGroupIndex
                If RecordStore.GroupName(CounterRecord) <> String.Empty Then
                    If RecordStore.GroupValue1(CounterRecord) = 0 Then
                        RecordStore.GroupValue1(CounterRecord) = ComputeTierValue(2, CounterRecord, StringDecoder.GetString(1203288981), RecordStore.GroupParam1(CounterRecord), RecordStore.GroupParam2(CounterRecord), RecordStore.GroupParam4(CounterRecord), RecordStore.GroupParam3(CounterRecord))
                    End If
                    If RecordStore.GroupValue2(CounterRecord) = 0 Then
                        RecordStore.GroupValue2(CounterRecord) = ComputeTierValue(2, CounterRecord, StringDecoder.GetString(1203289001), RecordStore.GroupParam1(CounterRecord), RecordStore.GroupParam2(CounterRecord), RecordStore.GroupParam4(CounterRecord), RecordStore.GroupParam3(CounterRecord))
                    End If
                    If RecordStore.GroupValue3(CounterRecord) = 0 Then
                        RecordStore.GroupValue3(CounterRecord) = ComputeTierValue(2, CounterRecord, StringDecoder.GetString(1203288987), RecordStore.GroupParam1(CounterRecord), RecordStore.GroupParam2(CounterRecord), RecordStore.GroupParam4(CounterRecord), RecordStore.GroupParam3(CounterRecord))
                    End If
                    If RecordStore.GroupAccount(CounterRecord) <> String.Empty Then
                        Found = False
                        For CounterSearch = 0 To 40
                            If BatchProcessor.AccountCodes(CounterSearch) = RecordStore.GroupAccount(CounterRecord) Then
                                Found = True
                                Exit For
                            End If
                            Found = False
                        Next
                        ' A group with an unknown account releases its members first, matched by
                        ' MemberGroupName, and then clears its own fields.
                        If Not Found Then
                            For CounterSearch = 0 To RecordStore.MaxMemberIndex
                                If RecordStore.MemberName(CounterSearch) <> String.Empty AndAlso RecordStore.MemberGroupName(CounterSearch) = RecordStore.GroupName(CounterRecord) Then
                                    RecordStore.MemberSlot(CounterSearch) = 0
                                    RecordStore.MemberContract(CounterSearch) = 0
                                    RecordStore.MemberAssigned(CounterSearch) = False
                                    RecordStore.MemberAccount(CounterSearch) = String.Empty
                                End If
                            Next
                            RecordStore.GroupSlot(CounterRecord) = 0
                            RecordStore.GroupContract(CounterRecord) = 0
                            RecordStore.GroupAssigned(CounterRecord) = False
                            RecordStore.GroupAccount(CounterRecord) = String.Empty
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' This routine logs with its own decoded prefix, which separates its errors from those
            ' of the loaders.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203297720) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            CounterRecord = 0
            Found = False
        End Try
    End Sub

#Region "Загрузка форм"
    ''' <summary>
    ''' Runs the load sequence in a fixed order, each step reading what the earlier ones stored. An
    ''' exception in any step skips all later steps and leaves Progress at the last milestone
    ''' reached, after logging.
    ''' </summary>
    Public Sub RunStartup()
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' LoadLabels runs only when DataFileImporter.BoolFlagOne is False; the True branch
            ' does nothing.
            If DataFileImporter.BoolFlagOne Then
            Else
                LoadLabels()
            End If
            ' Member and group counters are zeroed before any rate table or entry is loaded.
            ResetCounters()
            Progress = 60
            LoadRateTable()
            ProcessEntries()
            Progress = 65
            Gateway.PrepareStorage()
            Progress = 70
            TurnProcessor.CopySnapshots()
            '----
            Progress = 80
            ' RegisterNames reads member and group contract and assigned flags as they stand after
            ' CopySnapshots and before BatchProcessor.RefreshAssignments and the value
            ' recalculation.
            RegisterNames()
            BatchProcessor.RefreshAssignments()
            Progress = 85
            EconomyUpdater.RecalculateAllValues()
            FormatQuotes()
            ProcessScores()
            Progress = 95
            ItemCatalog.LoadItemTable()
            ItemCatalog.LoadPageLines()
            ItemCatalog.InitializeSchedule()
            BatchProcessor.ComputePercentages()
            Generate()
            ' Now2 is formatted with one decoded pattern and compared with a decoded string. A
            ' second pattern is read as an integer that must lie from 17 to 24. Only when both
            ' checks hold are records generated and one output created for the account in
            ' AccountCodes(0).
            If RecordStore.Now2.ToString(StringDecoder.GetString(1203316277)) = StringDecoder.GetString(1203333689) AndAlso (CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203310585))) >= 17 And CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203310585))) <= 24) Then
                ItemCatalog.GenerateRecords()
                SessionTables.CreateNewOutput(1, 1, StringDecoder.GetString(1203335126), StringDecoder.GetString(1203335154), StringDecoder.GetString(1203364246), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203335408), False, String.Empty, String.Empty)
            End If
            '---
            RecordBuilder.LoadRowsFromFile()
            ' The RecordBuilder steps run after the optional record generation, and Progress
            ' reaches 100 only if all of them complete.
            RecordBuilder.BuildSchedule()
            RecordBuilder.LoadMessageTables()
            RecordBuilder.InitializeEntries()
            '---

            Progress = 100

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Zeroes both counters of every member index and the counter of every group index, inclusive
    ''' of the Max bounds. RunStartup calls this before loading tables.
    ''' </summary>
    Public Sub ResetCounters()
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim slot As Integer = 0
        Try
            ' Очищаем
            For slot = 0 To RecordStore.MaxMemberIndex
                RecordStore.MemberCounter1(slot) = 0
                RecordStore.MemberCounter2(slot) = 0
            Next
            For slot = 0 To RecordStore.MaxGroupIndex
                RecordStore.GroupCounter(slot) = 0
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            slot = 0
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Adds QueueTables job entries for eligible members and groups that are not yet listed.
    ''' Members qualify with contract 0, no group, a code accepted by ScoreHelpers.IsSpecialCode and
    ''' no assignment. Groups qualify with contract 0 and no assignment. JobLevels keeps the record
    ''' index and JobCounts the kind (1 for a member, 2 for a group), and PendingCount grows by one
    ''' per entry added.
    ''' </summary>
    Private Sub RegisterNames()
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim CounterRecord As Integer = 0
        Dim CounterFree As Integer = 0
        Dim CounterSearch As Integer = 0
        Try
            For CounterRecord = 0 To RecordStore.MaxMemberIndex
                ' The non-short-circuit And evaluates every operand, so IsSpecialCode is called
                ' for each member index even when an earlier condition already fails.
                If RecordStore.MemberContract(CounterRecord) = 0 And Not RecordStore.MemberInGroup(CounterRecord) And ScoreHelpers.IsSpecialCode(RecordStore.MemberCode(CounterRecord)) And Not RecordStore.MemberAssigned(CounterRecord) Then
                    For CounterSearch = 0 To 1700
                        ' A member is listed as name, decoded separator and surname. The insertion
                        ' branch runs only after the comparison at index 1700 fails, so a name is
                        ' added only when none of the 1701 entries matches.
                        If QueueTables.JobNames(CounterSearch) = RecordStore.MemberName(CounterRecord) & StringDecoder.GetString(1203339491) & RecordStore.MemberSurname(CounterRecord) Then
                            Exit For
                        End If
                        If CounterSearch = 1700 Then
                            ' The entry goes into the first empty slot. When all 1701 slots are
                            ' filled, nothing is stored and PendingCount stays unchanged.
                            For CounterFree = 0 To 1700
                                If QueueTables.JobNames(CounterFree) = String.Empty Then
                                    QueueTables.JobNames(CounterFree) = RecordStore.MemberName(CounterRecord) & StringDecoder.GetString(1203339491) & RecordStore.MemberSurname(CounterRecord)
                                    QueueTables.JobLevels(CounterFree) = CounterRecord
                                    QueueTables.JobCounts(CounterFree) = 1
                                    QueueTables.PendingCount += 1
                                    Exit For
                                End If
                            Next
                            Exit For
                        End If
                    Next
                End If
            Next
            For CounterRecord = 0 To RecordStore.MaxGroupIndex
                If RecordStore.GroupContract(CounterRecord) = 0 And Not RecordStore.GroupAssigned(CounterRecord) Then
                    For CounterSearch = 0 To 1700
                        ' Groups are compared by their name alone. A group whose name equals a
                        ' member's composed name therefore counts as already listed.
                        If QueueTables.JobNames(CounterSearch) = RecordStore.GroupName(CounterRecord) Then
                            Exit For
                        End If
                        If CounterSearch = 1700 Then
                            For CounterFree = 0 To 1700
                                If QueueTables.JobNames(CounterFree) = String.Empty Then
                                    QueueTables.JobNames(CounterFree) = RecordStore.GroupName(CounterRecord)
                                    QueueTables.JobLevels(CounterFree) = CounterRecord
                                    QueueTables.JobCounts(CounterFree) = 2
                                    QueueTables.PendingCount += 1
                                    Exit For
                                End If
                            Next
                            Exit For
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' Failures are logged under this routine's own decoded prefix, and entries added
            ' before the failure stay in the queue.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203297632) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            CounterRecord = 0
            CounterFree = 0
            CounterSearch = 0
        End Try
    End Sub

End Module
