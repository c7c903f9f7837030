' Lets the current account, the one in BatchProcessor.AccountCodes(0), view, build and destroy
' distributor facilities held in shared parallel arrays indexed by row: name, owner, size, prices,
' four region flags and a discontinued flag. Three canvases (view, build, destroy) are swapped by
' the navigation buttons, and Loaded opens the view canvas. On the build canvas, every capacity or
' region change reruns CalculateBuildCost into lastBuildCost, and BuildButton charges 15 times
' that figure and fills the first empty row. On the destroy canvas, selecting an owned facility
' prices its demolition into lastDestroyCost, which DestroyButton charges before flagging the row
' discontinued. Discontinued rows are hidden from the lists but keep their data, and the view
' canvas also cross-references a units array to list the units whose location slots name the
' selected facility.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Every facility scan here walks indices 0 to 100 with Do...Loop While, so index 0 is always
''' tested before the bound is checked, and an Exit Do is the only early stop.
''' </summary>
Public NotInheritable Class User_distributors
    ''' <summary>
    ''' Base capacity cost after the region surcharges, as last computed by CalculateBuildCost. The
    ''' balance check and the charge in BuildButton both use 15 times this value, but the Cost_Total
    ''' row field stores it unmultiplied.
    ''' </summary>
    Private lastBuildCost As Long = 0 'LAST CALCULATED BUILD COST
    ''' <summary>
    ''' Set only when a FacilityListBox selection matches a row, and reset to 0 on Loaded.
    ''' DestroyButton charges exactly this value, so it has to come from a selection made on the
    ''' destroy canvas.
    ''' </summary>
    Private lastDestroyCost As Long 'LAST SELECTED DESTROY COSTS

    ''' <summary>
    ''' Fills DistributorsListBox with the names of rows that are not discontinued and have a
    ''' non-empty name. An empty region shows every such row. The four uppercase region strings each
    ''' filter on one column of the locations array, and any other text leaves the list empty after
    ''' clearing.
    ''' </summary>
    Private Sub ShowDistributors(ByVal region As String)
        ' Pins this thread to en-US so numbers converted to text in this method follow the same
        ' conventions on every machine. The other handlers repeat this.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim i As Integer = 0
        Try
            '--CLEAR INFO FIRST
            FacilityNameLabel.Content = String.Empty
            FacilityOwnedLabel.Content = String.Empty
            FacilitySizeLabel.Content = String.Empty
            FacilityCostSingleLabel.Content = String.Empty
            FacilityCostAlbumLabel.Content = String.Empty
            FacilityNaLabel.Content = String.Empty
            FacilityUkLabel.Content = String.Empty
            FacilityEuropeLabel.Content = String.Empty
            FacilityAsiaLabel.Content = String.Empty
            ' Both lists and all the detail labels are emptied before refilling, so no details
            ' from an earlier selection stay on screen under a new filter.
            RecentFacilitiesListBox.Items.Clear()
            DistributorsListBox.Items.Clear()
            '--ADD FACILITIES TO LIST
            If region = String.Empty Then
                '--show ALL FACILITIES
                i = 0
                Do
                    ' VB's And evaluates both operands, and VB string comparison treats Nothing as
                    ' equal to String.Empty, so unset slots are skipped here in the same way as
                    ' blank ones.
                    If User_Distributors_Arr_name(i) <> String.Empty And User_Distributors_Arr_discontinued(i) = False Then
                        DistributorsListBox.Items.Add(User_Distributors_Arr_name(i))
                    End If
                    i = i + 1
                Loop While i <= 100
                Exit Sub
            End If
            If region = "NORTH AMERICA" Then
                '--show NORTH AMERICA FACILITIES
                i = 0
                Do
                    ' Column 0 is North America, 1 the United Kingdom, 2 Europe and 3 Asia, the
                    ' same mapping BuildButton uses when it writes the check-box states.
                    If User_Distributors_Arr_name(i) <> String.Empty And User_Distributors_Arr_locations(i, 0) = True And User_Distributors_Arr_discontinued(i) = False Then
                        DistributorsListBox.Items.Add(User_Distributors_Arr_name(i))
                    End If
                    i = i + 1
                Loop While i <= 100
                Exit Sub
            End If
            If region = "UNITED KINGDOM" Then
                '--show UNITED KINGDOM FACILITIES
                i = 0
                Do
                    If User_Distributors_Arr_name(i) <> String.Empty And User_Distributors_Arr_locations(i, 1) = True And User_Distributors_Arr_discontinued(i) = False Then
                        DistributorsListBox.Items.Add(User_Distributors_Arr_name(i))
                    End If
                    i = i + 1
                Loop While i <= 100
                Exit Sub
            End If
            If region = "EUROPE" Then
                '--show EUROPE FACILITIES
                i = 0
                Do
                    If User_Distributors_Arr_name(i) <> String.Empty And User_Distributors_Arr_locations(i, 2) = True And User_Distributors_Arr_discontinued(i) = False Then
                        DistributorsListBox.Items.Add(User_Distributors_Arr_name(i))
                    End If
                    i = i + 1
                Loop While i <= 100
                Exit Sub
            End If
            If region = "ASIA" Then
                '--show ASIA FACILITIES
                i = 0
                Do
                    If User_Distributors_Arr_name(i) <> String.Empty And User_Distributors_Arr_locations(i, 3) = True And User_Distributors_Arr_discontinued(i) = False Then
                        DistributorsListBox.Items.Add(User_Distributors_Arr_name(i))
                    End If
                    i = i + 1
                Loop While i <= 100
                Exit Sub
            End If
        Catch ex As Exception
            ' Failures are only logged, so the list can be left partly filled with no message to
            ' the user.
            ScoreHelpers.WriteErrorLog("Fleet_Manager.User_Distributors-.vb - " & ex.Message & " - " & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
    ''' <summary>
    ''' Starts from a fixed base per capacity index and raises it by each ticked region in turn. For
    ''' example, small with North America only gives 350000 + 210000 = 560000, shown as 560000 GBP,
    ''' and the build charge shown is 15 × 560000 = 8,400,000.
    ''' </summary>
    Private Sub CalculateBuildCost()
        '-------------------------------------------------
        '--CACLULATES THE BUILD COSTS FOR A NEW FACILITY
        '-------------------------------------------------
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        '------------------
        '--VARIABLES
        Dim lCost As Long = 0
        '------------------
        Try
            '--GET THE BASE COST OF THE FACILITY
            Select Case CapacityComboBox.SelectedIndex
                ' With no capacity chosen, lCost stays 0, every surcharge then adds 0, and
                ' lastBuildCost becomes 0.
                Case -1
                    '--NOTHING SELECTED
                Case 0 '*small*
                    lCost = 350000
                Case 1 '*medium*
                    lCost = 550000
                Case 2 '*large*
                    lCost = 850000
                Case 3 '*very large*
                    lCost = 1200000
                Case 4 '*enormous*
                    lCost = 2500000
                Case 5 '*immense*
                    lCost = 3000000
            End Select
            '--ADD FOR LOTS OF LOCATIONS
            If NaCheckBox.IsChecked = True Then lCost = lCost + (lCost * 60) / 100
            ' The surcharges compound, because each percentage applies to the cost already raised
            ' by the lines before it. Small with North America and the UK gives 350000 → 560000 →
            ' 560000 + 448000 = 1,008000, that is 1,008,000. Because the steps multiply, their
            ' order does not change the total, apart from the rounding when the division result is
            ' assigned back to a Long.
            If UkCheckBox.IsChecked = True Then lCost = lCost + (lCost * 80) / 100
            If EuropeCheckBox.IsChecked = True Then lCost = lCost + (lCost * 50) / 100
            If AsiaCheckBox.IsChecked = True Then lCost = lCost + (lCost * 30) / 100
            ' Stored before the labels are set, so BuildButton reads the same figure the form
            ' shows.
            lastBuildCost = lCost
            ' CostsLabel shows the unmultiplied cost, while BuildCostLabel shows the 15× amount
            ' that BuildButton checks and charges.
            CostsLabel.Content = lCost & " GBP"
            BuildCostLabel.Content = ScoreHelpers.FormatNumber(lastBuildCost * 15)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Fleet_Manager.User_Distributors-.vb - " & ex.Message & " - " & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' This handler and the eight check-box handlers below only rerun CalculateBuildCost, which
    ''' keeps lastBuildCost in step with whatever the build form currently shows.
    ''' </summary>
    Private Sub CapacityComboBox_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles CapacityComboBox.SelectionChanged
        '--CALCULATE COSTS WHEN OF RECONDITION SIZE IS CHANGED
        CalculateBuildCost()
    End Sub
    Private Sub NaCheckBox_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles NaCheckBox.Checked
        '--CALCULATE COSTS WHEN OF NA Is CHECKED
        CalculateBuildCost()
    End Sub
    Private Sub NaCheckBox_Unchecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles NaCheckBox.Unchecked
        '--CALCULATE COSTS WHEN OF NA Is UNCHECKED
        CalculateBuildCost()
    End Sub
    Private Sub UkCheckBox_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles UkCheckBox.Checked
        '--CALCULATE COSTS WHEN OF UK Is CHECKED
        CalculateBuildCost()
    End Sub
    Private Sub UkCheckBox_Unchecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles UkCheckBox.Unchecked
        '--CALCULATE COSTS WHEN OF UK Is UNCHECKED
        CalculateBuildCost()
    End Sub
    Private Sub EuropeCheckBox_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles EuropeCheckBox.Checked
        '--CALCULATE COSTS WHEN OF EUROPE IS CHECKED
        CalculateBuildCost()
    End Sub
    Private Sub EuropeCheckBox_Unchecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles EuropeCheckBox.Unchecked
        '--CALCULATE COSTS WHEN OF EUROPE IS UNCHECKED
        CalculateBuildCost()
    End Sub
    Private Sub AsiaCheckBox_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles AsiaCheckBox.Checked
        '--CALCULATE COSTS WHEN OF ASIA IS CHECKED
        CalculateBuildCost()
    End Sub
    Private Sub AsiaCheckBox_Unchecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles AsiaCheckBox.Unchecked
        '--CALCULATE COSTS WHEN OF ASIA IS UNCHECKED
        CalculateBuildCost()
    End Sub
    ''' <summary>
    ''' An account may hold only one active facility. The scan stops at the first non-discontinued
    ''' row whose owner equals AccountCodes(0), and a discontinued row never blocks a new build.
    ''' </summary>
    Private Sub BuildFacilityButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles BuildFacilityButton.Click
        '--SHOWS UI TO BUILD NEW LOCATION.
        '-------------------------------------------------
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        '------------------
        '--VARIABLES
        Dim a As Boolean = True
        Dim i As Integer = 0
        '------------------
        Try
            '--CHECK IF USER ALREADY OWNS A FACILITY
            i = 0
            Do
                If User_Distributors_Arr_name(i) <> String.Empty And User_Distributors_Arr_discontinued(i) = False Then
                    ' Rows with an empty owner are skipped before the owner comparison.
                    If User_Distributors_Arr_owner(i) <> String.Empty Then
                        If User_Distributors_Arr_owner(i) = BatchProcessor.AccountCodes(0) Then
                            '--FOUND FACILITY OWNED BY USER
                            a = False
                            Exit Do
                        End If
                    End If
                End If
                i = i + 1
            Loop While i <= 100
            If a = True Then
                '--ENABLED TO BUILD NEW FACILITY
                '--RESET FORM
                CapacityComboBox.SelectedIndex = 0
                SingleCostUpDown.Text = String.Empty
                AlbumCostUpDown.Text = String.Empty
                NaCheckBox.IsChecked = True
                CalculateBuildCost()
                '--SET FOCUS
                DistributorNameTextBox.Focus()
                '--UPDATE CANVAS VISIBILITY
                ViewCanvas.Visibility = Windows.Visibility.Hidden
                BuildCanvas.Visibility = Windows.Visibility.Visible
                DestroyCanvas.Visibility = Windows.Visibility.Hidden
            Else
                '--DISABLED FROM BUILDING NEW FACILITY
                MsgBox("Not Able To Build New Distributor Facility (You Already Have One Of These)")
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Fleet_Manager.User_Distributors-.vb - " & ex.Message & " - " & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in this order: name filled, capacity chosen, balance covers 15 times lastBuildCost,
    ''' at least one region, name not in use, both price fields filled. Each failure shows its own message
    ''' and stores or charges nothing.
    ''' </summary>
    Private Sub BuildButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles BuildButton.Click
        '--BUILDS A NEW FACILITY
        '-------------------------------------------------
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        '------------------
        '--VARIABLES
        Dim a As Boolean = True
        Dim i As Integer = 0
        '------------------
        Try
            If DistributorNameTextBox.Text = String.Empty Then
                MsgBox("Name Required")
                Exit Sub
            End If

            '--MAKE SURE NAME IS NOT DUPLICATE
            i = 0
            ' The duplicate test ignores case through ToUpper and also counts discontinued rows,
            ' so a destroyed facility's name stays taken. ToUpper is reached only for non-empty
            ' names because of the nested If.
            Do
                If User_Distributors_Arr_name(i) <> String.Empty Then
                    If User_Distributors_Arr_name(i).ToUpper = DistributorNameTextBox.Text.ToUpper And DistributorNameTextBox.Text <> String.Empty Then
                        '--SAME NAME FOUND
                        a = False
                        Exit Do
                    End If
                End If
                i = i + 1
            Loop While i <= 100
            '--BUILD NEW FACILITY
            If CapacityComboBox.SelectedIndex <> -1 Then
                ' The balance must cover 15 times lastBuildCost. With a cost of 560000, a balance
                ' of 8,400,000 passes and 8,399,999 fails.
                If BatchProcessor.BalanceTotals(0) >= lastBuildCost * 15 Then
                    '--make sure at least one location is selected
                    If NaCheckBox.IsChecked = True Or UkCheckBox.IsChecked = True Or EuropeCheckBox.IsChecked = True Or AsiaCheckBox.IsChecked = True Then
                        If a = True Then '-no name conflicys
                            ' Both price fields only need non-empty text, and the text is stored
                            ' as entered.
                            If SingleCostUpDown.Text <> String.Empty And AlbumCostUpDown.Text <> String.Empty Then '-make sure recondition sizes are filled in 
                                i = 0
                                ' A free row is the first one whose name is empty or Nothing.
                                ' Destroyed rows keep their name, so this loop does not reuse
                                ' them. If rows 0 to 100 are all taken, the loop ends with nothing
                                ' written, nothing charged and no message.
                                Do
                                    If User_Distributors_Arr_name(i) = String.Empty Then
                                        '--ADD DATA TO NEW ARRAY ROW
                                        '-
                                        User_Distributors_Arr_name(i) = DistributorNameTextBox.Text
                                        ' This owner value is what BuildFacilityButton, the
                                        ' destroy list and DestroyButton later compare with
                                        ' AccountCodes(0).
                                        User_Distributors_Arr_owner(i) = BatchProcessor.AccountCodes(0)
                                        '-
                                        Select Case CapacityComboBox.SelectedIndex
                                            ' Size follows the same capacity index as the base
                                            ' cost in CalculateBuildCost. For example, index 0 is
                                            ' size 10000 at a 350000 base, and index 5 is size
                                            ' 1000000 at a 3000000 base.
                                            Case -1
                                                '--NOTHING SELECTED
                                            Case 0 '*small*
                                                User_Distributors_Arr_Size(i) = 10000
                                            Case 1 '*medium*
                                                User_Distributors_Arr_Size(i) = 25000
                                            Case 2 '*large*
                                                User_Distributors_Arr_Size(i) = 100000
                                            Case 3 '*very large*
                                                User_Distributors_Arr_Size(i) = 250000
                                            Case 4 '*enormous*
                                                User_Distributors_Arr_Size(i) = 500000
                                            Case 5 '*immense*
                                                User_Distributors_Arr_Size(i) = 1000000
                                        End Select
                                        '-
                                        CalculateBuildCost() '-makes sure build cost has value
                                        ' Recomputed just above from the current form, so the
                                        ' stored total and the charge below match the selections
                                        ' written into this row. The stored total is the
                                        ' unmultiplied cost.
                                        User_Distributors_Arr_Cost_Total(i) = lastBuildCost
                                        '-
                                        User_Distributors_Arr_Cost_Single(i) = SingleCostUpDown.Text
                                        User_Distributors_Arr_Cost_Album(i) = AlbumCostUpDown.Text
                                        '-
                                        If NaCheckBox.IsChecked = True Then
                                            ' Each flag is written in both branches, so the row
                                            ' ends up with exactly the current check-box states
                                            ' whatever the slot held before.
                                            User_Distributors_Arr_locations(i, 0) = True
                                        Else
                                            User_Distributors_Arr_locations(i, 0) = False
                                        End If
                                        If UkCheckBox.IsChecked = True Then
                                            User_Distributors_Arr_locations(i, 1) = True
                                        Else
                                            User_Distributors_Arr_locations(i, 1) = False
                                        End If
                                        If EuropeCheckBox.IsChecked = True Then
                                            User_Distributors_Arr_locations(i, 2) = True
                                        Else
                                            User_Distributors_Arr_locations(i, 2) = False
                                        End If
                                        If AsiaCheckBox.IsChecked = True Then
                                            User_Distributors_Arr_locations(i, 3) = True
                                        Else
                                            User_Distributors_Arr_locations(i, 3) = False
                                        End If
                                        '-
                                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), "-", lastBuildCost * 15, "-", "User_Distributors.vb")
                                        ItemCatalog2.ShowItemNotice("User_Distributors.vb", BatchProcessor.AccountCodes(0))
                                        ItemCatalog2.AddItemScore(EntryPrefix & " - " & EntrySuffix, "NEW DISTRIBUTOR FACILITY")
                                        MsgBox("New Distributor Facility Built")
                                        Exit Do
                                    End If
                                    i = i + 1
                                Loop While i <= 100
                            Else
                                MsgBox("Recondition Sizes Required")
                            End If
                        Else
                            MsgBox("Name is already In-use")
                        End If
                    Else
                        MsgBox("No Locations Selected")
                    End If
                Else
                    MsgBox("Insufficient Funds")
                End If
            Else
                MsgBox("No Region Selected")
            End If
        Catch ex As Exception
            ' An exception here is only logged, and a row may already be partly written when it
            ' happens.
            ScoreHelpers.WriteErrorLog("Fleet_Manager.User_Distributors-.vb - " & ex.Message & " - " & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
    ''' <summary>
    ''' Unlike BuildFacilityButton, this clears the UK, Europe and Asia boxes too.
    ''' CalculateBuildCost is called directly because the property sets fire their events only when
    ''' a value changes.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ResetButton.Click
        '--RESET BUILD OPTIONS
        '-------------------------------------------------
        CapacityComboBox.SelectedIndex = 0
        SingleCostUpDown.Text = String.Empty
        AlbumCostUpDown.Text = String.Empty
        NaCheckBox.IsChecked = True
        UkCheckBox.IsChecked = False
        EuropeCheckBox.IsChecked = False
        AsiaCheckBox.IsChecked = False
        CalculateBuildCost()
    End Sub
    ''' <summary>
    ''' Always lists every active facility, whatever RegionComboBox currently shows, because the
    ''' combo box selection is not changed here.
    ''' </summary>
    Private Sub ViewFacilityButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ViewFacilityButton.Click
        '--SHOWS UI FOR VIEWING DISTRIBUTOR FACILITIES
        '-LOADS FACLITIES INTO NEEDED LIST
        ShowDistributors(String.Empty)
        '--UPDATE CANVAS VISIBILITY
        ViewCanvas.Visibility = Windows.Visibility.Visible
        BuildCanvas.Visibility = Windows.Visibility.Hidden
        DestroyCanvas.Visibility = Windows.Visibility.Hidden
    End Sub
    ''' <summary>
    ''' Shows the first row whose name matches the selected text exactly. BuildButton rejects
    ''' case-insensitive duplicates, so only one match is expected.
    ''' </summary>
    Private Sub DistributorsListBox_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles DistributorsListBox.SelectionChanged
        '--SHOWS INFORMATION FOR SELECTED DISTRIBUTOR FACILITY
        '-------------------------------------------------
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        '------------------
        '--VARIABLES
        Dim i As Integer = 0
        Dim xB As Integer = 0
        '------------------
        Try
            '--CLEAR ITEM LABELS FIRST
            FacilityNameLabel.Content = String.Empty
            FacilityOwnedLabel.Content = String.Empty
            FacilitySizeLabel.Content = String.Empty
            FacilityCostSingleLabel.Content = String.Empty
            FacilityCostAlbumLabel.Content = String.Empty
            FacilityNaLabel.Content = String.Empty
            FacilityUkLabel.Content = String.Empty
            FacilityEuropeLabel.Content = String.Empty
            FacilityAsiaLabel.Content = String.Empty
            RecentFacilitiesListBox.Items.Clear()
            ' With no selection, for example after the list has been emptied, the method leaves
            ' every label cleared and stops here.
            If DistributorsListBox.SelectedItem Is Nothing Then Exit Sub
            '-----------------------------------------
            '--SHOW RELEVANT LABELS WITH DATA------
            '-----------------------------------------
            '--GET DATA FROM ARRAY ITEM
            i = 0
            Do
                If User_Distributors_Arr_name(i) = CStr(DistributorsListBox.SelectedItem) Then
                    FacilityNameLabel.Content = User_Distributors_Arr_name(i)
                    FacilityOwnedLabel.Content = User_Distributors_Arr_owner(i)
                    ' Size is shown formatted with a " GBP" suffix, and both prices are shown as
                    ' their stored text after the cURRENCY prefix.
                    FacilitySizeLabel.Content = ScoreHelpers.FormatPlainNumber(User_Distributors_Arr_Size(i)) & " GBP"
                    FacilityCostSingleLabel.Content = cURRENCY & User_Distributors_Arr_Cost_Single(i)
                    FacilityCostAlbumLabel.Content = cURRENCY & User_Distributors_Arr_Cost_Album(i)
                    '--AMERICA
                    If User_Distributors_Arr_locations(i, 0) = True Then
                        FacilityNaLabel.Content = "YES"
                    Else
                        FacilityNaLabel.Content = "NO"
                    End If
                    '--UK
                    If User_Distributors_Arr_locations(i, 1) = True Then
                        FacilityUkLabel.Content = "YES"
                    Else
                        FacilityUkLabel.Content = "NO"
                    End If
                    '--EUROPE
                    If User_Distributors_Arr_locations(i, 2) = True Then
                        FacilityEuropeLabel.Content = "YES"
                    Else
                        FacilityEuropeLabel.Content = "NO"
                    End If
                    '--ASIA
                    If User_Distributors_Arr_locations(i, 3) = True Then
                        FacilityAsiaLabel.Content = "YES"
                    Else
                        FacilityAsiaLabel.Content = "NO"
                    End If
                    Exit Do
                End If
                i = i + 1
            Loop While i <= 100
            '---UPDATE LOCATION USE LIST BOX WITH INFO
            i = 0
            ' Scans unit rows 0 to 2000 and each unit's location slots 0 to 3 against the name now
            ' in FacilityNameLabel. The inner Exit Do lists a unit once even when several of its
            ' slots name this facility.
            Do
                If User_Units_Arr_name(i) <> String.Empty Then
                    xB = 0
                    Do
                        If User_Units_Arr_location(i, xB) = CStr(FacilityNameLabel.Content) Then
                            RecentFacilitiesListBox.Items.Add(User_Units_Arr_name(i) & " - " & User_Units_Arr_make(i))
                            Exit Do
                        End If
                        xB = xB + 1
                    Loop While xB <= 3
                End If
                i = i + 1
            Loop While i <= 2000
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Fleet_Manager.User_Distributors-.vb - " & ex.Message & " - " & ex.ToString)
        Finally
            i = 0
            xB = 0
        End Try
    End Sub
    ''' <summary>
    ''' Handles both kinds of combo item: a ComboBoxItem passes its Content, and any other item
    ''' passes itself. With no selection, CStr yields Nothing, which VB compares as equal to
    ''' String.Empty, so every facility is listed.
    ''' </summary>
    Private Sub RegionComboBox_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles RegionComboBox.SelectionChanged
        '----CALLS SHOW DISTRIBUTORS FUNCTION
        '-----------------------------------------------------
        Dim selectedRegion As ComboBoxItem = TryCast(RegionComboBox.SelectedItem, ComboBoxItem)
        If selectedRegion IsNot Nothing Then
            ShowDistributors(CStr(selectedRegion.Content))
        Else
            ShowDistributors(CStr(RegionComboBox.SelectedItem))
        End If
    End Sub
    ''' <summary>
    ''' Opens on the view canvas with every facility listed. The destroy price is reset so no
    ''' earlier value is waiting when the destroy canvas is first used.
    ''' </summary>
    Private Sub User_distributors_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles MyBase.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        '--CALL DEFAULT VIEW
        ViewFacilityButton_Click(sender, e)
        '--RESET VARIABLES
        lastDestroyCost = 0
    End Sub
    ''' <summary>
    ''' The demolition price is a flat amount per region, whatever the facility's size: North
    ''' America 3,000,000, UK 4,000,000, Europe 3,000,000 and Asia 2,500,000. North America with
    ''' Asia comes to 5,500,000, and all four to 12,500,000. If the selection matches no row, the
    ''' labels stay empty and lastDestroyCost keeps its earlier value.
    ''' </summary>
    Private Sub FacilityListBox_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles FacilityListBox.SelectionChanged
        '--SHOWS INFORMATION FOR SELECTED DISTRIBUTOR FACILITY TO DESTROY
        '-------------------------------------------------
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        '------------------
        '--VARIABLES
        Dim i As Integer = 0
        Dim dcosts As Long = 0
        '-------------------------
        Try
            '--CLEAR LABELS
            DestroyNameLabel.Content = String.Empty
            DestroyNaLabel.Content = String.Empty
            DestroyCapacityLabel.Content = String.Empty
            DestroyOwnedLabel.Content = String.Empty
            DestroyUkLabel.Content = String.Empty
            DestroyEuropeLabel.Content = String.Empty
            DestroyAsiaLabel.Content = String.Empty
            DestroyCostSingleLabel.Content = String.Empty
            DestroyCostAlbumLabel.Content = String.Empty
            DestroyCostsLabel.Content = String.Empty
            '--GET DATA
            i = 0
            Do
                ' No owner test is made here, because DestroyFacilityButton fills FacilityListBox
                ' only with the current account's active rows.
                If User_Distributors_Arr_name(i) = CStr(FacilityListBox.SelectedItem) Then
                    DestroyNameLabel.Content = User_Distributors_Arr_name(i)
                    DestroyOwnedLabel.Content = User_Distributors_Arr_owner(i)
                    DestroyCapacityLabel.Content = ScoreHelpers.FormatPlainNumber(User_Distributors_Arr_Size(i)) & " GBP"
                    DestroyCostSingleLabel.Content = cURRENCY & User_Distributors_Arr_Cost_Single(i)
                    DestroyCostAlbumLabel.Content = cURRENCY & User_Distributors_Arr_Cost_Album(i)
                    '--ADD LOCATIONS
                    dcosts = 0
                    If User_Distributors_Arr_locations(i, 0) = True Then
                        DestroyNaLabel.Content = "YES"
                        dcosts = dcosts + 3000000 '250000 * 12 MONTHS
                    Else
                        DestroyNaLabel.Content = "NO"
                    End If
                    If User_Distributors_Arr_locations(i, 1) = True Then
                        DestroyUkLabel.Content = "YES"
                        dcosts = dcosts + 4000000 '333333
                    Else
                        DestroyUkLabel.Content = "NO"
                    End If
                    If User_Distributors_Arr_locations(i, 2) = True Then
                        DestroyEuropeLabel.Content = "YES"
                        dcosts = dcosts + 3000000 '250000 * 12 MONTHS
                    Else
                        DestroyEuropeLabel.Content = "NO"
                    End If
                    If User_Distributors_Arr_locations(i, 3) = True Then
                        DestroyAsiaLabel.Content = "YES"
                        dcosts = dcosts + 2500000 '208333 * 12 MONTHS
                    Else
                        DestroyAsiaLabel.Content = "NO"
                    End If
                    lastDestroyCost = dcosts
                    DestroyCostsLabel.Content = ScoreHelpers.FormatNumber(lastDestroyCost)
                    Exit Do
                End If
                i = i + 1
            Loop While i <= 100
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Fleet_Manager.User_Distributors-.vb - " & ex.Message & " - " & ex.ToString)
        Finally
            i = 0
            dcosts = 0
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds FacilityListBox from the rows that are not discontinued and are owned by
    ''' AccountCodes(0), clears the detail labels, and shows only the destroy canvas.
    ''' </summary>
    Private Sub DestroyFacilityButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DestroyFacilityButton.Click
        '--UI FOR DESTROYING DISTRIBUTORS IN UI
        '-------------------------------------------------
        '------------------
        '--VARIABLES
        Dim i As Integer = 0
        '--------------
        Try
            '--CLEAR UI FORM
            DestroyNameLabel.Content = String.Empty
            DestroyNaLabel.Content = String.Empty
            DestroyCapacityLabel.Content = String.Empty
            DestroyOwnedLabel.Content = String.Empty
            DestroyUkLabel.Content = String.Empty
            DestroyEuropeLabel.Content = String.Empty
            DestroyAsiaLabel.Content = String.Empty
            DestroyCostSingleLabel.Content = String.Empty
            DestroyCostAlbumLabel.Content = String.Empty
            '--GET DATA FOR LIST BOX
            FacilityListBox.Items.Clear()
            i = 0
            Do
                If User_Distributors_Arr_name(i) <> String.Empty And User_Distributors_Arr_discontinued(i) = False Then
                    If User_Distributors_Arr_owner(i) = BatchProcessor.AccountCodes(0) Then
                        FacilityListBox.Items.Add(User_Distributors_Arr_name(i))
                    End If
                End If
                i = i + 1
            Loop While i <= 100
            '--UPDATE CANVAS VISIBILITY
            ViewCanvas.Visibility = Windows.Visibility.Hidden
            BuildCanvas.Visibility = Windows.Visibility.Hidden
            DestroyCanvas.Visibility = Windows.Visibility.Visible
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Fleet_Manager.User_Distributors-.vb - " & ex.Message & " - " & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
    ''' <summary>
    ''' Destroys only after all of these pass: a name shown, a list selection, ownership by the
    ''' current account, a Yes answer and enough balance. Any other path changes nothing and, apart
    ''' from the funds case, shows no message.
    ''' </summary>
    Private Sub DestroyButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DestroyButton.Click
        '--MAKES THE DISTRIBUTOR DISAPEAR
        '-------------------------------------------------
        '------------------
        '--VARIABLES
        Dim i As Integer
        Dim msg As String = String.Empty
        Dim style As MsgBoxStyle
        Dim menutitel As String = String.Empty
        Dim response As MsgBoxResult
        '-------------------------------------------
        style = MsgBoxStyle.OkOnly
        response = Nothing
        i = 0
        '---------------------------------------------------------
        Try
            '--MAKE SURE ITEM IN LIST BOX IS VALID
            If CStr(DestroyNameLabel.Content) <> String.Empty And CStr(FacilityListBox.SelectedItem) <> String.Empty Then
                ' The owner is read from the label filled on selection, not from the array.
                If CStr(DestroyOwnedLabel.Content) = BatchProcessor.AccountCodes(0) Then
                    '--VALID FACILITY SELECTED
                    msg = "Destroy Facility?" & ScoreHelpers.FormatNumber(lastDestroyCost) & " Will Be Deducted!"
                    ' DefaultButton2 makes No the default, so pressing Enter declines.
                    style = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
                    menutitel = "Time To Clean House"
                    response = MsgBox(msg, style, menutitel)
                    If response = MsgBoxResult.Yes Then
                        ' The balance may reach exactly zero. A balance of 3,000,000 against a
                        ' cost of 3,000,000 passes, and 2,999,999 does not.
                        If BatchProcessor.BalanceTotals(0) - lastDestroyCost >= 0 Then
                            ' The charge is posted before the row is flagged. The row is only
                            ' marked discontinued, so it keeps its name, owner and data and drops
                            ' out of every list here.
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), "-", lastDestroyCost, "-", "User_Distributors.vb")
                            '--FLAG FOR DESTROY
                            i = 0
                            Do
                                If User_Distributors_Arr_name(i) <> String.Empty Then
                                    ' The match needs both the current owner and an exact,
                                    ' case-sensitive name equal to the label.
                                    If User_Distributors_Arr_owner(i) = BatchProcessor.AccountCodes(0) And User_Distributors_Arr_name(i) = CStr(DestroyNameLabel.Content) Then
                                        User_Distributors_Arr_discontinued(i) = True
                                        Exit Do
                                    End If
                                End If
                                i = i + 1
                            Loop While i <= 100
                            '--UPDATE UI
                            DestroyFacilityButton_Click(sender, e) '--REFRESH DESTROY LIST
                            MsgBox("Distributor Facility Destroyed")
                            ViewFacilityButton_Click(sender, e) '--RE-SHOW DEFAULT VIEW
                        Else
                            MsgBox("Insufficient Funds")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Logged only. If the failure happens after the charge is posted, the row may still be
            ' unflagged.
            ScoreHelpers.WriteErrorLog("Fleet_Manager.User_Distributors-.vb - " & ex.Message & " - " & ex.ToString)
        Finally
            '--CLEAR VARIABLES
            i = 0
            msg = Nothing
            menutitel = Nothing
            style = MsgBoxStyle.OkOnly
            response = Nothing
        End Try
    End Sub
End Class
