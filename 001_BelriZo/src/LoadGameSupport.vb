Imports System.Text

''' <summary>
''' What User_LoadGame (a load screen from another program) reads, joined to this game: the saved
''' games are the game's .s2s database files in the program folder (frmLoadNewgame writes its new
''' game's under that name), and the pages it hands back to are this game's title menu and home
''' screen. The game itself writes no .s2s file, so the list stays empty until one is put there.
''' </summary>
Module LoadGameState
    Public ProjectDirectory As String = String.Empty
    Public extensionFileGame As String = ".s2s"
    Public MainLoadFilename As String

    ' The pages the load screen hands back to. The circle and hexagram pages are the other
    ' program's and have no page in this game.
    Public Const PageMainMenue As String = "User_first.xaml"
    Public Const PageGamePentagramm As String = "User_home.xaml"
    Public Const PageGameCircle As String = ""
    Public Const PageGameHexagramm As String = ""
    ''' <summary>
    ''' The page the load screen was opened from: the title menu's Load game.
    ''' </summary>
    Public screen As String = PageMainMenue
    ''' <summary>
    ''' Set with OnlyCopyfinishLoadGame: the main window then shows this page.
    ''' </summary>
    Public LoadMainWindowAfterSyncFinishState As String
    Public OnlyCopyfinishLoadGame As Boolean

    Public MsgLoadSavegame As String = "The game has been loaded."
    Public MsgdeleteAll As String = "Delete all saved games?"
    Public MsgdeleteAllTitel As String = "Delete all"
    Public MsgdeleteAllFinish As String = "All saved games have been deleted."
    Public qloadMsg As String = "Load this game?"
    Public qloadMsgTitel As String = "Load game"

    ''' <summary>
    ''' The load screen's website button opens the game's website.
    ''' </summary>
    Public ReadOnly Property MiletixURL As String
        Get
            Return GameState.WebsiteUrl
        End Get
    End Property
End Module

''' <summary>
''' Loads the chosen save: the game goes on with that database file, as frmLoadNewgame sets it for
''' a new game. LoadProgress reaches 100 when the load is done; the load screen waits for it.
''' </summary>
Module Loadclass
    Public FileNameSavegamPath As String
    Public LoadProgress As Integer

    Public Sub LoadGame()
        LoadProgress = 0
        RecordStore.DBfilename = System.IO.Path.GetFileName(FileNameSavegamPath)
        RecordStore.DBloadedFullPath = True
        LoadProgress = 100
    End Sub
End Module
