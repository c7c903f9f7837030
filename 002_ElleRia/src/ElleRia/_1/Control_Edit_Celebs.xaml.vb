' Provides an editor screen for celebrity records that are stored in parallel arrays on AppState,
' where one record is one index from 0 to 250 across CelebNames, the TextList, IntList, LongList,
' StampList and FlagList arrays and the six columns of TextGrid35. On load, the list box is filled
' with the non-empty names and the combo boxes receive their fixed items. Choosing a list entry
' copies the matching slot into the form, and choosing a continent entry rebuilds the dependent
' country combo box. Save validates the form, then either rewrites the slot that already has the
' typed name through the Integer overload of CommitChanges or fills the first slot with an empty
' name. Add puts a placeholder entry in the list, delete clears a slot and its entry, and the
' alphabetical button switches the list between slot order and sorted order through the String
' overload of CommitChanges.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Namespace ElleRia._1
''' <summary>
''' The class keeps only two fields of its own, and every record value is read from and written to
''' the shared AppState arrays, indexed by slot number.
''' </summary>
Public NotInheritable Class Control_Edit_Celebs
    ''' <summary>
    ''' Running total shown in TotalCelebritiesLabel. It starts at 0 for each instance and is raised
    ''' by one only when SaveCelebInfo fills a new slot. AddNewCeleb refuses to add a placeholder
    ''' once it reaches 250.
    ''' </summary>
    Dim iCourtCount As Integer = 0
    ''' <summary>
    ''' Holds the last ordering argument passed to CommitChanges(String): String.Empty for slot
    ''' order or "Alphabetically" for sorted order.
    ''' </summary>
    Dim cFindText As String

#Region "ContextMenu"
    ''' <summary>
    ''' Runs when the control loads. It fills the list before the combo boxes get their items. A
    ''' failure in either step is reported through CryptoHelper.ShowError, and the control stays
    ''' shown.
    ''' </summary>
    Private Sub Control_Edit_Celebs_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The en-US culture fixes how the CDate, CInt and CLng conversions on this screen read
        ' text. For example, "12/31/1899" parses as month, day, year, and a number such as "2.5"
        ' uses the period as its decimal point.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            ' The String argument selects the String overload, so this call only rebuilds the list
            ' in slot order and writes nothing to AppState.
            CommitChanges(String.Empty)
            SetDefaultVaules()
        Catch ex As Exception
            ' The message and the full exception text, including type and stack trace, go to
            ' CryptoHelper.ShowError. The handler then returns normally, so the exception does not
            ' propagate to WPF.
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Overwrites existing slot e with the form values. SaveCelebInfo calls it after finding a slot
    ''' whose name equals the name box. It repeats the form checks itself, so it writes nothing
    ''' unless they pass, and it then refreshes the matching list entry.
    ''' </summary>
    Private Sub CommitChanges(ByVal e As Integer)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        ' Set to True only when every check in the nested Ifs below passes; the write block
        ' further down depends on it.
        Dim bIsOk As Boolean = False
        Dim i As Integer = 0
        Try
            ' Both operands test CelebNameTextBox, so the check only requires the name box to be
            ' non-empty.
            If Not CelebNameTextBox.Text = String.Empty And Not CelebNameTextBox.Text = String.Empty Then

                ' SelectedIndex is -1 when a combo box has no selection. Gender, continent and
                ' country must each have an entry chosen.
                If GenderComboBox.SelectedIndex > -1 And ContinentComboBox.SelectedIndex > -1 And CountryComboBox.SelectedIndex > -1 Then
                    ' Role1CheckBox_Checked and Role2CheckBox_Checked uncheck each other, so
                    ' through the UI at most one of these boxes is checked when this test runs.
                    If Role1CheckBox.IsChecked = True Or Role2CheckBox.IsChecked = True Then
                        ' A record has a contract when either contract combo box has an index
                        ' above 0, meaning an entry past the first "N". When both are at 0 or -1,
                        ' the record counts as having no contract and is accepted without further
                        ' checks.
                        If Not ContractShowComboBox.SelectedIndex <= 0 Or Not CurrentRoleComboBox.SelectedIndex <= 0 Then
                            ' The And operator does not short-circuit, so CInt and CLng always run
                            ' here. Text that does not convert throws and ends up in the Catch.
                            ' Example: show index 1 ("Y"), role index 2 ("U.S"), length "3" and
                            ' salary "5000" pass; length "0" fails with the message below.
                            If ContractShowComboBox.SelectedIndex > 0 And CurrentRoleComboBox.SelectedIndex > 0 And CInt(CurrentLengthUpDown.Text) > 0 And CLng(ContractSalaryUpDown.Text) > 0 Then
                                bIsOk = True
                            Else
                                MsgBox("Missing Contract Details")
                            End If
                        Else
                            ' Neither contract combo box is past its first entry, so the record is
                            ' accepted as having no contract.
                            bIsOk = True
                        End If
                    Else
                        MsgBox("Please select at least one (1) role.")
                    End If
                Else
                    MsgBox("Base Details Missing")
                End If

            Else
                MsgBox("Please Enter First and Last Name")
            End If

            If bIsOk = True Then
                ' The name written is the one the caller matched on slot e, so the slot keeps the
                ' same name.
                AppState.CelebNames(e) = CelebNameTextBox.Text
                ' If the picker text does not parse as a date, this throws. The name is already
                ' written, and every field after this point keeps its old value.
                AppState.StampList39(e) = CDate(CelebDatePicker.Text)
                ' Index 0 stores "Male" and index 1 stores "Female", matching the order set in
                ' SetDefaultVaules. Any other index leaves the stored value unchanged.
                Select Case GenderComboBox.SelectedIndex
                    Case 0
                        AppState.TextList180(e) = "Male"
                    Case 1
                        AppState.TextList180(e) = "Female"
                End Select
                ' CStr of the selected item stores the visible label text. cboCelebrity_Select
                ' later matches this text back to an index.
                AppState.TextList181(e) = CStr(ContinentComboBox.SelectedItem)
                AppState.TextList182(e) = CStr(CountryComboBox.SelectedItem)
                ' The four up-down texts are converted with CInt. A non-numeric value throws here
                ' and leaves the remaining fields of the slot unchanged.
                AppState.IntList342(e) = CInt(AbilityUpDown.Text)
                AppState.IntList343(e) = CInt(VisualUpDown.Text)
                AppState.IntList344(e) = CInt(CharismaUpDown.Text)
                AppState.IntList345(e) = CInt(AttitudeUpDown.Text)

                ' Role 1 is stored as "Y" in column 0. Unchecking the box does not clear a "Y"
                ' that was stored earlier.
                If Role1CheckBox.IsChecked = True Then
                    AppState.TextGrid35(e, 0) = "Y"
                End If
                ' Role 2 is stored as "U.S". It goes into column 1 when column 0 is empty, and
                ' replaces column 0 otherwise. cboCelebrity_Select scans all six columns, so
                ' either placement reloads with Role2CheckBox checked.
                If Role2CheckBox.IsChecked = True Then
                    If AppState.TextGrid35(e, 0) = String.Empty Then
                        AppState.TextGrid35(e, 1) = "U.S"
                    ElseIf Not AppState.TextGrid35(e, 0) = String.Empty Then
                        AppState.TextGrid35(e, 0) = "U.S"
                    End If
                End If
                ' With no selection, CStr gives Nothing, which VB's = treats as equal to
                ' String.Empty. So only a chosen entry other than "N", which is "Y", takes the
                ' contract branch.
                If Not CStr(ContractShowComboBox.SelectedItem) = String.Empty And Not CStr(ContractShowComboBox.SelectedItem) = "N" Then
                    AppState.TextList183(e) = CStr(ContractShowComboBox.SelectedItem)
                    AppState.TextList184(e) = CStr(CurrentRoleComboBox.SelectedItem)
                    ' The contract length is written both here and into IntList346 below, so the
                    ' two arrays hold the same number for a contracted record.
                    AppState.IntList341(e) = CInt(CurrentLengthUpDown.Text)
                    AppState.StampList40(e) = Nothing
                    AppState.LongList205(e) = CLng(ContractSalaryUpDown.Text)
                    AppState.TextList185(e) = CStr(XFactorContinentComboBox.SelectedItem)
                    AppState.TextList186(e) = CStr(XFactorCountryComboBox.SelectedItem)
                    AppState.IntList346(e) = CInt(CurrentLengthUpDown.Text)
                Else
                    ' In the no-contract branch, every contract field of the slot is reset to
                    ' empty or zero, including both location texts.
                    AppState.TextList184(e) = String.Empty
                    AppState.TextList183(e) = String.Empty
                    AppState.IntList341(e) = 0
                    AppState.StampList40(e) = Nothing
                    AppState.LongList205(e) = 0
                    AppState.TextList185(e) = String.Empty
                    AppState.TextList186(e) = String.Empty
                    AppState.IntList346(e) = 0
                End If
                ' FlagList58 is only read here. When it is True, the judge box is checked; when it
                ' is False, the box keeps its current state. Neither flag array is written by this
                ' method.
                If AppState.FlagList58(e) = True Then
                    PreviousJudgeCheckBox.IsChecked = True
                End If
                ' Replacing the selected item in the list can drop the selection, so the index is
                ' saved and restored. Restoring it raises SelectionChanged again, and
                ' cboCelebrity_Select reloads the form from the slot. With no selection, Items(-1)
                ' throws and goes to the Catch.
                i = CelebListBox.SelectedIndex
                CelebListBox.Items(CelebListBox.SelectedIndex) = AppState.CelebNames(e)
                CelebListBox.SelectedIndex = i
            End If
        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally
            i = 0
            bIsOk = False
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds CelebListBox from the name slots. String.Empty lists names in slot order and
    ''' "Alphabetically" lists them sorted. Any other argument leaves the list empty.
    ''' </summary>
    Private Sub CommitChanges(ByVal e As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")

        ' Declaring the array with an upper bound of 250 gives 251 elements, one per AppState
        ' slot.
        Dim sSort(250) As String
        Dim i As Integer = 0

        Try
            cFindText = e
            ' Clearing first means the list holds only stored names afterwards, so a "*Add New
            ' Celeb" placeholder from AddNewCeleb is dropped.
            CelebListBox.Items.Clear()

            If e = String.Empty Then

                For i = 0 To 250
                    ' A slot cleared by DeleteSelectedCeleb holds Nothing, which = treats as equal
                    ' to String.Empty, so such slots are skipped just like unused ones.
                    If Not AppState.CelebNames(i) = String.Empty Then
                        CelebListBox.Items.Add(AppState.CelebNames(i))
                        For b = 0 To 250
                            If sSort(b) = String.Empty Then
                                sSort(b) = AppState.CelebNames(i)
                                Exit For
                            End If
                        Next
                    End If
                Next

            ElseIf e = "Alphabetically" Then

                For i = 0 To 250
                    If Not AppState.CelebNames(i) = String.Empty Then
                        ' Each name goes into the first free entry of sSort, which packs the names
                        ' to the front. For example, names in slots 0, 5 and 9 land in sSort(0),
                        ' sSort(1) and sSort(2).
                        For b = 0 To 250
                            If sSort(b) = String.Empty Then
                                sSort(b) = AppState.CelebNames(i)
                                Exit For
                            End If
                        Next
                    End If
                Next

                ' Array.Sort with the default string comparer uses culture-aware ordering and puts
                ' Nothing entries first. For example, {"Zoe", "Adam", and 249 empty entries}
                ' becomes the 249 empty entries followed by "Adam" and "Zoe". That is why the next
                ' loop scans all 251 entries and skips the empty ones.
                Array.Sort(sSort)

                CelebListBox.Items.Clear()

                For i = 0 To 250
                    If Not sSort(i) = String.Empty Then
                        CelebListBox.Items.Add(sSort(i))
                    End If
                Next

            End If

            ' The label shows iCourtCount, which this method does not change. It is not a count of
            ' the names just listed.
            TotalCelebritiesLabel.Content = iCourtCount

        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally
            i = 0

        End Try
    End Sub

#End Region

#Region "PopulateOptions"
    ''' <summary>
    ''' Fills the fixed combo box items. Their positions are relied on elsewhere: the continent
    ''' order gives indices 0 to 5 for CboContinentSelection and cboCelebrity_Select, Gender 0 and 1
    ''' map to "Male" and "Female", and index 0 of both contract combo boxes is "N".
    ''' </summary>
    Private Sub SetDefaultVaules()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try


            ' Clearing before adding keeps a second load from duplicating items. Clearing also
            ' removes the selection, which raises SelectionChanged, so CboContinentSelection runs
            ' with index -1 and empties CountryComboBox.
            ContinentComboBox.Items.Clear()
            ContinentComboBox.Items.Add("W.Coyote")
            ContinentComboBox.Items.Add("M.Mouse")
            ContinentComboBox.Items.Add("R.Rabbit")
            ContinentComboBox.Items.Add("A.Bunny")
            ContinentComboBox.Items.Add("D.Duck")
            ContinentComboBox.Items.Add("U.Lenger")

            ' The second location pair uses the same six labels in the same order, so the same
            ' index-to-label mapping applies to TextList185.
            XFactorContinentComboBox.Items.Clear()
            XFactorContinentComboBox.Items.Add("W.Coyote")
            XFactorContinentComboBox.Items.Add("M.Mouse")
            XFactorContinentComboBox.Items.Add("R.Rabbit")
            XFactorContinentComboBox.Items.Add("A.Bunny")
            XFactorContinentComboBox.Items.Add("D.Duck")
            XFactorContinentComboBox.Items.Add("U.Lenger")

            GenderComboBox.Items.Clear()
            GenderComboBox.Items.Add("Male")
            GenderComboBox.Items.Add("Female")

            ' Index 0 ("N") means no contract. The save checks treat any index above 0 as a
            ' contract that needs full details.
            ContractShowComboBox.Items.Clear()
            ContractShowComboBox.Items.Add("N")
            ContractShowComboBox.Items.Add("Y")

            ' cboCelebrity_Select maps stored role text back to these positions: "" or "N" to 0,
            ' "Y" to 1 and "U.S" to 2.
            CurrentRoleComboBox.Items.Clear()
            CurrentRoleComboBox.Items.Add("N")
            CurrentRoleComboBox.Items.Add("Y")
            CurrentRoleComboBox.Items.Add("U.S")

            ' The host box starts unchecked. The judge box is not reset here.
            PreviousHostCheckBox.IsChecked = False
            PreviousHostCheckBox.IsChecked = False

        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds CountryComboBox for the index chosen in ContinentComboBox and selects the first
    ''' country. An index of -1, or one outside 0 to 5, leaves the list empty with no selection,
    ''' which fails the country check in SaveCelebInfo.
    ''' </summary>
    Private Sub CboContinentSelection()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            ' Clearing first means the list holds only the countries of the current index, never a
            ' mix from an earlier choice.
            CountryComboBox.Items.Clear()
            Select Case ContinentComboBox.SelectedIndex
                Case Is = 0
                    CountryComboBox.Items.Add("Algeria")
                    CountryComboBox.Items.Add("Angola")
                    CountryComboBox.Items.Add("Benin")
                    CountryComboBox.Items.Add("Botswana")
                    CountryComboBox.Items.Add("Burkina Faso")
                    CountryComboBox.Items.Add("Burundi")
                    CountryComboBox.Items.Add("Cameroon")
                    CountryComboBox.Items.Add("Cape Verde Islands")
                    CountryComboBox.Items.Add("Central African Republic")
                    CountryComboBox.Items.Add("Chad")
                    CountryComboBox.Items.Add("Comoro Island")
                    CountryComboBox.Items.Add("Congo (Brazzaville)")
                    CountryComboBox.Items.Add("Congo,Zaire")
                    CountryComboBox.Items.Add("Djibouti")
                    CountryComboBox.Items.Add("Egypt")
                    CountryComboBox.Items.Add("Eritrea")
                    CountryComboBox.Items.Add("Ethiopia")
                    CountryComboBox.Items.Add("Gabon")
                    CountryComboBox.Items.Add("Gambia")
                    CountryComboBox.Items.Add("Ghana")
                    CountryComboBox.Items.Add("Guinea")
                    CountryComboBox.Items.Add("Guinea-Bissau")
                    CountryComboBox.Items.Add("Ivory Coast")
                    CountryComboBox.Items.Add("Kenya")
                    CountryComboBox.Items.Add("Lesotho")
                    CountryComboBox.Items.Add("Liberia")
                    CountryComboBox.Items.Add("Libya")
                    CountryComboBox.Items.Add("Madagascar")
                    CountryComboBox.Items.Add("Malawi")
                    CountryComboBox.Items.Add("Mali")
                    CountryComboBox.Items.Add("Mauritania")
                    CountryComboBox.Items.Add("Mauritius")
                    CountryComboBox.Items.Add("Morocco")
                    CountryComboBox.Items.Add("Mozambique")
                    CountryComboBox.Items.Add("Namibia")
                    CountryComboBox.Items.Add("Niger")
                    CountryComboBox.Items.Add("Nigeria")
                    CountryComboBox.Items.Add("Rwanda")
                    CountryComboBox.Items.Add("Sao Tome and Principe")
                    CountryComboBox.Items.Add("Senegal")
                    CountryComboBox.Items.Add("Seychelles")
                    CountryComboBox.Items.Add("Sierra Leone")
                    CountryComboBox.Items.Add("Somalia")
                    CountryComboBox.Items.Add("South Africa")
                    CountryComboBox.Items.Add("Sudan")
                    CountryComboBox.Items.Add("Swaziland")
                    CountryComboBox.Items.Add("Tanzania")
                    CountryComboBox.Items.Add("Togo")
                    CountryComboBox.Items.Add("Tunisia")
                    CountryComboBox.Items.Add("Uganda")
                    CountryComboBox.Items.Add("Zambia")
                    CountryComboBox.Items.Add("Zimbabwe")
                    ' Selecting the first entry right away means a continent choice always leaves
                    ' a country selected, so the save checks pass the country test without the
                    ' user picking one.
                    CountryComboBox.SelectedIndex = 0
                Case Is = 1
                    CountryComboBox.Items.Add("Austria")
                    CountryComboBox.Items.Add("Albania")
                    CountryComboBox.Items.Add("Andorra")
                    CountryComboBox.Items.Add("Azerbaijan")
                    CountryComboBox.Items.Add("Belgium")
                    CountryComboBox.Items.Add("Belorussia")
                    CountryComboBox.Items.Add("Bulgaria")
                    CountryComboBox.Items.Add("Channel Islands")
                    CountryComboBox.Items.Add("Croatia")
                    CountryComboBox.Items.Add("Czech Republic")
                    CountryComboBox.Items.Add("Denmark")
                    CountryComboBox.Items.Add("Finland")
                    CountryComboBox.Items.Add("France")
                    CountryComboBox.Items.Add("Germany")
                    CountryComboBox.Items.Add("Gibraltar")
                    CountryComboBox.Items.Add("Great Britain")
                    CountryComboBox.Items.Add("Greece")
                    CountryComboBox.Items.Add("Hungary")
                    CountryComboBox.Items.Add("Iceland")
                    CountryComboBox.Items.Add("Ireland")
                    CountryComboBox.Items.Add("Italy")
                    CountryComboBox.Items.Add("Isle of Man")
                    CountryComboBox.Items.Add("Kosovo")
                    CountryComboBox.Items.Add("Latvia")
                    CountryComboBox.Items.Add("Liechtenstein")
                    CountryComboBox.Items.Add("Lithuania")
                    CountryComboBox.Items.Add("Luxembourg")
                    CountryComboBox.Items.Add("Macedonia")
                    CountryComboBox.Items.Add("Malta")
                    CountryComboBox.Items.Add("Moldova")
                    CountryComboBox.Items.Add("Monaco")
                    CountryComboBox.Items.Add("Montenegro")
                    CountryComboBox.Items.Add("Netherlands")
                    CountryComboBox.Items.Add("Norway")
                    CountryComboBox.Items.Add("Poland")
                    CountryComboBox.Items.Add("Russia")
                    CountryComboBox.Items.Add("Portugal")
                    CountryComboBox.Items.Add("Romania")
                    CountryComboBox.Items.Add("San Marino")
                    CountryComboBox.Items.Add("Serbia")
                    CountryComboBox.Items.Add("Serbia and Montenegro")
                    CountryComboBox.Items.Add("Czech Republic")
                    CountryComboBox.Items.Add("Slovakia")
                    CountryComboBox.Items.Add("Slovenia")
                    CountryComboBox.Items.Add("Georgia")
                    CountryComboBox.Items.Add("Spain")
                    CountryComboBox.Items.Add("Sweden")
                    CountryComboBox.Items.Add("Switzerland")
                    CountryComboBox.Items.Add("Ukraine")
                    CountryComboBox.Items.Add("Vatican City State")
                    ' Some names appear under more than one index, such as "Russia", "Georgia" and
                    ' "Puerto Rico". cboCelebrity_Select restores the continent before searching,
                    ' so the stored country is found in the list for the stored continent.
                    CountryComboBox.SelectedIndex = 0
                Case Is = 2
                    CountryComboBox.Items.Add("Armenia")
                    CountryComboBox.Items.Add("Bahrain")
                    CountryComboBox.Items.Add("Bangladesh")
                    CountryComboBox.Items.Add("Bhutan")
                    CountryComboBox.Items.Add("Brunei")
                    CountryComboBox.Items.Add("Cambodia")
                    CountryComboBox.Items.Add("China")
                    CountryComboBox.Items.Add("East Timor")
                    CountryComboBox.Items.Add("Hong Kong")
                    CountryComboBox.Items.Add("India")
                    CountryComboBox.Items.Add("Indonesia")
                    CountryComboBox.Items.Add("Iran")
                    CountryComboBox.Items.Add("Iraq")
                    CountryComboBox.Items.Add("Israel")
                    CountryComboBox.Items.Add("Japan")
                    CountryComboBox.Items.Add("Jordan")
                    CountryComboBox.Items.Add("Kazakhstan")
                    CountryComboBox.Items.Add("Korea North")
                    CountryComboBox.Items.Add("Korea South")
                    CountryComboBox.Items.Add("Kuwait")
                    CountryComboBox.Items.Add("Kyrgyzstan")
                    CountryComboBox.Items.Add("Laos")
                    CountryComboBox.Items.Add("Lebanon")
                    CountryComboBox.Items.Add("Malaysia")
                    CountryComboBox.Items.Add("Maldives")
                    CountryComboBox.Items.Add("Mongolia")
                    CountryComboBox.Items.Add("Myanmar")
                    CountryComboBox.Items.Add("Nepal")
                    CountryComboBox.Items.Add("Oman")
                    CountryComboBox.Items.Add("Pakistan")
                    CountryComboBox.Items.Add("Palestine")
                    CountryComboBox.Items.Add("Philippines")
                    CountryComboBox.Items.Add("Qatar")
                    CountryComboBox.Items.Add("Saudi Arabia")
                    CountryComboBox.Items.Add("Singapore")
                    CountryComboBox.Items.Add("Sri Lanka")
                    CountryComboBox.Items.Add("Russia")
                    CountryComboBox.Items.Add("Syria")
                    CountryComboBox.Items.Add("Taiwan")
                    CountryComboBox.Items.Add("Tajikistan")
                    CountryComboBox.Items.Add("Thailand")
                    CountryComboBox.Items.Add("Turkey")
                    CountryComboBox.Items.Add("Turkmenistan")
                    CountryComboBox.Items.Add("U.A.Emirates")
                    CountryComboBox.Items.Add("Georgia")
                    CountryComboBox.Items.Add("Uzbekistan")
                    CountryComboBox.Items.Add("Vietnam")
                    CountryComboBox.Items.Add("Yemen")
                    CountryComboBox.SelectedIndex = 0
                Case Is = 3
                    CountryComboBox.Items.Add("American Samoa")
                    CountryComboBox.Items.Add("Australia")
                    CountryComboBox.Items.Add("Fiji")
                    CountryComboBox.Items.Add("Guam")
                    CountryComboBox.Items.Add("Nauru(Pro.)")
                    CountryComboBox.Items.Add("New Zealand")
                    CountryComboBox.Items.Add("Palau")
                    CountryComboBox.Items.Add("Papua New Guinea")
                    CountryComboBox.Items.Add("Puerto Rico")
                    CountryComboBox.Items.Add("Solomon Islands")
                    CountryComboBox.Items.Add("Tahiti")
                    CountryComboBox.Items.Add("Vanuatu")
                    CountryComboBox.Items.Add("Virgin Islands")
                    CountryComboBox.Items.Add("Western Samoa")
                    CountryComboBox.SelectedIndex = 0
                Case Is = 4
                    CountryComboBox.Items.Add("Bahamas")
                    CountryComboBox.Items.Add("Belize")
                    CountryComboBox.Items.Add("Canada")
                    CountryComboBox.Items.Add("Cayman Island")
                    CountryComboBox.Items.Add("Costa Rica")
                    CountryComboBox.Items.Add("Cuba")
                    CountryComboBox.Items.Add("Dominican Republic")
                    CountryComboBox.Items.Add("El Salvador")
                    CountryComboBox.Items.Add("Guadeloupe")
                    CountryComboBox.Items.Add("Guatemala")
                    CountryComboBox.Items.Add("Guyana")
                    CountryComboBox.Items.Add("Haiti")
                    CountryComboBox.Items.Add("Honduras")
                    CountryComboBox.Items.Add("Jamaica")
                    CountryComboBox.Items.Add("Mexico")
                    CountryComboBox.Items.Add("Nicaragua")
                    CountryComboBox.Items.Add("Panama")
                    CountryComboBox.Items.Add("Puerto Rico")
                    CountryComboBox.Items.Add("Saint Lucia")
                    CountryComboBox.Items.Add("Trinidad and Tobago")
                    CountryComboBox.Items.Add("United States")
                    CountryComboBox.Items.Add("Venezuela")
                    CountryComboBox.Items.Add("Virgin Islands")
                    CountryComboBox.SelectedIndex = 0
                Case Is = 5
                    CountryComboBox.Items.Add("Argentina")
                    CountryComboBox.Items.Add("Bolivia")
                    CountryComboBox.Items.Add("Brasil")
                    CountryComboBox.Items.Add("Chile")
                    CountryComboBox.Items.Add("Colombia")
                    CountryComboBox.Items.Add("Ecuador")
                    CountryComboBox.Items.Add("Equatorial Guinea")
                    CountryComboBox.Items.Add("Guyana")
                    CountryComboBox.Items.Add("Paraguay")
                    CountryComboBox.Items.Add("Peru")
                    CountryComboBox.Items.Add("Uruguay")
                    CountryComboBox.Items.Add("Venezuela")
                    CountryComboBox.Items.Add("Western Samoa")
                    CountryComboBox.SelectedIndex = 0
            End Select
        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Applies the same rebuild to the second location pair, XFactorContinentComboBox and
    ''' XFactorCountryComboBox. Keeping it separate means a change to one pair never clears the
    ''' other pair's country list.
    ''' </summary>
    Private Sub CboXfactorContinentSelection()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            ' An index of -1 matches no Case below, so this clear leaves the country list empty.
            ' AddNewCeleb and DeleteSelectedCeleb use this to blank the pair.
            XFactorCountryComboBox.Items.Clear()
            Select Case XFactorContinentComboBox.SelectedIndex
                Case Is = 0
                    XFactorCountryComboBox.Items.Add("Algeria")
                    XFactorCountryComboBox.Items.Add("Angola")
                    XFactorCountryComboBox.Items.Add("Benin")
                    XFactorCountryComboBox.Items.Add("Botswana")
                    XFactorCountryComboBox.Items.Add("Burkina Faso")
                    XFactorCountryComboBox.Items.Add("Burundi")
                    XFactorCountryComboBox.Items.Add("Cameroon")
                    XFactorCountryComboBox.Items.Add("Cape Verde Islands")
                    XFactorCountryComboBox.Items.Add("Central African Republic")
                    XFactorCountryComboBox.Items.Add("Chad")
                    XFactorCountryComboBox.Items.Add("Comoro Island")
                    XFactorCountryComboBox.Items.Add("Congo (Brazzaville)")
                    XFactorCountryComboBox.Items.Add("Congo,Zaire")
                    XFactorCountryComboBox.Items.Add("Djibouti")
                    XFactorCountryComboBox.Items.Add("Egypt")
                    XFactorCountryComboBox.Items.Add("Eritrea")
                    XFactorCountryComboBox.Items.Add("Ethiopia")
                    XFactorCountryComboBox.Items.Add("Gabon")
                    XFactorCountryComboBox.Items.Add("Gambia")
                    XFactorCountryComboBox.Items.Add("Ghana")
                    XFactorCountryComboBox.Items.Add("Guinea")
                    XFactorCountryComboBox.Items.Add("Guinea-Bissau")
                    XFactorCountryComboBox.Items.Add("Ivory Coast")
                    XFactorCountryComboBox.Items.Add("Kenya")
                    XFactorCountryComboBox.Items.Add("Lesotho")
                    XFactorCountryComboBox.Items.Add("Liberia")
                    XFactorCountryComboBox.Items.Add("Libya")
                    XFactorCountryComboBox.Items.Add("Madagascar")
                    XFactorCountryComboBox.Items.Add("Malawi")
                    XFactorCountryComboBox.Items.Add("Mali")
                    XFactorCountryComboBox.Items.Add("Mauritania")
                    XFactorCountryComboBox.Items.Add("Mauritius")
                    XFactorCountryComboBox.Items.Add("Morocco")
                    XFactorCountryComboBox.Items.Add("Mozambique")
                    XFactorCountryComboBox.Items.Add("Namibia")
                    XFactorCountryComboBox.Items.Add("Niger")
                    XFactorCountryComboBox.Items.Add("Nigeria")
                    XFactorCountryComboBox.Items.Add("Rwanda")
                    XFactorCountryComboBox.Items.Add("Sao Tome and Principe")
                    XFactorCountryComboBox.Items.Add("Senegal")
                    XFactorCountryComboBox.Items.Add("Seychelles")
                    XFactorCountryComboBox.Items.Add("Sierra Leone")
                    XFactorCountryComboBox.Items.Add("Somalia")
                    XFactorCountryComboBox.Items.Add("South Africa")
                    XFactorCountryComboBox.Items.Add("Sudan")
                    XFactorCountryComboBox.Items.Add("Swaziland")
                    XFactorCountryComboBox.Items.Add("Tanzania")
                    XFactorCountryComboBox.Items.Add("Togo")
                    XFactorCountryComboBox.Items.Add("Tunisia")
                    XFactorCountryComboBox.Items.Add("Uganda")
                    XFactorCountryComboBox.Items.Add("Zambia")
                    XFactorCountryComboBox.Items.Add("Zimbabwe")
                    ' Selecting the first country means a chosen continent always comes with a
                    ' country, which the contract branch of SaveCelebInfo requires.
                    XFactorCountryComboBox.SelectedIndex = 0
                Case Is = 1
                    XFactorCountryComboBox.Items.Add("Austria")
                    XFactorCountryComboBox.Items.Add("Albania")
                    XFactorCountryComboBox.Items.Add("Andorra")
                    XFactorCountryComboBox.Items.Add("Azerbaijan")
                    XFactorCountryComboBox.Items.Add("Belgium")
                    XFactorCountryComboBox.Items.Add("Belorussia")
                    XFactorCountryComboBox.Items.Add("Bulgaria")
                    XFactorCountryComboBox.Items.Add("Channel Islands")
                    XFactorCountryComboBox.Items.Add("Croatia")
                    XFactorCountryComboBox.Items.Add("Czech Republic")
                    XFactorCountryComboBox.Items.Add("Denmark")
                    XFactorCountryComboBox.Items.Add("Finland")
                    XFactorCountryComboBox.Items.Add("France")
                    XFactorCountryComboBox.Items.Add("Germany")
                    XFactorCountryComboBox.Items.Add("Gibraltar")
                    XFactorCountryComboBox.Items.Add("Great Britain")
                    XFactorCountryComboBox.Items.Add("Greece")
                    XFactorCountryComboBox.Items.Add("Hungary")
                    XFactorCountryComboBox.Items.Add("Iceland")
                    XFactorCountryComboBox.Items.Add("Ireland")
                    XFactorCountryComboBox.Items.Add("Italy")
                    XFactorCountryComboBox.Items.Add("Isle of Man")
                    XFactorCountryComboBox.Items.Add("Kosovo")
                    XFactorCountryComboBox.Items.Add("Latvia")
                    XFactorCountryComboBox.Items.Add("Liechtenstein")
                    XFactorCountryComboBox.Items.Add("Lithuania")
                    XFactorCountryComboBox.Items.Add("Luxembourg")
                    XFactorCountryComboBox.Items.Add("Macedonia")
                    XFactorCountryComboBox.Items.Add("Malta")
                    XFactorCountryComboBox.Items.Add("Moldova")
                    XFactorCountryComboBox.Items.Add("Monaco")
                    XFactorCountryComboBox.Items.Add("Montenegro")
                    XFactorCountryComboBox.Items.Add("Netherlands")
                    XFactorCountryComboBox.Items.Add("Norway")
                    XFactorCountryComboBox.Items.Add("Poland")
                    XFactorCountryComboBox.Items.Add("Russia")
                    XFactorCountryComboBox.Items.Add("Portugal")
                    XFactorCountryComboBox.Items.Add("Romania")
                    XFactorCountryComboBox.Items.Add("San Marino")
                    XFactorCountryComboBox.Items.Add("Serbia")
                    XFactorCountryComboBox.Items.Add("Serbia and Montenegro")
                    XFactorCountryComboBox.Items.Add("Czech Republic")
                    XFactorCountryComboBox.Items.Add("Slovakia")
                    XFactorCountryComboBox.Items.Add("Slovenia")
                    XFactorCountryComboBox.Items.Add("Georgia")
                    XFactorCountryComboBox.Items.Add("Spain")
                    XFactorCountryComboBox.Items.Add("Sweden")
                    XFactorCountryComboBox.Items.Add("Switzerland")
                    XFactorCountryComboBox.Items.Add("Ukraine")
                    XFactorCountryComboBox.Items.Add("Vatican City State")
                    XFactorCountryComboBox.SelectedIndex = 0
                Case Is = 2
                    XFactorCountryComboBox.Items.Add("Armenia")
                    XFactorCountryComboBox.Items.Add("Bahrain")
                    XFactorCountryComboBox.Items.Add("Bangladesh")
                    XFactorCountryComboBox.Items.Add("Bhutan")
                    XFactorCountryComboBox.Items.Add("Brunei")
                    XFactorCountryComboBox.Items.Add("Cambodia")
                    XFactorCountryComboBox.Items.Add("China")
                    XFactorCountryComboBox.Items.Add("East Timor")
                    XFactorCountryComboBox.Items.Add("Hong Kong")
                    XFactorCountryComboBox.Items.Add("India")
                    XFactorCountryComboBox.Items.Add("Indonesia")
                    XFactorCountryComboBox.Items.Add("Iran")
                    XFactorCountryComboBox.Items.Add("Iraq")
                    XFactorCountryComboBox.Items.Add("Israel")
                    XFactorCountryComboBox.Items.Add("Japan")
                    XFactorCountryComboBox.Items.Add("Jordan")
                    XFactorCountryComboBox.Items.Add("Kazakhstan")
                    XFactorCountryComboBox.Items.Add("Korea North")
                    XFactorCountryComboBox.Items.Add("Korea South")
                    XFactorCountryComboBox.Items.Add("Kuwait")
                    XFactorCountryComboBox.Items.Add("Kyrgyzstan")
                    XFactorCountryComboBox.Items.Add("Laos")
                    XFactorCountryComboBox.Items.Add("Lebanon")
                    XFactorCountryComboBox.Items.Add("Malaysia")
                    XFactorCountryComboBox.Items.Add("Maldives")
                    XFactorCountryComboBox.Items.Add("Mongolia")
                    XFactorCountryComboBox.Items.Add("Myanmar")
                    XFactorCountryComboBox.Items.Add("Nepal")
                    XFactorCountryComboBox.Items.Add("Oman")
                    XFactorCountryComboBox.Items.Add("Pakistan")
                    XFactorCountryComboBox.Items.Add("Palestine")
                    XFactorCountryComboBox.Items.Add("Philippines")
                    XFactorCountryComboBox.Items.Add("Qatar")
                    XFactorCountryComboBox.Items.Add("Saudi Arabia")
                    XFactorCountryComboBox.Items.Add("Singapore")
                    XFactorCountryComboBox.Items.Add("Sri Lanka")
                    XFactorCountryComboBox.Items.Add("Russia")
                    XFactorCountryComboBox.Items.Add("Syria")
                    XFactorCountryComboBox.Items.Add("Taiwan")
                    XFactorCountryComboBox.Items.Add("Tajikistan")
                    XFactorCountryComboBox.Items.Add("Thailand")
                    XFactorCountryComboBox.Items.Add("Turkey")
                    XFactorCountryComboBox.Items.Add("Turkmenistan")
                    XFactorCountryComboBox.Items.Add("U.A.Emirates")
                    XFactorCountryComboBox.Items.Add("Georgia")
                    XFactorCountryComboBox.Items.Add("Uzbekistan")
                    XFactorCountryComboBox.Items.Add("Vietnam")
                    XFactorCountryComboBox.Items.Add("Yemen")
                    XFactorCountryComboBox.SelectedIndex = 0
                Case Is = 3
                    XFactorCountryComboBox.Items.Add("American Samoa")
                    XFactorCountryComboBox.Items.Add("Australia")
                    XFactorCountryComboBox.Items.Add("Fiji")
                    XFactorCountryComboBox.Items.Add("Guam")
                    XFactorCountryComboBox.Items.Add("Nauru(Pro.)")
                    XFactorCountryComboBox.Items.Add("New Zealand")
                    XFactorCountryComboBox.Items.Add("Palau")
                    XFactorCountryComboBox.Items.Add("Papua New Guinea")
                    XFactorCountryComboBox.Items.Add("Puerto Rico")
                    XFactorCountryComboBox.Items.Add("Solomon Islands")
                    XFactorCountryComboBox.Items.Add("Tahiti")
                    XFactorCountryComboBox.Items.Add("Vanuatu")
                    XFactorCountryComboBox.Items.Add("Virgin Islands")
                    XFactorCountryComboBox.Items.Add("Western Samoa")
                    XFactorCountryComboBox.SelectedIndex = 0
                Case Is = 4
                    XFactorCountryComboBox.Items.Add("Bahamas")
                    XFactorCountryComboBox.Items.Add("Belize")
                    XFactorCountryComboBox.Items.Add("Canada")
                    XFactorCountryComboBox.Items.Add("Cayman Island")
                    XFactorCountryComboBox.Items.Add("Costa Rica")
                    XFactorCountryComboBox.Items.Add("Cuba")
                    XFactorCountryComboBox.Items.Add("Dominican Republic")
                    XFactorCountryComboBox.Items.Add("El Salvador")
                    XFactorCountryComboBox.Items.Add("Guadeloupe")
                    XFactorCountryComboBox.Items.Add("Guatemala")
                    XFactorCountryComboBox.Items.Add("Guyana")
                    XFactorCountryComboBox.Items.Add("Haiti")
                    XFactorCountryComboBox.Items.Add("Honduras")
                    XFactorCountryComboBox.Items.Add("Jamaica")
                    XFactorCountryComboBox.Items.Add("Mexico")
                    XFactorCountryComboBox.Items.Add("Nicaragua")
                    XFactorCountryComboBox.Items.Add("Panama")
                    XFactorCountryComboBox.Items.Add("Puerto Rico")
                    XFactorCountryComboBox.Items.Add("Saint Lucia")
                    XFactorCountryComboBox.Items.Add("Trinidad and Tobago")
                    XFactorCountryComboBox.Items.Add("United States")
                    XFactorCountryComboBox.Items.Add("Venezuela")
                    XFactorCountryComboBox.Items.Add("Virgin Islands")
                    XFactorCountryComboBox.SelectedIndex = 0
                Case Is = 5
                    XFactorCountryComboBox.Items.Add("Argentina")
                    XFactorCountryComboBox.Items.Add("Bolivia")
                    XFactorCountryComboBox.Items.Add("Brasil")
                    XFactorCountryComboBox.Items.Add("Chile")
                    XFactorCountryComboBox.Items.Add("Colombia")
                    XFactorCountryComboBox.Items.Add("Ecuador")
                    XFactorCountryComboBox.Items.Add("Equatorial Guinea")
                    XFactorCountryComboBox.Items.Add("Guyana")
                    XFactorCountryComboBox.Items.Add("Paraguay")
                    XFactorCountryComboBox.Items.Add("Peru")
                    XFactorCountryComboBox.Items.Add("Uruguay")
                    XFactorCountryComboBox.Items.Add("Venezuela")
                    XFactorCountryComboBox.Items.Add("Western Samoa")
                    XFactorCountryComboBox.SelectedIndex = 0
            End Select
        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Runs for user choices and also whenever code sets ContinentComboBox.SelectedIndex, as in
    ''' cboCelebrity_Select, AddNewCeleb and DeleteSelectedCeleb. Because it runs synchronously,
    ''' CountryComboBox is rebuilt before those methods go on to set or search it.
    ''' </summary>
    Private Sub ComboBox_Selected_1(sender As Object, e As SelectionChangedEventArgs) Handles ContinentComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            CboContinentSelection()
        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Loads the form from the first slot whose name equals the selected list text. It also runs
    ''' when code changes the selection or replaces list items. The "*Add New Celeb" placeholder
    ''' matches no stored name, so selecting it leaves the form as it is.
    ''' </summary>
    Private Sub cboCelebrity_Select(sender As Object, e As SelectionChangedEventArgs) Handles CelebListBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim i As Integer = 0
        Dim t As Integer = 0
        Dim sMyText() As String = Nothing
        Try
            For i = 0 To 250
                ' Requiring both texts to be non-empty stops an empty selection from matching an
                ' empty slot, since = treats Nothing and String.Empty as equal.
                If Not CStr(CelebListBox.SelectedItem) = String.Empty And Not AppState.CelebNames(i) = String.Empty Then
                    ' When two slots have the same name, the lower slot is loaded and the loop
                    ' stops there.
                    If CStr(CelebListBox.SelectedItem) = AppState.CelebNames(i) Then
                        CelebNameTextBox.Text = AppState.CelebNames(i)
                        ' DisplayDateStart makes the calendar refuse to show any date before the
                        ' stored one. The Date assigned to Text is converted to a string under the
                        ' en-US culture.
                        CelebDatePicker.DisplayDateStart = AppState.StampList39(i)
                        CelebDatePicker.DisplayDate = AppState.StampList39(i)
                        CelebDatePicker.Text = AppState.StampList39(i)
                        ' Setting the continent index raises ComboBox_Selected_1, which rebuilds
                        ' CountryComboBox before the search below. If the stored text matches no
                        ' label, the continent, and so the country list, keep their previous
                        ' state.
                        Select Case AppState.TextList181(i)
                            Case "W.Coyote"
                                ContinentComboBox.SelectedIndex = 0
                            Case "M.Mouse"
                                ContinentComboBox.SelectedIndex = 1
                            Case "R.Rabbit"
                                ContinentComboBox.SelectedIndex = 2
                            Case "A.Bunny"
                                ContinentComboBox.SelectedIndex = 3
                            Case "D.Duck"
                                ContinentComboBox.SelectedIndex = 4
                            Case "U.Lenger"
                                ContinentComboBox.SelectedIndex = 5
                        End Select
                        ' Items are compared as objects with VB's late-bound =. If the stored
                        ' country is not found, the first country selected by the rebuild stays
                        ' selected.
                        For t = 0 To CountryComboBox.Items.Count - 1
                            If CountryComboBox.Items(t) = AppState.TextList182(i) Then
                                CountryComboBox.SelectedIndex = t
                                Exit For
                            End If
                        Next
                        Select Case AppState.TextList180(i)
                            Case "Male"
                                GenderComboBox.SelectedIndex = 0
                            Case "Female"
                                GenderComboBox.SelectedIndex = 1
                        End Select
                        ' Integers are assigned to Text and converted to strings implicitly.
                        AbilityUpDown.Text = AppState.IntList342(i)
                        VisualUpDown.Text = AppState.IntList343(i)
                        CharismaUpDown.Text = AppState.IntList344(i)
                        AttitudeUpDown.Text = AppState.IntList345(i)
                        ' Both boxes are cleared first, then six columns are scanned. "Y" checks
                        ' Role1 and "U.S" checks Role2, and each Checked handler unchecks the
                        ' other box. So with "Y" in column 0 and "U.S" in column 1, the later
                        ' column wins and only Role2 stays checked.
                        Role1CheckBox.IsChecked = False
                        Role2CheckBox.IsChecked = False
                        For t = 0 To 5
                            If AppState.TextGrid35(i, t) = "Y" Then
                                Role1CheckBox.IsChecked = True
                            ElseIf AppState.TextGrid35(i, t) = "U.S" Then
                                Role2CheckBox.IsChecked = True
                            End If
                        Next
                        ' Only "Y" counts as a contract here. An empty or cleared TextList183
                        ' resets both contract combo boxes to "N" and both numbers to "0".
                        If AppState.TextList183(i) = "Y" Then
                            ContractShowComboBox.SelectedIndex = 1
                            ' Maps the stored role text back to the CurrentRoleComboBox positions
                            ' set in SetDefaultVaules. Unknown text leaves the current index
                            ' unchanged.
                            Select Case AppState.TextList184(i)
                                Case "", "N"
                                    CurrentRoleComboBox.SelectedIndex = 0
                                Case "Y"
                                    CurrentRoleComboBox.SelectedIndex = 1
                                Case "U.S"
                                    CurrentRoleComboBox.SelectedIndex = 2
                            End Select
                            ' The length is read from IntList341 and the salary from LongList205.
                            ' IntList346 is not shown on the form.
                            CurrentLengthUpDown.Text = AppState.IntList341(i)
                            ContractSalaryUpDown.Text = AppState.LongList205(i)
                        Else
                            ContractShowComboBox.SelectedIndex = 0
                            CurrentRoleComboBox.SelectedIndex = 0
                            CurrentLengthUpDown.Text = "0"
                            ContractSalaryUpDown.Text = "0"
                        End If
                        ' Both flags set or clear their check boxes, so the form always reflects
                        ' the slot.
                        If AppState.FlagList58(i) = True Then
                            PreviousJudgeCheckBox.IsChecked = True
                        Else
                            PreviousJudgeCheckBox.IsChecked = False
                        End If
                        If AppState.FlagList59(i) = True Then
                            PreviousHostCheckBox.IsChecked = True
                        Else
                            PreviousHostCheckBox.IsChecked = False
                        End If
                        ' Setting this index raises ReloadScreenInfo, which rebuilds
                        ' XFactorCountryComboBox before the search below. Empty or unknown text
                        ' matches no Case and leaves the previous choice.
                        Select Case AppState.TextList185(i)
                            Case "W.Coyote"
                                XFactorContinentComboBox.SelectedIndex = 0
                            Case "M.Mouse"
                                XFactorContinentComboBox.SelectedIndex = 1
                            Case "R.Rabbit"
                                XFactorContinentComboBox.SelectedIndex = 2
                            Case "A.Bunny"
                                XFactorContinentComboBox.SelectedIndex = 3
                            Case "D.Duck"
                                XFactorContinentComboBox.SelectedIndex = 4
                            Case "U.Lenger"
                                XFactorContinentComboBox.SelectedIndex = 5
                        End Select

                        ' An empty stored country clears the selection. A non-empty one that is
                        ' not in the list leaves the first country chosen by the rebuild.
                        If Not AppState.TextList186(i) = String.Empty Then
                            For t = 0 To XFactorCountryComboBox.Items.Count - 1
                                If XFactorCountryComboBox.Items(t) = AppState.TextList186(i) Then
                                    XFactorCountryComboBox.SelectedIndex = t
                                    Exit For
                                End If
                            Next
                        Else
                            XFactorCountryComboBox.SelectedIndex = -1
                        End If
                        ' Stops after the first matching slot, so later slots with the same name
                        ' are never loaded.
                        Exit For
                    End If
                End If
            Next

        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally
            i = 0
            t = 0
            sMyText = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Handles the save button. It runs the same checks as CommitChanges(Integer), and additionally
    ''' requires both location combo boxes of the second pair when there is a contract. It then
    ''' updates the slot that has the same name, or writes the form into the first free slot and
    ''' counts it.
    ''' </summary>
    Private Sub SaveCelebInfo(ByVal e As Object, ByVal w As RoutedEventArgs) Handles SaveButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim bCanAddNew As Boolean = True
        Dim bDetailsValid As Boolean = False
        Dim iChildMaleCount As Integer = 0
        Dim iChildFemaleCount As Integer = 0
        Dim y As Integer = 0

        Try
            'Do some Error checking First
            If Not CelebNameTextBox.Text = String.Empty And Not CelebNameTextBox.Text = String.Empty Then

                If GenderComboBox.SelectedIndex > -1 And ContinentComboBox.SelectedIndex > -1 And CountryComboBox.SelectedIndex > -1 Then
                    If Role1CheckBox.IsChecked = True Or Role2CheckBox.IsChecked = True Then
                        If Not ContractShowComboBox.SelectedIndex <= 0 Or Not CurrentRoleComboBox.SelectedIndex <= 0 Then
                            If ContractShowComboBox.SelectedIndex > 0 And CurrentRoleComboBox.SelectedIndex > 0 And CInt(CurrentLengthUpDown.Text) > 0 And CLng(ContractSalaryUpDown.Text) > 0 Then
                                ' When the contract details pass but either combo box of this pair
                                ' has no selection, bDetailsValid stays False and no message is
                                ' shown, so the save does nothing.
                                If XFactorContinentComboBox.SelectedIndex > -1 And XFactorCountryComboBox.SelectedIndex > -1 Then
                                    bDetailsValid = True
                                End If
                            Else
                                MsgBox("Missing Contract Details")
                            End If
                        Else
                            bDetailsValid = True
                        End If
                    Else
                        MsgBox("Please select at least one (1) role.")
                    End If
                Else
                    MsgBox("Base Details Missing")
                End If

            Else
                MsgBox("Please Enter First and Last Name")
            End If

            If bDetailsValid = True AndAlso Not CelebNameTextBox.Text = String.Empty Then

                ' Matching by name makes save an update whenever the name already exists. Exit Sub
                ' skips the new-slot path and the counter, but the Finally still runs.
                For y = 0 To 250
                    If AppState.CelebNames(y) = CelebNameTextBox.Text Then
                        CommitChanges(y)
                        Exit Sub
                    End If
                Next

                If CStr(ContractShowComboBox.SelectedItem) = "Y" Then
                    Select Case CurrentRoleComboBox.SelectedIndex
                        Case 1
                            If iChildMaleCount > 0 Then
                                bCanAddNew = False
                            End If
                        Case 2
                            If iChildFemaleCount > 3 Then
                                bCanAddNew = False
                            End If
                    End Select
                End If

                ' bCanAddNew starts True, and only the role check above can set it to False. When
                ' it is False, nothing is written and the message in the Else branch is shown.
                If bCanAddNew = True Then

                    ' The first free slot takes the new entry. If all 251 are in use, the loop
                    ' ends without saving and the message below is shown.
                    For y = 0 To 250

                        ' Slots cleared by DeleteSelectedCeleb hold Nothing, which compares equal
                        ' to String.Empty, so freed slots are reused before higher unused ones.
                        If AppState.CelebNames(y) = String.Empty Then
                            ' Only the first 251 slots are scanned, matching the array bounds used
                            ' throughout this class.
                            AppState.StampList39(y) = CDate(CelebDatePicker.Text)
                            Select Case GenderComboBox.SelectedIndex
                                Case 0
                                    AppState.TextList180(y) = "Male"
                                Case 1
                                    AppState.TextList180(y) = "Female"

                            End Select
                            AppState.TextList181(y) = CStr(ContinentComboBox.SelectedItem)
                            AppState.TextList182(y) = CStr(CountryComboBox.SelectedItem)
                            AppState.IntList342(y) = CInt(AbilityUpDown.Text)
                            AppState.IntList343(y) = CInt(VisualUpDown.Text)
                            AppState.IntList344(y) = CInt(CharismaUpDown.Text)
                            AppState.IntList345(y) = CInt(AttitudeUpDown.Text)
                            ' The name, which takes the slot, is written only after the conversions
                            ' above, so text that does not convert leaves the slot free.
                            AppState.CelebNames(y) = CelebNameTextBox.Text
                            ' A slot freed by DeleteSelectedCeleb has all six role columns set to
                            ' Nothing, so on reuse the checks below see column 0 as empty.
                            If Role1CheckBox.IsChecked = True Then
                                AppState.TextGrid35(y, 0) = "Y"
                            End If
                            ' Here column 0 takes "U.S" when it is empty and column 1 otherwise,
                            ' the reverse of the placement in CommitChanges(Integer). The load
                            ' scan covers every column, so both placements reload the same way.
                            If Role2CheckBox.IsChecked = True Then
                                If AppState.TextGrid35(y, 0) = String.Empty Then
                                    AppState.TextGrid35(y, 0) = "U.S"
                                ElseIf Not AppState.TextGrid35(y, 0) = String.Empty Then
                                    AppState.TextGrid35(y, 1) = "U.S"
                                End If
                            End If
                            ' Only a chosen show entry other than "N" takes the contract branch,
                            ' which also stores the second location pair. The Else branch resets
                            ' the other contract fields to empty or zero.
                            If Not CStr(ContractShowComboBox.SelectedItem) = String.Empty And Not CStr(ContractShowComboBox.SelectedItem) = "N" Then
                                AppState.TextList183(y) = CStr(ContractShowComboBox.SelectedItem)
                                AppState.TextList184(y) = CStr(CurrentRoleComboBox.SelectedItem)
                                AppState.IntList341(y) = CInt(CurrentLengthUpDown.Text)
                                AppState.StampList40(y) = Nothing
                                AppState.LongList205(y) = CLng(ContractSalaryUpDown.Text)
                                AppState.TextList185(y) = CStr(XFactorContinentComboBox.SelectedItem)
                                AppState.TextList186(y) = CStr(XFactorCountryComboBox.SelectedItem)
                                AppState.IntList346(y) = CInt(CurrentLengthUpDown.Text)
                            Else
                                AppState.TextList184(y) = String.Empty
                                AppState.TextList183(y) = String.Empty
                                AppState.IntList341(y) = 0
                                AppState.StampList40(y) = Nothing
                                AppState.LongList205(y) = 0
                                AppState.TextList185(y) = String.Empty
                                AppState.IntList346(y) = 0
                            End If
                            ' Unlike CommitChanges(Integer), a new slot stores both flags from the
                            ' check boxes.
                            If PreviousJudgeCheckBox.IsChecked = True Then
                                AppState.FlagList58(y) = True
                            Else
                                AppState.FlagList58(y) = False
                            End If
                            If PreviousHostCheckBox.IsChecked = True Then
                                AppState.FlagList59(y) = True
                            Else
                                AppState.FlagList59(y) = False
                            End If
                            ' The counter rises only here, so updates through
                            ' CommitChanges(Integer) do not change the total.
                            iCourtCount += 1
                            TotalCelebritiesLabel.Content = iCourtCount
                            ' Replaces the selected list entry with the new name. This is normally
                            ' the placeholder from AddNewCeleb. With no selection, Items(-1)
                            ' throws after the slot and counter are already updated, and the
                            ' exception goes to ShowError.
                            CelebListBox.Items(CelebListBox.SelectedIndex) = CelebNameTextBox.Text
                            ' Selecting the last entry raises cboCelebrity_Select. When the
                            ' placeholder was the last entry, this is now the new name, so the
                            ' form reloads from the slot just written.
                            CelebListBox.SelectedIndex = CelebListBox.Items.Count - 1

                            Exit For
                        End If
                    Next
                    ' After a full pass with no free slot, the For variable stands at 251, one
                    ' past the bound. Exit For leaves it at the slot index, which is at most 250.
                    If y > 250 Then
                        MsgBox("you have reached Maximum allowed celebs")
                    End If
                Else
                    MsgBox("Please Chose Who you want to edit")
                End If

            End If
        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally
            y = 0
            bDetailsValid = False
            bCanAddNew = False
        End Try
    End Sub

    ''' <summary>
    ''' Handles the add button. While fewer than 250 new entries have been counted, it appends a
    ''' "*Add New Celeb" placeholder, resets the form to defaults and selects the placeholder.
    ''' SaveCelebInfo then replaces the placeholder with the real name.
    ''' </summary>
    Private Sub AddNewCeleb(ByVal e As Object, ByVal w As RoutedEventArgs) Handles AddCelebrityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            If iCourtCount < 250 Then
                CelebListBox.Items.Add("*Add New Celeb")
                CelebNameTextBox.Text = String.Empty
                ' Under the en-US culture, CDate reads "12/31/1899" as month, day, year. The
                ' resulting Date becomes the picker text.
                CelebDatePicker.Text = CDate("12/31/1899")
                GenderComboBox.SelectedIndex = 0
                ' Setting the continent index rebuilds CountryComboBox through
                ' ComboBox_Selected_1, so index 0 exists when the next line sets it.
                ContinentComboBox.SelectedIndex = 0
                CountryComboBox.SelectedIndex = 0
                AbilityUpDown.Text = "0"
                VisualUpDown.Text = "0"
                CharismaUpDown.Text = "0"
                AttitudeUpDown.Text = "0"
                ContractShowComboBox.SelectedIndex = 0
                CurrentRoleComboBox.SelectedIndex = 0
                CurrentLengthUpDown.Text = "0"
                ContractSalaryUpDown.Text = "0"
                PreviousJudgeCheckBox.IsChecked = False
                PreviousHostCheckBox.IsChecked = False
                ' Index 0 first rebuilds XFactorCountryComboBox. Index -1 then raises
                ' ReloadScreenInfo again, matches no Case and empties that list, so both combo
                ' boxes of the pair end with no selection.
                XFactorContinentComboBox.SelectedIndex = 0
                XFactorContinentComboBox.SelectedIndex = -1
                CelebListBox.Focus()
                ' Selecting the placeholder raises cboCelebrity_Select. It finds no slot with that
                ' name, so the defaults set above stay on the form.
                CelebListBox.SelectedItem = CelebListBox.Items(CelebListBox.Items.Count - 1)
            Else
                MsgBox("you have reached Maximum allowed celebs")
            End If
        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Removes the placeholder from the list, or clears the slot of the selected list entry along
    ''' with the form and the list entry.
    ''' </summary>
    Private Sub DeleteSelectedCeleb(ByVal e As Object, ByVal w As RoutedEventArgs) Handles DeleteCelebrityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim i As Integer = 0
        Try

            ' A placeholder has no slot behind it, so only the list entry is removed.
            If CStr(CelebListBox.SelectedItem) = "*Add New Celeb" Then
                CelebListBox.Items.Remove(CelebListBox.Items(CelebListBox.SelectedIndex))
            Else
                For i = 0 To 250
                    ' The lookup uses the list selection, not the name box. With no selection
                    ' nothing matches, and nothing is deleted.
                    If Not CStr(CelebListBox.SelectedItem) = String.Empty AndAlso AppState.CelebNames(i) = CStr(CelebListBox.SelectedItem) Then
                        ' Cleared fields become Nothing or zero. Because = treats Nothing as equal
                        ' to String.Empty, the slot is then free for SaveCelebInfo and skipped by
                        ' the list rebuild.
                        AppState.CelebNames(i) = Nothing
                        AppState.StampList39(i) = Nothing
                        AppState.TextList180(i) = Nothing
                        AppState.TextList181(i) = Nothing
                        AppState.TextList182(i) = Nothing
                        AppState.IntList342(i) = 0
                        AppState.IntList343(i) = 0
                        AppState.IntList344(i) = 0
                        AppState.IntList345(i) = 0
                        ' All six role columns are cleared, so a reused slot starts with no role
                        ' markers.
                        AppState.TextGrid35(i, 0) = Nothing
                        AppState.TextGrid35(i, 1) = Nothing
                        AppState.TextGrid35(i, 2) = Nothing
                        AppState.TextGrid35(i, 3) = Nothing
                        AppState.TextGrid35(i, 4) = Nothing
                        AppState.TextGrid35(i, 5) = Nothing
                        ' TextList184, IntList346 and FlagList59 are not reset here. SaveCelebInfo
                        ' writes all three in each branch when it reuses the slot.
                        AppState.TextList183(i) = Nothing
                        AppState.IntList341(i) = 0
                        AppState.StampList40(i) = Nothing
                        AppState.LongList205(i) = 0
                        AppState.FlagList58(i) = False
                        AppState.TextList185(i) = Nothing
                        AppState.TextList186(i) = Nothing
                        CelebNameTextBox.Text = String.Empty
                        CelebDatePicker.Text = String.Empty
                        GenderComboBox.SelectedIndex = 0
                        ' Setting the continent index rebuilds CountryComboBox through
                        ' ComboBox_Selected_1, so index 0 exists on the next line.
                        ContinentComboBox.SelectedIndex = 0
                        CountryComboBox.SelectedIndex = 0
                        AbilityUpDown.Text = "0"
                        VisualUpDown.Text = "0"
                        CharismaUpDown.Text = "0"
                        AttitudeUpDown.Text = "0"
                        ContractShowComboBox.SelectedIndex = 0
                        CurrentRoleComboBox.SelectedIndex = 0
                        CurrentLengthUpDown.Text = "0"
                        ContractSalaryUpDown.Text = "0"
                        PreviousJudgeCheckBox.IsChecked = False
                        PreviousHostCheckBox.IsChecked = False
                        ' Index -1 raises ReloadScreenInfo, which empties XFactorCountryComboBox
                        ' before its index is set to -1 as well.
                        XFactorContinentComboBox.SelectedIndex = -1
                        XFactorCountryComboBox.SelectedIndex = -1
                        ' This removes the selected list entry, the one whose slot was cleared.
                        CelebListBox.Items.Remove(CelebListBox.Items(CelebListBox.SelectedIndex))
                        ' Only the first slot with the selected name is cleared. Another slot with
                        ' the same name keeps its data.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Writes "Manage" to CryptoHelper.ConfigText and sets CryptoHelper.IsConfigured. No AppState
    ''' slot is written here, so form edits that were not saved are not stored.
    ''' </summary>
    Private Sub GoBackButton_Click(ByVal e As Object, ByVal w As RoutedEventArgs) Handles GoBackButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        CryptoHelper.ConfigText = "Manage"
        CryptoHelper.IsConfigured = True
    End Sub

    ''' <summary>
    ''' Runs for user choices and also whenever code sets XFactorContinentComboBox.SelectedIndex, so
    ''' XFactorCountryComboBox is rebuilt before callers such as cboCelebrity_Select search it.
    ''' </summary>
    Private Sub ReloadScreenInfo(ByVal e As Object, ByVal w As SelectionChangedEventArgs) Handles XFactorContinentComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            CboXfactorContinentSelection()
        Catch ex As Exception
            CryptoHelper.ShowError("Error:" & ex.Message & vbCrLf & ex.ToString())
        Finally

        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Keeps the two role boxes exclusive. Setting IsChecked to False raises Unchecked rather than
    ''' Checked, so the two handlers do not call each other in a loop.
    ''' </summary>
    Private Sub Role1CheckBox_Checked(ByVal e As Object, ByVal w As RoutedEventArgs) Handles Role1CheckBox.Checked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Role2CheckBox.IsChecked = False
    End Sub

    ''' <summary>
    ''' The mirror of Role1CheckBox_Checked. Checking role 2 unchecks role 1, and the save checks
    ''' still require one of the two boxes to be checked.
    ''' </summary>
    Private Sub Role2CheckBox_Checked(ByVal e As Object, ByVal w As RoutedEventArgs) Handles Role2CheckBox.Checked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Role1CheckBox.IsChecked = False
    End Sub

    ''' <summary>
    ''' The button label names the next mode. "Alphabetically" sorts the list and changes the label
    ''' to "Ignore Lastname", and "Ignore Lastname" restores slot order and the first label. Any
    ''' other label text does nothing.
    ''' </summary>
    Private Sub AlphabeticalButton_Click(sender As Object, e As RoutedEventArgs) Handles AlphabeticalButton.Click
        If AlphaTextBlock.Text = "Alphabetically" Then
            CommitChanges("Alphabetically")
            AlphaTextBlock.Text = "Ignore Lastname"
        ElseIf AlphaTextBlock.Text = "Ignore Lastname" Then
            CommitChanges(String.Empty)
            AlphaTextBlock.Text = "Alphabetically"
        End If

    End Sub

End Class
End Namespace
