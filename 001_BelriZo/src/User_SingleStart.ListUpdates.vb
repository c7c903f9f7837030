' Fills the control's producer, studio and rival-company lists from the parallel arrays in
' RecordStore, randomly picks one affordable studio and one producer for the player's company, and
' turns those picks into a score. The player's company is the one at index
' DataFileImporter.IntValueTwo, and IntValueThree chooses the Company* tables (1) or the Custom*
' tables (2). LoadSelectedDetails writes CurrentDescription and ShowItemDetails writes Category
' and _fourthLongState. ComputeScore reads CurrentDescription and Category, so it only reflects
' the picks once both of those have run. Every method sets the thread culture first, then logs and
' swallows any exception, leaving whatever it had already written in place.
Imports System.Threading
Imports System.Globalization

Partial Public NotInheritable Class User_SingleStart
    Inherits System.Windows.Controls.UserControl


#Region "[Update Lists]"


    ''' <summary>
    ''' Rebuilds ProducerList from the producer table, keeping each producer whose region matches
    ''' one of the four checked region boxes. Producers are added in table order, not grouped by
    ''' region.
    ''' </summary>
    Private Sub PopulateCheckedItems()
        ' Both cultures are set on the calling thread and stay set after the method returns, so
        ' later culture-sensitive code on the same thread uses them too. Every method below
        ' repeats this step.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim producerIndex As Integer = 0

        Try
            ' Before the control is loaded nothing happens at all, and the list is not even
            ' cleared.
            If Me.IsLoaded Then
                ProducerList.Items.Clear()
                ' Producer indexes 0 through 500 are scanned, so the producer arrays need at least
                ' 501 entries. A shorter array throws, and the catch block below logs it with the
                ' list only partly filled.
                For producerIndex = 0 To 500
                    If RecordStore.ProducerNames(producerIndex) <> String.Empty Then
                        ' The four region tests are independent, so a producer is added once for
                        ' each checked box whose region string equals its region.
                        If ProducerNaCheckBox.IsChecked = True AndAlso RecordStore.ProducerRegions(producerIndex) = StringDecoder.GetString(1203340776) Then
                            ProducerList.Items.Add(RecordStore.ProducerNames(producerIndex))
                        End If
                        If ProducerUkCheckBox.IsChecked = True AndAlso RecordStore.ProducerRegions(producerIndex) = StringDecoder.GetString(1203340676) Then
                            ProducerList.Items.Add(RecordStore.ProducerNames(producerIndex))
                        End If
                        If ProducerEuropeCheckBox.IsChecked = True AndAlso RecordStore.ProducerRegions(producerIndex) = StringDecoder.GetString(1203340685) Then
                            ProducerList.Items.Add(RecordStore.ProducerNames(producerIndex))
                        End If
                        If ProducerAsiaCheckBox.IsChecked = True AndAlso RecordStore.ProducerRegions(producerIndex) = StringDecoder.GetString(1203340690) Then
                            ProducerList.Items.Add(RecordStore.ProducerNames(producerIndex))
                        End If

                    End If
                Next
            End If
        Catch ex As Exception
            ' The exception is logged and not rethrown, so the caller cannot tell that the list
            ' may be incomplete.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            producerIndex = 0
        End Try
    End Sub

    ''' <summary>
    ''' Builds a score from three parts: a random base, a points value from the studio's first level
    ''' and a points value from the producer's first rating. It stores the score in _computedResult
    ''' and returns it, and returns 0 if anything throws.
    ''' </summary>
    Private Function ComputeScore() As Integer
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim Res As Integer
        Dim t2 As Integer = 0
        Dim t1 As Integer
        Dim BasicLVL As Integer
        Dim t3 As Integer = 0

        t1 = 0
        ' BasicLVL is lowered by one further down, so the random base ends up one less than what
        ' RandomBetween returned.
        BasicLVL = CInt(ScoreHelpers.RandomBetween(1, 2))

        Try

            ' Finds the first open or closed studio whose name equals CurrentDescription, which
            ' LoadSelectedDetails sets, and maps its first level to points. 0 to 30 gives 10, 31
            ' to 50 gives 9, 51 to 70 gives 8, 71 to 80 gives 6, 81 to 90 gives 4, and above 90
            ' gives 2.
            For t2 = 0 To 270
                ' And does not short-circuit in VB, so both comparisons are evaluated. If no
                ' studio matches, t3 stays 0.
                If RecordStore.StudioNames(t2) <> String.Empty And RecordStore.StudioNames(t2) = CurrentDescription Then
                    If RecordStore.StudioFirstLevels(t2) >= 0 And RecordStore.StudioFirstLevels(t2) <= 30 Then
                        t3 = 10
                        Exit For
                    ElseIf (RecordStore.StudioFirstLevels(t2) >= 31 And RecordStore.StudioFirstLevels(t2) <= 50) Then
                        t3 = 9
                        Exit For
                    ElseIf (RecordStore.StudioFirstLevels(t2) >= 51 And RecordStore.StudioFirstLevels(t2) <= 70) Then
                        t3 = 8
                        Exit For
                    ElseIf (RecordStore.StudioFirstLevels(t2) >= 71 And RecordStore.StudioFirstLevels(t2) <= 80) Then
                        t3 = 6
                        Exit For
                    ElseIf (RecordStore.StudioFirstLevels(t2) >= 81 And RecordStore.StudioFirstLevels(t2) <= 90) Then
                        t3 = 4
                        Exit For
                    ElseIf (RecordStore.StudioFirstLevels(t2) <= 90) Then
                        Exit For
                    Else
                        t3 = 2
                        Exit For
                    End If
                End If
            Next

            ' Does the same for the producer named Category, which ShowItemDetails sets, using a
            ' smaller scale. 0 to 30 gives 7, 31 to 50 gives 5, 51 to 70 gives 4, 71 to 80 gives
            ' 3, 81 to 90 gives 2, above 90 gives 1, and a negative rating or no match gives 0.
            For t2 = 0 To 500
                If RecordStore.ProducerNames(t2) <> String.Empty And RecordStore.ProducerNames(t2) = Category Then
                    If RecordStore.ProducerFirstRatings(t2) >= 0 And RecordStore.ProducerFirstRatings(t2) <= 30 Then
                        t1 = 7
                        Exit For
                    ElseIf (RecordStore.ProducerFirstRatings(t2) >= 31 And RecordStore.ProducerFirstRatings(t2) <= 50) Then
                        t1 = 5
                        Exit For
                    ElseIf (RecordStore.ProducerFirstRatings(t2) >= 51 And RecordStore.ProducerFirstRatings(t2) <= 70) Then
                        t1 = 4
                        Exit For
                    ElseIf (RecordStore.ProducerFirstRatings(t2) >= 71 And RecordStore.ProducerFirstRatings(t2) <= 80) Then
                        t1 = 3
                        Exit For
                    ElseIf (RecordStore.ProducerFirstRatings(t2) >= 81 And RecordStore.ProducerFirstRatings(t2) <= 90) Then
                        t1 = 2
                        Exit For
                    ElseIf (RecordStore.ProducerFirstRatings(t2) <= 90) Then
                        Exit For
                    Else
                        t1 = 1
                        Exit For
                    End If
                End If
            Next

            ' Worked example: studio level 45 gives t3 = 9, producer rating 75 gives t1 = 3, and a
            ' random base of 2 becomes 1. The first StatusText case then yields 1 + 3 + 9 = 13.
            BasicLVL = BasicLVL - 1

            ' Each StatusText case adds a different random bonus on top of the same sum: none,
            ' RandomBetween(2, 4) or RandomBetween(1, 3).
            If StatusText = StringDecoder.GetString(1203284552) Then
                _computedResult = BasicLVL + t1 + t3
            ElseIf StatusText = StringDecoder.GetString(1203284573) Then
                _computedResult = CInt(BasicLVL + t1 + t3 + ScoreHelpers.RandomBetween(2, 4))
            ElseIf StatusText = StringDecoder.GetString(1203284585) Then
                _computedResult = CInt(BasicLVL + t1 + t3 + ScoreHelpers.RandomBetween(1, 3))
            End If

            ' If StatusText matches none of the three strings, _computedResult is not assigned
            ' here, so the value from an earlier call is returned.
            Res = _computedResult

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
            Res = 0
        Finally
            t2 = 0
        End Try
        Return Res
    End Function


    ''' <summary>
    ''' Rebuilds StudioList with open studios (StudioClosed False) filtered by the four region
    ''' boxes. Each checked box gets its own pass, so the list comes out grouped by region in the
    ''' order of the boxes below.
    ''' </summary>
    Private Sub FillFilteredList()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim studioIndex As Integer = 0

        Try
            If Me.IsLoaded Then
                StudioList.Items.Clear()

                ' With all four boxes checked, the region test is skipped altogether. Every named
                ' open studio is listed, including one whose region matches none of the four
                ' strings.
                If NaCheckBox.IsChecked = True And UkCheckBox.IsChecked = True And EuropeCheckBox.IsChecked = True And AsiaCheckBox.IsChecked = True Then
                    For studioIndex = 0 To 270
                        If RecordStore.StudioNames(studioIndex) <> String.Empty And RecordStore.StudioClosed(studioIndex) = False Then
                            StudioList.Items.Add(RecordStore.StudioNames(studioIndex))
                        End If
                    Next
                Else
                    ' With only some boxes checked, each pass scans studios 0 through 270 and
                    ' keeps those whose region equals that box's string.
                    If NaCheckBox.IsChecked = True Then
                        For studioIndex = 0 To 270
                            If RecordStore.StudioNames(studioIndex) <> String.Empty And RecordStore.StudioRegions(studioIndex) = StringDecoder.GetString(1203340776) And RecordStore.StudioClosed(studioIndex) = False Then
                                StudioList.Items.Add(RecordStore.StudioNames(studioIndex))
                            End If
                        Next
                    End If

                    If UkCheckBox.IsChecked = True Then
                        For studioIndex = 0 To 270
                            If RecordStore.StudioNames(studioIndex) <> String.Empty And RecordStore.StudioRegions(studioIndex) = StringDecoder.GetString(1203340676) And RecordStore.StudioClosed(studioIndex) = False Then
                                StudioList.Items.Add(RecordStore.StudioNames(studioIndex))
                            End If
                        Next
                    End If

                    If EuropeCheckBox.IsChecked = True Then
                        For studioIndex = 0 To 270
                            If RecordStore.StudioNames(studioIndex) <> String.Empty And RecordStore.StudioRegions(studioIndex) = StringDecoder.GetString(1203340685) And RecordStore.StudioClosed(studioIndex) = False Then
                                StudioList.Items.Add(RecordStore.StudioNames(studioIndex))
                            End If
                        Next
                    End If

                    If AsiaCheckBox.IsChecked = True Then
                        For studioIndex = 0 To 270
                            If RecordStore.StudioNames(studioIndex) <> String.Empty And RecordStore.StudioRegions(studioIndex) = StringDecoder.GetString(1203340690) And RecordStore.StudioClosed(studioIndex) = False Then
                                StudioList.Items.Add(RecordStore.StudioNames(studioIndex))
                            End If
                        Next
                    End If
                End If

            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            studioIndex = 0
        End Try
    End Sub
    ''' <summary>
    ''' Randomly picks one studio the player's company can afford and shows it in the GetLabelSlot17
    ''' to 27 labels. It also sets CurrentDescription to the studio's name and Increment to its
    ''' price, and ComputeScore reads CurrentDescription.
    ''' </summary>
    Private Sub LoadSelectedDetails()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim availableMoney As Long
        Dim t1 As Integer = 0
        Dim t2 As Integer = 0

        'Sort Data
        Dim reverseComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim IntBase() As Integer
        Dim StrBase() As String
        Dim SelectedNumber As Integer

        Dim DataInValues() As Long
        Dim DataIn(250) As String
        ReDim DataInValues(250)

        Dim DataInNumber As Integer = 0
        Dim DataInNumberAll As Integer = 0

        SelectedNumber = 0
        availableMoney = 0

        ReDim IntBase(3)
        ReDim StrBase(3)
        reverseComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        Try

            ' If IntValueThree is neither 1 nor 2, availableMoney stays 0 and IntBase stays all zeros. Then
            ' only studios priced at 0 or less can be offered.
            If DataFileImporter.IntValueThree = 1 Then
                ' availableMoney is the company's money, and a studio is only a candidate if its
                ' price is no higher than this.
                availableMoney = RecordStore.CompanyMoney(DataFileImporter.IntValueTwo)
                IntBase(0) = RecordStore.CompanyNaLevels(DataFileImporter.IntValueTwo)
                IntBase(1) = RecordStore.CompanyUkLevels(DataFileImporter.IntValueTwo)
                IntBase(2) = RecordStore.CompanyEuropeLevels(DataFileImporter.IntValueTwo)
                IntBase(3) = RecordStore.CompanyAsiaLevels(DataFileImporter.IntValueTwo)
                StrBase(0) = StringDecoder.GetString(1203340776)
                StrBase(1) = StringDecoder.GetString(1203340676)
                StrBase(2) = StringDecoder.GetString(1203340685)
                StrBase(3) = StringDecoder.GetString(1203340690)
                ' Sorts the four levels with reverseComparer and moves each region name along with its level,
                ' so StrBase(i) stays paired with IntBase(i). Only IntBase(0), whichever level the
                ' comparer puts first, is used below.
                Array.Sort(IntBase, StrBase, reverseComparer)

            ElseIf DataFileImporter.IntValueThree = 2 Then
                availableMoney = RecordStore.CustomCompanyMoney(DataFileImporter.IntValueTwo)
                IntBase(0) = RecordStore.CustomNaLevels(DataFileImporter.IntValueTwo)
                IntBase(1) = RecordStore.CustomUkLevels(DataFileImporter.IntValueTwo)
                IntBase(2) = RecordStore.CustomEuropeLevels(DataFileImporter.IntValueTwo)
                IntBase(3) = RecordStore.CustomAsiaLevels(DataFileImporter.IntValueTwo)
                StrBase(0) = StringDecoder.GetString(1203340776)
                StrBase(1) = StringDecoder.GetString(1203340676)
                StrBase(2) = StringDecoder.GetString(1203340685)
                StrBase(3) = StringDecoder.GetString(1203340690)
                Array.Sort(IntBase, StrBase, reverseComparer)
            End If

            ' A candidate must be named, open, affordable, and have at least one of its three
            ' levels at 5 or more above the company's first sorted level. For example, if
            ' IntBase(0) is 60, a studio needs a level of 65 or higher.
            For t1 = 0 To 270
                If RecordStore.StudioNames(t1) <> String.Empty And availableMoney >= RecordStore.StudioPrices(t1) And RecordStore.StudioClosed(t1) = False Then
                    If RecordStore.StudioFirstLevels(t1) - 5 >= IntBase(0) Or RecordStore.StudioSecondLevels(t1) - 5 >= IntBase(0) Or RecordStore.StudioThirdLevels(t1) - 5 >= IntBase(0) Then
                        ' Each candidate goes into the first empty slot of DataIn. Slots fill in
                        ' order, so DataInNumber is also the index of the next free slot.
                        For t2 = 0 To 250
                            If DataIn(t2) = String.Empty Then
                                DataIn(t2) = RecordStore.StudioNames(t1)
                                DataInValues(t2) = RecordStore.StudioPrices(t1)
                                DataInNumber = DataInNumber + 1
                                Exit For
                            End If
                        Next
                        ' DataInNumberAll counts every match. After all 251 slots of DataIn are
                        ' full, a further match is counted here but not stored or counted in
                        ' DataInNumber.
                        DataInNumberAll = DataInNumberAll + 1
                    End If
                End If
            Next

            ' The pick is looked up again by name, so if several studios share a name, the first
            ' one with that name supplies the label values.
            If DataInNumber > 0 Then
                SelectedNumber = CInt(ScoreHelpers.RandomBetween(0, DataInNumber))
                For t1 = 0 To 270
                    If RecordStore.StudioNames(t1) = DataIn(SelectedNumber) Then
                        GetLabelSlot17.Content = RecordStore.StudioNames(t1)
                        GetLabelSlot19.Content = RecordStore.StudioRegions(t1)
                        GetLabelSlot21.Content = RecordStore.StudioDescriptions(t1)
                        GetLabelSlot23.Content = RecordStore.StudioOwners(t1)
                        GetLabelSlot25.Content = ScoreHelpers.FormatNumber(RecordStore.StudioPrices(t1))
                        GetLabelSlot27.Content = RecordStore.StudioNotes(t1)
                        CurrentDescription = RecordStore.StudioNames(t1)
                        Increment = RecordStore.StudioPrices(t1)
                        Exit For
                    End If
                Next
            End If


            ' GetLabelSlot17 is not cleared at the start of this method, so this branch runs only
            ' when no pick was shown and the label was already empty. It then sets IsReversed and
            ' appends every open studio to StudioList without clearing it first.
            If CStr(GetLabelSlot17.Content) = String.Empty Then
                IsReversed = True
                For t1 = 0 To 270
                    If RecordStore.StudioNames(t1) <> String.Empty And RecordStore.StudioClosed(t1) = False Then
                        StudioList.Items.Add(RecordStore.StudioNames(t1))
                    End If
                Next
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            t1 = 0
            t2 = 0
            DataIn = Nothing
            DataInValues = Nothing
            DataInNumber = 0
            DataInNumberAll = 0
            availableMoney = 0
            SelectedNumber = 0
        End Try
    End Sub
    ''' <summary>
    ''' Randomly picks one producer the company can afford, shows its details, and adds its fee to
    ''' Deduction. It sets Category, which ComputeScore reads, and _fourthLongState, which holds the
    ''' chosen fee.
    ''' </summary>
    Private Sub ShowItemDetails()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim t1 As Long
        Dim t3 As Integer = 0

        'Sort Data
        Dim reverseComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim DataInNumber As Integer
        Dim IntBase() As Integer
        Dim StrBase() As String
        Dim SelectedNumber As Integer

        Dim DataOut(500) As String
        Dim DataOutValue(500) As Long

        t1 = 0
        DataInNumber = 0
        SelectedNumber = 0

        Dim SearchText As String = String.Empty

        ReDim IntBase(3)
        ReDim StrBase(3)
        reverseComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        Try
            ' The detail labels are blanked first, so a call that finds nothing never leaves the
            ' previous producer's values on screen.
            LabelSlot72.Content = String.Empty
            LabelSlot75.Content = String.Empty
            GetLabelSlot05.Content = String.Empty
            ThirdRatingLabel.Content = String.Empty
            FeeLabel.Content = String.Empty
            GetLabelSlot09.Content = String.Empty
            GetLabelSlot11.Content = String.Empty
            GetLabelSlot13.Content = String.Empty


            ' t1 holds the company's money here (a Long), not a loop index.
            If DataFileImporter.IntValueThree = 1 Then
                t1 = RecordStore.CompanyMoney(DataFileImporter.IntValueTwo)
                IntBase(0) = RecordStore.CompanyNaLevels(DataFileImporter.IntValueTwo)
                IntBase(1) = RecordStore.CompanyUkLevels(DataFileImporter.IntValueTwo)
                IntBase(2) = RecordStore.CompanyEuropeLevels(DataFileImporter.IntValueTwo)
                IntBase(3) = RecordStore.CompanyAsiaLevels(DataFileImporter.IntValueTwo)
                StrBase(0) = StringDecoder.GetString(1203340776)
                StrBase(1) = StringDecoder.GetString(1203340676)
                StrBase(2) = StringDecoder.GetString(1203340685)
                StrBase(3) = StringDecoder.GetString(1203340690)
                Array.Sort(IntBase, StrBase, reverseComparer)

            ElseIf DataFileImporter.IntValueThree = 2 Then
                t1 = RecordStore.CustomCompanyMoney(DataFileImporter.IntValueTwo)
                IntBase(0) = RecordStore.CustomNaLevels(DataFileImporter.IntValueTwo)
                IntBase(1) = RecordStore.CustomUkLevels(DataFileImporter.IntValueTwo)
                IntBase(2) = RecordStore.CustomEuropeLevels(DataFileImporter.IntValueTwo)
                IntBase(3) = RecordStore.CustomAsiaLevels(DataFileImporter.IntValueTwo)
                StrBase(0) = StringDecoder.GetString(1203340776)
                StrBase(1) = StringDecoder.GetString(1203340676)
                StrBase(2) = StringDecoder.GetString(1203340685)
                StrBase(3) = StringDecoder.GetString(1203340690)
                Array.Sort(IntBase, StrBase, reverseComparer)
            End If

            For t3 = 0 To 500
                ' And binds tighter than Or, so this reads as (named And fee within money And type
                ' equals the decoded string) Or (type equals SearchText). SearchText is empty, so
                ' any producer whose type is empty passes regardless of name or fee. ToUpper uses
                ' the culture set at the top of the method.
                If RecordStore.ProducerNames(t3) <> String.Empty And RecordStore.ProducerFees(t3) <= t1 And RecordStore.ProducerTypes(t3) = StringDecoder.GetString(1203340774) Or RecordStore.ProducerTypes(t3).ToUpper = SearchText.ToUpper Then
                    ' Producers use +5 where studios use -5. With IntBase(0) = 60, a producer
                    ' needs a rating of 55 or more, while a studio needed 65.
                    If RecordStore.ProducerFirstRatings(t3) + 5 >= IntBase(0) Or RecordStore.ProducerSecondRatings(t3) + 5 >= IntBase(0) Or RecordStore.ProducerThirdRatings(t3) + 5 >= IntBase(0) Then
                        ' Same first-free-slot filling as in LoadSelectedDetails, with room for
                        ' 501 producers in DataOut.
                        For DataIndex As Integer = 0 To 500
                            If DataOut(DataIndex) = String.Empty Then
                                DataOut(DataIndex) = RecordStore.ProducerNames(t3)
                                DataOutValue(DataIndex) = RecordStore.ProducerFees(t3)
                                DataInNumber = DataInNumber + 1
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next


            ' With no candidate, Category falls back to the company's name and suffix (mode 1) or
            ' a fixed decoded string (mode 2), and the fee becomes 0. In any other mode, Category
            ' keeps its earlier value.
            If DataInNumber = 0 Then
                If DataFileImporter.IntValueThree = 1 Then
                    Category = RecordStore.CompanyNames(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.CompanySuffixes(DataFileImporter.IntValueTwo)
                    _fourthLongState = 0
                ElseIf DataFileImporter.IntValueThree = 2 Then
                    Category = StringDecoder.GetString(1203337495)
                    _fourthLongState = 0
                End If
            Else
                ' The chosen name and fee are taken from the same slot, so Category and
                ' _fourthLongState always describe the same producer.
                SelectedNumber = CInt(ScoreHelpers.RandomBetween(0, DataInNumber))
                Category = DataOut(SelectedNumber)
                _fourthLongState = DataOutValue(SelectedNumber)
            End If

            If DataInNumber = 0 Then
                LabelSlot72.Content = Category
                LabelSlot75.Content = String.Empty
                GetLabelSlot05.Content = String.Empty
                ThirdRatingLabel.Content = String.Empty
                FeeLabel.Content = ScoreHelpers.FormatNumber(0)
                GetLabelSlot09.Content = String.Empty
                GetLabelSlot11.Content = Nothing
                GetLabelSlot13.Content = Nothing
                ' Adding 0 leaves Deduction unchanged when no producer was found.
                Deduction = Deduction + 0
            Else
                ' The labels are filled from the first producer whose name equals Category.
                For t3 = 0 To 500
                    If Category = RecordStore.ProducerNames(t3) Then
                        LabelSlot72.Content = RecordStore.ProducerNames(t3)
                        ' Note the mapping: LabelSlot75 shows the first rating, GetLabelSlot05 the
                        ' third and ThirdRatingLabel the second.
                        LabelSlot75.Content = RecordStore.ProducerFirstRatings(t3)
                        GetLabelSlot05.Content = RecordStore.ProducerThirdRatings(t3)
                        ThirdRatingLabel.Content = RecordStore.ProducerSecondRatings(t3)
                        FeeLabel.Content = ScoreHelpers.FormatNumber(RecordStore.ProducerFees(t3))
                        GetLabelSlot09.Content = RecordStore.ProducerShares(t3) & StringDecoder.GetString(1203361971)
                        GetLabelSlot11.Content = ScoreHelpers.FormatPlainNumber(RecordStore.ProducerFirstCounts(t3))
                        GetLabelSlot13.Content = ScoreHelpers.FormatPlainNumber(RecordStore.ProducerSecondCounts(t3))
                        ' Deduction is added to, not replaced, so each call that finds a producer
                        ' adds another fee to the running total.
                        Deduction = Deduction + _fourthLongState
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' These resets only touch locals, so the fields set above (Category, _fourthLongState
            ' and Deduction) keep their values.
            t3 = 0
            DataOut(100) = Nothing
            DataOutValue(100) = Nothing
            t1 = 0
            DataInNumber = 0
            SelectedNumber = 0
            SearchText = Nothing
            IntBase = Nothing
            StrBase = Nothing
            reverseComparer = Nothing
            IntBase = Nothing
            StrBase = Nothing
            reverseComparer = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Fills ListBoxSlot12 with rival companies from the main company table whose rank is 10 or
    ''' lower and whose code passes ScoreHelpers.IsSpecialCode. Inactive companies are included only
    ''' when ActiveOnlyFilter is off. A rival is also filtered by how its first sorted level
    ''' compares with the player's.
    ''' </summary>
    Private Sub ListCandidates()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim LifeSkillLV As Integer
        Dim companyName As String
        Dim sc1 As Integer
        Dim t3 As Integer = 0
        Dim sc2 As Integer = 0

        LifeSkillLV = 0
        sc1 = 0

        Dim reverseComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim b1 As LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim LS() As String
        Dim LifeSkill(3) As Integer
        ReDim LS(3)
        reverseComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        b1 = New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        companyName = String.Empty

        Try
            ' The list is cleared before the mode check, so if the mode is neither 1 nor 2 it is
            ' rebuilt with LifeSkillLV at 0.
            ListBoxSlot12.Items.Clear()

            If DataFileImporter.IntValueThree = 1 Then
                companyName = RecordStore.CompanyNames(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.CompanySuffixes(DataFileImporter.IntValueTwo)
                LifeSkill(0) = RecordStore.CompanyNaLevels(DataFileImporter.IntValueTwo)
                LifeSkill(1) = RecordStore.CompanyUkLevels(DataFileImporter.IntValueTwo)
                LifeSkill(2) = RecordStore.CompanyEuropeLevels(DataFileImporter.IntValueTwo)
                LifeSkill(3) = RecordStore.CompanyAsiaLevels(DataFileImporter.IntValueTwo)
                LS(0) = StringDecoder.GetString(1203340776)
                LS(1) = StringDecoder.GetString(1203340676)
                LS(2) = StringDecoder.GetString(1203340685)
                LS(3) = StringDecoder.GetString(1203340690)
                Array.Sort(LifeSkill, LS, reverseComparer)
                LifeSkillLV = LifeSkill(0)

            ElseIf DataFileImporter.IntValueThree = 2 Then
                companyName = RecordStore.CustomCompanyNames(DataFileImporter.IntValueTwo)
                LifeSkill(0) = RecordStore.CustomNaLevels(DataFileImporter.IntValueTwo)
                LifeSkill(1) = RecordStore.CustomUkLevels(DataFileImporter.IntValueTwo)
                LifeSkill(2) = RecordStore.CustomEuropeLevels(DataFileImporter.IntValueTwo)
                LifeSkill(3) = RecordStore.CustomAsiaLevels(DataFileImporter.IntValueTwo)
                LS(0) = StringDecoder.GetString(1203340776)
                LS(1) = StringDecoder.GetString(1203340676)
                LS(2) = StringDecoder.GetString(1203340685)
                LS(3) = StringDecoder.GetString(1203340690)
                Array.Sort(LifeSkill, LS, reverseComparer)
                LifeSkillLV = LifeSkill(0)
            End If

            ' Scans indexes 0 through CompanyCount inclusive, so the company arrays need
            ' CompanyCount + 1 entries.
            For t3 = 0 To RecordStore.CompanyCount
                If RecordStore.CompanyNames(t3) <> String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.CompanyCodes(t3)) And RecordStore.CompanyRanks(t3) <= 10 Then
                    ' LifeSkill and LS are reused as scratch space for each rival, overwriting the
                    ' player's values. That works only because LifeSkillLV already holds the
                    ' player's first level.
                    If RecordStore.CompanyActive(t3) Or Not RecordStore.ActiveOnlyFilter Then
                        LifeSkill(0) = RecordStore.CompanyNaLevels(t3)
                        LifeSkill(1) = RecordStore.CompanyUkLevels(t3)
                        LifeSkill(2) = RecordStore.CompanyEuropeLevels(t3)
                        LifeSkill(3) = RecordStore.CompanyAsiaLevels(t3)
                        LS(0) = StringDecoder.GetString(1203340776)
                        LS(1) = StringDecoder.GetString(1203340676)
                        LS(2) = StringDecoder.GetString(1203340685)
                        LS(3) = StringDecoder.GetString(1203340690)
                        ' Uses the same ordering as reverseComparer, so the rival's first level is picked the
                        ' same way as the player's.
                        Array.Sort(LifeSkill, LS, b1)
                        ' A rival is listed if its first level is at least 10 above the player's
                        ' or below it, and skipped if it lies from equal to 9 above. With the
                        ' player at 50, rivals at 60 or 40 are listed and a rival at 55 is not. In
                        ' mode 1, the player's own company scores equal and is left out if the
                        ' scan reaches it.
                        If LifeSkill(0) - 10 >= LifeSkillLV Then
                            ListBoxSlot12.Items.Add(RecordStore.CompanyNames(t3) & StringDecoder.GetString(1203339491) & RecordStore.CompanySuffixes(t3))
                        ElseIf LifeSkillLV > LifeSkill(0) Then
                            ListBoxSlot12.Items.Add(RecordStore.CompanyNames(t3) & StringDecoder.GetString(1203339491) & RecordStore.CompanySuffixes(t3))
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            t3 = 0
            sc2 = 0
            LifeSkillLV = 0
            sc1 = 0

            LifeSkill = Nothing
            LS = Nothing

            reverseComparer = Nothing
            b1 = Nothing

        End Try
    End Sub


#End Region


End Class
