' When the control loads, this code finds one record in one of two tables, chosen by
' DataFileImporter.IntValueThree, and copies the record's fields into buttons, labels and
' selection fields. Handlers then react to user choices. A toggle and a tier combo price Budget
' from a fixed table, with an optional surcharge. Three selection handlers show the details for a
' chosen entry and recompute two cost parts and their sum PrimaryTotal. Each handler first forces
' the en-US culture and writes any exception to the error log without rethrowing, so a failure
' leaves the controls partly updated.
Imports System.Threading
Imports System.Data
Imports System.Windows
Imports System.Windows.Controls
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Ionic
Imports System.Net.Mail
Imports System.Text
Imports System.Printing
Imports System.Windows.Xps
Imports System.Windows.Xps.Serialization
Imports System.Drawing.Printing
Imports System.Windows.Interop
Imports System.Windows.Threading
Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl
    ''' <summary>
    ''' Runs on Loaded. The three loaders run before the record lookup. The lookup fills selection
    ''' fields (SelectedCategory, SelectedPlan, _currentDistributor, IndexA to IndexC,
    ''' SelectedRegion, PreviousChoice) that other handlers may read later.
    ''' </summary>
    Private Sub OnLoaded(e As Object, [as] As RoutedEventArgs) Handles Me.Loaded
        ' Setting the thread culture means CInt, the implicit string-to-number conversions and the
        ' number-to-text assignments below use en-US rules on any machine. For example, "1.5" is
        ' read as one and a half, not fifteen.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        ShowSelectedDetails()
        LoadSelectionLists()
        LoadItemList()
        ' The three fee fields start from zero on every load, so values from an earlier load do
        ' not carry over.
        BasePrice2 = 0
        FeeB = 0
        Fee = 0
        ' All three labels show the same currency text held in RecordStore.GcurrencyGl.
        SetLabel16.Content = RecordStore.GcurrencyGl
        SetLabel20.Content = RecordStore.GcurrencyGl
        SetLabel12.Content = RecordStore.GcurrencyGl
        Dim ed_i As Integer = 0
        Dim seg_i As Integer = 0
        Dim Array1() As String = Nothing
        Try
            ' A value of 1 searches G_Edu_Info and a value of 2 searches G_Dic_Info, both at row
            ' IntValueTwo. Any other value skips the lookup, and the sizing block further down is
            ' also skipped.
            Select Case DataFileImporter.IntValueThree
                Case 1
                    ed_i = 0
                    ' Slots 0 to 1000 are scanned and empty slots are passed over. The first
                    ' record that matches ends the scan through the Exit For after PreviousChoice
                    ' is settled.
                    For ed_i = 0 To 1000 Step 1
                        If RecordStore.G_Edu_Info(DataFileImporter.IntValueTwo, ed_i) <> String.Empty Then
                            ' Fields are caret-separated, and indexes up to 44 are read. A
                            ' matching record with fewer than 45 fields throws, which sends
                            ' control to the catch and skips everything after it in this method.
                            Array1 = RecordStore.G_Edu_Info(DataFileImporter.IntValueTwo, ed_i).Split("^"c)
                            ' A record matches only when field 0 equals TextValueFour and field 2
                            ' equals TextValueThree. The And operator evaluates both comparisons.
                            If Array1(0) = DataFileImporter.TextValueFour And Array1(2) = DataFileImporter.TextValueThree Then
                                ActionButton2.Content = DataFileImporter.TextValueFour
                                ActionButton73.Content = Array1(20)
                                lbl_Row_Campaign_GSD.Content = Array1(22)
                                ActionButton67.Content = Array1(24)
                                ActionButton4.Content = Array1(8)
                                ActionButton6.Content = Array1(42)
                                ActionButton82.Content = Array1(44)
                                SelectedCategory = Array1(42)
                                SelectedPlan = Array1(44)
                                _currentDistributor = Array1(32)
                                ' The three indexes come from the same fields shown on the buttons
                                ' above. Text that is not numeric throws InvalidCastException.
                                ' Decimal text is rounded, for example "4.5" becomes 4 and "5.5"
                                ' becomes 6.
                                IndexA = CInt(Array1(20))
                                IndexB = CInt(Array1(22))
                                IndexC = CInt(Array1(24))
                                SelectedRegion = Array1(0)
                                ' Fields 10, 12, 14, 16 and 18 are appended in that order to field
                                ' 8, each after the same separator text, and empty fields are
                                ' skipped. For example, A, B, empty, C, empty gives A, separator,
                                ' B, separator, C.
                                If Array1(10) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(10)
                                End If
                                If Array1(12) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(12)
                                End If
                                If Array1(14) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(14)
                                End If
                                If Array1(16) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(16)
                                End If
                                If Array1(18) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(18)
                                End If
                                ' The scan looks for entries whose GH_SGRC equals field 0. The
                                ' first such entry with type 1 or 2 sets PreviousChoice and stops
                                ' the scan; matches with any other type are passed over. Type 1
                                ' compares TextValueThree with two name parts joined by a
                                ' separator. Type 2 compares it with a single name. Both names are
                                ' indexed through GH_S0.
                                seg_i = 0
                                For seg_i = 0 To 2000 Step 1
                                    If Array1(0) = RecordStore.GH_SGRC(seg_i) Then
                                        If RecordStore.GH_SGRT(seg_i) = 1 Then
                                            If DataFileImporter.TextValueThree = RecordStore.GL_Pos_Name(RecordStore.GH_S0(seg_i)) & StringDecoder.GetString(1203339491) & RecordStore.GL_Pos_Name2(RecordStore.GH_S0(seg_i)) Then
                                                PreviousChoice = "True"
                                            Else
                                                PreviousChoice = "False"
                                            End If
                                            Exit For
                                        ElseIf RecordStore.GH_SGRT(seg_i) = 2 Then
                                            If DataFileImporter.TextValueThree = RecordStore.Name_Pos_App(RecordStore.GH_S0(seg_i)) Then
                                                PreviousChoice = "True"
                                            Else
                                                PreviousChoice = "False"
                                            End If
                                            Exit For
                                        End If
                                    End If
                                Next
                                ' Only an empty PreviousChoice becomes "False" here. When no entry
                                ' decides it, a value already held in the field is kept.
                                If PreviousChoice = String.Empty Then PreviousChoice = "False"
                                Exit For
                            End If
                        End If
                    Next
                ' This case repeats Case 1 field for field on the other table. A change in field
                ' positions has to be made in both cases.
                Case 2
                    ed_i = 0
                    For ed_i = 0 To 1000 Step 1
                        If RecordStore.G_Dic_Info(DataFileImporter.IntValueTwo, ed_i) <> String.Empty Then
                            Array1 = RecordStore.G_Dic_Info(DataFileImporter.IntValueTwo, ed_i).Split("^"c)
                            If Array1(0) = DataFileImporter.TextValueFour And Array1(2) = DataFileImporter.TextValueThree Then
                                ActionButton2.Content = DataFileImporter.TextValueFour
                                ActionButton73.Content = Array1(20)
                                lbl_Row_Campaign_GSD.Content = Array1(22)
                                ActionButton67.Content = Array1(24)
                                ActionButton4.Content = Array1(8)
                                ActionButton6.Content = Array1(42)
                                ActionButton82.Content = Array1(44)
                                SelectedCategory = Array1(42)
                                SelectedPlan = Array1(44)
                                _currentDistributor = Array1(32)
                                IndexA = CInt(Array1(20))
                                IndexB = CInt(Array1(22))
                                IndexC = CInt(Array1(24))
                                SelectedRegion = Array1(0)
                                If Array1(10) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(10)
                                End If
                                If Array1(12) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(12)
                                End If
                                If Array1(14) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(14)
                                End If
                                If Array1(16) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(16)
                                End If
                                If Array1(18) <> String.Empty Then
                                    ActionButton4.Content = CStr(ActionButton4.Content) & StringDecoder.GetString(1203258062) & Array1(18)
                                End If
                                seg_i = 0
                                For seg_i = 0 To 2000 Step 1
                                    If Array1(0) = RecordStore.GH_SGRC(seg_i) Then
                                        If RecordStore.GH_SGRT(seg_i) = 1 Then
                                            If DataFileImporter.TextValueThree = RecordStore.GL_Pos_Name(RecordStore.GH_S0(seg_i)) & StringDecoder.GetString(1203339491) & RecordStore.GL_Pos_Name2(RecordStore.GH_S0(seg_i)) Then
                                                PreviousChoice = "True"
                                            Else
                                                PreviousChoice = "False"
                                            End If
                                            Exit For
                                        ElseIf RecordStore.GH_SGRT(seg_i) = 2 Then
                                            If DataFileImporter.TextValueThree = RecordStore.Name_Pos_App(RecordStore.GH_S0(seg_i)) Then
                                                PreviousChoice = "True"
                                            Else
                                                PreviousChoice = "False"
                                            End If
                                            Exit For
                                        End If
                                    End If
                                Next
                                If PreviousChoice = String.Empty Then PreviousChoice = "False"
                                Exit For
                            End If
                        End If
                    Next
            End Select
            ' After the lookup, ItemList1 is shown and the detail controls are hidden.
            ' ActionButton4 starts hidden, and both Recalculate handlers do nothing until it is
            ' made visible.
            ItemList1.Visibility = Visibility.Visible
            ItemList2.Visibility = Visibility.Hidden
            ActionButton4.Visibility = Visibility.Hidden
            SlotCanvas16.Visibility = Visibility.Hidden
            lbl_Row_Campaign_GSD.Visibility = Visibility.Hidden
            ActionButton67.Visibility = Visibility.Hidden
            ActionButton73.Visibility = Visibility.Hidden
            CoverImage14.Visibility = Visibility.Hidden
            ActionButton2.Visibility = Visibility.Hidden
            ActionButton3.Visibility = Visibility.Hidden
            ' Each figure is the size times a base amount divided by 100, rounded up. For example,
            ' a size of 3 gives 1500000 × 3 / 100 = 45000 in two boxes and 800000 × 3 / 100 =
            ' 24000 in the middle box. A size of zero or less puts the fixed text "NECLASIFICAT"
            ' in all three boxes.
            If DataFileImporter.IntValueThree = 1 Then
                If RecordStore.G_Edu_Size(DataFileImporter.IntValueTwo) > 0 Then
                    SetTextBox13.Text = Math.Ceiling((1500000 * RecordStore.G_Edu_Size(DataFileImporter.IntValueTwo) / 100))
                    SetTextBox17.Text = Math.Ceiling((800000 * RecordStore.G_Edu_Size(DataFileImporter.IntValueTwo) / 100))
                    SetTextBox09.Text = Math.Ceiling((1500000 * RecordStore.G_Edu_Size(DataFileImporter.IntValueTwo) / 100))
                Else
                    SetTextBox13.Text = "NECLASIFICAT"
                    SetTextBox17.Text = "NECLASIFICAT"
                    SetTextBox09.Text = "NECLASIFICAT"
                End If
            ElseIf DataFileImporter.IntValueThree = 2 Then
                If RecordStore.G_Dict_Size(DataFileImporter.IntValueTwo) > 0 Then
                    SetTextBox13.Text = Math.Ceiling((1500000 * RecordStore.G_Dict_Size(DataFileImporter.IntValueTwo) / 100))
                    SetTextBox17.Text = Math.Ceiling((800000 * RecordStore.G_Dict_Size(DataFileImporter.IntValueTwo) / 100))
                    SetTextBox09.Text = Math.Ceiling((1500000 * RecordStore.G_Dict_Size(DataFileImporter.IntValueTwo) / 100))
                Else
                    SetTextBox13.Text = "NECLASIFICAT"
                    SetTextBox17.Text = "NECLASIFICAT"
                    SetTextBox09.Text = "NECLASIFICAT"
                End If
            End If
            ' The label starts at the formatted value of zero.
            SetLabel02.Content = ScoreHelpers.FormatNumber(0L)

            ' The first hour and the first minute are selected, and their texts are passed to
            ' LoadFilteredItems. The parameterless OnLoaded overload then runs last. If either
            ' combo is empty, Items.Item(0) throws and both calls are skipped.
            cmb_Hour_of_the_day_GSD.SelectedItem = cmb_Hour_of_the_day_GSD.Items.Item(0)
            cmb_Min_of_the_day_GSD.SelectedItem = cmb_Min_of_the_day_GSD.Items.Item(0)
            LoadFilteredItems(cmb_Hour_of_the_day_GSD.Text, cmb_Min_of_the_day_GSD.Text)
            OnLoaded()
            Exit Sub
        Catch ex As Exception
            ' The log entry joins the message and the full exception text with a separator.
            ' Nothing is rethrown, so whatever was filled in before the failure stays on screen.
            ScoreHelpers.WriteErrorLog("Function: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ed_i = 0
            seg_i = 0
            Array1 = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' When rdb_Emp_Det_Global is checked, Budget is priced and shown on ActionButton21. When it is
    ''' unchecked, Budget and the related inputs are cleared. IsChecked is nullable: an
    ''' indeterminate state is neither equal to True nor to False, so in that state nothing changes.
    ''' </summary>
    Private Sub OnOptionToggled(e As Object, [as] As RoutedEventArgs) Handles OptionToggledButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Try
            Dim prima_de_start As Boolean = True
            If rdb_Emp_Det_Global.IsChecked = prima_de_start Then
                If ReleaseFilterCombo.SelectedIndex = -1 Then
                    ' Setting SelectedItem raises ReleaseFilterCombo.SelectionChanged, so
                    ' OnLevelSelectionChanged runs first with index 5. The next lines then set
                    ' Budget to 50000 again, plus 1000000 when ReleaseCheckBox is checked, which
                    ' gives 1050000.
                    ReleaseFilterCombo.SelectedItem = ReleaseFilterCombo.Items.Item(5)
                    Budget = 50000

                    prima_de_start = True
                    If ReleaseCheckBox.IsChecked = prima_de_start Then
                        Budget = Budget + 1000000
                    End If
                Else
                    ' The sender is passed along and the event args are Nothing.
                    ' OnLevelSelectionChanged never reads its args.
                    OnLevelSelectionChanged(e, Nothing)
                End If
                ' If a tier was already chosen, Budget is priced again from that tier before it
                ' is displayed.
                ActionButton21.Content = ScoreHelpers.FormatNumber(Budget)
            Else
                ' Unchecking resets Budget to zero and clears ReleaseCheckBox and cmb_range_lot.
                ' The next check therefore starts from the default tier path if no tier is
                ' selected.
                prima_de_start = False
                If rdb_Emp_Det_Global.IsChecked = prima_de_start Then
                    Budget = 0
                    ActionButton21.Content = ScoreHelpers.FormatNumber(0L)
                    ReleaseCheckBox.IsChecked = False
                    cmb_range_lot.SelectedItem = Nothing
                    cmb_range_lot.Text = Nothing
                End If
            End If
            Exit Sub
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Function: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' When the global option is checked and a tier is selected, tier indexes 0 to 5 price Budget
    ''' at 2000000, 1500000, 500000, 250000, 100000 and 50000. ReleaseCheckBox adds 1000000 to any
    ''' tier, so index 2 with the box checked gives 1500000. An index above 5 leaves Budget
    ''' unchanged. This method does not update ActionButton21 itself.
    ''' </summary>
    Private Sub OnLevelSelectionChanged(e As Object, [as] As SelectionChangedEventArgs) Handles ReleaseFilterCombo.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Try
            Dim Gsel As String
            Dim prima_de_start As Boolean = True
            If rdb_Emp_Det_Global.IsChecked = prima_de_start AndAlso ReleaseFilterCombo.SelectedIndex <> -1 Then
                Select Case ReleaseFilterCombo.SelectedIndex
                    Case 0
                        Budget = 2000000
                        prima_de_start = True
                        If ReleaseCheckBox.IsChecked = prima_de_start Then
                            Budget = Budget + 1000000
                        End If
                    Case 1
                        Budget = 1500000
                        prima_de_start = True
                        If ReleaseCheckBox.IsChecked = prima_de_start Then
                            Budget = Budget + 1000000
                        End If
                    Case 2
                        Budget = 500000
                        prima_de_start = True
                        If ReleaseCheckBox.IsChecked = prima_de_start Then
                            Budget = Budget + 1000000
                        End If
                    Case 3
                        Budget = 250000
                        prima_de_start = True
                        If ReleaseCheckBox.IsChecked = prima_de_start Then
                            Budget = Budget + 1000000
                        End If
                    Case 4
                        Budget = 100000
                        prima_de_start = True
                        If ReleaseCheckBox.IsChecked = prima_de_start Then
                            Budget = Budget + 1000000
                        End If
                    Case 5
                        Budget = 50000
                        prima_de_start = True
                        If ReleaseCheckBox.IsChecked = prima_de_start Then
                            Budget = Budget + 1000000
                        End If
                End Select
                ' The range text must match one of the listed amounts exactly, including the
                ' trailing "$", to pick UpdateBudget index 0 to 11. For example, "250000$" calls
                ' UpdateBudget(3). Empty or differently formatted text calls nothing.
                Gsel = cmb_range_lot.Text
                If Gsel = "2500000$" Then
                    UpdateBudget(0)
                ElseIf Gsel = "1500000$" Then
                    UpdateBudget(1)
                ElseIf Gsel = "500000$" Then
                    UpdateBudget(2)
                ElseIf Gsel = "250000$" Then
                    UpdateBudget(3)
                ElseIf Gsel = "100000$" Then
                    UpdateBudget(4)
                ElseIf Gsel = "50000$" Then
                    UpdateBudget(5)
                ElseIf Gsel = "25000$" Then
                    UpdateBudget(6)
                ElseIf Gsel = "2500$" Then
                    UpdateBudget(7)
                ElseIf Gsel = "1000$" Then
                    UpdateBudget(8)
                ElseIf Gsel = "500$" Then
                    UpdateBudget(9)
                ElseIf Gsel = "100$" Then
                    UpdateBudget(10)
                ElseIf Gsel = "50$" Then
                    UpdateBudget(11)
                End If
            End If
            Exit Sub
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Function: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The five labels are cleared first, so a selection with no matching entry leaves them blank.
    ''' Slots 0 to 150 are scanned for the first non-empty entry equal to the selected text. The
    ''' parallel RecordStore arrays are then read at that same index, and the volume value is
    ''' prefixed with the currency text.
    ''' </summary>
    Private Sub ShowItemDetails(e As Object, [as] As SelectionChangedEventArgs) Handles SetComboBox47.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Dim la_idx As Integer = 0
        Try
            lbl_Sala_Sum_NTG.Content = String.Empty
            lbl_Sala_Sum_NES.Content = String.Empty
            lbl_Sala_Sum_BONUS.Content = String.Empty
            lbl_Sala_Sum_VOL.Content = String.Empty
            lbl_Sala_Sum_TIER.Content = String.Empty
            la_idx = 0
            For la_idx = 0 To 150 Step 1
                If RecordStore.GM_ED_S_G(la_idx) <> String.Empty And CStr(SetComboBox47.SelectedItem) = RecordStore.GM_ED_S_G(la_idx) Then
                    lbl_Sala_Sum_NTG.Content = RecordStore.GL_SbP_G(la_idx)
                    lbl_Sala_Sum_NES.Content = RecordStore.GL_SbE_G(la_idx)
                    lbl_Sala_Sum_BONUS.Content = RecordStore.GL_Bonus_G(la_idx)
                    lbl_Sala_Sum_VOL.Content = (RecordStore.GcurrencyGl & RecordStore.GL_Com_G(la_idx))
                    lbl_Sala_Sum_TIER.Content = RecordStore.GL_gtype_G(la_idx)
                    Exit For
                End If
            Next
            Exit Sub
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Function: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            la_idx = 0
        End Try
    End Sub
    ''' <summary>
    ''' This runs only while ActionButton4 is visible. It finds the first slot from 0 to 150 equal
    ''' to the selected entry. An empty amount box counts as Nothing in a VB string comparison, so
    ''' it stops the handler with nothing changed.
    ''' </summary>
    Private Sub RecalculateFromFirstAmount(e As Object, [as] As SelectionChangedEventArgs) Handles rdb_com_GGD.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Dim la_i As Integer = 0
        Try
            If ActionButton4.Visibility = Visibility.Visible Then
                la_i = 0
                For la_i = 0 To 150 Step 1
                    If CStr(rdb_com_GGD.SelectedItem) = RecordStore.GM_ED_S_G(la_i) Then
                        If tbx_TS_Commision_value_GSD.Text = Nothing Then Exit For
                        ' When the entry's type equals the first account code, the amount is kept
                        ' in CostA but contributes zero. Otherwise BaseAmount is the amount times
                        ' the entry's rate, for example 10 × 5 = 50. With Cost2 at 20 and Cost3
                        ' and Cost4 at 0, PrimaryTotal becomes 70.
                        If RecordStore.GL_gtype_G(la_i) = BatchProcessor.AccountCodes(0) Then
                            ' Non-numeric text throws when it is converted here. The error goes to
                            ' the catch, and BaseAmount and PrimaryTotal keep their previous
                            ' values.
                            CostA = tbx_TS_Commision_value_GSD.Text
                            BaseAmount = 0
                            lbl_gud_pra_value_GGD.Content = ScoreHelpers.FormatNumber(BaseAmount)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            lbl_sumtotal_popup_GGD.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        Else
                            CostA = tbx_TS_Commision_value_GSD.Text
                            BaseAmount = CostA * RecordStore.GL_Com_G(la_i)
                            lbl_gud_pra_value_GGD.Content = ScoreHelpers.FormatNumber(BaseAmount)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            lbl_sumtotal_popup_GGD.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        End If
                        Exit For
                    End If
                Next
            End If
            Exit Sub
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Function: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            la_i = 0
        End Try
    End Sub
    ''' <summary>
    ''' This handler mirrors the first one for the second part. It takes the rate from the entry
    ''' picked in rdb_pra_GGD and the amount from tbx_TS_Comm_Spor_GSD. Because both handlers
    ''' rebuild PrimaryTotal from the latest BaseAmount and Cost2, the order of the two selections
    ''' does not change the final sum.
    ''' </summary>
    Private Sub RecalculateFromSecondAmount(e As Object, [as] As SelectionChangedEventArgs) Handles rdb_pra_GGD.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Dim la_i As Integer = 0
        Try
            If ActionButton4.Visibility = Visibility.Visible Then
                la_i = 0
                For la_i = 0 To 150 Step 1
                    If CStr(rdb_pra_GGD.SelectedItem) = RecordStore.GM_ED_S_G(la_i) Then
                        If tbx_TS_Comm_Spor_GSD.Text = Nothing Then Exit For
                        ' The first account code type again yields zero. Otherwise Cost2 is the
                        ' amount times the rate, for example 4 × 25 = 100, and that is added to
                        ' BaseAmount, Cost3 and Cost4.
                        If RecordStore.GL_gtype_G(la_i) = BatchProcessor.AccountCodes(0) Then
                            CostB = tbx_TS_Comm_Spor_GSD.Text
                            Cost2 = 0
                            lbl_gud_pre_value_GGD.Content = ScoreHelpers.FormatNumber(Cost2)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            lbl_sumtotal_popup_GGD.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        Else
                            CostB = tbx_TS_Comm_Spor_GSD.Text
                            Cost2 = CostB * RecordStore.GL_Com_G(la_i)
                            lbl_gud_pre_value_GGD.Content = ScoreHelpers.FormatNumber(Cost2)
                            PrimaryTotal = BaseAmount + Cost2 + Cost3 + Cost4
                            lbl_sumtotal_popup_GGD.Content = ScoreHelpers.FormatNumber(PrimaryTotal)
                        End If
                        Exit For
                    End If
                Next
            End If
            Exit Sub
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Function: " & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            la_i = 0
        End Try
    End Sub


End Class
