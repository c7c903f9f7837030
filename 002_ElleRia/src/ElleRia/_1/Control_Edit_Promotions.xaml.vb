' Edits promo codes stored in parallel AppState arrays, where one slot index from 0 to 500 ties
' together a name, continent, day, text, image, rating and live flag. PromotionList shows only
' slot names, and every lookup goes from the selected row text to the first slot with an equal
' name, so names act as keys. On load the list is built from the slots, and the image combo gets a
' placeholder followed by the files of the promotions image folder. Selecting a row copies its
' slot into the form, and Save writes the form back into either the matching slot or the first
' free one. A row added by New exists only in the list until it is saved.
Imports System.IO
Imports System.Timers
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports System.Threading

Namespace ElleRia._1
Partial Public Class Control_Edit_Promotions

    ''' <summary>
    ''' Row count of PromotionList as last taken by count_total_promocodes; bSaveBack refreshes it
    ''' and reads it right away to enforce the 500-row cap.
    ''' </summary>
    Dim total As Integer
    Dim path As String

    ''' <summary>
    ''' Adds one FileInfo per file in the promotions folder under the application base directory, in
    ''' the order GetFiles returns them. The combo box shows and compares these items through
    ''' ToString, so a saved image is found again only while a file with the same ToString text is
    ''' listed.
    ''' </summary>
    Private Sub Onstartup()

        ' The culture is set on the calling thread by each method here except b_sorta_Click, which
        ' reaches it through Order_Artists; it decides how rating text converts to Integer and how
        ' Array.Sort compares names.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim di As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory() & "\Resources\Images\Promotions")
        Dim aryFi As IO.FileInfo() = di.GetFiles()
        Dim fi As IO.FileInfo


        Try
            For Each fi In aryFi
                ImageComboBox.Items.Add(fi)
            Next
        Catch err As Exception
            ' The error is written to the issue report, and any files added before it stay in the
            ' combo box.
            Write_IssueReport("Error Code: " & err.Message & Chr(13) & _
                          "More details: " & err.ToString)
        Finally
            di = Nothing
            aryFi = Nothing
            fi = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Counts every row in PromotionList, unsaved "New Promo Code" rows included. It runs on
    ''' StudioDetailsButton clicks, after each rebuild and before a new row is added.
    ''' </summary>
    Private Sub count_total_promocodes() Handles StudioDetailsButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)


        Try

            total = 0
            total = PromotionList.Items.Count
            TotalArtistsLabel.Content = total

        Catch err As Exception

            Write_IssueReport("Error Code: " & err.Message & Chr(13) & _
                          "More details: " & err.ToString)

        Finally
        End Try


    End Sub

    ''' <summary>
    ''' Copies the form into the existing slot at selection and renames the selected row to the
    ''' saved name. A day or continent index outside the listed cases leaves that slot field as it
    ''' was. Image index 0 is the "&lt;No Image&gt;" placeholder and -1 means no choice; both store
    ''' an empty image.
    ''' </summary>
    Private Sub ChangePromoCode(ByVal selection As Integer)

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Try
            Dim rating As Integer = RatingUpDown.Text
            ' Example: DayComboBox index 3 stores "Wednesday", and lPromotions_SelectionChanged
            ' maps that text back to index 3, so the two tables must stay in step.
            Select Case DayComboBox.SelectedIndex

                Case 0
                    AppState.TextList83(selection) = "Sunday"

                Case 1
                    AppState.TextList83(selection) = "Monday"

                Case 2
                    AppState.TextList83(selection) = "Tuesday"

                Case 3
                    AppState.TextList83(selection) = "Wednesday"

                Case 4
                    AppState.TextList83(selection) = "Thursday"

                Case 5
                    AppState.TextList83(selection) = "Friday"

                Case 6
                    AppState.TextList83(selection) = "Saturday"

                Case 7
                    AppState.TextList83(selection) = "Everyday"

            End Select

            AppState.TextList84(selection) = BioTextBox.Text
            AppState.FlagList51(selection) = LiveCheckBox.IsChecked
            ' The rating text is converted to Integer at the start of the Try. Non-numeric text
            ' throws there, before any field of this slot is written.
            AppState.IntList199(selection) = rating
            AppState.TextList81(selection) = PromotionNameBox.Text

            Select Case ContinentComboBox.SelectedIndex
                Case 0
                    AppState.TextList82(selection) = "Global"
                Case 1
                    AppState.TextList82(selection) = "Asia"
                Case 2
                    AppState.TextList82(selection) = "Europe"
                Case 3
                    AppState.TextList82(selection) = "America"
            End Select

            If ImageComboBox.SelectedIndex = -1 Or ImageComboBox.SelectedIndex = 0 Then
                AppState.TextList85(selection) = String.Empty
            Else
                AppState.TextList85(selection) = ImageComboBox.SelectedItem.ToString
            End If

            ' The row is overwritten in place without a rebuild, so a renamed entry keeps its
            ' position even in A-Z mode until the next Order_Artists call.
            PromotionList.Items(PromotionList.SelectedIndex) = AppState.TextList81(selection)

            PromotionList.Focus()


        Catch err As Exception

            Write_IssueReport("Error Code: " & err.Message & Chr(13) & _
                              "More details: " & err.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds PromotionList from the non-empty slot names: an empty sortOrder gives slot order, "
    ''' A-Z" gives sorted order, and any other value leaves the list cleared. Unsaved "New Promo
    ''' Code" rows have no slot, so each rebuild drops them.
    ''' </summary>
    Private Sub Order_Artists(ByVal sortOrder As String)

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i = 0
        ' Arr(500) has indexes 0 to 500, one per slot, so every name fits; names are packed from
        ' index 0 with no gaps.
        Dim Arr(500) As String
        Try
            PromotionList.Items.Clear()

            If sortOrder = String.Empty Then

                i = 0
                Do While i <= 500
                    ' The VB string = treats Nothing as equal to String.Empty, so slots that were
                    ' never written and slots cleared by bDeleteA are both skipped.
                    If Not AppState.TextList81(i) = String.Empty Then
                        PromotionList.Items.Add(AppState.TextList81(i))
                        Dim j As Integer = 0
                        Do While j <= 500
                            If Arr(j) = String.Empty Then
                                Arr(j) = AppState.TextList81(i)
                                Exit Do
                            End If
                            j = j + 1
                        Loop
                    End If
                    i = i + 1
                Loop

            ElseIf sortOrder = " A-Z" Then

                i = 0
                Do While i <= 500
                    If Not AppState.TextList81(i) = String.Empty Then
                        Dim j As Integer = 0
                        Do While j <= 500
                            If Arr(j) = String.Empty Then
                                Arr(j) = AppState.TextList81(i)
                                Exit Do
                            End If
                            j = j + 1
                        Loop
                    End If
                    i = i + 1
                Loop

                ' Unused entries are Nothing, and they sort ahead of the names. Example: slot 0
                ' "Zed" and slot 3 "Alpha" pack into Arr(0) and Arr(1); after sorting, indexes 0
                ' to 498 are Nothing, 499 is "Alpha" and 500 is "Zed", and the loop below lists
                ' Alpha, Zed.
                System.Array.Sort(Arr)
                PromotionList.Items.Clear()
                Dim b As Integer = 0
                Do While b <= 500
                    If Not Arr(b) = String.Empty Then
                        PromotionList.Items.Add(Arr(b))
                    End If
                    b = b + 1
                Loop

            End If

            ' Run after every rebuild so the count label matches the rebuilt list.
            count_total_promocodes()

            ' "<No Image>" is added once, while this list is still empty; the image files are
            ' added only by Onstartup and are kept when the promotion list is rebuilt.
            If ImageComboBox.Items.Count = 0 Then
                ImageComboBox.Items.Add("<No Image>")
            End If

        Catch err As Exception
            Write_IssueReport("Error Code: " & err.Message & Chr(13) & _
                          "More details: " & err.ToString)
        Finally
            i = 0
        End Try

    End Sub

    ''' <summary>
    ''' Builds the first list in slot order, then fills the image choices.
    ''' </summary>
    Private Sub bNewPromotionsC(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        ' This must run before Onstartup, because it adds the placeholder to the empty
        ' ImageComboBox. In this order the placeholder stays at index 0 and the files follow it.
        Order_Artists(String.Empty)
        Onstartup()

    End Sub

    ''' <summary>
    ''' Adds an unsaved "New Promo Code" row, resets the form to its defaults and selects that row.
    ''' No slot is written here; the row gets one only when Save finds no slot with its name and
    ''' takes the first free slot.
    ''' </summary>
    Private Sub bSaveBack(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles NewPromotionButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Try
            count_total_promocodes()

            If total < 500 Then

                PromotionList.Items.Add("New Promo Code")
                PromotionNameBox.Text = String.Empty
                ContinentComboBox.SelectedIndex = 0
                DayComboBox.SelectedIndex = 0
                RatingUpDown.Text = "0"
                ' Index 0 is the "<No Image>" placeholder that Order_Artists added ahead of the
                ' files.
                ImageComboBox.SelectedIndex = 0
                LiveCheckBox.IsChecked = False
                BioTextBox.Text = String.Empty

                ' Selecting the new last row fires lPromotions_SelectionChanged, which finds no
                ' slot of that name and only resets the image to index 0, so the defaults set
                ' above stay in the form.
                PromotionList.SelectedItem = PromotionList.Items.Item(PromotionList.Items.Count - 1)
                PromotionList.Focus()

            Else
                MsgBox("Max limit reached of 500 Promo Codes.")
            End If

        Catch err As Exception

            Write_IssueReport("Error Code: " & err.Message & Chr(13) & _
                          "More details: " & err.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' A "New Promo Code" row has no slot, so only the row is removed. Any other row clears the
    ''' first slot whose name equals the row text, resets the form and removes the row. With no
    ''' selection, the text is empty and the guard blocks every match.
    ''' </summary>
    Private Sub bDeleteA(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles DeletePromotionButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim j = 0
        Try
            If CStr(PromotionList.SelectedItem) = "New Promo Code" Then

                PromotionList.Items.Remove(PromotionList.Items(PromotionList.SelectedIndex))

            Else

                j = 0
                Do While j <= 500
                    ' The slot is found by the list selection, not by the name box text. The first
                    ' slot with that name is cleared; if none matches, nothing is removed.
                    If Not CStr(PromotionList.SelectedItem) = String.Empty AndAlso AppState.TextList81(j) = CStr(PromotionList.SelectedItem) Then
                        AppState.IntList198(j) = 0
                        ' The fields are set to Nothing, which the = tests elsewhere read as
                        ' empty, so Save can reuse this slot and rebuilds skip it.
                        AppState.TextList83(j) = Nothing
                        AppState.TextList84(j) = Nothing
                        AppState.FlagList51(j) = False
                        AppState.IntList199(j) = 0
                        AppState.TextList81(j) = Nothing
                        AppState.TextList82(j) = Nothing
                        AppState.TextList85(j) = Nothing

                        PromotionNameBox.Text = String.Empty
                        ContinentComboBox.SelectedIndex = 0
                        DayComboBox.SelectedIndex = 0
                        RatingUpDown.Text = "0"
                        LiveCheckBox.IsChecked = False
                        BioTextBox.Text = String.Empty
                        ' Removing the row below clears the list selection, and the selection
                        ' handler then sets the image back to index 0.
                        ImageComboBox.SelectedIndex = -1
                        PromotionList.Items.Remove(PromotionList.Items(PromotionList.SelectedIndex))
                        Exit Do
                    End If
                    j = j + 1
                Loop
            End If

        Catch err As Exception
            Write_IssueReport("Error Code: " & err.Message & Chr(13) & _
                        "More details: " & err.ToString)
        Finally
            j = 0
        End Try


    End Sub

    ''' <summary>
    ''' Loads the first slot whose name equals the selected row text into the form. The image is
    ''' reset to the placeholder first, so it shows "&lt;No Image&gt;" for a row with no slot or a
    ''' saved file that is no longer listed. With no selection, the empty text equals an unused
    ''' slot's name, so that slot's blank values are loaded.
    ''' </summary>
    Private Sub lPromotions_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles PromotionList.SelectionChanged

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        Dim i As Integer = 0
        Dim imageIndex As Integer = 0

        Try
            ImageComboBox.SelectedIndex = 0

            i = 0
            Do While i <= 500

                If CStr(PromotionList.SelectedItem) = AppState.TextList81(i) Then

                    PromotionNameBox.Text = AppState.TextList81(i)

                    ' Text outside these cases, such as Nothing in an unused slot, leaves the
                    ' combo box index unchanged.
                    Select Case AppState.TextList82(i)
                        Case "Global"
                            ContinentComboBox.SelectedIndex = 0
                        Case "Asia"
                            ContinentComboBox.SelectedIndex = 1
                        Case "Europe"
                            ContinentComboBox.SelectedIndex = 2
                        Case "America"
                            ContinentComboBox.SelectedIndex = 3
                    End Select

                    Select Case AppState.TextList83(i)

                        Case "Sunday"
                            DayComboBox.SelectedIndex = 0
                        Case "Monday"
                            DayComboBox.SelectedIndex = 1
                        Case "Tuesday"
                            DayComboBox.SelectedIndex = 2
                        Case "Wednesday"
                            DayComboBox.SelectedIndex = 3
                        Case "Thursday"
                            DayComboBox.SelectedIndex = 4
                        Case "Friday"
                            DayComboBox.SelectedIndex = 5
                        Case "Saturday"
                            DayComboBox.SelectedIndex = 6
                        Case "Everyday"
                            DayComboBox.SelectedIndex = 7

                    End Select


                    ' The Integer goes back to text for the spin control; Save and ChangePromoCode
                    ' convert that text to Integer again.
                    RatingUpDown.Text = CType(AppState.IntList199(i), Integer)
                    LiveCheckBox.IsChecked = AppState.FlagList51(i)
                    BioTextBox.Text = AppState.TextList84(i)

                    If Not AppState.TextList85(i) = String.Empty Then
                        ' Items are compared by ToString, the same text Save and ChangePromoCode
                        ' stored from SelectedItem.ToString.
                        For imageIndex = 0 To ImageComboBox.Items.Count - 1
                            If ImageComboBox.Items.Item(imageIndex).ToString = AppState.TextList85(i) Then
                                ImageComboBox.SelectedIndex = imageIndex
                                Exit For
                            End If
                        Next
                    ElseIf AppState.TextList85(i) = String.Empty Then
                        ImageComboBox.SelectedIndex = 0
                    End If

                    Exit Do

                End If
                i = i + 1
            Loop

        Catch err As Exception
            Write_IssueReport("Error Code: " & err.Message & Chr(13) & _
                        "More details: " & err.ToString)
        Finally
            i = 0
            imageIndex = 0
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing when the name box is empty. If a slot's name equals the selected row,
    ''' ChangePromoCode updates that slot and Exit Try ends the method. Otherwise the form goes into
    ''' the first free slot, the list is rebuilt in the current sort mode and the saved name is
    ''' selected; if slots 0 to 500 are all taken, nothing is written.
    ''' </summary>
    Private Sub bSave(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles SaveButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim i As Integer = 0
        Dim pass As Boolean = False

        Try
            If Not PromotionNameBox.Text = String.Empty Then

                i = 0
                Do While i <= 500
                    ' A String is compared here with the selected Object, so this is a late-bound
                    ' comparison; a "New Promo Code" row matches only if some slot already has
                    ' that name.
                    If AppState.TextList81(i) <> String.Empty AndAlso AppState.TextList81(i) = PromotionList.SelectedItem Then
                        ChangePromoCode(i)
                        Exit Try
                    End If
                    i = i + 1
                Loop

                i = 0
                Do While i <= 500
                    If AppState.TextList81(i) = String.Empty Then
                        ' The slot records its own index; bDeleteA sets it back to 0.
                        AppState.IntList198(i) = i

                        Select Case DayComboBox.SelectedIndex
                            Case 0
                                AppState.TextList83(i) = "Sunday"
                            Case 1
                                AppState.TextList83(i) = "Monday"
                            Case 2
                                AppState.TextList83(i) = "Tuesday"
                            Case 3
                                AppState.TextList83(i) = "Wednesday"
                            Case 4
                                AppState.TextList83(i) = "Thursday"
                            Case 5
                                AppState.TextList83(i) = "Friday"
                            Case 6
                                AppState.TextList83(i) = "Saturday"
                            Case 7
                                AppState.TextList83(i) = "Everyday"
                        End Select

                        AppState.TextList84(i) = BioTextBox.Text
                        AppState.FlagList51(i) = LiveCheckBox.IsChecked
                        ' Here the rating text is converted during this assignment. The day, text
                        ' and live flag are already written by then, so non-numeric text throws
                        ' while the name is still empty and the slot stays free.
                        AppState.IntList199(i) = RatingUpDown.Text
                        AppState.TextList81(i) = PromotionNameBox.Text

                        Select Case ContinentComboBox.SelectedIndex
                            Case 0
                                AppState.TextList82(i) = "Global"
                            Case 1
                                AppState.TextList82(i) = "Asia"
                            Case 2
                                AppState.TextList82(i) = "Europe"
                            Case 3
                                AppState.TextList82(i) = "America"
                        End Select

                        If ImageComboBox.SelectedIndex = -1 Or ImageComboBox.SelectedIndex = 0 Then
                            AppState.TextList85(i) = String.Empty
                        Else
                            AppState.TextList85(i) = ImageComboBox.SelectedItem.ToString
                        End If

                        ' The rename only lasts until Order_Artists rebuilds the list from the
                        ' slots; then the entry with the saved name is selected.
                        If PromotionList.SelectedIndex >= 0 Then PromotionList.Items(PromotionList.SelectedIndex) = PromotionNameBox.Text
                        ' AlphaTextBlock reads " Clear" while the list is sorted, so the rebuild
                        ' keeps the current sort mode.
                        If AlphaTextBlock.Text = " Clear" Then
                            Order_Artists(" A-Z")
                        Else
                            Order_Artists(String.Empty)
                        End If
                        ' Selecting by name picks the rebuilt row for this slot, and
                        ' lPromotions_SelectionChanged reloads it into the form.
                        PromotionList.SelectedItem = AppState.TextList81(i)
                        Exit Do
                    End If
                    i = i + 1
                Loop


            End If

        Catch err As Exception
            Write_IssueReport("Error Code: " & err.Message & Chr(13) & _
                        "More details: " & err.ToString)
        Finally
            i = 0
            pass = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' Only stores "Main Menu" in CryptoHelper.ConfigText and sets IsConfigured; nothing in this
    ''' control is saved or reset here.
    ''' </summary>
    Private Sub bGoBack(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles GoBackButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        CryptoHelper.ConfigText = "Main Menu"
        CryptoHelper.IsConfigured = True

    End Sub

    ''' <summary>
    ''' AlphaTextBlock is both the button caption and the sort state. " A-Z" means the list is in
    ''' slot order and a click sorts it; " Clear" means it is sorted and a click restores slot
    ''' order. The leading space must match, and any other text makes the click do nothing.
    ''' </summary>
    Private Sub b_sorta_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles AlphabeticalButton.Click
        If AlphaTextBlock.Text = " A-Z" Then
            Order_Artists(" A-Z")
            AlphaTextBlock.Text = " Clear"
        ElseIf AlphaTextBlock.Text = " Clear" Then
            Order_Artists(String.Empty)
            AlphaTextBlock.Text = " A-Z"
        End If
    End Sub
End Class
End Namespace
