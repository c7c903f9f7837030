Imports System.Windows
Imports System.Windows.Controls
''' <summary>
''' The page that the title menu's Settings, Credits, Download Mods and Leaderboards name: it shows
''' the preferences, the credits, and the item catalogue of ItemCatalog2, whose entries can be
''' downloaded.
''' </summary>
Partial Public NotInheritable Class User_second

    ''' <summary>
    ''' Catalogue row of each list entry, since empty rows are not listed.
    ''' </summary>
    Dim CatalogRows As New List(Of Integer)

    Private Sub bSettings_Click(sender As Object, e As RoutedEventArgs) Handles bSettings.Click
        CCatalog.Visibility = Visibility.Collapsed
        SecondHost.Content = Application.LoadComponent(New Uri("/BelriZo;component/User_Preference.xaml", UriKind.Relative))
    End Sub

    Private Sub bCredits_Click(sender As Object, e As RoutedEventArgs) Handles bCredits.Click
        CCatalog.Visibility = Visibility.Collapsed
        SecondHost.Content = Application.LoadComponent(New Uri("/BelriZo;component/User_Credits.xaml", UriKind.Relative))
    End Sub

    ''' <summary>
    ''' The catalogue popup loads the catalogue, then sets GVisibilty "Up", and the main window
    ''' shows this page again, which lists what was loaded.
    ''' </summary>
    Private Sub bMods_Click(sender As Object, e As RoutedEventArgs) Handles bMods.Click
        SecondHost.Content = Nothing
        Me.Visibility = Visibility.Hidden
        Dim catalogPopup As New frmDownloadMods_Popup
        catalogPopup.Owner = Window.GetWindow(Me)
        catalogPopup.Show()
    End Sub

    Private Sub ListCatalog(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.IsVisibleChanged
        If Me.IsVisible = False Or ItemCatalog2.ItemTotal = 0 Then Exit Sub
        lstCatalog.Items.Clear()
        CatalogRows.Clear()
        For i As Integer = 0 To 100
            If ItemCatalog2.ItemNames(i) <> String.Empty Then
                lstCatalog.Items.Add(ItemCatalog2.ItemNames(i))
                CatalogRows.Add(i)
            End If
        Next
        CCatalog.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Hands the chosen entry to the download window: its level picks which set of fields the
    ''' window reads (1: PendingText/PendingCaption/LastSource, 2: LastTarget/LastLabel/LastStatus),
    ''' the link is the entry's note, and the file is unzipped into the program's folder.
    ''' </summary>
    Private Sub bDownload_Click(sender As Object, e As RoutedEventArgs) Handles bDownload.Click
        If lstCatalog.SelectedIndex = -1 Then Exit Sub
        Dim row As Integer = CatalogRows(lstCatalog.SelectedIndex)
        ItemCatalog2.LastLevel = CInt(Val(ItemCatalog2.ItemLevels(row)))
        ItemCatalog2.PendingFlag = True
        If ItemCatalog2.LastLevel = 1 Then
            ItemCatalog2.PendingText = ItemCatalog2.ItemNotes(row)
            ItemCatalog2.PendingCaption = AppDomain.CurrentDomain.BaseDirectory
            ItemCatalog2.LastSource = ItemCatalog2.ItemIds(row) & ".zip"
        ElseIf ItemCatalog2.LastLevel = 2 Then
            ItemCatalog2.LastTarget = ItemCatalog2.ItemNotes(row)
            ItemCatalog2.LastLabel = AppDomain.CurrentDomain.BaseDirectory
            ItemCatalog2.LastStatus = ItemCatalog2.ItemIds(row) & ".zip"
        Else
            Exit Sub
        End If
        Dim downloadPopup As New frmPopupDownload
        downloadPopup.Owner = Window.GetWindow(Me)
        downloadPopup.Show()
    End Sub

    Private Sub bBack_Click(sender As Object, e As RoutedEventArgs) Handles bBack.Click
        GameState.Level = GameState.folder_ + "User_first.xaml"
        GameState.loadLevel = True
    End Sub

End Class
