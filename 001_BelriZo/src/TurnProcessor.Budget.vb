' Books one settlement amount for an employee or vendor record into the shared budget tables
' declared here, splitting it across task rows and sector rows. DistributeSettlement scales the
' amount, then runs a task pass and, independently, a sector pass. Each pass books the first row
' whose key matches the record, or falls back to a second key list. It takes the matched
' percentage through an allocation posting, a partner cut, budget-index cuts and a
' government-income tax, then books the remainder. The Public arrays must be filled before the
' call, and their totals keep growing across calls. Postings go out through
' BatchProcessor.PostTransaction, and failures are only logged through ScoreHelpers.WriteErrorLog.
Imports System.Globalization
Imports System.Threading

Partial Module TurnProcessor

#Region "Budget declarations"
    ''' <summary>
    ''' The budget tables DistributeSettlement books into. Nothing in this program fills them, so
    ''' they hold their empty values: employee and vendor rows by record index (0 to 2000), budget
    ''' indexes (0 to 500), government income rows (0 to 1500), task and sector rows (0 to 1000,
    ''' with tasks and sectors the last used index) and the fallback lists. The bid and vendor
    ''' factors scale the booked amount, 1 leaves it as it is.
    ''' </summary>
    Public CurCult As String = StringDecoder.GetString(1203339487)
    ''' <summary>
    ''' KeySeparator goes between department and division when task keys are built, so Emp_keys and
    ''' Vend_keys entries must be stored with the same separator to match. The error log also uses
    ''' it to join the message to the exception text.
    ''' </summary>
    Public KeySeparator As String = String.Empty
    ''' <summary>
    ''' Both factors are Double, and the product with the Long amount is rounded back to Long when
    ''' stored. For example, amount 1000 with BidFactor 1.5 books 1500, and amount 3 with 0.5 gives
    ''' 1.5, which Visual Basic rounds to the even value 2.
    ''' </summary>
    Public BidFactor As Double = 1
    Public VendorFactor As Double = 1
    ''' <summary>
    ''' tasks and sectors are inclusive upper bounds, since the loops run 0 To tasks and 0 To
    ''' sectors. With the default 0 only row 0 is checked, and a negative value skips the whole
    ''' pass, fallback included, because the loop body never runs.
    ''' </summary>
    Public tasks As Integer
    Public sectors As Integer
    ''' <summary>
    ''' Per-record employee data, indexed by recordIndex. Emp_keys is the match key, BUD_Emp_no is
    ''' the account posted against, and ND_empid is looked up in NV_aloc_ID for the partner cut.
    ''' Emp_rowIndexes maps the record to the task or sector row whose percentages, tax ids and
    ''' totals are used.
    ''' </summary>
    Public Emp_keys(2000), BUD_Emp_no(2000), ND_empid(2000) As String
    Public Emp_rowIndexes(2000) As Integer
    ''' <summary>
    ''' Up to six budget-index codes per employee. An empty cell is skipped, and the column number
    ''' also picks the LND_bud_TOT entry that receives that code's cut.
    ''' </summary>
    Public ND_bud_CRRINDEX(2000, 5) As String
    Public Vend_keys(2000), BUD_Vend_no(2000), Vend_id(2000) As String
    Public Vend_rowIndexes(2000) As Integer
    Public Vend_bud_CRRINDEX(2000, 5) As String
    ''' <summary>
    ''' NV_alocprop is read through two lookups: by the slot whose NV_aloc_ID equals the payee's id
    ''' for the partner cut, and by the entry whose BUD_alochd_num equals an index code for index
    ''' cuts. NV_pays collects only the partner cuts.
    ''' </summary>
    Public NV_aloc_ID(500), BUD_alochd_num(500) As String
    Public NV_alocprop(500) As Double
    Public NV_pays(500) As Long
    Public LND_bud_TOT(5) As Long
    ''' <summary>
    ''' Government income rows. GOV_INCM_ID is matched against the tax id of the task or sector row,
    ''' GOV_INCM_PER is the percent taken, and GOV_INCM_RT accumulates the tax collected. Every
    ''' lookup stops at the first matching row.
    ''' </summary>
    Public GOV_INCM_ID(1500) As String
    Public GOV_INCM_PER(1500) As Double
    Public GOV_INCM_RT(1500) As Long
    ''' <summary>
    ''' A task key is the department and division at the same index joined with KeySeparator.
    ''' emp_tasks2 and emp_divisions2 form the fallback key list for tasks, and tkn_centers holds
    ''' the fallback names for sectors.
    ''' </summary>
    Public Emp_departments(1000), Emp_divisions(1000), emp_tasks2(1000), emp_divisions2(1000), tkn_centers(1000) As String
    ''' <summary>
    ''' ST_GOV and SECT_GOV hold the tax id for a task or sector row, and the _cont columns hold the
    ''' id used on the fallback paths. ND_org and SECT_org are compared with the payee's account to
    ''' decide the bonus case. task_sector_name ties a task row to a sector name.
    ''' </summary>
    Public sector_name(1000), task_sector_name(1000), ST_GOV(1000), ST_GOV_cont(1000), SECT_GOV(1000), SECT_GOV_cont(1000), ND_org(1000), SECT_org(1000) As String
    ''' <summary>
    ''' Percentages, divided by 100 where used. tasks_py and sector_rev serve the main paths and the
    ''' _cont columns the fallback paths. tasks_py is also applied per task row when a sector's
    ''' amount is spread over its tasks.
    ''' </summary>
    Public tasks_py(1000), tasks_py_cont(1000), sector_rev(1000), sector_rev_cont(1000) As Double
    ''' <summary>
    ''' Running Long totals that each booking adds to: task remainders, fallback task remainders,
    ''' sector remainders and fallback sector remainders.
    ''' </summary>
    Public ND_bud_alocted_tot(1000), ND_bud_alocted_cont(1000), LSEC_bud_TOT(1000), LSEC_bud_TOT_cont(1000) As Long
    ''' <summary>
    ''' Bonus flags per task row and per sector row. task_in_sector marks which task rows take part
    ''' when a sector's amount is spread to its tasks.
    ''' </summary>
    Public ND_gov_bonus(1000), SECT_gov_bonus(1000), task_in_sector(1000) As Boolean
#End Region

#Region "Budget"
    ''' <summary>
    ''' Splits amount for the employee (payeeType 1) or vendor (payeeType 2) at recordIndex; any
    ''' other payeeType books nothing. purpose is only passed on to the spend postings. The task
    ''' pass and the sector pass run one after the other, and a match in the first does not stop the
    ''' second, so both may book for the same record.
    ''' </summary>
    Private Sub DistributeSettlement(ByVal payeeType As Integer, ByVal recordIndex As Integer, ByVal amount As Long, ByVal purpose As String)

        ' The thread culture is set from CurCult on every call and not restored afterwards, so
        ' later code on this thread also formats and parses with it.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(CurCult, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(CurCult, True)

        ' share is the working amount that each step reduces, while partnerCut, taxAmount and
        ' taskShare hold a single step's cut. All are Long, so a Double product such as share *
        ' 12.5 / 100 is rounded to a whole number when stored.
        Dim share, taxAmount, taskShare As Long
        Dim pos As Integer = 0
        Dim fallbackPos As Integer
        Dim slot As Integer = 0
        fallbackPos = 0

        Dim partnerCut As Long
        Dim grossAmount As Long = 0
        ' This only gives baseAmount a starting value. Each branch sets it again from the scaled
        ' amount, and it then stays fixed while share is cut down.
        Dim baseAmount As Long = grossAmount
        share = 0
        partnerCut = 0
        ' indexCuts collects the cuts of all index columns before it is subtracted once. That way
        ' every index cut is a percent of the same share, not of what the previous index left.
        Dim indexCuts As Long = 0
        taxAmount = 0
        taskShare = 0

        ' Any exception below is caught and logged. Examples are a recordIndex outside 0 to 2000,
        ' a row index outside 0 to 1000, or a scaled amount too large for Long. Postings and table
        ' updates made before the exception are not undone.
        Try

            If payeeType = 1 Then ' This is for employee
                grossAmount = amount * BidFactor

                baseAmount = grossAmount
                ' Only the first matching task row is booked, because the match branch ends with
                ' Exit For. The fallback list is searched only when pos reaches tasks without a
                ' match, that is, on the last iteration.
                For pos = 0 To tasks

                    If Emp_keys(recordIndex) = Emp_departments(pos) & KeySeparator & Emp_divisions(pos) Then
                        ' The percent comes from the record's own row,
                        ' Emp_rowIndexes(recordIndex), not from the matched row pos, which only
                        ' confirms the key. Example: baseAmount 1000 and tasks_py 20 give share
                        ' 200.
                        share = baseAmount * (tasks_py(Emp_rowIndexes(recordIndex)) / 100)
                        ' The allocation posting records the full share before any cut is taken
                        ' from it.
                        BatchProcessor.PostTransaction(BUD_Emp_no(recordIndex), "ALLOCATION(-)", share, "", "Salary tasks")
                        ' The partner cut uses the first NV_aloc_ID equal to the employee id. With
                        ' share 200 and NV_alocprop 10, partnerCut is 20, NV_pays gains 20 and
                        ' share drops to 180. With no matching slot the share passes on unchanged.
                        For slot = 0 To 500
                            If NV_aloc_ID(slot) = ND_empid(recordIndex) Then
                                partnerCut = share * NV_alocprop(slot) / 100
                                share = share - partnerCut
                                NV_pays(slot) = NV_pays(slot) + partnerCut
                                Exit For
                            End If
                        Next
                        ' For each non-empty code, the first matching BUD_alochd_num gives the
                        ' percent. With share 180 and two codes at 5% and 10%, the LND_bud_TOT
                        ' entries for those two columns gain 9 and 18. indexCuts ends at 27 and
                        ' share becomes 153.
                        For slot = 0 To 5
                            If ND_bud_CRRINDEX(recordIndex, slot) <> "" Then
                                For entry As Integer = 0 To 500

                                    If BUD_alochd_num(entry) = ND_bud_CRRINDEX(recordIndex, slot) Then
                                        indexCuts = indexCuts + share * NV_alocprop(entry) / 100
                                        LND_bud_TOT(slot) = LND_bud_TOT(slot) + share * NV_alocprop(entry) / 100
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                        ' indexCuts is set to zero again before the sector pass below, so that
                        ' pass does not start from whatever the task pass added.
                        share = share - indexCuts
                        ' The tax is taken from what is left, using the task row's ST_GOV id. At
                        ' 10%, 153 gives 15.3, stored as 15 in taxAmount and GOV_INCM_RT, and
                        ' share becomes 138. With no matching row no tax is taken.
                        For slot = 0 To 1500

                            If GOV_INCM_ID(slot) = ST_GOV(Emp_rowIndexes(recordIndex)) Then
                                taxAmount = share * GOV_INCM_PER(slot) / 100
                                GOV_INCM_RT(slot) = GOV_INCM_RT(slot) + taxAmount
                                share = share - taxAmount
                                Exit For
                            End If

                        Next

                        ' ApplyUsage receives the net share with kind 1 and the task row. Its
                        ' return value, not share itself, is what gets added to the task total.
                        ND_bud_alocted_tot(Emp_rowIndexes(recordIndex)) = ND_bud_alocted_tot(Emp_rowIndexes(recordIndex)) + BatchProcessor.ApplyUsage(1, Emp_rowIndexes(recordIndex), share)

                        ' In the bonus case the task row is flagged and its ND_org differs from
                        ' the payee's account. The full baseAmount is then also added to the task
                        ' total and no spend posting is made. Otherwise the payee gets a spend
                        ' posting for baseAmount.
                        If ND_gov_bonus(Emp_rowIndexes(recordIndex)) And (ND_org(Emp_rowIndexes(recordIndex)) <> BUD_Emp_no(recordIndex)) Then
                            ND_bud_alocted_tot(Emp_rowIndexes(recordIndex)) = ND_bud_alocted_tot(Emp_rowIndexes(recordIndex)) + baseAmount

                        Else
                            BatchProcessor.PostTransaction(BUD_Emp_no(recordIndex), "spend", baseAmount, purpose, "Salary is spend for")
                        End If

                        Exit For

                    ElseIf pos = tasks Then

                        ' The fallback searches the second key list over rows 0 to 1000, whatever
                        ' tasks holds. It repeats the steps above with tasks_py_cont and
                        ' ST_GOV_cont and books the remainder into ND_bud_alocted_cont without
                        ' ApplyUsage. It has no bonus case and always ends with a spend posting
                        ' for baseAmount; if no key matches, the task pass books nothing.
                        For fallbackPos = 0 To 1000
                            If Emp_keys(recordIndex) = emp_tasks2(fallbackPos) & KeySeparator & emp_divisions2(fallbackPos) Then

                                share = baseAmount * tasks_py_cont(Emp_rowIndexes(recordIndex)) / 100

                                BatchProcessor.PostTransaction(BUD_Emp_no(recordIndex), "ALLOCATION(-)", share, "", StringDecoder.GetString(1203281373))
                                For slot = 0 To 500
                                    If NV_aloc_ID(slot) = ND_empid(recordIndex) Then
                                        partnerCut = share * NV_alocprop(slot) / 100
                                        share = share - partnerCut
                                        NV_pays(slot) = NV_pays(slot) + partnerCut
                                        Exit For
                                    End If
                                Next
                                For slot = 0 To 5
                                    If ND_bud_CRRINDEX(recordIndex, slot) <> "" Then
                                        For entry As Integer = 0 To 500

                                            If BUD_alochd_num(entry) = ND_bud_CRRINDEX(recordIndex, slot) Then
                                                indexCuts = indexCuts + share * NV_alocprop(entry) / 100
                                                LND_bud_TOT(slot) = LND_bud_TOT(slot) + share * NV_alocprop(entry) / 100
                                                Exit For
                                            End If

                                        Next
                                    End If
                                Next

                                ' indexCuts is still zero here, because in each pass only one of
                                ' the main branch and the fallback runs.
                                share = share - indexCuts

                                For slot = 0 To 1500

                                    If GOV_INCM_ID(slot) = ST_GOV_cont(Emp_rowIndexes(recordIndex)) Then

                                        taxAmount = share * GOV_INCM_PER(slot) / 100
                                        GOV_INCM_RT(slot) = GOV_INCM_RT(slot) + taxAmount
                                        share = share - taxAmount

                                        Exit For

                                    End If

                                Next

                                ND_bud_alocted_cont(Emp_rowIndexes(recordIndex)) = ND_bud_alocted_cont(Emp_rowIndexes(recordIndex)) + share

                                BatchProcessor.PostTransaction(BUD_Emp_no(recordIndex), "spend", baseAmount, purpose, "Salary is spend for")
                                Exit For
                            End If
                        Next
                        Exit For

                    End If

                Next

                indexCuts = 0
                ' The sector pass compares the whole key with sector_name(pos), with no separator,
                ' and it runs whether or not the task pass booked anything.
                For pos = 0 To sectors

                    If Emp_keys(recordIndex) = sector_name(pos) Then

                        ' As in the task pass, the percent is read from the record's own row.
                        ' Example: baseAmount 1000 with sector_rev 50 starts the sector share at
                        ' 500. It then loses the partner, index and tax cuts as above, with the
                        ' tax keyed on SECT_GOV.
                        share = baseAmount * sector_rev(Emp_rowIndexes(recordIndex)) / 100

                        BatchProcessor.PostTransaction(BUD_Emp_no(recordIndex), "ALLOCATION(-)", share, "", StringDecoder.GetString(1203281373))
                        For slot = 0 To 500
                            If NV_aloc_ID(slot) = ND_empid(recordIndex) Then
                                partnerCut = share * NV_alocprop(slot) / 100
                                share = share - partnerCut
                                NV_pays(slot) = NV_pays(slot) + partnerCut
                                Exit For
                            End If
                        Next
                        For slot = 0 To 5
                            If ND_bud_CRRINDEX(recordIndex, slot) <> "" Then
                                For entry As Integer = 0 To 500
                                    If BUD_alochd_num(entry) = ND_bud_CRRINDEX(recordIndex, slot) Then
                                        indexCuts = indexCuts + share * NV_alocprop(entry) / 100
                                        LND_bud_TOT(slot) = LND_bud_TOT(slot) + share * NV_alocprop(entry) / 100
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                        share = share - indexCuts
                        For slot = 0 To 1500
                            If GOV_INCM_ID(slot) = SECT_GOV(Emp_rowIndexes(recordIndex)) Then
                                taxAmount = share * GOV_INCM_PER(slot) / 100
                                GOV_INCM_RT(slot) = GOV_INCM_RT(slot) + taxAmount
                                share = share - taxAmount
                                Exit For
                            End If
                        Next

                        ' Unlike the task pass, the value returned by ApplyUsage (kind 2) replaces
                        ' share, so both the sector total and the task spread below use the
                        ' adjusted value.
                        share = BatchProcessor.ApplyUsage(2, Emp_rowIndexes(recordIndex), share)
                        LSEC_bud_TOT(Emp_rowIndexes(recordIndex)) = LSEC_bud_TOT(Emp_rowIndexes(recordIndex)) + share

                        ' Each task row flagged in task_in_sector whose task_sector_name equals
                        ' sector_name at the record's row gets tasks_py of the same share, not of
                        ' a shrinking rest. With share 400 and two tasks at 30% and 50%, they
                        ' receive 120 and 200, and each is then taxed by its own ST_GOV id. A
                        ' share of zero or less skips the spread.
                        If share > 0 Then
                            For slot = 0 To tasks
                                If task_in_sector(slot) And task_sector_name(slot) = sector_name(Emp_rowIndexes(recordIndex)) Then
                                    taskShare = share * tasks_py(slot) / 100
                                    For gov As Integer = 0 To 1500
                                        If GOV_INCM_ID(gov) = ST_GOV(slot) Then
                                            taxAmount = taskShare * GOV_INCM_PER(gov) / 100
                                            GOV_INCM_RT(gov) = GOV_INCM_RT(gov) + taxAmount
                                            taskShare = taskShare - taxAmount
                                            Exit For
                                        End If
                                    Next
                                    ND_bud_alocted_tot(slot) = ND_bud_alocted_tot(slot) + taskShare
                                End If
                            Next
                        End If

                        ' In the sector bonus case the full baseAmount is added to LSEC_bud_TOT
                        ' and, if positive, spread to the sector's tasks the same way, so those
                        ' tasks receive a second amount in place of a spend posting.
                        If SECT_gov_bonus(Emp_rowIndexes(recordIndex)) And (SECT_org(Emp_rowIndexes(recordIndex)) <> BUD_Emp_no(recordIndex)) Then
                            LSEC_bud_TOT(Emp_rowIndexes(recordIndex)) = LSEC_bud_TOT(Emp_rowIndexes(recordIndex)) + baseAmount
                            If baseAmount > 0 Then
                                For slot = 0 To tasks
                                    If task_in_sector(slot) And task_sector_name(slot) = sector_name(Emp_rowIndexes(recordIndex)) Then
                                        taskShare = baseAmount * tasks_py(slot) / 100
                                        For gov As Integer = 0 To 1500
                                            If GOV_INCM_ID(gov) = ST_GOV(slot) Then
                                                taxAmount = taskShare * GOV_INCM_PER(gov) / 100
                                                GOV_INCM_RT(gov) = GOV_INCM_RT(gov) + taxAmount
                                                taskShare = taskShare - taxAmount
                                                Exit For
                                            End If
                                        Next
                                        ND_bud_alocted_tot(slot) = ND_bud_alocted_tot(slot) + taskShare
                                    End If
                                Next
                            End If

                        Else
                            BatchProcessor.PostTransaction(BUD_Emp_no(recordIndex), "spend", baseAmount, purpose, "Salary is spend for")
                        End If

                        Exit For

                    ElseIf pos = sectors Then
                        ' This fallback is tried only when no sector_name matched. It searches
                        ' tkn_centers from 0 to 250, and ApplyUsage is not called on this path.
                        ' The remainder goes to LSEC_bud_TOT_cont, while the tasks of the sector
                        ' at Emp_rowIndexes(recordIndex) are still split using tasks_py and ST_GOV.
                        For fallbackPos = 0 To 250
                            If Emp_keys(recordIndex) = tkn_centers(fallbackPos) Then

                                ' indexCuts is still zero here, since the main sector branch, the
                                ' only sector step that adds to it, did not run. The percent comes
                                ' from sector_rev_cont and the tax from SECT_GOV_cont.
                                share = baseAmount * sector_rev_cont(Emp_rowIndexes(recordIndex)) / 100

                                BatchProcessor.PostTransaction(BUD_Emp_no(recordIndex), "ALLOCATION(-)", share, "", StringDecoder.GetString(1203281373))
                                For slot = 0 To 500
                                    If NV_aloc_ID(slot) = ND_empid(recordIndex) Then
                                        partnerCut = share * NV_alocprop(slot) / 100
                                        share = share - partnerCut
                                        NV_pays(slot) = NV_pays(slot) + partnerCut
                                        Exit For
                                    End If

                                Next
                                For slot = 0 To 5
                                    If ND_bud_CRRINDEX(recordIndex, slot) <> "" Then
                                        For entry As Integer = 0 To 500
                                            If BUD_alochd_num(entry) = ND_bud_CRRINDEX(recordIndex, slot) Then
                                                indexCuts = indexCuts + share * NV_alocprop(entry) / 100
                                                LND_bud_TOT(slot) = LND_bud_TOT(slot) + share * NV_alocprop(entry) / 100
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Next
                                share = share - indexCuts
                                For slot = 0 To 1500
                                    If GOV_INCM_ID(slot) = SECT_GOV_cont(Emp_rowIndexes(recordIndex)) Then
                                        taxAmount = share * GOV_INCM_PER(slot) / 100
                                        GOV_INCM_RT(slot) = GOV_INCM_RT(slot) + taxAmount
                                        share = share - taxAmount
                                        Exit For
                                    End If
                                Next

                                ' The fallback total is added to even when share is zero or
                                ' negative; only the task spread below is skipped then.
                                LSEC_bud_TOT_cont(Emp_rowIndexes(recordIndex)) = LSEC_bud_TOT_cont(Emp_rowIndexes(recordIndex)) + share

                                ' The spread uses the post-tax share directly. There is no bonus
                                ' case here, so once a fallback name matches, the spend posting
                                ' for baseAmount below is always made.
                                If share > 0 Then
                                    For slot = 0 To tasks
                                        If task_in_sector(slot) And task_sector_name(slot) = sector_name(Emp_rowIndexes(recordIndex)) Then
                                            taskShare = share * tasks_py(slot) / 100
                                            For gov As Integer = 0 To 1500
                                                If GOV_INCM_ID(gov) = ST_GOV(slot) Then
                                                    taxAmount = taskShare * GOV_INCM_PER(gov) / 100
                                                    GOV_INCM_RT(gov) = GOV_INCM_RT(gov) + taxAmount
                                                    taskShare = taskShare - taxAmount
                                                    Exit For
                                                End If
                                            Next
                                            ND_bud_alocted_tot(slot) = ND_bud_alocted_tot(slot) + taskShare
                                        End If
                                    Next
                                End If

                                BatchProcessor.PostTransaction(BUD_Emp_no(recordIndex), "spend", baseAmount, purpose, "Salary is spend for")
                                Exit For

                            End If
                        Next

                        Exit For
                    End If

                Next

            ElseIf payeeType = 2 Then  'for vendors
                ' The vendor branch follows the employee steps above. It keys on Vend_keys,
                ' Vend_rowIndexes and Vend_bud_CRRINDEX, matches partners on Vend_id, and posts
                ' against BUD_Vend_no.
                grossAmount = amount * VendorFactor

                ' Vendors scale by VendorFactor rather than BidFactor. For example, amount 200
                ' with VendorFactor 0.75 gives baseAmount 150.
                baseAmount = grossAmount
                For pos = 0 To tasks

                    If Vend_keys(recordIndex) = Emp_departments(pos) & KeySeparator & Emp_divisions(pos) Then
                        share = baseAmount * (tasks_py(Vend_rowIndexes(recordIndex)) / 100)
                        ' The notes of vendor allocation postings come from StringDecoder. The
                        ' vendor spend postings further down also take their posting type from it.
                        BatchProcessor.PostTransaction(BUD_Vend_no(recordIndex), "ALLOCATION(-)", share, "", StringDecoder.GetString(1203281403))
                        For slot = 0 To 500
                            If NV_aloc_ID(slot) = Vend_id(recordIndex) Then
                                partnerCut = share * NV_alocprop(slot) / 100
                                share = share - partnerCut
                                NV_pays(slot) = NV_pays(slot) + partnerCut
                                Exit For
                            End If
                        Next
                        For slot = 0 To 5
                            If Vend_bud_CRRINDEX(recordIndex, slot) <> "" Then
                                For entry As Integer = 0 To 500
                                    If BUD_alochd_num(entry) = Vend_bud_CRRINDEX(recordIndex, slot) Then
                                        indexCuts = indexCuts + share * NV_alocprop(entry) / 100
                                        LND_bud_TOT(slot) = LND_bud_TOT(slot) + share * NV_alocprop(entry) / 100
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                        share = share - indexCuts
                        For slot = 0 To 1500
                            If GOV_INCM_ID(slot) = ST_GOV(Vend_rowIndexes(recordIndex)) Then
                                taxAmount = share * GOV_INCM_PER(slot) / 100
                                GOV_INCM_RT(slot) = GOV_INCM_RT(slot) + taxAmount
                                share = share - taxAmount
                                Exit For
                            End If
                        Next

                        ' The vendor's row from Vend_rowIndexes selects both the ApplyUsage row
                        ' and the total it adds to. The bonus check below compares ND_org with
                        ' BUD_Vend_no.
                        ND_bud_alocted_tot(Vend_rowIndexes(recordIndex)) = ND_bud_alocted_tot(Vend_rowIndexes(recordIndex)) + BatchProcessor.ApplyUsage(1, Vend_rowIndexes(recordIndex), share)

                        If ND_gov_bonus(Vend_rowIndexes(recordIndex)) And (ND_org(Vend_rowIndexes(recordIndex)) <> BUD_Vend_no(recordIndex)) Then
                            ND_bud_alocted_tot(Vend_rowIndexes(recordIndex)) = ND_bud_alocted_tot(Vend_rowIndexes(recordIndex)) + baseAmount

                        Else
                            BatchProcessor.PostTransaction(BUD_Vend_no(recordIndex), StringDecoder.GetString(1203324940), baseAmount, purpose, StringDecoder.GetString(1203281312))
                        End If

                        Exit For

                    ElseIf pos = tasks Then

                        ' In the vendor task fallback the remainder goes to ND_bud_alocted_cont
                        ' without an ApplyUsage call, and a match always ends in a spend posting.
                        For fallbackPos = 0 To 1000
                            If Vend_keys(recordIndex) = emp_tasks2(fallbackPos) & KeySeparator & emp_divisions2(fallbackPos) Then

                                share = baseAmount * tasks_py_cont(Vend_rowIndexes(recordIndex)) / 100

                                BatchProcessor.PostTransaction(BUD_Vend_no(recordIndex), "ALLOCATION(-)", share, "", StringDecoder.GetString(1203281403))
                                For slot = 0 To 500
                                    If NV_aloc_ID(slot) = Vend_id(recordIndex) Then
                                        partnerCut = share * NV_alocprop(slot) / 100
                                        share = share - partnerCut
                                        NV_pays(slot) = NV_pays(slot) + partnerCut
                                        Exit For
                                    End If
                                Next
                                For slot = 0 To 5
                                    If Vend_bud_CRRINDEX(recordIndex, slot) <> "" Then
                                        For entry As Integer = 0 To 500
                                            If BUD_alochd_num(entry) = Vend_bud_CRRINDEX(recordIndex, slot) Then
                                                indexCuts = indexCuts + share * NV_alocprop(entry) / 100
                                                LND_bud_TOT(slot) = LND_bud_TOT(slot) + share * NV_alocprop(entry) / 100
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Next

                                share = share - indexCuts

                                For slot = 0 To 1500
                                    If GOV_INCM_ID(slot) = ST_GOV_cont(Vend_rowIndexes(recordIndex)) Then
                                        taxAmount = share * GOV_INCM_PER(slot) / 100
                                        GOV_INCM_RT(slot) = GOV_INCM_RT(slot) + taxAmount
                                        share = share - taxAmount
                                        Exit For
                                    End If
                                Next

                                ND_bud_alocted_cont(Vend_rowIndexes(recordIndex)) = ND_bud_alocted_cont(Vend_rowIndexes(recordIndex)) + share

                                BatchProcessor.PostTransaction(BUD_Vend_no(recordIndex), StringDecoder.GetString(1203324940), baseAmount, purpose, StringDecoder.GetString(1203281312))
                                Exit For
                            End If
                        Next
                        Exit For

                    End If
                Next

                indexCuts = 0
                ' The vendor sector pass matches Vend_keys against sector_name. It uses the sector
                ' row at Vend_rowIndexes for sector_rev, SECT_GOV and the totals.
                For pos = 0 To sectors

                    If Vend_keys(recordIndex) = sector_name(pos) Then

                        share = baseAmount * sector_rev(Vend_rowIndexes(recordIndex)) / 100

                        BatchProcessor.PostTransaction(BUD_Vend_no(recordIndex), "ALLOCATION(-)", share, "", StringDecoder.GetString(1203281403))
                        For slot = 0 To 500
                            If NV_aloc_ID(slot) = Vend_id(recordIndex) Then
                                partnerCut = share * NV_alocprop(slot) / 100
                                share = share - partnerCut
                                NV_pays(slot) = NV_pays(slot) + partnerCut
                                Exit For
                            End If
                        Next
                        For slot = 0 To 5
                            If Vend_bud_CRRINDEX(recordIndex, slot) <> "" Then
                                For entry As Integer = 0 To 500
                                    If BUD_alochd_num(entry) = Vend_bud_CRRINDEX(recordIndex, slot) Then
                                        indexCuts = indexCuts + share * NV_alocprop(entry) / 100
                                        LND_bud_TOT(slot) = LND_bud_TOT(slot) + share * NV_alocprop(entry) / 100
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                        share = share - indexCuts
                        For slot = 0 To 1500
                            If GOV_INCM_ID(slot) = SECT_GOV(Vend_rowIndexes(recordIndex)) Then
                                taxAmount = share * GOV_INCM_PER(slot) / 100
                                GOV_INCM_RT(slot) = GOV_INCM_RT(slot) + taxAmount
                                share = share - taxAmount
                                Exit For
                            End If
                        Next

                        ' ApplyUsage with kind 2 may change the share before it is booked. A
                        ' result of zero or less is still added to LSEC_bud_TOT, but the task
                        ' spread is skipped.
                        share = BatchProcessor.ApplyUsage(2, Vend_rowIndexes(recordIndex), share)
                        LSEC_bud_TOT(Vend_rowIndexes(recordIndex)) = LSEC_bud_TOT(Vend_rowIndexes(recordIndex)) + share

                        If share > 0 Then
                            For slot = 0 To tasks
                                If task_in_sector(slot) And task_sector_name(slot) = sector_name(Vend_rowIndexes(recordIndex)) Then
                                    taskShare = share * tasks_py(slot) / 100
                                    For gov As Integer = 0 To 1500
                                        If GOV_INCM_ID(gov) = ST_GOV(slot) Then
                                            taxAmount = taskShare * GOV_INCM_PER(gov) / 100
                                            GOV_INCM_RT(gov) = GOV_INCM_RT(gov) + taxAmount
                                            taskShare = taskShare - taxAmount
                                            Exit For
                                        End If
                                    Next
                                    ND_bud_alocted_tot(slot) = ND_bud_alocted_tot(slot) + taskShare
                                End If
                            Next
                        End If

                        ' The vendor bonus check compares SECT_org with BUD_Vend_no. In the bonus
                        ' case baseAmount is spread over the sector's tasks exactly as the
                        ' adjusted share was above, so those tasks receive two amounts from one
                        ' call.
                        If SECT_gov_bonus(Vend_rowIndexes(recordIndex)) And (SECT_org(Vend_rowIndexes(recordIndex)) <> BUD_Vend_no(recordIndex)) Then
                            LSEC_bud_TOT(Vend_rowIndexes(recordIndex)) = LSEC_bud_TOT(Vend_rowIndexes(recordIndex)) + baseAmount
                            If baseAmount > 0 Then
                                For slot = 0 To tasks
                                    If task_in_sector(slot) And task_sector_name(slot) = sector_name(Vend_rowIndexes(recordIndex)) Then
                                        taskShare = baseAmount * tasks_py(slot) / 100
                                        For gov As Integer = 0 To 1500
                                            If GOV_INCM_ID(gov) = ST_GOV(slot) Then
                                                taxAmount = taskShare * GOV_INCM_PER(gov) / 100
                                                GOV_INCM_RT(gov) = GOV_INCM_RT(gov) + taxAmount
                                                taskShare = taskShare - taxAmount
                                                Exit For
                                            End If
                                        Next
                                        ND_bud_alocted_tot(slot) = ND_bud_alocted_tot(slot) + taskShare
                                    End If
                                Next
                            End If

                        Else
                            BatchProcessor.PostTransaction(BUD_Vend_no(recordIndex), StringDecoder.GetString(1203324940), baseAmount, purpose, StringDecoder.GetString(1203281312))
                        End If

                        Exit For

                    ElseIf pos = sectors Then
                        ' The vendor sector fallback searches tkn_centers 0 to 250 only when the
                        ' loop reaches sectors without a name match. It books the remainder into
                        ' LSEC_bud_TOT_cont without ApplyUsage.
                        For fallbackPos = 0 To 250
                            If Vend_keys(recordIndex) = tkn_centers(fallbackPos) Then

                                share = baseAmount * sector_rev_cont(Vend_rowIndexes(recordIndex)) / 100

                                BatchProcessor.PostTransaction(BUD_Vend_no(recordIndex), "ALLOCATION(-)", share, "", StringDecoder.GetString(1203281403))
                                For slot = 0 To 500
                                    If NV_aloc_ID(slot) = Vend_id(recordIndex) Then
                                        partnerCut = share * NV_alocprop(slot) / 100
                                        share = share - partnerCut
                                        NV_pays(slot) = NV_pays(slot) + partnerCut
                                        Exit For
                                    End If
                                Next
                                For slot = 0 To 5
                                    If Vend_bud_CRRINDEX(recordIndex, slot) <> "" Then
                                        For entry As Integer = 0 To 500
                                            If BUD_alochd_num(entry) = Vend_bud_CRRINDEX(recordIndex, slot) Then
                                                indexCuts = indexCuts + share * NV_alocprop(entry) / 100
                                                LND_bud_TOT(slot) = LND_bud_TOT(slot) + share * NV_alocprop(entry) / 100
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Next
                                share = share - indexCuts
                                For slot = 0 To 1500
                                    If GOV_INCM_ID(slot) = SECT_GOV_cont(Vend_rowIndexes(recordIndex)) Then
                                        taxAmount = share * GOV_INCM_PER(slot) / 100
                                        GOV_INCM_RT(slot) = GOV_INCM_RT(slot) + taxAmount
                                        share = share - taxAmount
                                        Exit For
                                    End If
                                Next

                                LSEC_bud_TOT_cont(Vend_rowIndexes(recordIndex)) = LSEC_bud_TOT_cont(Vend_rowIndexes(recordIndex)) + share

                                ' The tasks are picked by sector_name at the vendor's row, as on
                                ' the main sector path.
                                If share > 0 Then
                                    For slot = 0 To tasks
                                        If task_in_sector(slot) And task_sector_name(slot) = sector_name(Vend_rowIndexes(recordIndex)) Then
                                            taskShare = share * tasks_py(slot) / 100
                                            For gov As Integer = 0 To 1500
                                                If GOV_INCM_ID(gov) = ST_GOV(slot) Then
                                                    taxAmount = taskShare * GOV_INCM_PER(gov) / 100
                                                    GOV_INCM_RT(gov) = GOV_INCM_RT(gov) + taxAmount
                                                    taskShare = taskShare - taxAmount
                                                    Exit For
                                                End If
                                            Next
                                            ND_bud_alocted_tot(slot) = ND_bud_alocted_tot(slot) + taskShare
                                        End If
                                    Next
                                End If

                                BatchProcessor.PostTransaction(BUD_Vend_no(recordIndex), StringDecoder.GetString(1203324940), baseAmount, purpose, StringDecoder.GetString(1203281312))
                                Exit For

                            End If
                        Next

                        Exit For
                    End If

                Next

            End If

        Catch ex As Exception

            ' The error is logged and swallowed, so the caller cannot tell a failed booking from a
            ' completed one. Totals already changed before the failure stay changed.
            ScoreHelpers.WriteErrorLog("Some Error occurered while allocation the budget  " & ex.Message & KeySeparator & ex.ToString)

        End Try

    End Sub

#End Region

End Module
