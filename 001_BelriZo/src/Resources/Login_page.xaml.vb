Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading

''' <summary>
''' The program's main window (App.xaml's StartupUri). It shows the title menu, then whatever page
''' or popup the screens name through the GameState and RecordStore flags, which a timer checks.
''' Pages are made from their XAML by name, the same way the flags name them.
''' </summary>
Partial Public Class Login_page

    Dim WithEvents FlagTimer As New DispatcherTimer
    Dim CurrentPage As String = String.Empty

    Private Sub Login_page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The title menu builds its page names from these.
        If GameState.folder_ = String.Empty Then GameState.folder_ = "/BelriZo;component/"
        If GameState.newgame_ = String.Empty Then GameState.newgame_ = "NewGamePopup.xaml"
        If GameState.loadgame_ = String.Empty Then GameState.loadgame_ = "User_LoadGame.xaml"
        ScreenHost.Content = New User_first
        FlagTimer.Interval = TimeSpan.FromMilliseconds(100)
        FlagTimer.Start()
    End Sub

    ''' <summary>
    ''' Makes the page or window that a XAML name stands for. A window is shown as a popup of this
    ''' one; anything else becomes the page on show.
    ''' </summary>
    Public Sub ShowPage(ByVal name As String)
        Try
            ' A name with no page in it (a hidden name, or folder_ with no page after it) shows nothing.
            If name = String.Empty OrElse name.EndsWith("/") Then Exit Sub
            Dim uri As String = name
            If Not uri.EndsWith(".xaml", StringComparison.OrdinalIgnoreCase) Then uri = uri & ".xaml"
            If uri.IndexOf(";component/", StringComparison.OrdinalIgnoreCase) < 0 Then uri = "/BelriZo;component/" & uri.TrimStart("/"c)
            Dim page As Object = Application.LoadComponent(New Uri(uri, UriKind.Relative))
            If TypeOf page Is Window Then
                ShowPopup(CType(page, Window))
            Else
                ScreenHost.Content = page
                CurrentPage = uri
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & " ** " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The popups disable and refocus their Owner themselves, so each one is shown with this window
    ''' as its Owner.
    ''' </summary>
    Public Sub ShowPopup(ByVal popup As Window)
        popup.Owner = Me
        popup.Show()
    End Sub

    Private Sub ScreenEntry_Click(sender As Object, e As RoutedEventArgs) Handles bHome.Click, bNews.Click, bAlbumProduce.Click, bAlbumRelease.Click, bSingleStart.Click, bSingleReleases.Click, bAllReleases.Click, bCharts.Click, bTopLists.Click, bPeople.Click, bBookTour.Click, bShows.Click, bXFactor.Click, bEurovision.Click, bShowsEurovision.Click, bAwardsFestivals.Click, bDisplayAwards.Click, bStocks.Click, bFinancies.Click, bStaff.Click, bScouting.Click, bStudios.Click, bManufacturers.Click, bDistributors.Click, bAdminStats.Click, bYourProfile.Click, bPreference.Click, bCredits.Click, bEndGame.Click
        ShowPage(CStr(CType(sender, Button).Tag))
    End Sub

    ''' <summary>
    ''' Clears a screen's flag and tells whether it was raised.
    ''' </summary>
    Private Shared Function TakeFlag(ByRef flag As Boolean) As Boolean
        TakeFlag = flag
        flag = False
    End Function

    ''' <summary>
    ''' Each flag is cleared before its page is shown, so a page that raises the flag again while
    ''' loading is shown on the next tick.
    ''' </summary>
    Private Sub FlagTimer_Tick(sender As Object, e As EventArgs) Handles FlagTimer.Tick
        Try
            If TakeFlag(GameState.loadLevel) Then ShowPage(GameState.Level)
            If TakeFlag(GameState.ScreenChanged) Then ShowPage(GameState.CurrentScreen)
            If TakeFlag(GameState.PageRequested) Then ShowPage(GameState.RequestedPage)
            If TakeFlag(GameState.GoTo_CurrentSeason) Then
                Select Case GameState.rm_ShowName
                    Case "X Factor" : ShowPage("User_XFactor.xaml")
                    Case "Junior Eurovision" : ShowPage("User_Eurovision.xaml")
                End Select
            End If
            ' "Up" brings the page on show up again; "Down" (the game is over) takes the game down
            ' to the title menu.
            If TakeFlag(GameState.Refreesh_Visibility) Then
                If GameState.GVisibilty = "Down" Then
                    ScreenMenu.Visibility = Visibility.Collapsed
                    ScreenHost.Content = New User_first
                    CurrentPage = String.Empty
                ElseIf ScreenHost.Content IsNot Nothing Then
                    CType(ScreenHost.Content, FrameworkElement).Visibility = Visibility.Visible
                End If
            End If
            ' The load screen hands back to the title menu, or to the game once a save is loaded.
            If TakeFlag(LoadGameState.OnlyCopyfinishLoadGame) Then
                If LoadGameState.LoadMainWindowAfterSyncFinishState = LoadGameState.PageGamePentagramm Then ScreenMenu.Visibility = Visibility.Visible
                ShowPage(LoadGameState.LoadMainWindowAfterSyncFinishState)
            End If
            ' The new world is built: the game's home screen and the screen entries come up.
            If TakeFlag(RecordStore.NewGameState) Then
                ScreenMenu.Visibility = Visibility.Visible
                ShowPage("User_home.xaml")
            End If
            If TakeFlag(RecordStore.HelpWindowToggle) Then
                Dim help As New frmHelp
                help.TopicNum = RecordStore.CallHelpWindow
                ShowPopup(help)
            End If
            If TakeFlag(RecordStore.PopupPending) Then MsgBox(RecordStore.PopupMessage)
            If TakeFlag(RecordStore.NoticePending) Then MsgBox(RecordStore.NoticeMessage)
            ' Screens that finish a job name the page to go on to with these flags.
            If TakeFlag(RecordStore.NavigationPending) Then ShowPage(RecordStore.NavigationTarget)
            If TakeFlag(RecordStore.StatusChanged) Then ShowPage(RecordStore.StatusMessage)
            If TakeFlag(RecordStore.DataChanged) Then ShowPage(RecordStore.StatusText)
            If TakeFlag(RecordStore.rl) Then ShowPage(RecordStore.rm)
            If TakeFlag(RecordStore.statusflag) Then ShowPage(RecordStore.statustext)
            If TakeFlag(RecordStore.saveNotifySwitch) Then ShowPage(RecordStore.ModuleChoosen)
            If TakeFlag(RecordStore.bTriggerModal) Then ShowPage(RecordStore.sMode)
            If TakeFlag(RecordStore.RefreshYN) Then ShowPage(RecordStore.refresh)
            If TakeFlag(RecordStore.PendingFlag) Then ShowPage(RecordStore.PendingValue)
            ' The charts' release calendar and chart entries name the module to go on to.
            If TakeFlag(RecordStore.MC_SKIP_EVENTS) Then ShowPage(RecordStore.MC_SKIP_TEXT_MDLNAME)
            ' Scouting's "View all Staffs" leads to the staff screen.
            If TakeFlag(RecordStore.CheckTab) Then ShowPage("User_Staff.xaml")
            ' A screen that closes itself hands back to the home screen.
            If TakeFlag(RecordStore.CloseRequested) Then ShowPage("User_home.xaml")
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message & " ** " & ex.ToString)
        End Try
    End Sub

End Class
