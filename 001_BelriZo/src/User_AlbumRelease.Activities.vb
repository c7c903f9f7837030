' Implements the event handlers for a WPF user control that picks items for four slots, switches
' between panels, and moves activities from a list box into five fixed labels. The two slot
' handlers look up the chosen combo box entry in RecordStore's parallel arrays, store a per-slot
' amount in SlotAmounts and the item name in ItemNames, then recompute the grand total from all
' four SlotAmounts entries. The confirm button needs every combo box to have a selection before it
' calls ShowPercentageAmounts and switches panels. Most handlers set the thread culture from the
' same decoded name on entry, and log any exception through ScoreHelpers.WriteErrorLog instead of
' rethrowing it.
Imports System.Globalization
Imports System.Threading

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    'Variables
#Region "Progetti"

    ''' <summary>
    ''' Handles a new selection in ComboBox3 by filling slot index 2: it finds the first
    ''' RecordStore.aqr entry equal to the selected text, shows its details, and stores the computed
    ''' amount and name in SlotAmounts(2) and ItemNames(2).
    ''' </summary>
    Private Sub OnFirstSlotSelectionChanged(ByVal e As Object, ByVal [as] As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBox3.SelectionChanged
        ' Sets both culture and UI culture on the current UI thread; the setting stays on that
        ' thread after the handler returns, and the True argument lets user overrides of that
        ' culture apply to number formatting.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim nCountProject As Integer = 0
        Try
            ' Clears these labels first so that when no entry matches, they end up blank rather
            ' than showing the previous selection; SlotAmounts(2) and ItemNames(2) are not cleared
            ' and keep their old values in that case.
            ThirdSlotNameLabel.Content = String.Empty
            Label22.Content = String.Empty
            Label24.Content = String.Empty
            Label34.Content = String.Empty
            ' Scans indices 0 through 100 inclusive and stops at the first non-empty aqr entry
            ' equal to the selected item, so with duplicate names only the lowest index is used.
            For nCountProject = 0 To 100
                If Not RecordStore.aqr(nCountProject) = String.Empty And RecordStore.aqr(nCountProject) = CStr(ComboBox3.SelectedItem) Then
                    ' When the entry's aqs value equals BatchProcessor.AccountCodes(0), the slot
                    ' gets a fixed zero amount and the label omits the aqv value.
                    If RecordStore.aqs(nCountProject) = BatchProcessor.AccountCodes(0) Then
                        ThirdSlotNameLabel.Content = RecordStore.aqt(nCountProject) & StringDecoder.GetString(1203240995)
                        Label22.Content = RecordStore.tf & StringDecoder.GetString(1203241011)
                        Label24.Content = ScoreHelpers.FormatNumber(0)
                        SlotAmounts(2) = 0
                        ItemNames(2) = RecordStore.aqr(nCountProject)
                    Else
                        ThirdSlotNameLabel.Content = RecordStore.aqt(nCountProject) & StringDecoder.GetString(1203240995)
                        Label22.Content = RecordStore.tf & RecordStore.aqv(nCountProject) & StringDecoder.GetString(1203241410)
                        ' The amount is ThirdQuantity times aqv for that entry, rounded by CLng to
                        ' the nearest whole number with ties going to the even value; for example,
                        ' a quantity of 3 and an aqv of 250 give 750, and 2.5 would become 2.
                        Label24.Content = ScoreHelpers.FormatNumber(CLng(ThirdQuantity * RecordStore.aqv(nCountProject)))
                        ' Recomputes the same product instead of reusing the label, so the stored
                        ' number and the displayed number come from one formula.
                        SlotAmounts(2) = CLng(ThirdQuantity * RecordStore.aqv(nCountProject))
                        ItemNames(2) = RecordStore.aqr(nCountProject)
                    End If
                    Exit For
                End If
            Next
            ' The grand total always sums all four slots, so slots 0 and 1 are read as they
            ' currently stand; for example, 100 + 0 + 750 + 0 shows 850. This still runs when no
            ' entry matched.
            Label34.Content = ScoreHelpers.FormatNumber(SlotAmounts(0) + SlotAmounts(1) + SlotAmounts(2) + SlotAmounts(3))
        Catch ex As Exception
            ' Any exception is written to the error log and swallowed, so the labels can be left
            ' partly cleared.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

            nCountProject = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the ComboBox3 handler for ComboBox4, but writes slot index 3 and multiplies by
    ''' FourthQuantity, using Label28, Label302 and Label322 for display.
    ''' </summary>
    Private Sub OnSecondSlotSelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBox4.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim nCount As Integer = 0
        Try
            Label28.Content = String.Empty
            Label302.Content = String.Empty
            Label322.Content = String.Empty
            Label34.Content = String.Empty
            ' Same first-match scan over indices 0 to 100; an unmatched selection leaves
            ' SlotAmounts(3) unchanged.
            For nCount = 0 To 100
                If Not RecordStore.aqr(nCount) = String.Empty And RecordStore.aqr(nCount) = CStr(ComboBox4.SelectedItem) Then
                    If RecordStore.aqs(nCount) = BatchProcessor.AccountCodes(0) Then
                        Label28.Content = RecordStore.aqt(nCount) & StringDecoder.GetString(1203240995)
                        Label302.Content = RecordStore.tf & StringDecoder.GetString(1203241011)
                        Label322.Content = ScoreHelpers.FormatNumber(0)
                        SlotAmounts(3) = 0
                        ItemNames(3) = RecordStore.aqr(nCount)
                    Else
                        Label28.Content = RecordStore.aqt(nCount) & StringDecoder.GetString(1203240995)
                        Label302.Content = RecordStore.tf & RecordStore.aqv(nCount) & StringDecoder.GetString(1203241410)
                        ' For example, a FourthQuantity of 2 and an aqv of 40 give 80, which goes
                        ' both into this label and into SlotAmounts(3).
                        Label322.Content = ScoreHelpers.FormatNumber(CLng(FourthQuantity * RecordStore.aqv(nCount)))
                        SlotAmounts(3) = CLng(FourthQuantity * RecordStore.aqv(nCount))
                        ItemNames(3) = RecordStore.aqr(nCount)
                    End If
                    Exit For
                End If
            Next
            ' Sums all four slots again, so the total reflects whichever slot handler ran last
            ' together with the stored values of the other three slots.
            Label34.Content = ScoreHelpers.FormatNumber(SlotAmounts(0) + SlotAmounts(1) + SlotAmounts(2) + SlotAmounts(3))
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            nCount = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves on to the Canvas12 panel only when all four combo boxes have a selection; otherwise it
    ''' shows a message box and leaves the panels as they are.
    ''' </summary>
    Private Sub OnConfirmSelectionClicked(sender As Object, e As System.Windows.RoutedEventArgs) Handles ConfirmSelectionButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim bCheck As Boolean = True
        Try
            ' SelectedIndex -1 means no selection, and any single one of these four turns the flag
            ' off.
            If ComboBox1.SelectedIndex = -1 Then bCheck = False
            If ComboBox2.SelectedIndex = -1 Then bCheck = False
            If ComboBox3.SelectedIndex = -1 Then bCheck = False
            If ComboBox4.SelectedIndex = -1 Then bCheck = False
            If bCheck Then
                ' ShowPercentageAmounts runs before the panel switch, so an exception there is
                ' logged and the visibility changes below are skipped.
                ShowPercentageAmounts()
                ' Collapses the same group of elements as the other panel handlers and leaves only
                ' Canvas12 visible among them.
                GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
                GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
                ActivityListBox.Visibility = Windows.Visibility.Collapsed
                Canvas12.Visibility = Windows.Visibility.Visible
                Canvas2.Visibility = Windows.Visibility.Collapsed
                GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
                ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
                GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
            Else
                MsgBox(StringDecoder.GetString(1203241424))
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            bCheck = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Shows ActivityListBox and collapses the other seven elements of the group; each panel
    ''' handler sets all eight elements explicitly, so at most one of them is visible after any
    ''' click.
    ''' </summary>
    Private Sub OnShowThirdPanelClicked(ByVal e As Object, ByVal [as] As Windows.RoutedEventArgs) Handles ShowThirdPanelButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
            ActivityListBox.Visibility = Windows.Visibility.Visible
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same switching pattern as the other panel handlers, with GetCanvasPanel01 as the one visible
    ''' element.
    ''' </summary>
    Private Sub OnShowSixthPanelClicked(sender As Object, e As System.Windows.RoutedEventArgs) Handles ShowSixthPanelButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
            ActivityListBox.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel01.Visibility = Windows.Visibility.Visible
            ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same switching pattern, with Canvas2 as the one visible element.
    ''' </summary>
    Private Sub OnShowFifthPanelClicked(sender As Object, e As System.Windows.RoutedEventArgs) Handles ShowFifthPanelButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
            ActivityListBox.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Visible
            GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Also hides Canvas1 and shows Canvas22, then collapses every element of the shared group, so
    ''' none of those eight stays visible.
    ''' </summary>
    Private Sub OnShowSecondPanelClicked(ByVal e As Object, ByVal [as] As Windows.RoutedEventArgs) Handles ShowSecondPanelButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Visible
            GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
            ActivityListBox.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Sets RecordStore.rm to a decoded value and RecordStore.rl to True; this is the same pair of
    ''' assignments the nine handlers in the next region make, but wrapped in culture setup and
    ''' error logging.
    ''' </summary>
    Private Sub OnResetSessionFlagsClicked(ByVal e As Object, ByVal [as] As Windows.RoutedEventArgs) Handles ResetSessionFlagsButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            RecordStore.rm = StringDecoder.GetString(1203310405)
            RecordStore.rl = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Fills the detail labels for the entry chosen in GetAlbumButton4, reading the row of
    ''' RecordStore's two-dimensional arrays given by DataFileImporter.IntValueSix.
    ''' </summary>
    Private Sub OnItemSelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles GetAlbumButton4.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim nCount As Integer = 0
        Try
            ' SelectionChanged can be raised before the control has finished loading, or when the
            ' selection is cleared; both cases are skipped, and the labels keep their current
            ' content.
            If Me.IsLoaded And Not GetAlbumButton4.SelectedIndex = -1 Then
                Label44.Content = String.Empty
                Label46.Content = String.Empty
                Label48.Content = String.Empty
                Label50.Content = String.Empty
                Label52.Content = String.Empty
                Label54.Content = String.Empty
                Label60.Content = String.Empty
                Label62.Content = String.Empty
                ' Searches columns 0 through 15 of the amb row and uses the first non-empty entry
                ' whose text equals the selected item.
                For nCount = 0 To 15
                    If Not RecordStore.amb(DataFileImporter.IntValueSix, nCount) = String.Empty And CStr(GetAlbumButton4.SelectedItem) = RecordStore.amb(DataFileImporter.IntValueSix, nCount) Then
                        Label44.Content = RecordStore.amb(DataFileImporter.IntValueSix, nCount)
                        ' The amd value decides Label46: two decoded values show the row-level als
                        ' entry, a third shows fixed decoded text, and any other value leaves
                        ' Label46 empty.
                        If RecordStore.amd(DataFileImporter.IntValueSix, nCount) = StringDecoder.GetString(1203284552) Or RecordStore.amd(DataFileImporter.IntValueSix, nCount) = StringDecoder.GetString(1203284573) Then
                            Label46.Content = RecordStore.als(DataFileImporter.IntValueSix)
                        ElseIf RecordStore.amd(DataFileImporter.IntValueSix, nCount) = StringDecoder.GetString(1203284585) Then
                            Label46.Content = StringDecoder.GetString(1203344390)
                        End If
                        ' The remaining labels are copied directly from the arrays at the same row
                        ' and column as the match.
                        Label48.Content = RecordStore.amg(DataFileImporter.IntValueSix, nCount)
                        Label50.Content = RecordStore.amh(DataFileImporter.IntValueSix, nCount)
                        Label52.Content = RecordStore.ami(DataFileImporter.IntValueSix, nCount)
                        Label54.Content = RecordStore.amj(DataFileImporter.IntValueSix, nCount)
                        Label60.Content = RecordStore.amf(DataFileImporter.IntValueSix, nCount)
                        Label62.Content = RecordStore.ame(DataFileImporter.IntValueSix, nCount)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            nCount = Nothing
        End Try
    End Sub
#End Region
#Region "Attivita"

    ''' <summary>
    ''' Like the next eight handlers, it sets RecordStore.rm and RecordStore.rl to the same values
    ''' as OnResetSessionFlagsClicked, without culture setup or exception handling, so any exception
    ''' here propagates to the caller.
    ''' </summary>
    Private Sub OnSessionResetAClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SessionResetAButton.Click
        RecordStore.rm = StringDecoder.GetString(1203310405)
        RecordStore.rl = True
    End Sub

    ''' <summary>
    ''' Identical to the other reset handlers; only the button it is wired to differs.
    ''' </summary>
    Private Sub OnSessionResetBClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SessionResetBButton.Click
        RecordStore.rm = StringDecoder.GetString(1203310405)
        RecordStore.rl = True
    End Sub

    Private Sub OnSessionResetCClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SessionResetCButton.Click
        RecordStore.rm = StringDecoder.GetString(1203310405)
        RecordStore.rl = True
    End Sub

    Private Sub OnSessionResetDClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SessionResetDButton.Click
        RecordStore.rm = StringDecoder.GetString(1203310405)
        RecordStore.rl = True
    End Sub
    Private Sub OnSessionResetEClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SessionResetEButton.Click
        RecordStore.rm = StringDecoder.GetString(1203310405)
        RecordStore.rl = True
    End Sub
    Private Sub OnSessionResetFClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SessionResetFButton.Click
        RecordStore.rm = StringDecoder.GetString(1203310405)
        RecordStore.rl = True
    End Sub

    Private Sub OnSessionResetGClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SessionResetGButton.Click
        RecordStore.rm = StringDecoder.GetString(1203310405)
        RecordStore.rl = True
    End Sub

    Private Sub OnSessionResetHClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SessionResetHButton.Click
        RecordStore.rm = StringDecoder.GetString(1203310405)
        RecordStore.rl = True
    End Sub

    Private Sub OnSessionResetIClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SessionResetIButton.Click
        RecordStore.rm = StringDecoder.GetString(1203310405)
        RecordStore.rl = True
    End Sub
    ''' <summary>
    ''' Moves the selected ActivityListBox item into GetInfoLabel3; if the label already holds a
    ''' real activity, that activity goes back to the end of the list, so no activity is lost
    ''' between the list and the label.
    ''' </summary>
    Private Sub OnAssignToFirstSlotClicked(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles AssignToFirstSlotButton.Click
        Dim activityToMove As String = String.Empty
        Try
            ' With nothing selected, the click does nothing.
            If ActivityListBox.SelectedIndex = -1 Then
            Else
                ' An empty label, or one showing the decoded placeholder text, counts as a free
                ' slot, so the label just takes the item.
                If CStr(GetInfoLabel3.Content) = StringDecoder.GetString(1203329813) Or CStr(GetInfoLabel3.Content) = String.Empty Then
                    GetInfoLabel3.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                Else
                    ' Swap case, for example: list [A, B], label C, A selected; the result is
                    ' label A and list [B, C].
                    activityToMove = CStr(GetInfoLabel3.Content)
                    ' The label must read SelectedItem before Remove runs, because removing the
                    ' selected item clears the selection and SelectedItem would then be Nothing.
                    GetInfoLabel3.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Add(activityToMove)
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            activityToMove = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same move-or-swap logic as the first assign handler, targeting GetInfoLabel5.
    ''' </summary>
    Private Sub OnAssignToSecondSlotClicked(ByVal e As Object, ByVal [as] As Windows.RoutedEventArgs) Handles AssignToSecondSlotButton.Click
        Dim activityToMove As String = String.Empty
        Try
            If ActivityListBox.SelectedIndex = -1 Then
            Else
                If CStr(GetInfoLabel5.Content) = StringDecoder.GetString(1203329813) Or CStr(GetInfoLabel5.Content) = String.Empty Then
                    GetInfoLabel5.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                Else
                    activityToMove = CStr(GetInfoLabel5.Content)
                    GetInfoLabel5.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Add(activityToMove)
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            activityToMove = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same move-or-swap logic, targeting GetInfoLabel7; a swapped-out activity is appended at the
    ''' end of the list, not put back in its old position.
    ''' </summary>
    Private Sub OnAssignToThirdSlotClicked(ByVal e As Object, ByVal [as] As Windows.RoutedEventArgs) Handles AssignToThirdSlotButton.Click
        Dim activityToMove As String = String.Empty
        Try
            If ActivityListBox.SelectedIndex = -1 Then
            Else
                If CStr(GetInfoLabel7.Content) = StringDecoder.GetString(1203329813) Or CStr(GetInfoLabel7.Content) = String.Empty Then
                    GetInfoLabel7.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                Else
                    activityToMove = CStr(GetInfoLabel7.Content)
                    GetInfoLabel7.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Add(activityToMove)
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            activityToMove = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same move-or-swap logic, targeting GetInfoLabel9.
    ''' </summary>
    Private Sub OnAssignToFourthSlotClicked(ByVal e As Object, ByVal [as] As Windows.RoutedEventArgs) Handles AssignToFourthSlotButton.Click
        Dim activityToMove As String = String.Empty
        Try
            If ActivityListBox.SelectedIndex = -1 Then
            Else
                If CStr(GetInfoLabel9.Content) = StringDecoder.GetString(1203329813) Or CStr(GetInfoLabel9.Content) = String.Empty Then
                    GetInfoLabel9.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                Else
                    activityToMove = CStr(GetInfoLabel9.Content)
                    GetInfoLabel9.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Add(activityToMove)
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            activityToMove = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same move-or-swap logic, targeting GetInfoLabel11; like the other assign handlers, it does
    ''' not set the thread culture.
    ''' </summary>
    Private Sub OnAssignToFifthSlotClicked(ByVal e As Object, ByVal [as] As Windows.RoutedEventArgs) Handles AssignToFifthSlotButton.Click
        Dim activityToMove As String = String.Empty
        Try
            If ActivityListBox.SelectedIndex = -1 Then
            Else
                If CStr(GetInfoLabel11.Content) = StringDecoder.GetString(1203329813) Or CStr(GetInfoLabel11.Content) = String.Empty Then
                    GetInfoLabel11.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                Else
                    activityToMove = CStr(GetInfoLabel11.Content)
                    GetInfoLabel11.Content = CStr(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Remove(ActivityListBox.SelectedItem)
                    ActivityListBox.Items.Add(activityToMove)
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            activityToMove = Nothing
        End Try
    End Sub
#End Region
End Class
