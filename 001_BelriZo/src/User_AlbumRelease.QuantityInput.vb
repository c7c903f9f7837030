#Region "Imports"

Imports Microsoft.Win32
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls

#End Region

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl


#Region "Events"

    '''<summary>
    ''' This event happens when the user is inserting digits to the first quantity.
    ''' </summary>
    Private Sub FilterFirstQuantityInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles AlbumTextBox2.PreviewTextInput
        ' Every handler sets this thread's culture first, because the implicit String/Long
        ' conversions below parse and format numbers with the current culture. The True argument
        ' lets the user's own regional-settings overrides apply to that culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The filter only runs once the box already holds text, so a character typed into an empty
        ' box is passed through unchecked.
        If AlbumTextBox2.Text <> String.Empty Then
            ' Only the first character of the composed text is tested; any further characters in
            ' the same composition are not checked.
            Dim CheckType = e.Text.ToCharArray().First()
            ' Setting Handled to True cancels the input. Char.IsNumber also accepts Unicode
            ' numeric characters outside 0-9, so the box can receive more than ASCII digits.
            e.Handled = Not (Char.IsNumber(CheckType) OrElse Char.IsControl(CheckType))
        End If
    End Sub

    '''<summary>
    ''' This event happens when the user key released in the second quantity (Is not a NumberFormat event).
    ''' </summary>
    Private Sub SyncSecondQuantityFromText(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles AlbumTextBox3.KeyDown
        ' This runs on key release, after the key has already changed the text, and copies the box
        ' into the field and the slider.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' An emptied box is refilled with a fixed default text while the field and slider drop to
        ' 0, so the box never stays blank.
        If AlbumTextBox3.Text = String.Empty Then
            AlbumTextBox3.Text = StringDecoder.GetString(1203363732)
            SecondQuantity = 0
            AlbumSlider2.Value = 0
        Else
            ' The box text is converted implicitly to Long using the culture set above.
            Try
                SecondQuantity = AlbumTextBox3.Text
                ' A Slider coerces Value into its Minimum..Maximum range, so the slider can show a
                ' different number than the box and the field.
                AlbumSlider2.Value = SecondQuantity
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    '''<summary>
    ''' This event happens when the user is inserting digits to the second quantity.
    ''' </summary>
    Private Sub FilterSecondQuantityInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles AlbumTextBox3.PreviewTextInput
        ' This applies the same filtering rule as the first quantity, checked against
        ' AlbumTextBox3.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If AlbumTextBox3.Text <> String.Empty Then
            Dim CheckType = e.Text.ToCharArray().First()
            e.Handled = Not (Char.IsNumber(CheckType) OrElse Char.IsControl(CheckType))
        End If
    End Sub

    '''<summary>
    ''' This event happens when the user key released in the third quantity (Is not a NumberFormat event).
    ''' </summary>
    Private Sub SyncThirdQuantityFromText(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles AlbumTextBox4.KeyDown
        ' This is the same sync as the second quantity, for AlbumTextBox4 and AlbumSlider3.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If AlbumTextBox4.Text = String.Empty Then
            AlbumTextBox4.Text = StringDecoder.GetString(1203363732)
            ThirdQuantity = 0
            AlbumSlider3.Value = 0
        Else
            Try
                ThirdQuantity = AlbumTextBox4.Text
                AlbumSlider3.Value = ThirdQuantity
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    '''<summary>
    ''' This event happens when the user is inserting digits to the third quantity.
    ''' </summary>
    Private Sub FilterThirdQuantityInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles AlbumTextBox4.PreviewTextInput
        ' This applies the same filtering rule, checked against AlbumTextBox4.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If AlbumTextBox4.Text <> String.Empty Then
            Dim CheckType = e.Text.ToCharArray().First()
            e.Handled = Not (Char.IsNumber(CheckType) OrElse Char.IsControl(CheckType))
        End If
    End Sub

    '''<summary>
    ''' This event happens when the user key released in the fourth quantity (Is not a NumberFormat event).
    ''' </summary>
    Private Sub SyncFourthQuantityFromText(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles AlbumTextBox5.KeyDown
        ' This is the same sync as the second quantity, for AlbumTextBox5 and AlbumSlider4.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If AlbumTextBox5.Text = String.Empty Then
            AlbumTextBox5.Text = StringDecoder.GetString(1203363732)
            FourthQuantity = 0
            AlbumSlider4.Value = 0
        Else
            Try
                FourthQuantity = AlbumTextBox5.Text
                AlbumSlider4.Value = FourthQuantity
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If
    End Sub

    '''<summary>
    ''' This event happens when the user is inserting digits to the fourth quantity.
    ''' </summary>
    Private Sub FilterFourthQuantityInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles AlbumTextBox5.PreviewTextInput
        ' This applies the same filtering rule, checked against AlbumTextBox5.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        If AlbumTextBox5.Text <> String.Empty Then
            Dim CheckType = e.Text.ToCharArray().First()
            e.Handled = Not (Char.IsNumber(CheckType) OrElse Char.IsControl(CheckType))
        End If
    End Sub

    '''<summary>
    ''' This event increases the first quantity by some number.
    ''' </summary>
    Private Sub IncreaseFirstQuantity(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles IncreaseFirstQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' The step grows with the value: +5000 up to 10000, +10000 up to 50000, +15000 up to
            ' 100000, +20000 up to 200000, +50000 up to 400000, +65000 up to 700000, +80000 up to
            ' 1000000, +100000 above. The tier is picked from the value before the step, so 10000
            ' becomes 15000. A negative value matches no tier and stays unchanged.
            If FirstQuantity >= 0 And FirstQuantity <= 10000 Then
                FirstQuantity = FirstQuantity + 5000
            ElseIf FirstQuantity >= 10001 And FirstQuantity <= 50000 Then
                FirstQuantity = FirstQuantity + 10000
            ElseIf FirstQuantity >= 50001 And FirstQuantity <= 100000 Then
                FirstQuantity = FirstQuantity + 15000
            ElseIf FirstQuantity >= 100001 And FirstQuantity <= 200000 Then
                FirstQuantity = FirstQuantity + 20000
            ElseIf FirstQuantity >= 200001 And FirstQuantity <= 400000 Then
                FirstQuantity = FirstQuantity + 50000
            ElseIf FirstQuantity >= 400001 And FirstQuantity <= 700000 Then
                FirstQuantity = FirstQuantity + 65000
            ElseIf FirstQuantity >= 700001 And FirstQuantity <= 1000000 Then
                FirstQuantity = FirstQuantity + 80000
            ElseIf FirstQuantity >= 1000001 Then
                ' Only the top tier is capped, and the result never passes 10000000: 9950000
                ' becomes 10000000. Lower tiers cannot reach the cap, since their largest result
                ' is 1080000.
                If FirstQuantity + 100000 >= 10000000 Then
                    FirstQuantity = 10000000
                Else
                    FirstQuantity = FirstQuantity + 100000
                End If
            End If
            ' The field is the source both the box and the slider are refreshed from; assigning a
            ' Long to Text formats it with the thread culture.
            AlbumTextBox2.Text = FirstQuantity
            AlbumSlider1.Value = FirstQuantity
        Catch ex As Exception
            ' Failures are logged with the message and the full exception text and are not
            ' rethrown, so the click never surfaces an error.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306002) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    '''<summary>
    ''' This event decreases the first quantity by some number.
    ''' </summary>
    Private Sub DecreaseFirstQuantity(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles DecreaseFirstQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' This uses the same tiers as the increase, but the steps do not mirror each other
            ' across a tier border: 10000 goes up to 15000, and 15000 comes back down to 5000.
            If FirstQuantity >= 0 And FirstQuantity <= 10000 Then
                ' The lowest tier floors at 1, not 0: 4000 and 5000 both become 1, while 9000
                ' becomes 4000.
                If FirstQuantity - 5000 <= 0 Then
                    FirstQuantity = 1
                Else
                    FirstQuantity = FirstQuantity - 5000
                    If FirstQuantity = 0 Then FirstQuantity = 1
                End If
            ElseIf FirstQuantity >= 10001 And FirstQuantity <= 50000 Then
                FirstQuantity = FirstQuantity - 10000
            ElseIf FirstQuantity >= 50001 And FirstQuantity <= 100000 Then
                FirstQuantity = FirstQuantity - 15000
            ElseIf FirstQuantity >= 100001 And FirstQuantity <= 200000 Then
                FirstQuantity = FirstQuantity - 20000
            ElseIf FirstQuantity >= 200001 And FirstQuantity <= 400000 Then
                FirstQuantity = FirstQuantity - 50000
            ElseIf FirstQuantity >= 400001 And FirstQuantity <= 700000 Then
                FirstQuantity = FirstQuantity - 65000
            ElseIf FirstQuantity >= 700001 And FirstQuantity <= 1000000 Then
                FirstQuantity = FirstQuantity - 80000
            ElseIf FirstQuantity >= 1000000 Then
                FirstQuantity = FirstQuantity - 100000
            End If
            AlbumTextBox2.Text = FirstQuantity
            AlbumSlider1.Value = FirstQuantity
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306436) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    '''<summary>
    ''' This event increases the second quantity by some number.
    ''' </summary>
    Private Sub IncreaseSecondQuantity(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles IncreaseSecondQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' This uses the same tiers, tier choice and 10000000 cap as the first quantity.
            If SecondQuantity >= 0 And SecondQuantity <= 10000 Then
                SecondQuantity = SecondQuantity + 5000
            ElseIf SecondQuantity >= 10001 And SecondQuantity <= 50000 Then
                SecondQuantity = SecondQuantity + 10000
            ElseIf SecondQuantity >= 50001 And SecondQuantity <= 100000 Then
                SecondQuantity = SecondQuantity + 15000
            ElseIf SecondQuantity >= 100001 And SecondQuantity <= 200000 Then
                SecondQuantity = SecondQuantity + 20000
            ElseIf SecondQuantity >= 200001 And SecondQuantity <= 400000 Then
                SecondQuantity = SecondQuantity + 50000
            ElseIf SecondQuantity >= 400001 And SecondQuantity <= 700000 Then
                SecondQuantity = SecondQuantity + 65000
            ElseIf SecondQuantity >= 700001 And SecondQuantity <= 1000000 Then
                SecondQuantity = SecondQuantity + 80000
            ElseIf SecondQuantity >= 1000001 Then
                If SecondQuantity + 100000 >= 10000000 Then
                    SecondQuantity = 10000000
                Else
                    SecondQuantity = SecondQuantity + 100000
                End If
            End If
            AlbumTextBox3.Text = SecondQuantity
            AlbumSlider2.Value = SecondQuantity
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306486) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    '''<summary>
    ''' This event decreases the second quantity by some number.
    ''' </summary>
    Private Sub DecreaseSecondQuantity(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles DecreaseSecondQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' This uses the same tiers and the same floor of 1 as the first quantity.
            If SecondQuantity >= 0 And SecondQuantity <= 10000 Then
                If SecondQuantity - 5000 <= 0 Then
                    SecondQuantity = 1
                Else
                    SecondQuantity = SecondQuantity - 5000
                    If SecondQuantity = 0 Then SecondQuantity = 1
                End If
            ElseIf SecondQuantity >= 10001 And SecondQuantity <= 50000 Then
                SecondQuantity = SecondQuantity - 10000
            ElseIf SecondQuantity >= 50001 And SecondQuantity <= 100000 Then
                SecondQuantity = SecondQuantity - 15000
            ElseIf SecondQuantity >= 100001 And SecondQuantity <= 200000 Then
                SecondQuantity = SecondQuantity - 20000
            ElseIf SecondQuantity >= 200001 And SecondQuantity <= 400000 Then
                SecondQuantity = SecondQuantity - 50000
            ElseIf SecondQuantity >= 400001 And SecondQuantity <= 700000 Then
                SecondQuantity = SecondQuantity - 65000
            ElseIf SecondQuantity >= 700001 And SecondQuantity <= 1000000 Then
                SecondQuantity = SecondQuantity - 80000
            ElseIf SecondQuantity >= 1000000 Then
                SecondQuantity = SecondQuantity - 100000
            End If
            AlbumTextBox3.Text = SecondQuantity
            AlbumSlider2.Value = SecondQuantity
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306392) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    '''<summary>
    ''' This event increases the third quantity by some number.
    ''' </summary>
    Private Sub IncreaseThirdQuantity(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles IncreaseThirdQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' This uses the same tiers, tier choice and 10000000 cap as the first quantity.
            If ThirdQuantity >= 0 And ThirdQuantity <= 10000 Then
                ThirdQuantity = ThirdQuantity + 5000
            ElseIf ThirdQuantity >= 10001 And ThirdQuantity <= 50000 Then
                ThirdQuantity = ThirdQuantity + 10000
            ElseIf ThirdQuantity >= 50001 And ThirdQuantity <= 100000 Then
                ThirdQuantity = ThirdQuantity + 15000
            ElseIf ThirdQuantity >= 100001 And ThirdQuantity <= 200000 Then
                ThirdQuantity = ThirdQuantity + 20000
            ElseIf ThirdQuantity >= 200001 And ThirdQuantity <= 400000 Then
                ThirdQuantity = ThirdQuantity + 50000
            ElseIf ThirdQuantity >= 400001 And ThirdQuantity <= 700000 Then
                ThirdQuantity = ThirdQuantity + 65000
            ElseIf ThirdQuantity >= 700001 And ThirdQuantity <= 1000000 Then
                ThirdQuantity = ThirdQuantity + 80000
            ElseIf ThirdQuantity >= 1000001 Then
                If ThirdQuantity + 100000 >= 10000000 Then
                    ThirdQuantity = 10000000
                Else
                    ThirdQuantity = ThirdQuantity + 100000
                End If
            End If
            AlbumTextBox4.Text = ThirdQuantity
            AlbumSlider3.Value = ThirdQuantity
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306313) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    '''<summary>
    ''' This event decreases the third quantity by some number.
    ''' </summary>
    Private Sub DecreaseThirdQuantity(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles DecreaseThirdQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' This uses the same tiers and the same floor of 1 as the first quantity.
            If ThirdQuantity >= 0 And ThirdQuantity <= 10000 Then
                If ThirdQuantity - 5000 <= 0 Then
                    ThirdQuantity = 1
                Else
                    ThirdQuantity = ThirdQuantity - 5000
                    If ThirdQuantity = 0 Then ThirdQuantity = 1
                End If
            ElseIf ThirdQuantity >= 10001 And ThirdQuantity <= 50000 Then
                ThirdQuantity = ThirdQuantity - 10000
            ElseIf ThirdQuantity >= 50001 And ThirdQuantity <= 100000 Then
                ThirdQuantity = ThirdQuantity - 15000
            ElseIf ThirdQuantity >= 100001 And ThirdQuantity <= 200000 Then
                ThirdQuantity = ThirdQuantity - 20000
            ElseIf ThirdQuantity >= 200001 And ThirdQuantity <= 400000 Then
                ThirdQuantity = ThirdQuantity - 50000
            ElseIf ThirdQuantity >= 400001 And ThirdQuantity <= 700000 Then
                ThirdQuantity = ThirdQuantity - 65000
            ElseIf ThirdQuantity >= 700001 And ThirdQuantity <= 1000000 Then
                ThirdQuantity = ThirdQuantity - 80000
            ElseIf ThirdQuantity >= 1000000 Then
                ThirdQuantity = ThirdQuantity - 100000
            End If
            AlbumTextBox4.Text = ThirdQuantity
            AlbumSlider3.Value = ThirdQuantity
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306245) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    '''<summary>
    ''' This event increases the fourth quantity by some number.
    ''' </summary>
    Private Sub IncreaseFourthQuantity(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles IncreaseFourthQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' This uses the same tiers, tier choice and 10000000 cap as the first quantity.
            If FourthQuantity >= 0 And FourthQuantity <= 10000 Then
                FourthQuantity = FourthQuantity + 5000
            ElseIf FourthQuantity >= 10001 And FourthQuantity <= 50000 Then
                FourthQuantity = FourthQuantity + 10000
            ElseIf FourthQuantity >= 50001 And FourthQuantity <= 100000 Then
                FourthQuantity = FourthQuantity + 15000
            ElseIf FourthQuantity >= 100001 And FourthQuantity <= 200000 Then
                FourthQuantity = FourthQuantity + 20000
            ElseIf FourthQuantity >= 200001 And FourthQuantity <= 400000 Then
                FourthQuantity = FourthQuantity + 50000
            ElseIf FourthQuantity >= 400001 And FourthQuantity <= 700000 Then
                FourthQuantity = FourthQuantity + 65000
            ElseIf FourthQuantity >= 700001 And FourthQuantity <= 1000000 Then
                FourthQuantity = FourthQuantity + 80000
            ElseIf FourthQuantity >= 1000001 Then
                If FourthQuantity + 100000 >= 10000000 Then
                    FourthQuantity = 10000000
                Else
                    FourthQuantity = FourthQuantity + 100000
                End If
            End If
            AlbumTextBox5.Text = FourthQuantity
            AlbumSlider4.Value = FourthQuantity
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203306290) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    '''<summary>
    ''' This event decreases the fourth quantity by some number.
    ''' </summary>
    Private Sub DecreaseFourthQuantity(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles DecreaseFourthQuantityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Try
            ' This uses the same tiers and the same floor of 1 as the first quantity.
            If FourthQuantity >= 0 And FourthQuantity <= 10000 Then
                If FourthQuantity - 5000 <= 0 Then
                    FourthQuantity = 1
                Else
                    FourthQuantity = FourthQuantity - 5000
                    If FourthQuantity = 0 Then FourthQuantity = 1
                End If
            ElseIf FourthQuantity >= 10001 And FourthQuantity <= 50000 Then
                FourthQuantity = FourthQuantity - 10000
            ElseIf FourthQuantity >= 50001 And FourthQuantity <= 100000 Then
                FourthQuantity = FourthQuantity - 15000
            ElseIf FourthQuantity >= 100001 And FourthQuantity <= 200000 Then
                FourthQuantity = FourthQuantity - 20000
            ElseIf FourthQuantity >= 200001 And FourthQuantity <= 400000 Then
                FourthQuantity = FourthQuantity - 50000
            ElseIf FourthQuantity >= 400001 And FourthQuantity <= 700000 Then
                FourthQuantity = FourthQuantity - 65000
            ElseIf FourthQuantity >= 700001 And FourthQuantity <= 1000000 Then
                FourthQuantity = FourthQuantity - 80000
            ElseIf FourthQuantity >= 1000000 Then
                FourthQuantity = FourthQuantity - 100000
            End If
            AlbumTextBox5.Text = FourthQuantity
            AlbumSlider4.Value = FourthQuantity
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203241196) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub

    '''<summary>
    ''' This event lets the user choose a file.
    ''' </summary>
    Private Sub BrowseForFile(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BrowseForFileButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim Open_FileDialog As OpenFileDialog = New OpenFileDialog
        Dim startFolder As String
        startFolder = AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203241119)
        Open_FileDialog.Title = StringDecoder.GetString(1203241142)
        Open_FileDialog.Filter = StringDecoder.GetString(1203241042)
        ' The start folder is relative to the application's base directory, not the current
        ' working directory.
        Open_FileDialog.InitialDirectory = AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203241119)
        ' The dialog result is not read; a cancelled dialog leaves FileName empty, which the check
        ' below relies on.
        Open_FileDialog.ShowDialog()
        If Open_FileDialog.FileName <> String.Empty Then
            ' The directory and full path go to the shared RecordStore, while the box and
            ' SelectedFileName get only the file name without its path.
            RecordStore.FileDirectoryName_Text = System.IO.Path.GetDirectoryName(Open_FileDialog.FileName)
            RecordStore.FileFullDirectoryName_Text = Open_FileDialog.FileName
            AlbumTextBox1.Text = Open_FileDialog.SafeFileName
            SelectedFileName = AlbumTextBox1.Text
        End If
    End Sub

    ''' <summary>
    ''' This looks up the service chosen in ComboBox1 and fills its unit price, unit text, line cost
    ''' and the running total, using slot 0 and FirstQuantity.
    ''' </summary>
    Private Sub RecalculateFirstItem(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBox1.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            ' All four labels, including the total, are cleared first; if no row matches, the line
            ' labels stay empty while the total is still recomputed below.
            Label4.Content = String.Empty
            Label6.Content = String.Empty
            Label8.Content = String.Empty
            Label34.Content = String.Empty
            ' This scans rows 0 to 100, so each services table needs at least 101 entries; fewer
            ' throws, the exception is logged, and the total label stays empty. The first matching
            ' row wins because of Exit For.
            For i = 0 To 100
                ' Rows with an empty type are skipped; with no selection CStr yields an empty
                ' string, so no row matches and slot 0 keeps its previous amount.
                If RecordStore.ServicesType_TableData(i) <> String.Empty And RecordStore.ServicesType_TableData(i) = CStr(Me.ComboBox1.SelectedItem) Then
                    ' A row whose ID equals the first account code is shown with a zero line cost
                    ' and adds nothing to the total.
                    If RecordStore.ServicesID_TableData(i) = BatchProcessor.AccountCodes(0) Then
                        Label4.Content = RecordStore.ServicesPrice_TableData(i) & StringDecoder.GetString(1203240995)
                        Label6.Content = RecordStore.Default_Criteria & StringDecoder.GetString(1203241011)
                        Label8.Content = ScoreHelpers.FormatNumber(0)
                        SlotAmounts(0) = 0
                        ItemNames(0) = RecordStore.ServicesType_TableData(i)
                        Exit For
                    Else
                        Label4.Content = RecordStore.ServicesPrice_TableData(i) & StringDecoder.GetString(1203240995)
                        Label6.Content = RecordStore.Default_Criteria & RecordStore.ServicesUnit_TableData(i) & StringDecoder.GetString(1203241410)
                        ' The line cost is the quantity times the row's unit value, for example
                        ' 15000 x 3 = 45000, taken from the quantity as it stands when the
                        ' selection changes.
                        Label8.Content = ScoreHelpers.FormatNumber(FirstQuantity * RecordStore.ServicesUnit_TableData(i))
                        SlotAmounts(0) = FirstQuantity * RecordStore.ServicesUnit_TableData(i)
                        ItemNames(0) = RecordStore.ServicesType_TableData(i)
                        Exit For
                    End If
                End If
            Next i
            ' The total sums all four slots, so SlotAmounts needs at least four elements and
            ' ItemNames at least two before any selection change; otherwise the exception is
            ' logged.
            Label34.Content = ScoreHelpers.FormatNumber(SlotAmounts(0) + SlotAmounts(1) + SlotAmounts(2) + SlotAmounts(3))
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

    ''' <summary>
    ''' This performs the same lookup as the first item for ComboBox2, writing slot 1 and Label12,
    ''' Label14 and Label16, and using SecondQuantity.
    ''' </summary>
    Private Sub RecalculateSecondItem(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBox2.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Try
            Label12.Content = String.Empty
            Label14.Content = String.Empty
            Label16.Content = String.Empty
            Label34.Content = String.Empty
            ' This scans the same 101 rows as the first item, and the first match wins.
            For i = 0 To 100
                If RecordStore.ServicesType_TableData(i) <> String.Empty And RecordStore.ServicesType_TableData(i) = CStr(Me.ComboBox2.SelectedItem) Then
                    If RecordStore.ServicesID_TableData(i) = BatchProcessor.AccountCodes(0) Then
                        Label12.Content = RecordStore.ServicesPrice_TableData(i) & StringDecoder.GetString(1203240995)
                        Label14.Content = RecordStore.Default_Criteria & StringDecoder.GetString(1203241011)
                        Label16.Content = ScoreHelpers.FormatNumber(0)
                        SlotAmounts(1) = 0
                        ItemNames(1) = RecordStore.ServicesType_TableData(i)
                        Exit For
                    Else
                        Label12.Content = RecordStore.ServicesPrice_TableData(i) & StringDecoder.GetString(1203240995)
                        Label14.Content = RecordStore.Default_Criteria & RecordStore.ServicesUnit_TableData(i) & StringDecoder.GetString(1203241410)
                        ' The line cost is SecondQuantity times the row's unit value, for example
                        ' 20000 x 2 = 40000.
                        Label16.Content = ScoreHelpers.FormatNumber(SecondQuantity * RecordStore.ServicesUnit_TableData(i))
                        SlotAmounts(1) = SecondQuantity * RecordStore.ServicesUnit_TableData(i)
                        ItemNames(1) = RecordStore.ServicesType_TableData(i)
                        Exit For
                    End If
                End If
            Next i
            ' The total again sums all four slots, so it includes slot 0 from the first item.
            Label34.Content = ScoreHelpers.FormatNumber(SlotAmounts(0) + SlotAmounts(1) + SlotAmounts(2) + SlotAmounts(3))
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub
#End Region

End Class
