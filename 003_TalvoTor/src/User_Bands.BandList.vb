Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

    ''' <summary>
    ''' On first show the member-slot arrays are made and the band list is filled from AppState.
    ''' </summary>
    Private Sub User_Bands_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ResetBandControls()
        RefreshBands(True, String.Empty)
    End Sub

    ''' <summary>
    ''' Starts the member slots of a band afresh: ten empty names, old names and type names, as the
    ''' band load and the member-type change fill them.
    ''' </summary>
    Private Sub ResetBandControls()
        ReDim _bandNames(9)
        ReDim _labelNames(9)
        ReDim _bandTypeNames(9)
    End Sub

    ''' <summary>
    ''' After a band's main fields are filled, shows the first input panel with the selected row,
    ''' unless a load is already under way.
    ''' </summary>
    Private Sub UpdateBandDisplay()
        If _isLoading = False Then ShowBandOneInputs(Me, New RoutedEventArgs())
    End Sub

    ''' <summary>
    ''' Refills the band list and the band-name box with the stored band names that contain
    ''' search (all names for an empty search), in A-Z order when ascending is True, else Z-A.
    ''' </summary>
    Private Sub RefreshBands(ByVal ascending As Boolean, ByVal search As String)
        Dim names As New ArrayList
        Dim bandIndex As Integer = 0
        Dim itemIndex As Integer = 0
        Try
            For bandIndex = 0 To 500
                If AppState.BandNames(bandIndex) <> String.Empty AndAlso InStr(AppState.BandNames(bandIndex), search, CompareMethod.Text) > 0 Then
                    names.Add(AppState.BandNames(bandIndex))
                End If
            Next
            If ascending = True Then
                names.Sort(New CaseInsensitiveComparer)
            Else
                names.Sort(New RecordBuffers.ReverseComparer)
            End If
            BandListBox.Items.Clear()
            DataFileSelector.Items.Clear()
            For Each name As String In names
                bandIndex = Array.IndexOf(AppState.BandNames, name)
                Dim item As New BandListItem
                item.Band_Name = name
                item.IsLiveBand = If(AppState.BandEnabled(bandIndex), 1, 0)
                For itemIndex = 0 To 300
                    If AppState.TypeNames(itemIndex) <> String.Empty AndAlso UCase(AppState.TypeNames(itemIndex)) = UCase(AppState.BandItemTypes(bandIndex)) Then
                        item.Icon_Band = AppState.TypeImagePaths(itemIndex)
                        Exit For
                    End If
                Next
                BandListBox.Items.Add(item)
                DataFileSelector.Items.Add(name)
            Next
        Catch ex As Exception
            RecordBuffers.ShowError(StringTable.GetString(2107601035) & ex.Message & StringTable.GetString(2107601122) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Save writes the form into the band loaded from the list, or, with no band selected, into
    ''' the first free band slot (a new band).
    ''' </summary>
    Private Sub bSave_Click(sender As Object, e As RoutedEventArgs) Handles bSave.Click
        Dim bandIndex As Integer = 0
        If BandListBox.SelectedIndex > -1 Then
            SaveBandSettings(_currentRow)
        Else
            Do Until bandIndex > 500
                If AppState.BandNames(bandIndex) = String.Empty Then
                    SaveBandSettings(bandIndex)
                    Exit Do
                End If
                bandIndex += 1
            Loop
        End If
    End Sub

End Class
