' Switches a people screen between six canvases, refills its four people lists when a filter combo
' box changes, and computes head counts for the statistics canvas. Every navigation handler sets
' exactly one of cMain, cCelebrities, cProducers, cWriters, cCeos and cPeopleStats to Visible and
' the other five to Hidden. Clicking bPeopleStats runs LoadStatistics, which also fills the genre
' and label combo boxes. Picking an item in those boxes then drives the four CountMatches
' handlers. All counting reads the shared RecordStore person and band arrays by index, plus
' BatchProcessor.AccountCodes, and errors go to ScoreHelpers.WriteErrorLog instead of being
' raised.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_People
    Inherits UserControl

    ''' <summary>
    ''' Refills the fourth list with both arguments empty, unlike the filter handlers, which always
    ''' pass a key and a selected value. Only then does it make cCeos the one visible canvas.
    ''' </summary>
    Private Sub ShowDefaultView(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bCeos.Click
        Call FillFourthList(String.Empty, String.Empty)

        Me.cMain.Visibility = Visibility.Hidden
        Me.cCelebrities.Visibility = Visibility.Hidden
        Me.cProducers.Visibility = Visibility.Hidden
        Me.cWriters.Visibility = Visibility.Hidden
        Me.cCeos.Visibility = Visibility.Visible
        Me.cPeopleStats.Visibility = Visibility.Hidden
    End Sub
    ''' <summary>
    ''' bGoBack1 through bGoBack5 each return to cMain with the same six assignments. Any canvas
    ''' added to this control has to be hidden in each of these handlers too, or it stays visible
    ''' over cMain.
    ''' </summary>
    Private Sub ShowFirstPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bGoBack1.Click
        Me.cMain.Visibility = Visibility.Visible
        Me.cCelebrities.Visibility = Visibility.Hidden
        Me.cProducers.Visibility = Visibility.Hidden
        Me.cWriters.Visibility = Visibility.Hidden
        Me.cCeos.Visibility = Visibility.Hidden
        Me.cPeopleStats.Visibility = Visibility.Hidden
    End Sub
    Private Sub ShowSecondPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bGoBack2.Click
        Me.cMain.Visibility = Visibility.Visible
        Me.cCelebrities.Visibility = Visibility.Hidden
        Me.cProducers.Visibility = Visibility.Hidden
        Me.cWriters.Visibility = Visibility.Hidden
        Me.cCeos.Visibility = Visibility.Hidden
        Me.cPeopleStats.Visibility = Visibility.Hidden
    End Sub
    Private Sub ShowThirdPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bGoBack3.Click
        Me.cMain.Visibility = Visibility.Visible
        Me.cCelebrities.Visibility = Visibility.Hidden
        Me.cProducers.Visibility = Visibility.Hidden
        Me.cWriters.Visibility = Visibility.Hidden
        Me.cCeos.Visibility = Visibility.Hidden
        Me.cPeopleStats.Visibility = Visibility.Hidden
    End Sub
    Private Sub ShowFourthPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bGoBack4.Click
        Me.cMain.Visibility = Visibility.Visible
        Me.cCelebrities.Visibility = Visibility.Hidden
        Me.cProducers.Visibility = Visibility.Hidden
        Me.cWriters.Visibility = Visibility.Hidden
        Me.cCeos.Visibility = Visibility.Hidden
        Me.cPeopleStats.Visibility = Visibility.Hidden
    End Sub
    Private Sub ShowFifthPanel(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bGoBack5.Click
        Me.cMain.Visibility = Visibility.Visible
        Me.cCelebrities.Visibility = Visibility.Hidden
        Me.cProducers.Visibility = Visibility.Hidden
        Me.cWriters.Visibility = Visibility.Hidden
        Me.cCeos.Visibility = Visibility.Hidden
        Me.cPeopleStats.Visibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' The nationality and gender boxes of each list share two fixed keys: 1203256497 is passed by
    ''' every *Nationality handler and 1203256387 by every *Gender handler, each paired with the
    ''' chosen item as text. With no selection, CStr gives Nothing as the value.
    ''' </summary>
    Private Sub OnFirstFilterChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboCelebrityNationality.SelectionChanged
        Call FillFirstList(StringDecoder.GetString(1203256497), CStr(Me.cboCelebrityNationality.SelectedItem))
    End Sub
    ''' <summary>
    ''' Each call passes only this box's value, not the current selection of the list's other filter
    ''' box.
    ''' </summary>
    Private Sub OnSecondFilterChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboCelebrityGender.SelectionChanged
        Call FillFirstList(StringDecoder.GetString(1203256387), CStr(Me.cboCelebrityGender.SelectedItem))
    End Sub
    Private Sub OnThirdFilterChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboProducerNationality.SelectionChanged
        Call FillSecondList(StringDecoder.GetString(1203256497), CStr(Me.cboProducerNationality.SelectedItem))
    End Sub
    Private Sub OnFourthFilterChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboProducerGender.SelectionChanged
        Call FillSecondList(StringDecoder.GetString(1203256387), CStr(Me.cboProducerGender.SelectedItem))
    End Sub
    Private Sub OnFifthFilterChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboWriterNationality.SelectionChanged
        Call FillThirdList(StringDecoder.GetString(1203256497), CStr(Me.cboWriterNationality.SelectedItem))
    End Sub
    Private Sub OnSixthFilterChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboWritersGender.SelectionChanged
        Call FillThirdList(StringDecoder.GetString(1203256387), CStr(Me.cboWritersGender.SelectedItem))
    End Sub
    ''' <summary>
    ''' Both CEO-box handlers feed FillFourthList, the same method ShowDefaultView calls with empty
    ''' arguments.
    ''' </summary>
    Private Sub OnSeventhFilterChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboCeoNationality.SelectionChanged
        Call FillFourthList(StringDecoder.GetString(1203256497), CStr(Me.cboCeoNationality.SelectedItem))
    End Sub
    Private Sub OnEighthFilterChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboCeoGender.SelectionChanged
        Call FillFourthList(StringDecoder.GetString(1203256387), CStr(Me.cboCeoGender.SelectedItem))
    End Sub

#Region "計算數量"
    ''' <summary>
    ''' Recomputes the statistics labels from scratch. It clears them, rebuilds the genre and label
    ''' combo boxes, walks all person slots once to tally roles, signed count, gender and age bands,
    ''' then writes the totals. Band totals and the per-genre and per-label totals are only blanked
    ''' here. The CountMatches handlers fill them when a box selection changes.
    ''' </summary>
    Private Sub LoadStatistics()
        ' Sets the thread's culture and UI culture to a fixed culture name, allowing user
        ' overrides. The setting stays on the calling thread after this method returns and affects
        ' later culture-sensitive formatting and comparison there.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Counters start at zero on every call, so totals never carry over between visits.
        Dim i As Integer = 0
        Dim ageGroup1 As Integer = 0
        Dim ageGroup2 As Integer = 0
        Dim ageGroup3 As Integer = 0
        Dim ageGroup4 As Integer = 0
        Dim age As Integer = 0
        Dim signedArtists As Integer = 0
        Dim maleArtists As Integer = 0
        Dim femaleArtists As Integer = 0
        Dim singers As Integer = 0
        Dim rappers As Integer = 0
        Dim djs As Integer = 0
        Dim guitarists As Integer = 0
        Dim bassists As Integer = 0
        Dim keyboards As Integer = 0
        Dim drummers As Integer = 0

        Try
            ' Labels are blanked before any work so that if an exception stops the method, they
            ' show empty rather than counts from an earlier run.
            Me.Label62.Content = String.Empty
            Me.Label64.Content = String.Empty
            Me.Label66.Content = String.Empty
            Me.Label68.Content = String.Empty
            Me.lblTotalArtistsSigned.Content = String.Empty
            Me.lblArtistStatsGenre.Content = String.Empty
            Me.lblTotalBandsGenre.Content = String.Empty
            Me.lblTotalLabelsArtists.Content = String.Empty
            Me.lblTotalLabelsBands.Content = String.Empty
            Me.lblMaleArtists.Content = String.Empty
            Me.lblFemaleArtists.Content = String.Empty
            Me.lblTotalSingers.Content = String.Empty
            Me.lblTotalRappers.Content = String.Empty
            Me.lblTotalDJs.Content = String.Empty
            Me.lblTotalGuitarists.Content = String.Empty
            Me.lblTotalBassists.Content = String.Empty
            Me.lblTotalKeyboards.Content = String.Empty
            Me.lblTotalDrummers.Content = String.Empty

            ' Each box is cleared before it is filled so repeated calls do not duplicate entries.
            ' The artist box gets 17 fixed genre keys, and cboBandGenres below gets 11 of those
            ' same keys in the same relative order.
            Me.cboArtistGenres.Items.Clear()
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344493))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344394))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344412))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344390))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344436))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344846))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344849))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344868))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344879))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344883))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203341555))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344441))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344778))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344503))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344418))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344799))
            Me.cboArtistGenres.Items.Add(StringDecoder.GetString(1203344775))

            Me.cboBandGenres.Items.Clear()
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344493))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344394))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344412))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344849))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344868))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344879))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344883))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203341555))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344503))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344799))
            Me.cboBandGenres.Items.Add(StringDecoder.GetString(1203344775))

            Me.cboLabelsArtists.Items.Clear()
            Me.cbolabelsBands.Items.Clear()
            ' Scans account code slots 0 to 40, which is 41 entries, and skips empty ones. Every
            ' non-empty code goes into both label boxes, so the two boxes hold the same list.
            For i = 0 To 40
                If BatchProcessor.AccountCodes(i) <> String.Empty Then
                    Me.cboLabelsArtists.Items.Add(BatchProcessor.AccountCodes(i))
                    Me.cbolabelsBands.Items.Add(BatchProcessor.AccountCodes(i))
                End If
            Next

            ' PersonMax is an inclusive upper index. Slots with an empty name are treated as
            ' unused and counted nowhere.
            For i = 0 To RecordStore.PersonMax
                If RecordStore.PersonName(i) <> String.Empty Then
                    ' The ElseIf chain puts each person in at most one role counter. A role
                    ' matching none of the seven keys adds to none, so the seven totals can sum to
                    ' less than the number of people.
                    If RecordStore.PersonRole(i) = StringDecoder.GetString(1203324287) Then
                        singers += 1
                    ElseIf RecordStore.PersonRole(i) = StringDecoder.GetString(1203324172) Then
                        rappers += 1
                    ElseIf RecordStore.PersonRole(i) = StringDecoder.GetString(1203324177) Then
                        djs += 1
                    ElseIf RecordStore.PersonRole(i) = StringDecoder.GetString(1203288528) Then
                        guitarists += 1
                    ElseIf RecordStore.PersonRole(i) = StringDecoder.GetString(1203288566) Then
                        bassists += 1
                    ElseIf RecordStore.PersonRole(i) = StringDecoder.GetString(1203288544) Then
                        drummers += 1
                    ElseIf RecordStore.PersonRole(i) = StringDecoder.GetString(1203290249) Then
                        keyboards += 1
                    End If

                    ' This test is independent of the role chain above. Only people whose role
                    ' passes ScoreHelpers.IsSpecialCode count toward the signed, gender and age
                    ' totals. These are the same people the genre and label handlers below count.
                    If ScoreHelpers.IsSpecialCode(RecordStore.PersonRole(i)) Then
                        ' A person counts as signed whenever the label field is non-empty,
                        ' whatever its value.
                        If RecordStore.PersonLabel(i) <> String.Empty Then
                            signedArtists += 1
                        End If
                        ' Gender values matching neither key are counted in neither total, so male
                        ' plus female can be less than the number counted.
                        Select Case RecordStore.PersonGender(i)
                            Case StringDecoder.GetString(1203307816)
                                maleArtists += 1
                            Case StringDecoder.GetString(1203311156)
                                femaleArtists += 1
                        End Select
                        ' The age value is whatever ScoreHelpers.MonthsBetween returns for the
                        ' birth date against a fixed date literal, turned into an Integer by CInt.
                        age = CInt(ScoreHelpers.MonthsBetween(RecordStore.PersonBirthDate(i), #1/1/1700#))
                        ' Bands are 1–21, 22–30, 31–40 and 41 upward. For example, 21 goes to
                        ' ageGroup1, 22 to ageGroup2 and 40 to ageGroup3, while zero or a negative
                        ' value falls in no band.
                        If age >= 1 And age <= 21 Then
                            ageGroup1 += 1
                        ElseIf age >= 22 And age <= 30 Then
                            ageGroup2 += 1
                        ElseIf age >= 31 And age <= 40 Then
                            ageGroup3 += 1
                        ElseIf age >= 41 Then
                            ageGroup4 += 1
                        End If
                    End If
                End If
            Next

            ' Assigning Integers to Content makes each label show the number as text.
            Me.Label62.Content = ageGroup1
            Me.Label64.Content = ageGroup2
            Me.Label66.Content = ageGroup3
            Me.Label68.Content = ageGroup4
            Me.lblTotalArtistsSigned.Content = signedArtists
            Me.lblMaleArtists.Content = maleArtists
            Me.lblFemaleArtists.Content = femaleArtists
            Me.lblTotalSingers.Content = singers
            Me.lblTotalRappers.Content = rappers
            Me.lblTotalDJs.Content = djs
            Me.lblTotalGuitarists.Content = guitarists
            Me.lblTotalBassists.Content = bassists
            Me.lblTotalKeyboards.Content = keyboards
            Me.lblTotalDrummers.Content = drummers

        Catch ex As Exception
            ' Errors are logged with the message and the full exception text between two fixed
            ' strings, and are not rethrown. The caller still switches canvas, with whatever
            ' labels were set before the failure.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            i = 0
            ageGroup1 = 0
            ageGroup2 = 0
            ageGroup3 = 0
            ageGroup4 = 0
            age = 0
            signedArtists = 0
            maleArtists = 0
            femaleArtists = 0
        End Try
    End Sub
    ''' <summary>
    ''' Counts people with a non-empty name, a role that passes IsSpecialCode and a genre exactly
    ''' equal to the selected text. Because And does not short-circuit, IsSpecialCode runs on every
    ''' slot, empty ones included. Only the genre test is skipped for those slots.
    ''' </summary>
    Private Sub CountMatchesInFirstList(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboArtistGenres.SelectionChanged
        ' Same culture switch as LoadStatistics. Each counting handler repeats it because it can
        ' run on its own whenever a box selection changes.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim idx As Integer = 0
        Dim total As Integer = 0
        Try
            ' Blanked first so a failed count leaves the label empty.
            Me.lblArtistStatsGenre.Content = String.Empty
            For idx = 0 To RecordStore.PersonMax
                If Not RecordStore.PersonName(idx) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.PersonRole(idx)) AndAlso RecordStore.PersonGenre(idx) = CStr(Me.cboArtistGenres.SelectedItem) Then
                    total += 1
                End If
            Next
            Me.lblArtistStatsGenre.Content = total
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            idx = 0
            total = 0
        End Try
    End Sub
    ''' <summary>
    ''' Counts bands with a non-empty name whose genre equals the selected text. Unlike the person
    ''' counters there is no role test, and the loop runs to BandMax inclusive.
    ''' </summary>
    Private Sub CountMatchesInSecondList(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboBandGenres.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim idx As Integer = 0
        Dim total As Integer = 0
        Try
            Me.lblTotalBandsGenre.Content = String.Empty
            For idx = 0 To RecordStore.BandMax
                If RecordStore.BandName(idx) <> String.Empty AndAlso RecordStore.BandGenre(idx) = CStr(Me.cboBandGenres.SelectedItem) Then
                    total += 1
                End If
            Next
            Me.lblTotalBandsGenre.Content = total
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            idx = 0
            total = 0
        End Try
    End Sub
    ''' <summary>
    ''' Counts people passing the same name and IsSpecialCode tests whose label field equals the
    ''' selected account code. These codes are the ones LoadStatistics copied from
    ''' BatchProcessor.AccountCodes.
    ''' </summary>
    Private Sub CountMatchesInThirdList(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cboLabelsArtists.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim idx As Integer = 0
        Dim total As Integer = 0
        Try
            Me.lblTotalLabelsArtists.Content = String.Empty
            For idx = 0 To RecordStore.PersonMax
                If Not RecordStore.PersonName(idx) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.PersonRole(idx)) AndAlso RecordStore.PersonLabel(idx) = CStr(Me.cboLabelsArtists.SelectedItem) Then
                    total += 1
                End If
            Next
            Me.lblTotalLabelsArtists.Content = total
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            idx = 0
            total = 0
        End Try
    End Sub
    ''' <summary>
    ''' Band counterpart of the handler above, matching BandLabel against the selected code with no
    ''' role test.
    ''' </summary>
    Private Sub CountMatchesInFourthList(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cbolabelsBands.SelectionChanged
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim idx As Integer = 0
        Dim total As Integer = 0
        Try
            Me.lblTotalLabelsBands.Content = String.Empty
            For idx = 0 To RecordStore.BandMax
                If RecordStore.BandName(idx) <> String.Empty AndAlso RecordStore.BandLabel(idx) = CStr(Me.cbolabelsBands.SelectedItem) Then
                    total += 1
                End If
            Next
            Me.lblTotalLabelsBands.Content = total
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            idx = 0
            total = 0
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Statistics are rebuilt on each click before cPeopleStats becomes the only visible canvas, so
    ''' the panel reflects the current RecordStore contents.
    ''' </summary>
    Private Sub RefreshAndShowDetails(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bPeopleStats.Click
        Call LoadStatistics()
        Me.cMain.Visibility = Visibility.Hidden
        Me.cCelebrities.Visibility = Visibility.Hidden
        Me.cProducers.Visibility = Visibility.Hidden
        Me.cWriters.Visibility = Visibility.Hidden
        Me.cCeos.Visibility = Visibility.Hidden
        Me.cPeopleStats.Visibility = Visibility.Visible
    End Sub

End Class
