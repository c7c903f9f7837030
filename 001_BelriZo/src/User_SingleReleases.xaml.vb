Imports System
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Media
Imports System.Threading.Thread
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation


Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl

    Dim EndDate As Date
    Dim StartDate As Date
    ''' <summary>
    ''' These Date fields start at Date.MinValue. Comparing or subtracting them before assignment
    ''' therefore works from year 1 and raises no error.
    ''' </summary>
    Dim _dateStart As Date
    Dim _dateEnd As Date
    Dim _videoDeadline As Date
    Dim StartDate2 As Date
    Dim ExamDate As Date
    Dim DeadlineDate As Date
    Dim ReviewDate As Date
    Dim _currentDistributor As String
    ''' <summary>
    ''' These per-region values start at 0 for each new instance of the control.
    ''' </summary>
    Dim _lastCostNA As Long
    Dim _lastCostUK As Long
    Dim _lastCostEurope As Long
    Dim _lastCostAsia As Long

    ''' <summary>
    ''' WithEvents fields let Handles clauses bind to whichever control the field currently holds.
    ''' Assigning a different control to the field detaches the handlers from the old one and
    ''' attaches them to the new one. Assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents CFinal As Canvas
    Friend WithEvents Label73 As Label
    Friend WithEvents Label74 As Label
    Friend WithEvents Label75 As Label
    Friend WithEvents Label76 As Label
    Friend WithEvents lblConfirm_name As Label
    Friend WithEvents Label77 As Label
    Friend WithEvents lblConfirm_studio As Label
    Friend WithEvents Label78 As Label
    Friend WithEvents lblConfirm_NArelease As Label
    Friend WithEvents Label79 As Label
    Friend WithEvents lblConfirm_ukrelease As Label
    Friend WithEvents Label80 As Label
    Friend WithEvents lblConfirm_artwork As Label
    Friend WithEvents Label82 As Label
    Friend WithEvents lblConfirm_NAmanu As Label
    Friend WithEvents Label83 As Label
    Friend WithEvents lblConfirm_ukmanu As Label
    Friend WithEvents Label86 As Label
    Friend WithEvents lblConfirm_europemanu As Label
    Friend WithEvents Label88 As Label
    Friend WithEvents lblConfirm_asiamanu As Label
    Friend WithEvents Label84 As Label
    Friend WithEvents bGoBack7 As Button
    Friend WithEvents bComplete As Button
    Friend WithEvents bChange_NArelease As Button
    Friend WithEvents bChange_Ukrelease As Button
    Friend WithEvents bChange_Artwork As Button
    Friend WithEvents bChange_Manufacturer_NA As Button
    Friend WithEvents bChange_Manufacturer_uk As Button
    Friend WithEvents bChange_Manufacturer_europe As Button
    Friend WithEvents bChange_Manufacturer_asia As Button
    Friend WithEvents Label122 As Label
    Friend WithEvents lblFinal_DistributionCosts As Label
    Friend WithEvents bChange_Distributors As Button
    Friend WithEvents Label126 As Label
    Friend WithEvents lblFinal_MarketingCosts As Label
    Friend WithEvents bChange_Marketing As Button
    Friend WithEvents Label144 As Label
    Friend WithEvents lblFinal_Distribution As Label
    Friend WithEvents bChange_PhyDistribution As Button
    Friend WithEvents bExit11 As Button
    Friend WithEvents C1st As Canvas
    Friend WithEvents lblEmailSubject As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblSelect_songmarketing As Label
    Friend WithEvents lblSelect_songcommercial As Label
    Friend WithEvents lblSelect_songquality As Label
    Friend WithEvents lblSelect_songname As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSelect_writers As Label
    Friend WithEvents bBSides As Button
    Friend WithEvents bBack2Aritst As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents lblSelect_Producer As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblSelect_Studio As Label
    Friend WithEvents bExit1 As Button
    Friend WithEvents CArtwork As Canvas
    Friend WithEvents Label20 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents lblArtBudget As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label33 As Label
    ''' <summary>
    ''' ComboBox.SelectedIndex is -1 and SelectedItem is Nothing while no entry is chosen. Code that
    ''' indexes by SelectedIndex has to handle -1.
    ''' </summary>
    Friend WithEvents cboArtbudget As ComboBox
    ''' <summary>
    ''' CheckBox.IsChecked is a Nullable(Of Boolean). For a three-state box it can be Nothing, which
    ''' is neither True nor False.
    ''' </summary>
    Friend WithEvents ckArtCeleb As CheckBox
    Friend WithEvents Label34 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents ckMakevideo As CheckBox
    ''' <summary>
    ''' ListBox.SelectedIndex is -1 when nothing is selected.
    ''' </summary>
    Friend WithEvents lVideotypes As ListBox
    Friend WithEvents ListBoxItem2 As ListBoxItem
    Friend WithEvents ListBoxItem3 As ListBoxItem
    Friend WithEvents ListBoxItem4 As ListBoxItem
    Friend WithEvents ListBoxItem5 As ListBoxItem
    Friend WithEvents ListBoxItem1 As ListBoxItem
    Friend WithEvents ListBoxItem6 As ListBoxItem
    Friend WithEvents ListBoxItem7 As ListBoxItem
    Friend WithEvents ListBoxItem8 As ListBoxItem
    Friend WithEvents ListBoxItem9 As ListBoxItem
    Friend WithEvents ListBoxItem10 As ListBoxItem
    Friend WithEvents ListBoxItem11 As ListBoxItem
    Friend WithEvents ListBoxItem12 As ListBoxItem
    Friend WithEvents Label35 As Label
    Friend WithEvents CboVideoBudget As ComboBox
    Friend WithEvents CkTopDirector As CheckBox
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents lblvideocosts As Label
    Friend WithEvents RDescVideotype As TextBlock
    Friend WithEvents bArtwork As Button
    Friend WithEvents bGoBack2 As Button
    Friend WithEvents Label70 As Label
    ''' <summary>
    ''' TextBox.Text holds whatever the player types. Converting it to a number fails on empty or
    ''' non-numeric text unless the conversion is guarded.
    ''' </summary>
    Friend WithEvents txtCoverLocation As TextBox
    Friend WithEvents bBrowseCover As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents ICoverHelp As Image
    Friend WithEvents bExit4 As Button
    Friend WithEvents cRelease As Canvas
    Friend WithEvents Label66 As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents lblManufacturetime_NA As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents lblManufacturetime_uk As Label
    ''' <summary>
    ''' Each day slot is a triple of CDayN canvas, lblDayN label and bSelectN button, numbered 1 to
    ''' 30. Code that walks the slots by number relies on all three members existing for every N.
    ''' </summary>
    Friend WithEvents CDay1 As Canvas
    Friend WithEvents lblDay1 As Label
    Friend WithEvents bSelect1 As Button
    Friend WithEvents CDay2 As Canvas
    Friend WithEvents lblDay2 As Label
    Friend WithEvents bSelect2 As Button
    Friend WithEvents CDay3 As Canvas
    Friend WithEvents lblDay3 As Label
    Friend WithEvents bSelect3 As Button
    Friend WithEvents CDay4 As Canvas
    Friend WithEvents lblDay4 As Label
    Friend WithEvents bSelect4 As Button
    Friend WithEvents CDay5 As Canvas
    Friend WithEvents lblDay5 As Label
    Friend WithEvents bSelect5 As Button
    Friend WithEvents CDay6 As Canvas
    Friend WithEvents lblDay6 As Label
    Friend WithEvents bSelect6 As Button
    Friend WithEvents CDay7 As Canvas
    Friend WithEvents lblDay7 As Label
    Friend WithEvents bSelect7 As Button
    Friend WithEvents CDay8 As Canvas
    Friend WithEvents lblDay8 As Label
    Friend WithEvents bSelect8 As Button
    Friend WithEvents CDay9 As Canvas
    Friend WithEvents lblDay9 As Label
    Friend WithEvents bSelect9 As Button
    Friend WithEvents CDay10 As Canvas
    Friend WithEvents lblDay10 As Label
    Friend WithEvents bSelect10 As Button
    Friend WithEvents CDay11 As Canvas
    Friend WithEvents lblDay11 As Label
    Friend WithEvents bSelect11 As Button
    Friend WithEvents CDay12 As Canvas
    Friend WithEvents lblDay12 As Label
    Friend WithEvents bSelect12 As Button
    Friend WithEvents CDay13 As Canvas
    Friend WithEvents lblDay13 As Label
    Friend WithEvents bSelect13 As Button
    Friend WithEvents CDay14 As Canvas
    Friend WithEvents lblDay14 As Label
    Friend WithEvents bSelect14 As Button
    Friend WithEvents CDay15 As Canvas
    Friend WithEvents lblDay15 As Label
    Friend WithEvents bSelect15 As Button
    Friend WithEvents CDay16 As Canvas
    Friend WithEvents lblDay16 As Label
    Friend WithEvents bSelect16 As Button
    Friend WithEvents CDay17 As Canvas
    Friend WithEvents lblDay17 As Label
    Friend WithEvents bSelect17 As Button
    Friend WithEvents CDay18 As Canvas
    Friend WithEvents lblDay18 As Label
    Friend WithEvents bSelect18 As Button
    Friend WithEvents CDay19 As Canvas
    Friend WithEvents lblDay19 As Label
    Friend WithEvents bSelect19 As Button
    Friend WithEvents CDay20 As Canvas
    Friend WithEvents lblDay20 As Label
    Friend WithEvents bSelect20 As Button
    Friend WithEvents CDay21 As Canvas
    Friend WithEvents lblDay21 As Label
    Friend WithEvents bSelect21 As Button
    Friend WithEvents CDay22 As Canvas
    Friend WithEvents lblDay22 As Label
    Friend WithEvents bSelect22 As Button
    Friend WithEvents CDay23 As Canvas
    Friend WithEvents lblDay23 As Label
    Friend WithEvents bSelect23 As Button
    Friend WithEvents CDay24 As Canvas
    Friend WithEvents lblDay24 As Label
    Friend WithEvents bSelect24 As Button
    Friend WithEvents CDay25 As Canvas
    Friend WithEvents lblDay25 As Label
    Friend WithEvents bSelect25 As Button
    Friend WithEvents CDay26 As Canvas
    Friend WithEvents lblDay26 As Label
    Friend WithEvents bSelect26 As Button
    Friend WithEvents CDay27 As Canvas
    Friend WithEvents lblDay27 As Label
    Friend WithEvents bSelect27 As Button
    Friend WithEvents CDay28 As Canvas
    Friend WithEvents lblDay28 As Label
    Friend WithEvents bSelect28 As Button
    Friend WithEvents CDay29 As Canvas
    Friend WithEvents lblDay29 As Label
    Friend WithEvents bSelect29 As Button
    Friend WithEvents CDay30 As Canvas
    Friend WithEvents lblDay30 As Label
    Friend WithEvents bSelect30 As Button
    Friend WithEvents Label39 As Label
    Friend WithEvents Label81 As Label
    Friend WithEvents lblNArelease As Label
    Friend WithEvents lblUKrelease As Label
    Friend WithEvents bReleases As Button
    Friend WithEvents bGoBack3 As Button
    Friend WithEvents bBackward As Button
    Friend WithEvents bForward As Button
    Friend WithEvents bExit5 As Button
    Friend WithEvents CDistributors As Canvas
    Friend WithEvents Label4 As Label
    Friend WithEvents Label87 As Label
    Friend WithEvents Label89 As Label
    Friend WithEvents Label91 As Label
    Friend WithEvents Label92 As Label
    Friend WithEvents Label100 As Label
    Friend WithEvents lblResponse As Label
    Friend WithEvents Label108 As Label
    Friend WithEvents Label115 As Label
    Friend WithEvents bMovetoMarketing As Button
    Friend WithEvents bGoBack4 As Button
    Friend WithEvents lblMarketshare As Label
    Friend WithEvents Label93 As Label
    Friend WithEvents bShareOffer As Button
    Friend WithEvents Label95 As Label
    Friend WithEvents lblShareDemand As Label
    Friend WithEvents Label97 As Label
    ''' <summary>
    ''' lDistributorsConfirmed and lDistributors are separate ListBoxes. Adding an item to one does
    ''' not remove it from the other.
    ''' </summary>
    Friend WithEvents lDistributorsConfirmed As ListBox
    Friend WithEvents lDistributors As ListBox
    Friend WithEvents Label98 As Label
    Friend WithEvents Label99 As Label
    Friend WithEvents Label101 As Label
    Friend WithEvents lblAgreedCut As Label
    Friend WithEvents Label125 As Label
    Friend WithEvents lblPriceofCD As Label
    Friend WithEvents Label128 As Label
    Friend WithEvents bDigitalAskMarketing As Button
    ''' <summary>
    ''' txtDisShare is a free-text TextBox, so its content can be empty or non-numeric even when it
    ''' is only changed through the up and down buttons.
    ''' </summary>
    Friend WithEvents txtDisShare As TextBox
    Friend WithEvents bDisShare_Down As Button
    Friend WithEvents bDisShare_Up As Button
    Friend WithEvents Label127 As Label
    Friend WithEvents bExit6 As Button
    Friend WithEvents cPhysicalDistribution As Canvas
    Friend WithEvents Label90 As Label
    Friend WithEvents Label94 As Label
    Friend WithEvents bNextDdis As Button
    Friend WithEvents bBack10 As Button
    Friend WithEvents Label96 As Label
    Friend WithEvents Label104 As Label
    ''' <summary>
    ''' Slider.Value is a Double. It is kept between Minimum and Maximum, but it is not snapped to
    ''' whole numbers unless IsSnapToTickEnabled and tick settings say so. CLng of a value like 2.5
    ''' yields 2.
    ''' </summary>
    Friend WithEvents SNACDDistribution As Slider
    Friend WithEvents lblRadioCDs_NA As Label
    Friend WithEvents bConsultNA As Button
    Friend WithEvents Label106 As Label
    Friend WithEvents Label107 As Label
    Friend WithEvents SUKCDDistribution As Slider
    Friend WithEvents lblRadioCDs_uk As Label
    Friend WithEvents bConsultUK As Button
    Friend WithEvents Label110 As Label
    Friend WithEvents Label111 As Label
    Friend WithEvents SEuropeCDDistribution As Slider
    Friend WithEvents lblRadioCDs_europe As Label
    Friend WithEvents bConsultEurope As Button
    Friend WithEvents Label113 As Label
    Friend WithEvents Label114 As Label
    Friend WithEvents SAsiaCDDistribution As Slider
    Friend WithEvents lblRadioCDs_asia As Label
    Friend WithEvents bConsultAsia As Button
    Friend WithEvents lblDis_NACosts As Label
    Friend WithEvents lblDis_UKCosts As Label
    Friend WithEvents lblDis_EuropeCosts As Label
    Friend WithEvents lblDis_AsiaCosts As Label
    Friend WithEvents Label105 As Label
    ''' <summary>
    ''' sRadioMarketing.Value is a Double with the same rounding rule when it is converted to a
    ''' whole-number cost.
    ''' </summary>
    Friend WithEvents sRadioMarketing As Slider
    Friend WithEvents lbl12 As Label
    Friend WithEvents Label109 As Label
    Friend WithEvents lblRadiocostsNA As Label
    Friend WithEvents Label116 As Label
    Friend WithEvents lblRadiocostsUK As Label
    Friend WithEvents Label118 As Label
    Friend WithEvents lblRadiocostsEurope As Label
    Friend WithEvents Label120 As Label
    Friend WithEvents lblRadiocostsAsia As Label
    Friend WithEvents Label102 As Label
    Friend WithEvents lblDistributionTotal As Label
    Friend WithEvents lblRadioMarketing As Label
    Friend WithEvents bExit7 As Button
    Friend WithEvents IRadiohelp1 As Image
    Friend WithEvents IRadiohelp2 As Image
    Friend WithEvents IRadiohelp3 As Image
    Friend WithEvents IRadiohelp4 As Image
    Friend WithEvents CMarketing As Canvas
    Friend WithEvents Label112 As Label
    Friend WithEvents Label117 As Label
    Friend WithEvents bMarketingbudget As Button
    Friend WithEvents bBackMarketing As Button
    Friend WithEvents Label119 As Label
    Friend WithEvents Label121 As Label
    Friend WithEvents Label123 As Label
    Friend WithEvents Label124 As Label
    Friend WithEvents Label129 As Label
    Friend WithEvents Label131 As Label
    Friend WithEvents Label132 As Label
    Friend WithEvents lblMarkTotalcost As Label
    Friend WithEvents TextBlock1 As TextBlock
    Friend WithEvents TextBlock2 As TextBlock
    Friend WithEvents TextBlock3 As TextBlock
    Friend WithEvents bBudgetTV_MarkTeam As Button
    Friend WithEvents bBudgetNews_MarkTeam As Button
    Friend WithEvents bBudgetWeb_MarkTeam As Button
    ''' <summary>
    ''' The marketing budget TextBoxes accept any typed text, so empty or non-numeric input must be
    ''' handled wherever their values are parsed.
    ''' </summary>
    Friend WithEvents txtWebBudget As TextBox
    Friend WithEvents bWebBudget_Down As Button
    Friend WithEvents bWebBudget_Up As Button
    Friend WithEvents lblCurrency3 As Label
    Friend WithEvents txtTVBudget As TextBox
    Friend WithEvents bTVBudget_Down As Button
    Friend WithEvents bTVBudget_Up As Button
    Friend WithEvents lblCurrency1 As Label
    Friend WithEvents txtNewsbudget As TextBox
    Friend WithEvents bNewsbudget_Down As Button
    Friend WithEvents bNewsbudget_Up As Button
    Friend WithEvents lblCurrency2 As Label
    Friend WithEvents bExit8 As Button
    Friend WithEvents CDistributionPhysical As Canvas
    Friend WithEvents Label103 As Label
    Friend WithEvents Label135 As Label
    Friend WithEvents bDistributionPhy As Button
    Friend WithEvents bDistPhy_back As Button
    Friend WithEvents Label137 As Label
    Friend WithEvents Label139 As Label
    ''' <summary>
    ''' Each of the four distributor ComboBoxes reports SelectedIndex -1 while nothing is chosen.
    ''' </summary>
    Friend WithEvents cboDist1 As ComboBox
    Friend WithEvents Label141 As Label
    Friend WithEvents lblDist_Capacity1 As Label
    Friend WithEvents Label145 As Label
    Friend WithEvents lblDist_SingleCost1 As Label
    Friend WithEvents Label147 As Label
    Friend WithEvents lblDist_Total1 As Label
    Friend WithEvents Label149 As Label
    Friend WithEvents Label150 As Label
    Friend WithEvents cboDist2 As ComboBox
    Friend WithEvents Label151 As Label
    Friend WithEvents lblDist_Capacity2 As Label
    Friend WithEvents Label153 As Label
    Friend WithEvents lblDist_SingleCost2 As Label
    Friend WithEvents Label155 As Label
    Friend WithEvents lblDist_Total2 As Label
    Friend WithEvents Label157 As Label
    Friend WithEvents Label158 As Label
    Friend WithEvents cboDist3 As ComboBox
    Friend WithEvents Label159 As Label
    Friend WithEvents lblDist_Capacity3 As Label
    Friend WithEvents Label161 As Label
    Friend WithEvents lblDist_SingleCost3 As Label
    Friend WithEvents Label163 As Label
    Friend WithEvents lblDist_Total3 As Label
    Friend WithEvents Label165 As Label
    Friend WithEvents Label166 As Label
    Friend WithEvents cboDist4 As ComboBox
    Friend WithEvents Label167 As Label
    Friend WithEvents lblDist_Capacity4 As Label
    Friend WithEvents Label169 As Label
    Friend WithEvents lblDist_SingleCost4 As Label
    Friend WithEvents Label171 As Label
    Friend WithEvents lblDist_Total4 As Label
    Friend WithEvents Label173 As Label
    Friend WithEvents lblDist_Cost As Label
    Friend WithEvents bExit10 As Button
    Friend WithEvents CBSides As Canvas
    Friend WithEvents Label10 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents bSelectArtwork As Button
    Friend WithEvents bGoBackBSides As Button
    Friend WithEvents lBSides As ListBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents lblBside_SongMark As Label
    Friend WithEvents lblBside_SongComm As Label
    Friend WithEvents lblBside_SongQuality As Label
    Friend WithEvents lblBside_SongTitle As Label
    Friend WithEvents bSelectBside1 As Button
    Friend WithEvents Label24 As Label
    Friend WithEvents lblBside1 As Label
    Friend WithEvents bSelectBside As Button
    Friend WithEvents Label28 As Label
    Friend WithEvents lblBside2 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents lblBside_SongProducer As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents lblBside_Collaboration As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents lblBside_Remix As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents bClear1 As Button
    Friend WithEvents bClear2 As Button
    Friend WithEvents bExit2 As Button
    Friend WithEvents cManufacture As Canvas
    Friend WithEvents Label21 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    ''' <summary>
    ''' Each regional manufacturer ComboBox reports SelectedIndex -1 while nothing is chosen.
    ''' </summary>
    Friend WithEvents cboManuNA As ComboBox
    Friend WithEvents cboManuUK As ComboBox
    Friend WithEvents cboManuEurope As ComboBox
    Friend WithEvents cboManuAsia As ComboBox
    Friend WithEvents Label43 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents Label46 As Label
    ''' <summary>
    ''' The Track sliders report a Double Value that stays between their own Minimum and Maximum.
    ''' </summary>
    Friend WithEvents TrackNA As Slider
    Friend WithEvents TrackUk As Slider
    Friend WithEvents TrackEurope As Slider
    Friend WithEvents TrackAsia As Slider
    Friend WithEvents lblCostAsia As Label
    Friend WithEvents Label55 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents Label58 As Label
    Friend WithEvents lblCosteurope As Label
    Friend WithEvents lblCostUk As Label
    Friend WithEvents lblCostNA As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents lblTotalcostsDis As Label
    Friend WithEvents Label72 As Label
    Friend WithEvents bGoBack5 As Button
    Friend WithEvents bManufacture As Button
    ''' <summary>
    ''' These quantity TextBoxes can hold text the player typed directly, not only values set by the
    ''' up and down buttons.
    ''' </summary>
    Friend WithEvents txtNA_Manufacture As TextBox
    Friend WithEvents bNA_Manufacture_Down As Button
    Friend WithEvents bNA_Manufacture_UP As Button
    Friend WithEvents txtUK_Manufacture As TextBox
    Friend WithEvents bUK_Manufacture_Down As Button
    Friend WithEvents bUK_Manufacture_UP As Button
    Friend WithEvents txtEurope_Manufacture As TextBox
    Friend WithEvents bEurope_Manufacture_Down As Button
    Friend WithEvents bEurope_Manufacture_Up As Button
    Friend WithEvents txtAsia_Manufacture As TextBox
    Friend WithEvents bAsia_Manufacture_Down As Button
    Friend WithEvents bAsia_Manufacture_Up As Button
    Friend WithEvents bExit3 As Button
    Friend WithEvents bAskMarketingNumbers As Button
    Friend WithEvents bManuDetails As Button
    Friend WithEvents bAlbumData As Button
    Friend WithEvents CManu_details As Canvas
    Friend WithEvents lManufacturers As ListBox
    ''' <summary>
    ''' cboRegions and cboSize return -1 from SelectedIndex until an entry is picked.
    ''' </summary>
    Friend WithEvents cboRegions As ComboBox
    Friend WithEvents lblManuview_charge As Label
    Friend WithEvents Label53 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents Label59 As Label
    Friend WithEvents Label65 As Label
    Friend WithEvents lblManuview_quality As Label
    Friend WithEvents lblManuview_output As Label
    Friend WithEvents lblManuview_size As Label
    Friend WithEvents lblManuview_label As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents Label85 As Label
    Friend WithEvents cboSize As ComboBox
    Friend WithEvents CAlbumData As Canvas
    Friend WithEvents Label50 As Label
    Friend WithEvents lblLast_NA As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents lblLast_UK As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents lblLast_Europe As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents lblLast_Asia As Label
End Class
