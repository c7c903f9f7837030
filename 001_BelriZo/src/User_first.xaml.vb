' Main menu control: each button either opens an external link through Process.Start, opens the
' register window, quits, or picks a page by writing a path into GameState.Level and setting
' GameState.loadLevel. The control never loads that page itself; it leaves the path and the flag
' in shared GameState for other code to read. Several handlers also write the click sound path
' into GameState.ThisSound. Hovering a button writes a one-line hint into DisplayText, chosen on
' GameState.language, and the hint stays until another hover replaces it.
Imports System.Windows.Controls

Partial Public NotInheritable Class User_first
    Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub startup()

    End Sub

    ''' <summary>
    ''' Runs on each load of the control, so every return to this menu resets ThirdPerson and
    ''' closegame to False and sets ThisSound to the click sound path before any button is pressed.
    ''' </summary>
    Private Sub User_first_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        GameState.ThirdPerson = False
        startup()
        GameState.closegame = False
        GameState.ThisSound = GameState.folder_ + "Interface/click1.wav"
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, so no window closing handlers run after this click.
    ''' </summary>
    Private Sub bExit_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles ExitButton.Click
        End
    End Sub

    ''' <summary>
    ''' Level is written before loadLevel, so whenever the flag is seen True the path already names
    ''' the new page.
    ''' </summary>
    Private Sub bNewgame_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles NewGameButton.Click
        GameState.Level = GameState.folder_ + GameState.newgame_
        GameState.loadLevel = True
    End Sub

    ''' <summary>
    ''' Same steps as new game but with loadgame_ as the file name, and this handler also sets
    ''' ThisSound, which new game does not.
    ''' </summary>
    Private Sub bLoadgame_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles LoadGameButton.Click
        GameState.ThisSound = GameState.folder_ + "Interface/click1.wav"
        GameState.Level = GameState.folder_ + GameState.loadgame_
        GameState.loadLevel = True
    End Sub

    ''' <summary>
    ''' The path is folder_ joined with a fixed file name; with folder_ as "Data/", Level becomes
    ''' "Data/User_second.xaml". Settings, credits, mods and leaderboards all send the menu to this
    ''' same page.
    ''' </summary>
    Private Sub bSettings_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles SettingsButton.Click
        GameState.Level = GameState.folder_ + "User_second.xaml"
        GameState.loadLevel = True
    End Sub

    Private Sub ITopimage_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles TopImage.MouseMove
        ' Only a language value equal to "English" takes the first branch; any other value,
        ' including an unset one, takes the Else branch.
        If GameState.language = "English" Then
            DisplayText.Text = "BelriZo is a fast paced game which helps you plan your path to success."
        Else
            DisplayText.Text = "BelriZo is a fast paced game which helps you plan your path to success."
        End If
    End Sub

    Private Sub bNewgame_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles NewGameButton.MouseMove
        If GameState.language = "English" Then
            DisplayText.Text = "Start a new game from the level 1."
        Else
            DisplayText.Text = "Start a new game from the level 1."
        End If
    End Sub

    Private Sub bSettings_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles SettingsButton.MouseMove
        If GameState.language = "English" Then
            DisplayText.Text = "Change graphic settings, control and game preferences."
        Else
            DisplayText.Text = "Change graphic settings, control and game preferences."
        End If
    End Sub

    Private Sub bLoadgame_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles LoadGameButton.MouseMove
        If GameState.language = "English" Then
            DisplayText.Text = "Continue from where you last saved"
        Else
            DisplayText.Text = "Continue from where you last saved"
        End If
    End Sub

    Private Sub bExit_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles ExitButton.MouseMove
        If GameState.language = "English" Then
            DisplayText.Text = "Ready to give up?"
        Else
            DisplayText.Text = "Ready to give up?"
        End If
    End Sub

    ''' <summary>
    ''' The link comes from GameState.facebook and is handed to Process.Start as is.
    ''' </summary>
    Private Sub bFacebooklike_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles FacebookButton.Click
        System.Diagnostics.Process.Start(GameState.facebook)
    End Sub

    Private Sub bFacebooklike_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles FacebookButton.MouseMove
        If GameState.language = "English" Then
            DisplayText.Text = "Facebook page is our social contact with our customers"
        Else
            DisplayText.Text = "Facebook page is our social contact with our customers"
        End If
    End Sub


    ''' <summary>
    ''' Same page as the settings button, with no sound set and the catalog flag left as it is.
    ''' </summary>
    Private Sub bCredits_Click(s As Object, e As System.Windows.RoutedEventArgs) Handles bCredits.Click
        GameState.Level = GameState.folder_ + "User_second.xaml"
        GameState.loadLevel = True
    End Sub


    ''' <summary>
    ''' After the link is started, the hint area is overwritten with the fixed text "Games".
    ''' </summary>
    Private Sub bVisitWebsite_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles bVisitWebsite.Click
        System.Diagnostics.Process.Start(GameState.WebsiteUrl)
        DisplayText.Text = "Games"
    End Sub

    Private Sub bForums_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles ForumsButton.MouseMove
        If GameState.language = "English" Then
            DisplayText.Text = "Collaborate and share your experience with other players"
        Else
            DisplayText.Text = "Collaborate and share your experience with other players"
        End If
    End Sub

    Private Sub bForums_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles ForumsButton.Click
        ' Opens the address held in GameState.ForumsUrl.
        System.Diagnostics.Process.Start(GameState.ForumsUrl)
    End Sub

    ''' <summary>
    ''' Unlike the other hover handlers, this one sets its hint with no language check.
    ''' </summary>
    Private Sub bDownloadMods_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles bDownloadMods.MouseMove
        DisplayText.Text = "Greatly increase the replayability of BelriZo with custom made mods."
    End Sub

    Private Sub bDownloadMods_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles bDownloadMods.Click
        ' Clears ItemCatalog2.CatalogLoaded before switching pages; the settings and credits
        ' buttons go to the same page without touching this flag.
        ItemCatalog2.CatalogLoaded = False
        GameState.ThisSound = GameState.folder_ + "Interface/click1.wav"
        GameState.Level = GameState.folder_ + "User_second.xaml"
        GameState.loadLevel = True
    End Sub

    Private Sub bViewLeaderboards_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles LeaderboardsButton.Click
        ' Repeats the mods button step for step: catalog flag cleared, click sound set, then the
        ' same page path and load flag.
        ItemCatalog2.CatalogLoaded = False
        GameState.ThisSound = GameState.folder_ + "Interface/click1.wav"
        GameState.Level = GameState.folder_ + "User_second.xaml"
        GameState.loadLevel = True
    End Sub

    Private Sub bViewLeaderboards_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles LeaderboardsButton.MouseMove
        If GameState.language = "English" Then
            DisplayText.Text = "What is your rating among your friends?"
        Else
            DisplayText.Text = "What is your rating among your friends?"
        End If
    End Sub

    Private Sub bRegisterAccount_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles RegisterButton.MouseMove
        If GameState.language = "English" Then
            DisplayText.Text = "Register to receive newsletters and bug fixes from the development team. Wellevel® is required to have an account to play online."
        Else
            DisplayText.Text = "Register to receive newsletters and bug fixes from the development team. Wellevel® is required to have an account to play online."
        End If
    End Sub
    ''' <summary>
    ''' Show is modeless, so the menu stays usable while the register window is open.
    ''' </summary>
    Private Sub bRegisterAccount_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles RegisterButton.Click
        ' The register page is the program's own register window, shown over the main window.
        Dim registerWindow As New frmRegisterAccount
        ' Window.GetWindow returns Nothing when this control is not hosted in a window, and the
        ' register window is then shown with no owner.
        registerWindow.Owner = System.Windows.Window.GetWindow(Me)
        registerWindow.Show()
    End Sub


    ''' <summary>
    ''' Like every hover hint here, this text is not cleared when the mouse leaves the button.
    ''' </summary>
    Private Sub bCredits_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles bCredits.MouseMove
        If GameState.language = "English" Then
            DisplayText.Text = "Credits to the people who made this game possible."
        Else
            DisplayText.Text = "Credits to the people who made this game possible."
        End If
    End Sub

End Class
