' Fills eight item slots on a paged home view from parallel arrays of names, categories, image
' paths and bold flags, and loads the view's background picture. RefreshItemSlots resets every
' slot, then runs eight scans in a row over the arrays. Each scan starts just after the index the
' previous one stopped at, so the slots show consecutive matching entries. Each filled slot stores
' its array index in a label so the slot can be mapped back to its entry. LoadBackground picks
' either a stored photo file or a default picture under the application folder; neither routine
' reads what the other writes.
Imports System
Imports System.Data
Imports System.Globalization
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Threading
Imports System.IO

Partial Public NotInheritable Class User_home
    Inherits UserControl

#Region "Variables Declaration"

#End Region

#Region "Subroutines"

    ''' <summary>
    ''' Runs on Loaded and on every IsEnabledChanged, so the slots are rebuilt from scratch each
    ''' time the control is shown or re-enabled. The fill is one shared cursor i moving through
    ''' indexes SlotOffset to 1000. Each of the eight loops claims the first entry that has a name
    ''' and passes the grade filter, writes it to its slot, and breaks out, leaving i on that entry
    ''' for the next loop.
    ''' </summary>
    Private Sub RefreshItemSlots() Handles Me.Loaded, Me.IsEnabledChanged

        ' The thread culture is set from a resource string before any work, with user overrides
        ' allowed; both culture properties get the same value.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        ' Each slot needs its own BitmapImage because a BitmapImage can go through
        ' BeginInit/EndInit only once; reusing one for a second slot would throw. All eight are
        ' created up front even if few slots get filled.
        Dim bitmap1, bitmap2, bitmap3, bitmap4, bitmap5, bitmap6, bitmap7, bitmap8 As New BitmapImage()
        Dim showItem As Boolean
        Dim i As Integer = 0

        showItem = False

        ' Any exception, such as a bad image URI or an index past the end of an array, stops the
        ' fill at that point; slots already filled keep their content and the error is logged.
        Try

            'clear thumbnails
            NewsImage1.Source = Nothing
            ' Clearing every slot first is what makes unmatched slots appear empty, because the
            ' loops below only ever write slots that find an entry.
            NewsImage2.Source = Nothing
            NewsImage3.Source = Nothing
            NewsImage4.Source = Nothing
            NewsImage5.Source = Nothing
            NewsImage6.Source = Nothing
            NewsImage7.Source = Nothing
            NewsImage8.Source = Nothing

            'clean labels
            AdminStatsButton.Content = String.Empty
            NewsLabel2.Content = String.Empty
            NewsLabel3.Content = String.Empty
            NewsLabel4.Content = String.Empty
            NewsLabel5.Content = String.Empty
            NewsLabel6.Content = String.Empty
            NewsLabel7.Content = String.Empty
            NewsLabel8.Content = String.Empty
            ' Hidden, not Collapsed, keeps each empty slot's layout space, so the grid does not
            ' shift when fewer than eight items show.
            AdminStatsButton.Visibility = Visibility.Hidden
            NewsLabel2.Visibility = Visibility.Hidden
            NewsLabel3.Visibility = Visibility.Hidden
            NewsLabel4.Visibility = Visibility.Hidden
            NewsLabel5.Visibility = Visibility.Hidden
            NewsLabel6.Visibility = Visibility.Hidden
            NewsLabel7.Visibility = Visibility.Hidden
            NewsLabel8.Visibility = Visibility.Hidden

            'clean checkbox
            NewsCheck1.IsChecked = False
            NewsCheck2.IsChecked = False
            NewsCheck3.IsChecked = False
            NewsCheck4.IsChecked = False
            NewsCheck5.IsChecked = False
            NewsCheck6.IsChecked = False
            NewsCheck7.IsChecked = False
            NewsCheck8.IsChecked = False
            NewsCheck1.Visibility = Visibility.Hidden
            NewsCheck2.Visibility = Visibility.Hidden
            NewsCheck3.Visibility = Visibility.Hidden
            NewsCheck4.Visibility = Visibility.Hidden
            NewsCheck5.Visibility = Visibility.Hidden
            NewsCheck6.Visibility = Visibility.Hidden
            NewsCheck7.Visibility = Visibility.Hidden
            NewsCheck8.Visibility = Visibility.Hidden

            'clean corresponding textboxes
            NewsItemLabel1.Content = String.Empty
            ' The item labels hold array indexes, not text, once filled; clearing them means an
            ' empty slot maps to no entry.
            NewsItemLabel2.Content = String.Empty
            NewsItemLabel3.Content = String.Empty
            NewsItemLabel4.Content = String.Empty
            NewsItemLabel5.Content = String.Empty
            NewsItemLabel6.Content = String.Empty
            NewsItemLabel7.Content = String.Empty
            NewsItemLabel8.Content = String.Empty

            ' The page number picks the first array index to scan: page 1 gives 8*1-8 = 0, page 3
            ' gives 8*3-8 = 16. The offset counts raw array positions, whatever the grade filter
            ' would match before it.
            SlotOffset = CInt(8 * Me.PageSelector.Value - 8)

            'populate cover of everything that the student posted
            For i = SlotOffset To 1000 Step 1
                ' In Visual Basic a Nothing string compares equal to String.Empty, so both unset
                ' and blank names are skipped as gaps.
                If ItemNames(i) <> String.Empty Then
                    ' if the student did not select a specific grade or selected all grades, then all covers appear, otherwise the appropriate grades
                    showItem = False
                    ' No selection (-1) or the first entry (0) shows every category; any other
                    ' selection must match the entry's category string exactly. Or evaluates both
                    ' sides, which is harmless here since both only read SelectedIndex.
                    If (Me.GradeComboBox.SelectedIndex = -1 Or Me.GradeComboBox.SelectedIndex = 0) Then
                        showItem = True
                    ElseIf CStr(Me.GradeComboBox.SelectedItem) = ItemCategories(i) Then
                        showItem = True
                    End If

                    If showItem Then
                        AdminStatsButton.Content = ItemNames(i)
                        ' Every newly filled slot starts unchecked, so a check mark never carries
                        ' over to a different entry after paging or filtering.
                        NewsCheck1.IsChecked = False

                        ' IsChecked is a nullable Boolean; only an explicit False sets the weight.
                        ' When the toggle is checked or indeterminate, the label keeps whatever
                        ' weight it had from an earlier refresh.
                        If Me.UnreadFilterToggle.IsChecked = False Then
                            If IsBoldItem(i) = True Then
                                AdminStatsButton.FontWeight = FontWeights.Bold
                            Else
                                AdminStatsButton.FontWeight = FontWeights.Normal
                            End If
                        End If

                        AdminStatsButton.Visibility = Visibility.Visible
                        NewsCheck1.Visibility = Visibility.Visible


                        ' put content to picture if content is not empty--------------------------------
                        If ImagePaths(i) <> String.Empty Then
                            bitmap1.BeginInit()
                            ' The picture URI is the application base directory, then a fixed
                            ' resource segment, then the stored relative path. The result must
                            ' form an absolute URI or the Uri constructor throws into the Catch.
                            bitmap1.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203254018) & ImagePaths(i), UriKind.Absolute)
                            bitmap1.EndInit()
                            NewsImage1.Stretch = Stretch.Fill
                            NewsImage1.Source = bitmap1
                        End If
                        ' put content to picture if content is not empty---------------------------------
                        NewsItemLabel1.Content = i
                        ' Leaving the loop here is what hands the chosen index to the next slot's
                        ' loop; without Exit For, i would run on to 1001.
                        Exit For

                    End If
                End If
            Next


            ' Resumes one past the entry shown in slot 1. If slot 1 found nothing, i is already
            ' 1001, so this loop starts at 1002, never runs, and every later loop is skipped the
            ' same way, leaving the remaining slots blank.
            For i = i + 1 To 1000 Step 1
                If ItemNames(i) <> String.Empty Then
                    showItem = False
                    If (Me.GradeComboBox.SelectedIndex = -1 Or Me.GradeComboBox.SelectedIndex = 0) Then
                        showItem = True
                    ElseIf CStr(Me.GradeComboBox.SelectedItem) = ItemCategories(i) Then
                        showItem = True
                    End If

                    ' The filter test is the same as in the first loop. Only the slot's controls
                    ' and bitmap differ from one loop to the next.
                    If showItem Then
                        NewsLabel2.Content = ItemNames(i)
                        NewsCheck2.IsChecked = False

                        If Me.UnreadFilterToggle.IsChecked = False Then
                            If IsBoldItem(i) = True Then
                                NewsLabel2.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel2.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel2.Visibility = Visibility.Visible
                        NewsCheck2.Visibility = Visibility.Visible

                        If ImagePaths(i) <> String.Empty Then
                            bitmap2.BeginInit()
                            bitmap2.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203254018) & ImagePaths(i), UriKind.Absolute)
                            bitmap2.EndInit()
                            NewsImage2.Stretch = Stretch.Fill
                            NewsImage2.Source = bitmap2
                        End If
                        ' The slot records i so code reading NewsItemLabel2 can find the matching
                        ' entry in ItemNames, ImagePaths and the other arrays.
                        NewsItemLabel2.Content = i
                        Exit For
                    End If
                End If
            Next

            ' Slot 3 continues from slot 2's index. An entry that fails the grade filter is passed
            ' over and not shown in any slot on this page.
            For i = i + 1 To 1000 Step 1
                If ItemNames(i) <> String.Empty Then
                    showItem = False
                    If (Me.GradeComboBox.SelectedIndex = -1 Or Me.GradeComboBox.SelectedIndex = 0) Then
                        showItem = True
                    ElseIf CStr(Me.GradeComboBox.SelectedItem) = ItemCategories(i) Then
                        showItem = True
                    End If

                    If showItem Then
                        NewsLabel3.Content = ItemNames(i)
                        NewsCheck3.IsChecked = False

                        If Me.UnreadFilterToggle.IsChecked = False Then
                            If IsBoldItem(i) = True Then
                                NewsLabel3.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel3.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel3.Visibility = Visibility.Visible
                        NewsCheck3.Visibility = Visibility.Visible

                        ' No image path leaves the slot's picture empty, as cleared above, while
                        ' the name and check box still show.
                        If ImagePaths(i) <> String.Empty Then
                            bitmap3.BeginInit()
                            bitmap3.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203254018) & ImagePaths(i), UriKind.Absolute)
                            bitmap3.EndInit()
                            NewsImage3.Stretch = Stretch.Fill
                            NewsImage3.Source = bitmap3
                        End If
                        NewsItemLabel3.Content = i
                        Exit For
                    End If
                End If
            Next

            ' Slot 4 scans from one past slot 3's entry. Example: with all categories shown and
            ' entries at 0, 1, 3 and 4, slots 1 to 4 receive indexes 0, 1, 3 and 4, skipping the
            ' blank 2.
            For i = i + 1 To 1000 Step 1
                If ItemNames(i) <> String.Empty Then
                    showItem = False
                    If (Me.GradeComboBox.SelectedIndex = -1 Or Me.GradeComboBox.SelectedIndex = 0) Then
                        showItem = True
                    ElseIf CStr(Me.GradeComboBox.SelectedItem) = ItemCategories(i) Then
                        showItem = True
                    End If

                    If showItem Then
                        NewsLabel4.Content = ItemNames(i)
                        NewsCheck4.IsChecked = False

                        If Me.UnreadFilterToggle.IsChecked = False Then
                            If IsBoldItem(i) = True Then
                                NewsLabel4.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel4.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel4.Visibility = Visibility.Visible
                        NewsCheck4.Visibility = Visibility.Visible

                        If ImagePaths(i) <> String.Empty Then
                            bitmap4.BeginInit()
                            bitmap4.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203254018) & ImagePaths(i), UriKind.Absolute)
                            bitmap4.EndInit()
                            NewsImage4.Stretch = Stretch.Fill
                            NewsImage4.Source = bitmap4
                        End If
                        NewsItemLabel4.Content = i
                        Exit For
                    End If
                End If
            Next

            ' Slot 5 follows the same pattern: first named, matching entry after slot 4's index.
            For i = i + 1 To 1000 Step 1
                If ItemNames(i) <> String.Empty Then
                    showItem = False
                    If (Me.GradeComboBox.SelectedIndex = -1 Or Me.GradeComboBox.SelectedIndex = 0) Then
                        showItem = True
                    ElseIf CStr(Me.GradeComboBox.SelectedItem) = ItemCategories(i) Then
                        showItem = True
                    End If

                    If showItem Then
                        NewsLabel5.Content = ItemNames(i)
                        NewsCheck5.IsChecked = False

                        If Me.UnreadFilterToggle.IsChecked = False Then
                            If IsBoldItem(i) = True Then
                                NewsLabel5.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel5.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel5.Visibility = Visibility.Visible
                        NewsCheck5.Visibility = Visibility.Visible

                        If ImagePaths(i) <> String.Empty Then
                            bitmap5.BeginInit()
                            bitmap5.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203254018) & ImagePaths(i), UriKind.Absolute)
                            bitmap5.EndInit()
                            NewsImage5.Stretch = Stretch.Fill
                            NewsImage5.Source = bitmap5
                        End If
                        NewsItemLabel5.Content = i
                        Exit For
                    End If
                End If
            Next

            ' Slot 6 continues the shared cursor; if an earlier slot found nothing, i is past 1000
            ' and this loop does not run.
            For i = i + 1 To 1000 Step 1
                If ItemNames(i) <> String.Empty Then
                    showItem = False
                    If (Me.GradeComboBox.SelectedIndex = -1 Or Me.GradeComboBox.SelectedIndex = 0) Then
                        showItem = True
                    ElseIf CStr(Me.GradeComboBox.SelectedItem) = ItemCategories(i) Then
                        showItem = True
                    End If

                    If showItem Then
                        NewsLabel6.Content = ItemNames(i)
                        NewsCheck6.IsChecked = False

                        If Me.UnreadFilterToggle.IsChecked = False Then
                            If IsBoldItem(i) = True Then
                                NewsLabel6.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel6.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel6.Visibility = Visibility.Visible
                        NewsCheck6.Visibility = Visibility.Visible

                        If ImagePaths(i) <> String.Empty Then
                            bitmap6.BeginInit()
                            bitmap6.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203254018) & ImagePaths(i), UriKind.Absolute)
                            bitmap6.EndInit()
                            NewsImage6.Stretch = Stretch.Fill
                            NewsImage6.Source = bitmap6
                        End If
                        NewsItemLabel6.Content = i
                        Exit For
                    End If
                End If
            Next

            ' Slot 7 scan, identical rules to the slots before it.
            For i = i + 1 To 1000 Step 1
                If ItemNames(i) <> String.Empty Then
                    showItem = False
                    If (Me.GradeComboBox.SelectedIndex = -1 Or Me.GradeComboBox.SelectedIndex = 0) Then
                        showItem = True
                    ElseIf CStr(Me.GradeComboBox.SelectedItem) = ItemCategories(i) Then
                        showItem = True
                    End If

                    If showItem Then
                        NewsLabel7.Content = ItemNames(i)
                        NewsCheck7.IsChecked = False

                        If Me.UnreadFilterToggle.IsChecked = False Then
                            If IsBoldItem(i) = True Then
                                NewsLabel7.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel7.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel7.Visibility = Visibility.Visible
                        NewsCheck7.Visibility = Visibility.Visible
                        If ImagePaths(i) <> String.Empty Then
                            bitmap7.BeginInit()
                            bitmap7.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203254018) & ImagePaths(i), UriKind.Absolute)
                            bitmap7.EndInit()
                            NewsImage7.Stretch = Stretch.Fill
                            NewsImage7.Source = bitmap7
                        End If
                        NewsItemLabel7.Content = i
                        Exit For
                    End If
                End If
            Next

            ' Slot 8 is the last; entries after the one it picks are not read, so the next page
            ' starts again from its own SlotOffset.
            For i = i + 1 To 1000 Step 1
                If ItemNames(i) <> String.Empty Then
                    showItem = False
                    If (Me.GradeComboBox.SelectedIndex = -1 Or Me.GradeComboBox.SelectedIndex = 0) Then
                        showItem = True
                    ElseIf CStr(Me.GradeComboBox.SelectedItem) = ItemCategories(i) Then
                        showItem = True
                    End If

                    If showItem Then
                        NewsLabel8.Content = ItemNames(i)
                        NewsCheck8.IsChecked = False

                        If Me.UnreadFilterToggle.IsChecked = False Then
                            If IsBoldItem(i) = True Then
                                NewsLabel8.FontWeight = FontWeights.Bold
                            Else
                                NewsLabel8.FontWeight = FontWeights.Normal
                            End If
                        End If

                        NewsLabel8.Visibility = Visibility.Visible
                        NewsCheck8.Visibility = Visibility.Visible
                        If ImagePaths(i) <> String.Empty Then
                            bitmap8.BeginInit()
                            bitmap8.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203254018) & ImagePaths(i), UriKind.Absolute)
                            bitmap8.EndInit()
                            NewsImage8.Stretch = Stretch.Fill
                            NewsImage8.Source = bitmap8
                        End If
                        ' The index stored here marks the last entry shown on this page.
                        NewsItemLabel8.Content = i
                        Exit For
                    End If
                End If
            Next


        Catch ex As Exception
            ' The log line joins two fixed resource strings around the message and the full
            ' exception text, so the stack trace is kept.
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())
        Finally
            ' Runs after a full fill, an early exit or a caught error alike; it drops the local
            ' bitmap references, while each Image control keeps the bitmap assigned to it.
            i = 0
            bitmap1 = Nothing
            bitmap2 = Nothing
            bitmap3 = Nothing
            bitmap4 = Nothing
            bitmap5 = Nothing
            bitmap6 = Nothing
            bitmap7 = Nothing
            bitmap8 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sets the background once per Loaded event. An unset path or one equal to a fixed resource
    ''' value shows the bundled default picture. A path to an existing file shows that file, and a
    ''' path to a missing file falls back to the same default.
    ''' </summary>
    Private Sub LoadBackground() Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)
        ' Three separate bitmaps are used because each BitmapImage can be initialized only once,
        ' and at most one of them is used per call.
        Dim emptyPathBitmap, storedBitmap, defaultBitmap As System.Windows.Media.Imaging.BitmapImage
        Dim photoPath As String
        Dim photoExists As Boolean = False
        emptyPathBitmap = New System.Windows.Media.Imaging.BitmapImage()
        storedBitmap = New System.Windows.Media.Imaging.BitmapImage()
        defaultBitmap = New System.Windows.Media.Imaging.BitmapImage()

        Try

            ' get current photo 
            If GameState.BackgroundPath = String.Empty Or GameState.BackgroundPath = StringResources.GetString(1203313606) Then
                emptyPathBitmap.BeginInit()
                emptyPathBitmap.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203251077), UriKind.Absolute)
                emptyPathBitmap.EndInit()
                BackgroundImage.Stretch = Stretch.Fill
                BackgroundImage.Source = emptyPathBitmap
                emptyPathBitmap = Nothing
                ' Exit Sub inside Try still runs the Finally block, so the cleanup there applies
                ' on this path too.
                Exit Sub
            End If

            photoPath = GameState.BackgroundPath

            ' File.Exists returns False rather than throwing for a missing file, an invalid path
            ' or a path it cannot access, so all of those fall through to the default picture.
            If System.IO.File.Exists(photoPath) = True Then
                photoExists = True
            Else
                photoExists = False
            End If


            ' put default picture or stored picture
            If photoExists Then
                storedBitmap.BeginInit()
                ' The stored path is used as an absolute URI without the base directory. A
                ' relative path that File.Exists accepts cannot form an absolute Uri, and the
                ' exception goes to the Catch, which leaves the previous background in place.
                storedBitmap.UriSource = New Uri(GameState.BackgroundPath, UriKind.Absolute)
                storedBitmap.EndInit()
                BackgroundImage.Stretch = Stretch.Fill
                BackgroundImage.Source = storedBitmap
                storedBitmap = Nothing
            Else
                ' The fallback uses the same base-directory-plus-resource URI as the empty-path
                ' case, so a missing file and an unset path look the same to the user.
                defaultBitmap.BeginInit()
                defaultBitmap.UriSource = New Uri(System.AppDomain.CurrentDomain.BaseDirectory & StringResources.GetString(1203251077), UriKind.Absolute)
                defaultBitmap.EndInit()
                BackgroundImage.Stretch = Stretch.Fill
                BackgroundImage.Source = defaultBitmap
                defaultBitmap = Nothing
            End If

            ' Returning here still passes through Finally; the Catch is reached only when loading
            ' a bitmap or building a URI throws.
            Exit Sub

        Catch ex As Exception
            ' The error is logged in the same format as in RefreshItemSlots; the background is
            ' left as it was before the call.
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString())

        Finally
            ' Resets the locals on every exit path. The bitmap assigned to BackgroundImage stays
            ' referenced by the control.
            photoExists = Nothing
            photoPath = Nothing
            emptyPathBitmap = Nothing
            storedBitmap = Nothing
            defaultBitmap = Nothing
        End Try
    End Sub

#End Region

End Class
