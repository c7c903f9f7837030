' Fills listBox05 by filtering the records held in RecordStore's parallel arrays aoh, aoi, aoj and
' aok into this control's slot arrays ProductNames, ProductCodes, ProductCountries and
' ProductPrices, then copying those into the list. A level read from one of two sets of
' RecordStore arrays, chosen by DataFileImporter.IntValueThree and indexed by
' DataFileImporter.IntValueTwo, picks an upper bound on aok from a ten-step tier table. Balance,
' parsed from longUpDown01, sets a lower bound on two of the three filter paths. The region and
' selection strings decide whether records are matched on one category, on all four categories, or
' on a category plus a country. The list then shows either the matched names or the distinct
' countries of those matches, depending on showTours.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.ComponentModel
Imports System.Net.Mail

Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Runs parallel to ProductNames, ProductCodes and ProductPrices by slot index and receives the
    ''' aoj value of each matched record; it is read again only when showTours is False, to build
    ''' the list of distinct countries.
    ''' </summary>
    Dim ProductCountries() As String

    ''' <summary>
    ''' region picks which level is read and which of the three filter paths runs; an empty
    ''' selection is replaced by the item currently selected in listBox05; showTours chooses between
    ''' listing matched names and listing their distinct countries.
    ''' </summary>
    Private Sub FillResults(ByVal region As String, ByVal selection As String, ByVal showTours As Boolean) ' Filter Tour Programs
        ' The thread culture is set before any parsing, so the CLng conversion of
        ' longUpDown01.Text below reads digits and separators by this culture rather than the
        ' machine default.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim category As String
        Dim index As Integer = 0 : Dim groupIndex As Integer = 0 : Dim slot As Integer = 0
        Dim firstLevel, secondLevel, thirdLevel, fourthLevel, level As Integer
        Dim totalLevel As Integer = 0
        category = String.Empty
        firstLevel = 0 : secondLevel = 0 : thirdLevel = 0 : fourthLevel = 0 : level = 0
        Try
            ' A non-numeric or out-of-range text throws here and goes straight to the Catch, so
            ' the list and the slot arrays keep their previous contents.
            Balance = CLng(Me.longUpDown01.Text)
            ' The selection is read before the list is cleared on the next line, because clearing
            ' drops the selected item; with nothing selected, SelectedIndex is -1, the indexer
            ' throws, and the error is only logged.
            If selection = String.Empty Then selection = CStr(Me.listBox05.Items(Me.listBox05.SelectedIndex))
            Me.listBox05.Items.Clear()

            ' Every slot from 0 to 2000 is emptied so that the first-free-slot searches below
            ' start at slot 0; the four arrays must each hold at least 2001 elements or this loop
            ' throws into the Catch.
            For slot = 0 To 2000
                Me.ProductNames(slot) = Nothing : Me.ProductCodes(slot) = Nothing : Me.ProductCountries(slot) = Nothing : Me.ProductPrices(slot) = Nothing
            Next
            ' Both branches read the same four-way split of levels from RecordStore, indexed by
            ' IntValueTwo, and differ only in which arrays they use; any other IntValueThree value
            ' leaves every level at 0, which falls in the lowest tier and caps aok at 3000.
            If DataFileImporter.IntValueThree = 1 Then
                ' Each of the first four region strings sets one level and adds that same value to
                ' totalLevel, so totalLevel equals that one level; the fifth string sets all four
                ' levels but leaves totalLevel at 0, which is harmless because totalLevel is read
                ' only on the path where region is not that fifth string.
                Select Case region
                    Case StringDecoder.GetString(1203340776)
                        totalLevel += RecordStore.vi(DataFileImporter.IntValueTwo)
                        firstLevel = RecordStore.vi(DataFileImporter.IntValueTwo)
                    Case StringDecoder.GetString(1203340676)
                        totalLevel += RecordStore.vj(DataFileImporter.IntValueTwo)
                        secondLevel = RecordStore.vj(DataFileImporter.IntValueTwo)
                    Case StringDecoder.GetString(1203340685)
                        totalLevel += RecordStore.vl(DataFileImporter.IntValueTwo)
                        thirdLevel = RecordStore.vl(DataFileImporter.IntValueTwo)
                    Case StringDecoder.GetString(1203340690)
                        totalLevel += RecordStore.vk(DataFileImporter.IntValueTwo)
                        fourthLevel = RecordStore.vk(DataFileImporter.IntValueTwo)
                    Case StringDecoder.GetString(1203324620)
                        firstLevel = RecordStore.vi(DataFileImporter.IntValueTwo)
                        secondLevel = RecordStore.vj(DataFileImporter.IntValueTwo)
                        thirdLevel = RecordStore.vl(DataFileImporter.IntValueTwo)
                        fourthLevel = RecordStore.vk(DataFileImporter.IntValueTwo)
                End Select
            ElseIf DataFileImporter.IntValueThree = 2 Then
                Select Case region
                    Case StringDecoder.GetString(1203340776)
                        totalLevel += RecordStore.aag(DataFileImporter.IntValueTwo)
                        firstLevel = RecordStore.aag(DataFileImporter.IntValueTwo)
                    Case StringDecoder.GetString(1203340676)
                        totalLevel += RecordStore.aah(DataFileImporter.IntValueTwo)
                        secondLevel = RecordStore.aah(DataFileImporter.IntValueTwo)
                    Case StringDecoder.GetString(1203340685)
                        totalLevel += RecordStore.aaj(DataFileImporter.IntValueTwo)
                        thirdLevel = RecordStore.aaj(DataFileImporter.IntValueTwo)
                    Case StringDecoder.GetString(1203340690)
                        totalLevel += RecordStore.aai(DataFileImporter.IntValueTwo)
                        fourthLevel = RecordStore.aai(DataFileImporter.IntValueTwo)
                    Case StringDecoder.GetString(1203324620)
                        firstLevel = RecordStore.aag(DataFileImporter.IntValueTwo)
                        secondLevel = RecordStore.aah(DataFileImporter.IntValueTwo)
                        thirdLevel = RecordStore.aaj(DataFileImporter.IntValueTwo)
                        fourthLevel = RecordStore.aai(DataFileImporter.IntValueTwo)
                End Select
            End If
            ' The fifth region string selects the per-category path, in which each record is
            ' judged by its own category's level; any other region goes to the single-category
            ' path that uses totalLevel.
            If region = StringDecoder.GetString(1203324620) Then
                ' If selection is one of the four category strings, records from all four
                ' categories are gathered; otherwise selection is treated as a country name and
                ' looked up in CountryNames.
                If selection = StringDecoder.GetString(1203340776) Or selection = StringDecoder.GetString(1203340676) Or selection = StringDecoder.GetString(1203340685) Or selection = StringDecoder.GetString(1203340690) Then

                    ' Categories are visited in a fixed order, and each match takes the first free
                    ' slot, so ProductNames ends up grouped by category in this order and, within
                    ' a category, in RecordStore index order.
                    For groupIndex = 0 To 3
                        If groupIndex = 0 Then
                            category = StringDecoder.GetString(1203340776) : level = firstLevel
                        ElseIf groupIndex = 1 Then
                            category = StringDecoder.GetString(1203340676) : level = secondLevel
                        ElseIf groupIndex = 2 Then
                            category = StringDecoder.GetString(1203340685) : level = thirdLevel
                        ElseIf groupIndex = 3 Then
                            category = StringDecoder.GetString(1203340690) : level = fourthLevel
                        End If

                        For index = 0 To 2000
                            ' A record passes this first test when its aoh entry is non-empty, its
                            ' aoi equals the current category and its aok is at least Balance; the
                            ' tier test below then adds an upper bound, so for example Balance
                            ' 4000 with level 15 keeps only records whose aok lies from 4000 to
                            ' 5000.
                            If RecordStore.aoh(index) <> String.Empty And RecordStore.aoi(index) = category And RecordStore.aok(index) >= Balance Then

                                ' Tier table, identical on all three paths: levels 0 to 10 allow
                                ' aok up to 3000, 11 to 20 up to 5000, 21 to 30 up to 7000, 31 to
                                ' 40 up to 9000, 41 to 50 up to 12000, 51 to 60 up to 15000, 61 to
                                ' 70 up to 20000, 71 to 80 up to 25000, 81 to 90 up to 30000, and
                                ' 91 to 100 have no upper limit; a level below 0 or above 100
                                ' matches no tier and adds nothing.
                                If (level >= 0 And level <= 10) Then
                                    If RecordStore.aok(index) <= 3000 Then
                                        ' A slot holding Nothing compares equal to String.Empty
                                        ' under Visual Basic string comparison, so the slots
                                        ' cleared at the start count as free; if all 2001 slots
                                        ' are taken, the record is not stored.
                                        For slot = 0 To 2000
                                            If ProductNames(slot) = String.Empty Then
                                                ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (level >= 11 And level <= 20) Then
                                    If RecordStore.aok(index) <= 5000 Then
                                        For slot = 0 To 2000
                                            If ProductNames(slot) = String.Empty Then
                                                ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (level >= 21 And level <= 30) Then
                                    If RecordStore.aok(index) <= 7000 Then
                                        For slot = 0 To 2000
                                            If ProductNames(slot) = String.Empty Then
                                                ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (level >= 31 And level <= 40) Then
                                    If RecordStore.aok(index) <= 9000 Then
                                        For slot = 0 To 2000
                                            If ProductNames(slot) = String.Empty Then
                                                ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (level >= 41 And level <= 50) Then
                                    If RecordStore.aok(index) <= 12000 Then
                                        For slot = 0 To 2000
                                            If ProductNames(slot) = String.Empty Then
                                                ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (level >= 51 And level <= 60) Then
                                    If RecordStore.aok(index) <= 15000 Then
                                        For slot = 0 To 2000
                                            If ProductNames(slot) = String.Empty Then
                                                ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (level >= 61 And level <= 70) Then
                                    If RecordStore.aok(index) <= 20000 Then
                                        For slot = 0 To 2000
                                            If ProductNames(slot) = String.Empty Then
                                                ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (level >= 71 And level <= 80) Then
                                    If RecordStore.aok(index) <= 25000 Then
                                        For slot = 0 To 2000
                                            If ProductNames(slot) = String.Empty Then
                                                ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (level >= 81 And level <= 90) Then
                                    If RecordStore.aok(index) <= 30000 Then
                                        For slot = 0 To 2000
                                            If ProductNames(slot) = String.Empty Then
                                                ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf (level >= 91 And level <= 100) Then
                                    ' The top tier skips the aok ceiling, so any record that
                                    ' passed the Balance test is stored.
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    Next
                Else
                    ' Clearing again here has no effect on the result, since the list was already
                    ' emptied at the start and is refilled only after filtering.
                    Me.listBox05.Items.Clear()
                    ' Looks up the category and level of the selected country in the CountryNames
                    ' and CountryCodes arrays, entries 0 to 70; if several entries carry that
                    ' name, the last one wins, and if none does, category stays empty and level
                    ' stays 0, so only records with an empty aoi can pass, capped at 3000.
                    For index = 0 To 70
                        If CountryNames(index) = selection Then
                            If CountryCodes(index) = StringDecoder.GetString(1203340776) Then
                                category = StringDecoder.GetString(1203340776) : level = firstLevel
                            ElseIf CountryCodes(index) = StringDecoder.GetString(1203340676) Then
                                category = StringDecoder.GetString(1203340676) : level = secondLevel
                            ElseIf CountryCodes(index) = StringDecoder.GetString(1203340685) Then
                                category = StringDecoder.GetString(1203340685) : level = thirdLevel
                            ElseIf CountryCodes(index) = StringDecoder.GetString(1203340690) Then
                                category = StringDecoder.GetString(1203340690) : level = fourthLevel
                            End If
                        End If
                    Next


                    For index = 0 To 2000
                        ' Same test as on the all-categories path, plus the record's aoj must
                        ' equal the selected country name, so only tours of that country within
                        ' the category are kept.
                        If RecordStore.aoh(index) <> String.Empty And RecordStore.aoi(index) = category And RecordStore.aoj(index) = selection And RecordStore.aok(index) >= Balance Then

                            ' Uses the level of the country's own category, so a country whose
                            ' category has level 45 admits records whose aok lies from Balance up
                            ' to 12000.
                            If (level >= 0 And level <= 10) Then
                                If RecordStore.aok(index) <= 3000 Then
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            ElseIf (level >= 11 And level <= 20) Then
                                If RecordStore.aok(index) <= 5000 Then
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            ElseIf (level >= 21 And level <= 30) Then
                                If RecordStore.aok(index) <= 7000 Then
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            ElseIf (level >= 31 And level <= 40) Then
                                If RecordStore.aok(index) <= 9000 Then
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            ElseIf (level >= 41 And level <= 50) Then
                                If RecordStore.aok(index) <= 12000 Then
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            ElseIf (level >= 51 And level <= 60) Then
                                If RecordStore.aok(index) <= 15000 Then
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            ElseIf (level >= 61 And level <= 70) Then
                                If RecordStore.aok(index) <= 20000 Then
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            ElseIf (level >= 71 And level <= 80) Then
                                If RecordStore.aok(index) <= 25000 Then
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            ElseIf (level >= 81 And level <= 90) Then
                                If RecordStore.aok(index) <= 30000 Then
                                    For slot = 0 To 2000
                                        If ProductNames(slot) = String.Empty Then
                                            ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                        End If
                                    Next
                                End If
                            ElseIf (level >= 91 And level <= 100) Then
                                ' No aok ceiling in the top tier; every record that passed the
                                ' test above is stored in the next free slot.
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Else
                Me.listBox05.Items.Clear()
                If selection = StringDecoder.GetString(1203340776) Then
                    selection = StringDecoder.GetString(1203341545)
                ElseIf selection = StringDecoder.GetString(1203340676) Then
                    selection = StringDecoder.GetString(1203348678)
                ElseIf selection = StringDecoder.GetString(1203340685) Then
                    selection = StringDecoder.GetString(1203348735)
                ElseIf selection = StringDecoder.GetString(1203340690) Then
                    selection = StringDecoder.GetString(1203349238)
                End If

                ' On this path records are matched only by aoi equal to region, with no Balance
                ' lower bound and no country filter; for example, when region is the first
                ' category string and its level read above is 35, totalLevel is 35 and records up
                ' to 9000 are kept.
                For index = 0 To 2000
                    If RecordStore.aoh(index) <> String.Empty And RecordStore.aoi(index) = region Then
                        ' totalLevel drives the same tier table as the other paths; since it holds
                        ' a single category's level, the bands come out the same as when that
                        ' category is handled on the per-category path.
                        If (totalLevel >= 0 And totalLevel <= 10) Then
                            If RecordStore.aok(index) <= 3000 Then
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        ElseIf (totalLevel >= 11 And totalLevel <= 20) Then
                            If RecordStore.aok(index) <= 5000 Then
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        ElseIf (totalLevel >= 21 And totalLevel <= 30) Then
                            If RecordStore.aok(index) <= 7000 Then
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        ElseIf (totalLevel >= 31 And totalLevel <= 40) Then
                            If RecordStore.aok(index) <= 9000 Then
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        ElseIf (totalLevel >= 41 And totalLevel <= 50) Then
                            If RecordStore.aok(index) <= 12000 Then
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        ElseIf (totalLevel >= 51 And totalLevel <= 60) Then
                            If RecordStore.aok(index) <= 15000 Then
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        ElseIf (totalLevel >= 61 And totalLevel <= 70) Then
                            If RecordStore.aok(index) <= 20000 Then
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        ElseIf (totalLevel >= 71 And totalLevel <= 80) Then
                            If RecordStore.aok(index) <= 25000 Then
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        ElseIf (totalLevel >= 81 And totalLevel <= 90) Then
                            If RecordStore.aok(index) <= 30000 Then
                                For slot = 0 To 2000
                                    If ProductNames(slot) = String.Empty Then
                                        ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                    End If
                                Next
                            End If
                        ElseIf (totalLevel >= 91 And totalLevel <= 100) Then
                            ' Top tier: every record of this region is stored in the next free
                            ' slot, whatever its aok.
                            For slot = 0 To 2000
                                If ProductNames(slot) = String.Empty Then
                                    ProductNames(slot) = RecordStore.aoh(index) : ProductCodes(slot) = RecordStore.aoi(index) : ProductCountries(slot) = RecordStore.aoj(index) : ProductPrices(slot) = RecordStore.aok(index) : Exit For
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            ' Copies the non-empty names into the list in slot order, which is the order the
            ' filter paths filled them; slots left empty are skipped.
            For slot = 0 To 2000
                If Not ProductNames(slot) = String.Empty Then
                    Me.listBox05.Items.Add(Me.ProductNames(slot))
                End If
            Next

            ' Replaces the names with one fixed leading entry followed by each distinct
            ' ProductCountries value, in the order first seen in the slots.
            If showTours = False Then
                Me.listBox05.Items.Clear() : Me.listBox05.Items.Add(StringDecoder.GetString(1203339393))
                For slot = 0 To 2000
                    If Not ProductNames(slot) = String.Empty Then
                        If Me.listBox05.Items.Count = 0 Then
                            Me.listBox05.Items.Add(Me.ProductCountries(slot))
                        Else
                            ' Scans the existing items for this country; a match ends the scan,
                            ' and reaching the last item without a match appends it, so with items
                            ' X and A, country B is compared to X, then to A, and is added after
                            ' A.
                            For index = 0 To Me.listBox05.Items.Count - 1
                                If Me.ProductCountries(slot) = Me.listBox05.Items(index).ToString Then
                                    Exit For
                                ElseIf index = Me.listBox05.Items.Count - 1 Then
                                    Me.listBox05.Items.Add(Me.ProductCountries(slot))
                                End If
                            Next
                        End If
                    End If
                Next
            End If

        Catch wex As Exception
            ' Any exception in the block above lands here and is only logged with its message and
            ' full text; the list may be left cleared or partly filled, depending on where the
            ' failure happened.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + wex.Message + StringDecoder.GetString(1203339491) + wex.ToString)
        Finally
            ' Balance is not among the values reset here, so the value parsed at the start stays
            ' set after the call, as do the slot arrays and the list.
            index = 0 : groupIndex = 0 : slot = 0 : totalLevel = 0 : category = Nothing : firstLevel = 0 : secondLevel = 0 : thirdLevel = 0 : fourthLevel = 0 : level = 0
        End Try
    End Sub

End Class
