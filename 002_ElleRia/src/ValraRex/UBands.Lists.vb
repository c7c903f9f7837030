' Fills and filters the combo boxes of the UBands WPF control from string-table keys and from
' parallel arrays held on frmValraRex. On load the first category is selected, and ShowBands lists
' the non-empty band entries and then refills CboBandName through ShowBandCategory. Changing the
' category rearranges the style, gender and country rows and calls ShowBandStyle to refill
' CboBandStyle. Choosing a style lists rows whose cta entry matches it and whose bandAssigned flag
' is False, the search button narrows CboBandName to exact name matches, and bSet1 copies the
' selected name into CboBandStyle. Every method first sets the thread culture and UI culture from
' the same string-table entry, and the methods with Try blocks report failures through
' frmValraRex.ShowError instead of rethrowing.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls

Namespace ValraRex
Partial Public NotInheritable Class UBands
    Inherits UserControl
    ''' <summary>
    ''' Replaces the CboBandName list with a fixed set of string-table entries chosen by
    ''' categoryKey, then puts a default entry into the combo's text.
    ''' </summary>
    Private Sub ShowBandCategory(ByVal categoryKey As String)
        ' The culture is assigned to the thread and is not restored on return, so it stays in
        ' force for later work on the UI thread; culture-sensitive steps in this file, such as
        ' UCase in AddBandName, depend on it.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.Lookup(956531681), True)
        ' CurrentUICulture is set separately because .NET uses it to choose localized resources,
        ' while CurrentCulture controls formatting, casing and culture-aware comparison.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Try
            ' This Clear means a key that matches none of the cases leaves the list empty with no
            ' default text.
            CboBandName.Items.Clear()
            Select Case categoryKey
                ' In the single-entry case the only item is the key string itself, so the list
                ' shows the category key as its one name.
                Case StringTable.Lookup(956530886)
                    CboBandName.Items.Clear()
                    CboBandName.Items.Add(StringTable.Lookup(956530886))
                    CboBandName.Text = StringTable.Lookup(956530886)
                ' Four entries, and the first one added becomes the default text.
                Case StringTable.Lookup(956530876)
                    CboBandName.Items.Clear()
                    CboBandName.Items.Add(StringTable.Lookup(956530764))
                    CboBandName.Items.Add(StringTable.Lookup(956530750))
                    CboBandName.Items.Add(StringTable.Lookup(956530730))
                    CboBandName.Items.Add(StringTable.Lookup(956530715))
                    CboBandName.Text = StringTable.Lookup(956530764)
                ' Thirty entries, and the default text on the closing line of this case is the
                ' first one added.
                Case StringTable.Lookup(956530859)
                    CboBandName.Items.Clear()
                    CboBandName.Items.Add(StringTable.Lookup(956530699))
                    CboBandName.Items.Add(StringTable.Lookup(956530694))
                    CboBandName.Items.Add(StringTable.Lookup(956532720))
                    CboBandName.Items.Add(StringTable.Lookup(956532710))
                    CboBandName.Items.Add(StringTable.Lookup(956532695))
                    CboBandName.Items.Add(StringTable.Lookup(956532675))
                    CboBandName.Items.Add(StringTable.Lookup(956532671))
                    CboBandName.Items.Add(StringTable.Lookup(956532650))
                    CboBandName.Items.Add(StringTable.Lookup(956532644))
                    CboBandName.Items.Add(StringTable.Lookup(956532631))
                    CboBandName.Items.Add(StringTable.Lookup(956532610))
                    CboBandName.Items.Add(StringTable.Lookup(956532604))
                    CboBandName.Items.Add(StringTable.Lookup(956532590))
                    CboBandName.Items.Add(StringTable.Lookup(956532569))
                    CboBandName.Items.Add(StringTable.Lookup(956532555))
                    CboBandName.Items.Add(StringTable.Lookup(956532549))
                    CboBandName.Items.Add(StringTable.Lookup(956532512))
                    CboBandName.Items.Add(StringTable.Lookup(956532497))
                    CboBandName.Items.Add(StringTable.Lookup(956532483))
                    CboBandName.Items.Add(StringTable.Lookup(956532470))
                    CboBandName.Items.Add(StringTable.Lookup(956532448))
                    CboBandName.Items.Add(StringTable.Lookup(956532434))
                    CboBandName.Items.Add(StringTable.Lookup(956532428))
                    CboBandName.Items.Add(StringTable.Lookup(956532415))
                    CboBandName.Items.Add(StringTable.Lookup(956532399))
                    CboBandName.Items.Add(StringTable.Lookup(956532383))
                    CboBandName.Items.Add(StringTable.Lookup(956532363))
                    CboBandName.Items.Add(StringTable.Lookup(956532357))
                    CboBandName.Items.Add(StringTable.Lookup(956532321))
                    CboBandName.Items.Add(StringTable.Lookup(956532306))
                    CboBandName.Text = StringTable.Lookup(956530699)
                ' Twenty-nine entries; here the default text is the eighth entry added, not the
                ' first.
                Case StringTable.Lookup(956530854)
                    CboBandName.Items.Clear()
                    CboBandName.Items.Add(StringTable.Lookup(956532288))
                    CboBandName.Items.Add(StringTable.Lookup(956532284))
                    CboBandName.Items.Add(StringTable.Lookup(956532259))
                    CboBandName.Items.Add(StringTable.Lookup(956532252))
                    CboBandName.Items.Add(StringTable.Lookup(956532232))
                    CboBandName.Items.Add(StringTable.Lookup(956532228))
                    CboBandName.Items.Add(StringTable.Lookup(956532212))
                    CboBandName.Items.Add(StringTable.Lookup(956532199))
                    CboBandName.Items.Add(StringTable.Lookup(956532179))
                    CboBandName.Items.Add(StringTable.Lookup(956532174))
                    CboBandName.Items.Add(StringTable.Lookup(956532156))
                    CboBandName.Items.Add(StringTable.Lookup(956532143))
                    CboBandName.Items.Add(StringTable.Lookup(956532132))
                    CboBandName.Items.Add(StringTable.Lookup(956532118))
                    CboBandName.Items.Add(StringTable.Lookup(956532103))
                    CboBandName.Items.Add(StringTable.Lookup(956532092))
                    CboBandName.Items.Add(StringTable.Lookup(956532072))
                    CboBandName.Items.Add(StringTable.Lookup(956532057))
                    CboBandName.Items.Add(StringTable.Lookup(956532047))
                    CboBandName.Items.Add(StringTable.Lookup(956532027))
                    CboBandName.Items.Add(StringTable.Lookup(956532022))
                    CboBandName.Items.Add(StringTable.Lookup(956531995))
                    CboBandName.Items.Add(StringTable.Lookup(956531979))
                    CboBandName.Items.Add(StringTable.Lookup(956531963))
                    CboBandName.Items.Add(StringTable.Lookup(956531959))
                    CboBandName.Items.Add(StringTable.Lookup(956531936))
                    CboBandName.Items.Add(StringTable.Lookup(956531923))
                    CboBandName.Items.Add(StringTable.Lookup(956531896))
                    CboBandName.Items.Add(StringTable.Lookup(956531882))
                    CboBandName.Text = StringTable.Lookup(956532199)
            End Select
        Catch exc As Exception
            ' The error text joins a string-table prefix, the exception message, a separator and
            ' exc.ToString, which adds the stack trace; the same separator joins the name parts
            ' later in this file. Catching here keeps a list or lookup failure from reaching the
            ' caller.
            frmValraRex.ShowError(StringTable.Lookup(956530941) & exc.Message & StringTable.Lookup(956530918) & exc.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Refills CboBandStyle from one of five keyed lists with 14, 4, 2, 1 and 3 entries. The
    ''' shorter lists reuse entries of the fourteen-entry list: the two-entry list is its ninth and
    ''' tenth entries, the single entry is its twelfth, and the three-entry list is its first three.
    ''' Unlike ShowBandCategory it sets no default text.
    ''' </summary>
    Private Sub ShowBandStyle(ByVal styleKey As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Try
            ' Clearing once before the Select means an unmatched key leaves CboBandStyle empty.
            CboBandStyle.Items.Clear()
            Select Case styleKey
                Case StringTable.Lookup(956532884)
                    CboBandStyle.Items.Add(StringTable.Lookup(956531844))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531824))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531748))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531800))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531754))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531811))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531878))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531714))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531797))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531778))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531774))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531868))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531850))
                    CboBandStyle.Items.Add(StringTable.Lookup(956533747))
                ' This key is also compared against CboBandCategory.Text in
                ' Categoria_SelectionChanged, whose first branch passes it here.
                Case StringTable.Lookup(956532866)
                    CboBandStyle.Items.Add(StringTable.Lookup(956531797))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531778))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531774))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531754))
                ' Two different category branches in Categoria_SelectionChanged both pass this
                ' key, so they get the same two-entry list.
                Case StringTable.Lookup(956532855)
                    CboBandStyle.Items.Add(StringTable.Lookup(956531797))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531778))
                Case StringTable.Lookup(956532836)
                    CboBandStyle.Items.Add(StringTable.Lookup(956531868))
                Case StringTable.Lookup(956532820)
                    CboBandStyle.Items.Add(StringTable.Lookup(956531844))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531824))
                    CboBandStyle.Items.Add(StringTable.Lookup(956531748))
            End Select
        Catch exc As Exception
            ' Same error reporting as in ShowBandCategory.
            frmValraRex.ShowError(StringTable.Lookup(956530941) & exc.Message & StringTable.Lookup(956530918) & exc.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Adds each non-empty entry of frmValraRex.bn1 at indexes 0 through 500 inclusive to CboBands,
    ''' then refills CboBandName for the category text currently shown.
    ''' </summary>
    Private Sub ShowBands()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Dim i As Integer = 0
        Try
            CboBands.Items.Clear()
            ' The loop reads 501 slots; if bn1 is shorter, the out-of-range read throws, the catch
            ' reports it, CboBands keeps the items added so far, and the ShowBandCategory call
            ' below is skipped.
            For i = 0 To 500
                ' With Visual Basic string comparison a Nothing string compares equal to
                ' String.Empty, so Nothing slots are skipped as well as empty ones.
                If frmValraRex.bn1(i) <> String.Empty Then
                    CboBands.Items.Add(frmValraRex.bn1(i))
                End If
            Next
            ' Passing the category combo's Text keeps CboBandName in step with the category on
            ' screen.
            ShowBandCategory(CboBandCategory.Text)
        Catch exc As Exception
            frmValraRex.ShowError(StringTable.Lookup(956530941) & exc.Message & StringTable.Lookup(956530918) & exc.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds CboBandCountry from frmValraRex.cn at indexes 1 through 13, so index 0 is never
    ''' read. There is no Try block, so an out-of-range read propagates to the caller.
    ''' </summary>
    Private Sub ShowBandCountry()
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.Lookup(956531681), True)
        CboBandCountry.Items.Clear()
        Dim i As Integer = 0
        For i = 1 To 13
            If frmValraRex.cn(i) <> String.Empty Then
                CboBandCountry.Items.Add(frmValraRex.cn(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs when the control is loaded and gives the category and band lists their starting
    ''' contents.
    ''' </summary>
    Private Sub UBands_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Try
            ' If item 0 was not already selected, setting SelectedItem raises SelectionChanged, so
            ' Categoria_SelectionChanged runs before ShowBands. An empty Items collection makes
            ' Items(0) throw, and the catch then reports the error and ShowBands does not run.
            CboBandCategory.SelectedItem = CboBandCategory.Items(0)
            ShowBands()
        Catch exc As Exception
            frmValraRex.ShowError(StringTable.Lookup(956530941) & exc.Message & StringTable.Lookup(956530918) & exc.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Each of the five recognised category texts sets captions and visibility for the style,
    ''' gender and country rows, clears their texts, and then refills CboBandStyle through
    ''' ShowBandStyle. Text that matches no branch changes neither the layout nor the style list.
    ''' </summary>
    Private Sub Categoria_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles CboBandCategory.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Try
            If CboBandCategory.Text = StringTable.Lookup(956532866) Then
                LblBandStyle.Content = StringTable.Lookup(956532805)
                ' Visibility.Hidden, used in the later branches, keeps the control's layout space,
                ' unlike Collapsed, so the rows below do not shift when a row is hidden.
                LblBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Text = String.Empty
                CboBandCategory.Visibility = Windows.Visibility.Visible
                LblStyle.Content = StringTable.Lookup(956532791)
                LblStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Text = String.Empty
                CboBandCountry.Visibility = Windows.Visibility.Visible
                LblGender.Content = StringTable.Lookup(956532774)
                LblGender.Visibility = Windows.Visibility.Visible
                CboBandCategory.Visibility = Windows.Visibility.Visible
                CboBandCategory.Text = String.Empty
                CboGender.Visibility = Windows.Visibility.Visible
                LblBandCountry.Content = StringTable.Lookup(956532759)
                LblBandCountry.Visibility = Windows.Visibility.Visible
                CboBandCountry.Visibility = Windows.Visibility.Visible
                CboBandCountry.Text = String.Empty
                ' The first branch is the only one that shows the country panel and its label and
                ' combo.
                PnlBandCountry.Visibility = Windows.Visibility.Visible
                ShowBandStyle(StringTable.Lookup(956532866))
            ElseIf CboBandCategory.Text = StringTable.Lookup(956532736) Then
                LblBandStyle.Content = StringTable.Lookup(956532805)
                LblBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Text = String.Empty
                CboBandCategory.Visibility = Windows.Visibility.Visible
                LblStyle.Content = StringTable.Lookup(956532791)
                LblStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Text = String.Empty
                CboBandCountry.Visibility = Windows.Visibility.Visible
                LblGender.Content = StringTable.Lookup(956532774)
                LblGender.Visibility = Windows.Visibility.Visible
                CboBandCategory.Visibility = Windows.Visibility.Visible
                CboBandCategory.Text = String.Empty
                CboGender.Visibility = Windows.Visibility.Visible
                LblBandCountry.Content = String.Empty
                LblBandCountry.Visibility = Windows.Visibility.Hidden
                CboBandCountry.Visibility = Windows.Visibility.Hidden
                CboBandCountry.Text = String.Empty
                PnlBandCountry.Visibility = Windows.Visibility.Hidden
                ShowBandStyle(StringTable.Lookup(956532855))
            ElseIf CboBandCategory.Text = StringTable.Lookup(956534765) Then
                LblBandStyle.Content = StringTable.Lookup(956532805)
                LblBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Text = String.Empty
                CboBandCategory.Visibility = Windows.Visibility.Visible
                LblStyle.Content = StringTable.Lookup(956532791)
                LblStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Text = String.Empty
                CboBandCountry.Visibility = Windows.Visibility.Visible
                LblGender.Content = StringTable.Lookup(956532759)
                LblGender.Visibility = Windows.Visibility.Visible
                CboBandCategory.Visibility = Windows.Visibility.Visible
                CboBandCategory.Text = String.Empty
                CboGender.Visibility = Windows.Visibility.Visible
                LblBandCountry.Content = String.Empty
                LblBandCountry.Visibility = Windows.Visibility.Hidden
                CboBandCountry.Visibility = Windows.Visibility.Hidden
                CboBandCountry.Text = String.Empty
                PnlBandCountry.Visibility = Windows.Visibility.Hidden
                ShowBandStyle(StringTable.Lookup(956532855))
            ElseIf CboBandCategory.Text = StringTable.Lookup(956532836) Then
                LblBandStyle.Content = StringTable.Lookup(956534730)
                LblBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Text = String.Empty
                CboBandCategory.Visibility = Windows.Visibility.Visible
                LblStyle.Content = StringTable.Lookup(956534730)
                LblStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Text = String.Empty
                CboBandCountry.Visibility = Windows.Visibility.Visible
                LblGender.Content = String.Empty
                LblGender.Visibility = Windows.Visibility.Hidden
                CboBandCategory.Visibility = Windows.Visibility.Visible
                CboBandCategory.Text = String.Empty
                CboGender.Visibility = Windows.Visibility.Hidden
                LblBandCountry.Content = String.Empty
                LblBandCountry.Visibility = Windows.Visibility.Hidden
                CboBandCountry.Visibility = Windows.Visibility.Hidden
                CboBandCountry.Text = String.Empty
                PnlBandCountry.Visibility = Windows.Visibility.Hidden
                ShowBandStyle(StringTable.Lookup(956532836))
            ElseIf CboBandCategory.Text = StringTable.Lookup(956532820) Then
                LblBandStyle.Content = StringTable.Lookup(956534724)
                LblBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Visibility = Windows.Visibility.Visible
                CboBandStyle.Text = String.Empty
                CboBandCategory.Visibility = Windows.Visibility.Visible
                LblStyle.Content = StringTable.Lookup(956532805)
                LblStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Visibility = Windows.Visibility.Visible
                CboStyle.Text = String.Empty
                CboBandCountry.Visibility = Windows.Visibility.Visible
                LblGender.Content = String.Empty
                LblGender.Visibility = Windows.Visibility.Hidden
                CboBandCategory.Visibility = Windows.Visibility.Visible
                CboBandCategory.Text = String.Empty
                CboGender.Visibility = Windows.Visibility.Hidden
                LblBandCountry.Content = String.Empty
                LblBandCountry.Visibility = Windows.Visibility.Hidden
                CboBandCountry.Visibility = Windows.Visibility.Hidden
                CboBandCountry.Text = String.Empty
                PnlBandCountry.Visibility = Windows.Visibility.Hidden
                ShowBandStyle(StringTable.Lookup(956532820))
            End If
        Catch exc As Exception
            ' Same error reporting as in ShowBandCategory.
            frmValraRex.ShowError(StringTable.Lookup(956530941) & exc.Message & StringTable.Lookup(956530918) & exc.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' When the style selection changes, rebuilds CboBandName from frmValraRex rows that belong to
    ''' the chosen style.
    ''' </summary>
    Private Sub ShowStyleName_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles CboStyle.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Dim i As Integer = 0
        Dim c As String = String.Empty
        Try
            CboBandName.Items.Clear()
            ' SelectedIndex is -1 when nothing is selected. Any index outside 0 to 5 matches no
            ' case, so c stays String.Empty.
            Select Case CboStyle.SelectedIndex
                Case 0
                    c = StringTable.Lookup(956530835)
                Case 1
                    c = StringTable.Lookup(956530830)
                Case 2
                    c = StringTable.Lookup(956530808)
                Case 3
                    c = StringTable.Lookup(956530795)
                Case 4
                    c = StringTable.Lookup(956530786)
                Case 5
                    c = StringTable.Lookup(956530780)
            End Select
            ' Scans 3001 slots, indexes 0 through 3000; a shorter array throws and the catch
            ' reports it.
            For i = 0 To 3000
                ' And evaluates both of its operands, and then AndAlso reads bandAssigned only
                ' when the first two tests pass. For example, with SelectedIndex 2 only rows whose
                ' cta equals the third key and whose bandAssigned flag is False are listed.
                If frmValraRex.fn(i) <> String.Empty And frmValraRex.cta(i) = c AndAlso Not frmValraRex.bandAssigned(i) Then
                    ' Each entry is displayed as fn plus the separator plus gn. AddBandName and
                    ' Button_Click rebuild this same string to find rows, so the format has to
                    ' stay identical in all three places.
                    CboBandName.Items.Add(frmValraRex.fn(i) + StringTable.Lookup(956530918) + frmValraRex.gn(i))
                End If
            Next
        Catch exc As Exception
            frmValraRex.ShowError(StringTable.Lookup(956530941) & exc.Message & StringTable.Lookup(956530918) & exc.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Handles the bSearch click by narrowing CboBandName to rows whose full display name equals
    ''' the text typed in the combo.
    ''' </summary>
    Private Sub AddBandName(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles bSearch.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Dim i As Integer = 0
        Try
            CboBandName.Items.Clear()
            For i = 0 To 3000
                ' UCase on both sides makes the match ignore letter case under the culture set
                ' above, but the separator is not upper-cased and must match exactly as written.
                ' If CboStyle has no selection, SelectedItem is Nothing and the ToString call
                ' throws, which the catch reports. Every matching row is added, so duplicate rows
                ' give duplicate entries.
                If UCase(frmValraRex.fn(i)) & StringTable.Lookup(956530918) & UCase(frmValraRex.gn(i)) = UCase(CboBandName.Text) And frmValraRex.cta(i) = CboStyle.SelectedItem.ToString Then
                    CboBandName.Items.Add(frmValraRex.fn(i) + StringTable.Lookup(956530918) + frmValraRex.gn(i))
                End If
            Next
        Catch exc As Exception
            ' Same error reporting as in ShowBandCategory.
            frmValraRex.ShowError(StringTable.Lookup(956530941) & exc.Message & StringTable.Lookup(956530918) & exc.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Handles the bSet1 click by copying the selected name into CboBandStyle and removing it from
    ''' CboBandName, provided the row's cta value agrees with the current style caption.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles bSet1.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.Lookup(956531681), True)
        Dim i As Integer = 0
        Try
            For i = 0 To 3000
                ' CStr turns the selected item back into the display string built as fn plus
                ' separator plus gn, which is then compared with each row.
                If CStr(CboBandName.SelectedItem) = frmValraRex.fn(i) + StringTable.Lookup(956530918) + frmValraRex.gn(i) Then
                    ' LblBandStyle.Content comes from Categoria_SelectionChanged, so a row passes
                    ' only when its cta value followed by a fixed string-table suffix equals the
                    ' caption the current category set.
                    If frmValraRex.cta(i) + StringTable.Lookup(956534706) = CStr(LblBandStyle.Content) Then
                        CboBandStyle.Text = frmValraRex.fn(i) + StringTable.Lookup(956530918) + frmValraRex.gn(i)
                        ' The entry is removed through SelectedIndex so the same name cannot be
                        ' set twice, and Exit Sub stops the scan at the first row that passes.
                        CboBandName.Items.Remove(CboBandName.Items(CboBandName.SelectedIndex))
                        Exit Sub
                    Else
                        ' After this message the loop continues, so each later row with the same
                        ' display string is tested again and may succeed or show the message
                        ' again.
                        MsgBox(StringTable.Lookup(956534698), MsgBoxStyle.OkOnly, Nothing)
                    End If
                End If
            Next
        Catch exc As Exception
            ' Same error reporting as in ShowBandCategory.
            frmValraRex.ShowError(StringTable.Lookup(956530941) & exc.Message & StringTable.Lookup(956530918) & exc.ToString)
        Finally

        End Try
    End Sub
End Class

End Namespace
