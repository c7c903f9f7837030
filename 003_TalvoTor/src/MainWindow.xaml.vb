''' <summary>
''' The editor's main window: one tab for each editor screen. Load_Forms (re)builds the three
''' screens, so each starts again from the values in AppState.
''' </summary>
Class MainWindow

    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The editor works on the records of its database; the artist screen loads its lists only
        ' once AppState.EditorDatabase names it.
        AppState.EditorDatabase = RecordBuffers.DatabaseFile
        Load_Forms()
    End Sub

    Public Sub Load_Forms()
        tabBands.Content = New User_Bands()
        tabArtists.Content = New User_artists()
        tabAwards.Content = New User_Awards()
    End Sub

End Class
