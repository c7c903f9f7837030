' Wires up the UI events of the chart user control. Ten clickable labels each pick a view: the
' handler stores a view number in _chartIndex, disables its own label, resets the scroll bar to 1
' and calls that view's loader, and ReloadCurrentView later reruns the loader for the stored
' number. Events from the scroll bar and the canvas move the scroll bar and then redraw through
' LoadCharts3. Ten result labels copy their content to the clipboard on right-click. On left-click
' they pass their text to SelectMatchingEntry, which looks it up in the RecordStore arrays, writes
' the hit into shared DataFileImporter fields and raises RecordStore flags. Most handlers set the
' thread culture first, so the loaders they call format under that culture.
Imports MySql.Data.MySqlClient
Imports System
Imports System.Data
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation

Imports System.Windows.Media.Effects
Imports Microsoft.Win32
Imports System.Text


Partial Public Class User_Charts
    Inherits System.Windows.Controls.UserControl



    ''' <summary>
    ''' This runs on release of the left button over the scroll bar, so a drag or a track click
    ''' redraws once more when it finishes. It calls LoadCharts3 whatever view _chartIndex holds.
    ''' </summary>
    Private Sub HandleChartsClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles SetScrollBar.PreviewMouseLeftButtonUp
        LoadCharts3()
    End Sub
    ''' <summary>
    ''' Scroll fires while the value is changing, so LoadCharts3 can run many times during one thumb
    ''' drag, each time with the current Value.
    ''' </summary>
    Private Sub HandleChartsScroll(sender As Object, e As System.Windows.Controls.Primitives.ScrollEventArgs) Handles SetScrollBar.Scroll
        LoadCharts3()
    End Sub

#Region "Select Project Chart time schedule"
    ''' <summary>
    ''' Clicking EmailSubjectLabel selects view 1. Every SelectView handler sets the enabled state
    ''' of all ten selector labels, not just two, because any one of them may have been disabled by
    ''' the previous selection. Disabling the clicked label marks it as current and stops it from
    ''' being clicked again.
    ''' </summary>
    Private Sub SelectView1(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles EmailSubjectLabel.MouseLeftButtonDown
        ' The culture is set on the current thread before the loader runs, so number and date
        ' formatting inside it follows that culture. The True argument lets the user's own
        ' overrides of that culture's settings apply. The same two lines open most handlers in
        ' this file.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try

            ' ReloadCurrentView reads this value later. View 1 has no Case of its own there and is
            ' reached through Case Else.
            _chartIndex = 1
            EmailSubjectLabel.IsEnabled = False
            ChartLabel1.IsEnabled = True
            ChartLabel2.IsEnabled = True
            ChartLabel3.IsEnabled = True
            ChartLabel4.IsEnabled = True
            ChartLabel5.IsEnabled = True
            ChartLabel6.IsEnabled = True
            ChartLabel7.IsEnabled = True
            ChartLabel8.IsEnabled = True
            SetStatusLabel1.IsEnabled = True
            ' The scroll bar stays enabled for views 1 to 8. Views 9 and 10 disable it.
            SetScrollBar.IsEnabled = True


            ' The value is reset before the loader is called, so a loader that reads the scroll
            ' bar sees 1 and not the position left by the previous view.
            SetScrollBar.Value = 1F
            LoadTopTen()

        Catch ex As Exception
            ' Errors are logged and swallowed. Any label state and _chartIndex already set before
            ' the failure stay as they are, so the view counts as selected even if its loader
            ' threw.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub

    ''' <summary>
    ''' Note the shift between names and numbers: ChartLabel1 selects view 2, and in general
    ''' ChartLabelN selects view N+1, up to ChartLabel8 for view 9.
    ''' </summary>
    Private Sub SelectView2(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ChartLabel1.MouseLeftButtonDown
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' View 2 loads through PopulateCharts2, and ReloadCurrentView maps 2 to the same call.
            _chartIndex = 2
            EmailSubjectLabel.IsEnabled = True
            ChartLabel1.IsEnabled = False
            ChartLabel2.IsEnabled = True
            ChartLabel3.IsEnabled = True
            ChartLabel4.IsEnabled = True
            ChartLabel5.IsEnabled = True
            ChartLabel6.IsEnabled = True
            ChartLabel7.IsEnabled = True
            ChartLabel8.IsEnabled = True
            SetStatusLabel1.IsEnabled = True
            SetScrollBar.IsEnabled = True
            SetScrollBar.Value = 1F
            PopulateCharts2()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub
    ''' <summary>
    ''' ChartLabel2 selects view 3, loaded by PopulateCharts3.
    ''' </summary>
    Private Sub SelectView3(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ChartLabel2.MouseLeftButtonDown
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Must match Case 3 in ReloadCurrentView, or a reload would run a different loader
            ' than the one chosen here.
            _chartIndex = 3
            EmailSubjectLabel.IsEnabled = True
            ChartLabel1.IsEnabled = True
            ChartLabel2.IsEnabled = False
            ChartLabel3.IsEnabled = True
            ChartLabel4.IsEnabled = True
            ChartLabel5.IsEnabled = True
            ChartLabel6.IsEnabled = True
            ChartLabel7.IsEnabled = True
            ChartLabel8.IsEnabled = True
            SetStatusLabel1.IsEnabled = True
            SetScrollBar.IsEnabled = True
            SetScrollBar.Value = 1F
            PopulateCharts3()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub
    ''' <summary>
    ''' ChartLabel3 selects view 4, loaded by PopulateTopTen. Note that view 1 uses LoadTopTen, a
    ''' separate method.
    ''' </summary>
    Private Sub SelectView4(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ChartLabel3.MouseLeftButtonDown
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            _chartIndex = 4
            EmailSubjectLabel.IsEnabled = True
            ChartLabel1.IsEnabled = True
            ChartLabel2.IsEnabled = True
            ChartLabel3.IsEnabled = False
            ChartLabel4.IsEnabled = True
            ChartLabel5.IsEnabled = True
            ChartLabel6.IsEnabled = True
            ChartLabel7.IsEnabled = True
            ChartLabel8.IsEnabled = True
            SetStatusLabel1.IsEnabled = True
            SetScrollBar.IsEnabled = True
            SetScrollBar.Value = 1F
            PopulateTopTen()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try

    End Sub
    ''' <summary>
    ''' ChartLabel4 selects view 5, loaded by PopulateCharts.
    ''' </summary>
    Private Sub SelectView5(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ChartLabel4.MouseLeftButtonDown
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            _chartIndex = 5
            EmailSubjectLabel.IsEnabled = True
            ChartLabel1.IsEnabled = True
            ChartLabel2.IsEnabled = True
            ChartLabel3.IsEnabled = True
            ChartLabel4.IsEnabled = False
            ChartLabel5.IsEnabled = True
            ChartLabel6.IsEnabled = True
            ChartLabel7.IsEnabled = True
            ChartLabel8.IsEnabled = True
            SetStatusLabel1.IsEnabled = True
            SetScrollBar.IsEnabled = True
            SetScrollBar.Value = 1F
            PopulateCharts()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub
    ''' <summary>
    ''' ChartLabel5 selects view 6, loaded by LoadChartEntries.
    ''' </summary>
    Private Sub SelectView6(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ChartLabel5.MouseLeftButtonDown
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            _chartIndex = 6
            EmailSubjectLabel.IsEnabled = True
            ChartLabel1.IsEnabled = True
            ChartLabel2.IsEnabled = True
            ChartLabel3.IsEnabled = True
            ChartLabel4.IsEnabled = True
            ChartLabel5.IsEnabled = False
            ChartLabel6.IsEnabled = True
            ChartLabel7.IsEnabled = True
            ChartLabel8.IsEnabled = True
            SetStatusLabel1.IsEnabled = True
            SetScrollBar.IsEnabled = True
            SetScrollBar.Value = 1F
            LoadChartEntries()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub
    ''' <summary>
    ''' ChartLabel6 selects view 7, loaded by LoadCharts.
    ''' </summary>
    Private Sub SelectView7(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ChartLabel6.MouseLeftButtonDown
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            _chartIndex = 7
            EmailSubjectLabel.IsEnabled = True
            ChartLabel1.IsEnabled = True
            ChartLabel2.IsEnabled = True
            ChartLabel3.IsEnabled = True
            ChartLabel4.IsEnabled = True
            ChartLabel5.IsEnabled = True
            ChartLabel6.IsEnabled = False
            ChartLabel7.IsEnabled = True
            ChartLabel8.IsEnabled = True
            SetStatusLabel1.IsEnabled = True
            SetScrollBar.IsEnabled = True
            SetScrollBar.Value = 1F
            LoadCharts()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub
    ''' <summary>
    ''' ChartLabel7 selects view 8, loaded by LoadCharts2. This is the last view that keeps the
    ''' scroll bar enabled.
    ''' </summary>
    Private Sub SelectView8(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ChartLabel7.MouseLeftButtonDown
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            _chartIndex = 8
            EmailSubjectLabel.IsEnabled = True
            ChartLabel1.IsEnabled = True
            ChartLabel2.IsEnabled = True
            ChartLabel3.IsEnabled = True
            ChartLabel4.IsEnabled = True
            ChartLabel5.IsEnabled = True
            ChartLabel6.IsEnabled = True
            ChartLabel7.IsEnabled = False
            ChartLabel8.IsEnabled = True
            SetStatusLabel1.IsEnabled = True
            SetScrollBar.IsEnabled = True
            SetScrollBar.Value = 1F
            LoadCharts2()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub
    ''' <summary>
    ''' ChartLabel8 selects view 9, loaded by PopulateChart.
    ''' </summary>
    Private Sub SelectView9(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ChartLabel8.MouseLeftButtonDown
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            _chartIndex = 9
            EmailSubjectLabel.IsEnabled = True
            ChartLabel1.IsEnabled = True
            ChartLabel2.IsEnabled = True
            ChartLabel3.IsEnabled = True
            ChartLabel4.IsEnabled = True
            ChartLabel5.IsEnabled = True
            ChartLabel6.IsEnabled = True
            ChartLabel7.IsEnabled = True
            ChartLabel8.IsEnabled = False
            SetStatusLabel1.IsEnabled = True
            ' A disabled scroll bar takes no mouse input, so HandleChartsClick, HandleChartsScroll
            ' and HandleScrollWheelExtent stop firing in this view. The canvas wheel handler is
            ' still active and still calls LoadCharts3.
            SetScrollBar.IsEnabled = False
            ' The value is still reset to 1 although the bar is disabled, so re-enabling it from
            ' another view starts from 1.
            SetScrollBar.Value = 1F
            PopulateChart()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub
    ''' <summary>
    ''' SetStatusLabel1 selects view 10, loaded by LoadRecords, the highest number ReloadCurrentView
    ''' handles.
    ''' </summary>
    Private Sub SelectView10(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SetStatusLabel1.MouseLeftButtonDown
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            _chartIndex = 10
            EmailSubjectLabel.IsEnabled = True
            ChartLabel1.IsEnabled = True
            ChartLabel2.IsEnabled = True
            ChartLabel3.IsEnabled = True
            ChartLabel4.IsEnabled = True
            ChartLabel5.IsEnabled = True
            ChartLabel6.IsEnabled = True
            ChartLabel7.IsEnabled = True
            ChartLabel8.IsEnabled = True
            SetStatusLabel1.IsEnabled = False
            ' As with view 9, the scroll bar is locked while this view is shown.
            SetScrollBar.IsEnabled = False
            SetScrollBar.Value = 1F
            LoadRecords()

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub

    ''' <summary>
    ''' Calls no loader. It only sets two shared RecordStore fields, with a different decoded string
    ''' from the one SelectMatchingEntry stores on a match. Whatever code watches MC_SKIP_EVENTS
    ''' acts on the change.
    ''' </summary>
    Private Sub MarkSelectionChanged(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles releaseCalendarButton.Click
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            RecordStore.MC_SKIP_TEXT_MDLNAME = StringDecoder.GetString(1203310423)
            RecordStore.MC_SKIP_EVENTS = True
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub

    ''' <summary>
    ''' Reloads through the loader of the view that _chartIndex holds, LoadTopTen for view 1.
    ''' </summary>
    Private Sub ReloadCurrentView(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ReloadButton.Click
        ' The culture is applied again because a reload can come from any state, not only just
        ' after a SelectView handler.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Any value outside 2 to 10 also falls to LoadTopTen, including a _chartIndex that was
            ' never assigned.
            Select Case _chartIndex
                Case 2
                    PopulateCharts2()
                Case 3
                    PopulateCharts3()
                Case 4
                    PopulateTopTen()
                Case 5
                    PopulateCharts()
                Case 6
                    LoadChartEntries()
                Case 7
                    LoadCharts()
                Case 8
                    LoadCharts2()
                Case 9
                    PopulateChart()
                Case 10
                    LoadRecords()
                Case Else
                    LoadTopTen()
            End Select
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub

#End Region


#Region "Mouse events"

    ''' <summary>
    ''' Right-click copies the label's Content object as shown. The True argument asks the clipboard
    ''' to keep the data after the application exits. Left-click on the same label goes to
    ''' SearchLabel1.
    ''' </summary>
    Private Sub CopyLabel1ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel43.MouseRightButtonDown
        Clipboard.SetDataObject(GetStatusLabel43.Content, True)

    End Sub
    ''' <summary>
    ''' Same pattern as CopyLabel1ToClipboard, for GetStatusLabel44.
    ''' </summary>
    Private Sub CopyLabel2ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel44.MouseRightButtonDown
        Clipboard.SetDataObject(GetStatusLabel44.Content, True)
    End Sub
    Private Sub CopyLabel3ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel45.MouseRightButtonDown
        Clipboard.SetDataObject(GetStatusLabel45.Content, True)
    End Sub
    Private Sub CopyLabel4ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel46.MouseRightButtonDown
        Clipboard.SetDataObject(GetStatusLabel46.Content, True)
    End Sub
    Private Sub CopyLabel5ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel47.MouseRightButtonDown
        Clipboard.SetDataObject(GetStatusLabel47.Content, True)
    End Sub
    Private Sub CopyLabel6ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel48.MouseRightButtonDown
        Clipboard.SetDataObject(GetStatusLabel48.Content, True)
    End Sub
    Private Sub CopyLabel7ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel49.MouseRightButtonDown
        Clipboard.SetDataObject(GetStatusLabel49.Content, True)
    End Sub
    Private Sub CopyLabel8ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel50.MouseRightButtonDown
        Clipboard.SetDataObject(GetStatusLabel50.Content, True)
    End Sub
    Private Sub CopyLabel9ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel51.MouseRightButtonDown
        Clipboard.SetDataObject(GetStatusLabel51.Content, True)
    End Sub
    ''' <summary>
    ''' The tenth result label is Artist10Label, not GetStatusLabel52, so the pairs run
    ''' GetStatusLabel43 to 51 plus this one.
    ''' </summary>
    Private Sub CopyLabel10ToClipboard(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Artist10Label.MouseRightButtonDown
        Clipboard.SetDataObject(Artist10Label.Content, True)
    End Sub


    ''' <summary>
    ''' Resolves a label's text to an entry in one of two RecordStore lists and publishes the result
    ''' through DataFileImporter fields that other code reads. The project list is searched first
    ''' and the type list only when it has no hit, so text that matches both resolves to the project
    ''' entry. The first matching index wins within each list.
    ''' </summary>
    Private Sub SelectMatchingEntry(ByVal sContent As String)


        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim matchFound As Boolean
        Dim i As Integer
        i = 0
        matchFound = False
        ' الاحلتمالات
        '1- يظهر الوصف المناسب بردقم المشروع مخزن  في مصفوفة المشاريع الخاصة
        '2- يظهر الوصف المناسب لنوع المشروع المخزن في مصفوفة الأنواع

        '-----------------------------------------------------------
        Try

            ' The bound includes MC_ARR_NUM_PROJ_SIZE itself, so indices 0 to SIZE are checked.
            For i = 0 To RecordStore.MC_ARR_NUM_PROJ_SIZE
                ' A project entry matches only on the composite text: number, then the same
                ' decoded separator used in the error log, then the name at the same index. For
                ' example, if MC_ARR_NUM_PROJ(3) is "P7" and the name at index 3 is "X", only
                ' "P7", separator, "X" matches, and the result is IntValueTwo = 3 and
                ' IntValueThree = 1.
                If sContent <> "" And sContent = RecordStore.MC_ARR_NUM_PROJ(i) & StringDecoder.GetString(1203339491) & RecordStore.MC_ARR_ARABIC_NAMES_PROJ(i) Then
                    DataFileImporter.IntValueTwo = i
                    ' IntValueThree records which list matched: 1 for the project arrays here, 2
                    ' for the type array below. IntValueTwo is an index into that list only.
                    DataFileImporter.IntValueThree = 1
                    DataFileImporter.BoolFlagTwo = True
                    matchFound = True
                    Exit For
                End If
            Next

            If Not matchFound Then
                ' The type search runs only when no project matched. The bound again includes
                ' MC_ARR_NUM_TYPE_SIZE.
                For i = 0 To RecordStore.MC_ARR_NUM_TYPE_SIZE

                    ' Type entries match on the bare MC_ARR_NUM_TYPE value, with no separator or
                    ' name appended.
                    If sContent <> "" And sContent = RecordStore.MC_ARR_NUM_TYPE(i) Then
                        DataFileImporter.IntValueTwo = i
                        DataFileImporter.IntValueThree = 2
                        DataFileImporter.BoolFlagTwo = True
                        matchFound = True
                        Exit For
                    End If
                Next

            End If

            ' On a hit, RecordStore is flagged with a decoded string that differs from the one
            ' MarkSelectionChanged uses, so code reading MC_SKIP_TEXT_MDLNAME can tell the two
            ' sources apart.
            If matchFound Then
                RecordStore.MC_SKIP_TEXT_MDLNAME = StringDecoder.GetString(1203309438)
                RecordStore.MC_SKIP_EVENTS = True
            Else
                ' On a miss only BoolFlagTwo is cleared. IntValueTwo and IntValueThree keep the
                ' values from the last hit, so readers must check BoolFlagTwo before trusting
                ' them. Empty text always ends here, because both comparisons require sContent <>
                ' "".
                DataFileImporter.BoolFlagTwo = False
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
            matchFound = False
        End Try

    End Sub

    ''' <summary>
    ''' CStr turns a Nothing Content into an empty string, and SelectMatchingEntry then treats it as
    ''' a miss.
    ''' </summary>
    Private Sub SearchLabel1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel43.MouseLeftButtonDown
        SelectMatchingEntry(CStr(GetStatusLabel43.Content))
    End Sub
    Private Sub SearchLabel2(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel44.MouseLeftButtonDown
        SelectMatchingEntry(CStr(GetStatusLabel44.Content))
    End Sub
    Private Sub SearchLabel3(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel45.MouseLeftButtonDown
        SelectMatchingEntry(CStr(GetStatusLabel45.Content))
    End Sub
    Private Sub SearchLabel4(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel46.MouseLeftButtonDown
        SelectMatchingEntry(CStr(GetStatusLabel46.Content))
    End Sub
    Private Sub SearchLabel5(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel47.MouseLeftButtonDown
        SelectMatchingEntry(CStr(GetStatusLabel47.Content))
    End Sub
    Private Sub SearchLabel6(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel48.MouseLeftButtonDown
        SelectMatchingEntry(CStr(GetStatusLabel48.Content))
    End Sub
    Private Sub SearchLabel7(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel49.MouseLeftButtonDown
        SelectMatchingEntry(CStr(GetStatusLabel49.Content))
    End Sub
    Private Sub SearchLabel8(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel50.MouseLeftButtonDown
        SelectMatchingEntry(CStr(GetStatusLabel50.Content))
    End Sub
    Private Sub SearchLabel9(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GetStatusLabel51.MouseLeftButtonDown
        SelectMatchingEntry(CStr(GetStatusLabel51.Content))
    End Sub
    ''' <summary>
    ''' The tenth search uses Artist10Label, mirroring CopyLabel10ToClipboard.
    ''' </summary>
    Private Sub SearchLabel10(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Artist10Label.MouseLeftButtonDown
        SelectMatchingEntry(CStr(Artist10Label.Content))
    End Sub

#End Region

#Region "Mouse wheel events"

    ''' <summary>
    ''' The wheel on the scroll bar jumps to an end instead of stepping. A positive Delta (wheel
    ''' away from the user) goes to Minimum, anything else to Maximum. For example, with Minimum 1
    ''' and Maximum 20, one notch down sets 20 straight away.
    ''' </summary>
    Private Sub HandleScrollWheelExtent(ByVal sender As Object, ByVal e As System.Windows.Input.MouseWheelEventArgs) Handles SetScrollBar.MouseWheel
        Try
            If e.Delta > 0 Then
                SetScrollBar.Value = SetScrollBar.Minimum
            Else
                SetScrollBar.Value = SetScrollBar.Maximum
            End If
            ' LoadCharts3 is called directly because the wheel changes Value in code. The Scroll
            ' event is raised by user interaction with the bar, so it is not relied on here.
            LoadCharts3()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub
    ''' <summary>
    ''' The wheel over the canvas moves one step per event, up for a positive Delta and down
    ''' otherwise. The scroll bar coerces Value into its Minimum to Maximum range, so steps past
    ''' either end leave it at the end.
    ''' </summary>
    Private Sub HandleScrollWheelStep(ByVal sender As Object, ByVal e As System.Windows.Input.MouseWheelEventArgs) Handles ScheduleCanvas.MouseWheel
        Try
            If e.Delta > 0 Then
                SetScrollBar.Value -= 1
            Else
                SetScrollBar.Value += 1
            End If
            ' LoadCharts3 runs even when the current view has disabled the scroll bar (views 9 and
            ' 10), since this handler is attached to the canvas.
            LoadCharts3()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Keep it emty
        End Try
    End Sub

#End Region

End Class
