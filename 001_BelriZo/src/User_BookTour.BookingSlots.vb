' Lets the user fill a fixed set of booking slots on a WPF control by picking a name from the
' CardBorder1 list and pressing a per-slot select button, then checks the count before moving on.
' Each select handler writes the chosen name into its slot's label. It then copies the first
' matching record's group, status and name from RecordStore into the parallel BookingGroups,
' BookingStatuses and BookingNames arrays at that slot's index. The Next handler counts non-empty
' slot labels and changes the view only when that count equals Level, while the Clear handler
' empties every label and resets the counters. The _isRestoring flag makes the select handlers
' refill their labels from BookingNames instead of from the list selection.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_BookTour
    Inherits UserControl

    ''' <summary>
    ''' Number of filled slots required before Next moves on; CheckAllAnswered compares it with its
    ''' count of non-empty slot labels, which can range from 0 to 20.
    ''' </summary>
    Dim Level As Integer
    ''' <summary>
    ''' ClearAllAnswers resets this to zero together with _matchCount.
    ''' </summary>
    Dim BookingCount As Integer
    ''' <summary>
    ''' Incremented once for each slot selection that finds its name in RecordStore, so selecting
    ''' the same slot twice counts twice; ClearAllAnswers resets it to zero.
    ''' </summary>
    Dim _matchCount As Integer
    ''' <summary>
    ''' When True, each slot handler takes its name from BookingNames at the slot's index instead of
    ''' from the CardBorder1 selection, and proceeds even if that stored name is Nothing.
    ''' </summary>
    Dim _isRestoring As Boolean

    ''' <summary>
    ''' Counts how many of the 20 slot labels and buttons hold text and changes the view only when
    ''' the count equals Level exactly, so both too few and too many filled slots show the message
    ''' instead. For example, with Level = 5 and PriceLabel25 through TourLabel02 filled, i reaches
    ''' 5 and the view changes; filling a sixth slot makes i = 6 and the message appears.
    ''' </summary>
    Private Sub CheckAllAnswered(sender As Object, e As RoutedEventArgs) Handles bNext4.Click
        ' Each handler sets both the formatting culture and the UI culture of the current thread
        ' to the same named culture before doing any work; the True argument lets the user's own
        ' overrides for that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            ' CStr of a Nothing Content gives Nothing, and VB's = treats Nothing as equal to
            ' String.Empty, so a slot never set counts as empty just like one cleared by
            ' ClearAllAnswers.
            If Not CStr(PriceLabel25.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(PriceLabel26.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(txt_studentname2.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(PriceLabel28.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(TourLabel02.Content) = String.Empty Then
                i += 1
            End If

            If Not CStr(TourLabel03.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(TourLabel04.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(TourLabel05.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(TourLabel06.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(TourLabel07.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(TourLabel11.Content) = String.Empty Then
                i += 1
            End If

            If Not CStr(TourLabel12.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(TourLabel13.Content) = String.Empty Then
                i += 1
            End If
            ' Button contents are counted the same way as label contents, so these buttons count
            ' as slots toward Level and ClearAllAnswers empties them too.
            If Not CStr(Button02.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(Button03.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(Button28.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(txt_studentname16.Content) = String.Empty Then
                i += 1
            End If

            If Not CStr(TourLabel09.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(TourLabel10.Content) = String.Empty Then
                i += 1
            End If
            If Not CStr(TourLabel08.Content) = String.Empty Then
                i += 1
            End If

            ' Exact equality: with Level = 3, three filled slots pass and four fail.
            ' RefreshBookLists runs before any visibility change, so if it throws, the Catch logs
            ' the error and the current panels stay as they were.
            If i = Level Then
                RefreshBookLists()

                Canvas53.Visibility = Visibility.Hidden

                Canvas67.Visibility = Visibility.Hidden

                CardBorder3.Visibility = Visibility.Hidden

                PanelCanvas14.Visibility = Visibility.Hidden

                ' Canvas04 is the only element this block makes visible; everything else here is
                ' hidden.
                Canvas04.Visibility = Visibility.Visible

                PriceLabel20.Visibility = Visibility.Hidden

                PriceLabel21.Visibility = Visibility.Hidden

                btn_deletetour.Visibility = Visibility.Hidden

                Canvas33.Visibility = Visibility.Hidden
            Else
                ' Shown whenever the count differs from Level; no slot is changed, so the user can
                ' adjust the slots and press Next again.
                MsgBox(StringDecoder.GetString(1203242254))
            End If
        Catch ex As Exception
            ' Any exception, including one from RefreshBookLists, is written to the error log with
            ' its message and full text rather than shown, so the user sees no change on failure.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Empties all 20 slots that CheckAllAnswered counts and resets both counters. The
    ''' BookingGroups, BookingStatuses and BookingNames arrays keep their values; a slot's entries
    ''' are blanked only when its select handler later runs and finds its label empty.
    ''' </summary>
    Private Sub ClearAllAnswers(sender As Object, e As RoutedEventArgs) Handles bClearall.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PriceLabel25.Content = String.Empty
            PriceLabel26.Content = String.Empty
            txt_studentname2.Content = String.Empty
            PriceLabel28.Content = String.Empty
            TourLabel02.Content = String.Empty
            TourLabel03.Content = String.Empty
            TourLabel04.Content = String.Empty
            TourLabel05.Content = String.Empty
            TourLabel06.Content = String.Empty
            TourLabel07.Content = String.Empty

            TourLabel11.Content = String.Empty
            TourLabel12.Content = String.Empty
            TourLabel13.Content = String.Empty
            Button02.Content = String.Empty
            Button03.Content = String.Empty
            Button28.Content = String.Empty
            txt_studentname16.Content = String.Empty
            TourLabel09.Content = String.Empty
            TourLabel10.Content = String.Empty
            TourLabel08.Content = String.Empty

            ' Counting restarts from zero, so _matchCount reflects only selections made after this
            ' clear.
            BookingCount = 0
            _matchCount = 0
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Slot 1 handler: fills PriceLabel25 and index 0 of the parallel Booking arrays. Each slot
    ''' handler below follows the same steps with its own label and array index.
    ''' </summary>
    Private Sub ApplyChoiceSlot1(sender As Object, e As RoutedEventArgs) Handles BSel1.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        ' CStr of the selected item is Nothing when CardBorder1 has no selection, which skips the
        ' fill step below unless restoring.
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            ' In restore mode the stored name wins over whatever is selected in the list.
            If _isRestoring = True Then
                STname = BookingNames(0)
            End If

            ' A Nothing name passes here only while restoring; writing it to the label makes the
            ' label read as empty, so the check further down blanks this slot's array entries.
            If STname IsNot Nothing Or _isRestoring Then
                PriceLabel25.Content = STname
                ' Linear scan of indexes 0 to 2000, which is 2001 entries; if no match occurs
                ' before the end of a shorter RecordStore.Names, the out-of-range access throws
                ' and the Catch logs it, with the label already set.
                For index = 0 To 2000 Step 1
                    ' The first equal name wins and Exit For stops the scan, so duplicate names in
                    ' RecordStore resolve to the lowest index. If no entry matches, the label
                    ' still shows the name but the arrays keep their earlier values and
                    ' _matchCount is unchanged.
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        ' Group, status and name are copied from the same record index, so the
                        ' three arrays stay aligned for slot 0.
                        BookingGroups(0) = RecordStore.Groups(index)
                        BookingStatuses(0) = RecordStore.Statuses(index)
                        BookingNames(0) = RecordStore.Names(index)

                        Exit For
                    End If
                Next
            End If

            ' Runs whether or not a name was chosen: an empty label, whether never filled or
            ' emptied by ClearAllAnswers, blanks slot 0 in all three arrays so they match what the
            ' user sees.
            If CStr(PriceLabel25.Content) = String.Empty Then
                BookingGroups(0) = String.Empty
                BookingStatuses(0) = String.Empty
                BookingNames(0) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Only local variables are reset here; labels and shared fields keep what the Try set.
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 2 handler: PriceLabel26 and array index 1. With _isRestoring True and BookingNames(1) =
    ''' Nothing, the label is set to Nothing. VB's = then matches the first Nothing or empty entry
    ''' in RecordStore.Names and increments _matchCount, and the emptiness check afterwards blanks
    ''' index 1 again.
    ''' </summary>
    Private Sub ApplyChoiceSlot2(sender As Object, e As RoutedEventArgs) Handles BSel2.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(1)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                PriceLabel26.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        BookingGroups(1) = RecordStore.Groups(index)
                        BookingStatuses(1) = RecordStore.Statuses(index)
                        BookingNames(1) = RecordStore.Names(index)

                        Exit For
                    End If
                Next
            End If

            If CStr(PriceLabel26.Content) = String.Empty Then
                BookingGroups(1) = String.Empty
                BookingStatuses(1) = String.Empty
                BookingNames(1) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 3 handler: txt_studentname2 and array index 2, the third slot CheckAllAnswered counts.
    ''' </summary>
    Private Sub ApplyChoiceSlot3(sender As Object, e As RoutedEventArgs) Handles BSel3.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        ' Every slot handler reads the same list, CardBorder1, so the pressed select button
        ' decides which slot receives the name.
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(2)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                txt_studentname2.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        BookingGroups(2) = RecordStore.Groups(index)
                        BookingStatuses(2) = RecordStore.Statuses(index)
                        BookingNames(2) = RecordStore.Names(index)

                        Exit For
                    End If
                Next
            End If

            If CStr(txt_studentname2.Content) = String.Empty Then
                BookingGroups(2) = String.Empty
                BookingStatuses(2) = String.Empty
                BookingNames(2) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 4 handler: PriceLabel28 and index 3. For example, selecting a name stored at
    ''' RecordStore index 57 copies Groups(57), Statuses(57) and Names(57) into index 3 and raises
    ''' _matchCount by one.
    ''' </summary>
    Private Sub ApplyChoiceSlot4(sender As Object, e As RoutedEventArgs) Handles BSel4.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(3)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                PriceLabel28.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        BookingGroups(3) = RecordStore.Groups(index)
                        BookingStatuses(3) = RecordStore.Statuses(index)
                        BookingNames(3) = RecordStore.Names(index)

                        Exit For
                    End If
                Next
            End If

            If CStr(PriceLabel28.Content) = String.Empty Then
                BookingGroups(3) = String.Empty
                BookingStatuses(3) = String.Empty
                BookingNames(3) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 5 handler: TourLabel02 and index 4. Selecting another name replaces the label and the
    ''' three entries at index 4; the previous values are not kept anywhere.
    ''' </summary>
    Private Sub ApplyChoiceSlot5(sender As Object, e As RoutedEventArgs) Handles BSel5.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(4)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                TourLabel02.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        BookingGroups(4) = RecordStore.Groups(index)
                        BookingStatuses(4) = RecordStore.Statuses(index)
                        BookingNames(4) = RecordStore.Names(index)
                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel02.Content) = String.Empty Then
                BookingGroups(4) = String.Empty
                BookingStatuses(4) = String.Empty
                BookingNames(4) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 6 handler: TourLabel03 and index 5. With no list selection and _isRestoring False,
    ''' nothing is written, but if TourLabel03 is already empty the check below still blanks index
    ''' 5.
    ''' </summary>
    Private Sub ApplyChoiceSlot6(sender As Object, e As RoutedEventArgs) Handles BSel6.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(5)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                TourLabel03.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        BookingGroups(5) = RecordStore.Groups(index)
                        BookingStatuses(5) = RecordStore.Statuses(index)
                        BookingNames(5) = RecordStore.Names(index)
                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel03.Content) = String.Empty Then
                BookingGroups(5) = String.Empty
                BookingStatuses(5) = String.Empty
                BookingNames(5) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 7 handler: TourLabel04 and index 6. A name not found in the first 2001 entries of
    ''' RecordStore.Names still appears in TourLabel04, while index 6 keeps whatever the arrays held
    ''' before.
    ''' </summary>
    Private Sub ApplyChoiceSlot7(sender As Object, e As RoutedEventArgs) Handles BSel7.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(6)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                TourLabel04.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        BookingGroups(6) = RecordStore.Groups(index)
                        BookingStatuses(6) = RecordStore.Statuses(index)
                        BookingNames(6) = RecordStore.Names(index)
                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel04.Content) = String.Empty Then
                BookingGroups(6) = String.Empty
                BookingStatuses(6) = String.Empty
                BookingNames(6) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 8 handler: TourLabel05 and index 7. The same name may be placed in several slots; each
    ''' slot copies the same record into its own index and adds one to _matchCount.
    ''' </summary>
    Private Sub ApplyChoiceSlot8(sender As Object, e As RoutedEventArgs) Handles BSel8.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim index As Integer = 0
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(7)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                TourLabel05.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        BookingGroups(7) = RecordStore.Groups(index)
                        BookingStatuses(7) = RecordStore.Statuses(index)
                        BookingNames(7) = RecordStore.Names(index)
                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel05.Content) = String.Empty Then
                BookingGroups(7) = String.Empty
                BookingStatuses(7) = String.Empty
                BookingNames(7) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 9 handler: TourLabel06 and index 8.
    ''' </summary>
    Private Sub ApplyChoiceSlot9(sender As Object, e As RoutedEventArgs) Handles BSel9.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(8)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                TourLabel06.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        BookingGroups(8) = RecordStore.Groups(index)
                        BookingStatuses(8) = RecordStore.Statuses(index)
                        BookingNames(8) = RecordStore.Names(index)
                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel06.Content) = String.Empty Then
                BookingGroups(8) = String.Empty
                BookingStatuses(8) = String.Empty
                BookingNames(8) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 10 handler: TourLabel07 and index 9.
    ''' </summary>
    Private Sub ApplyChoiceSlot10(sender As Object, e As RoutedEventArgs) Handles BSel10.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(9)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                TourLabel07.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then

                        _matchCount += 1
                        BookingGroups(9) = RecordStore.Groups(index)
                        BookingStatuses(9) = RecordStore.Statuses(index)
                        BookingNames(9) = RecordStore.Names(index)
                        Exit For
                    End If
                Next
            End If

            ' This check comes after the scan, so a label set to Nothing during restore still ends
            ' with index 9 blanked.
            If CStr(TourLabel07.Content) = String.Empty Then
                BookingGroups(9) = String.Empty
                BookingStatuses(9) = String.Empty
                BookingNames(9) = String.Empty
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Slot 11 handler: TourLabel11 and index 10.
    ''' </summary>
    Private Sub ApplyChoiceSlot11(sender As Object, e As RoutedEventArgs) Handles BSel11.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim STname As String = CStr(CardBorder1.SelectedItem)
        Try
            If _isRestoring = True Then
                STname = BookingNames(10)
            End If

            If STname IsNot Nothing Or _isRestoring Then
                TourLabel11.Content = STname
                For index = 0 To 2000 Step 1
                    If RecordStore.Names(index) = STname Then
                        _matchCount += 1
                        BookingGroups(10) = RecordStore.Groups(index)
                        BookingStatuses(10) = RecordStore.Statuses(index)
                        BookingNames(10) = RecordStore.Names(index)
                        Exit For
                    End If
                Next
            End If

            If CStr(TourLabel11.Content) = String.Empty Then
                BookingGroups(10) = String.Empty
                BookingStatuses(10) = String.Empty
                BookingNames(10) = String.Empty
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so the click shows no failure; anything set before
            ' the exception, such as the label, stays set.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            STname = Nothing
        End Try
    End Sub


End Class
