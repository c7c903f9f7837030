' Switches the control between ten canvases, each holding one ranking view, so that after a
' handler completes normally only its own canvas is visible. The Loaded handler and ten button
' handlers each set the UI thread's culture, make their canvas Visible and hide the other nine.
' Most of them call their loader only while a marker label on that view still has empty content,
' so the loader runs again only as long as that label stays empty. Two button views instead reload
' on every click. Each handler catches any exception and writes it to the error log, so it never
' propagates out of the event, while the scroll handler only redraws the current page.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl


    ''' <summary>
    ''' This handler runs on Loaded, so the points panel is what appears first.
    ''' </summary>
    Private Sub ShowFirstPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        ' Both cultures are set from the same decoded name before any loader runs, so number and
        ' date text built by the loaders on this thread follows that culture. The True argument
        ' lets the user's own regional settings override the culture's defaults when they match
        ' it. The setting stays on the UI thread after the handler returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Visible
            ' The marker check uses VB string comparison, where Nothing counts as equal to
            ' String.Empty, so a label whose Content was never set also triggers the load. Any
            ' non-empty text, even a single space, suppresses it.
            If CStr(topPoints_lbl.Content) = String.Empty Then
                LoadTopLists2()
            End If
            ' Visibility.Hidden keeps each canvas in layout but does not draw it. These hides come
            ' after the loader, so an exception from LoadTopLists2 skips them, and whichever
            ' canvas was shown before stays visible along with PointsCanvas.
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Hidden
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Hidden
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Hidden
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ' Logs the message and then the full ToString, which adds the exception type and stack
            ' trace, with decoded strings placed before and between the two parts.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows the same points canvas as the Loaded handler but calls LoadTopLists2 on every click,
    ''' with no marker check, so each click refreshes the points view whatever topPoints_lbl holds.
    ''' </summary>
    Private Sub ShowSecondPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel2.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Visible
            LoadTopLists2()
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Hidden
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Hidden
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Hidden
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows TopListCanvas, and PopulateTopLists2 runs only while TopListLabel42 is empty. The
    ''' loader is called after the target is shown and three others are hidden, so if it fails, the
    ''' six hides below are skipped.
    ''' </summary>
    Private Sub ShowThirdPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel3.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Hidden
            TopListCanvas.Visibility = Visibility.Visible
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Hidden
            If CStr(TopListLabel42.Content) = String.Empty Then
                PopulateTopLists2()
            End If
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Hidden
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Hidden
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows TopListCanvas012 and fills it through FillTopLists on the first visit. It uses the
    ''' same order as the third handler: three hides before the loader and six after it.
    ''' </summary>
    Private Sub ShowFourthPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel4.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Hidden
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Visible
            ExamTypeCanvas.Visibility = Visibility.Hidden
            ' TopListLabel193 is the marker here. It must be a label that FillTopLists sets
            ' to non-empty text, or the list reloads on every visit.
            If CStr(TopListLabel193.Content) = String.Empty Then
                FillTopLists()
            End If
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Hidden
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Hidden
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows ExamTypeCanvas, and LoadTopScorerUsers runs only while TopListLabel842 is empty. Three
    ''' canvases are hidden before the load and six after it.
    ''' </summary>
    Private Sub ShowFifthPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel5.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Hidden
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Visible
            If CStr(TopListLabel842.Content) = String.Empty Then
                LoadTopScorerUsers()
            End If
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Hidden
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Hidden
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows SetTopListCanvas, and LoadTopLists3 runs only while TopListLabel60 is empty. Four
    ''' canvases are hidden before the loader and five after it, so a failure skips those five.
    ''' </summary>
    Private Sub ShowSixthPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel6.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Hidden
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Hidden
            SetTopListCanvas.Visibility = Visibility.Visible
            If CStr(TopListLabel60.Content) = String.Empty Then
                LoadTopLists3()
            End If
            CanvasPanel.Visibility = Visibility.Hidden
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Hidden
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows CanvasPanel, and PopulateTopLists runs only while Label52 is empty. Five canvases are
    ''' hidden before the loader and four after it.
    ''' </summary>
    Private Sub ShowSeventhPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel7.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Hidden
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Hidden
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Visible
            If CStr(Label52.Content) = String.Empty Then
                PopulateTopLists()
            End If
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Hidden
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Here the loader runs before the target is made visible. If LoadTopLists throws,
    ''' TopListCanvas01 is never shown and the last three assignments are skipped, while the six
    ''' hides above have already taken effect.
    ''' </summary>
    Private Sub ShowEighthPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel8.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Hidden
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Hidden
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Hidden
            If CStr(TopListLabel272.Content) = String.Empty Then
                LoadTopLists()
            End If
            TopListCanvas01.Visibility = Visibility.Visible
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Hidden
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same order as the eighth handler for TopListCanvas02, and ShowRankingByTotalsB
    ''' runs only while TopListLabel75 is empty.
    ''' </summary>
    Private Sub ShowNinthPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel9.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Hidden
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Hidden
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Hidden
            If CStr(TopListLabel75.Content) = String.Empty Then
                ShowRankingByTotalsB()
            End If
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Visible
            WordsCanvas.Visibility = Visibility.Hidden
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same order for WordsCanvas, and ShowRankingByTotalsA runs only while
    ''' topWords_lbl is empty, before the canvas is shown.
    ''' </summary>
    Private Sub ShowTenthPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel10.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            PointsCanvas.Visibility = Visibility.Hidden
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Hidden
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Hidden
            If CStr(topWords_lbl.Content) = String.Empty Then
                ShowRankingByTotalsA()
            End If
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Visible
            LevelCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' LoadEntries runs on every click and before any visibility change. If it throws, every canvas
    ''' keeps its current state, so LevelCanvas is shown only after a successful load.
    ''' </summary>
    Private Sub ShowEleventhPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bShowPanel11.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            LoadEntries()
            LevelCanvas.Visibility = Visibility.Visible
            PointsCanvas.Visibility = Visibility.Hidden
            TopListCanvas.Visibility = Visibility.Hidden
            TopListCanvas012.Visibility = Visibility.Hidden
            ExamTypeCanvas.Visibility = Visibility.Hidden
            SetTopListCanvas.Visibility = Visibility.Hidden
            CanvasPanel.Visibility = Visibility.Hidden
            TopListCanvas01.Visibility = Visibility.Hidden
            TopListCanvas02.Visibility = Visibility.Hidden
            WordsCanvas.Visibility = Visibility.Hidden
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Redraws through ShowPage each time TopUsersScrollBar raises Scroll, whatever kind of scroll
    ''' action it was. Unlike the panel handlers it does not set the culture, so it uses whatever
    ''' culture was last set on the UI thread, and its errors are logged in the same way.
    ''' </summary>
    Private Sub OnContentScrolled(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles TopUsersScrollBar.Scroll
        Try
            ShowPage()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
End Class
