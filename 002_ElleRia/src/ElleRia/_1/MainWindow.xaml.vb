Imports System.Windows
Imports System.Windows.Markup
Imports System.Windows.Threading

Namespace ElleRia._1
''' <summary>
''' The editor's window: the menu of screens on the left, the current screen beside it. A screen
''' moves on by setting CryptoHelper.ConfigText to a target and then CryptoHelper.IsConfigured =
''' True; the timer here takes the flag back and shows the screen that the target names.
''' </summary>
Partial Public Class MainWindow

    Private WithEvents tScreens As New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(100)}

    Private Sub MainWindow_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        cScreen.Content = New Control_Main
        tScreens.Start()
    End Sub

    Private Sub tScreens_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tScreens.Tick
        If CryptoHelper.IsConfigured Then
            CryptoHelper.IsConfigured = False
            ShowTarget(CryptoHelper.ConfigText)
        End If
    End Sub

    ''' <summary>
    ''' "ControlSelectNewOrEdit" is the create-new-or-edit-existing screen (ValraRex.UStart),
    ''' "Artists_Load" the artists editor and "Manage" the database list (Control_Main). The other
    ''' targets ("Editor/Main", "Main Menu", "HelpText" and the hidden one that Control_Main,
    ''' Control_New and the writers editor set) go back to the menu alone.
    ''' </summary>
    Private Sub ShowTarget(ByVal target As String)
        Try
            Select Case target
                Case "ControlSelectNewOrEdit"
                    ShowScreen("ValraRex.UStart")
                Case "Artists_Load"
                    ShowScreen("ElleRia._1.Control_Edit_Artists")
                Case "Manage"
                    cScreen.Content = New Control_Main
                Case "Editor/Main", "Main Menu", "HelpText", StringTable.GetString(1090250095)
                    cScreen.Content = Nothing
            End Select
        Catch ex As Exception
            CryptoHelper.LogError("Error: " & ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Screens whose code another part of the work brings into the build are made by type name.
    ''' InitializeComponent loads a screen's XAML once: it does nothing when the screen's own
    ''' constructor already did, and loads it when that constructor is not yet in the build.
    ''' </summary>
    Private Sub ShowScreen(ByVal typeName As String)
        Dim t As Type = GetType(MainWindow).Assembly.GetType(typeName)
        If t Is Nothing Then
            CryptoHelper.LogError("Screen not in the build: " & typeName)
            Exit Sub
        End If
        Dim screen As Object = Activator.CreateInstance(t)
        If TypeOf screen Is IComponentConnector Then CType(screen, IComponentConnector).InitializeComponent()
        cScreen.Content = screen
    End Sub

    Private Sub bDatabases_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bDatabases.Click
        cScreen.Content = New Control_Main
    End Sub

    Private Sub bNewDatabase_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bNewDatabase.Click
        cScreen.Content = New Control_New
    End Sub

    Private Sub bBands_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bBands.Click
        cScreen.Content = New Control_Edit_NewBands
    End Sub

    Private Sub bArtists_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bArtists.Click
        ShowScreen("ElleRia._1.Control_Edit_Artists")
    End Sub

    Private Sub bWriters_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bWriters.Click
        cScreen.Content = New Control_Edit_Writers
    End Sub

    Private Sub bProducers_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bProducers.Click
        cScreen.Content = New Control_Edit_Producers
    End Sub

    Private Sub bCelebs_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bCelebs.Click
        cScreen.Content = New Control_Edit_Celebs
    End Sub

    Private Sub bFestivals_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bFestivals.Click
        cScreen.Content = New Control_Edit_Festivals
    End Sub

    Private Sub bPromotions_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bPromotions.Click
        cScreen.Content = New Control_Edit_Promotions
    End Sub

    Private Sub bAwardElements_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bAwardElements.Click
        cScreen.Content = New Control_Edit_Award_Elements
    End Sub

End Class
End Namespace
