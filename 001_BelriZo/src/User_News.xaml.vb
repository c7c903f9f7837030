' Shows news entries from the shared source arrays (NewsTitle, NewsDescription, NewsDateTime and
' the others indexed 0 to 1000) as five picture tiles per page, newest first, with a reader pane
' for a chosen tile's text. LoadNews0 copies the entries that pass the label filter and the
' important-only checkbox into this class's parallel arrays, sorts them by date, resets the
' scrollbar to page 1 and fills the tiles from sorted slots 0 to 4. LoadNews and LoadNewsBack
' rebuild the same sorted list, then move each tile's slot index forward by five or back by its
' last step. The scrollbar's value change drives that paging, and the wheel handlers move the
' value one page at a time. A tile click puts the article in the reader, whose subject line is the
' key the single-delete button uses to clear the source entry before rebuilding; every loader and
' handler passes exceptions to MessageToUserLogErrors.
Imports System.Threading
Imports System.Globalization
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Media.Imaging


Public NotInheritable Class User_News

    ''' <summary>
    ''' Orders DateTime values newest first: it returns -1 when x is later, so Array.Sort puts later
    ''' dates at lower indices. Cleared slots hold DateTime.MinValue and so sink to the end, which
    ''' is what packs the copied articles into slots 0 to TotalArticlesNO - 1. Both arguments must
    ''' be boxed DateTime values, or CType throws InvalidCastException.
    ''' </summary>
    Public Class ArticleDateTimeComparer
        Implements IComparer

        Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
               Implements IComparer.Compare

            Dim Date1 As DateTime = CType(x, DateTime)
            Dim Date2 As DateTime = CType(y, DateTime)

            ' For example, comparing a later time x with an earlier y returns -1, so x goes first;
            ' equal times return 0, and Array.Sort does not promise to keep their original order.
            Select Case True
                Case Date1 > Date2
                    Return -1
                Case Date1 < Date2
                    Return 1
                Case Else
                    Return 0
            End Select

        End Function
    End Class


    ''' <summary>
    ''' Parallel arrays of 1001 slots (0 to 1000), rebuilt by every load. Before the sort, slot i
    ''' mirrors source entry i. Array.Sort then moves only NewsArticleDateTime and NewsArticleStr
    ''' together, so the title and importance arrays are refilled afterwards by matching description
    ''' and date.
    ''' </summary>
    Dim NewsArticleStr(1000) As String
    Dim NewsArticleDateTime(1000) As DateTime
    ''' <summary>
    ''' Holds each sorted slot's title, filled from NewsTitle by the rematch after the sort; the
    ''' tile handlers compare it with the tile's text.
    ''' </summary>
    Dim NewsArticleImageStr(1000) As String
    Dim NewsArticleImportance(1000) As Boolean
    ''' <summary>
    ''' Filled only by LoadNews0 and not rematched after the sort, so its slots keep the source
    ''' positions from before the sort.
    ''' </summary>
    Dim NewsArticleLabel(1000) As String
    ''' <summary>
    ''' Number of entries copied by the current filter; after the sort they occupy slots 0 to
    ''' TotalArticlesNO - 1. It sets the page count in LoadNews0 and decides which tiles LoadNews
    ''' advances.
    ''' </summary>
    Dim TotalArticlesNO As Integer
    ''' <summary>
    ''' TileArticleIndex(k) is the sorted-array index shown in tile k + 1. LoadNews0 sets it to k, and each
    ''' forward page adds 5, so on the third page tile 1 shows slot 10 and tile 5 shows slot 14.
    ''' </summary>
    Dim TileArticleIndex(4) As Integer
    ''' <summary>
    ''' TileArticleStep(k) is the step last added to TileArticleIndex(k); LoadNewsBack subtracts it to go
    ''' back one page.
    ''' </summary>
    Dim TileArticleStep(4) As Integer
    Dim NewsFirstLoad As Boolean = False
    Dim ScrollXNews As Integer
    ''' <summary>
    ''' Current filter: "Show All" or a label taken from the combo box. It is set on load and on
    ''' selection change and passed to every loader.
    ''' </summary>
    Dim strNews As String
    ''' <summary>
    ''' True while the checkbox is ticked; then only entries whose important flag is True are
    ''' copied.
    ''' </summary>
    Dim isChecked As Boolean = False
    ''' <summary>
    ''' True only while LoadNews0 rewrites the scrollbar's range and value, so
    ''' ScrollNews_ValueChanged ignores those changes instead of paging.
    ''' </summary>
    Dim NewsRangeReset As Boolean = False

    ''' <summary>
    ''' Each Clear runs from the lower bound over the full length. Strings become Nothing, dates
    ''' DateTime.MinValue and flags False, so articles kept by the previous filter or page cannot
    ''' reach the sort.
    ''' </summary>
    Private Sub ClearArticles()
        Array.Clear(NewsArticleStr, NewsArticleStr.GetLowerBound(0), NewsArticleStr.Length)
        Array.Clear(NewsArticleDateTime, NewsArticleDateTime.GetLowerBound(0), NewsArticleDateTime.Length)
        Array.Clear(NewsArticleImageStr, NewsArticleImageStr.GetLowerBound(0), NewsArticleImageStr.Length)
        Array.Clear(NewsArticleImportance, NewsArticleImportance.GetLowerBound(0), NewsArticleImportance.Length)
        Array.Clear(NewsArticleLabel, NewsArticleLabel.GetLowerBound(0), NewsArticleLabel.Length)
        TotalArticlesNO = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the list for filter e and shows the first page. Unlike LoadNews and LoadNewsBack,
    ''' it also adds new labels to the combo box while showing all, resets the scrollbar to page 1,
    ''' and sets each tile's index and step directly instead of adjusting them.
    ''' </summary>
    Private Sub LoadNews0(ByVal e As String)
        ' The thread culture is set to en-GB before any work; every loader and most handlers below
        ' do the same on entry.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Dim i As Integer = 0
        Dim y As Integer = 0
        Try
            ' Clearing first matters: slots are filled at the source index, so any slot this
            ' filter does not rewrite must already be empty, with the minimum date, to sort to the
            ' end.
            ClearArticles()
            ' All five tiles are blanked up front. A tile whose sorted slot is empty keeps this
            ' blank state, because its loop below never reaches an assignment.
            lblNews1.Content = String.Empty
            INewsimage1.Source = Nothing
            lblNews2.Content = String.Empty
            INewsimage2.Source = Nothing
            lblNews3.Content = String.Empty
            INewsimage3.Source = Nothing
            lblNews4.Content = String.Empty
            INewsimage4.Source = Nothing
            lblNews5.Content = String.Empty
            INewsimage5.Source = Nothing
            ' The literal "Show All" selects the unfiltered path; any other value is matched
            ' exactly against each entry's label.
            If e = "Show All" Then
                ' With the box ticked, only important entries are copied; otherwise every entry
                ' with a date is.
                If isChecked = True Then
                    For i = 0 To 1000
                        ' An entry counts only if its date differs from Nothing, the default
                        ' DateTime; deleted entries have their date reset to that value and so
                        ' drop out here.
                        If Not NewsDateTime(i) = Nothing And NewsImportant(i) = True Then
                            ' Each copy keeps the source index i, so the copied entries are
                            ' scattered until the sort packs them.
                            NewsArticleDateTime(i) = NewsDateTime(i)
                            NewsArticleStr(i) = NewsDescription(i)
                            NewsArticleImageStr(i) = NewsTitle(i)
                            NewsArticleImportance(i) = NewsImportant(i)
                            NewsArticleLabel(i) = NewsLabel(i)
                            TotalArticlesNO = TotalArticlesNO + 1
                            ' The label is added only after it has been compared with every
                            ' existing item without a match. With items Show All and Sport, a
                            ' label Sport exits at index 1, while Music reaches the last index
                            ' unmatched and is added. An empty label matches neither branch and is
                            ' skipped.
                            If Not cboTypes.Items.Count = 0 Then
                                ' The upper bound is evaluated once, so an item added on the last
                                ' pass does not extend the loop or get compared with itself.
                                For y = 0 To cboTypes.Items.Count - 1
                                    If Not CStr(cboTypes.Items(y)) = NewsArticleLabel(i) And Not NewsArticleLabel(i) = String.Empty Then
                                        If y = cboTypes.Items.Count - 1 Then
                                            cboTypes.Items.Add(NewsArticleLabel(i))
                                        End If
                                    ElseIf CStr(cboTypes.Items(y)) = NewsArticleLabel(i) And Not NewsArticleLabel(i) = String.Empty Then
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Reached only when the combo box has no items; the label is added
                                ' here even when it is empty.
                                cboTypes.Items.Add(NewsArticleLabel(i))
                            End If
                        End If
                    Next
                ElseIf isChecked = False Then

                    ' Same copying and label collection as above, without the importance test.
                    For i = 0 To 1000
                        If Not NewsDateTime(i) = Nothing Then
                            NewsArticleDateTime(i) = NewsDateTime(i)
                            NewsArticleStr(i) = NewsDescription(i)
                            NewsArticleImageStr(i) = NewsTitle(i)
                            NewsArticleImportance(i) = NewsImportant(i)
                            NewsArticleLabel(i) = NewsLabel(i)
                            TotalArticlesNO = TotalArticlesNO + 1
                            If Not cboTypes.Items.Count = 0 Then

                                For y = 0 To cboTypes.Items.Count - 1
                                    If Not CStr(cboTypes.Items(y)) = NewsArticleLabel(i) And Not NewsArticleLabel(i) = String.Empty Then
                                        If y = cboTypes.Items.Count - 1 Then
                                            cboTypes.Items.Add(NewsArticleLabel(i))
                                        End If
                                    ElseIf CStr(cboTypes.Items(y)) = NewsArticleLabel(i) And Not NewsArticleLabel(i) = String.Empty Then
                                        Exit For
                                    End If
                                Next
                            Else
                                cboTypes.Items.Add(NewsArticleLabel(i))
                            End If
                        End If
                    Next

                End If

            Else
                ' For a single label, each entry must match the selected item's text; the combo
                ' box is not updated on this path.
                If isChecked = True Then
                    For i = 0 To 1000
                        If NewsImportant(i) = True And Not NewsDateTime(i) = Nothing And NewsLabel(i) = CStr(cboTypes.SelectedItem) Then
                            NewsArticleDateTime(i) = NewsDateTime(i)
                            NewsArticleStr(i) = NewsDescription(i)
                            NewsArticleImageStr(i) = NewsTitle(i)
                            NewsArticleImportance(i) = NewsImportant(i)
                            NewsArticleLabel(i) = NewsLabel(i)
                            TotalArticlesNO = TotalArticlesNO + 1
                        End If
                    Next
                ElseIf isChecked = False Then
                    For i = 0 To 1000
                        If Not NewsDateTime(i) = Nothing And NewsLabel(i) = CStr(cboTypes.SelectedItem) Then
                            NewsArticleDateTime(i) = NewsDateTime(i)
                            NewsArticleStr(i) = NewsDescription(i)
                            NewsArticleImageStr(i) = NewsTitle(i)
                            NewsArticleImportance(i) = NewsImportant(i)
                            NewsArticleLabel(i) = NewsLabel(i)
                            TotalArticlesNO = TotalArticlesNO + 1
                        End If
                    Next
                End If
            End If

            ' The count shown is the number of copied entries, not the number of pages.
            lblTotalEmails.Content = "Showing Articles: " & TotalArticlesNO & " in total."

            ' Set before the range changes: moving Minimum, Maximum or Value can raise
            ' ValueChanged, which would otherwise page through LoadNews or LoadNewsBack in the
            ' middle of this rebuild.
            NewsRangeReset = True
            ' Each page holds five tiles, so the page count is the count divided by 5 and rounded
            ' up: 12 articles give Math.Ceiling(2.4) = 3 pages, and 10 give exactly 2.
            ScrollNews.Maximum = Math.Ceiling(TotalArticlesNO / 5)
            ' With zero to five articles the range is fixed at 1 to 1, so only one page exists and
            ' the thumb cannot move.
            If Math.Ceiling(TotalArticlesNO / 5) <= 1 Then
                ScrollNews.Minimum = 1
                ScrollNews.Maximum = 1
            Else
                ScrollNews.Maximum = Math.Ceiling(TotalArticlesNO / 5)
                ScrollNews.Minimum = 1
            End If
            ' The value returns to page 1 to match the tiles set below, which start from sorted
            ' slot 0.
            ScrollNews.Value = ScrollNews.Minimum
            NewsRangeReset = False

            Dim NewsArticleDateTimeComparer As New ArticleDateTimeComparer
            ' Passing two arrays makes Array.Sort reorder NewsArticleStr along with the dates it
            ' sorts by; the other article arrays stay in their order from before the sort.
            Array.Sort(NewsArticleDateTime, NewsArticleStr, NewsArticleDateTimeComparer)
            ' Refills the title and importance of each sorted slot by finding the source entry
            ' with the same description and date. The inner loop does not stop at a match, so when
            ' two entries share both values the higher source index wins. In this method only
            ' slots 0 to 500 are refilled.
            For i = 0 To 500
                If Not NewsArticleStr(i) = String.Empty Then
                    For y = 0 To 1000
                        If NewsArticleStr(i) = NewsDescription(y) And NewsArticleDateTime(i) = NewsDateTime(y) Then
                            NewsArticleImageStr(i) = NewsTitle(y)
                            NewsArticleImportance(i) = NewsImportant(y)
                        End If
                    Next
                End If
            Next


            ' Steps are zeroed so that a back scroll straight after this rebuild moves no tile.
            TileArticleStep(0) = 0
            TileArticleStep(1) = 0
            TileArticleStep(2) = 0
            TileArticleStep(3) = 0
            TileArticleStep(4) = 0
            ''''''''''''''''''''''''NewsTile0
            For y = 0 To 1000
                ' Tile 1 shows sorted slot 0. The loop finds the source entry with the same
                ' description and date to take its title and image file name, then exits, so the
                ' Else branch leaves the tile blank only when no entry matches. If slot 0 is
                ' empty, the loop makes 1001 passes that change nothing.
                If Not NewsArticleStr(0) = String.Empty Then
                    If NewsArticleStr(0) = NewsDescription(y) And NewsArticleDateTime(0) = NewsDateTime(y) Then
                        lblNews1.Content = NewsTitle(y)
                        ' This is set only when slot 0 holds an article. With fewer than five
                        ' articles, the TileArticleIndex entries for empty tiles keep whatever value they
                        ' had.
                        TileArticleIndex(0) = 0

                        Dim bitmapNews As New BitmapImage()

                        ' UriSource has to be set between BeginInit and EndInit; settings made
                        ' after EndInit do not take effect.
                        bitmapNews.BeginInit()

                        ' The picture comes from a news folder under the application's base
                        ' directory, joined with the entry's image name to form the absolute path
                        ' that UriKind.Absolute requires.
                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        ' Stretch.Fill scales the picture to the tile's size without keeping its
                        ' aspect ratio.
                        INewsimage1.Stretch = Stretch.Fill
                        INewsimage1.Source = bitmapNews

                        ' Clearing the local variable does not release the picture, because the
                        ' tile's Source still refers to it.
                        bitmapNews = Nothing

                        ScrollXNews = 0

                        Exit For
                    Else
                        lblNews1.Content = String.Empty
                        INewsimage1.Source = Nothing
                    End If
                End If
            Next
            '''''''''''''''
            '''''''''''''''''
            For y = 0 To 1000
                ' Tiles 2 to 5 repeat tile 1's lookup for sorted slots 1 to 4, and each sets its
                ' own TileArticleIndex entry to its slot number on a match.
                If Not NewsArticleStr(1) = String.Empty Then
                    If NewsArticleStr(1) = NewsDescription(y) And NewsArticleDateTime(1) = NewsDateTime(y) Then

                        lblNews2.Content = NewsTitle(y)
                        TileArticleIndex(1) = 1
                        Dim bitmapNews As New BitmapImage()

                        bitmapNews.BeginInit()

                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        INewsimage2.Stretch = Stretch.Fill
                        INewsimage2.Source = bitmapNews

                        ScrollXNews = 1
                        Exit For
                    Else
                        lblNews2.Content = String.Empty
                        INewsimage2.Source = Nothing
                    End If
                End If
            Next
            '''''
            '''''
            For y = 0 To 1000
                If Not NewsArticleStr(2) = String.Empty Then
                    If NewsArticleStr(2) = NewsDescription(y) And NewsArticleDateTime(2) = NewsDateTime(y) Then
                        lblNews3.Content = NewsTitle(y)
                        TileArticleIndex(2) = 2
                        Dim bitmapNews As New BitmapImage()

                        bitmapNews.BeginInit()

                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        INewsimage3.Stretch = Stretch.Fill
                        INewsimage3.Source = bitmapNews

                        ScrollXNews = 2
                        Exit For
                    Else
                        lblNews3.Content = String.Empty
                        INewsimage3.Source = Nothing
                    End If
                End If
            Next
            '''''
            '''
            For y = 0 To 1000
                If Not NewsArticleStr(3) = String.Empty Then
                    If NewsArticleStr(3) = NewsDescription(y) And NewsArticleDateTime(3) = NewsDateTime(y) Then
                        lblNews4.Content = NewsTitle(y)
                        TileArticleIndex(3) = 3
                        Dim bitmapNews As New BitmapImage()

                        bitmapNews.BeginInit()

                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        INewsimage4.Stretch = Stretch.Fill
                        INewsimage4.Source = bitmapNews

                        ScrollXNews = 3
                        Exit For
                    Else
                        lblNews4.Content = String.Empty
                        INewsimage4.Source = Nothing
                    End If
                End If
            Next
            '''''
            '''''
            For y = 0 To 1000
                If Not NewsArticleStr(4) = String.Empty Then
                    If NewsArticleStr(4) = NewsDescription(y) And NewsArticleDateTime(4) = NewsDateTime(y) Then
                        lblNews5.Content = NewsTitle(y)
                        TileArticleIndex(4) = 4
                        Dim bitmapNews As New BitmapImage()

                        bitmapNews.BeginInit()

                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        INewsimage5.Stretch = Stretch.Fill
                        INewsimage5.Source = bitmapNews

                        ScrollXNews = 4
                        Exit For
                    Else
                        lblNews5.Content = String.Empty
                        INewsimage5.Source = Nothing
                    End If
                End If
            Next
            ''''''''''''''''''''''

        Catch ex As Exception
            ' Any exception ends the method here, so tiles not yet reached stay blank from the
            ' start of the method. The message and the full exception text go to
            ' MessageToUserLogErrors.
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally
            i = 0
            y = 0
        End Try

    End Sub


    ''' <summary>
    ''' Shows the next page. It rebuilds and sorts the list as LoadNews0 does, but leaves the combo
    ''' box and scrollbar alone. Each tile moves on by five slots only while TotalArticlesNO is at
    ''' least its current index plus 5, so on the last page some tiles stop advancing and record a
    ''' step of 0.
    ''' </summary>
    Private Sub LoadNews(ByVal e As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Dim i As Integer = 0
        Dim y As Integer = 0
        Try
            ClearArticles()
            lblNews1.Content = String.Empty
            INewsimage1.Source = Nothing
            lblNews2.Content = String.Empty
            INewsimage2.Source = Nothing
            lblNews3.Content = String.Empty
            INewsimage3.Source = Nothing
            lblNews4.Content = String.Empty
            INewsimage4.Source = Nothing
            lblNews5.Content = String.Empty
            INewsimage5.Source = Nothing
            If e = "Show All" Then
                For i = 0 To 1000
                    ' The importance test is folded into one condition: with the box unticked the
                    ' Or is already True, so NewsImportant does not matter.
                    If Not NewsDateTime(i) = Nothing And (isChecked = False Or NewsImportant(i) = True) Then
                        NewsArticleDateTime(i) = NewsDateTime(i)
                        ' Titles are not copied at this point; the rematch after the sort fills
                        ' them.
                        NewsArticleStr(i) = NewsDescription(i)
                        NewsArticleImportance(i) = NewsImportant(i)
                        TotalArticlesNO = TotalArticlesNO + 1
                    End If
                Next
            Else
                For i = 0 To 1000
                    ' This filter compares cboTypes.Text, while LoadNews0 compares SelectedItem.
                    If Not NewsDateTime(i) = Nothing And NewsLabel(i) = cboTypes.Text And (isChecked = False Or NewsImportant(i) = True) Then
                        NewsArticleDateTime(i) = NewsDateTime(i)
                        NewsArticleStr(i) = NewsDescription(i)
                        NewsArticleImportance(i) = NewsImportant(i)
                        TotalArticlesNO = TotalArticlesNO + 1
                    End If
                Next
            End If

            Dim NewsArticleDateTimeComparer As New ArticleDateTimeComparer
            Array.Sort(NewsArticleDateTime, NewsArticleStr, NewsArticleDateTimeComparer)
            ' Unlike in LoadNews0, this rematch covers all 1001 sorted slots.
            For i = 0 To 1000
                If Not NewsArticleStr(i) = String.Empty Then
                    For y = 0 To 1000
                        If NewsArticleStr(i) = NewsDescription(y) And NewsArticleDateTime(i) = NewsDateTime(y) Then
                            NewsArticleImageStr(i) = NewsTitle(y)
                            NewsArticleImportance(i) = NewsImportant(y)
                        End If
                    Next
                End If
            Next


            ''''''''''''''''''''''''NewsTile0
            If TotalArticlesNO >= TileArticleIndex(0) + 5 Then
                ' Worked example with 12 articles: from page 2 (indices 5 to 9), the tests 12 >=
                ' 10, 11 and 12 pass and move tiles 1 to 3 to slots 10, 11 and 12. The tests 12 >=
                ' 13 and 12 >= 14 fail, so tiles 4 and 5 keep indices 8 and 9 with step 0. Slot 12
                ' holds nothing, so tile 3 is blank as well, and only slots 10 and 11 are shown.
                TileArticleIndex(0) = TileArticleIndex(0) + 5
                ' The step is recorded so that LoadNewsBack can undo exactly this move.
                TileArticleStep(0) = 5
                For y = 0 To 1000
                    ' As in LoadNews0, the title and picture come from the source entry whose
                    ' description and date match the sorted slot.
                    If Not NewsArticleStr(TileArticleIndex(0)) = String.Empty Then
                        If NewsArticleStr(TileArticleIndex(0)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(0)) = NewsDateTime(y) Then
                            lblNews1.Content = NewsTitle(y)

                            Dim bitmapNews As New BitmapImage()

                            bitmapNews.BeginInit()

                            bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                     UriKind.Absolute)

                            bitmapNews.EndInit()
                            INewsimage1.Stretch = Stretch.Fill
                            INewsimage1.Source = bitmapNews
                            Exit For
                        Else
                            lblNews1.Content = String.Empty
                            INewsimage1.Source = Nothing
                        End If
                    End If
                Next

            Else
                ' A tile that does not advance stays blank and keeps its index; its zero step
                ' means a later back step does not move it either.
                TileArticleStep(0) = 0
            End If
            '''''''''''''''''''''''''NewsTile1
            If TotalArticlesNO >= TileArticleIndex(1) + 5 Then
                ' Tiles 2 to 5 apply the same test independently, each against its own index, so
                ' tiles can stop advancing on different pages.
                TileArticleIndex(1) = TileArticleIndex(1) + 5
                TileArticleStep(1) = 5
                For y = 0 To 1000
                    If Not NewsArticleStr(TileArticleIndex(1)) = String.Empty Then
                        If NewsArticleStr(TileArticleIndex(1)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(1)) = NewsDateTime(y) Then
                            lblNews2.Content = NewsTitle(y)

                            Dim bitmapNews As New BitmapImage()

                            bitmapNews.BeginInit()

                            bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                     UriKind.Absolute)

                            bitmapNews.EndInit()
                            INewsimage2.Stretch = Stretch.Fill
                            INewsimage2.Source = bitmapNews
                            Exit For
                        Else
                            lblNews2.Content = String.Empty
                            INewsimage2.Source = Nothing
                        End If
                    End If
                Next

            Else
                TileArticleStep(1) = 0
            End If
            '''''''''''''''''''''''''''''''''''''''''''''NewsTile2
            If TotalArticlesNO >= TileArticleIndex(2) + 5 Then
                TileArticleIndex(2) = TileArticleIndex(2) + 5
                TileArticleStep(2) = 5
                For y = 0 To 1000
                    If Not NewsArticleStr(TileArticleIndex(2)) = String.Empty Then
                        If NewsArticleStr(TileArticleIndex(2)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(2)) = NewsDateTime(y) Then
                            lblNews3.Content = NewsTitle(y)

                            Dim bitmapNews As New BitmapImage()

                            bitmapNews.BeginInit()

                            bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                     UriKind.Absolute)

                            bitmapNews.EndInit()
                            INewsimage3.Stretch = Stretch.Fill
                            INewsimage3.Source = bitmapNews
                            Exit For
                        Else
                            lblNews3.Content = String.Empty
                            INewsimage3.Source = Nothing
                        End If
                    End If
                Next

            Else
                TileArticleStep(2) = 0
            End If

            ''''''''''''''''''''''''''''''''''NewsTile3
            If TotalArticlesNO >= TileArticleIndex(3) + 5 Then
                TileArticleIndex(3) = TileArticleIndex(3) + 5
                TileArticleStep(3) = 5
                For y = 0 To 1000
                    If Not NewsArticleStr(TileArticleIndex(3)) = String.Empty Then
                        If NewsArticleStr(TileArticleIndex(3)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(3)) = NewsDateTime(y) Then
                            lblNews4.Content = NewsTitle(y)

                            Dim bitmapNews As New BitmapImage()

                            bitmapNews.BeginInit()

                            bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                     UriKind.Absolute)

                            bitmapNews.EndInit()
                            INewsimage4.Stretch = Stretch.Fill
                            INewsimage4.Source = bitmapNews
                            Exit For
                        Else
                            lblNews4.Content = String.Empty
                            INewsimage4.Source = Nothing
                        End If
                    End If
                Next

            Else
                TileArticleStep(3) = 0
            End If
            '''''''''''''''''''''''''''''''''''''''''''''''''NewsTile4
            If TotalArticlesNO >= TileArticleIndex(4) + 5 Then
                TileArticleIndex(4) = TileArticleIndex(4) + 5
                TileArticleStep(4) = 5
                For y = 0 To 1000
                    If Not NewsArticleStr(TileArticleIndex(4)) = String.Empty Then
                        If NewsArticleStr(TileArticleIndex(4)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(4)) = NewsDateTime(y) Then
                            lblNews5.Content = NewsTitle(y)

                            Dim bitmapNews As New BitmapImage()

                            bitmapNews.BeginInit()

                            bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                     UriKind.Absolute)

                            bitmapNews.EndInit()
                            INewsimage5.Stretch = Stretch.Fill
                            INewsimage5.Source = bitmapNews
                            Exit For
                        Else
                            lblNews5.Content = String.Empty
                            INewsimage5.Source = Nothing
                        End If
                    End If
                Next

            Else
                TileArticleStep(4) = 0
            End If

        Catch ex As Exception
            ' Each index is moved before its tile is drawn, so an exception while drawing leaves
            ' that index advanced with a step of 5 even though its tile may be blank.
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally
            i = 0
            y = 0
        End Try
    End Sub


    ''' <summary>
    ''' Shows the previous page. It rebuilds and sorts the list as LoadNews does, subtracts from
    ''' each tile's index the step LoadNews last recorded for it, and then shows every tile at its
    ''' new index without a count test. Continuing the 12-article example, indices 10, 11, 12, 8, 9
    ''' with steps 5, 5, 5, 0, 0 become 5, 6, 7, 8, 9, which is page 2 again.
    ''' </summary>
    Private Sub LoadNewsBack(ByVal e As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Dim i As Integer = 0
        Dim y As Integer = 0
        Try
            ClearArticles()
            lblNews1.Content = String.Empty
            INewsimage1.Source = Nothing
            lblNews2.Content = String.Empty
            INewsimage2.Source = Nothing
            lblNews3.Content = String.Empty
            INewsimage3.Source = Nothing
            lblNews4.Content = String.Empty
            INewsimage4.Source = Nothing
            lblNews5.Content = String.Empty
            INewsimage5.Source = Nothing
            If e = "Show All" Then
                For i = 0 To 1000
                    ' The filter is the same as in LoadNews, so the sorted slots line up with the
                    ' ones the stored indices were computed against, as long as the source arrays
                    ' have not changed.
                    If Not NewsDateTime(i) = Nothing And (isChecked = False Or NewsImportant(i) = True) Then
                        NewsArticleDateTime(i) = NewsDateTime(i)
                        NewsArticleStr(i) = NewsDescription(i)
                        NewsArticleImportance(i) = NewsImportant(i)
                        TotalArticlesNO = TotalArticlesNO + 1
                    End If
                Next
            Else
                For i = 0 To 1000
                    If Not NewsDateTime(i) = Nothing And NewsLabel(i) = cboTypes.Text And (isChecked = False Or NewsImportant(i) = True) Then
                        NewsArticleDateTime(i) = NewsDateTime(i)
                        NewsArticleStr(i) = NewsDescription(i)
                        NewsArticleImportance(i) = NewsImportant(i)
                        TotalArticlesNO = TotalArticlesNO + 1
                    End If
                Next
            End If

            Dim NewsArticleDateTimeComparer As New ArticleDateTimeComparer
            Array.Sort(NewsArticleDateTime, NewsArticleStr, NewsArticleDateTimeComparer)
            For i = 0 To 1000
                If Not NewsArticleStr(i) = String.Empty Then
                    For y = 0 To 1000
                        If NewsArticleStr(i) = NewsDescription(y) And NewsArticleDateTime(i) = NewsDateTime(y) Then
                            NewsArticleImageStr(i) = NewsTitle(y)
                            NewsArticleImportance(i) = NewsImportant(y)
                        End If
                    Next
                End If
            Next

            ' TileArticleStep is not reset here, so each back step subtracts the same amount as the
            ' last forward step. For example, index 10 with step 5 shows slot 5, then slot 0.
            TileArticleIndex(0) = TileArticleIndex(0) - TileArticleStep(0)
            TileArticleIndex(1) = TileArticleIndex(1) - TileArticleStep(1)
            TileArticleIndex(2) = TileArticleIndex(2) - TileArticleStep(2)
            TileArticleIndex(3) = TileArticleIndex(3) - TileArticleStep(3)
            TileArticleIndex(4) = TileArticleIndex(4) - TileArticleStep(4)

            ''''''''''''''''''''''''NewsTile0
            For y = 0 To 1000
                ' If TileArticleIndex(0) leaves the range 0..1000, indexing throws
                ' IndexOutOfRangeException. The Catch logs it and the remaining tiles stay blank.
                If Not NewsArticleStr(TileArticleIndex(0)) = String.Empty Then
                    ' No count test is made here, so a tile whose slot holds an article is shown
                    ' even if LoadNews had left it blank.
                    If NewsArticleStr(TileArticleIndex(0)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(0)) = NewsDateTime(y) Then
                        lblNews1.Content = NewsTitle(y)

                        Dim bitmapNews As New BitmapImage()

                        bitmapNews.BeginInit()

                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        INewsimage1.Stretch = Stretch.Fill
                        INewsimage1.Source = bitmapNews
                        Exit For
                    Else
                        lblNews1.Content = String.Empty
                        INewsimage1.Source = Nothing
                    End If
                End If
            Next
            '''''''''''''''''''''''''NewsTile1
            For y = 0 To 1000
                If Not NewsArticleStr(TileArticleIndex(1)) = String.Empty Then
                    If NewsArticleStr(TileArticleIndex(1)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(1)) = NewsDateTime(y) Then
                        lblNews2.Content = NewsTitle(y)

                        Dim bitmapNews As New BitmapImage()

                        bitmapNews.BeginInit()

                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        INewsimage2.Stretch = Stretch.Fill
                        INewsimage2.Source = bitmapNews
                        Exit For
                    Else
                        lblNews2.Content = String.Empty
                        INewsimage2.Source = Nothing
                    End If
                End If
            Next
            '''''''''''''''''''''''''NewsTile2
            For y = 0 To 1000
                If Not NewsArticleStr(TileArticleIndex(2)) = String.Empty Then
                    If NewsArticleStr(TileArticleIndex(2)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(2)) = NewsDateTime(y) Then
                        lblNews3.Content = NewsTitle(y)

                        Dim bitmapNews As New BitmapImage()

                        bitmapNews.BeginInit()

                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        INewsimage3.Stretch = Stretch.Fill
                        INewsimage3.Source = bitmapNews
                        Exit For
                    Else
                        lblNews3.Content = String.Empty
                        INewsimage3.Source = Nothing
                    End If
                End If
            Next
            '''''''''''''''''''''''''NewsTile3
            For y = 0 To 1000
                If Not NewsArticleStr(TileArticleIndex(3)) = String.Empty Then
                    If NewsArticleStr(TileArticleIndex(3)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(3)) = NewsDateTime(y) Then
                        lblNews4.Content = NewsTitle(y)

                        Dim bitmapNews As New BitmapImage()

                        bitmapNews.BeginInit()

                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        INewsimage4.Stretch = Stretch.Fill
                        INewsimage4.Source = bitmapNews
                        Exit For
                    Else
                        lblNews4.Content = String.Empty
                        INewsimage4.Source = Nothing
                    End If
                End If
            Next
            '''''''''''''''''''''''''NewsTile4
            For y = 0 To 1000
                If Not NewsArticleStr(TileArticleIndex(4)) = String.Empty Then
                    If NewsArticleStr(TileArticleIndex(4)) = NewsDescription(y) And NewsArticleDateTime(TileArticleIndex(4)) = NewsDateTime(y) Then
                        lblNews5.Content = NewsTitle(y)

                        Dim bitmapNews As New BitmapImage()

                        bitmapNews.BeginInit()

                        bitmapNews.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory + "news\" + NewsImage(y),  _
                                 UriKind.Absolute)

                        bitmapNews.EndInit()
                        INewsimage5.Stretch = Stretch.Fill
                        INewsimage5.Source = bitmapNews
                        Exit For
                    Else
                        lblNews5.Content = String.Empty
                        INewsimage5.Source = Nothing
                    End If
                End If
            Next

        Catch ex As Exception
            ' All five indices are moved back before any tile is drawn, so after an exception here
            ' they still point to the previous page.
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally
            i = 0
            y = 0
        End Try
    End Sub


    ''' <summary>
    ''' A click or touch on tile 1's title or picture shows that article's text in the reader. The
    ''' text is opened only while the tile's title still equals the title at TileArticleIndex(0); otherwise
    ''' the reader is emptied. WPF promotes an unhandled touch to mouse events, so one tap may run
    ''' this twice with the same result.
    ''' </summary>
    Private Sub Loadmoreitems() Handles lblNews1.TouchDown, lblNews1.MouseLeftButtonDown, INewsimage1.MouseLeftButtonDown, INewsimage1.TouchDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try
            ' An empty tile does nothing, so the reader keeps what it was already showing.
            If Not CStr(lblNews1.Content) = String.Empty Then

                ' NewsArticleImageStr holds titles after the rematch, so this compares one title
                ' with another.
                If CStr(lblNews1.Content) = NewsArticleImageStr(TileArticleIndex(0)) Then

                    Dim doc As New FlowDocument()
                    Dim par As New Paragraph()
                    ' The reader gets a new document with one paragraph holding the article's
                    ' description as plain text.
                    par.Inlines.Add(New Run(NewsArticleStr(TileArticleIndex(0))))
                    doc.Blocks.Add(par)

                    txtDisplayEmail.Document = doc
                    ' The "Image: " prefix plus the title is the key cmdDeleteIndividual compares
                    ' against each source title, so changing this format stops single deletion
                    ' from finding the entry.
                    lblEmailSubject.Content = "Image: " + NewsArticleImageStr(TileArticleIndex(0))
                Else
                    ' Only the blocks of the current document are removed; the document object
                    ' itself is kept.
                    txtDisplayEmail.Document.Blocks.Clear()
                End If
            End If

        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Same as the tile 1 handler, for tile 2 and TileArticleIndex(1).
    ''' </summary>
    Private Sub Loadmoreitems2() Handles lblNews2.MouseLeftButtonDown, lblNews2.TouchDown, INewsimage2.TouchDown, INewsimage2.MouseLeftButtonDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try
            If Not CStr(lblNews2.Content) = String.Empty Then

                If CStr(lblNews2.Content) = NewsArticleImageStr(TileArticleIndex(1)) Then

                    Dim doc As New FlowDocument()
                    Dim par As New Paragraph()
                    par.Inlines.Add(New Run(NewsArticleStr(TileArticleIndex(1))))
                    doc.Blocks.Add(par)

                    txtDisplayEmail.Document = doc
                    ' Tile 2 builds the same subject key, which cmdDeleteIndividual relies on.
                    lblEmailSubject.Content = "Image: " + NewsArticleImageStr(TileArticleIndex(1))
                Else
                    txtDisplayEmail.Document.Blocks.Clear()
                End If
            End If


        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Same as the tile 1 handler, for tile 3 and TileArticleIndex(2).
    ''' </summary>
    Private Sub Loadmoreitems3() Handles lblNews3.TouchDown, lblNews3.MouseLeftButtonDown, INewsimage3.MouseLeftButtonDown, INewsimage3.TouchDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try
            If Not CStr(lblNews3.Content) = String.Empty Then

                If CStr(lblNews3.Content) = NewsArticleImageStr(TileArticleIndex(2)) Then

                    Dim doc As New FlowDocument()
                    Dim par As New Paragraph()
                    par.Inlines.Add(New Run(NewsArticleStr(TileArticleIndex(2))))
                    doc.Blocks.Add(par)

                    txtDisplayEmail.Document = doc
                    lblEmailSubject.Content = "Image: " + NewsArticleImageStr(TileArticleIndex(2))
                Else
                    txtDisplayEmail.Document.Blocks.Clear()
                End If

            End If

        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Same as the tile 1 handler, for tile 4 and TileArticleIndex(3).
    ''' </summary>
    Private Sub Loadmoreitems4() Handles lblNews4.MouseLeftButtonDown, lblNews4.TouchDown, INewsimage4.TouchDown, INewsimage4.MouseLeftButtonDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try
            If Not CStr(lblNews4.Content) = String.Empty Then

                If CStr(lblNews4.Content) = NewsArticleImageStr(TileArticleIndex(3)) Then

                    Dim doc As New FlowDocument()
                    Dim par As New Paragraph()
                    par.Inlines.Add(New Run(NewsArticleStr(TileArticleIndex(3))))
                    doc.Blocks.Add(par)

                    txtDisplayEmail.Document = doc
                    lblEmailSubject.Content = "Image: " + NewsArticleImageStr(TileArticleIndex(3))
                Else
                    txtDisplayEmail.Document.Blocks.Clear()
                End If
            End If
        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Same as the tile 1 handler, for tile 5 and TileArticleIndex(4).
    ''' </summary>
    Private Sub Loadmoreitems5() Handles lblNews5.TouchDown, lblNews5.MouseLeftButtonDown, INewsimage5.MouseLeftButtonDown, INewsimage5.TouchDown
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try
            If Not CStr(lblNews5.Content) = String.Empty Then

                If CStr(lblNews5.Content) = NewsArticleImageStr(TileArticleIndex(4)) Then

                    Dim doc As New FlowDocument()
                    Dim par As New Paragraph()
                    par.Inlines.Add(New Run(NewsArticleStr(TileArticleIndex(4))))
                    doc.Blocks.Add(par)

                    txtDisplayEmail.Document = doc
                    lblEmailSubject.Content = "Image: " + NewsArticleImageStr(TileArticleIndex(4))
                Else
                    txtDisplayEmail.Document.Blocks.Clear()
                End If
            End If

        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Runs on Loaded. It adds "Show All", which is both the first combo item and the literal
    ''' LoadNews0 tests for the unfiltered path, selects it, then builds page 1 with the
    ''' important-only filter off.
    ''' </summary>
    Private Sub IniciarNews(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try
            ' With one item present before the first load, LoadNews0's label collection takes its
            ' comparison branch, so empty labels are never added to the combo box.
            cboTypes.Items.Add("Show All")
            cboTypes.SelectedIndex = 0
            strNews = "Show All"
            isChecked = False
            LoadNews0(strNews)
        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the article in the reader from the source arrays and rebuilds page 1 with the
    ''' current filter. The source entry is found by building the key "Image: " plus the title for
    ''' each index. The first match is cleared and the search stops, so when two entries share a
    ''' title only the lower index is removed.
    ''' </summary>
    Private Sub cmdDeleteIndividual(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bDeleteIndivdual.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)

        Dim i As Integer = 0
        Try
            For i = 0 To 1000
                ' If no key matches, for example when the subject shows the no-content text, the
                ' loop ends without changes and no rebuild runs.
                If "Image: " + NewsTitle(i) = CStr(lblEmailSubject.Content) Then

                    lblEmailSubject.Content = My.Resources.Nocontent
                    txtDisplayEmail.Document.Blocks.Clear()
                    ' Setting each field to Nothing gives the date its default value and the flag
                    ' False; the default date is what makes every later load skip this entry.
                    NewsTitle(i) = Nothing
                    NewsDateTime(i) = Nothing
                    NewsDescription(i) = Nothing
                    NewsImage(i) = Nothing
                    NewsLabel(i) = Nothing
                    NewsDisplayonhome(i) = Nothing
                    NewsImportant(i) = Nothing

                    LoadNews0(strNews)


                    Exit For
                End If

            Next

        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Clears every source entry, resets the scrollbar and the tile indices, and blanks the tiles,
    ''' then rebuilds in Finally. The resets inside the loop repeat on each of the 1001 passes with
    ''' the same effect as doing them once.
    ''' </summary>
    Private Sub cmdDeleteAll(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bDeleteAll.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Dim i As Integer = 0
        Try
            For i = 0 To 1000

                ' The range drops to 0, and ScrollNews_ValueChanged ignores changes while Maximum
                ' is 0 or less; LoadNews0 in Finally sets the range to 1 to 1 again once no
                ' entries remain.
                ScrollNews.Value = 0
                ScrollNews.Maximum = 0
                ScrollNews.Minimum = 0

                ' Indices return to 0 because LoadNews0 sets an index only for a tile whose slot
                ' holds an article, and with no articles it sets none.
                TileArticleIndex(0) = 0
                TileArticleIndex(1) = 0
                TileArticleIndex(2) = 0
                TileArticleIndex(3) = 0
                TileArticleIndex(4) = 0

                NewsTitle(i) = Nothing
                NewsDateTime(i) = Nothing
                NewsDescription(i) = Nothing
                NewsImage(i) = Nothing
                NewsLabel(i) = Nothing
                NewsDisplayonhome(i) = Nothing
                NewsImportant(i) = Nothing

                lblNews1.Content = String.Empty
                INewsimage1.Source = Nothing
                lblNews2.Content = String.Empty
                INewsimage2.Source = Nothing
                lblNews3.Content = String.Empty
                INewsimage3.Source = Nothing
                lblNews4.Content = String.Empty
                INewsimage4.Source = Nothing
                lblNews5.Content = String.Empty
                INewsimage5.Source = Nothing
                lblEmailSubject.Content = My.Resources.Nocontent

            Next
        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally
            i = 0
            ' The rebuild is in Finally, so it runs even if clearing failed partway, and the tiles
            ' then show whatever remains in the source arrays.
            LoadNews0(strNews)
            lblEmailSubject.Content = My.Resources.Nocontent
            txtDisplayEmail.Document.Blocks.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' The page shown follows the scroll value rounded to a whole number: a lower value goes back
    ''' and a higher one goes forward. Each event moves by the difference of the rounded values, so
    ''' a jump from 1 to 3 moves two pages and a small step moves none until it crosses a page.
    ''' </summary>
    Private Sub ScrollNews_ValueChanged(sender As System.Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles ScrollNews.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try

            ' Changes raised before the control is loaded, while the range is 0 or less, or while
            ' LoadNews0 resets the range, are ignored.
            If Not ScrollNews.Maximum <= 0 And Me.IsLoaded And Not NewsRangeReset Then
                ' Math.Round rounds halves to the even number, so 1.5 and 2.5 both round to 2 and
                ' a move between them changes no page, while a move from 2.5 to 3.5 rounds 2 to 4
                ' and moves two pages.
                Dim pageStep As Integer = CInt(Math.Round(e.NewValue) - Math.Round(e.OldValue))
                ' Only one of the two loops runs, since pageStep has a single sign. Repeated
                ' LoadNewsBack calls subtract the same stored steps again, because LoadNewsBack
                ' does not change them.
                Do While pageStep < 0
                    LoadNewsBack(strNews)
                    pageStep = pageStep + 1
                Loop
                Do While pageStep > 0
                    LoadNews(strNews)
                    pageStep = pageStep - 1
                Loop
            End If

        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Choosing a label rebuilds page 1 for it and empties the reader, since the article shown may
    ''' not pass the new filter. The IsLoaded check skips selection changes raised before the page
    ''' has loaded.
    ''' </summary>
    Private Sub cboNewsTypes_SelectionChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboTypes.SelectionChanged

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)

        Try

            If Me.IsLoaded Then
                ' The selected item is converted with CStr; LoadNews0 takes the unfiltered path
                ' for "Show All" and otherwise compares this text with each source label.
                strNews = CStr(cboTypes.SelectedItem)
                LoadNews0(strNews)
                txtDisplayEmail.Document.Blocks.Clear()
                lblEmailSubject.Content = My.Resources.Nocontent
            End If
        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Ticking the box limits every load to important entries and rebuilds page 1, leaving the
    ''' reader as it was.
    ''' </summary>
    Private Sub cbkYourLabels_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles cbkYourLabels.Checked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try
            isChecked = True
            LoadNews0(strNews)
        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Unticking the box rebuilds the list at once, showing all articles again.
    ''' </summary>
    Private Sub cbkYourLabels_Unchecked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles cbkYourLabels.Unchecked
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try
            isChecked = False
            LoadNews0(strNews)
        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The wheel over the scrollbar moves one page: a positive Delta goes back, and zero or
    ''' negative goes forward, within Minimum and Maximum. Setting the value raises
    ''' ScrollNews_ValueChanged, which does the paging.
    ''' </summary>
    Private Sub ScrollOnImagesUp(sender As System.Object, e As System.Windows.Input.MouseWheelEventArgs) Handles ScrollNews.MouseWheel
        Try

            If e.Delta > 0 Then
                If ScrollNews.Value > ScrollNews.Minimum Then
                    ScrollNews.Value = ScrollNews.Value - 1
                End If
            ElseIf ScrollNews.Value < ScrollNews.Maximum Then
                ScrollNews.Value = ScrollNews.Value + 1
            End If
        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The same wheel paging for the picture canvas, so scrolling over the tiles moves pages too.
    ''' </summary>
    Private Sub ScrollOnImagesdown(sender As System.Object, e As System.Windows.Input.MouseWheelEventArgs) Handles CNewsScrollCanvas.MouseWheel
        Try

            If e.Delta > 0 Then
                If ScrollNews.Value > ScrollNews.Minimum Then
                    ScrollNews.Value = ScrollNews.Value - 1
                End If
            ElseIf ScrollNews.Value < ScrollNews.Maximum Then
                ScrollNews.Value = ScrollNews.Value + 1
            End If
        Catch ex As Exception
            MessageToUserLogErrors(My.Resources.ProblemWasFound + ex.Message + My.Resources.MoreInformation + ex.ToString)
        Finally
        End Try
    End Sub

End Class
