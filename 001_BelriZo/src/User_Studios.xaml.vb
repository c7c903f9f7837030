' Drives a WPF page for browsing, building and removing studios kept in the parallel arrays of
' RecordStore, each indexed 0 to 270 with one studio per slot. The Loaded handler fills the list
' and shows the browse view, and three button handlers switch among the browse, build and destroy
' views by toggling the same seven controls. On the build view the four sliders and the region
' combo each recompute a build cost and a maintenance cost into class fields through
' fillListFacility, and buildButton_Click later writes those fields into the first empty slot. On
' the destroy view, selecting a studio stores a removal price in DestroyStudio, which
' confirmDestroyButton_Click charges before marking the slot sold. The player is identified
' throughout by BatchProcessor.AccountCodes(0), and money moves through BatchProcessor.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Public NotInheritable Class User_Studios

    ' Variables for Rating
    Dim tCostsBuild As Long = 0
    ''' <summary>
    ''' tCostsBuild above and this field hold the last totals computed by fillListFacility.
    ''' buildButton_Click reads both, so they must be current before a build. The slider and region
    ''' handlers keep them current.
    ''' </summary>
    Dim tMaintenanceCosts As Long = 0
    ''' <summary>
    ''' The four levels are the last slider readings converted by CInt in fillListFacility. They
    ''' start at 1, and resetButton_Click puts them back to 1.
    ''' </summary>
    Dim tRating As Integer = 1
    Dim tQuality As Integer = 1
    Dim tCommercial As Integer = 1
    Dim tMarketing As Integer = 1
    ''' <summary>
    ''' Gate for every recalculation: the slider and region handlers do nothing while it is False.
    ''' Events raised before the Loaded handler sets it True are therefore ignored.
    ''' </summary>
    Dim CreateStudio As Boolean = False
    ''' <summary>
    ''' Removal price of the studio last selected in the destroy list.
    ''' studioListBox_SelectionChanged sets it and confirmDestroyButton_Click charges it. It keeps
    ''' its old value until another studio is selected.
    ''' </summary>
    Dim DestroyStudio As Long = 0

    ''' <summary>
    ''' Prepares the page on first display: fills the browse list and shows the browse view with the
    ''' build and destroy parts hidden.
    ''' </summary>
    Private Sub User_Studios_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Each handler in this class starts by setting both thread cultures to en-US, so
        ' culture-sensitive number formatting and conversions on this thread do not depend on the
        ' machine's regional settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            ' CreateStudio is still False at this point, so this call returns without computing.
            ' The cost labels keep their initial content until a slider change, region change or
            ' reset after the flag is set below.
            fillListFacility()
            ' Code 0 selects the Major list status with no owner filter.
            fillList(0, False)
            CreateStudio = True
            Me.CView.Visibility = Visibility.Visible
            Me.buildCanvas.Visibility = Visibility.Hidden
            Me.studiosList.Visibility = Visibility.Visible
            Me.buildButton.Visibility = Visibility.Hidden
            Me.resetButton.Visibility = Visibility.Hidden
            Me.destroyCanvas.Visibility = Visibility.Hidden
            Me.confirmDestroyButton.Visibility = Visibility.Hidden
        Catch ex As Exception
            ' Failures are only logged, and the views keep whatever visibility had been set before
            ' the exception.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds studiosList from the 271 RecordStore slots, skipping slots with an empty name and
    ''' slots marked sold. i picks the list status: 0 Major, 1 Indie, 2 Minor, 3 Micro, 4 every
    ''' status; any other value leaves ls as Nothing. onlyO limits the result to studios whose owner
    ''' equals the player's account code.
    ''' </summary>
    Private Sub fillList(Optional ByVal i As Integer = 0, Optional ByVal onlyO As Boolean = False)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim x As Integer = 0
        Dim ls As String = Nothing
        If i = 0 Then
            ls = "Major"
        ElseIf i = 1 Then
            ls = "Indie"
        ElseIf i = 2 Then
            ls = "Minor"
        ElseIf i = 3 Then
            ls = "Micro"
        ElseIf i = 4 Then
            ls = "All"
        End If
        Try
            ' Setting SelectedItem to Nothing raises studiosList_SelectionChanged, which blanks
            ' the detail labels, before the items themselves are removed.
            Me.studiosList.SelectedItem = Nothing
            Me.studiosList.Items.Clear()
            Me.lRecent.Items.Clear()
            If ls = "All" Then
                ' All mode ignores the status and applies only the sold, empty-name and optional
                ' owner filters.
                For x = 0 To 270
                    If RecordStore.studios_Names(x) <> String.Empty And Not RecordStore.studios_sold(x) Then
                        If onlyO = True Then
                            If RecordStore.studios_owner(x) = BatchProcessor.AccountCodes(0) Then
                                Me.studiosList.Items.Add(RecordStore.studios_Names(x))
                            End If
                        Else
                            Me.studiosList.Items.Add(RecordStore.studios_Names(x))
                        End If
                    End If
                Next
            Else
                ' A slot is listed only when its stored status string equals ls, so statuses
                ' written elsewhere must use exactly these four words.
                For x = 0 To 270
                    If RecordStore.studios_Names(x) <> String.Empty And RecordStore.studios_ListSatus(x) = ls And Not RecordStore.studios_sold(x) Then
                        If onlyO = True Then
                            If RecordStore.studios_owner(x) <> BatchProcessor.AccountCodes(0) Then
                                Continue For '// Comment: Jump to Next iteration, its no ours
                            Else
                                Me.studiosList.Items.Add(RecordStore.studios_Names(x))
                                Exit For '// Comment: Exit the Loop
                            End If
                        Else
                            ' // Comment: Add because we want to see all studios in the list (regardless of the owner)
                            Me.studiosList.Items.Add(RecordStore.studios_Names(x))
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        Finally
            x = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the build cost as a sum of five parts and the maintenance cost as ten percent of
    ''' it, then writes both to the labels. Each slider band includes its lower bound and excludes
    ''' its upper bound, so 10 counts in the 10 to 19 band, and a level below 1 matches no band and
    ''' adds nothing. With all four levels at 1 and region index 0: 975,000 + 975,000 + 1,350,000 +
    ''' 1,350,000 + 4,000,000 = 8,650,000 build and 865,000 maintenance.
    ''' </summary>
    Private Sub fillListFacility()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        If CreateStudio = True Then
            ' Both totals restart from zero on each call, so the result depends only on the
            ' current slider and region values and never on earlier calls.
            tCostsBuild = 0
            tMaintenanceCosts = 0
            '// Comment: we start with 0 because of a new Studio
            tRating = CInt(Me.ratingSlider.Value)
            tCommercial = CInt(Me.marketingSlider.Value)
            tQuality = CInt(Me.HQuality.Value)
            tMarketing = CInt(Me.commercialSlider.Value)
            ' Main building
            If tRating >= 1 And tRating < 10 Then
                tCostsBuild += 975000
            ElseIf tRating >= 10 And tRating < 20 Then
                tCostsBuild += 2750000
            ElseIf tRating >= 20 And tRating < 30 Then
                tCostsBuild += 3625000
            ElseIf tRating >= 30 And tRating < 40 Then
                tCostsBuild += 4500000
            ElseIf tRating >= 40 And tRating < 50 Then
                tCostsBuild += 5375000
            ElseIf tRating >= 50 And tRating < 60 Then
                tCostsBuild += 6250000
            ElseIf tRating >= 60 And tRating < 70 Then
                tCostsBuild += 7125000
            ElseIf tRating >= 70 And tRating < 80 Then
                tCostsBuild += 8000000
            ElseIf tRating >= 80 And tRating < 90 Then
                tCostsBuild += 9875000
            ElseIf tRating >= 90 And tRating < 95 Then
                tCostsBuild += 10200000
            ElseIf tRating >= 95 Then
                tCostsBuild += 11750000
            End If
            ' Main building: END


            If tQuality >= 1 And tQuality < 10 Then
                tCostsBuild += 975000
            ElseIf tQuality >= 10 And tQuality < 20 Then
                tCostsBuild += 2750000
            ElseIf tQuality >= 20 And tQuality < 30 Then
                tCostsBuild += 3625000
            ElseIf tQuality >= 30 And tQuality < 40 Then
                tCostsBuild += 4500000
            ElseIf tQuality >= 40 And tQuality < 50 Then
                tCostsBuild += 5375000
            ElseIf tQuality >= 50 And tQuality < 60 Then
                tCostsBuild += 6250000
            ElseIf tQuality >= 60 And tQuality < 70 Then
                tCostsBuild += 7125000
            ElseIf tQuality >= 70 And tQuality < 80 Then
                tCostsBuild += 8000000
            ElseIf tQuality >= 80 And tQuality < 90 Then
                tCostsBuild += 9875000
            ElseIf tQuality >= 90 And tQuality < 95 Then
                tCostsBuild += 10200000
            ElseIf tQuality >= 95 Then
                tCostsBuild += 11750000
            End If

            ' The commercial and marketing parts use a cheaper scale that runs from 1,350,000 up
            ' to 4,500,000.
            If tCommercial >= 1 And tCommercial < 10 Then
                tCostsBuild += 1350000
            ElseIf tCommercial >= 10 And tCommercial < 20 Then
                tCostsBuild += 1600000
            ElseIf tCommercial >= 20 And tCommercial < 30 Then
                tCostsBuild += 1850000
            ElseIf tCommercial >= 30 And tCommercial < 40 Then
                tCostsBuild += 2500000
            ElseIf tCommercial >= 40 And tCommercial < 50 Then
                tCostsBuild += 3250000
            ElseIf tCommercial >= 50 And tCommercial < 60 Then
                tCostsBuild += 3500000
            ElseIf tCommercial >= 60 And tCommercial < 70 Then
                tCostsBuild += 3750000
            ElseIf tCommercial >= 70 And tCommercial < 80 Then
                tCostsBuild += 4000000
            ElseIf tCommercial >= 80 And tCommercial < 90 Then
                tCostsBuild += 4250000
            ElseIf tCommercial >= 90 And tCommercial < 95 Then
                tCostsBuild += 4350000
            ElseIf tCommercial >= 95 Then
                tCostsBuild += 4500000
            End If

            If tMarketing >= 1 And tMarketing < 10 Then
                tCostsBuild += 1350000
            ElseIf tMarketing >= 10 And tMarketing < 20 Then
                tCostsBuild += 1600000
            ElseIf tMarketing >= 20 And tMarketing < 30 Then
                tCostsBuild += 1850000
            ElseIf tMarketing >= 30 And tMarketing < 40 Then
                tCostsBuild += 3000000
            ElseIf tMarketing >= 40 And tMarketing < 50 Then
                tCostsBuild += 3250000
            ElseIf tMarketing >= 50 And tMarketing < 60 Then
                tCostsBuild += 3500000
            ElseIf tMarketing >= 60 And tMarketing < 70 Then
                tCostsBuild += 3750000
            ElseIf tMarketing >= 70 And tMarketing < 80 Then
                tCostsBuild += 4000000
            ElseIf tMarketing >= 80 And tMarketing < 90 Then
                tCostsBuild += 4250000
            ElseIf tMarketing >= 90 And tMarketing < 95 Then
                tCostsBuild += 4350000
            ElseIf tMarketing >= 95 Then
                tCostsBuild += 4500000
            End If

            ' Region surcharge by combo index, with index 1 the dearest at 5,000,000. With no
            ' selection (index -1), or any index above 3, no surcharge is added.
            Select Case Me.cboRegion.SelectedIndex
                Case 0
                    tCostsBuild += 4000000
                Case 1
                    tCostsBuild += 5000000
                Case 2
                    tCostsBuild += 4000000
                Case 3
                    tCostsBuild += 3000000
            End Select

            '// Comment: Main Fixen Costs

            tMaintenanceCosts = CLng(tMaintenanceCosts + (tCostsBuild * 10 / 100))
            ' Maintenance is computed just above as tCostsBuild * 10 / 100 in Double and brought
            ' back by CLng, so 8,650,000 gives 865,000. Both totals go through
            ' ScoreHelpers.FormatNumber for display.
            Me.buildCostLabel.Content = ScoreHelpers.FormatNumber(tCostsBuild)
            Me.maintenanceCostLabel.Content = ScoreHelpers.FormatNumber(tMaintenanceCosts)
        End If
    End Sub

    ''' <summary>
    ''' Refills the country combo for the chosen region, presets its text, then recomputes the costs
    ''' because the region adds its own surcharge. Indexes 0 to 3 have fixed lists of 8, 4, 30 and
    ''' 29 entries, and any other index leaves the old list in place. Nothing happens while
    ''' CreateStudio is False.
    ''' </summary>
    Private Sub cboRegion_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboRegion.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        If CreateStudio = True Then
            If Me.cboRegion.SelectedIndex = 0 Then
                Me.buildCountriesCombo.Items.Clear()
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203311161))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203311567))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203311582))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203311587))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203311606))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203311492))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203311497))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203341545))
                ' The preset text is always one of the entries just added: the last one for index
                ' 0, the first for indexes 1 and 2, and the eighth for index 3.
                Me.buildCountriesCombo.Text = StringDecoder.GetString(1203341545)
            ElseIf Me.cboRegion.SelectedIndex = 1 Then
                Me.buildCountriesCombo.Items.Clear()
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348678))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348692))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348696))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348719))
                Me.buildCountriesCombo.Text = StringDecoder.GetString(1203348678)
            ElseIf Me.cboRegion.SelectedIndex = 2 Then
                Me.buildCountriesCombo.Items.Clear()
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348735))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348620))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348626))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348652))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348659))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348551))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348555))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348568))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348590))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348595))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348480))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348502))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348516))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348521))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348543))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348941))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348962))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348977))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348871))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348892))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348898))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348912))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348806))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348811))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348827))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348843))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348863))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348749))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348769))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348784))
                Me.buildCountriesCombo.Text = StringDecoder.GetString(1203348735)
            ElseIf Me.cboRegion.SelectedIndex = 3 Then
                Me.buildCountriesCombo.Items.Clear()
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349186))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349206))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349223))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349238))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349242))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349134))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349150))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349155))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349175))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349060))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349078))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349083))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349102))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349116))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203348995))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349014))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349018))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349033))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349051))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349455))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349468))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349487))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349503))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349391))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349395))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349410))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349431))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349322))
                Me.buildCountriesCombo.Items.Add(StringDecoder.GetString(1203349336))
                Me.buildCountriesCombo.Text = StringDecoder.GetString(1203349155)
            End If
            ' Value labels that are still blank get a default text. Comparing with Nothing acts
            ' like comparing with String.Empty, because VB string comparison treats Nothing as an
            ' empty string, so all four checks behave alike.
            If CStr(Me.ratingValueLabel.Content) = Nothing Then
                Me.ratingValueLabel.Content = StringDecoder.GetString(1203308219)
            End If
            If CStr(Me.lblQuality.Content) = String.Empty Then
                Me.lblQuality.Content = StringDecoder.GetString(1203308219)
            End If
            If CStr(Me.commercialValueLabel.Content) = String.Empty Then
                Me.commercialValueLabel.Content = StringDecoder.GetString(1203308219)
            End If
            If CStr(Me.marketingValueLabel.Content) = String.Empty Then
                Me.marketingValueLabel.Content = StringDecoder.GetString(1203308219)
            End If
            ' The recompute comes last so that the surcharge reflects the new SelectedIndex.
            fillListFacility()
        End If
    End Sub

    ''' <summary>
    ''' Shows the slider value rounded up and recomputes the costs. The label uses Math.Ceiling
    ''' while fillListFacility uses CInt, so at 9.3 the label reads 10 but the cost uses the 1 to 9
    ''' band.
    ''' </summary>
    Private Sub ratingSlider_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles ratingSlider.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            If CreateStudio = True Then
                Me.ratingValueLabel.Content = Math.Ceiling(Me.ratingSlider.Value)
                fillListFacility()
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the rating slider, for the quality level feeding the second cost part.
    ''' </summary>
    Private Sub HQuality_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles HQuality.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            If CreateStudio = True Then
                Me.lblQuality.Content = Math.Ceiling(Me.HQuality.Value)
                fillListFacility()
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern again. The value label is updated before the recompute reads all four sliders.
    ''' </summary>
    Private Sub commercialSlider_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles commercialSlider.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            If CreateStudio = True Then
                Me.commercialValueLabel.Content = Math.Ceiling(Me.commercialSlider.Value)
                fillListFacility()
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Last of the four slider handlers. Like the others it is ignored until CreateStudio is True.
    ''' </summary>
    Private Sub marketingSlider_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles marketingSlider.ValueChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            If CreateStudio = True Then
                Me.marketingValueLabel.Content = Math.Ceiling(Me.marketingSlider.Value)
                fillListFacility()
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Blanks every detail field first, so a cleared selection such as the one fillList makes
    ''' leaves an empty panel. It then scans all 271 slots for names equal to the selected text
    ''' without stopping at the first match, so with duplicate names the last matching slot's
    ''' details stay on screen.
    ''' </summary>
    Private Sub studiosList_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles studiosList.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim x As Integer = 0
        Try
            Me.lRecent.Items.Clear()
            Me.detailNameLabel.Content = String.Empty
            Me.lblDowned.Content = String.Empty
            Me.detailRatingLabel.Content = String.Empty
            Me.lblDQuality.Content = String.Empty
            Me.detailCommercialLabel.Content = String.Empty
            Me.detailMarketingLabel.Content = String.Empty
            Me.lblDbased.Content = String.Empty
            Me.detailCountryLabel.Content = String.Empty
            Me.detailHireLabel.Content = String.Empty
            If Me.studiosList.SelectedItem IsNot Nothing Then
                For x = 0 To 270
                    If RecordStore.studios_Names(x) = Me.studiosList.SelectedItem.ToString Then
                        '// Comment: Studio found
                        '// Comment: Display Info
                        Me.detailNameLabel.Content = RecordStore.studios_Names(x)
                        Me.lblDowned.Content = RecordStore.studios_owner(x)
                        Me.detailRatingLabel.Content = RecordStore.studios_Rating(x)
                        Me.lblDQuality.Content = RecordStore.studios_Quality(x)
                        Me.detailCommercialLabel.Content = RecordStore.studios_Commercial(x)
                        Me.detailMarketingLabel.Content = RecordStore.studios_Marketing(x)
                        Me.lblDbased.Content = RecordStore.studios_ListSatus(x)
                        Me.detailCountryLabel.Content = RecordStore.studios_Country(x)
                        ' Hire is the only detail passed through ScoreHelpers.FormatNumber; the
                        ' others are shown as stored.
                        Me.detailHireLabel.Content = ScoreHelpers.FormatNumber(RecordStore.studios_Hire(x))
                        ' The history arrays cover indexes 0 to 2000 and are tied to a studio only
                        ' by name. Each entry whose studios_s equals the name adds one line made
                        ' of studios_g and studios_t joined by a dash.
                        For i As Integer = 0 To 2000
                            If RecordStore.studios_s(i) = RecordStore.studios_Names(x) Then
                                Me.lRecent.Items.Add(RecordStore.studios_g(i) & " - " & RecordStore.studios_t(i))
                            End If
                        Next

                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        Finally
            x = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The combo's index is passed straight through as fillList's code, so its item order must
    ''' follow Major, Indie, Minor, Micro, All.
    ''' </summary>
    Private Sub regionsCombo_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles regionsCombo.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            fillList(Me.regionsCombo.SelectedIndex, False)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Shows the player's own unsold studios of every status: code 4 skips the status filter and
    ''' True adds the owner filter.
    ''' </summary>
    Private Sub viewOwnStudiosButton_Click(sender As Object, e As RoutedEventArgs) Handles viewOwnStudiosButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            fillList(4, True)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns to the browse view and reloads the Major list, so any filter chosen earlier is
    ''' dropped.
    ''' </summary>
    Private Sub bViewfacility_Click(sender As Object, e As RoutedEventArgs) Handles bViewfacility.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            Me.CView.Visibility = Visibility.Visible
            Me.buildCanvas.Visibility = Visibility.Hidden
            Me.studiosList.Visibility = Visibility.Visible
            Me.buildButton.Visibility = Visibility.Hidden
            Me.resetButton.Visibility = Visibility.Hidden
            Me.destroyCanvas.Visibility = Visibility.Hidden
            Me.confirmDestroyButton.Visibility = Visibility.Hidden
            fillList(0, False)
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the build form. Costs are not recomputed here, so the labels show whatever the
    ''' last slider, region or reset change produced.
    ''' </summary>
    Private Sub buildFacilityButton_Click(sender As Object, e As RoutedEventArgs) Handles buildFacilityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            Me.CView.Visibility = Visibility.Hidden
            Me.buildCanvas.Visibility = Visibility.Visible
            Me.studiosList.Visibility = Visibility.Hidden
            Me.buildButton.Visibility = Visibility.Visible
            Me.resetButton.Visibility = Visibility.Visible
            Me.destroyCanvas.Visibility = Visibility.Hidden
            Me.confirmDestroyButton.Visibility = Visibility.Hidden
            ' Focus goes to the name box, since buildButton_Click requires a non-empty name.
            Me.studioNameBox.Focus()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Creates a studio from the form through a series of checks followed by one write. lErr stays
    ''' True only while every check has passed: the player must not already own an unsold studio
    ''' with the chosen region status, the balance must cover tCostsBuild, and name, country and
    ''' region must be non-empty. Failed name or region checks, and a store with no empty slot, end
    ''' without any message.
    ''' </summary>
    Private Sub buildButton_Click(sender As Object, e As RoutedEventArgs) Handles buildButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim x As Integer = 0
        Dim lErr As Boolean = True

        Try
            ' One studio per region status per player: the region combo's displayed item is
            ' compared with each slot's status, so an owned unsold Indie studio blocks a second
            ' Indie build.
            For x = 0 To 270
                If RecordStore.studios_owner(x) = BatchProcessor.AccountCodes(0) And Not RecordStore.studios_sold(x) And RecordStore.studios_ListSatus(x) = CStr(Me.cboRegion.SelectionBoxItem) Then
                    lErr = False
                    MsgBox("This studio slot is already occupied, please choose another one.")
                    Exit For
                End If
            Next
            ' check whether the player has enough money 
            If lErr = True AndAlso BatchProcessor.BalanceTotals(0) < tCostsBuild Then
                lErr = False
                MsgBox("You do not have enough money left.")
            End If
            If lErr = True Then
                ' check whether everything was entered correctly 
                If Me.studioNameBox.Text <> String.Empty And CStr(Me.buildCountriesCombo.SelectionBoxItem) <> String.Empty Then
                    If CStr(Me.cboRegion.SelectionBoxItem) <> String.Empty Then
                        ' The first slot with an empty name receives the studio. Sold slots keep
                        ' their names, so they are never reused. If all 271 slots are named, the
                        ' loop ends without building or charging.
                        For x = 0 To 270 Step 1
                            If RecordStore.studios_Names(x) = String.Empty Then
                                ' The id is set to the slot index, so id and array position agree
                                ' for studios created here.
                                RecordStore.studios_Id(x) = x
                                RecordStore.studios_Names(x) = Me.studioNameBox.Text
                                RecordStore.studios_Rating(x) = tRating
                                RecordStore.studios_Commercial(x) = tMarketing
                                RecordStore.studios_Marketing(x) = tCommercial
                                RecordStore.studios_Quality(x) = tQuality
                                RecordStore.studios_ListSatus(x) = CStr(Me.cboRegion.SelectionBoxItem)
                                RecordStore.studios_Country(x) = CStr(Me.buildCountriesCombo.SelectionBoxItem)
                                RecordStore.studios_owner(x) = BatchProcessor.AccountCodes(0)
                                ' studios_Owned stores the maintenance cost, and hire is 5 percent
                                ' of it: 865,000 maintenance gives 43,250.
                                RecordStore.studios_Owned(x) = tMaintenanceCosts
                                RecordStore.studios_Hire(x) = CLng(tMaintenanceCosts * 5 / 100)

                                ' The charge, with tCostsBuild as the amount, is posted only after
                                ' every field of the slot is written. If it throws, the slot stays
                                ' filled and the catch only logs the error.
                                BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203349504), tCostsBuild, String.Empty, StringDecoder.GetString(1203264779))
                                ItemCatalog2.ShowItemNotice(StringDecoder.GetString(1203333461), BatchProcessor.AccountCodes(0))
                                ItemCatalog2.AddItemScore(RecordStore.storeKeyPrefix & vbNewLine & RecordStore.storeKeySuffix, StringDecoder.GetString(1203333814))

                                MsgBox("Studio was built successfully.")
                                ' Exiting here means one build fills exactly one slot.
                                Exit For
                            End If
                        Next 'x
                    End If
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        Finally
            x = Nothing
            lErr = False
        End Try
    End Sub

    ''' <summary>
    ''' Puts the build form back to defaults: empty name, first region, first country, all four
    ''' sliders at 1. Setting each slider raises its ValueChanged handler, which recomputes while
    ''' CreateStudio is True, so the zeros written to the cost labels below are replaced by the
    ''' final fillListFacility call. With region index 0, that call shows 8,650,000 build and
    ''' 865,000 maintenance.
    ''' </summary>
    Private Sub resetButton_Click(sender As Object, e As RoutedEventArgs) Handles resetButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            ' // Comment: This Button will reset a few settings
            Me.buildCountriesCombo.Items.Clear()
            ' This placeholder is replaced when the region handler refills the list. It remains
            ' only when that handler does nothing, as while CreateStudio is False.
            Me.buildCountriesCombo.Items.Add("Major")

            Me.studioNameBox.Text = String.Empty
            ' Selecting item 0 raises cboRegion_SelectionChanged only if the index actually
            ' changes, so the handler is also called directly to refill the country list before
            ' the next line selects its first item.
            Me.cboRegion.SelectedItem = Me.cboRegion.Items(0)
            cboRegion_SelectionChanged(Me.cboRegion, Nothing)
            ' Items(0) needs a non-empty list. The placeholder above provides at least one item
            ' even when the refill is skipped.
            Me.buildCountriesCombo.SelectedItem = Me.buildCountriesCombo.Items(0)

            Me.ratingSlider.Value = 1
            Me.HQuality.Value = 1
            Me.marketingSlider.Value = 1
            Me.commercialSlider.Value = 1

            Me.buildCostLabel.Content = "0"
            Me.maintenanceCostLabel.Content = "0"

            ' The level fields are set directly as well, so they are defined even when the slider
            ' handlers skipped their recompute.
            tRating = 1
            tCommercial = 1
            tQuality = 1
            tMarketing = 1

            Me.ratingValueLabel.Content = tRating
            Me.marketingValueLabel.Content = tCommercial
            Me.commercialValueLabel.Content = tMarketing
            Me.lblQuality.Content = tQuality

            Me.studioNameBox.Focus()
            ' Final recompute from the reset sliders and region.
            fillListFacility()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Fills the destroy panel for the name chosen in studioListBox and prices the removal by
    ''' region status: Major 2,500,000, Indie 3,500,000, Minor 3,000,000, Micro 2,500,000, any other
    ''' status 0. lValue is declared once outside the loop, so if two unsold slots share the
    ''' selected name their prices add up and the second slot's details are shown.
    ''' </summary>
    Private Sub studioListBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles studioListBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim x As Integer = 0
        Dim lValue As Long = 0
        Try
            Me.destroyNameLabel.Content = String.Empty
            Me.lblDestroy_Owned.Content = String.Empty
            Me.destroyRatingLabel.Content = String.Empty
            Me.destroyQualityLabel.Content = String.Empty
            Me.destroyCommercialLabel.Content = String.Empty
            Me.destroyMarketingLabel.Content = String.Empty
            Me.destroyRegionLabel.Content = String.Empty
            Me.destroyCountryLabel.Content = String.Empty
            Me.destroyCostLabel.Content = String.Empty
            ' With no selection CStr yields Nothing, so the panel stays blank, as happens when the
            ' list is cleared.
            If CStr(Me.studioListBox.SelectedItem) IsNot Nothing Then
                For x = 0 To 270
                    If RecordStore.studios_Names(x) = CStr(Me.studioListBox.SelectedItem) And Not RecordStore.studios_sold(x) Then
                        Me.destroyNameLabel.Content = RecordStore.studios_Names(x)
                        Me.lblDestroy_Owned.Content = RecordStore.studios_owner(x)
                        Me.destroyRatingLabel.Content = RecordStore.studios_Rating(x)
                        Me.destroyQualityLabel.Content = RecordStore.studios_Quality(x)
                        Me.destroyCommercialLabel.Content = RecordStore.studios_Commercial(x)
                        Me.destroyMarketingLabel.Content = RecordStore.studios_Marketing(x)
                        Me.destroyRegionLabel.Content = RecordStore.studios_ListSatus(x)
                        Me.destroyCountryLabel.Content = RecordStore.studios_Country(x)

                        Select Case RecordStore.studios_ListSatus(x)
                            Case "Major"
                                lValue += 2500000
                            Case "Indie"
                                lValue += 3500000
                            Case "Minor"
                                lValue += 3000000
                            Case "Micro"
                                lValue += 2500000
                        End Select
                        ' The price is kept in DestroyStudio because the confirm handler charges
                        ' it without recomputing. The label shows the same number.
                        DestroyStudio = lValue
                        Me.destroyCostLabel.Content = ScoreHelpers.FormatNumber(lValue)
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        Finally
            x = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens the destroy view after rebuilding the list with the player's unsold, named studios.
    ''' When an item was selected, clearing the list raises studioListBox_SelectionChanged, which
    ''' blanks the panel. confirmDestroyButton_Click also calls this handler to refresh the list
    ''' after a deletion.
    ''' </summary>
    Private Sub destroyStudioButton_Click(sender As Object, e As RoutedEventArgs) Handles destroyStudioButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Dim x As Integer = 0
        Try
            Me.studioListBox.Items.Clear()
            For x = 0 To 270
                If RecordStore.studios_Names(x) <> String.Empty And Not RecordStore.studios_sold(x) And RecordStore.studios_owner(x) = BatchProcessor.AccountCodes(0) Then
                    Me.studioListBox.Items.Add(RecordStore.studios_Names(x))
                End If
            Next
            Me.CView.Visibility = Visibility.Hidden
            Me.buildCanvas.Visibility = Visibility.Hidden
            Me.studiosList.Visibility = Visibility.Hidden
            Me.buildButton.Visibility = Visibility.Hidden
            Me.resetButton.Visibility = Visibility.Hidden
            Me.destroyCanvas.Visibility = Visibility.Visible
            Me.confirmDestroyButton.Visibility = Visibility.Visible
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        Finally
            x = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Charges DestroyStudio and marks the shown studio sold after a Yes/No prompt whose default
    ''' button is No. It proceeds only when the panel shows a studio, the list has a selection, and
    ''' the shown owner equals the player's account code; otherwise it returns without a message.
    ''' </summary>
    Private Sub confirmDestroyButton_Click(sender As Object, e As RoutedEventArgs) Handles confirmDestroyButton.Click
        Dim dMessage As String = String.Empty                 '// Comment: Showing in a MsgBox the current content
        Dim oBtn As MsgBoxResult = Nothing             '// Comment: Answer from MsgBox
        Dim bStyle As MsgBoxStyle = Nothing            '// Comment: Style
        Dim bTitle As String = String.Empty                   '// Comment: Title

        ' style
        bStyle = MsgBoxStyle.OkOnly
        oBtn = 0
        Dim x As Integer = 0
        Try
            ' The owner label is filled from studios_owner by studioListBox_SelectionChanged, so
            ' this string comparison depends on that panel being current.
            If CStr(Me.destroyNameLabel.Content) <> String.Empty And CStr(Me.studioListBox.SelectedItem) <> String.Empty AndAlso CStr(Me.lblDestroy_Owned.Content) = BatchProcessor.AccountCodes(0) Then
                '// Comment: Info
                dMessage = "This Operation cost: " & ScoreHelpers.FormatNumber(DestroyStudio) & vbNewLine & "Are you sure with this?"
                bStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
                bTitle = "Delete Studio"
                oBtn = MsgBox(dMessage, bStyle, bTitle)
                If oBtn = MsgBoxResult.Yes Then
                    ' The balance may reach exactly zero: a price of 2,500,000 against a balance
                    ' of 2,500,000 passes.
                    If BatchProcessor.BalanceTotals(0) - DestroyStudio >= 0 Then
                        ' The charge is posted before the slot search. The search then matches
                        ' owner, sold flag and the name on the panel, and marks only the first
                        ' such slot.
                        BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203349504), DestroyStudio, StringDecoder.GetString(1203349504), StringDecoder.GetString(1203265123))
                        For x = 0 To 270
                            If RecordStore.studios_Names(x) <> String.Empty Then
                                If RecordStore.studios_owner(x) = BatchProcessor.AccountCodes(0) And Not RecordStore.studios_sold(x) And RecordStore.studios_Names(x) = CStr(Me.destroyNameLabel.Content) Then
                                    ' A sold slot keeps its name and data. The lists built by
                                    ' fillList and destroyStudioButton_Click skip it, and the
                                    ' build slot search never reuses it, so this flag acts as the
                                    ' deletion.
                                    RecordStore.studios_sold(x) = True
                                    Exit For
                                End If
                            End If
                        Next
                        ' Rebuilds the destroy list without the sold studio. bViewfacility_Click
                        ' then returns to the browse view with the Major list, so that view is
                        ' where a deletion always ends.
                        destroyStudioButton_Click(sender, e)
                        MsgBox("Studio is now deleted.")
                        bViewfacility_Click(sender, e)
                    Else
                        ' We Try to Delete a Studio, but we havent much Money
                        MsgBox("The necessary funds are absent.")
                    End If
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & vbNewLine & ex.ToString())
        Finally
            x = Nothing
            dMessage = Nothing
            bTitle = Nothing
            bStyle = Nothing
            oBtn = 0
        End Try
    End Sub

End Class
