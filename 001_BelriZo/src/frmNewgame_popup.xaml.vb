' Declares the private draft fields and WithEvents controls of a multi-page new-game window, and
' clears the shared record arrays held on BatchProcessor. The constructor builds the window from
' its markup. ResetGameData walks every record index from 0 to RecordStore.MaxIndex, blanking text
' and object slots and zeroing numeric slots. It then clears four choice entries that do not
' depend on that bound. Any exception is written through ScoreHelpers.WriteErrorLog instead of
' being raised, so callers get no signal that a reset stopped early.
Imports MySql.Data.MySqlClient
Imports System.Windows.Controls

Partial Public Class frmNewgame_popup
    Inherits System.Windows.Window

    ''' <summary>
    ''' Class-level Dim fields are private to this window and start at their type defaults until
    ''' code assigns them: Nothing for strings, 0 for Integer, Date.MinValue for Date and False for
    ''' Boolean.
    ''' </summary>
    Dim _draftFirstName As String
    Dim _draftSurname As String
    Dim _birthDate As Date
    Dim _draftNationality As String
    Dim _draftGender As String
    Dim _draftCountry As String
    Dim _draftContinent As String
    Dim _draftGenre As String
    Dim _genderChoice As Integer
    Dim _hasArtists As Boolean
    Dim _databasePath As String
    Dim _saveName As String
    Dim _databaseSizeIndex As Integer
    Dim _startDate As Date
    Dim _scoutingEnabled As Boolean
    Dim _balanceEnabled As Boolean
    Dim _autoSaveChoice As String
    Dim _comment As String
    Dim _handleText As String
    Dim _title As String
    Dim _mode As String
    Dim _isPathSet As Boolean
    Dim _nickname As String
    Dim _characterNameText As String
    Dim _maxHandles As Integer
    Dim _personalPageShown As Boolean
    ''' <summary>
    ''' The explicit False initializers give the same value a Boolean field gets by default, so all
    ''' four page flags, including _personalPageShown above, start False when the window is
    ''' constructed.
    ''' </summary>
    Dim _databasePageShown As Boolean = False
    Dim _settingsPageShown As Boolean = False
    Dim _leaderboardPageShown As Boolean = False

    ''' <summary>
    ''' Declaring the controls WithEvents lets methods of this class handle their events with
    ''' Handles clauses instead of adding handlers by hand.
    ''' </summary>
    Friend WithEvents CLabel As Canvas
    Friend WithEvents bLabelClose As Button
    Friend WithEvents bLabelNext As Button
    Friend WithEvents bLabelBack As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents cboGenre As ComboBox
    Friend WithEvents txtCName As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents cboContinent As ComboBox
    Friend WithEvents cboCountry As ComboBox
    Friend WithEvents cboHaveArtists As CheckBox
    Friend WithEvents ICountrybased As Image
    Friend WithEvents bCompanyName As Border
    Friend WithEvents bLabelGenre As Border
    Friend WithEvents bContinentBased As Border
    Friend WithEvents bCountryBased As Border
    Friend WithEvents Label26 As Label
    Friend WithEvents cboExisting As ComboBox
    Friend WithEvents bExisting As Border
    Friend WithEvents chkScouting As CheckBox
    ''' <summary>
    ''' A numeric up/down control from the Xceed WPF Toolkit; its Value property is a nullable Long,
    ''' so code reading it must allow for an empty value.
    ''' </summary>
    Friend WithEvents lStartBalance As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents txtWarning1 As TextBlock
    Friend WithEvents chkEnableBalance As CheckBox
    Friend WithEvents CPersonal As Canvas
    Friend WithEvents txtFirstN As TextBox
    Friend WithEvents txtSurname As TextBox
    Friend WithEvents DAge As DatePicker
    Friend WithEvents txtUserPicture As TextBox
    Friend WithEvents bLocateUserPicture As Button
    Friend WithEvents IuserPicture As Image
    Friend WithEvents bPersonalClose As Button
    Friend WithEvents bPersonalNext As Button
    Friend WithEvents bPersonalBack As Button
    Friend WithEvents CNat As ComboBox
    Friend WithEvents bSurname As Border
    Friend WithEvents bFirstname As Border
    Friend WithEvents bDOB As Border
    Friend WithEvents bNationality As Border
    Friend WithEvents cboGender As ComboBox
    Friend WithEvents bGender As Border
    Friend WithEvents CDatabase As Canvas
    Friend WithEvents bDatabaseClose As Button
    Friend WithEvents bDatabaseNext As Button
    Friend WithEvents bDatabaseBack As Button
    Friend WithEvents txtDataDir As TextBox
    Friend WithEvents CDatabasesize As ComboBox
    Friend WithEvents bBrowse As Button
    Friend WithEvents cbkDefaultData As CheckBox
    Friend WithEvents bDatabasesize As Border
    Friend WithEvents bCustomDB As Border
    Friend WithEvents txtSaveGameName As TextBox
    Friend WithEvents BSaveGamename As Border
    Friend WithEvents chkRealDatabase As CheckBox
    Friend WithEvents lblMaxArtists As Label
    Friend WithEvents lblMaxBands As Label
    Friend WithEvents CSettings As Canvas
    Friend WithEvents bSettingsClose As Button
    Friend WithEvents bSettingsFinish As Button
    Friend WithEvents bSettingsBack As Button
    Friend WithEvents cboAutoSave As ComboBox
    Friend WithEvents REasy As RadioButton
    Friend WithEvents RPound As RadioButton
    Friend WithEvents DStartDate As DatePicker
    Friend WithEvents RNormal As RadioButton
    Friend WithEvents RHard As RadioButton
    Friend WithEvents RDollar As RadioButton
    Friend WithEvents REuro As RadioButton
    Friend WithEvents Label24 As Label
    Friend WithEvents REnable As CheckBox
    Friend WithEvents Label25 As Label
    Friend WithEvents cboFrequency As ComboBox
    Friend WithEvents RDisable As CheckBox
    Friend WithEvents bGamestart As Border
    Friend WithEvents bAutosave As Border
    Friend WithEvents bFrequency As Border
    Friend WithEvents Label2 As Label
    Friend WithEvents CLeaderboard As Canvas
    Friend WithEvents bLoginClose As Button
    Friend WithEvents bCompleteLeaderboard As Button
    Friend WithEvents bBackLogin As Button
    Friend WithEvents txtUsername As TextBox
    Friend WithEvents bCreateAccount As Button
    Friend WithEvents bTOS As Button
    ''' <summary>
    ''' A PasswordBox exposes its text only through the Password property, not through Text or data
    ''' binding.
    ''' </summary>
    Friend WithEvents txtPassword As PasswordBox
    Friend WithEvents chkUseLeaderboard As CheckBox
    Friend WithEvents txtCharacterName As TextBox
    Friend WithEvents bAvailableHandles As Button
    Friend WithEvents cboHandles As ComboBox
    Friend WithEvents lblHandleWarning As Label
    Friend WithEvents bClear As Button

    Dim _connectionsLoaded As Boolean

    ''' <summary>
    ''' InitializeComponent loads the XAML for the window, so it must run before any code touches
    ''' the declared controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Resets every per-record and shared slot to a blank state. String and object slots get
    ''' Nothing, numeric slots get 0 and UnitIsActive gets False. The nested loops cover each fixed
    ''' inner dimension in turn. The arrays must already exist and be large enough for every index
    ''' used here.
    ''' </summary>
    Private Sub ResetGameData()
        Dim index As Integer
        Try
            ' For...To includes its upper bound, so with MaxIndex = 9 the loop clears ten records,
            ' 0 through 9. Any array shorter than MaxIndex + 1 throws at the first missing index.
            ' Records cleared before that point stay cleared and the rest keep their old values.
            For index = 0 To RecordStore.MaxIndex
                BatchProcessor.AccountCodes(index) = Nothing
                BatchProcessor.PrimaryNames(index) = Nothing
                BatchProcessor.AccountTypes(index) = Nothing
                BatchProcessor.TertiaryNames(index) = Nothing
                ' Assigning Nothing to an element of a value type, such as a Date, stores that
                ' type's default value rather than a null.
                BatchProcessor.UnitDates(index) = Nothing
                BatchProcessor.CurrentNames(index) = Nothing
                BatchProcessor.AlternateNames(index) = Nothing
                BatchProcessor.CreditRatings(index) = 0
                BatchProcessor.IncomeRatings(index) = 0
                BatchProcessor.ExpenseRatings(index) = 0
                BatchProcessor.Agility(index) = 0
                ' The inner bound of 11 covers twelve skill slots per record, and the four skill
                ' arrays are cleared together for each slot.
                For skill As Integer = 0 To 11
                    BatchProcessor.UnitSkillLevels(index, skill) = 0
                    BatchProcessor.UnitSkillExperience(index, skill) = 0
                    BatchProcessor.UnitSkillRanks(index, skill) = 0
                    BatchProcessor.UnitSkillFlags(index, skill) = 0
                Next
                BatchProcessor.UnitTitles(index) = Nothing
                BatchProcessor.UnitCosts(index) = 0
                BatchProcessor.UnitHealth(index) = 0
                BatchProcessor.UnitMaxHealth(index) = 0
                BatchProcessor.UnitAttack(index) = 0
                BatchProcessor.UnitDefense(index) = 0
                BatchProcessor.UnitSpeed(index) = 0
                BatchProcessor.UnitMagic(index) = 0
                BatchProcessor.UnitLuck(index) = 0
                BatchProcessor.UnitGold(index) = 0
                BatchProcessor.UnitKills(index) = 0
                BatchProcessor.UnitDeaths(index) = 0
                BatchProcessor.UnitWins(index) = 0
                BatchProcessor.UnitLosses(index) = 0
                BatchProcessor.UnitDraws(index) = 0
                BatchProcessor.UnitTurnsPlayed(index) = 0
                BatchProcessor.UnitGamesPlayed(index) = 0
                BatchProcessor.UnitBestScore(index) = 0
                BatchProcessor.BalanceTotals(index) = 0
                ' Each record has three period columns, 0 to 2, and every ledger and history array
                ' below is cleared across all three.
                For period As Integer = 0 To 2
                    BatchProcessor.History01(index, period) = 0
                    BatchProcessor.DebitTotals(index, period) = 0
                    BatchProcessor.CreditTotals(index, period) = 0
                    BatchProcessor.History04(index, period) = 0
                    BatchProcessor.DeferredDebits(index, period) = 0
                    BatchProcessor.DeferredCredits(index, period) = 0
                    BatchProcessor.AdjustedDebits(index, period) = 0
                    BatchProcessor.AdjustedCredits(index, period) = 0
                    BatchProcessor.History09(index, period) = 0
                    BatchProcessor.History10(index, period) = 0
                    BatchProcessor.History11(index, period) = 0
                    BatchProcessor.History12(index, period) = 0
                    BatchProcessor.History13(index, period) = 0
                    BatchProcessor.ClearingDebits(index, period) = 0
                    BatchProcessor.ClearingCredits(index, period) = 0
                    BatchProcessor.History17(index, period) = 0
                    BatchProcessor.History18(index, period) = 0
                    BatchProcessor.AccruedDebits(index, period) = 0
                    BatchProcessor.AccruedCreditsFirst(index, period) = 0
                    BatchProcessor.AccruedCreditsSecond(index, period) = 0
                    BatchProcessor.History22(index, period) = 0
                    BatchProcessor.History23(index, period) = 0
                    BatchProcessor.ChargebackDebits(index, period) = 0
                    BatchProcessor.DepreciationLedger(index, period) = 0
                    BatchProcessor.History26(index, period) = 0
                    BatchProcessor.History27(index, period) = 0
                    BatchProcessor.History28(index, period) = 0
                    BatchProcessor.ExpenseDebits(index, period) = 0
                    BatchProcessor.GrandTotals(index, period) = 0
                    BatchProcessor.CostLedger(index, period) = 0
                Next
                BatchProcessor.UnitMeta1(index) = 0
                BatchProcessor.StaffLevels(index) = 0
                BatchProcessor.MachineLevels(index) = 0
                BatchProcessor.StorageLevels(index) = 0
                BatchProcessor.MarketingLevels(index) = 0
                BatchProcessor.ResearchLevels(index) = 0
                BatchProcessor.ExpansionLevels(index) = 0
                BatchProcessor.BaseValues(index) = 0
                ' Five category score arrays share four columns per record, 0 to 3.
                For category As Integer = 0 To 3
                    BatchProcessor.CategoryScoresA(index, category) = 0
                    BatchProcessor.CategoryScoresB(index, category) = 0
                    BatchProcessor.CategoryScoresC(index, category) = 0
                    BatchProcessor.CategoryScoresD(index, category) = 0
                    BatchProcessor.CategoryScoresE(index, category) = 0
                Next
                BatchProcessor.UnitNotes1(index) = Nothing
                BatchProcessor.UnitNotes2(index) = Nothing
                BatchProcessor.UnitNotes3(index) = Nothing
                BatchProcessor.UnitNotes4(index) = Nothing
                BatchProcessor.UnitNotes5(index) = Nothing
                BatchProcessor.UnitNotes6(index) = Nothing
                BatchProcessor.Incomes(index) = 0
                BatchProcessor.Bonuses(index) = 0
                BatchProcessor.DemandTotals(index) = 0
                BatchProcessor.Interests(index) = 0
                BatchProcessor.Expenses(index) = 0
                BatchProcessor.UnitIsActive(index) = False
                BatchProcessor.UnitSlot1(index) = 0
                ' The log loop runs from 0 to 500, so it clears 501 entries per record; with ten
                ' records that is 5,010 assignments.
                For line As Integer = 0 To 500
                    BatchProcessor.LogLines(index, line) = Nothing
                Next
                ' These four shared values sit inside the record loop, so they are set to 0 on
                ' every pass. They end at 0 whenever the loop runs at least once. If MaxIndex is
                ' below 0 the body never runs and they keep their previous values.
                BatchProcessor.FirstPercent = 0
                BatchProcessor.RoundNumber = 0
                BatchProcessor.ThirdPercent = 0
                BatchProcessor.FourthPercent = 0
            Next
            ' The choice arrays are cleared over a fixed range of four entries, 0 to 3, separate
            ' from the record count. This loop runs only if the record loop finished without an
            ' exception.
            For index = 0 To 3
                BatchProcessor.ChoiceLabel1(index) = Nothing
                BatchProcessor.ChoiceLabel2(index) = Nothing
                BatchProcessor.ChoiceLabel3(index) = Nothing
                BatchProcessor.ChoiceLabel4(index) = Nothing
                BatchProcessor.ChoiceCount(index) = 0
                BatchProcessor.ChoiceStamp(index) = 0
                BatchProcessor.ChoiceWeight1(index) = 0
                BatchProcessor.ChoiceWeight2(index) = 0
                BatchProcessor.ChoiceWeight3(index) = 0
            Next
        Catch ex As Exception
            ' The log text is two decoded fragments joined with the exception's message and its
            ' full ToString output, which includes the stack trace. The exception is swallowed
            ' here, so the method always returns normally even when the reset stopped partway.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203310940) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        End Try
    End Sub

End Class
