Imports MySql.Data.MySqlClient
Imports System.Windows.Controls

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class User_People
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' Each field mirrors a named element in the markup, as the DesignerGenerated attribute marks
    ''' this class as designer output, so controls are added or renamed in the XAML rather than
    ''' here. Being WithEvents, assigning a different instance to a field moves any Handles-clause
    ''' handlers to that instance.
    ''' </summary>
    Friend WithEvents cMain As Canvas
    Friend WithEvents bCelebrities As Button
    Friend WithEvents bProducers As Button
    Friend WithEvents bWriters As Button
    Friend WithEvents bCeos As Button
    Friend WithEvents bPeopleStats As Button
    ''' <summary>
    ''' The celebrity page. The nationality and gender combo boxes narrow lCelebrities, and the
    ''' labels below show the selected person's details.
    ''' </summary>
    Friend WithEvents cCelebrities As Canvas
    Friend WithEvents label1 As Label
    Friend WithEvents lCelebrities As ListBox
    Friend WithEvents cboCelebrityNationality As ComboBox
    Friend WithEvents label2 As Label
    Friend WithEvents cboCelebrityGender As ComboBox
    Friend WithEvents label3 As Label
    Friend WithEvents label4 As Label
    Friend WithEvents lblCelebrityName As Label
    Friend WithEvents label6 As Label
    Friend WithEvents lblCelebrityAge As Label
    Friend WithEvents label8 As Label
    Friend WithEvents lblCelebrityGender As Label
    Friend WithEvents label10 As Label
    Friend WithEvents lblCelebrityContinent As Label
    Friend WithEvents label12 As Label
    Friend WithEvents lblCelebrityCountry As Label
    Friend WithEvents label14 As Label
    Friend WithEvents label81 As Label
    ''' <summary>
    ''' Each trait appears twice, as a ProgressBar and as a Label, so a change to how one trait is
    ''' shown has to update both controls.
    ''' </summary>
    Friend WithEvents pCelebrityAbility As ProgressBar
    Friend WithEvents lblCelebrityAbility As Label
    Friend WithEvents label83 As Label
    Friend WithEvents pCelebrityCharisma As ProgressBar
    Friend WithEvents lblCelebrityCharisma As Label
    Friend WithEvents label85 As Label
    Friend WithEvents pCelebrityVisual As ProgressBar
    Friend WithEvents lblCelebrityVisual As Label
    Friend WithEvents label87 As Label
    Friend WithEvents pCelebrityAttitude As ProgressBar
    Friend WithEvents lblCelebrityAttitude As Label
    Friend WithEvents lCelebrityRoles As ListBox
    Friend WithEvents label15 As Label
    Friend WithEvents label16 As Label
    Friend WithEvents label17 As Label
    ''' <summary>
    ''' The contract block shows the show, role, series and salary of the celebrity's current
    ''' contract.
    ''' </summary>
    Friend WithEvents lblCelebrityShowContracted As Label
    Friend WithEvents label19 As Label
    Friend WithEvents lblCelebrityMoney As Label
    Friend WithEvents label21 As Label
    Friend WithEvents lblCelebrityContractRole As Label
    Friend WithEvents label23 As Label
    Friend WithEvents lblCelebrityContractSeries As Label
    Friend WithEvents label25 As Label
    Friend WithEvents lblCelebritySeriesRemaining As Label
    Friend WithEvents label5 As Label
    Friend WithEvents lblCelebrityContractSalary As Label
    Friend WithEvents bGoBack1 As Button
    ''' <summary>
    ''' The producer page uses the same filter-and-detail layout as the celebrity page. Its traits
    ''' are ability, marketing, quality and commercial.
    ''' </summary>
    Friend WithEvents cProducers As Canvas
    Friend WithEvents label7 As Label
    Friend WithEvents lProducers As ListBox
    Friend WithEvents cboProducerNationality As ComboBox
    Friend WithEvents label9 As Label
    Friend WithEvents cboProducerGender As ComboBox
    Friend WithEvents label11 As Label
    Friend WithEvents label13 As Label
    Friend WithEvents lblProducerName As Label
    Friend WithEvents label20 As Label
    Friend WithEvents lblProducerAge As Label
    Friend WithEvents label24 As Label
    Friend WithEvents lblProducerGender As Label
    Friend WithEvents label27 As Label
    Friend WithEvents lblProducerContinent As Label
    Friend WithEvents label29 As Label
    Friend WithEvents lblProducerCountry As Label
    Friend WithEvents label31 As Label
    Friend WithEvents label32 As Label
    Friend WithEvents pProducerAbility As ProgressBar
    Friend WithEvents lblProducerAbility As Label
    Friend WithEvents label34 As Label
    Friend WithEvents pProducerMarketing As ProgressBar
    Friend WithEvents lblProducerMarketing As Label
    Friend WithEvents label36 As Label
    Friend WithEvents pProducerQuality As ProgressBar
    Friend WithEvents lblProducerQuality As Label
    Friend WithEvents label38 As Label
    Friend WithEvents pProducerCommercial As ProgressBar
    Friend WithEvents lblProducerCommercial As Label
    Friend WithEvents lblProducerRoyaltyRate As Label
    Friend WithEvents label42 As Label
    Friend WithEvents lblProducerMoney As Label
    Friend WithEvents label43 As Label
    Friend WithEvents lblProducerGold As Label
    Friend WithEvents label45 As Label
    Friend WithEvents lblProducerPlat As Label
    Friend WithEvents label47 As Label
    Friend WithEvents lblProducerAwards As Label
    Friend WithEvents label49 As Label
    Friend WithEvents bGoBack2 As Button
    ''' <summary>
    ''' The writer page has no ability trait, unlike producers. Its combo box and label names use
    ''' the plural "Writers" prefix, so look up members by that exact spelling.
    ''' </summary>
    Friend WithEvents cWriters As Canvas
    Friend WithEvents label68 As Label
    Friend WithEvents lWriters As ListBox
    Friend WithEvents cboWritersNationality As ComboBox
    Friend WithEvents label69 As Label
    Friend WithEvents cboWritersGender As ComboBox
    Friend WithEvents label70 As Label
    Friend WithEvents label71 As Label
    Friend WithEvents lblWritersName As Label
    Friend WithEvents label73 As Label
    Friend WithEvents lblWritersAge As Label
    Friend WithEvents label75 As Label
    Friend WithEvents lblWritersGender As Label
    Friend WithEvents label77 As Label
    Friend WithEvents lblWritersContinent As Label
    Friend WithEvents label79 As Label
    Friend WithEvents lblWritersCountry As Label
    Friend WithEvents label82 As Label
    Friend WithEvents label88 As Label
    Friend WithEvents pWritersMarketing As ProgressBar
    Friend WithEvents lblWritersMarketing As Label
    Friend WithEvents label90 As Label
    Friend WithEvents pWritersQuality As ProgressBar
    Friend WithEvents lblWritersQuality As Label
    Friend WithEvents label92 As Label
    Friend WithEvents pWritersCommercial As ProgressBar
    Friend WithEvents lblWritersCommercial As Label
    Friend WithEvents lblWritersRoyalty As Label
    Friend WithEvents label95 As Label
    Friend WithEvents lblWritersMoney As Label
    Friend WithEvents label97 As Label
    Friend WithEvents lblWritersGold As Label
    Friend WithEvents label63 As Label
    Friend WithEvents lblWritersPlat As Label
    Friend WithEvents label65 As Label
    Friend WithEvents lblWritersFee As Label
    Friend WithEvents label22 As Label
    Friend WithEvents label18 As Label
    Friend WithEvents lblWritersGenre As Label
    Friend WithEvents bGoBack3 As Button
    ''' <summary>
    ''' The executive page. "Temprement" is spelled this way in both control names, and any code
    ''' that refers to them must use the same spelling.
    ''' </summary>
    Friend WithEvents cCeo As Canvas
    Friend WithEvents label26 As Label
    Friend WithEvents lCeos As ListBox
    Friend WithEvents cboCeoNationality As ComboBox
    Friend WithEvents label28 As Label
    Friend WithEvents cboCeoGender As ComboBox
    Friend WithEvents label30 As Label
    Friend WithEvents label33 As Label
    Friend WithEvents lblCeoName As Label
    Friend WithEvents label37 As Label
    Friend WithEvents lblCeoAge As Label
    Friend WithEvents label40 As Label
    Friend WithEvents lblCeoGender As Label
    Friend WithEvents label44 As Label
    Friend WithEvents lblCeoContinent As Label
    Friend WithEvents label48 As Label
    Friend WithEvents lblCeoCountry As Label
    Friend WithEvents label51 As Label
    Friend WithEvents label52 As Label
    Friend WithEvents pCeoTemprement As ProgressBar
    Friend WithEvents lblCeoTemprement As Label
    Friend WithEvents label54 As Label
    Friend WithEvents pCeoFinancial As ProgressBar
    Friend WithEvents lblCeoFinancial As Label
    Friend WithEvents label56 As Label
    Friend WithEvents pCeoCreativity As ProgressBar
    Friend WithEvents lblCeoCreativity As Label
    Friend WithEvents lblCeoSalary As Label
    Friend WithEvents label59 As Label
    Friend WithEvents lblCeoMoney As Label
    Friend WithEvents label61 As Label
    Friend WithEvents label35 As Label
    Friend WithEvents pCeoLikability As ProgressBar
    Friend WithEvents lblCeoLikability As Label
    Friend WithEvents label41 As Label
    Friend WithEvents pCeoRashness As ProgressBar
    Friend WithEvents lblCeoRashness As Label
    Friend WithEvents bGoBack4 As Button
    ''' <summary>
    ''' The statistics page. Each combo box chooses the genre or label that the label next to it
    ''' counts. The gender and role totals have no selector of their own.
    ''' </summary>
    Friend WithEvents cStats As Canvas
    Friend WithEvents label39 As Label
    Friend WithEvents label53 As Label
    Friend WithEvents label57 As Label
    Friend WithEvents lblArtistStats1 As Label
    Friend WithEvents label46 As Label
    Friend WithEvents lblArtistStats2 As Label
    Friend WithEvents label55 As Label
    Friend WithEvents lblArtistStats3 As Label
    Friend WithEvents label62 As Label
    Friend WithEvents lblArtistStats4 As Label
    Friend WithEvents label66 As Label
    Friend WithEvents cboArtistGenres As ComboBox
    Friend WithEvents lblArtistStatsGenre As Label
    Friend WithEvents label72 As Label
    Friend WithEvents label50 As Label
    Friend WithEvents lblTotalArtistsSigned As Label
    Friend WithEvents bGoBack5 As Button
    Friend WithEvents label58 As Label
    Friend WithEvents label60 As Label
    Friend WithEvents cboBandGenre As ComboBox
    Friend WithEvents lblTotalBandsGenre As Label
    Friend WithEvents label67 As Label
    Friend WithEvents label74 As Label
    Friend WithEvents label76 As Label
    Friend WithEvents cboLabelsArtists As ComboBox
    Friend WithEvents lblTotalLabelsArtists As Label
    Friend WithEvents label80 As Label
    Friend WithEvents label84 As Label
    Friend WithEvents cboLabelsBands As ComboBox
    Friend WithEvents lblTotalLabelsBands As Label
    Friend WithEvents label89 As Label
    Friend WithEvents label64 As Label
    Friend WithEvents lblMaleArtists As Label
    Friend WithEvents label86 As Label
    Friend WithEvents lblFemaleArtists As Label
    Friend WithEvents label78 As Label
    Friend WithEvents lblTotalSingers As Label
    Friend WithEvents label93 As Label
    Friend WithEvents lblTotalRappers As Label
    Friend WithEvents label96 As Label
    Friend WithEvents lblTotalDJs As Label
    Friend WithEvents label99 As Label
    Friend WithEvents lblTotalGuitarists As Label
    Friend WithEvents label101 As Label
    Friend WithEvents lblTotalBassists As Label
    Friend WithEvents label103 As Label
    Friend WithEvents lblTotalKeyboards As Label
    Friend WithEvents label91 As Label
    Friend WithEvents lblTotalDrummers As Label

    ''' <summary>
    ''' A class-level Dim is Private. The field starts as False.
    ''' </summary>
    Dim _isInitialized As Boolean

    ''' <summary>
    ''' Every control field is Nothing until InitializeComponent returns, so this call must stay
    ''' first and no control may be touched before it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
