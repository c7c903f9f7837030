' Fills the album release screen's artwork slots and budget fields from the artist ratings held in
' RecordStore, always reading the row whose first index is DataFileImporter.IntValueSix.
' ArrangeArtworkSlots packs the named artists of that row into sixteen slots, orders them by the
' rounded mean of their three ratings, writes each name into its own label and takes it out of
' cboArtbudget. CalculateBudgetTotals asks for confirmation, turns four stored budget levels into
' base amounts through fixed bands of ten, and cuts all four by one percentage drawn from the
' artists' average ratings before pushing them into paired text boxes and sliders. The remaining
' handlers switch the third amount between its slider and text box views, and set the same three
' RecordStore fields from several input events on cat1 to cat4. Both calculation handlers set the
' thread culture first and pass any exception to ScoreHelpers.WriteErrorLog instead of letting it
' escape.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl

    ''' <summary>
    ''' Each click changes cboArtbudget for good: names removed on an earlier click are not put
    ''' back, so a second click with the same data removes nothing more, while the labels for filled
    ''' slots are written again each time.
    ''' </summary>
    Private Sub ArrangeArtworkSlots(e As Object, [as] As RoutedEventArgs) Handles ArrangeArtworkSlotsButton.Click
        'Set culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Count walks the source positions in RecordStore and Count2 the packed slots; both run
        ' from 0 to 15.
        Dim Count, Count2 As Integer
        ' TargetSum and SourceArray are parallel: slot i of one holds the rating mean of the
        ' artist named in slot i of the other, and unused slots stay at 0 and Nothing.
        Dim TargetSum(15) As Integer
        Dim SourceArray(15) As String
        ' Passed to Array.Sort as the key comparer, so its ordering decides which artist lands in
        ' slot 0 and therefore in InfoLabel3.
        Dim mySortComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer

        Try
            'Get sum of the three artist ratings
            For Count = 0 To 15
                ' A Nothing entry is treated as empty here too, because VB compares a Nothing
                ' string as equal to String.Empty.
                If RecordStore.ArtistNames(DataFileImporter.IntValueSix, Count) <> String.Empty Then
                    For Count2 = 0 To 15
                        ' Finds the first free slot. Since slots fill from 0 upward, the k-th
                        ' named artist lands in slot k-1 and gaps in RecordStore are closed up; a
                        ' name that appears twice gets two slots.
                        If SourceArray(Count2) = String.Empty Then
                            SourceArray(Count2) = RecordStore.ArtistNames(DataFileImporter.IntValueSix, Count)
                            ' Plain Integer addition of the three ratings, for example 70 + 55 +
                            ' 62 = 187.
                            TargetSum(Count2) = RecordStore.ArtistStyle(DataFileImporter.IntValueSix, Count) + RecordStore.ArtistProfessionalism(DataFileImporter.IntValueSix, Count) + RecordStore.ArtistGeneral(DataFileImporter.IntValueSix, Count)
                            ' The Double quotient is converted back to Integer on assignment,
                            ' which rounds to the nearest value rather than truncating: 187 / 3 =
                            ' 62.33 stores 62, while 188 / 3 = 62.67 stores 63.
                            TargetSum(Count2) = TargetSum(Count2) / 3
                            Exit For
                        End If
                    Next
                End If
            Next

            ' Sorts TargetSum with mySortComparer and moves each SourceArray entry along with its
            ' key, so name and mean stay paired. Unused slots take part with key 0, so where they
            ' end up depends on the comparer, and the checks below skip them wherever they land.
            Array.Sort(TargetSum, SourceArray, mySortComparer)

            ' Each of the sixteen blocks below has the same shape and differs only in slot index
            ' and target label. A label whose slot is empty is not touched and keeps whatever it
            ' showed before.
            If SourceArray(0) <> String.Empty Then
                InfoLabel3.Content = SourceArray(0)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(0) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            ' InfoLabel numbers rise through odd values slot by slot, except that slots 5 and 14
            ' go to lblArt6 and lblArt15.
            If SourceArray(1) <> String.Empty Then
                InfoLabel5.Content = SourceArray(1)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(1) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(2) <> String.Empty Then
                InfoLabel7.Content = SourceArray(2)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(2) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(3) <> String.Empty Then
                InfoLabel9.Content = SourceArray(3)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(3) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(4) <> String.Empty Then
                InfoLabel11.Content = SourceArray(4)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(4) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(5) <> String.Empty Then
                ' Slot 5 is the first of the two slots written to an lblArt label instead of an
                ' InfoLabel.
                lblArt6.Content = SourceArray(5)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(5) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(6) <> String.Empty Then
                InfoLabel15.Content = SourceArray(6)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(6) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(7) <> String.Empty Then
                InfoLabel17.Content = SourceArray(7)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(7) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(8) <> String.Empty Then
                InfoLabel19.Content = SourceArray(8)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(8) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(9) <> String.Empty Then
                InfoLabel21.Content = SourceArray(9)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(9) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(10) <> String.Empty Then
                InfoLabel23.Content = SourceArray(10)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(10) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(11) <> String.Empty Then
                InfoLabel25.Content = SourceArray(11)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(11) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(12) <> String.Empty Then
                InfoLabel27.Content = SourceArray(12)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(12) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(13) <> String.Empty Then
                InfoLabel29.Content = SourceArray(13)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(13) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(14) <> String.Empty Then
                ' Slot 14 goes to lblArt15, the second exception to the InfoLabel sequence.
                lblArt15.Content = SourceArray(14)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(14) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If

            If SourceArray(15) <> String.Empty Then
                ' Last slot; with sixteen named artists every label from InfoLabel3 to InfoLabel31
                ' gets a name.
                InfoLabel31.Content = SourceArray(15)

                'Remove artist with same name from cboArtBudget
                For Count = 0 To cboArtbudget.Items.Count - 1
                    If cboArtbudget.Items.Item(Count).ToString = SourceArray(15) Then
                        cboArtbudget.Items.Remove(cboArtbudget.Items.Item(Count))
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' The exception is logged and swallowed, so the user sees no message, and labels or
            ' cboArtbudget items already changed before the failure stay changed.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Resets the locals to their default values: 0 for the integers and Nothing for the
            ' arrays and the comparer.
            Count = Nothing
            Count2 = Nothing
            TargetSum = Nothing
            SourceArray = Nothing
            mySortComparer = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The four amounts are only filled when the user answers OK; on Cancel nothing on screen
    ''' changes.
    ''' </summary>
    Private Sub CalculateBudgetTotals(e As Object, [as] As RoutedEventArgs) Handles CalculateBudgetTotalsButton.Click
        'Set culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim Count, artSum, sSum, rArt, rS, index As Integer
        Dim artBudget, vSudget, rSalesRelease, rStyleRelease, realArtistSum As Integer
        Dim artOut, vOut, Negotiable, promoteOut As Long
        Dim msgStyle As MsgBoxStyle
        Dim msgResult As MsgBoxResult
        ' Every total starts at zero on each click, so amounts never carry over from an earlier
        ' run.
        index = 0
        rS = 0
        artOut = 0
        vOut = 0
        Negotiable = 0
        promoteOut = 0
        artBudget = 0
        vSudget = 0
        rStyleRelease = 0
        rSalesRelease = 0
        artSum = 0
        sSum = 0
        realArtistSum = 0
        rArt = 0
        msgStyle = MsgBoxStyle.OkOnly
        msgResult = Nothing
        Count = 0

        Try
            ' DefaultButton2 makes Cancel the preselected answer, so pressing Enter leaves the
            ' fields as they are.
            msgStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
            msgResult = MsgBox(StringDecoder.GetString(1203241360), msgStyle, StringDecoder.GetString(1203241326))

            'Calculate artBudget Suggestion
            If msgResult = MsgBoxResult.Ok Then
                ' Reads the same row of RecordStore as ArrangeArtworkSlots, so both handlers work
                ' from the same set of named artists.
                For index = 0 To 15
                    If RecordStore.ArtistNames(DataFileImporter.IntValueSix, index) <> String.Empty Then
                        artSum = artSum + RecordStore.ArtistStyle(DataFileImporter.IntValueSix, index)
                        sSum = sSum + RecordStore.ArtistProfessionalism(DataFileImporter.IntValueSix, index)
                        realArtistSum = realArtistSum + RecordStore.ArtistGeneral(DataFileImporter.IntValueSix, index)
                        ' Count ends as the number of filled slots, so gaps in the table do not
                        ' change the averages below.
                        Count = Count + 1
                    End If
                Next

                ' IntValueThree picks which set of stored levels is read. Any value other than 1
                ' or 2 leaves all four levels at 0, which falls into the lowest band of each table
                ' below.
                If DataFileImporter.IntValueThree = 1 Then
                    artBudget = RecordStore.ArtBudgetLevel(_selectedIndex)
                    vSudget = RecordStore.VideoBudgetLevel(_selectedIndex)
                    rStyleRelease = RecordStore.StyleReleaseLevel(_selectedIndex)
                    rSalesRelease = RecordStore.SalesReleaseLevel(_selectedIndex)
                ElseIf DataFileImporter.IntValueThree = 2 Then
                    artBudget = RecordStore.ArtBudgetLevel2(_selectedIndex)
                    vSudget = RecordStore.VideoBudgetLevel2(_selectedIndex)
                    rStyleRelease = RecordStore.StyleReleaseLevel2(_selectedIndex)
                    rSalesRelease = RecordStore.SalesReleaseLevel2(_selectedIndex)
                End If

                ' Each level maps to a fixed base amount in bands of ten; a level below 0 or above
                ' 1000 matches no Case and leaves the amount at 0. For example, a level of 35
                ' gives 80000.
                Select Case artBudget
                    Case 0 To 10
                        artOut = artOut + 25000
                    Case 11 To 20
                        artOut = artOut + 38000
                    Case 21 To 30
                        artOut = artOut + 60000
                    Case 31 To 40
                        artOut = artOut + 80000
                    Case 41 To 50
                        artOut = artOut + 170000
                    Case 51 To 60
                        artOut = artOut + 250000
                    Case 61 To 70
                        artOut = artOut + 300000
                    Case 71 To 80
                        artOut = artOut + 550000
                    Case 81 To 90
                        artOut = artOut + 750000
                    Case 91 To 1000
                        artOut = artOut + 1700000
                End Select

                ' Same banding for the second amount with its own values: a level of 35 gives
                ' 55000.
                Select Case vSudget
                    Case 0 To 10
                        vOut = vOut + 15000
                    Case 11 To 20
                        vOut = vOut + 25000
                    Case 21 To 30
                        vOut = vOut + 40000
                    Case 31 To 40
                        vOut = vOut + 55000
                    Case 41 To 50
                        vOut = vOut + 120000
                    Case 51 To 60
                        vOut = vOut + 200000
                    Case 61 To 70
                        vOut = vOut + 250000
                    Case 71 To 80
                        vOut = vOut + 300000
                    Case 81 To 90
                        vOut = vOut + 400000
                    Case 91 To 1000
                        vOut = vOut + 600000
                End Select

                ' Same banding again; a level of 35 gives 75000.
                Select Case rStyleRelease
                    Case 0 To 10
                        Negotiable = Negotiable + 15000
                    Case 11 To 20
                        Negotiable = Negotiable + 25000
                    Case 21 To 30
                        Negotiable = Negotiable + 40000
                    Case 31 To 40
                        Negotiable = Negotiable + 75000
                    Case 41 To 50
                        Negotiable = Negotiable + 150000
                    Case 51 To 60
                        Negotiable = Negotiable + 200000
                    Case 61 To 70
                        Negotiable = Negotiable + 250000
                    Case 71 To 80
                        Negotiable = Negotiable + 380000
                    Case 81 To 90
                        Negotiable = Negotiable + 500000
                    Case 91 To 1000
                        Negotiable = Negotiable + 700000
                End Select

                ' Fourth amount with the smallest values; a level of 35 gives 40000.
                Select Case rSalesRelease
                    Case 0 To 10
                        promoteOut = promoteOut + 7000
                    Case 11 To 20
                        promoteOut = promoteOut + 12000
                    Case 21 To 30
                        promoteOut = promoteOut + 25000
                    Case 31 To 40
                        promoteOut = promoteOut + 40000
                    Case 41 To 50
                        promoteOut = promoteOut + 60000
                    Case 51 To 60
                        promoteOut = promoteOut + 150000
                    Case 61 To 70
                        promoteOut = promoteOut + 200000
                    Case 71 To 80
                        promoteOut = promoteOut + 250000
                    Case 81 To 90
                        promoteOut = promoteOut + 450000
                    Case 91 To 1000
                        promoteOut = promoteOut + 600000
                End Select

                ' "/" here is Double division, so the average can be fractional. It is rounded
                ' down to a whole number so that it always falls in one Case range. With
                ' no named artist, Count stays 0, 0/0 gives NaN, and no Case matches.
                Select Case Math.Floor(artSum / Count)
                    Case 0 To 10
                        rArt = 22
                    Case 11 To 20
                        rArt = 19
                    Case 21 To 30
                        rArt = 16
                    Case 31 To 40
                        rArt = 12
                    Case 41 To 50
                        rArt = 8
                    Case 51 To 60
                        rArt = 5
                    Case 61 To 70
                        rArt = 4
                    Case 71 To 80
                        rArt = 2
                    Case 81 To 90
                        rArt = 0
                    Case 91 To 1000
                        rArt = 0
                End Select

                ' Second share, added to rArt; a low average of the second rating adds up to 25.
                Select Case Math.Floor(sSum / Count)
                    Case 0 To 10
                        rArt = rArt + 25
                    Case 11 To 20
                        rArt = rArt + 22
                    Case 21 To 30
                        rArt = rArt + 20
                    Case 31 To 40
                        rArt = rArt + 16
                    Case 41 To 50
                        rArt = rArt + 12
                    Case 51 To 60
                        rArt = rArt + 9
                    Case 61 To 70
                        rArt = rArt + 5
                    Case 71 To 80
                        rArt = rArt + 2
                    Case 81 To 90
                        rArt = rArt + 0
                    Case 91 To 1000
                        rArt = rArt + 0
                End Select

                ' Third share. Together the three tables give rArt from 0, when the first two
                ' averages are above 80 and the third above 70, up to 22 + 25 + 10 = 57.
                Select Case Math.Floor(realArtistSum / Count)
                    Case 0 To 10
                        rArt = rArt + 10
                    Case 11 To 20
                        rArt = rArt + 8
                    Case 21 To 30
                        rArt = rArt + 7
                    Case 31 To 40
                        rArt = rArt + 5
                    Case 41 To 50
                        rArt = rArt + 3
                    Case 51 To 60
                        rArt = rArt + 2
                    Case 61 To 70
                        rArt = rArt + 1
                    Case 71 To 80
                        rArt = rArt + 0
                    Case 81 To 90
                        rArt = rArt + 0
                    Case 91 To 1000
                        rArt = rArt + 0
                End Select

                ' Cuts each amount by rArt percent, with CLng rounding the cut to a whole number.
                ' Example: art level 35 gives 80000; averages 45, 25 and 65 give rArt = 8 + 20 + 1
                ' = 29, so the cut is 80000 * 29 / 100 = 23200 and artOut becomes 56800. With rArt
                ' at 0, as when no artist is named, every amount keeps its band value.
                artOut = artOut - CLng(artOut * rArt / 100)
                vOut = vOut - CLng(vOut * rArt / 100)
                Negotiable = Negotiable - CLng(Negotiable * rArt / 100)
                promoteOut = promoteOut - CLng(promoteOut * rArt / 100)

                ' Assigning a Long to Text formats it with the culture set at the start of this
                ' handler. The slider gets the same number, and WPF coerces a Slider's Value into
                ' its Minimum to Maximum range, so the slider can show a smaller figure than the
                ' text box.
                AlbumTextBox2.Text = artOut
                AlbumSlider1.Value = artOut

                AlbumTextBox3.Text = vOut
                AlbumSlider2.Value = vOut

                AlbumTextBox4.Text = Negotiable
                AlbumSlider3.Value = Negotiable

                txtPromote.Text = promoteOut
                AlbumSlider4.Value = promoteOut
            End If
        Catch ex As Exception
            ' Logged only; if the failure comes part way through the assignments above, earlier
            ' fields already show new values while later ones keep their old ones.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Resets the numeric locals to 0 before the handler returns.
            index = Nothing
            rS = Nothing
            artOut = Nothing
            vOut = Nothing
            Negotiable = Nothing
            promoteOut = Nothing
            artBudget = Nothing
            vSudget = Nothing
            rStyleRelease = Nothing
            rSalesRelease = Nothing
            artSum = Nothing
            sSum = Nothing
            realArtistSum = Nothing
            rArt = Nothing
        End Try
    End Sub

    '-------------------------------------------------Numeric--------------------------------------------------------------
    Private Sub ShowSummaryPanel2(e As Object, [as] As RoutedEventArgs) Handles ShowSummaryPanel2Button.Click
        ' Shows the slider for the third amount and collapses its text box, which also frees its
        ' layout space. ShowDetailPanel does the reverse, so after either click exactly one of the
        ' pair is visible.
        AlbumSlider3.Visibility = Windows.Visibility.Visible
        AlbumTextBox4.Visibility = Windows.Visibility.Collapsed
    End Sub

    Private Sub ShowDetailPanel(e As Object, [as] As RoutedEventArgs) Handles ShowDetailPanelButton.Click
        ' Switches the same pair the other way, leaving the text box as the only view of the third
        ' amount.
        AlbumSlider3.Visibility = Windows.Visibility.Collapsed
        AlbumTextBox4.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' The eight handlers from here on, on cat1 to cat4 and different key and mouse events, all
    ''' write the same three RecordStore fields with the same values, so repeated or overlapping
    ''' events end in the same state. A change to one has to be copied to all of them to keep the
    ''' controls behaving alike.
    ''' </summary>
    Private Sub ResetSelectionOnKeyDown(e As Object, [as] As Input.KeyEventArgs) Handles cat1.KeyDown
        RecordStore.bkSlide = 15
        RecordStore.ModuleChoosen = StringDecoder.GetString(1203310482)
        RecordStore.saveNotifySwitch = True
    End Sub

    ''' <summary>
    ''' The mouse counterpart for cat1; a click and a key press on it leave identical state.
    ''' </summary>
    Private Sub ResetSelectionOnMouseDown(e As Object, [as] As Input.MouseButtonEventArgs) Handles cat1.MouseLeftButtonDown
        RecordStore.bkSlide = 15
        RecordStore.ModuleChoosen = StringDecoder.GetString(1203310482)
        RecordStore.saveNotifySwitch = True
    End Sub

    ''' <summary>
    ''' cat2 reacts on release rather than press, both for keys and for the left mouse button.
    ''' </summary>
    Private Sub ResetSelectionOnKeyUp(e As Object, [as] As Input.KeyEventArgs) Handles cat2.KeyUp
        RecordStore.bkSlide = 15
        RecordStore.ModuleChoosen = StringDecoder.GetString(1203310482)
        RecordStore.saveNotifySwitch = True
    End Sub

    Private Sub ResetSelectionOnMouseUp(e As Object, [as] As Input.MouseButtonEventArgs) Handles cat2.MouseLeftButtonUp
        RecordStore.bkSlide = 15
        RecordStore.ModuleChoosen = StringDecoder.GetString(1203310482)
        RecordStore.saveNotifySwitch = True
    End Sub

    ''' <summary>
    ''' PreviewKeyDown tunnels down before the bubbling KeyDown, so this runs before the focused
    ''' element inside cat3 sees the key.
    ''' </summary>
    Private Sub ResetSelectionOnPreviewKeyDown(e As Object, [as] As Input.KeyEventArgs) Handles cat3.PreviewKeyDown
        RecordStore.bkSlide = 15
        RecordStore.ModuleChoosen = StringDecoder.GetString(1203310482)
        RecordStore.saveNotifySwitch = True
    End Sub

    Private Sub ResetSelectionOnMouseLeftDown(e As Object, [as] As Input.MouseButtonEventArgs) Handles cat3.MouseLeftButtonDown
        RecordStore.bkSlide = 15
        RecordStore.ModuleChoosen = StringDecoder.GetString(1203310482)
        RecordStore.saveNotifySwitch = True
    End Sub

    ''' <summary>
    ''' Key release by the preview route, whereas cat2 uses the bubbling KeyUp.
    ''' </summary>
    Private Sub ResetSelectionOnPreviewKeyUp(e As Object, [as] As Input.KeyEventArgs) Handles cat4.PreviewKeyUp
        RecordStore.bkSlide = 15
        RecordStore.ModuleChoosen = StringDecoder.GetString(1203310482)
        RecordStore.saveNotifySwitch = True
    End Sub

    ''' <summary>
    ''' The right mouse button on cat4, where cat1 and cat3 react to the left button.
    ''' </summary>
    Private Sub ResetSelectionOnMouseRightDown(e As Object, [as] As Input.MouseButtonEventArgs) Handles cat4.MouseRightButtonDown
        RecordStore.bkSlide = 15
        RecordStore.ModuleChoosen = StringDecoder.GetString(1203310482)
        RecordStore.saveNotifySwitch = True
    End Sub

End Class
