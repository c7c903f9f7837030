' Fills the new-game popup's combo boxes with StringDecoder ids and keeps its check boxes and
' selections consistent, writing the chosen settings into GameState. PopulateAllLists loads every
' fixed list, including the four language keys that PopulateItemsByKey later compares to rebuild
' the dependent DifficultyComboBox list. It must run before the selection handlers, which read
' list contents such as DestinationComboBox.Items(0). Click and Checked handlers keep groups of
' check boxes mutually exclusive, and SelectionChanged handlers set GameState timing values and
' show or hide hint labels. Each method first sets the thread's culture and UI culture to the same
' decoded name, and failures inside the Try blocks are logged through ScoreHelpers.WriteErrorLog
' rather than rethrown.
Imports Microsoft.Win32
Imports Ionic.Zip
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Threading

Partial Public Class frmNewgame_popup
    Inherits System.Windows.Window

    ''' <summary>
    ''' Read only in UpdateSelectionVisibility: while it is not True, choosing the first pathway
    ''' also forces the first destination.
    ''' </summary>
    Private _hasSelectedAvatar As Boolean

    ''' <summary>
    ''' Rebuilds DifficultyComboBox for key e, which is compared with the four ids that
    ''' PopulateAllLists puts into LanguageComboBox, in the same order. Each branch adds its own
    ''' list and sets Text to a default. The first key gives 8 items and defaults to the last, the
    ''' second gives 4 and defaults to the first, the third gives 30 and defaults to the first, and
    ''' the fourth gives 29 and defaults to the ninth.
    ''' </summary>
    Private Sub PopulateItemsByKey(ByVal e As String)
        ' The True argument keeps user overrides of the named culture. The change stays on the
        ' calling thread after this method returns, which is why every handler below repeats it.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' Clearing before the key test means a key that matches no branch, Nothing included,
            ' leaves the list empty rather than holding the previous language's entries.
            DifficultyComboBox.Items.Clear()

            If e = StringDecoder.GetString(1203340776) Then
                DifficultyComboBox.Items.Clear()
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203311161))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203311567))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203311582))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203311587))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203311606))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203311492))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203311497))

                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203341545))

                ' The default is the same id as the final item added just above, so this language
                ' starts at the end of its list.
                DifficultyComboBox.Text = StringDecoder.GetString(1203341545)

            ElseIf e = StringDecoder.GetString(1203340676) Then
                DifficultyComboBox.Items.Clear()
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348678))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348692))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348696))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348719))

                ' With only four entries for this key, the default is the first one added.
                DifficultyComboBox.Text = StringDecoder.GetString(1203348678)


            ElseIf e = StringDecoder.GetString(1203340685) Then
                DifficultyComboBox.Items.Clear()
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348735))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348620))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348626))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348652))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348659))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348551))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348555))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348568))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348590))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348595))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348480))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348502))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348516))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348521))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348543))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348941))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348962))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348977))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348871))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348892))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348898))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348912))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348806))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348811))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348827))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348843))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348863))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348749))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348769))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348784))

                ' Defaults to the first of this key's 30 entries.
                DifficultyComboBox.Text = StringDecoder.GetString(1203348735)


            ElseIf e = StringDecoder.GetString(1203340690) Then
                DifficultyComboBox.Items.Clear()

                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349186))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349206))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349223))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349238))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349242))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349134))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349150))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349155))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349175))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349060))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349078))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349083))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349102))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349116))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203348995))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349014))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349018))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349033))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349051))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349455))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349468))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349487))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349503))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349391))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349395))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349410))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349431))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349322))
                DifficultyComboBox.Items.Add(StringDecoder.GetString(1203349336))

                ' Unlike the other branches, the default here is the ninth of 29 entries rather
                ' than the first or last.
                DifficultyComboBox.Text = StringDecoder.GetString(1203349155)


            End If
        Catch ex As Exception
            ' The log text is the decoded prefix, then ex.Message, then a decoded separator, then
            ' the full ex.ToString. A failure partway through leaves the list holding whatever was
            ' added before the exception.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Clears and refills six combo boxes with fixed ids and selects nothing. On repeated calls,
    ''' clearing a box that has a selection raises that box's SelectionChanged handler with a null
    ''' selection.
    ''' </summary>
    Private Sub PopulateAllLists()
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try


            ' Each of these 71 ids is also added by one of the four PopulateItemsByKey branches,
            ' which add 71 ids in total, here in a different order.
            SchoolCombo.Items.Clear()
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348521))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203311161))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349206))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203311567))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348543))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348568))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348941))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348962))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349186))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349223))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203311582))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349238))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203311587))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348977))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348871))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348480))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348678))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348892))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348898))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348735))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348555))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348620))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348912))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349242))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349134))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348502))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349150))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348551))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203311606))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349155))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349175))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349078))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349083))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348806))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349102))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348811))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348827))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349116))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348843))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349014))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348626))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203311492))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348863))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348719))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348595))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348995))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349018))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349033))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348516))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348652))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349051))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348659))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349468))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348696))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348749))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349487))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348769))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349060))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349503))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348590))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348784))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349391))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349455))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349395))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203311497))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349410))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349431))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203341545))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349322))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203348692))
            SchoolCombo.Items.Add(StringDecoder.GetString(1203349336))

            ' These four keys are exactly the values PopulateItemsByKey tests, so the selected
            ' item here can be passed there unchanged.
            LanguageComboBox.Items.Clear()
            LanguageComboBox.Items.Add(StringDecoder.GetString(1203340776))
            LanguageComboBox.Items.Add(StringDecoder.GetString(1203340676))
            LanguageComboBox.Items.Add(StringDecoder.GetString(1203340685))
            LanguageComboBox.Items.Add(StringDecoder.GetString(1203340690))

            TopicComboBox.Items.Clear()
            ' Eighteen entries; no handler in this file reacts to TopicComboBox.
            TopicComboBox.Items.Add(StringDecoder.GetString(1203340774))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344493))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344394))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344412))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344390))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344436))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344846))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344849))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344868))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344879))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344883))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203341555))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344441))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344778))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344503))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344418))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344799))
            TopicComboBox.Items.Add(StringDecoder.GetString(1203344775))


            SpeedComboBox.Items.Clear()
            ' OnDifficultyChanged matches all three ids: picking them in this order sets toptime
            ' to 500, 800 and 1200 respectively.
            SpeedComboBox.Items.Add(StringDecoder.GetString(1203347173))
            SpeedComboBox.Items.Add(StringDecoder.GetString(1203307354))
            SpeedComboBox.Items.Add(StringDecoder.GetString(1203347196))


            PathwayComboBox.Items.Clear()
            ' The first pathway id is the one UpdateSelectionVisibility compares against to force
            ' a destination.
            PathwayComboBox.Items.Add(StringDecoder.GetString(1203311523))
            PathwayComboBox.Items.Add(StringDecoder.GetString(1203311537))


            DestinationComboBox.Items.Clear()
            ' The first entry added here is the one UpdateSelectionVisibility selects through
            ' Items(0).
            DestinationComboBox.Items.Add(StringDecoder.GetString(1203308452))
            DestinationComboBox.Items.Add(StringDecoder.GetString(1203311424))
            DestinationComboBox.Items.Add(StringDecoder.GetString(1203311442))

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub



    ''' <summary>
    ''' Checks FirstModeCheckBox and unchecks the other two, replacing a choice made earlier.
    ''' </summary>
    Private Sub SelectDefaultOption(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstModeCheckBox.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' WPF has already toggled the box when Click is raised, so forcing True keeps it checked
        ' even if the user clicked it while it was checked.
        FirstModeCheckBox.IsChecked = True
        CustomCheckBox.IsChecked = False
        AgreeCheck.IsChecked = False
    End Sub
    ''' <summary>
    ''' Same exclusive pattern as SelectDefaultOption, centred on CustomCheckBox.
    ''' </summary>
    Private Sub SelectSecondOption(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomCheckBox.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        FirstModeCheckBox.IsChecked = False
        CustomCheckBox.IsChecked = True
        ' Setting AgreeCheck to False raises its Unchecked event, so ClearTextWhenUnchecked also
        ' empties RegionBox once the window is loaded.
        AgreeCheck.IsChecked = False
    End Sub
    ''' <summary>
    ''' Clicking AgreeCheck while it is checked first toggles it off, which runs
    ''' ClearTextWhenUnchecked and empties RegionBox. Only then does this handler check it again, so
    ''' the text is gone even though the box ends up checked.
    ''' </summary>
    Private Sub SelectThirdOption(ByVal sender As Object, ByVal e As System.EventArgs) Handles AgreeCheck.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        FirstModeCheckBox.IsChecked = False
        CustomCheckBox.IsChecked = False
        AgreeCheck.IsChecked = True


    End Sub
    ''' <summary>
    ''' Runs on Checked rather than Click, so it also fires when code sets IsChecked to True.
    ''' Unchecking the other two raises their Unchecked events, not Checked, so these three handlers
    ''' never trigger one another.
    ''' </summary>
    Private Sub ExclusiveCheckA(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoLoginCheckBox.Checked
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        If Me.AutoLoginCheckBox.IsChecked = True Then
            NewsletterCheck.IsChecked = False
            EnableCheck.IsChecked = False
            ' No Unchecked handler exists for these three boxes, so gamelanguagemode keeps the
            ' last value written even after the user unchecks every box.
            GameState.gamelanguagemode = StringDecoder.GetString(1203311471)
        End If
    End Sub
    ''' <summary>
    ''' On a user click, this Checked handler runs before ToggleExclusivePair, because WPF raises
    ''' Checked while toggling and raises Click afterwards.
    ''' </summary>
    Private Sub ExclusiveCheckB(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableCheck.Checked
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        If Me.EnableCheck.IsChecked = True Then
            NewsletterCheck.IsChecked = False
            AutoLoginCheckBox.IsChecked = False
            GameState.gamelanguagemode = StringDecoder.GetString(1203311479)
        End If


    End Sub
    Private Sub ExclusiveCheckC(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewsletterCheck.Checked
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        If Me.NewsletterCheck.IsChecked = True Then
            EnableCheck.IsChecked = False
            AutoLoginCheckBox.IsChecked = False
            ' Each of the three boxes writes its own decoded id into gamelanguagemode; this is the
            ' one for NewsletterCheck.
            GameState.gamelanguagemode = StringDecoder.GetString(1203311480)
        End If
    End Sub
    ''' <summary>
    ''' Empties RegionBox whenever AgreeCheck becomes unchecked, whether by the user or by the other
    ''' two option handlers.
    ''' </summary>
    Private Sub ClearTextWhenUnchecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles AgreeCheck.Unchecked
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Unchecked can be raised while the window is still being built, so changes made before
        ' load leave RegionBox untouched.
        If Me.IsLoaded Then
            ' Not applies to the whole comparison, so both False and a null IsChecked count as
            ' unchecked.
            If Not Me.AgreeCheck.IsChecked = True Then
                RegionBox.Text = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the selected speed entry to the pair GameState.toptime and GameState.tmr_decrease. For
    ''' example, the first entry PopulateAllLists adds gives 500 and 50, and the third gives 1200
    ''' and 100.
    ''' </summary>
    Private Sub OnDifficultyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpeedComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' CStr of a cleared selection yields Nothing. That matches no branch, so the previous
            ' timing values stay in GameState.
            Dim tmp As String = CStr(SpeedComboBox.SelectedItem)
            ' This id is not one of the three that PopulateAllLists adds, so the 3000/500 pair
            ' applies only if such an item is placed in the box by other code.
            If tmp = StringDecoder.GetString(1203347088) Then
                GameState.toptime = 3000
                GameState.tmr_decrease = 500
            ElseIf tmp = StringDecoder.GetString(1203347196) Then
                GameState.toptime = 1200
                GameState.tmr_decrease = 100
            ElseIf tmp = StringDecoder.GetString(1203307354) Then
                GameState.toptime = 800
                GameState.tmr_decrease = 75
            ElseIf tmp = StringDecoder.GetString(1203347173) Then
                GameState.toptime = 500
                GameState.tmr_decrease = 50


            End If

            ' VB's string = treats Nothing as equal to String.Empty, so AgeLabel also appears when
            ' the selection has been cleared.
            If CStr(SpeedComboBox.SelectedItem) = String.Empty Then
                AgeLabel.Visibility = System.Windows.Visibility.Visible
            Else
                AgeLabel.Visibility = System.Windows.Visibility.Hidden
            End If



        Catch chay As Exception
            ' Logged in the same format as the other handlers; a failed mapping leaves the
            ' previous timing values in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & chay.Message & StringDecoder.GetString(1203339491) & chay.ToString)

        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Keeps exactly one of EnableCheck and SpeedCheckBox checked. It reads EnableCheck after the
    ''' click has toggled it, so assigning EnableCheck its own value changes nothing, and
    ''' SpeedCheckBox always receives the opposite value.
    ''' </summary>
    Private Sub ToggleExclusivePair(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableCheck.Click
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        If Me.EnableCheck.IsChecked = True Then
            EnableCheck.IsChecked = True
            SpeedCheckBox.IsChecked = False
        ElseIf Me.EnableCheck.IsChecked = False Then
            EnableCheck.IsChecked = False
            ' Unchecking EnableCheck this way leaves gamelanguagemode at the value that
            ' ExclusiveCheckB wrote earlier.
            SpeedCheckBox.IsChecked = True
        End If
    End Sub

    ''' <summary>
    ''' Forces the first destination when the first pathway is chosen, and shows GoalLabel while no
    ''' pathway is selected.
    ''' </summary>
    Private Sub UpdateSelectionVisibility(ByVal sender As Object, ByVal e As System.EventArgs) Handles PathwayComboBox.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            If Not _hasSelectedAvatar = True Then
                ' When the selection has been cleared, SelectedValue is Nothing and ToString
                ' throws. The Catch logs that exception, and the GoalLabel update below is
                ' skipped.
                If PathwayComboBox.SelectedValue.ToString = StringDecoder.GetString(1203311523) Then

                    ' Items(0) throws if DestinationComboBox is still empty, so PopulateAllLists
                    ' must have run before any pathway is chosen.
                    DestinationComboBox.SelectedItem = DestinationComboBox.Items(0)

                End If

            End If


            ' Uses the same Nothing-equals-empty comparison as the AgeLabel check in
            ' OnDifficultyChanged.
            If CStr(PathwayComboBox.SelectedItem) = String.Empty Then
                GoalLabel.Visibility = System.Windows.Visibility.Visible
            Else
                GoalLabel.Visibility = System.Windows.Visibility.Hidden
            End If


        Catch ex As Exception
            ' Errors from the pathway test or the Items(0) lookup end up here, leaving both the
            ' destination selection and GoalLabel unchanged.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try


    End Sub
End Class
