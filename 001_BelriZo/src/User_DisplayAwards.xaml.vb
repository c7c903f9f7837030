' Runs an award-show presentation that steps through up to ten awards for the show at
' LegacyRecordTables.RecordCount. It switches between four canvases: opening, performance, award
' and closing. Loading shows the opening canvas and fills it from the show's title, level, flag
' and optional image. Each continue button then calls pt_Tick, which classifies the award at
' dispAward and fills either the performance canvas or the nominee canvas from the record row
' matching the show title and a value formatted from RecordStore.Now2. On the award canvas, a
' one-second DispatcherTimer reveals the nominees one per tick through OnDisplayTick, then offers
' the reveal button, whose handler shows the winner and advances dispAward. The shared state is
' dispAward and pt, and OnDisplayTick must be attached by the Loaded handler before pt_Tick starts
' the timer.
Imports System
Imports System.Data
Imports System.Threading
Imports System.Globalization
Imports System.Windows

Public NotInheritable Class User_DisplayAwards
    ''' <summary>
    ''' Drives the nominee reveal: its Tick is attached to OnDisplayTick in the Loaded handler,
    ''' StartTimer sets its interval, and OnDisplayTick stops it once the last nominee is visible.
    ''' </summary>
    Dim pt As New System.Windows.Threading.DispatcherTimer
    ''' <summary>
    ''' Zero-based index of the current award column in Scores and the record tables. It starts at
    ''' 0, the reveal handler advances it for award screens, pt_Tick advances it for performance
    ''' screens, and the value 10 switches to the closing canvas.
    ''' </summary>
    Dim dispAward As Integer

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sets a one-second interval and starts pt, queued through the dispatcher. It is called by
    ''' pt_Tick only after every nominee label has been collapsed, so the reveal always begins from
    ''' the first nominee.
    ''' </summary>
    Private Sub StartTimer()
        Dispatcher.BeginInvoke(New Action(Sub()
                                              pt.Interval = New TimeSpan(0, 0, 0, 1, 0)
                                              pt.Start()
                                          End Sub))
    End Sub

    ''' <summary>
    ''' Each tick makes the first still-collapsed nominee label visible, in order 1 to 5. The tick
    ''' after label 5 is visible shows the reveal button, winner label and continue button, then
    ''' stops the timer. With a one-second interval, the nominees appear over about five seconds and
    ''' the controls appear on the sixth tick. A label in the Hidden state matches neither branch,
    ''' so nothing changes on that tick.
    ''' </summary>
    Public Sub OnDisplayTick(sender As Object, e As EventArgs)
        Dispatcher.BeginInvoke(New Action(Sub()
                                              If lblNominee1.Visibility = Visibility.Collapsed Then
                                                  lblNominee1.Visibility = Visibility.Visible
                                              ElseIf lblNominee1.Visibility = Visibility.Visible Then
                                                  If lblNominee2.Visibility = Visibility.Collapsed Then
                                                      lblNominee2.Visibility = Visibility.Visible
                                                  ElseIf lblNominee2.Visibility = Visibility.Visible Then
                                                      If lblNominee3.Visibility = Visibility.Collapsed Then
                                                          lblNominee3.Visibility = Visibility.Visible
                                                      ElseIf lblNominee3.Visibility = Visibility.Visible Then
                                                          If lblNominee4.Visibility = Visibility.Collapsed Then
                                                              lblNominee4.Visibility = Visibility.Visible
                                                          ElseIf lblNominee4.Visibility = Visibility.Visible Then
                                                              If lblNominee5.Visibility = Visibility.Collapsed Then
                                                                  lblNominee5.Visibility = Visibility.Visible
                                                              ElseIf lblNominee5.Visibility = Visibility.Visible Then
                                                                  bReveal.Visibility = Visibility.Visible
                                                                  lblWinnerlabel.Visibility = Visibility.Visible
                                                                  bContinueaward.Visibility = Visibility.Visible
                                                                  ' Stopping here ends the sequence; the next award
                                                                  ' screen restarts it through StartTimer.
                                                                  pt.Stop()
                                                              End If
                                                          End If
                                                      End If
                                                  End If
                                              End If
                                          End Sub))
    End Sub

    ''' <summary>
    ''' Fills the opening, performance and award canvases from the show row at
    ''' LegacyRecordTables.RecordCount; it is called once from the Loaded handler after the timer
    ''' handler is attached.
    ''' </summary>
    Private Sub OnLoadedActions()

        ' Set the current culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Both cultures are set on the calling thread so that later formatting and parsing use one
        ' culture, such as the CInt of the formatted RecordStore.Now2 value; every handler repeats
        ' this.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        'Declare Variables
        Dim strImageFile As String = String.Empty

        'Set Opening Screen
        lblContinent.Content = LegacyRecordTables.Titles(LegacyRecordTables.RecordCount)
        lblRating.Content = LegacyRecordTables.Levels(LegacyRecordTables.RecordCount) & StringDecoder.GetString(1203282612)
        ' The two branches cover True and False, so lblOnTV always receives one of two decoded
        ' strings.
        If LegacyRecordTables.Flags(LegacyRecordTables.RecordCount) = True Then
            lblOnTV.Content = StringDecoder.GetString(1203243891)
        ElseIf LegacyRecordTables.Flags(LegacyRecordTables.RecordCount) = False Then
            lblOnTV.Content = StringDecoder.GetString(1203243783)
        End If

        'Set show name on opening screen
        lblName.Content = LegacyRecordTables.Titles(LegacyRecordTables.RecordCount)

        'Set award screen label
        lblAwardShow.Content = LegacyRecordTables.Titles(LegacyRecordTables.RecordCount)

        'Set Image Opening Screen
        If Not LegacyRecordTables.Labels(LegacyRecordTables.RecordCount) = String.Empty Then

            'Declare variable
            strImageFile = System.AppDomain.CurrentDomain.BaseDirectory + StringDecoder.GetString(1203243799) + LegacyRecordTables.Labels(LegacyRecordTables.RecordCount)

            ' The path joins the application base directory, a decoded folder string and the
            ' stored label; a missing file leaves all three image controls unchanged and raises no
            ' error.
            If System.IO.File.Exists(strImageFile) Then

                'Set File Name
                Dim bi As New System.Windows.Media.Imaging.BitmapImage()

                ' BeginInit is called to start initialization
                bi.BeginInit()

                ' UriSource is set to the location of our source image
                bi.UriSource = New Uri(strImageFile, UriKind.Absolute)

                ' EndInit completes initialization
                bi.EndInit()

                'Set image
                PAwards1.Stretch = System.Windows.Media.Stretch.Fill
                ' One BitmapImage is shared by the opening, performance and award images, each
                ' stretched to fill its control.
                PAwards1.Source = bi
                IPerformance.Stretch = System.Windows.Media.Stretch.Fill
                IPerformance.Source = bi
                IAwardImage.Stretch = System.Windows.Media.Stretch.Fill
                IAwardImage.Source = bi

                'Clean up
                bi = Nothing

            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves the presentation to the award at dispAward: it collapses the nominee and winner
    ''' controls, then chooses a canvas from Scores(RecordCount, dispAward). Despite its name it is
    ''' not attached to the timer; the three continue buttons call it, and it calls itself when a
    ''' performance slot is empty.
    ''' </summary>
    Private Sub pt_Tick()

        ' Set the current culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        'Declare Variables

        Dim int32_1 As Integer = 0
        ' Exactly one canvas is chosen from these two flags: script shows the award canvas,
        ' performance alone shows the performance canvas, and neither shows the closing canvas.
        Dim boo_IsAScript As Boolean = False
        ' A score of 999 leaves both flags False. Scores 1001 to 1003 mark a script. Any other
        ' score indexes ItemCounts: 1 is a script only when ItemLevels is 1 to 3, 2 is a
        ' performance, 3 to 9 are scripts, and anything else leaves both flags False. For example,
        ' a score of 12 with ItemCounts(12) = 2 sets only the performance flag.
        Dim boo_IsAPerformance As Boolean = False
        ' Holds the '#'-separated fields of a performance entry.
        Dim str_Data() As String = Nothing

        'FIrst Reset all display values
        lblNomineeSong1.Visibility = Visibility.Collapsed
        lblNomineeSong2.Visibility = Visibility.Collapsed
        lblNomineeSong3.Visibility = Visibility.Collapsed
        lblNomineeSong4.Visibility = Visibility.Collapsed
        lblNomineeSong5.Visibility = Visibility.Collapsed
        ' Collapsing the nominee labels lets OnDisplayTick reveal them again from the first,
        ' because it only moves a label out of Collapsed.
        lblNominee1.Visibility = Visibility.Collapsed
        lblNominee2.Visibility = Visibility.Collapsed
        lblNominee3.Visibility = Visibility.Collapsed
        lblNominee4.Visibility = Visibility.Collapsed
        lblNominee5.Visibility = Visibility.Collapsed
        bReveal.Visibility = Visibility.Collapsed
        lblWinnerlabel.Visibility = Visibility.Collapsed

        'If all awards have been shown then turn on closing screen
        If dispAward = 10 Then

            ' With dispAward at 10, every award column has been stepped through, so only the
            ' closing canvas shows.
            COpening.Visibility = Visibility.Hidden
            cPerformance.Visibility = Visibility.Hidden
            CAward.Visibility = Visibility.Hidden
            CClosing.Visibility = Visibility.Visible

        Else

            'Now hide animations if they don't need to show
            'For animation 999 never show it
            If LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward) <> 999 Then

                'For 1001 show it
                If LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward) = 1001 Then
                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True

                ElseIf LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward) = 1002 Then

                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True
                ElseIf LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward) = 1003 Then

                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True
                ElseIf LegacyRecordTables.ItemCounts(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 1 Then

                    'Script, check members, only show if member array 
                    If LegacyRecordTables.ItemLevels(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 1 Then

                        'It is a script
                        boo_IsAScript = True

                    ElseIf LegacyRecordTables.ItemLevels(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 2 Then

                        'It is a script
                        boo_IsAScript = True

                    ElseIf LegacyRecordTables.ItemLevels(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 3 Then

                        'It is a script
                        boo_IsAScript = True

                    End If

                ElseIf LegacyRecordTables.ItemCounts(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 2 Then

                    'It is a performance
                    boo_IsAPerformance = True

                ElseIf LegacyRecordTables.ItemCounts(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 3 Then

                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True
                ElseIf LegacyRecordTables.ItemCounts(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 4 Then

                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True
                ElseIf LegacyRecordTables.ItemCounts(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 5 Then

                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True
                ElseIf LegacyRecordTables.ItemCounts(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 6 Then

                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True
                ElseIf LegacyRecordTables.ItemCounts(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 7 Then

                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True
                ElseIf LegacyRecordTables.ItemCounts(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 8 Then

                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True
                ElseIf LegacyRecordTables.ItemCounts(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) = 9 Then

                    'Always show regarldess because this award belongs to no one
                    boo_IsAScript = True

                End If

            End If

            'Now hide/show based on if it is for a script or a performance
            If boo_IsAScript = True Then

                ' Script branch: the nominees fill from the matching row before the reveal timer
                ' starts; dispAward is not changed here but in the reveal button handler.
                COpening.Visibility = Visibility.Hidden
                cPerformance.Visibility = Visibility.Hidden
                CAward.Visibility = Visibility.Visible
                CClosing.Visibility = Visibility.Hidden
                lblWinnerlabel.Content = StringDecoder.GetString(1203243821)

                'Now insert Name of the Award to be won
                If LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward) <> 999 Then

                    'Now set the data in this row to the DB
                    If LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward) = 1001 Then
                        ' Scores 1001 to 1003 each have a fixed decoded award name.
                        lblNameofAward.Content = StringDecoder.GetString(1203244230)

                    ElseIf LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward) = 1002 Then
                        lblNameofAward.Content = StringDecoder.GetString(1203244287)

                    ElseIf LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward) = 1003 Then
                        lblNameofAward.Content = StringDecoder.GetString(1203244200)
                    Else
                        ' Other scores index ItemNames, and the name sits between two decoded
                        ' strings.
                        lblNameofAward.Content = StringDecoder.GetString(1203244132) & LegacyRecordTables.ItemNames(LegacyRecordTables.Scores(LegacyRecordTables.RecordCount, dispAward)) & StringDecoder.GetString(1203244036)

                    End If

                End If

                'Loop through the different scripts for this show and get the name

                For int32_1 = 0 To 1000

                    ' A row matches when its name equals the show title and its size equals the
                    ' integer parsed from RecordStore.Now2 formatted with a decoded format string;
                    ' the first match wins. VB's And evaluates both sides, so the format and CInt
                    ' run for every row checked. The loop reads indices 0 to 1000 unless a match
                    ' exits earlier. With no match, the nominee labels keep their previous
                    ' content.
                    If LegacyRecordTables.RecordNames(int32_1) = LegacyRecordTables.Titles(LegacyRecordTables.RecordCount) And LegacyRecordTables.RecordSizes(int32_1) = CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) Then

                        ' Each of the five nominee slots reads its own pair of tables at column
                        ' dispAward; an empty name shows a decoded placeholder and clears the song
                        ' line.
                        If Not LegacyRecordTables.RecordCells(int32_1, dispAward) = String.Empty Then
                            lblNominee1.Content = LegacyRecordTables.RecordCells(int32_1, dispAward)
                            lblNomineeSong1.Content = LegacyRecordTables.RecordExtras(int32_1, dispAward)
                        Else
                            lblNominee1.Content = StringDecoder.GetString(1203311305)
                            lblNomineeSong1.Content = String.Empty
                        End If

                        If Not LegacyRecordTables.RecordValues(int32_1, dispAward) = String.Empty Then
                            lblNominee2.Content = LegacyRecordTables.RecordValues(int32_1, dispAward)
                            lblNomineeSong2.Content = LegacyRecordTables.RecordMarks(int32_1, dispAward)
                        Else
                            lblNominee2.Content = StringDecoder.GetString(1203311305)
                            lblNomineeSong2.Content = String.Empty
                        End If

                        If Not LegacyRecordTables.RecordKeys(int32_1, dispAward) = String.Empty Then
                            lblNominee3.Content = LegacyRecordTables.RecordKeys(int32_1, dispAward)
                            lblNomineeSong3.Content = LegacyRecordTables.RecordLinks(int32_1, dispAward)
                        Else
                            lblNominee3.Content = StringDecoder.GetString(1203311305)
                            lblNomineeSong3.Content = String.Empty
                        End If

                        If Not LegacyRecordTables.RecordSlots(int32_1, dispAward) = String.Empty Then
                            lblNominee4.Content = LegacyRecordTables.RecordSlots(int32_1, dispAward)
                            lblNomineeSong4.Content = LegacyRecordTables.RecordAliases(int32_1, dispAward)
                        Else
                            lblNominee4.Content = StringDecoder.GetString(1203311305)
                            lblNomineeSong4.Content = String.Empty
                        End If

                        If Not LegacyRecordTables.RecordDetails(int32_1, dispAward) = String.Empty Then
                            lblNominee5.Content = LegacyRecordTables.RecordDetails(int32_1, dispAward)
                            lblNomineeSong5.Content = LegacyRecordTables.RecordOwners(int32_1, dispAward)
                        Else
                            lblNominee5.Content = StringDecoder.GetString(1203311305)
                            lblNomineeSong5.Content = String.Empty
                        End If

                        Exit For

                    End If

                Next

                'Finally set the visibility
                bContinueaward.Visibility = Visibility.Collapsed

                'Now start revealing the nominees
                StartTimer()

            ElseIf boo_IsAScript = False And boo_IsAPerformance = True Then

                ' Performance branch: shows the performance canvas with artist text taken from
                ' RecordBlobs in the matching row.
                COpening.Visibility = Visibility.Hidden
                cPerformance.Visibility = Visibility.Visible
                CAward.Visibility = Visibility.Hidden
                CClosing.Visibility = Visibility.Hidden

                'Loop through each show and get the data for performance
                For int32_1 = 0 To 1000

                    If LegacyRecordTables.RecordNames(int32_1) = LegacyRecordTables.Titles(LegacyRecordTables.RecordCount) And LegacyRecordTables.RecordSizes(int32_1) = CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) Then

                        If Not LegacyRecordTables.RecordBlobs(int32_1, dispAward) = String.Empty Then

                            ' A single field is shown as it is.
                            str_Data = LegacyRecordTables.RecordBlobs(int32_1, dispAward).Split("#"c)
                            If str_Data.Length = 1 Then
                                lblPerArtist.Content = str_Data(0)
                            ElseIf str_Data.Length > 1 Then
                                ' With more than one field, this shows the third field (or the
                                ' second when there are only two), a separator, then the first.
                                ' For example, "a#b#c" shows c, the separator, then a, and b is
                                ' never shown.
                                lblPerArtist.Content = str_Data(Math.Min(2, str_Data.Length - 1)) & StringDecoder.GetString(1203244042) & str_Data(0)
                            End If

                        Else

                            'No-one has signed up for a show yet, recall
                            lblPerArtist.Content = StringDecoder.GetString(1203311305)
                            ' An empty entry skips this performance: dispAward advances, pt_Tick
                            ' runs again at once for the next award, and Exit Sub prevents a
                            ' second increment below. Several empty entries in a row nest one call
                            ' each until a filled slot, a different award type or index 10 ends
                            ' the chain.
                            dispAward += 1
                            pt_Tick()
                            Exit Sub

                        End If

                        ' After a filled entry the loop ends. The increment below then points
                        ' dispAward at the next award, and it also runs when no row matched.
                        Exit For

                    End If

                Next

                'Finally move to the next award
                dispAward += 1

            ElseIf boo_IsAScript = False And boo_IsAPerformance = False Then

                ' Neither flag is set, which covers score 999 and unlisted item counts. The
                ' closing canvas shows and dispAward does not advance, so a later call returns
                ' here.
                COpening.Visibility = Visibility.Hidden
                cPerformance.Visibility = Visibility.Hidden
                CAward.Visibility = Visibility.Hidden
                CClosing.Visibility = Visibility.Visible

            End If

        End If

    End Sub

    ''' <summary>
    ''' Loaded handler: shows only the opening canvas and attaches OnDisplayTick before any path can
    ''' start the timer, then fills the screens through OnLoadedActions.
    ''' </summary>
    Private Sub COpeningYes(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Set the current culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        COpening.Visibility = Visibility.Visible
        cPerformance.Visibility = Visibility.Hidden
        CAward.Visibility = Visibility.Hidden
        CClosing.Visibility = Visibility.Hidden

        'Attach the timer handler
        AddHandler pt.Tick, AddressOf OnDisplayTick

        'call function
        OnLoadedActions()

    End Sub

    ''' <summary>
    ''' Reveal button handler: shows the winner from RecordRefs at dispAward with a decoded prefix,
    ''' or the placeholder when that entry is empty. It then hides the button and advances
    ''' dispAward, which is the only advance for award screens.
    ''' </summary>
    Private Sub CPerformanceYes(sender As Object, e As RoutedEventArgs) Handles bReveal.Click

        ' Set the current culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        'Declare Variables
        Dim int32_1 As Integer = 0

        'Set Winner
        For int32_1 = 0 To 1000

            ' Uses the same matching rule as pt_Tick; without a match, the winner label keeps the
            ' text set when the award canvas was filled.
            If LegacyRecordTables.RecordNames(int32_1) = LegacyRecordTables.Titles(LegacyRecordTables.RecordCount) And LegacyRecordTables.RecordSizes(int32_1) = CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) Then

                If Not LegacyRecordTables.RecordRefs(int32_1, dispAward) = String.Empty Then
                    lblWinnerlabel.Content = StringDecoder.GetString(1203244071) & LegacyRecordTables.RecordRefs(int32_1, dispAward)
                Else
                    lblWinnerlabel.Content = StringDecoder.GetString(1203311305)
                End If

                'Exit Loops
                Exit For

            End If

        Next

        bReveal.Visibility = Visibility.Collapsed

        'Update displayember
        dispAward += 1

    End Sub

    ''' <summary>
    ''' Finish button handler: stores a decoded text in RecordStore.DashboardText and sets
    ''' DashboardSave. Any exception from these assignments is written to the error log with its
    ''' message and full ToString instead of being raised.
    ''' </summary>
    Private Sub CAwardYes(sender As Object, e As RoutedEventArgs) Handles bFinish.Click

        ' Set the current culture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        'Set record of show finished
        Try

            'Set local variable
            RecordStore.DashboardText = StringDecoder.GetString(1203364749)
            RecordStore.DashboardSave = True

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The performance canvas continue; pt_Tick has already advanced dispAward, so this moves to
    ''' the next award.
    ''' </summary>
    Private Sub CAwardFin(sender As Object, e As RoutedEventArgs) Handles bContinuePerf.Click
        pt_Tick()
    End Sub

    ''' <summary>
    ''' The closing canvas continue; with dispAward at 10, pt_Tick shows the closing canvas again.
    ''' </summary>
    Private Sub CClosingYes(sender As Object, e As RoutedEventArgs) Handles bContinue.Click
        pt_Tick()
    End Sub

    ''' <summary>
    ''' The award canvas continue, which OnDisplayTick shows only after all five nominees. If the
    ''' reveal button was not clicked, dispAward is unchanged and the same award is shown again.
    ''' </summary>
    Private Sub CAwardContinue(sender As Object, e As RoutedEventArgs) Handles bContinueaward.Click
        pt_Tick()
    End Sub

End Class
