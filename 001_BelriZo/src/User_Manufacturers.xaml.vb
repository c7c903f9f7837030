' Lets the user browse manufacturer records, build a new one or destroy one they own, and keeps
' the on-screen costs in step with the selections. All records live in parallel slot arrays on
' RecordStore indexed 0 to 150, and an empty name marks a free slot. Building and destroying
' charge the account at BatchProcessor.AccountCodes(0) through PostTransaction, after a check
' against BalanceTotals(0). The four class fields carry figures from selection handlers to button
' handlers, so a price must be computed by a selection event before the matching button reads it.
' Every handler logs exceptions to the error log instead of letting them reach the user.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Three canvases (view, build, destroy) share one control; the click handlers switch which is
''' visible, and the fields below carry state between events.
''' </summary>
Public NotInheritable Class User_Manufacturers

#Region "Global Variables"
    ''' <summary>
    ''' Output figure for a new build, set from the quality and size combo box indexes. It is shown
    ''' in OutputLabel, and BuildButton_Click stores that label's text as the record's cost.
    ''' </summary>
    Private m_cf As Long = 0
    ''' <summary>
    ''' Price of the build being configured, recomputed from scratch by mcheckprice.
    ''' BuildButton_Click compares it with the balance and charges it.
    ''' </summary>
    Private m_selectCost As Long = 0
    ''' <summary>
    ''' Gates the three DropDownClosed handlers. It is False until BuildFacilityButton_Click sets
    ''' it, so closing a drop-down earlier recomputes nothing.
    ''' </summary>
    Private m_isSelected As Boolean = False
    ''' <summary>
    ''' Destroy price of the last matched selection in OwnedManufacturerListBox. DestroyButton_Click
    ''' uses it for the confirmation text, the balance check and the charge.
    ''' </summary>
    Private m_cstDestroy As Long = 0
#End Region

#Region "Generic Subs"

    ''' <summary>
    ''' Check for manufacturing cost, used for new manufacturing.
    ''' </summary>
    ''' <param name="m_manuQ">
    ''' Manufacturing Quality
    ''' </param>
    ''' <param name="m_manuType">
    ''' Type of Manufacturer
    ''' </param>
    ''' <param name="m_manuSize">
    ''' Size of Manufacturer
    ''' </param>
    Private Sub mcheckprice(ByVal m_manuQ As String, ByVal m_manuType As String,
                            ByVal m_manuSize As String)
        ' Every handler sets both thread cultures to the same named culture first, so
        ' FormatNumber, FormatPlainNumber and CLng format and parse numbers under one culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            ' Reset before adding so repeated calls don't accumulate. A quality, size or type that
            ' matches no case adds nothing, so unmatched input gives a price of 0.
            m_selectCost = 0

            'Manufacturer by quality
            If m_manuQ = StringDecoder.GetString(1203347154) Then
                'Manufacturer by type
                Select Case m_manuType
                    ' Price is a quality part plus a size part, both chosen by type. For example,
                    ' the first quality key with the first type key adds 6,000,000, and the first
                    ' size key with the same type adds 10,000,000, giving 16,000,000.
                    Case StringDecoder.GetString(1203340776)
                        m_selectCost += 6000000
                    Case StringDecoder.GetString(1203340676)
                        m_selectCost += 7000000
                    Case StringDecoder.GetString(1203340685)
                        m_selectCost += 6000000
                    Case StringDecoder.GetString(1203340690)
                        m_selectCost += 5000000
                End Select
            ElseIf m_manuQ = StringDecoder.GetString(1203347177) Then
                'Manufacturer by type
                Select Case m_manuType
                    Case StringDecoder.GetString(1203340776)
                        m_selectCost += 9000000
                    Case StringDecoder.GetString(1203340676)
                        m_selectCost += 10000000
                    Case StringDecoder.GetString(1203340685)
                        m_selectCost += 9000000
                    Case StringDecoder.GetString(1203340690)
                        m_selectCost += 8000000
                End Select
            ElseIf m_manuQ = StringDecoder.GetString(1203347072) Then
                'Manufacturer by type
                Select Case m_manuType
                    Case StringDecoder.GetString(1203340776)
                        m_selectCost += 11000000
                    Case StringDecoder.GetString(1203340676)
                        m_selectCost += 12000000
                    Case StringDecoder.GetString(1203340685)
                        m_selectCost += 11000000
                    Case StringDecoder.GetString(1203340690)
                        m_selectCost += 10000000
                End Select
            End If

            'Manufacturer by size
            If m_manuSize = StringDecoder.GetString(1203347173) Then
                'Manufacturer by type
                Select Case m_manuType
                    ' Size part of the price. For each type it is 4,000,000 more than the quality
                    ' part at the same tier, and the third tier of each adds a further jump.
                    Case StringDecoder.GetString(1203340776)
                        m_selectCost += 10000000
                    Case StringDecoder.GetString(1203340676)
                        m_selectCost += 11000000
                    Case StringDecoder.GetString(1203340685)
                        m_selectCost += 10000000
                    Case StringDecoder.GetString(1203340690)
                        m_selectCost += 9000000
                End Select
            ElseIf m_manuSize = StringDecoder.GetString(1203347196) Then
                'Manufacturer by type
                Select Case m_manuType
                    Case StringDecoder.GetString(1203340776)
                        m_selectCost += 13000000
                    Case StringDecoder.GetString(1203340676)
                        m_selectCost += 14000000
                    Case StringDecoder.GetString(1203340685)
                        m_selectCost += 13000000
                    Case StringDecoder.GetString(1203340690)
                        m_selectCost += 12000000
                End Select
            ElseIf m_manuSize = StringDecoder.GetString(1203350880) Then
                'Manufacturer by type
                Select Case m_manuType
                    Case StringDecoder.GetString(1203340776)
                        m_selectCost += 18000000
                    Case StringDecoder.GetString(1203340676)
                        m_selectCost += 19000000
                    Case StringDecoder.GetString(1203340685)
                        m_selectCost += 18000000
                    Case StringDecoder.GetString(1203340690)
                        m_selectCost += 17000000
                End Select
            End If

            'Send price to form
            CostLabel.Content = ScoreHelpers.FormatNumber(m_selectCost)
        Catch ex As Exception
            ' The exception is only logged. CostLabel then keeps its previous text while
            ' m_selectCost may already be reset or partly summed.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve manufaturers
    ''' </summary>
    Private Sub mrfmanufacturer()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Lists live manufacturers of the first type key only, the same filter as index 0 of
        ' RegionsComboBox. The details list is cleared because no selection remains.
        Dim count As Integer = 0
        Try
            'Prepare
            ManufacturerListBox.Items.Clear()
            RecentListBox.Items.Clear()

            ' Slots 0 to 150 are scanned, so each RecordStore array read here needs at least 151
            ' entries, or the exception is logged and the list stays partly filled.
            For count = 0 To 150
                If Not RecordStore.tManuName(count) = String.Empty And _
                    RecordStore.tManuType(count) = StringDecoder.GetString(1203340776) _
                    And Not RecordStore.tManuDestroyed(count) Then
                    ManufacturerListBox.Items.Add(RecordStore.tManuName(count))
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            count = 0
        End Try
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Fills the detail labels from the first slot whose name equals the selected text. Destroyed
    ''' records are not skipped here, and with duplicate names the lowest slot wins.
    ''' </summary>
    Private Sub ManufacturerListBox_SelectionChanged(ByVal sender As Object, _
        ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
        Handles ManufacturerListBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim count As Integer = 0
        Dim count2 As Integer = 0
        Dim count3 As Integer = 0

        Try
            'Prepare
            DetailNameLabel.Content = String.Empty
            DetailOwnedLabel.Content = String.Empty
            DetailSizeLabel.Content = String.Empty
            DetailOutputLabel.Content = String.Empty
            DetailBasedLabel.Content = String.Empty
            DetailQualityLabel.Content = String.Empty
            RecentListBox.Items.Clear()

            'Populate shows
            For count = 0 To 150
                ' With no selection, CStr of Nothing compares equal to an empty string, but empty
                ' names are excluded, so no slot matches and the labels stay blank.
                If RecordStore.tManuName(count) <> String.Empty And CStr(ManufacturerListBox.SelectedItem) = RecordStore.tManuName(count) Then
                    DetailNameLabel.Content = RecordStore.tManuName(count)
                    DetailOwnedLabel.Content = RecordStore.tManuOwned(count)
                    DetailSizeLabel.Content = RecordStore.tManuSize(count)
                    DetailOutputLabel.Content = ScoreHelpers.FormatPlainNumber(RecordStore.tManuCost(count))
                    DetailBasedLabel.Content = RecordStore.tManuType(count)
                    DetailQualityLabel.Content = RecordStore.tManuQ(count)

                    ' Scans a 2001 by 4 table of unit manufacturer names. A unit is listed when
                    ' any of its four columns names this manufacturer.
                    For count2 = 0 To 2000
                        For count3 = 0 To 3
                            If RecordStore.tUnitManufacturerName(count2, count3) = _
                                RecordStore.tManuName(count) Then
                                RecentListBox.Items.Add(StringDecoder.GetString(1203255410) & _
                                    RecordStore.tUnitManufacturer(count2) & _
                                    StringDecoder.GetString(1203353951) & _
                                    RecordStore.tUnitFactoryName(count2))
                                ' Leaves only the four-column loop, so each unit row is added at
                                ' most once even if several columns match.
                                Exit For
                            End If
                        Next
                    Next

                    ' Stops the slot scan after the first match, so the details come from one
                    ' record only.
                    Exit For
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            count = 0
            count2 = 0
            count3 = 0
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the output figure and the price when the size drop-down closes, but only once the
    ''' build view has been opened.
    ''' </summary>
    Private Sub SizeComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SizeComboBox.DropDownClosed
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            'First check if manufacturing
            If m_isSelected Then
                ' Rebuilt from zero on every call. For example, quality index 1 and size index 2
                ' give 15,000 + 50,000 = 65,000. An index outside 0 to 2, such as -1 with nothing
                ' selected, adds 0.
                m_cf = 0

                'Manufacturing base price

                If QualityComboBox.SelectedIndex = 0 Then
                    m_cf += 5000
                ElseIf QualityComboBox.SelectedIndex = 1 Then
                    m_cf += 15000
                ElseIf QualityComboBox.SelectedIndex = 2 Then
                    m_cf += 25000
                Else
                    m_cf += 0
                End If

                If SizeComboBox.SelectedIndex = 0 Then
                    m_cf += 20000
                ElseIf SizeComboBox.SelectedIndex = 1 Then
                    m_cf += 35000
                ElseIf SizeComboBox.SelectedIndex = 2 Then
                    m_cf += 50000
                Else
                    m_cf += 0
                End If

                ' This text is parsed back with CLng when a build is saved, so it is the value
                ' that becomes the record's cost.
                OutputLabel.Content = ScoreHelpers.FormatPlainNumber(m_cf)

                'Check Manufacturing price
                mcheckprice(CStr(QualityComboBox.SelectionBoxItem),
                            CStr(RegionComboBox.SelectionBoxItem), CStr(SizeComboBox.SelectionBoxItem))
            End If
        Catch ex As Exception
            ' Because the output is updated before mcheckprice runs, a failure here can leave
            ' OutputLabel new and CostLabel stale.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same computation as the size handler. Other handlers call it directly to refresh both labels
    ''' after they change selections in code.
    ''' </summary>
    Private Sub QualityComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles QualityComboBox.DropDownClosed
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            'First check if manufacturing
            If m_isSelected Then
                m_cf = 0

                'Manufacturing base price

                If QualityComboBox.SelectedIndex = 0 Then
                    m_cf += 5000
                ElseIf QualityComboBox.SelectedIndex = 1 Then
                    m_cf += 15000
                ElseIf QualityComboBox.SelectedIndex = 2 Then
                    m_cf += 25000
                Else
                    m_cf += 0
                End If

                If SizeComboBox.SelectedIndex = 0 Then
                    m_cf += 20000
                ElseIf SizeComboBox.SelectedIndex = 1 Then
                    m_cf += 35000
                ElseIf SizeComboBox.SelectedIndex = 2 Then
                    m_cf += 50000
                Else
                    m_cf += 0
                End If

                OutputLabel.Content = ScoreHelpers.FormatPlainNumber(m_cf)

                'Check Manufacturing price
                mcheckprice(CStr(QualityComboBox.SelectionBoxItem),
                            CStr(RegionComboBox.SelectionBoxItem), CStr(SizeComboBox.SelectionBoxItem))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The output figure does not depend on region, so only the price is recomputed and OutputLabel
    ''' keeps its value.
    ''' </summary>
    Private Sub RegionComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegionComboBox.DropDownClosed
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            'First check if manufacturing
            If m_isSelected Then
                mcheckprice(CStr(QualityComboBox.SelectionBoxItem),
                            CStr(RegionComboBox.SelectionBoxItem), CStr(SizeComboBox.SelectionBoxItem))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the manufacturer list for the type chosen by index. The index order 0 to 3 follows
    ''' the same four type keys used in the price tables.
    ''' </summary>
    Private Sub RegionsComboBox_SelectionChanged(ByVal sender As Object, _
        ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles RegionsComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim count As Integer = 0
        Dim m_filter As String = String.Empty

        Try
            'Prepare
            ManufacturerListBox.Items.Clear()
            RecentListBox.Items.Clear()

            'Check index
            Select Case RegionsComboBox.SelectedIndex
                ' Any other index, such as -1, leaves the filter empty, and only slots whose type
                ' is also empty would then match.
                Case 0
                    m_filter = StringDecoder.GetString(1203340776)
                Case 1
                    m_filter = StringDecoder.GetString(1203340676)
                Case 2
                    m_filter = StringDecoder.GetString(1203340685)
                Case 3
                    m_filter = StringDecoder.GetString(1203340690)
            End Select

            'Populate new items
            For count = 0 To 150
                ' Destroyed slots are skipped, so a destroyed manufacturer disappears from this
                ' list but keeps its slot and name.
                If Not RecordStore.tManuName(count) = String.Empty And RecordStore.tManuType(count) = m_filter _
                    And Not RecordStore.tManuDestroyed(count) Then
                    ManufacturerListBox.Items.Add(RecordStore.tManuName(count))
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            count = 0
            m_filter = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sets the first view: the list of live manufacturers of the first type, with the build and
    ''' destroy controls hidden.
    ''' </summary>
    Private Sub User_Manufacturers_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        mrfmanufacturer()

        ' The load handler has no Try block, unlike the others, so an exception here is not logged
        ' by this code.
        ViewCanvas.Visibility = Visibility.Visible

        BuildCanvas.Visibility = Visibility.Hidden
        BuildButton.Visibility = Visibility.Hidden

        ResetButton.Visibility = Visibility.Hidden
        DestroyCanvas.Visibility = Visibility.Hidden

        DestroyManuButton.Visibility = Visibility.Visible
        SizeComboBox.Visibility = Visibility.Hidden

        DestroyButton.Visibility = Visibility.Hidden
        DestroyTitleLabel.Visibility = Visibility.Hidden
        DestroyCostLabel.Visibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Returns to the view canvas and reloads the default type filter, which also clears both list
    ''' boxes and drops any selection.
    ''' </summary>
    Private Sub ViewFacilityButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ViewFacilityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            ViewCanvas.Visibility = Visibility.Visible

            BuildCanvas.Visibility = Visibility.Hidden
            BuildButton.Visibility = Visibility.Hidden

            ResetButton.Visibility = Visibility.Hidden
            DestroyCanvas.Visibility = Visibility.Hidden

            DestroyButton.Visibility = Visibility.Hidden
            DestroyTitleLabel.Visibility = Visibility.Hidden
            DestroyCostLabel.Visibility = Visibility.Hidden

            ' Runs after the visibility changes, so the canvas is already switched even if the
            ' reload fails and is logged.
            mrfmanufacturer()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Opens the build canvas with every combo box on its first item and the price already shown
    ''' for those selections.
    ''' </summary>
    Private Sub BuildFacilityButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles BuildFacilityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            ViewCanvas.Visibility = Visibility.Hidden

            BuildCanvas.Visibility = Visibility.Visible
            BuildButton.Visibility = Visibility.Visible

            ResetButton.Visibility = Visibility.Visible
            DestroyCanvas.Visibility = Visibility.Hidden
            SizeComboBox.Visibility = Visibility.Visible

            DestroyButton.Visibility = Visibility.Hidden
            DestroyTitleLabel.Visibility = Visibility.Hidden
            DestroyCostLabel.Visibility = Visibility.Hidden

            ' These assignments don't raise DropDownClosed, so m_cf, m_selectCost, OutputLabel and
            ' CostLabel are recomputed below once m_isSelected is set. Items(0) needs
            ' each combo box to hold at least one item, or the exception is logged.
            SizeComboBox.SelectedItem = SizeComboBox.Items(0)
            QualityComboBox.SelectedItem = QualityComboBox.Items(0)
            RegionComboBox.SelectedItem = RegionComboBox.Items(0)

            ' Must be set before the direct call below, or that call would skip the recomputation.
            m_isSelected = True
            ' Called directly rather than raised, so it computes m_cf and m_selectCost from the
            ' combo box defaults just assigned.
            QualityComboBox_DropDownClosed(sender, e)
            ManuNameTextBox.Focus()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Saves a new manufacturer into the first free slot once the name, the three selections and
    ''' the balance all pass.
    ''' </summary>
    Private Sub BuildButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles BuildButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim m_invalid As Boolean = False
        Try
            'check invalid
            If Not ManuNameTextBox.Text = String.Empty And Not CStr(SizeComboBox.SelectionBoxItem) = String.Empty Then
                ' Despite its name, True here means the name and size are filled. The next block
                ' keeps it True only if quality and region are filled too.
                m_invalid = True
            Else
                m_invalid = False
            End If

            ' The inner assignment changes nothing, so this block can only turn a True result into
            ' False.
            If Not CStr(QualityComboBox.SelectionBoxItem) = String.Empty And Not CStr(RegionComboBox.SelectionBoxItem) = String.Empty Then
                If m_invalid = True Then
                    m_invalid = True
                End If
            Else
                m_invalid = False
            End If

            'check money 
            If m_selectCost > BatchProcessor.BalanceTotals(0) Then
                ' Too little money shows this message and rejects the build. The Else branch
                ' further down then shows no second message, because the price is above the
                ' balance.
                MsgBox(StringDecoder.GetString(1203255322))
                m_invalid = False
            End If

            'Save new manufacturer
            If m_invalid = True Then
                ' Takes the lowest slot whose name is empty. If all 151 slots are in use, nothing
                ' is saved and no message is shown.
                For count As Integer = 0 To 150
                    If RecordStore.tManuName(count) = String.Empty Then
                        ' OutputLabel must hold text that CLng can parse under the thread culture
                        ' set above. The cost is read before the name is stored.
                        RecordStore.tManuCost(count) = CLng(OutputLabel.Content)
                        RecordStore.tManuName(count) = ManuNameTextBox.Text
                        RecordStore.tManuType(count) = CStr(RegionComboBox.SelectionBoxItem)
                        ' The new record is owned by the current account, which makes it appear
                        ' later in the destroy list for that account.
                        RecordStore.tManuOwned(count) = BatchProcessor.AccountCodes(0)
                        RecordStore.tManuQ(count) = CStr(QualityComboBox.SelectionBoxItem)
                        RecordStore.tManuSize(count) = CStr(SizeComboBox.SelectionBoxItem)

                        'share
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), m_selectCost, String.Empty,
                                      StringDecoder.GetString(1203255354))

                        ' Set only after the transaction is posted, so a failed post leaves the
                        ' slot filled but without this pending value.
                        RecordStore.tmPendingBuild(count) = StringDecoder.GetString(1203255784)

                        'update datagrids and stuff
                        ManuNameTextBox.Text = String.Empty
                        OutputLabel.Content = String.Empty
                        CostLabel.Content = String.Empty
                        ' Resets the form to the first size and the second quality and region
                        ' items, so those two combo boxes need at least two items.
                        SizeComboBox.SelectedItem = SizeComboBox.Items(0)
                        QualityComboBox.SelectedItem = QualityComboBox.Items(1)
                        RegionComboBox.SelectedItem = RegionComboBox.Items(1)
                        ' Recomputes both labels for the reset selections, since the assignments
                        ' above don't raise DropDownClosed.
                        QualityComboBox_DropDownClosed(sender, e)

                        ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333524), BatchProcessor.AccountCodes(0))
                        ItemCatalog2.AddItemScore(RecordStore.tActivityTitle & StringDecoder.GetString(1203339491) & RecordStore.tActivityDetail, StringDecoder.GetString(1203333814))
                        MsgBox(StringDecoder.GetString(1203255795))
                        Exit For
                    End If
                Next
            Else
                ' Reached only when a field is missing. The low-balance case already showed its
                ' message above, so this test keeps the user from getting two messages.
                If m_selectCost <= BatchProcessor.BalanceTotals(0) Then
                    MsgBox(StringDecoder.GetString(1203255625))
                End If
            End If
        Catch ex As Exception
            ' An exception inside the save loop can leave a slot partly written, for example with
            ' the cost set but no name.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            m_invalid = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clears the name and returns every combo box to its first item, matching the state
    ''' BuildFacilityButton_Click sets.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ResetButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try
            ManuNameTextBox.Text = String.Empty
            ' Doesn't raise DropDownClosed, so OutputLabel, CostLabel and m_selectCost are
            ' recomputed below.
            SizeComboBox.SelectedItem = SizeComboBox.Items(0)
            QualityComboBox.SelectedItem = QualityComboBox.Items(0)
            RegionComboBox.SelectedItem = RegionComboBox.Items(0)
            ' This keeps m_selectCost in step with the reset selections before BuildButton_Click
            ' can read it.
            QualityComboBox_DropDownClosed(sender, e)

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Shows the chosen owned manufacturer and prices its destruction. The price depends only on
    ''' type and not on size or quality.
    ''' </summary>
    Private Sub OwnedManufacturerListBox_SelectionChanged(ByVal sender As Object,
            ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles OwnedManufacturerListBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim count As Integer = 0
        Dim m_cst As Long = 0

        Try
            'Remove labels
            DestroyNameLabel.Content = String.Empty
            DestroyOwnedLabel.Content = String.Empty
            DestroySizeLabel.Content = String.Empty
            DestroyOutputLabel.Content = String.Empty
            DestroyRegionLabel.Content = String.Empty
            DestroyQualityLabel.Content = String.Empty
            DestroyCostLabel.Content = String.Empty

            'Show details
            For count = 0 To 150
                ' Unlike the browse list, destroyed records are skipped here, and ownership is not
                ' rechecked because the list holds only owned records.
                If RecordStore.tManuName(count) <> String.Empty And CStr(OwnedManufacturerListBox.SelectedItem) = RecordStore.tManuName(count) And Not RecordStore.tManuDestroyed(count) Then
                    DestroyNameLabel.Content = RecordStore.tManuName(count)
                    DestroyOwnedLabel.Content = RecordStore.tManuOwned(count)
                    DestroySizeLabel.Content = RecordStore.tManuSize(count)
                    DestroyOutputLabel.Content = ScoreHelpers.FormatPlainNumber(RecordStore.tManuCost(count))
                    DestroyRegionLabel.Content = RecordStore.tManuType(count)
                    DestroyQualityLabel.Content = RecordStore.tManuQ(count)

                    'calc cost for destruction
                    m_cst = 0
                    ' A type that matches none of the four cases gives a destroy price of 0.
                    Select Case RecordStore.tManuType(count)
                        Case StringDecoder.GetString(1203340776)
                            m_cst += 7000000
                        Case StringDecoder.GetString(1203340676)
                            m_cst += 9000000
                        Case StringDecoder.GetString(1203340685)
                            m_cst += 7500000
                        Case StringDecoder.GetString(1203340690)
                            m_cst += 7000000
                    End Select
                    ' Set only on a match. With no match, the field keeps its older value, but the
                    ' name label stays empty, so DestroyButton_Click will not act on it.
                    m_cstDestroy = m_cst

                    DestroyCostLabel.Content = ScoreHelpers.FormatNumber(m_cst)

                    Exit For
                End If

            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            count = 0
            m_cst = 0
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the destroy canvas and lists the live manufacturers owned by the current
    ''' account, clearing any earlier details and price.
    ''' </summary>
    Private Sub DestroyManuButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DestroyManuButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim count As Integer = 0
        Try
            ViewCanvas.Visibility = Visibility.Hidden
            BuildCanvas.Visibility = Visibility.Hidden
            BuildButton.Visibility = Visibility.Hidden
            ResetButton.Visibility = Visibility.Hidden
            DestroyCanvas.Visibility = Visibility.Visible
            DestroyButton.Visibility = Visibility.Visible
            DestroyTitleLabel.Visibility = Visibility.Visible
            DestroyCostLabel.Visibility = Visibility.Visible

            ' Clearing the items drops the selection and raises
            ' OwnedManufacturerListBox_SelectionChanged, which blanks the same labels again.
            OwnedManufacturerListBox.Items.Clear()
            DestroyNameLabel.Content = String.Empty
            DestroyOwnedLabel.Content = String.Empty
            DestroySizeLabel.Content = String.Empty
            DestroyOutputLabel.Content = String.Empty
            DestroyRegionLabel.Content = String.Empty
            DestroyQualityLabel.Content = String.Empty
            DestroyCostLabel.Content = String.Empty

            'Populate the items that are owned
            For count = 0 To 150
                ' A slot is listed only if it has a name, has this account as owner and is not
                ' flagged destroyed.
                If Not RecordStore.tManuName(count) = String.Empty And Not RecordStore.tManuOwned(count) = String.Empty And
                    RecordStore.tManuOwned(count) = BatchProcessor.AccountCodes(0) And Not RecordStore.tManuDestroyed(count) Then
                    OwnedManufacturerListBox.Items.Add(RecordStore.tManuName(count))
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            count = 0
        End Try
    End Sub

    ''' <summary>
    ''' Confirms with the user, checks the balance, charges m_cstDestroy and flags the chosen record
    ''' as destroyed. This handler sets no culture, so the amount is formatted under whatever
    ''' culture the thread already has.
    ''' </summary>
    Private Sub DestroyButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DestroyButton.Click
        Dim count As Integer = 0
        Dim m_msg As String = String.Empty
        Dim m_msgbox As MsgBoxResult = 0
        Dim m_msgstyle As MsgBoxStyle = Nothing
        Dim m_msgtitle As String = String.Empty

        m_msgstyle = MsgBoxStyle.OkOnly

        Try
            'Check
            If Not CStr(DestroyNameLabel.Content) = String.Empty And Not CStr(OwnedManufacturerListBox.SelectedItem) = String.Empty Then
                ' With no selection, CStr of Nothing equals an empty string, so the outer test
                ' fails and nothing happens, with no message.
                If CStr(DestroyOwnedLabel.Content) = BatchProcessor.AccountCodes(0) Then
                    'prepare
                    m_msg = StringDecoder.GetString(1203244551) & ScoreHelpers.FormatNumber(m_cstDestroy) & StringDecoder.GetString(1203255563)
                    ' The No button is the default, so pressing Enter declines the destruction.
                    m_msgstyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or
                        MsgBoxStyle.DefaultButton2
                    m_msgtitle = StringDecoder.GetString(1203255610)
                    m_msgbox = MsgBox(m_msg, m_msgstyle, m_msgtitle)

                    'Decide
                    If m_msgbox = MsgBoxResult.Yes Then
                        ' The balance may reach exactly zero. For example, a balance of 7,000,000
                        ' and a price of 7,000,000 passes, while 6,999,999 shows the refusal
                        ' message.
                        If BatchProcessor.BalanceTotals(0) - m_cstDestroy >= 0 Then
                            'Remove money
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203347585), m_cstDestroy, StringDecoder.GetString(1203347585),
                                          StringDecoder.GetString(1203255942))

                            'destroy manufacturer
                            For count = 0 To 150
                                ' The record is only flagged as destroyed, not cleared. Only the
                                ' first live slot with this owner and name is flagged.
                                If Not RecordStore.tManuName(count) = String.Empty And Not RecordStore.tManuDestroyed(count) Then
                                    If RecordStore.tManuOwned(count) = BatchProcessor.AccountCodes(0) And
                                        RecordStore.tManuName(count) = CStr(DestroyNameLabel.Content) Then
                                        ' The flag hides this record from the owned list, the type
                                        ' lists and the destroy details, though the browse details
                                        ' can still find it by name.
                                        RecordStore.tManuDestroyed(count) = True
                                        Exit For
                                    End If
                                End If
                            Next

                            'refresh list
                            DestroyManuButton_Click(sender, e)

                            'End
                            MsgBox(StringDecoder.GetString(1203255985))
                            ' Ends on the view canvas. The destroy list refilled just above is
                            ' hidden again, and the browse list is reloaded without the destroyed
                            ' record.
                            ViewFacilityButton_Click(sender, e)
                        Else
                            MsgBox(StringDecoder.GetString(1203255917))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            count = 0
            m_msg = Nothing
            m_msgtitle = Nothing
            m_msgstyle = Nothing
            m_msgbox = Nothing
        End Try
    End Sub

#End Region
End Class
