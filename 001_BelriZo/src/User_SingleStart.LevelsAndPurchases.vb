' Handles the button, check box and list events of a WPF user control: it rebuilds a unit list,
' moves amounts between shared totals and switches which canvas is visible. Amounts live in shared
' members (BaseAmount, SecondaryAmount, Increment, PaidAmount). The IsLocked flag set by
' SubmitScore later decides which selection canvas the ApplyLevelVisibility handlers show. A
' studio purchase depends on call order: ShowSelectedDetails fills GetLabelSlot44,
' CheckItemAvailability reads it to set Increment and CurrentDescription, and PurchaseItem adds
' Increment to BaseAmount and shows the summary canvas. Every handler first sets the thread
' culture from a resource string, and logs any exception through ErrorLogger instead of letting it
' propagate.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleStart
    Inherits UserControl

#Region "Variables"

#Region "Long"
    ''' <summary>
    ''' Only ResetSession reads this here. A positive value is subtracted back from BaseAmount and
    ''' then zeroed along with PrimaryAmount and SecondaryAmount. Zero or less leaves every amount
    ''' untouched.
    ''' </summary>
    Private PaidAmount As Long
#End Region

#Region "String"
#End Region

#Region "Boolean"
    ''' <summary>
    ''' Set by SubmitScore and read by both ApplyLevelVisibility handlers. True shows
    ''' PickProducerCanvas after PopulateCheckedItems; False, the default, shows SelectionCanvas.
    ''' </summary>
    Private IsLocked As Boolean
#End Region

#End Region

#Region "Version Control"

#Region "Goals"

    ''' <summary>
    ''' Keeps only the list entries whose text equals a unit's name, the separator resource and its
    ''' description, for units whose name is not empty, then reloads them in ascending order.
    ''' Entries matching no unit are dropped, and an entry listed twice matches twice and stays
    ''' twice. Example: items "Beta…", "Alpha…" and a stray text become "Alpha…", "Beta…".
    ''' </summary>
    Private Sub RebuildSelectionList(sender As Object, e As RoutedEventArgs) Handles RebuildSelectionListButton.Click
        ' Sets the formatting culture and UI culture of the current thread from a resource name.
        ' The True argument lets user overrides from the system settings apply. Every handler here
        ' repeats this first, so the setting holds whichever handler runs.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Dim a, b As Integer
        Dim deletedUnits As New List(Of String)

        Try
            ' Clears the display labels and progress bars. After this LabelSlot50 is empty, so
            ' SubmitScore shows its empty-selection message until something fills it again.
            LabelSlot50.Content = String.Empty
            ProgressBarSlot53.Value = 0
            SecondaryRateLabel.Content = StringResources.GetString(1203303276)
            ProgressBarSlot56.Value = 0
            LabelSlot57.Content = StringResources.GetString(1203303276)
            LabelSlot59.Content = String.Empty

            For b = 0 To ListBoxSlot60.Items.Count - 1
                a = 0
                ' Linear scan of units 0 to UnitUpperBound inclusive. Exit While stops at the
                ' first match, so each list item is added at most once.
                While a <= GameState.UnitUpperBound
                    ' And, not AndAlso, so both comparisons run every time. A unit with an empty
                    ' name never matches, whatever the item text.
                    If GameState.UnitNames(a) <> String.Empty And ListBoxSlot60.Items(b).ToString = GameState.UnitNames(a) & StringResources.GetString(1203339491) & GameState.UnitDescriptions(a) Then
                        deletedUnits.Add(GameState.UnitNames(a) & StringResources.GetString(1203339491) & GameState.UnitDescriptions(a))
                        Exit While
                    End If
                    a = a + 1
                End While
            Next

            ' Sort uses the default string comparer, which follows the culture set above, so
            ' ordering can differ between cultures.
            deletedUnits.Sort()
            ' The list is cleared only after every item has been read, since the loop above
            ' indexes Items directly.
            ListBoxSlot60.Items.Clear()

            For Each deleted As String In deletedUnits
                ListBoxSlot60.Items.Add(deleted)
            Next

        Catch ex As Exception
            ' Logs the message and the full exception text, joined by the separator resource. If
            ' the failure comes after Clear, the list stays empty or partly filled.
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally
            a = Nothing
            b = Nothing
            deletedUnits = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same matching as RebuildSelectionList, but the result comes back in descending
    ''' order through a fixed slot array of 3001 entries. Example: matches sorted to A, B, C are
    ''' stored at slots 3000, 2999 and 2998, and reading the slots upward from 0 adds C, B, A.
    ''' </summary>
    Private Sub RebuildSlottedList(sender As Object, e As RoutedEventArgs) Handles RebuildSlottedListButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        ' Indices run from 0 to 3000. The array is filled from the top down in the second pass, so
        ' at most 3001 entries survive; later sorted entries find no empty slot and are left out.
        Dim deletedUnits(3000) As String
        Dim b, a As Integer
        Dim c As Integer
        Dim deleted As String
        Dim deletedUnitsList As List(Of String) = New List(Of String)

        Try
            LabelSlot50.Content = String.Empty
            ProgressBarSlot53.Value = 0
            SecondaryRateLabel.Content = StringResources.GetString(1203303276)
            ProgressBarSlot56.Value = 0
            LabelSlot57.Content = StringResources.GetString(1203303276)
            LabelSlot59.Content = String.Empty

            For b = 0 To ListBoxSlot60.Items.Count - 1
                a = 0
                While a <= GameState.UnitUpperBound
                    If GameState.UnitNames(a) <> String.Empty And ListBoxSlot60.Items(b).ToString = GameState.UnitNames(a) & StringResources.GetString(1203339491) & GameState.UnitDescriptions(a) Then
                        ' The slot array is still untouched during this pass, so the check passes
                        ' at c = 0 and each match is added to deletedUnitsList once.
                        For c = 0 To 3000
                            If deletedUnits(c) = String.Empty Then
                                deletedUnitsList.Add(GameState.UnitNames(a) & StringResources.GetString(1203339491) & GameState.UnitDescriptions(a))
                                Exit For
                            End If
                        Next
                        Exit While
                    End If
                    a = a + 1
                End While
            Next

            ' Sorted ascending before placement; the top-down fill below reverses this order.
            deletedUnitsList.Sort()
            ListBoxSlot60.Items.Clear()

            For Each deleted In deletedUnitsList
                b = 3000
                ' Searches down from 3000 for the first empty slot. If every slot is filled, b
                ' ends at -1 and the entry is skipped.
                While b >= 0
                    If deletedUnits(b) = String.Empty Then
                        deletedUnits(b) = deleted
                        Exit While
                    End If
                    b = b - 1
                End While
            Next

            b = 0
            ' Reads the slots upward and skips empty ones, which yields the reverse of the sorted
            ' order.
            While b <= 3000
                If deletedUnits(b) <> String.Empty Then
                    ListBoxSlot60.Items.Add(deletedUnits(b))
                End If
                b = b + 1
            End While

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally
            b = Nothing
            a = Nothing
            deletedUnits = Nothing
            deletedUnitsList = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Has three outcomes, keyed on LabelSlot50 and the first balance total. With text and enough
    ''' balance, SecondaryAmount is added to BaseAmount and the next canvas is chosen. With text but
    ''' too little balance, the balance is shown. With no text, a prompt is shown. Example: balance
    ''' 400 and SecondaryAmount 250 raise BaseAmount by 250; a balance of 200 shows a message with
    ''' 200 formatted.
    ''' </summary>
    Private Sub SubmitScore(sender As Object, e As RoutedEventArgs) Handles SubmitScoreButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            ' CStr of unset Content gives Nothing, which VB string comparison treats as equal to
            ' String.Empty, so an unset label counts as empty. The balance is only compared here,
            ' not reduced.
            If CStr(LabelSlot50.Content) <> String.Empty And StockData.BalanceTotals(0) >= SecondaryAmount Then
                StatusText = StringResources.GetString(1203284585)
                BaseAmount = BaseAmount + SecondaryAmount

                MainCanvas.Visibility = Visibility.Hidden
                CanvasSlot04.Visibility = Visibility.Hidden
                SetCanvasSlot02.Visibility = Visibility.Hidden
                CanvasSlot10.Visibility = Visibility.Hidden
                CanvasSlot45.Visibility = Visibility.Hidden

                ' Runs after the main canvases are hidden and before Category is tested.
                ShowItemDetails()

                ' An empty Category, or one equal to ReadyStatus, leads to the producer picker and
                ' sets IsLocked to True. Any other value leads to SelectionCanvas. The flag lets
                ' the ApplyLevelVisibility handlers show the same canvas later.
                If Category = String.Empty Or Category = ReadyStatus Then
                    PopulateCheckedItems()
                    PickProducerCanvas.Visibility = Visibility.Visible
                    SelectionCanvas.Visibility = Visibility.Hidden
                    IsLocked = True
                Else
                    SelectionCanvas.Visibility = Visibility.Visible
                    PickProducerCanvas.Visibility = Visibility.Hidden
                    IsLocked = False
                End If

                SetCanvasSlot01.Visibility = Visibility.Hidden
                SetCanvasSlot04.Visibility = Visibility.Hidden
                SummaryCanvas.Visibility = Visibility.Hidden

            ElseIf CStr(LabelSlot50.Content) <> String.Empty And StockData.BalanceTotals(0) < SecondaryAmount Then
                MsgBox(StringResources.GetString(1203259830) & ErrorLogger.FormatNumber(StockData.BalanceTotals(0)))

            ElseIf CStr(LabelSlot50.Content) = String.Empty Then
                MsgBox(StringResources.GetString(1203259702))

            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Takes back a paid amount and returns to the view with CanvasSlot04 and SetCanvasSlot02
    ''' visible. The canvas switch happens even when nothing was paid.
    ''' </summary>
    Private Sub ResetSession(sender As Object, e As RoutedEventArgs) Handles ResetSessionButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            ' Example: BaseAmount 1000 and PaidAmount 300 give BaseAmount 700 and zero the three
            ' amounts. PaidAmount 0 leaves every amount as it is.
            If PaidAmount > 0 Then
                BaseAmount = BaseAmount - PaidAmount
                PrimaryAmount = 0
                SecondaryAmount = 0
                PaidAmount = 0
            End If

            MainCanvas.Visibility = Visibility.Hidden
            CanvasSlot04.Visibility = Visibility.Visible
            SetCanvasSlot02.Visibility = Visibility.Visible
            CanvasSlot10.Visibility = Visibility.Hidden
            CanvasSlot45.Visibility = Visibility.Hidden

            SelectionCanvas.Visibility = Visibility.Hidden
            PickProducerCanvas.Visibility = Visibility.Hidden
            SetCanvasSlot01.Visibility = Visibility.Hidden
            SetCanvasSlot04.Visibility = Visibility.Hidden
            SummaryCanvas.Visibility = Visibility.Hidden

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Checking or unchecking any of the four region boxes calls FillFilteredList, so the filtered
    ''' list is rebuilt on every toggle in either direction.
    ''' </summary>
    Private Sub OnChoice1Click(sender As Object, e As RoutedEventArgs) Handles NaCheckBox.Checked
        FillFilteredList()
    End Sub

    Private Sub OnChoice2Click(sender As Object, e As RoutedEventArgs) Handles NaCheckBox.Unchecked
        FillFilteredList()
    End Sub

    Private Sub OnChoice3Click(sender As Object, e As RoutedEventArgs) Handles UkCheckBox.Checked
        FillFilteredList()
    End Sub

    Private Sub OnChoice4Click(sender As Object, e As RoutedEventArgs) Handles UkCheckBox.Unchecked
        FillFilteredList()
    End Sub

    Private Sub OnChoice5Click(sender As Object, e As RoutedEventArgs) Handles EuropeCheckBox.Checked
        FillFilteredList()
    End Sub

    Private Sub OnChoice6Click(sender As Object, e As RoutedEventArgs) Handles EuropeCheckBox.Unchecked
        FillFilteredList()
    End Sub

    Private Sub OnChoice7Click(sender As Object, e As RoutedEventArgs) Handles AsiaCheckBox.Checked
        FillFilteredList()
    End Sub

    Private Sub OnChoice8Click(sender As Object, e As RoutedEventArgs) Handles AsiaCheckBox.Unchecked
        FillFilteredList()
    End Sub

    ''' <summary>
    ''' Needs Increment to have been set by CheckItemAvailability; zero means no studio has been
    ''' accepted, and only a message is shown. Example: BaseAmount 500 and Increment 120 give
    ''' BaseAmount 620, and the summary shows 620 formatted.
    ''' </summary>
    Private Sub PurchaseItem(sender As Object, e As RoutedEventArgs) Handles PurchaseItemButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If Increment <> 0 Then
                ' Increment is not cleared here, so another click adds it again.
                BaseAmount = BaseAmount + Increment

                ' The score label wraps ComputeScore between two resource strings. The other
                ' labels show Category, the accepted studio name, the new BaseAmount and
                ' Deduction.
                GetLabelSlot32.Content = StringResources.GetString(1203259448) & CStr(ComputeScore()) & StringResources.GetString(1203259864)
                GetLabelSlot34.Content = Category
                GetLabelSlot36.Content = CurrentDescription
                GetLabelSlot38.Content = ErrorLogger.FormatNumber(BaseAmount)
                GetLabelSlot40.Content = ErrorLogger.FormatNumber(Deduction)

                MainCanvas.Visibility = Visibility.Hidden
                CanvasSlot04.Visibility = Visibility.Hidden
                SetCanvasSlot02.Visibility = Visibility.Hidden
                CanvasSlot10.Visibility = Visibility.Hidden
                CanvasSlot45.Visibility = Visibility.Hidden
                SelectionCanvas.Visibility = Visibility.Hidden
                PickProducerCanvas.Visibility = Visibility.Hidden
                SetCanvasSlot01.Visibility = Visibility.Hidden
                SetCanvasSlot04.Visibility = Visibility.Hidden
                ' Only SummaryCanvas stays visible after this step.
                SummaryCanvas.Visibility = Visibility.Visible

            Else
                MsgBox(StringResources.GetString(1203260122))
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the studio named in GetLabelSlot44, which ShowSelectedDetails fills, and accepts it
    ''' only if the first balance total covers its price.
    ''' </summary>
    Private Sub CheckItemAvailability(sender As Object, e As RoutedEventArgs) Handles CheckItemAvailabilityButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Dim a As Integer

        Try
            ' Indices 0 to 270 are fixed, so the studio name and price arrays need at least 271 entries,
            ' or the lookup ends in the logged exception. The first matching name wins.
            For a = 0 To 270
                If CStr(GetLabelSlot44.Content) <> String.Empty And CStr(GetLabelSlot44.Content) = RecordStore.StudioNames(a) Then
                    ' Example: with balance 300, a price of 250 sets CurrentDescription to the
                    ' studio's name and Increment to 250. A price of 350 only shows a message, and
                    ' values from an earlier accepted studio remain. A name found nowhere produces
                    ' no message.
                    If StockData.BalanceTotals(0) >= RecordStore.StudioPrices(a) Then
                        CurrentDescription = RecordStore.StudioNames(a)
                        Increment = RecordStore.StudioPrices(a)
                        MsgBox(StringResources.GetString(1203303375))
                    Else
                        MsgBox(StringResources.GetString(1203303322))
                    End If
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally
            a = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selection step again, using the IsLocked flag from SubmitScore.
    ''' PopulateCheckedItems runs each time the picker is shown, so its list is refilled.
    ''' </summary>
    Private Sub ApplyLevelVisibility(sender As Object, e As RoutedEventArgs) Handles ApplyLevelVisibilityButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            MainCanvas.Visibility = Visibility.Hidden
            CanvasSlot04.Visibility = Visibility.Hidden
            SetCanvasSlot02.Visibility = Visibility.Hidden
            CanvasSlot10.Visibility = Visibility.Hidden
            CanvasSlot45.Visibility = Visibility.Hidden

            ' IsLocked is Boolean, so one of the two branches always runs.
            If IsLocked = True Then
                PopulateCheckedItems()
                PickProducerCanvas.Visibility = Visibility.Visible
                SelectionCanvas.Visibility = Visibility.Hidden
            ElseIf IsLocked = False Then
                PickProducerCanvas.Visibility = Visibility.Hidden
                SelectionCanvas.Visibility = Visibility.Visible
            End If

            SetCanvasSlot01.Visibility = Visibility.Hidden
            SetCanvasSlot04.Visibility = Visibility.Hidden
            SummaryCanvas.Visibility = Visibility.Hidden

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Has the same body as ApplyLevelVisibility but no Handles clause, so it runs only when
    ''' subscribed with AddHandler or called directly. Before SubmitScore has set IsLocked, it is
    ''' False and SelectionCanvas is shown.
    ''' </summary>
    Private Sub ApplyLevelVisibilityOnLoad(sender As Object, e As RoutedEventArgs)
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            MainCanvas.Visibility = Visibility.Hidden
            CanvasSlot04.Visibility = Visibility.Hidden
            SetCanvasSlot02.Visibility = Visibility.Hidden
            CanvasSlot10.Visibility = Visibility.Hidden
            CanvasSlot45.Visibility = Visibility.Hidden

            If IsLocked = True Then
                PopulateCheckedItems()
                PickProducerCanvas.Visibility = Visibility.Visible
                SelectionCanvas.Visibility = Visibility.Hidden
            ElseIf IsLocked = False Then
                PickProducerCanvas.Visibility = Visibility.Hidden
                SelectionCanvas.Visibility = Visibility.Visible
            End If

            SetCanvasSlot01.Visibility = Visibility.Hidden
            SetCanvasSlot04.Visibility = Visibility.Hidden
            SummaryCanvas.Visibility = Visibility.Hidden

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected studio's name, region, description, owner, formatted price and notes
    ''' from the RecordStore arrays into six labels. The first matching index wins, and no match
    ''' leaves the labels unchanged.
    ''' </summary>
    Private Sub ShowSelectedDetails(sender As Object, e As SelectionChangedEventArgs) Handles StudioList.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Dim a As Integer

        Try
            ' Uses the same fixed range of 0 to 270 as CheckItemAvailability, so each RecordStore
            ' array read here must have at least 271 entries.
            For a = 0 To 270

                ' With no selection CStr gives Nothing, which = treats as equal to an empty studio
                ' name, so an empty slot within 0 to 270 would fill the labels.
                If RecordStore.StudioNames(a) = CStr(StudioList.SelectedItem) Then
                    ' CheckItemAvailability later matches this label's value against StudioNames.
                    GetLabelSlot44.Content = RecordStore.StudioNames(a)
                    GetLabelSlot46.Content = RecordStore.StudioRegions(a)
                    GetLabelSlot48.Content = RecordStore.StudioDescriptions(a)
                    GetLabelSlot50.Content = RecordStore.StudioOwners(a)
                    GetLabelSlot52.Content = ErrorLogger.FormatNumber(RecordStore.StudioPrices(a))
                    GetLabelSlot54.Content = RecordStore.StudioNotes(a)
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally
            a = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' IsReversed picks SetCanvasSlot01 or SetCanvasSlot04. PickProducerCanvas is not in the hide
    ''' list, so it keeps whatever visibility an earlier handler gave it.
    ''' </summary>
    Private Sub ToggleDisplayMode(sender As Object, e As RoutedEventArgs) Handles ToggleDisplayModeButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            If IsReversed = False Then
                SetCanvasSlot01.Visibility = Visibility.Visible
                SetCanvasSlot04.Visibility = Visibility.Hidden
            ElseIf IsReversed = True Then
                SetCanvasSlot01.Visibility = Visibility.Hidden
                SetCanvasSlot04.Visibility = Visibility.Visible
            End If

            MainCanvas.Visibility = Visibility.Hidden
            CanvasSlot04.Visibility = Visibility.Hidden
            SetCanvasSlot02.Visibility = Visibility.Hidden
            CanvasSlot10.Visibility = Visibility.Hidden
            CanvasSlot45.Visibility = Visibility.Hidden
            SelectionCanvas.Visibility = Visibility.Hidden
            SummaryCanvas.Visibility = Visibility.Hidden

        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try
    End Sub

#End Region

#End Region

End Class
