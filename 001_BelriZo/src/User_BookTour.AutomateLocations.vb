' Handles bAutomateLocations clicks: after a Yes/No prompt it empties the product arrays, refills
' them with hotel records from RecordStore, sorts them by price, copies the leading names into
' BookingNames and shows those on twenty slot buttons, calling each filled slot's handler. At
' comboBox74 index 0 the records come from names drawn out of listBox07; at indexes 1 to 4 one
' hotel group is filtered by Balance and a price cap chosen from a RecordStore count. The steps
' run in the order reset, fill, sort, copy, show, since each reads what the one before wrote.
' Failures are logged, and Finally clears _isRestoring.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_BookTour
    Inherits UserControl

    ''' <summary>
    ''' As a WPF Click handler this runs on the UI thread, so the whole rebuild, including loops of
    ''' up to 2001 steps nested inside other loops, holds the interface until it returns. The sender
    ''' and e it receives are passed unchanged to every slot handler called near the end.
    ''' </summary>
    Private Sub OnStartClick(sender As Object, e As RoutedEventArgs) Handles bAutomateLocations.Click
        ' The culture is set on the current thread and stays in force after this handler returns,
        ' so later code on the UI thread also parses and formats with it. The CInt on
        ' longUpDown01.Text below reads the text under this culture, which decides, for example,
        ' which character is taken as the decimal separator. The second argument True lets the
        ' user's own settings override the culture's defaults where they apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same name, so resource lookups on this thread after this
        ' point follow it as well.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' i, j and k are shared by all the loops below. j serves both the reset pass and each
        ' search for a free product slot, and every loop sets its counter afresh before reading
        ' it.
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim j As Integer = 0
        Dim temp As String = String.Empty
        Dim temp1 As String = String.Empty
        Dim tempHotel As String = String.Empty
        '-----Display Message-----'
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        ' The prompt below sets both style and response again before either is read, so these
        ' first values have no effect on what the user sees.
        style = MsgBoxStyle.OkOnly
        response = Nothing
        '-----Variables for Sorting-----
        Dim namaHotel As String = String.Empty
        ' total gains the chosen group's count in the count selection below. For the comboBox74
        ' index 0 string nothing is added, so it stays 0 in that case.
        Dim total As Integer = 0
        ' i1 to i4 hold one count for each of the four group strings in the Case lists. Each group
        ' case copies its own count into tempTotal to choose a price cap, and a count left at 0
        ' falls in the lowest tier.
        Dim i1, i2, i3, i4, tempTotal As Integer
        i1 = 0
        i2 = 0
        i3 = 0
        i4 = 0
        tempTotal = 0

        '-----Sort-----
        Dim priceComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        ' This is parsed at the start of the Try, so text that CInt cannot convert raises
        ' InvalidCastException, which reaches the error log. CInt rounds
        ' a value halfway between two whole numbers to the even one, so 2.5 gives 2. Zero or a
        ' negative number makes the pick and copy loops below run no times.
        Dim jumlahHotel As Integer = 0
        ' itemHotel holds the listBox07 name drawn on the current pass of the index-0 loop and is
        ' overwritten on each pass.
        Dim itemHotel As String = String.Empty

        ' Parsing, filling, sorting and showing all sit in this one Try, so an exception at any
        ' step skips everything after it. Arrays that were already reset or partly filled stay
        ' that way, and the log entry is the only record of the failure.
        Try
            jumlahHotel = CInt(longUpDown01.Text)
            ' The selected index decides which StringDecoder string tempHotel holds, and the same
            ' five strings are the Case labels of both Select blocks below. An index outside 0 to
            ' 4, such as -1 when nothing is selected, assigns nothing here, so tempHotel keeps its
            ' starting value.
            Select Case comboBox74.SelectedIndex
                Case 0
                    tempHotel = StringDecoder.GetString(1203324620)
                Case 1
                    tempHotel = StringDecoder.GetString(1203340776)
                Case 2
                    tempHotel = StringDecoder.GetString(1203340676)
                Case 3
                    tempHotel = StringDecoder.GetString(1203340685)
                Case 4
                    tempHotel = StringDecoder.GetString(1203340690)
            End Select

            ' DefaultButton2 makes the second button, No, the default, so pressing Enter declines
            ' and nothing is rebuilt. Question only sets the icon shown in the box.
            style = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
            ' MsgBox blocks until the user answers. The prompt and the title both come from
            ' StringDecoder.
            response = MsgBox(StringDecoder.GetString(1203243654), style, StringDecoder.GetString(1203309703))

            ' Any answer but Yes skips the whole rebuild: the arrays and the buttons keep their
            ' current contents, and only the Finally block runs.
            If (response = MsgBoxResult.Yes) Then
                ' This stays True while the arrays and buttons are rebuilt. Finally sets it back
                ' to False, whether the rebuild ends or fails.
                _isRestoring = True
                ' Indexes 0 to 2000 are cleared, so ProductNames, ProductCodes, ProductDetails and
                ' ProductPrices each need at least 2001 elements, and a shorter array throws
                ' IndexOutOfRangeException, which the Catch logs. The fill loops treat a Nothing
                ' name as a free slot, so this reset is what frees every slot before filling
                ' starts.
                For j = 0 To 2000 'Reset the data'
                    ProductNames(j) = Nothing
                    ProductCodes(j) = Nothing
                    ProductDetails(j) = Nothing
                    ProductPrices(j) = 0
                Next
                ' Array.Clear runs over the whole length of BookingNames, unlike the fixed 0 to
                ' 2000 range above, and sets each element to its default, which is Nothing for
                ' strings.
                Array.Clear(BookingNames, 0, BookingNames.Length)

                ' DataFileImporter.IntValueThree decides which family of counts is read:
                ' DoubleCount at 1 and TripleCount at 2. Any other value reads no count, so i1 to
                ' i4 stay 0 and every group case falls in the lowest tier with a cap of 3000.
                ' DataFileImporter.IntValueTwo is the index passed to every count lookup.
                If (DataFileImporter.IntValueThree = 1) Then '--double--'
                    ' Only the selected group's count is read. For example, at comboBox74 index 2
                    ' only i2 is set, and i1, i3 and i4 stay 0.
                    Select Case tempHotel
                        Case StringDecoder.GetString(1203340776)
                            total = total + RecordStore.DoubleCountA(DataFileImporter.IntValueTwo)
                            i1 = RecordStore.DoubleCountA(DataFileImporter.IntValueTwo)
                        Case StringDecoder.GetString(1203340676)
                            total = total + RecordStore.DoubleCountB(DataFileImporter.IntValueTwo)
                            i2 = RecordStore.DoubleCountB(DataFileImporter.IntValueTwo)
                        Case StringDecoder.GetString(1203340685)
                            total = total + RecordStore.DoubleCountC(DataFileImporter.IntValueTwo)
                            i3 = RecordStore.DoubleCountC(DataFileImporter.IntValueTwo)
                        Case StringDecoder.GetString(1203340690)
                            total = total + RecordStore.DoubleCountD(DataFileImporter.IntValueTwo)
                            i4 = RecordStore.DoubleCountD(DataFileImporter.IntValueTwo)
                        ' For the index-0 string all four counts are read but total is left as it
                        ' was. The index-0 fill below builds its rows from listBox07 and reads
                        ' none of these counts.
                        Case StringDecoder.GetString(1203324620)
                            i1 = RecordStore.DoubleCountA(DataFileImporter.IntValueTwo)
                            i2 = RecordStore.DoubleCountB(DataFileImporter.IntValueTwo)
                            i3 = RecordStore.DoubleCountC(DataFileImporter.IntValueTwo)
                            i4 = RecordStore.DoubleCountD(DataFileImporter.IntValueTwo)
                    End Select
                ElseIf (DataFileImporter.IntValueThree = 2) Then '--triple--'
                    Select Case tempHotel
                        Case StringDecoder.GetString(1203340776)
                            total = total + RecordStore.TripleCountA(DataFileImporter.IntValueTwo)
                            i1 = RecordStore.TripleCountA(DataFileImporter.IntValueTwo)
                        Case StringDecoder.GetString(1203340676)
                            total = total + RecordStore.TripleCountB(DataFileImporter.IntValueTwo)
                            i2 = RecordStore.TripleCountB(DataFileImporter.IntValueTwo)
                        Case StringDecoder.GetString(1203340685)
                            total = total + RecordStore.TripleCountC(DataFileImporter.IntValueTwo)
                            i3 = RecordStore.TripleCountC(DataFileImporter.IntValueTwo)
                        Case StringDecoder.GetString(1203340690)
                            total = total + RecordStore.TripleCountD(DataFileImporter.IntValueTwo)
                            i4 = RecordStore.TripleCountD(DataFileImporter.IntValueTwo)
                        Case StringDecoder.GetString(1203324620)
                            i1 = RecordStore.TripleCountA(DataFileImporter.IntValueTwo)
                            i2 = RecordStore.TripleCountB(DataFileImporter.IntValueTwo)
                            i3 = RecordStore.TripleCountC(DataFileImporter.IntValueTwo)
                            i4 = RecordStore.TripleCountD(DataFileImporter.IntValueTwo)
                    End Select
                End If

                ' The same strings as in the count selection decide how the slots are filled. The
                ' four group cases keep only records whose HotelGroups entry equals their own
                ' string, while the index-0 case builds its rows from listBox07 names.
                Select Case tempHotel 'Add the Hotel'
                    ' Each of the jumlahHotel passes draws one listBox07 item and copies the first
                    ' RecordStore record with that name into the first free product slot. Nothing
                    ' here stops the same item from being drawn on more than one pass, and each
                    ' such draw adds its own row.
                    Case StringDecoder.GetString(1203324620)
                        ' jumlahHotel may be larger than 2001. Once every slot holds a name, the
                        ' free-slot search finds nothing and later passes add no rows.
                        For i = 0 To jumlahHotel - 1
                            ' The range passed runs from 0 to Items.Count - 1, the valid positions
                            ' in listBox07, and the result is turned into an index with CInt. If
                            ' the list box is empty no position is valid, so reading Items throws
                            ' and the run ends in the Catch. CStr turns the item into the name
                            ' that is matched below.
                            itemHotel = CStr(listBox07.Items(CInt(ScoreHelpers.RandomBetween(0, listBox07.Items.Count - 1))))
                            ' Rows are only ever added at the first free slot, so the filled slots
                            ' stay contiguous from index 0. This search therefore stops one past
                            ' the last filled row.
                            For j = 0 To 2000
                                ' VB string comparison treats Nothing as equal to String.Empty, so
                                ' a slot that the reset set to Nothing counts as free.
                                If (ProductNames(j) = String.Empty) Then
                                    ' HotelNames is scanned from index 0 and the first equal name
                                    ' wins. When RecordStore holds two records with the same name,
                                    ' only the one with the lower index is copied.
                                    For k = 0 To 2000
                                        If (RecordStore.HotelNames(k) = itemHotel) Then
                                            ProductNames(j) = RecordStore.HotelNames(k)
                                            ProductCodes(j) = RecordStore.HotelGroups(k)
                                            ProductDetails(j) = RecordStore.HotelDetails(k)
                                            ProductPrices(j) = RecordStore.HotelPrices(k)
                                            Exit For
                                        End If
                                    Next
                                    ' This Exit For leaves the slot loop whether or not a record
                                    ' was found. When no record matches, the slot stays free and
                                    ' the next pass reuses it, so fewer than jumlahHotel rows can
                                    ' result.
                                    Exit For
                                End If
                            Next
                        Next

                        ' Prices are the sort keys and the names, codes and details move with them,
                        ' so each row stays beside its price. Unused slots, with price 0 and name Nothing, are
                        ' sorted with the rest. Whether they land before or after the filled slots
                        ' depends on the order priceComparer defines.
                        SortProductsByPrice(priceComparer)
                        ' BookingNames is cleared above. Only indexes 0 to
                        ' jumlahHotel - 1 are filled here, and higher entries stay empty.
                        ' BookingNames must have at least jumlahHotel elements, and
                        ' entries past index 19 are never shown by the buttons below.
                        For i = 0 To jumlahHotel - 1
                            BookingNames(i) = ProductNames(i)
                        Next

                    ' This is the group case for comboBox74 index 1. A record is kept only if its
                    ' name is not empty, its group matches and its price is at least Balance. The
                    ' price cap then comes from the count in steps of ten: 0 to 10 gives 3000, 11
                    ' to 20 gives 5000, 21 to 30 gives 7000, 31 to 40 gives 9000, 41 to 50 gives
                    ' 12000, 51 to 60 gives 15000, 61 to 70 gives 20000, 71 to 80 gives 25000, 81
                    ' to 90 gives 30000, and 91 to 100 sets no cap.
                    Case StringDecoder.GetString(1203340776)
                        namaHotel = StringDecoder.GetString(1203340776)
                        ' tempTotal is set once here and does not change inside the loop, so one
                        ' tier applies to every record in this group. A count below 0 or above 100
                        ' matches no tier, and this group then adds no rows at all.
                        tempTotal = i1
                        ' Records are visited in index order, so before the sort the rows stand in
                        ' RecordStore order. Each index adds at most one row to 2001 free slots,
                        ' so a free slot is always found for a kept record.
                        For i = 0 To 2000 'hotel'
                            ' And, not AndAlso, evaluates all three tests for every index.
                            ' Example: with Balance at 2000, a record priced 1500 is skipped here
                            ' whatever the tier, while one priced 2500 goes on to the cap check.
                            If (RecordStore.HotelNames(i) <> String.Empty) And (RecordStore.HotelGroups(i) = namaHotel) And (RecordStore.HotelPrices(i) >= Balance) Then
                                ' Worked example: with i1 at 15 this test fails and the 11 to 20
                                ' branch applies, so a record priced 4800 is kept and one priced
                                ' 5200 is dropped.
                                If (tempTotal >= 0) And (tempTotal <= 10) Then
                                    If (RecordStore.HotelPrices(i) <= 3000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 11) And (tempTotal <= 20) Then
                                    If (RecordStore.HotelPrices(i) <= 5000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 21) And (tempTotal <= 30) Then
                                    If (RecordStore.HotelPrices(i) <= 7000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 31) And (tempTotal <= 40) Then
                                    If (RecordStore.HotelPrices(i) <= 9000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 41) And (tempTotal <= 50) Then
                                    ' The caps are compared with <=, so a record priced exactly at
                                    ' the cap is kept. At a count of 45, a price of 12000 passes
                                    ' and 12001 does not.
                                    If (RecordStore.HotelPrices(i) <= 12000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 51) And (tempTotal <= 60) Then
                                    If (RecordStore.HotelPrices(i) <= 15000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 61) And (tempTotal <= 70) Then
                                    If (RecordStore.HotelPrices(i) <= 20000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 71) And (tempTotal <= 80) Then
                                    If (RecordStore.HotelPrices(i) <= 25000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 81) And (tempTotal <= 90) Then
                                    If (RecordStore.HotelPrices(i) <= 30000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 91) And (tempTotal <= 100) Then
                                    ' The top tier has no price cap, so every record that passed
                                    ' the name, group and Balance test above is kept.
                                    For j = 0 To 2000
                                        If (ProductNames(j) = String.Empty) Then
                                            ProductNames(j) = RecordStore.HotelNames(i)
                                            ProductCodes(j) = RecordStore.HotelGroups(i)
                                            ProductDetails(j) = RecordStore.HotelDetails(i)
                                            ProductPrices(j) = RecordStore.HotelPrices(i)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next

                        ' The sort must come before the copy, because BookingNames takes whatever
                        ' stands first in ProductNames after reordering, not the first records
                        ' found.
                        SortProductsByPrice(priceComparer)
                        ' If jumlahHotel is larger than BookingNames, this copy throws
                        ' IndexOutOfRangeException. The Catch logs it, and the buttons keep their
                        ' earlier text because the blanking step comes after this point.
                        For i = 0 To jumlahHotel - 1
                            BookingNames(i) = ProductNames(i)
                        Next

                    ' This is the group case for comboBox74 index 2. It follows the index-1 case
                    ' line for line, but uses i2 as its count and its own group string. The tiers
                    ' and caps are written out in each of the four group cases, so a change must
                    ' be made in all of them.
                    Case StringDecoder.GetString(1203340676)
                        namaHotel = StringDecoder.GetString(1203340676)
                        tempTotal = i2
                        For i = 0 To 2000 'hotel'
                            ' The same three tests as in the index-1 case apply: a non-empty name,
                            ' this case's group string, and a price of at least Balance.
                            If (RecordStore.HotelNames(i) <> String.Empty) And (RecordStore.HotelGroups(i) = namaHotel) And (RecordStore.HotelPrices(i) >= Balance) Then
                                If (tempTotal >= 0) And (tempTotal <= 10) Then
                                    ' For this group the count comes from i2, so at comboBox74
                                    ' index 2 with IntValueThree at 1, the DoubleCountB value
                                    ' decides which cap applies.
                                    If (RecordStore.HotelPrices(i) <= 3000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 11) And (tempTotal <= 20) Then
                                    If (RecordStore.HotelPrices(i) <= 5000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 21) And (tempTotal <= 30) Then
                                    If (RecordStore.HotelPrices(i) <= 7000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 31) And (tempTotal <= 40) Then
                                    If (RecordStore.HotelPrices(i) <= 9000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 41) And (tempTotal <= 50) Then
                                    If (RecordStore.HotelPrices(i) <= 12000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 51) And (tempTotal <= 60) Then
                                    If (RecordStore.HotelPrices(i) <= 15000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 61) And (tempTotal <= 70) Then
                                    If (RecordStore.HotelPrices(i) <= 20000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 71) And (tempTotal <= 80) Then
                                    If (RecordStore.HotelPrices(i) <= 25000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 81) And (tempTotal <= 90) Then
                                    If (RecordStore.HotelPrices(i) <= 30000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 91) And (tempTotal <= 100) Then
                                    ' As in the index-1 case, a count from 91 to 100 keeps every
                                    ' record that passed the name, group and Balance tests,
                                    ' whatever its price.
                                    For j = 0 To 2000
                                        If (ProductNames(j) = String.Empty) Then
                                            ProductNames(j) = RecordStore.HotelNames(i)
                                            ProductCodes(j) = RecordStore.HotelGroups(i)
                                            ProductDetails(j) = RecordStore.HotelDetails(i)
                                            ProductPrices(j) = RecordStore.HotelPrices(i)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next

                        ' All rows for this group are in place before the single sort, and the
                        ' copy that follows takes the first jumlahHotel names in the sorted order.
                        SortProductsByPrice(priceComparer)
                        For i = 0 To jumlahHotel - 1
                            BookingNames(i) = ProductNames(i)
                        Next

                    ' This is the group case for comboBox74 index 3, with the same tests and caps
                    ' as the index-1 case but using i3 as the count.
                    Case StringDecoder.GetString(1203340685)
                        namaHotel = StringDecoder.GetString(1203340685)
                        tempTotal = i3
                        For i = 0 To 2000 'hotel'
                            ' Rows are filled from slot 0 upward, because the reset left every
                            ' slot free and only this group's records are added in this run.
                            If (RecordStore.HotelNames(i) <> String.Empty) And (RecordStore.HotelGroups(i) = namaHotel) And (RecordStore.HotelPrices(i) >= Balance) Then
                                If (tempTotal >= 0) And (tempTotal <= 10) Then
                                    ' Example: with i3 at 5 and Balance at 1000, only records
                                    ' priced from 1000 to 3000 become rows here.
                                    If (RecordStore.HotelPrices(i) <= 3000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 11) And (tempTotal <= 20) Then
                                    If (RecordStore.HotelPrices(i) <= 5000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 21) And (tempTotal <= 30) Then
                                    If (RecordStore.HotelPrices(i) <= 7000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 31) And (tempTotal <= 40) Then
                                    If (RecordStore.HotelPrices(i) <= 9000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 41) And (tempTotal <= 50) Then
                                    If (RecordStore.HotelPrices(i) <= 12000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 51) And (tempTotal <= 60) Then
                                    If (RecordStore.HotelPrices(i) <= 15000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 61) And (tempTotal <= 70) Then
                                    If (RecordStore.HotelPrices(i) <= 20000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 71) And (tempTotal <= 80) Then
                                    If (RecordStore.HotelPrices(i) <= 25000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 81) And (tempTotal <= 90) Then
                                    If (RecordStore.HotelPrices(i) <= 30000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 91) And (tempTotal <= 100) Then
                                    For j = 0 To 2000
                                        If (ProductNames(j) = String.Empty) Then
                                            ProductNames(j) = RecordStore.HotelNames(i)
                                            ProductCodes(j) = RecordStore.HotelGroups(i)
                                            ProductDetails(j) = RecordStore.HotelDetails(i)
                                            ProductPrices(j) = RecordStore.HotelPrices(i)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next

                        ' The sort and copy steps are the same as in the other group cases.
                        SortProductsByPrice(priceComparer)
                        For i = 0 To jumlahHotel - 1
                            BookingNames(i) = ProductNames(i)
                        Next

                    ' This is the group case for comboBox74 index 4, with the same tests and caps
                    ' but using i4 as the count.
                    Case StringDecoder.GetString(1203340690)
                        namaHotel = StringDecoder.GetString(1203340690)
                        tempTotal = i4
                        For i = 0 To 2000 'hotel'
                            ' As in the other group cases, a record whose HotelGroups entry
                            ' belongs to another group is skipped, whatever its price.
                            If (RecordStore.HotelNames(i) <> String.Empty) And (RecordStore.HotelGroups(i) = namaHotel) And (RecordStore.HotelPrices(i) >= Balance) Then
                                If (tempTotal >= 0) And (tempTotal <= 10) Then
                                    If (RecordStore.HotelPrices(i) <= 3000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 11) And (tempTotal <= 20) Then
                                    If (RecordStore.HotelPrices(i) <= 5000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 21) And (tempTotal <= 30) Then
                                    If (RecordStore.HotelPrices(i) <= 7000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 31) And (tempTotal <= 40) Then
                                    If (RecordStore.HotelPrices(i) <= 9000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 41) And (tempTotal <= 50) Then
                                    If (RecordStore.HotelPrices(i) <= 12000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 51) And (tempTotal <= 60) Then
                                    If (RecordStore.HotelPrices(i) <= 15000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 61) And (tempTotal <= 70) Then
                                    If (RecordStore.HotelPrices(i) <= 20000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 71) And (tempTotal <= 80) Then
                                    If (RecordStore.HotelPrices(i) <= 25000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 81) And (tempTotal <= 90) Then
                                    If (RecordStore.HotelPrices(i) <= 30000) Then
                                        For j = 0 To 2000
                                            If (ProductNames(j) = String.Empty) Then
                                                ProductNames(j) = RecordStore.HotelNames(i)
                                                ProductCodes(j) = RecordStore.HotelGroups(i)
                                                ProductDetails(j) = RecordStore.HotelDetails(i)
                                                ProductPrices(j) = RecordStore.HotelPrices(i)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (tempTotal >= 91) And (tempTotal <= 100) Then
                                    ' At a count of 91 to 100 this group also keeps every record
                                    ' at or above Balance, with no upper limit.
                                    For j = 0 To 2000
                                        If (ProductNames(j) = String.Empty) Then
                                            ProductNames(j) = RecordStore.HotelNames(i)
                                            ProductCodes(j) = RecordStore.HotelGroups(i)
                                            ProductDetails(j) = RecordStore.HotelDetails(i)
                                            ProductPrices(j) = RecordStore.HotelPrices(i)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next

                        ' The four product arrays are reordered together here, so ProductCodes and
                        ' ProductDetails at a given index follow the same sort as ProductNames.
                        SortProductsByPrice(priceComparer)
                        For i = 0 To jumlahHotel - 1
                            BookingNames(i) = ProductNames(i)
                        Next
                End Select

                ' The twenty buttons are blanked first, so a slot past this run's hotels shows no
                ' name from an earlier run.
                For Each slotButton As Button In New Button() {TourButton09, TourButton10, TourButton11, TourButton12, TourButton13, TourButton14, TourButton15, TourButton16, TourButton17, TourButton18, TourButton22, TourButton23, TourButton24, button02, button03, button28, TourButton25, TourButton20, TourButton21, TourButton19}
                    ' Content is replaced on all twenty buttons, so whatever each button held
                    ' before, not only text, is dropped. The array names the same twenty buttons
                    ' that the slot assignments below use.
                    slotButton.Content = String.Empty
                Next

                ' Each slot is tested on its own, so an empty name skips that button but the later
                ' slots are still checked. Nothing also fails this <> test under VB string
                ' comparison. A button whose test fails stays blank.
                If (BookingNames(0) <> String.Empty) Then
                    ' Slot 0 is shown on TourButton09. The link between a BookingNames index and a
                    ' button is fixed and does not follow the numbers in the button names, so a
                    ' change to it must be made both here and in the blanking list above.
                    TourButton09.Content = BookingNames(0)
                    ' The slot handler runs after Content is set, so anything it reads from the
                    ' button already sees the new name. The sender and e it gets are the ones that
                    ' reached this click handler, not values from the slot button.
                    ApplyChoiceSlot1(sender, e)
                End If

                If (BookingNames(1) <> String.Empty) Then
                    TourButton10.Content = BookingNames(1)
                    ApplyChoiceSlot2(sender, e)
                End If

                If (BookingNames(2) <> String.Empty) Then
                    TourButton11.Content = BookingNames(2)
                    ApplyChoiceSlot3(sender, e)
                End If

                If (BookingNames(3) <> String.Empty) Then
                    TourButton12.Content = BookingNames(3)
                    ApplyChoiceSlot4(sender, e)
                End If

                If (BookingNames(4) <> String.Empty) Then
                    TourButton13.Content = BookingNames(4)
                    ApplyChoiceSlot5(sender, e)
                End If

                If (BookingNames(5) <> String.Empty) Then
                    TourButton14.Content = BookingNames(5)
                    ApplyChoiceSlot6(sender, e)
                End If

                If (BookingNames(6) <> String.Empty) Then
                    TourButton15.Content = BookingNames(6)
                    ApplyChoiceSlot7(sender, e)
                End If

                If (BookingNames(7) <> String.Empty) Then
                    TourButton16.Content = BookingNames(7)
                    ApplyChoiceSlot8(sender, e)
                End If

                If (BookingNames(8) <> String.Empty) Then
                    TourButton17.Content = BookingNames(8)
                    ApplyChoiceSlot9(sender, e)
                End If

                If (BookingNames(9) <> String.Empty) Then
                    TourButton18.Content = BookingNames(9)
                    ApplyChoiceSlot10(sender, e)
                End If

                ' Index 10 is the last slot to call an ApplyChoiceSlot method, which here is
                ' ApplyChoiceSlot11.
                If (BookingNames(10) <> String.Empty) Then
                    TourButton22.Content = BookingNames(10)
                    ApplyChoiceSlot11(sender, e)
                End If

                ' From index 11 on, the method called is SelectSlotNClick, with N equal to the
                ' BookingNames index, instead of an ApplyChoiceSlot method.
                If (BookingNames(11) <> String.Empty) Then
                    TourButton23.Content = BookingNames(11)
                    SelectSlot11Click(sender, e)
                End If

                If (BookingNames(12) <> String.Empty) Then
                    TourButton24.Content = BookingNames(12)
                    SelectSlot12Click(sender, e)
                End If

                ' button02, button03 and button28 sit in the middle of the slot order, at indexes
                ' 13 to 15, between TourButton24 and TourButton25.
                If (BookingNames(13) <> String.Empty) Then
                    button02.Content = BookingNames(13)
                    SelectSlot13Click(sender, e)
                End If

                If (BookingNames(14) <> String.Empty) Then
                    button03.Content = BookingNames(14)
                    SelectSlot14Click(sender, e)
                End If

                If (BookingNames(15) <> String.Empty) Then
                    button28.Content = BookingNames(15)
                    SelectSlot15Click(sender, e)
                End If

                If (BookingNames(16) <> String.Empty) Then
                    TourButton25.Content = BookingNames(16)
                    SelectSlot16Click(sender, e)
                End If

                If (BookingNames(17) <> String.Empty) Then
                    TourButton20.Content = BookingNames(17)
                    SelectSlot17Click(sender, e)
                End If

                If (BookingNames(18) <> String.Empty) Then
                    TourButton21.Content = BookingNames(18)
                    SelectSlot18Click(sender, e)
                End If

                ' Index 19, on TourButton19, is the last slot. BookingNames needs at least 20
                ' elements for these tests. With fewer, the first test past its end throws, and
                ' the earlier slots stay shown when the Catch logs the error.
                If (BookingNames(19) <> String.Empty) Then
                    TourButton19.Content = BookingNames(19)
                    SelectSlot19Click(sender, e)
                End If
            End If

        Catch ex As Exception
            ' Every exception is caught and only logged, so the user sees no message and the
            ' handler returns normally. The entry joins a StringDecoder prefix, ex.Message, a
            ' second StringDecoder string and ex.ToString, which adds the exception type and stack
            ' trace.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' This runs after Yes, after No and after an exception alike. It sets _isRestoring to
            ' False even when this call never set it, as when the user answers No.
            _isRestoring = False
            ' The assignments from here on touch only locals, and Nothing stores 0 in the Integer
            ' ones. The shared arrays and the buttons keep whatever the run left, including a
            ' partly rebuilt state after an exception.
            i = Nothing
            k = Nothing
            j = Nothing
            temp = Nothing
            temp1 = Nothing
            style = Nothing
            response = Nothing
            tempHotel = Nothing
            total = Nothing
            namaHotel = Nothing
            i1 = Nothing
            i2 = Nothing
            i3 = Nothing
            i4 = Nothing
            tempTotal = Nothing
            priceComparer = Nothing
            jumlahHotel = Nothing
            itemHotel = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Puts the four product arrays in one order, using ProductPrices as the key for all three
    ''' sorts and the given comparer for each. It must run after the arrays are filled and before
    ''' BookingNames is copied from ProductNames.
    ''' </summary>
    Private Sub SortProductsByPrice(comparer As LegacyRecordTables.ReverseCaseInsensitiveComparer)
        ' Array.Sort reorders the key array as well as the items, so the codes sort is given a
        ' copy of the prices. Sorting ProductPrices itself here would leave the later sorts with
        ' keys already in order, and the details and names would not follow the codes.
        Dim keys As Array = CType(ProductPrices.Clone(), Array)
        ' The items array must have at least as many elements as the keys, or Array.Sort throws
        ' ArgumentException, so ProductCodes needs at least as many slots as ProductPrices. An
        ' exception thrown inside the comparer comes out of Array.Sort as
        ' InvalidOperationException.
        Array.Sort(keys, ProductCodes, comparer)
        ' A fresh copy of the unsorted prices is needed, because the sort above left keys in
        ' sorted order.
        keys = CType(ProductPrices.Clone(), Array)
        Array.Sort(keys, ProductDetails, comparer)
        ' ProductPrices is sorted last, in place, taking ProductNames with it, so the prices end
        ' in the same key order that the two copies above were sorted into.
        Array.Sort(ProductPrices, ProductNames, comparer)
    End Sub

End Class
