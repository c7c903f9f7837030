' Shows release names for eight consecutive days: each column has a heading label and a content
' label, and aE_List_Upcoming_Releases fills one content label by scanning the RecordStore date
' arrays that belong to the release type chosen in ReleaseTypeCombo. The Loaded handler and the
' ReleaseTypeCombo change handler show the eight days starting at RecordStore.Now2. The Back and
' Forward buttons move that window by eight days. The field weekcount is the state these handlers
' share: it holds the day offset from Now2 that the next Back or Forward press counts from. Every
' handler sets the thread culture to en-GB first, and each must clear the content labels before
' refilling them, because the fill method only appends.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls

''' <summary>
''' Day1Label to Day8Label hold the date headings and Date1Label to Date8Label the release names for
''' the same eight columns. The DayNumber argument 1 to 8 of aE_List_Upcoming_Releases picks which
''' content label receives the names, so callers must pass the number that matches the heading they
''' just set.
''' </summary>
Public NotInheritable Class User_AllReleases
    Inherits UserControl

    ''' <summary>
    ''' InitializeComponent creates the controls declared in the XAML. Every handler below reads or
    ''' writes those controls, so it has to run before any of them.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Day offset from RecordStore.Now2 that Back and Forward count from. Loaded and the
    ''' release-type change set it to 7, the offset of the eighth column. Forward adds 8 and Back
    ''' subtracts 8. Until Loaded runs it is 0.
    ''' </summary>
    Private weekcount As Integer = 0

    ''' <summary>
    ''' Appends to one content label the name of every record whose date equals ListDate, and then
    ''' copies each non-empty content label into its tooltip. It never clears a label, so a caller
    ''' that wants a fresh column must reset Content beforehand. Calling it twice for the same day
    ''' lists every name twice. A DayNumber outside 1 to 8 matches no Case, and nothing is written
    ''' for that call.
    ''' </summary>
    Private Sub aE_List_Upcoming_Releases(ByVal ListDate As Date, ByVal DayNumber As Integer)
        ' The culture is set here as well as in the handlers, so that any text formatting of dates
        ' inside this method follows the same en-GB rules. The second argument asks the culture to
        ' take the user's overrides from the system settings.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Dim ReleaseDate As Date
        Dim i As Integer = 0
        ' Any exception inside the loops ends the fill for this day. The tooltip copy below is
        ' then skipped too, and the message goes to the error log.
        Try
            ' Index 0 reads the afe and EventReleaseDates date arrays with names from
            ' EventArtists. Index 1 reads ajn and ajm with names from aib. For any other index,
            ' including -1 when nothing is selected, no names are appended, but the tooltip step
            ' still runs.
            If ReleaseTypeCombo.SelectedIndex = 0 Then
                ' The bound is inclusive, so 2001 entries are read, indices 0 to 2000. Each array
                ' read by this branch must hold at least that many elements, or the read past its
                ' end throws and is caught below.
                For i = 0 To 2000
                    ' Only afe entries equal to Date.MinValue are skipped. The EventReleaseDates, ajn and ajm
                    ' loops compare every entry directly against ListDate.
                    If RecordStore.afe(i) <> Date.MinValue Then
                        ReleaseDate = RecordStore.afe(i)
                        ' The comparison is on the whole Date value, so a time-of-day part on
                        ' either side must match as well as the calendar day.
                        If ReleaseDate = ListDate Then
                            ' Each Case writes a different label with the same logic. A column's
                            ' names therefore collect in the order the loops meet them: every afe
                            ' match first, then every EventReleaseDates match, each in ascending
                            ' index order.
                            Select Case DayNumber
                                Case 1
                                    ' When the label has never held content (Nothing), the name
                                    ' becomes the whole content. Otherwise it is joined onto the
                                    ' existing text. A label reset to String.Empty takes the Else
                                    ' path, which yields the same text as the first branch.
                                    If Date1Label.Content Is Nothing Then
                                        ' The & operator in VB turns a Nothing array entry into
                                        ' empty text, so a missing name adds nothing rather than
                                        ' throwing.
                                        Date1Label.Content = RecordStore.EventArtists(i) & ""
                                    Else
                                        Date1Label.Content = Date1Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                    End If
                                Case 2
                                    If Date2Label.Content Is Nothing Then
                                        Date2Label.Content = RecordStore.EventArtists(i) & ""
                                    Else
                                        Date2Label.Content = Date2Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                    End If
                                Case 3
                                    If Date3Label.Content Is Nothing Then
                                        Date3Label.Content = RecordStore.EventArtists(i) & ""
                                    Else
                                        Date3Label.Content = Date3Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                    End If
                                Case 4
                                    If Date4Label.Content Is Nothing Then
                                        Date4Label.Content = RecordStore.EventArtists(i) & ""
                                    Else
                                        Date4Label.Content = Date4Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                    End If
                                Case 5
                                    If Date5Label.Content Is Nothing Then
                                        Date5Label.Content = RecordStore.EventArtists(i) & ""
                                    Else
                                        Date5Label.Content = Date5Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                    End If
                                Case 6
                                    If Date6Label.Content Is Nothing Then
                                        Date6Label.Content = RecordStore.EventArtists(i) & ""
                                    Else
                                        Date6Label.Content = Date6Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                    End If
                                Case 7
                                    If Date7Label.Content Is Nothing Then
                                        Date7Label.Content = RecordStore.EventArtists(i) & ""
                                    Else
                                        Date7Label.Content = Date7Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                    End If
                                Case 8
                                    If Date8Label.Content Is Nothing Then
                                        Date8Label.Content = RecordStore.EventArtists(i) & ""
                                    Else
                                        Date8Label.Content = Date8Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                    End If
                            End Select
                        End If
                    End If
                Next
                ' The second singles loop also takes its names from EventArtists at the same index. An
                ' index whose afe and EventReleaseDates dates both equal ListDate is therefore listed twice.
                For i = 0 To 2000
                    ' Entries are read and compared for every index here. A day whose ListDate
                    ' equals an unset default Date can therefore match many empty slots.
                    ReleaseDate = RecordStore.EventReleaseDates(i)
                    If ReleaseDate = ListDate Then
                        Select Case DayNumber
                            Case 1
                                If Date1Label.Content Is Nothing Then
                                    Date1Label.Content = RecordStore.EventArtists(i) & ""
                                Else
                                    Date1Label.Content = Date1Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                End If
                            Case 2
                                If Date2Label.Content Is Nothing Then
                                    Date2Label.Content = RecordStore.EventArtists(i) & ""
                                Else
                                    Date2Label.Content = Date2Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                End If
                            Case 3
                                If Date3Label.Content Is Nothing Then
                                    Date3Label.Content = RecordStore.EventArtists(i) & ""
                                Else
                                    Date3Label.Content = Date3Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                End If
                            Case 4
                                If Date4Label.Content Is Nothing Then
                                    Date4Label.Content = RecordStore.EventArtists(i) & ""
                                Else
                                    Date4Label.Content = Date4Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                End If
                            Case 5
                                If Date5Label.Content Is Nothing Then
                                    Date5Label.Content = RecordStore.EventArtists(i) & ""
                                Else
                                    Date5Label.Content = Date5Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                End If
                            Case 6
                                If Date6Label.Content Is Nothing Then
                                    Date6Label.Content = RecordStore.EventArtists(i) & ""
                                Else
                                    Date6Label.Content = Date6Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                End If
                            Case 7
                                If Date7Label.Content Is Nothing Then
                                    Date7Label.Content = RecordStore.EventArtists(i) & ""
                                Else
                                    Date7Label.Content = Date7Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                End If
                            Case 8
                                If Date8Label.Content Is Nothing Then
                                    Date8Label.Content = RecordStore.EventArtists(i) & ""
                                Else
                                    Date8Label.Content = Date8Label.Content.ToString & "" & RecordStore.EventArtists(i) & ""
                                End If
                        End Select
                    End If
                Next
            ElseIf ReleaseTypeCombo.SelectedIndex = 1 Then
                ' For index 1 the names come from aib at the same index as the matching ajn date.
                ' The ajn and aib arrays are read as parallel arrays and must stay aligned by
                ' index.
                For i = 0 To 2000
                    ' There is no Date.MinValue filter in this branch either, so every one of the
                    ' 2001 ajn entries is compared against ListDate.
                    ReleaseDate = RecordStore.ajn(i)
                    If ReleaseDate = ListDate Then
                        Select Case DayNumber
                            Case 1
                                If Date1Label.Content Is Nothing Then
                                    Date1Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date1Label.Content = Date1Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 2
                                If Date2Label.Content Is Nothing Then
                                    Date2Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date2Label.Content = Date2Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 3
                                If Date3Label.Content Is Nothing Then
                                    Date3Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date3Label.Content = Date3Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 4
                                If Date4Label.Content Is Nothing Then
                                    Date4Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date4Label.Content = Date4Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 5
                                If Date5Label.Content Is Nothing Then
                                    Date5Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date5Label.Content = Date5Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 6
                                If Date6Label.Content Is Nothing Then
                                    Date6Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date6Label.Content = Date6Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 7
                                If Date7Label.Content Is Nothing Then
                                    Date7Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date7Label.Content = Date7Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 8
                                If Date8Label.Content Is Nothing Then
                                    Date8Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date8Label.Content = Date8Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                        End Select
                    End If
                Next
                ' The ajm loop also takes its names from aib at the same index. An index whose ajn
                ' and ajm dates both equal ListDate is listed twice, once from each loop.
                For i = 0 To 2000
                    ReleaseDate = RecordStore.ajm(i)
                    If ReleaseDate = ListDate Then
                        Select Case DayNumber
                            Case 1
                                If Date1Label.Content Is Nothing Then
                                    Date1Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date1Label.Content = Date1Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 2
                                If Date2Label.Content Is Nothing Then
                                    Date2Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date2Label.Content = Date2Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 3
                                If Date3Label.Content Is Nothing Then
                                    Date3Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date3Label.Content = Date3Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 4
                                If Date4Label.Content Is Nothing Then
                                    Date4Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date4Label.Content = Date4Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 5
                                If Date5Label.Content Is Nothing Then
                                    Date5Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date5Label.Content = Date5Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 6
                                If Date6Label.Content Is Nothing Then
                                    Date6Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date6Label.Content = Date6Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 7
                                If Date7Label.Content Is Nothing Then
                                    Date7Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date7Label.Content = Date7Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                            Case 8
                                If Date8Label.Content Is Nothing Then
                                    Date8Label.Content = RecordStore.aib(i) & ""
                                Else
                                    Date8Label.Content = Date8Label.Content.ToString & "" & RecordStore.aib(i) & ""
                                End If
                        End Select
                    End If
                Next
            End If
            ' The tooltips repeat the content labels so that text too long for a column can still
            ' be read. A label whose content is Nothing keeps whatever tooltip it had before,
            ' because its tooltip is not touched here.
            If Date1Label.Content IsNot Nothing Then Date1Label.ToolTip = Date1Label.Content
            If Date2Label.Content IsNot Nothing Then Date2Label.ToolTip = Date2Label.Content
            If Date3Label.Content IsNot Nothing Then Date3Label.ToolTip = Date3Label.Content
            If Date4Label.Content IsNot Nothing Then Date4Label.ToolTip = Date4Label.Content
            If Date5Label.Content IsNot Nothing Then Date5Label.ToolTip = Date5Label.Content
            If Date6Label.Content IsNot Nothing Then Date6Label.ToolTip = Date6Label.Content
            If Date7Label.Content IsNot Nothing Then Date7Label.ToolTip = Date7Label.Content
            If Date8Label.Content IsNot Nothing Then Date8Label.ToolTip = Date8Label.Content
        Catch ex As Exception
            ' Only the log entry reports the failure; the label keeps whatever text was appended
            ' before the exception.
            ScoreHelpers.WriteErrorLog("" & ex.Message & " 2" & ex.ToString)
        Finally
            ' ReleaseDate and i are locals, and resetting them here has no effect after the method
            ' returns.
            ReleaseDate = Nothing
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the control is loaded and draws the first page: the eight days from
    ''' RecordStore.Now2 to Now2 plus 7. It uses the first release type and resets weekcount so that
    ''' Back and Forward start from that page.
    ''' </summary>
    Private Sub E_All_Releases(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        Try

            ' If this changes the combo's selection, the SelectionChanged handler E_SingleorAlbum
            ' runs at once and fills the labels itself. The clearing just below stops this
            ' handler's own fill from appending a second copy of every name onto that text.
            ReleaseTypeCombo.SelectedItem = ReleaseTypeCombo.Items(0)
            ' Content is reset to Nothing rather than String.Empty, so the fill method takes its
            ' first-entry branch. A column with no matches then keeps Nothing, and its tooltip is
            ' left as it was.
            Date1Label.Content = Nothing
            Date2Label.Content = Nothing
            Date3Label.Content = Nothing
            Date4Label.Content = Nothing
            Date5Label.Content = Nothing
            Date6Label.Content = Nothing
            Date7Label.Content = Nothing
            Date8Label.Content = Nothing
            ' The heading is the two-digit day of month turned back into a number, passed through
            ' ScoreHelpers.OrdinalSuffix, then " / " and the full month name. For day of month 3,
            ' "03" becomes 3 before OrdinalSuffix sees it. Under en-GB the month name is the
            ' English one.
            Day1Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.ToString("dd"))) & " / " & RecordStore.Now2.ToString("MMMM")
            ' Each heading is set and then its own column is filled with the same date and
            ' DayNumber. The pairs go 1 to 8 with offsets 0 to 7, and this pairing must be kept if
            ' a column is added or moved.
            aE_List_Upcoming_Releases(RecordStore.Now2, 1)
            Day2Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(1).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(1).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(1), 2)
            Day3Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(2).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(2).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(2), 3)
            Day4Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(3).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(3).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(3), 4)
            Day5Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(4).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(4).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(4), 5)
            Day6Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(5).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(5).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(5), 6)
            Day7Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(6).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(6).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(6), 7)
            Day8Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(7).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(7).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(7), 8)
            ' Set to 7 to match the last column shown, Now2 plus 7. Forward then starts at Now2
            ' plus 8 and Back counts down from Now2 plus 6.
            weekcount = 7

            ' This label uses a fixed offset of 9 days from Now2 and does not depend on weekcount.
            ' The format shows the day of month, the weekday name in brackets, the month name and
            ' the four-digit year.
            SelectedMonthLabel.Content = RecordStore.Now2.AddDays(9).ToString("dd(dddd) MMMM yyyy")
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("AllRelease_Load() " + ex.Message + " 2" + ex.ToString)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Shows eight earlier days with the columns in descending date order: Day1Label holds the
    ''' latest day and Day8Label the earliest. Starting from weekcount 7, one press shows Now2 plus
    ''' 6 down to Now2 minus 1 and leaves weekcount at -1. A second press shows Now2 minus 2 down to
    ''' Now2 minus 9.
    ''' </summary>
    Private Sub E_backwards(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BackButton.Click
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)
        ' This is the earliest day the new page would show. Formatting it as dd/MM/yyyy and
        ' converting the text back to a Date drops the time of day. The implicit conversion parses
        ' with the en-GB culture set just above, so the day and month are read back in the order
        ' they were written.
        Dim CheckDate As Date = RecordStore.Now2.AddDays(weekcount - 8).ToString("dd/MM/yyyy")
        ' The lower limit is the same calendar day one year before Now2, also with its time of day
        ' dropped by the same round trip, so the two dates compare by day alone.
        Dim StartDate As Date = RecordStore.Now2.AddYears(-1).ToString("dd/MM/yyyy")
        Try
            ' The labels are cleared before the range check. When the check fails, the content
            ' labels stay empty under the headings already shown.
            Date1Label.Content = String.Empty
            Date2Label.Content = String.Empty
            Date3Label.Content = String.Empty
            Date4Label.Content = String.Empty
            Date5Label.Content = String.Empty
            Date6Label.Content = String.Empty
            Date7Label.Content = String.Empty
            Date8Label.Content = String.Empty
            ' Paging back is allowed only while the earliest day of the new page is on or after
            ' the day one year before Now2. On failure nothing below runs, and weekcount keeps its
            ' value, so further presses fail in the same way.
            If CheckDate >= StartDate Then
                ' Offsets go from weekcount minus 1 for column 1 to weekcount minus 8 for column
                ' 8. Each column is filled with the same offset as its heading.
                Day1Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount - 1).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount - 1).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount - 1), 1)
                Day2Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount - 2).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount - 2).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount - 2), 2)
                Day3Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount - 3).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount - 3).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount - 3), 3)
                Day4Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount - 4).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount - 4).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount - 4), 4)
                Day5Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount - 5).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount - 5).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount - 5), 5)
                Day6Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount - 6).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount - 6).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount - 6), 6)
                Day7Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount - 7).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount - 7).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount - 7), 7)
                Day8Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount - 8).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount - 8).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount - 8), 8)
                ' After this, weekcount equals the offset of Day8Label, the earliest day shown.
                ' The next Forward press therefore starts one day after that day.
                weekcount = weekcount - 8
                ' This label always shows Now2 minus 8 days, however many times Back has been
                ' pressed.
                SelectedMonthLabel.Content = RecordStore.Now2.AddDays(-8).ToString("dd(dddd) MMMM yyyy")
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("AllRelease_Load_Back() " + ex.Message + " 2" + ex.ToString)
        Finally
            ' CheckDate and StartDate are locals, and resetting them has no effect once the
            ' handler returns.
            CheckDate = Nothing
            StartDate = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows the eight days after the offset in weekcount, in ascending order, with no upper limit.
    ''' Starting from weekcount 7, one press shows Now2 plus 8 to Now2 plus 15 and sets weekcount to
    ''' 15. After one Back press (weekcount -1), a press shows Now2 to Now2 plus 7 and sets
    ''' weekcount back to 7.
    ''' </summary>
    Private Sub E_Forward(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ForwardButton.Click
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)

        Try
            ' String.Empty makes the fill method take its append branch. The text comes out the
            ' same, but a day with no releases now gets an empty tooltip instead of keeping an
            ' older one.
            Date1Label.Content = String.Empty
            Date2Label.Content = String.Empty
            Date3Label.Content = String.Empty
            Date4Label.Content = String.Empty
            Date5Label.Content = String.Empty
            Date6Label.Content = String.Empty
            Date7Label.Content = String.Empty
            Date8Label.Content = String.Empty
            ' Offsets run from weekcount plus 1 for column 1 to weekcount plus 8 for column 8.
            ' weekcount is only changed after all eight columns are filled, so every offset on
            ' this page is taken from the same starting value.
            Day1Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount + 1).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount + 1).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount + 1), 1)
            Day2Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount + 2).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount + 2).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount + 2), 2)
            Day3Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount + 3).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount + 3).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount + 3), 3)
            Day4Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount + 4).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount + 4).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount + 4), 4)
            Day5Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount + 5).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount + 5).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount + 5), 5)
            Day6Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount + 6).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount + 6).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount + 6), 6)
            Day7Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount + 7).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount + 7).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount + 7), 7)
            Day8Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(weekcount + 8).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(weekcount + 8).ToString("MMMM")
            aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(weekcount + 8), 8)
            ' weekcount now equals the offset of Day8Label, the last day shown, which is where the
            ' next Forward press continues from.
            weekcount = weekcount + 8
            ' This label always shows Now2 plus 10 days, whatever page Forward has reached.
            SelectedMonthLabel.Content = RecordStore.Now2.AddDays(10).ToString("dd(dddd) MMMM yyyy")
        Catch ex As Exception
            ' An exception before the weekcount update leaves weekcount unchanged, so the next
            ' press repeats the same offsets.
            ScoreHelpers.WriteErrorLog("AllRelease_Load_Forward() " + ex.Message + " 2" + ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Switching the release type returns to the first page, whatever page was showing before. The
    ''' fill method reads the combo's SelectedIndex on each call to pick which arrays to scan, so
    ''' the switch takes effect through that read.
    ''' </summary>
    Private Sub E_SingleorAlbum(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ReleaseTypeCombo.SelectionChanged
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)

        Try
            ' Reset to Nothing, as on load, so that names for the newly chosen type are not
            ' appended onto those of the previous type.
            Date1Label.Content = Nothing
            Date2Label.Content = Nothing
            Date3Label.Content = Nothing
            Date4Label.Content = Nothing
            Date5Label.Content = Nothing
            Date6Label.Content = Nothing
            Date7Label.Content = Nothing
            Date8Label.Content = Nothing
            ' The two branches are the same text. They differ only through the SelectedIndex that
            ' the fill method reads. An index other than 0 or 1 leaves all content labels cleared
            ' and the headings and weekcount unchanged.
            If ReleaseTypeCombo.SelectedIndex = 0 Then
                Day1Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.ToString("dd"))) & " / " & RecordStore.Now2.ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2, 1)
                Day2Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(1).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(1).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(1), 2)
                Day3Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(2).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(2).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(2), 3)
                Day4Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(3).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(3).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(3), 4)
                Day5Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(4).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(4).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(4), 5)
                Day6Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(5).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(5).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(5), 6)
                Day7Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(6).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(6).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(6), 7)
                Day8Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(7).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(7).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(7), 8)
                ' Resetting weekcount to 7 matches the page just drawn, so Back and Forward
                ' continue from Now2 plus 7 rather than from the page shown before the switch.
                weekcount = 7
                SelectedMonthLabel.Content = RecordStore.Now2.AddDays(9).ToString("dd(dddd) MMMM yyyy")
                ' Leaving here skips the index 1 test below. Within a single call, only one branch
                ' can run.
                Exit Sub
            End If
            If ReleaseTypeCombo.SelectedIndex = 1 Then
                Day1Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.ToString("dd"))) & " / " & RecordStore.Now2.ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2, 1)
                Day2Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(1).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(1).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(1), 2)
                Day3Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(2).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(2).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(2), 3)
                Day4Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(3).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(3).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(3), 4)
                Day5Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(4).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(4).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(4), 5)
                Day6Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(5).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(5).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(5), 6)
                Day7Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(6).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(6).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(6), 7)
                Day8Label.Content = ScoreHelpers.OrdinalSuffix(CInt(RecordStore.Now2.AddDays(7).ToString("dd"))) & " / " & RecordStore.Now2.AddDays(7).ToString("MMMM")
                aE_List_Upcoming_Releases(RecordStore.Now2.AddDays(7), 8)
                ' Same reset as in the index 0 branch, for the same reason.
                weekcount = 7
                SelectedMonthLabel.Content = RecordStore.Now2.AddDays(9).ToString("dd(dddd) MMMM yyyy")
                Exit Sub
            End If
        Catch ex As Exception
            ' A failure part way through leaves some columns filled and others cleared, and
            ' weekcount keeps its earlier value if the failure came before it was reset.
            ScoreHelpers.WriteErrorLog("AllRelease_Selection_Changed() " + ex.Message + " 2" + ex.ToString)
        Finally
        End Try
    End Sub

End Class
