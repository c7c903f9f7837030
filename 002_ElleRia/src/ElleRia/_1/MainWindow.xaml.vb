Imports System.Windows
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
        ' The ValraRex screens ask by flags of their own, each naming the screen to show.
        If ValraRex.[Shared].ShowLoadMenu Then
            ValraRex.[Shared].ShowLoadMenu = False
            Select Case ValraRex.[Shared].PlayerName
                Case "|lk#Pc|h(|spa"
                    cScreen.Content = New ValraRex.UNewDatabase
                Case "|lk#Pb|h(|spa"
                    cScreen.Content = New ValraRex.UExistingDB
            End Select
        End If
        ' dhqnh (the database made: on to the editor) and dhqnl (back to the start screen) are
        ' hidden strings: while both stand in as empty text, the first case is taken for both.
        If ValraRex.AppGlobals.ScreenChanged Then
            ValraRex.AppGlobals.ScreenChanged = False
            Select Case ValraRex.AppGlobals.NextScreen
                Case ValraRex.HiddenStrings.dhqnh
                    cScreen.Content = Nothing
                Case ValraRex.HiddenStrings.dhqnl
                    cScreen.Content = New ValraRex.UStart
            End Select
        End If
        If ValraRex.ExistingDB.LAUNCHEVENT Then
            ValraRex.ExistingDB.LAUNCHEVENT = False
            Select Case ValraRex.ExistingDB.Result
                Case ValraRex.ExistingDB.GOBACK
                    cScreen.Content = New ValraRex.UStart
                Case ValraRex.ExistingDB.[NOTHING]
                    cScreen.Content = Nothing
            End Select
        End If
        ' UCDPrices' page before ("") and uAwards' page "1" are the editor's first page, the menu.
        If ValraRex.Globals.PageRequested OrElse ValraRex.AwardsData.MainNoRaise Then
            ValraRex.Globals.PageRequested = False
            ValraRex.AwardsData.MainNoRaise = False
            cScreen.Content = Nothing
        End If
        If ValraRex.AwardsData.vOnlyOnce AndAlso ValraRex.AwardsData.vTabButtons_Entry = ValraRex.AwardsData.TotalAwards_Const_ButtonAwards Then
            ValraRex.AwardsData.vOnlyOnce = False
            cScreen.Content = New ValraRex.uAwards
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
                    cScreen.Content = New ValraRex.UStart
                Case "Artists_Load"
                    cScreen.Content = New Control_Edit_Artists
                Case "Manage"
                    cScreen.Content = New Control_Main
                Case "Editor/Main", "Main Menu", "HelpText", StringTable.GetString(1090250095)
                    cScreen.Content = Nothing
            End Select
        Catch ex As Exception
            CryptoHelper.LogError("Error: " & ex.Message & vbCrLf & ex.ToString)
        End Try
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
        cScreen.Content = New Control_Edit_Artists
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

    Private Sub bCDPrices_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bCDPrices.Click
        cScreen.Content = New ValraRex.UCDPrices
    End Sub

    Private Sub bAwards_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bAwards.Click
        cScreen.Content = New ValraRex.uAwards
    End Sub

    Private Sub bAwardsElements_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bAwardsElements.Click
        cScreen.Content = New ValraRex.UAward_Elements
    End Sub

    Private Sub bBandMembers_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bBandMembers.Click
        cScreen.Content = New ValraRex.UBands
    End Sub

    Private Sub bHistoricalAlbums_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bHistoricalAlbums.Click
        cScreen.Content = New ValraRex.uHistoricalAlbums
    End Sub

    Private Sub bHistoricalSingles_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bHistoricalSingles.Click
        cScreen.Content = New ValraRex.uHistoricalSingles
    End Sub

    ''' <summary>
    ''' The save-database dialog: when the save is done it closes and gives the focus back to its
    ''' Owner.
    ''' </summary>
    Private Sub bSaveDatabase_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bSaveDatabase.Click
        Dim w As New ValraRex.Window1 With {.Owner = Me}
        w.ShowDialog()
    End Sub

End Class
End Namespace
