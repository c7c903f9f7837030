Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' Fills the artist lists from the stored records: ArtistsListBox as "prefix suffix" (the text
    ''' LoadArtistDetails looks up), ArtistsComboBox as prefix, separator and suffix (the text
    ''' DeleteSelectedArtist looks up) and NameComboBox with "--Empty--" for a new entry, then every
    ''' "prefix -- suffix" (the form OnSaveArtist writes back into it).
    ''' </summary>
    Private Sub FillArtistLists()
        Dim i As Integer = 0
        Try
            ArtistsListBox.Items.Clear()
            ArtistsComboBox.Items.Clear()
            NameComboBox.Items.Clear()
            NameComboBox.Items.Add("--Empty--")
            For i = 0 To 8000
                If AppState.Prefixes(i) <> String.Empty Then
                    ArtistsListBox.Items.Add(AppState.Prefixes(i) & " " & AppState.Suffixes(i))
                    ArtistsComboBox.Items.Add(AppState.Prefixes(i) & StringTable.cka(2107601122) & AppState.Suffixes(i))
                    NameComboBox.Items.Add(AppState.Prefixes(i) & " -- " & AppState.Suffixes(i))
                End If
            Next
            ShowArtistCount()
        Catch ex As Exception
            RecordBuffers.LogError(StringTable.cka(2107601035) & ex.Message & StringTable.cka(2107601122) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The footer under the lists: the number of stored artists, which is the selected artist
    ''' plus the others that LoadArtistDetails lists in ButtonField05.
    ''' </summary>
    Private Sub ShowArtistCount()
        TotalArtistsLabel.Content = ArtistsListBox.Items.Count
    End Sub

    ''' <summary>
    ''' Each option box enables the inputs it stands for, as LoadArtistDetails and
    ''' DeleteSelectedArtist set them together: CheckBox12 with UpDown29, CheckBox16 with UpDown30,
    ''' the first and second flags with their values, fixed rates (CheckBox02) with the fixed-rate
    ''' inputs and linking (CheckBox01) with the linked name.
    ''' </summary>
    Private Sub OnCheckBox12Toggled(sender As Object, e As RoutedEventArgs) Handles CheckBox12.Checked, CheckBox12.Unchecked
        UpDown29.IsEnabled = (CheckBox12.IsChecked = True)
    End Sub

    Private Sub OnCheckBox16Toggled(sender As Object, e As RoutedEventArgs) Handles CheckBox16.Checked, CheckBox16.Unchecked
        UpDown30.IsEnabled = (CheckBox16.IsChecked = True)
    End Sub

    Private Sub OnFirstFlagToggled(sender As Object, e As RoutedEventArgs) Handles FirstFlagCheckBox.Checked, FirstFlagCheckBox.Unchecked
        FirstValueUpDown1.IsEnabled = (FirstFlagCheckBox.IsChecked = True)
        FirstValueUpDown2.IsEnabled = (FirstFlagCheckBox.IsChecked = True)
        FirstValueUpDown3.IsEnabled = (FirstFlagCheckBox.IsChecked = True)
    End Sub

    Private Sub OnSecondFlagToggled(sender As Object, e As RoutedEventArgs) Handles SecondFlagCheckBox.Checked, SecondFlagCheckBox.Unchecked
        SecondValueUpDown.IsEnabled = (SecondFlagCheckBox.IsChecked = True)
    End Sub

    Private Sub OnCheckBox02Toggled(sender As Object, e As RoutedEventArgs) Handles CheckBox02.Checked, CheckBox02.Unchecked
        IntegerUpDown02.IsEnabled = (CheckBox02.IsChecked = True)
        IntegerUpDown03.IsEnabled = (CheckBox02.IsChecked = True)
        IntegerUpDown04.IsEnabled = (CheckBox02.IsChecked = True)
        LongUpDown02.IsEnabled = (CheckBox02.IsChecked = True)
        IntegerUpDown05.IsEnabled = (CheckBox02.IsChecked = True)
        AgencyComboBox.IsEnabled = (CheckBox02.IsChecked = True)
        Button02.IsEnabled = (CheckBox02.IsChecked = True)
    End Sub

    Private Sub OnCheckBox01Toggled(sender As Object, e As RoutedEventArgs) Handles CheckBox01.Checked, CheckBox01.Unchecked
        ComboBox01.IsEnabled = (CheckBox01.IsChecked = True)
    End Sub

End Class
