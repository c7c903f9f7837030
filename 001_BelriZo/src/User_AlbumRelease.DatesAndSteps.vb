' Drives a multi-step release form inside a WPF user control by swapping which panel is visible
' and by recording release dates picked from a fixed list. Seven date-option handlers read
' consecutive entries 23 to 29 of _dateOptions and copy the chosen date either into three shared
' start-side fields or into EndDate, mirroring it as text on a button. The step handlers collapse
' ten named elements and leave exactly one visible, and two of them first validate earlier input
' before running UpdateCalculatedResults or FillFilteredLists. Every handler sets the thread
' culture first and sends any exception to ErrorLogger instead of letting it escape.
Imports System.Threading
Imports System.Globalization
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Xceed.Wpf.Toolkit
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl


#Region " Page Calendar "
    ''' <summary>
    ''' Assigns _dateOptions(23) to one of two date slots, chosen by how the date renders under a
    ''' resource-defined format, and puts that same date on the matching button as text in a second
    ''' resource format.
    ''' </summary>
    Private Sub OnDateOption23Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DateOption23Button.Click

        ' Each handler resets both thread cultures to a resource-named culture before formatting,
        ' so the ToString output and the string comparison below use that culture's names rather
        ' than the machine's; the True argument lets user overrides of that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            ' The formatted text is matched against two resource strings; a date matching neither
            ' changes no field and no button, so the click has no visible effect.
            If _dateOptions(23).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354764) Then
                ' The start, digital and deadline dates all receive the same value, so picking one
                ' option fills all three fields that ValidateDatesAndFinish later requires.
                _startDate = _dateOptions(23)
                _digitalDate = _dateOptions(23)
                _deadlineDate = _dateOptions(23)
                GetActionButton172.Content = _dateOptions(23).ToString(StringResources.GetString(1203304352))

            ElseIf _dateOptions(23).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354878) Then
                ' Only this branch sets EndDate, so at least one option whose formatted text
                ' matches the second resource value must be clicked before ValidateDatesAndFinish
                ' can pass.
                EndDate = _dateOptions(23)
                AlbumRelease_Click.Content = _dateOptions(23).ToString(StringResources.GetString(1203304352))

            End If

        Catch ex As Exception

            ' The log entry joins a resource prefix, the exception message, a resource separator
            ' and ex.ToString, which adds the type and stack trace; the handler then returns
            ' normally with any fields already assigned left in place.
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same logic as the option 23 handler but reads index 24; an array shorter than 25 entries
    ''' raises an index exception that is caught and only logged.
    ''' </summary>
    Private Sub OnDateOption24Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DateOption24Button.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            ' The entry is formatted twice, once here and once in the ElseIf, and both calls run
            ' under the culture set just above.
            If _dateOptions(24).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354764) Then
                _startDate = _dateOptions(24)
                _digitalDate = _dateOptions(24)
                _deadlineDate = _dateOptions(24)
                GetActionButton172.Content = _dateOptions(24).ToString(StringResources.GetString(1203304352))

            ElseIf _dateOptions(24).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354878) Then

                EndDate = _dateOptions(24)
                AlbumRelease_Click.Content = _dateOptions(24).ToString(StringResources.GetString(1203304352))

            End If

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same logic applied to _dateOptions(25); clicking a later option overwrites whatever an
    ''' earlier click stored in the same slot.
    ''' </summary>
    Private Sub OnDateOption25Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DateOption25Button.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            If _dateOptions(25).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354764) Then
                _startDate = _dateOptions(25)
                _digitalDate = _dateOptions(25)
                _deadlineDate = _dateOptions(25)
                GetActionButton172.Content = _dateOptions(25).ToString(StringResources.GetString(1203304352))

            ElseIf _dateOptions(25).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354878) Then

                EndDate = _dateOptions(25)
                AlbumRelease_Click.Content = _dateOptions(25).ToString(StringResources.GetString(1203304352))

            End If

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same logic applied to _dateOptions(26); the last option clicked in each slot wins, for both
    ''' the stored date and the button text.
    ''' </summary>
    Private Sub OnDateOption26Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DateOption26Button.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            If _dateOptions(26).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354764) Then
                _startDate = _dateOptions(26)
                _digitalDate = _dateOptions(26)
                _deadlineDate = _dateOptions(26)
                GetActionButton172.Content = _dateOptions(26).ToString(StringResources.GetString(1203304352))

            ElseIf _dateOptions(26).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354878) Then
                EndDate = _dateOptions(26)
                AlbumRelease_Click.Content = _dateOptions(26).ToString(StringResources.GetString(1203304352))

            End If

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same logic applied to _dateOptions(27).
    ''' </summary>
    Private Sub OnDateOption27Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DateOption27Button.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            If _dateOptions(27).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354764) Then
                _startDate = _dateOptions(27)
                _digitalDate = _dateOptions(27)
                _deadlineDate = _dateOptions(27)
                GetActionButton172.Content = _dateOptions(27).ToString(StringResources.GetString(1203304352))

            ElseIf _dateOptions(27).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354878) Then

                EndDate = _dateOptions(27)
                AlbumRelease_Click.Content = _dateOptions(27).ToString(StringResources.GetString(1203304352))

            End If

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same logic applied to _dateOptions(28).
    ''' </summary>
    Private Sub OnDateOption28Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DateOption28Button.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            If _dateOptions(28).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354764) Then
                _startDate = _dateOptions(28)
                _digitalDate = _dateOptions(28)
                _deadlineDate = _dateOptions(28)
                GetActionButton172.Content = _dateOptions(28).ToString(StringResources.GetString(1203304352))

            ElseIf _dateOptions(28).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354878) Then

                EndDate = _dateOptions(28)
                AlbumRelease_Click.Content = _dateOptions(28).ToString(StringResources.GetString(1203304352))

            End If

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same logic applied to _dateOptions(29), the highest index these handlers read, so
    ''' _dateOptions needs at least 30 entries for all seven to work.
    ''' </summary>
    Private Sub OnDateOption29Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DateOption29Button.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            If _dateOptions(29).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354764) Then
                _startDate = _dateOptions(29)
                _digitalDate = _dateOptions(29)
                _deadlineDate = _dateOptions(29)
                GetActionButton172.Content = _dateOptions(29).ToString(StringResources.GetString(1203304352))

            ElseIf _dateOptions(29).ToString(StringResources.GetString(1203342498)) = StringResources.GetString(1203354878) Then

                EndDate = _dateOptions(29)
                AlbumRelease_Click.Content = _dateOptions(29).ToString(StringResources.GetString(1203304352))

            End If

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

#End Region

#Region " Exit "

    ''' <summary>
    ''' Moves forward only when BaseAmount has a value, leaving GetAlbumButton2 as the single
    ''' visible element, the same view ShowStepThreeView produces.
    ''' </summary>
    Private Sub OnConfirmClicked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ConfirmButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            ' A comparison with Nothing tests a value type against its default, so for a numeric
            ' BaseAmount a zero counts as unset and shows the message instead.
            If BaseAmount <> Nothing Then
                ' An empty text box clears SelectedFileName before the view changes, so a file
                ' chosen earlier does not survive once its text has been emptied.
                If GetAlbumButton1.Text = String.Empty Then
                    SelectedFileName = Nothing
                End If
                ' All ten elements are written on every switch; an element added to this set must
                ' be collapsed here and in every other step handler, or two panels would show
                ' together.
                Canvas1.Visibility = Windows.Visibility.Collapsed
                Canvas22.Visibility = Windows.Visibility.Collapsed
                GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
                GetAlbumButton2.Visibility = Windows.Visibility.Visible
                SelectArtist.Visibility = Windows.Visibility.Collapsed
                Canvas12.Visibility = Windows.Visibility.Collapsed
                Canvas2.Visibility = Windows.Visibility.Collapsed
                GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
                ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
                GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed
            Else
                ' Nothing is hidden when the amount is missing, so the user stays on the current
                ' step after the message.
                MsgBox(StringResources.GetString(1203304201))
            End If

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

#End Region

#Region " Exit 2 "

    ''' <summary>
    ''' Shows Canvas22 alone with no validation, so the user can go back to it at any time; entered
    ''' values are not cleared.
    ''' </summary>
    Private Sub ShowStepOneView(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ShowStepOneViewButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Visible
            GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
            SelectArtist.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel06.Visibility = Windows.Visibility.Collapsed

            GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

#End Region

#Region " Exit 3 "

    ''' <summary>
    ''' Shows GetAlbumButton1 alone with no checks, which makes it a plain navigation step.
    ''' </summary>
    Private Sub ShowStepTwoView(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ShowStepTwoViewButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try
            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton1.Visibility = Windows.Visibility.Visible

            GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
            SelectArtist.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel06.Visibility = Windows.Visibility.Collapsed

            GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

#End Region

#Region " Gendre "

    ''' <summary>
    ''' Moves on to the SelectArtist view only when GetAlbumButton2, GetAlbumButton3 and
    ''' GetAlbumButton4 each have a selection and the SelectArtist check also passes, then
    ''' recalculates results for that view.
    ''' </summary>
    Private Sub ValidateSelectionsAndAdvance(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ValidateSelectionsAndAdvanceButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            ' VB's And does not short-circuit, so every operand is read even after one fails; here
            ' they are plain property reads, so only the outcome matters.
            If GetAlbumButton2.SelectedItem IsNot Nothing And GetAlbumButton3.SelectedItem IsNot Nothing Then
                If GetAlbumButton4.SelectedItem IsNot Nothing And SelectArtist.SelectedItem IsNot String.Empty Then
                    Canvas1.Visibility = Windows.Visibility.Collapsed
                    Canvas22.Visibility = Windows.Visibility.Collapsed
                    GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
                    GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
                    SelectArtist.Visibility = Windows.Visibility.Visible
                    Canvas12.Visibility = Windows.Visibility.Collapsed
                    Canvas2.Visibility = Windows.Visibility.Collapsed
                    GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
                    ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
                    GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed

                    ' The view has already switched when UpdateCalculatedResults runs; if it
                    ' throws, the catch logs the error and the SelectArtist panel stays visible.
                    UpdateCalculatedResults()
                Else
                    ' Both failing branches show the same resource message, so the user is not
                    ' told which of the selections is missing.
                    MsgBox(StringResources.GetString(1203304245))
                End If
            Else
                MsgBox(StringResources.GetString(1203304245))
            End If

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

#End Region

#Region " Gendre 2 "

    ''' <summary>
    ''' Checks that all four dates filled by the option handlers are set, then builds the filtered
    ''' lists and shows GetCanvasPanel02.
    ''' </summary>
    Private Sub ValidateDatesAndFinish(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ValidateDatesAndFinishButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Dim isValid As Boolean = True

        Try
            ' For Date values, Nothing is the default date (midnight on January 1 of year 1), so a
            ' slot no option handler has assigned fails this test.
            If EndDate <> Nothing And EndDate <> Nothing Then
            Else
                isValid = False
            End If

            ' Each check can only clear isValid, never set it, so all four run; for example, with
            ' only _digitalDate unset the first three leave it True and the last one turns it
            ' False.
            If _startDate <> Nothing And _startDate <> Nothing Then
            Else
                isValid = False
            End If

            If _deadlineDate <> Nothing And _deadlineDate <> Nothing Then
            Else
                isValid = False
            End If

            If _digitalDate <> Nothing And _digitalDate <> Nothing Then
            Else
                isValid = False
            End If

            If isValid Then
                ' FillFilteredLists runs before the panels change; if it throws, the catch logs it
                ' and the view stays where it was.
                FillFilteredLists()
                Canvas1.Visibility = Windows.Visibility.Collapsed
                Canvas22.Visibility = Windows.Visibility.Collapsed
                GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
                GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
                SelectArtist.Visibility = Windows.Visibility.Collapsed
                Canvas12.Visibility = Windows.Visibility.Collapsed
                Canvas2.Visibility = Windows.Visibility.Collapsed
                GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
                ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
                GetCanvasPanel02.Visibility = Windows.Visibility.Visible
            Else
                ' One message covers any combination of missing dates.
                MsgBox(StringResources.GetString(1203304695))
            End If
        Catch ex As Exception
            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)
        Finally
            isValid = False
        End Try

    End Sub

#End Region

#Region " Page "
    ''' <summary>
    ''' Shows GetAlbumButton2 alone without the BaseAmount check OnConfirmClicked makes, and leaves
    ''' SelectedFileName untouched.
    ''' </summary>
    Private Sub ShowStepThreeView(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ShowStepThreeViewButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton2.Visibility = Windows.Visibility.Visible
            SelectArtist.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel01.Visibility = Windows.Visibility.Collapsed
            ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Shows GetCanvasPanel01 alone without validation; none of the handlers shown make Canvas1,
    ''' Canvas12, Canvas2 or ReleaseLabel06 visible.
    ''' </summary>
    Private Sub ShowStepSevenView(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ShowStepSevenViewButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringResources.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringResources.GetString(1203339487), True)

        Try

            Canvas1.Visibility = Windows.Visibility.Collapsed
            Canvas22.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton1.Visibility = Windows.Visibility.Collapsed
            GetAlbumButton2.Visibility = Windows.Visibility.Collapsed
            SelectArtist.Visibility = Windows.Visibility.Collapsed
            Canvas12.Visibility = Windows.Visibility.Collapsed
            Canvas2.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel01.Visibility = Windows.Visibility.Visible
            ReleaseLabel06.Visibility = Windows.Visibility.Collapsed
            GetCanvasPanel02.Visibility = Windows.Visibility.Collapsed

        Catch ex As Exception

            ErrorLogger.WriteErrorLog(StringResources.GetString(1203341522) & ex.Message & StringResources.GetString(1203339491) & ex.ToString)

        Finally

        End Try

    End Sub

#End Region

End Class
