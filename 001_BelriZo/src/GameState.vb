' The game's screen flags, settings and lookup tables that the screens share.
Module GameState
    ' Screen flags: a screen names the page it wants and raises the matching flag.
    Public Level As String
    Public loadLevel As Boolean
    Public folder_ As String
    Public newgame_ As String
    Public loadgame_ As String
    Public CurrentScreen As String
    Public ScreenChanged As Boolean
    Public RequestedPage As String
    Public PageRequested As Boolean
    Public GoTo_CurrentSeason As Boolean
    Public rm_ShowName As String
    Public closegame As Boolean
    Public rk As Boolean
    Public onclick_cancel As Boolean
    Public ReleaseMode As String
    Public ReleaseModeSet As Boolean
    Public SelectedFileDirectory As String
    Public SelectedFilePath As String
    Public GVisibilty As String
    Public Refreesh_Visibility As Boolean
    Public PreviousVisibility As String

    ' Settings.
    Public language As String
    Public gamelanguagemode As String
    Public BackgroundPath As String
    Public ThisSound As String
    Public ThirdPerson As Boolean
    Public facebook As String
    Public WebsiteUrl As String
    Public ForumsUrl As String
    Public current_folder_gb As String
    Public current_file_textures_gb As String
    Public toptime As Integer
    Public tmr_decrease As Integer
    Public Currency As String

    ' Game values. The current date is the game's own, kept in RecordStore.
    Public ReadOnly Property CurrentDate As Date
        Get
            Return RecordStore.CurrentDate
        End Get
    End Property
    Public MaxIndex As Integer = 40
    Public UnitUpperBound As Integer = 3000

    ' Tables.
    Public DayWisePercent(100) As Integer
    Public ReleaseWisePercent(100) As Integer
    Public ItemNames(100) As String
    Public ItemKinds(100) As String
    Public ItemPrices(100) As Long
    Public ItemFactors(100) As Double
    Public country_name(200) As String
    Public country_img(200) As String
    Public link_files(200) As String
    Public link_pattern_material(200) As String
    Public name_pattern_image(200) As String
    Public ProducerNames(270) As String
    Public ProducerCosts(270) As Long
    Public ProducerGenres(270) As String
    Public ProducerStyles(270) As String
    Public ProducerLevels(270) As String
    Public ProducerRegions(270) As String
    Public DefinedGoals(270) As String
    Public DefinedDescriptions(270) As String
    Public DefinedRequirements(270) As String
    Public DefinedStartDates(270) As String
    Public DefinedEndDates(270) As String
    Public DefinedRewardPoints(270) As Long
    Public ArtistFirstNames(2000) As String
    Public ArtistLastNames(2000) As String
    Public BandNames(2000) As String
    Public ArtistSongs(2000, 1000) As String
    Public BandSongs(2000, 1000) As String
    Public temp_ArtistName(10) As String
    Public temp_NoofSongs(10) As Integer
    Public temp_NoofFeatSongs(10) As Integer
    Public PMdata(2) As Double
    Public UOPMdata(2) As Double
    Public ADMSOdata(2) As Double
    Public ADMoSOdata(2) As Double
    Public TVdata(2) As Double
    Public OTdata(2) As Double
    Public RTVdata(2) As Double
    Public ITVdata(2) As Double
    Public UnitNames(3000) As String
    Public UnitDescriptions(3000) As String
    Public UnitPrefix As String
End Module
