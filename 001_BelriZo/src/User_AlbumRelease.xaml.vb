<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector
    ''' <summary>
    ''' Every field from here down to bAutoSelect is a Friend WithEvents control reference. WPF sets
    ''' each one through IComponentConnector.Connect while InitializeComponent loads the markup, so
    ''' they are Nothing before that call. Renaming a field breaks every Handles clause that names
    ''' it. Assigning a new instance moves those handlers onto the new instance.
    ''' </summary>
    Friend WithEvents CArtwork As System.Windows.Controls.Canvas
    Friend WithEvents Label20 As System.Windows.Controls.Label
    Friend WithEvents Label25 As System.Windows.Controls.Label
    Friend WithEvents Label27 As System.Windows.Controls.Label
    Friend WithEvents lblArtBudget As System.Windows.Controls.Label
    Friend WithEvents Label31 As System.Windows.Controls.Label
    Friend WithEvents Label33 As System.Windows.Controls.Label
    Friend WithEvents cboArtbudget As System.Windows.Controls.ComboBox
    Friend WithEvents ckArtCeleb As System.Windows.Controls.CheckBox
    Friend WithEvents Label34 As System.Windows.Controls.Label
    Friend WithEvents bArtwork As System.Windows.Controls.Button
    Friend WithEvents bGoBack4 As System.Windows.Controls.Button
    Friend WithEvents Label3 As System.Windows.Controls.Label
    Friend WithEvents txtCoverLocation As System.Windows.Controls.TextBox
    Friend WithEvents bBrowseCover As System.Windows.Controls.Button
    Friend WithEvents bExit2 As System.Windows.Controls.Button
    Friend WithEvents cManufacture As System.Windows.Controls.Canvas
    Friend WithEvents Label29 As System.Windows.Controls.Label
    Friend WithEvents Label35 As System.Windows.Controls.Label
    Friend WithEvents Label36 As System.Windows.Controls.Label
    Friend WithEvents Label39 As System.Windows.Controls.Label
    Friend WithEvents Label40 As System.Windows.Controls.Label
    Friend WithEvents Label41 As System.Windows.Controls.Label
    Friend WithEvents Label42 As System.Windows.Controls.Label
    Friend WithEvents cboManuNA As System.Windows.Controls.ComboBox
    Friend WithEvents cboManuUK As System.Windows.Controls.ComboBox
    Friend WithEvents cboManuEurope As System.Windows.Controls.ComboBox
    Friend WithEvents cboManuAsia As System.Windows.Controls.ComboBox
    Friend WithEvents Label43 As System.Windows.Controls.Label
    Friend WithEvents Label44 As System.Windows.Controls.Label
    Friend WithEvents Label45 As System.Windows.Controls.Label
    Friend WithEvents Label46 As System.Windows.Controls.Label
    ''' <summary>
    ''' Slider.Value is a Double. CLng and CInt round half to even, so 2.5 becomes 2 and 3.5 becomes
    ''' 4, while Fix truncates toward zero.
    ''' </summary>
    Friend WithEvents TrackNA As System.Windows.Controls.Slider
    Friend WithEvents TrackUk As System.Windows.Controls.Slider
    Friend WithEvents TrackEurope As System.Windows.Controls.Slider
    Friend WithEvents TrackAsia As System.Windows.Controls.Slider
    Friend WithEvents lblCostAsia As System.Windows.Controls.Label
    Friend WithEvents Label55 As System.Windows.Controls.Label
    Friend WithEvents Label56 As System.Windows.Controls.Label
    Friend WithEvents Label57 As System.Windows.Controls.Label
    Friend WithEvents Label58 As System.Windows.Controls.Label
    Friend WithEvents lblCosteurope As System.Windows.Controls.Label
    Friend WithEvents lblCostUk As System.Windows.Controls.Label
    Friend WithEvents lblCostNA As System.Windows.Controls.Label
    Friend WithEvents Label37 As System.Windows.Controls.Label
    Friend WithEvents lblTotalcostsDis As System.Windows.Controls.Label
    Friend WithEvents Label72 As System.Windows.Controls.Label
    Friend WithEvents bGoBack5 As System.Windows.Controls.Button
    Friend WithEvents bManufacture As System.Windows.Controls.Button
    ''' <summary>
    ''' TextBox.Text is free text, so the player can type into these quantity boxes as well as use
    ''' the Up and Down buttons. CInt on non-numeric text throws InvalidCastException, while
    ''' Integer.TryParse returns False instead.
    ''' </summary>
    Friend WithEvents txtNA_Manufacture As System.Windows.Controls.TextBox
    Friend WithEvents bNA_Manufacture_Down As System.Windows.Controls.Button
    Friend WithEvents bNA_Manufacture_UP As System.Windows.Controls.Button
    Friend WithEvents txtUK_Manufacture As System.Windows.Controls.TextBox
    Friend WithEvents bUK_Manufacture_Down As System.Windows.Controls.Button
    Friend WithEvents bUK_Manufacture_UP As System.Windows.Controls.Button
    Friend WithEvents txtEurope_Manufacture As System.Windows.Controls.TextBox
    Friend WithEvents bEurope_Manufacture_Down As System.Windows.Controls.Button
    Friend WithEvents bEurope_Manufacture_Up As System.Windows.Controls.Button
    Friend WithEvents txtAsia_Manufacture As System.Windows.Controls.TextBox
    Friend WithEvents bAsia_Manufacture_Down As System.Windows.Controls.Button
    Friend WithEvents bAsia_Manufacture_Up As System.Windows.Controls.Button
    Friend WithEvents bExit3 As System.Windows.Controls.Button
    Friend WithEvents bAskMarketingNumbers As System.Windows.Controls.Button
    Friend WithEvents bManuDetails As System.Windows.Controls.Button
    Friend WithEvents bAlbumData As System.Windows.Controls.Button
    Friend WithEvents CManu_details As System.Windows.Controls.Canvas
    Friend WithEvents lManufacturers As System.Windows.Controls.ListBox
    Friend WithEvents cboRegions As System.Windows.Controls.ComboBox
    Friend WithEvents lblManuview_charge As System.Windows.Controls.Label
    Friend WithEvents Label53 As System.Windows.Controls.Label
    Friend WithEvents Label54 As System.Windows.Controls.Label
    Friend WithEvents Label59 As System.Windows.Controls.Label
    Friend WithEvents Label65 As System.Windows.Controls.Label
    Friend WithEvents lblManuview_quality As System.Windows.Controls.Label
    Friend WithEvents lblManuview_output As System.Windows.Controls.Label
    Friend WithEvents lblManuview_size As System.Windows.Controls.Label
    Friend WithEvents lblManuview_label As System.Windows.Controls.Label
    Friend WithEvents Label74 As System.Windows.Controls.Label
    Friend WithEvents Label76 As System.Windows.Controls.Label
    Friend WithEvents Label85 As System.Windows.Controls.Label
    Friend WithEvents cboSize As System.Windows.Controls.ComboBox
    Friend WithEvents CAlbumData As System.Windows.Controls.Canvas
    Friend WithEvents Label18 As System.Windows.Controls.Label
    Friend WithEvents lblLast_NA As System.Windows.Controls.Label
    Friend WithEvents Label16 As System.Windows.Controls.Label
    Friend WithEvents Label23 As System.Windows.Controls.Label
    Friend WithEvents lblLast_UK As System.Windows.Controls.Label
    Friend WithEvents Label38 As System.Windows.Controls.Label
    Friend WithEvents lblLast_Europe As System.Windows.Controls.Label
    Friend WithEvents Label49 As System.Windows.Controls.Label
    Friend WithEvents lblLast_Asia As System.Windows.Controls.Label
    Friend WithEvents cRelease As System.Windows.Controls.Canvas
    Friend WithEvents Label52 As System.Windows.Controls.Label
    Friend WithEvents Label61 As System.Windows.Controls.Label
    Friend WithEvents Label63 As System.Windows.Controls.Label
    Friend WithEvents lblManufacturetime_usa As System.Windows.Controls.Label
    Friend WithEvents Label71 As System.Windows.Controls.Label
    ''' <summary>
    ''' Each day slot is a canvas, a label and a select button that share one number from 1 to 30.
    ''' They are declared 1 to 5, then 12, 18, 24 and 30, then the rest, so declaration order is not
    ''' day order.
    ''' </summary>
    Friend WithEvents CDay1 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay1 As System.Windows.Controls.Label
    Friend WithEvents bSelect1 As System.Windows.Controls.Button
    Friend WithEvents CDay2 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay2 As System.Windows.Controls.Label
    Friend WithEvents bSelect2 As System.Windows.Controls.Button
    Friend WithEvents CDay3 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay3 As System.Windows.Controls.Label
    Friend WithEvents bSelect3 As System.Windows.Controls.Button
    Friend WithEvents CDay4 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay4 As System.Windows.Controls.Label
    Friend WithEvents bSelect4 As System.Windows.Controls.Button
    Friend WithEvents CDay5 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay5 As System.Windows.Controls.Label
    Friend WithEvents bSelect5 As System.Windows.Controls.Button
    Friend WithEvents CDay12 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay12 As System.Windows.Controls.Label
    Friend WithEvents bSelect12 As System.Windows.Controls.Button
    Friend WithEvents CDay18 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay18 As System.Windows.Controls.Label
    Friend WithEvents bSelect18 As System.Windows.Controls.Button
    Friend WithEvents CDay24 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay24 As System.Windows.Controls.Label
    Friend WithEvents bSelect24 As System.Windows.Controls.Button
    Friend WithEvents CDay30 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay30 As System.Windows.Controls.Label
    Friend WithEvents bSelect30 As System.Windows.Controls.Button
    Friend WithEvents CDay6 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay6 As System.Windows.Controls.Label
    Friend WithEvents bSelect6 As System.Windows.Controls.Button
    Friend WithEvents CDay7 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay7 As System.Windows.Controls.Label
    Friend WithEvents bSelect7 As System.Windows.Controls.Button
    Friend WithEvents CDay8 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay8 As System.Windows.Controls.Label
    Friend WithEvents bSelect8 As System.Windows.Controls.Button
    Friend WithEvents CDay9 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay9 As System.Windows.Controls.Label
    Friend WithEvents bSelect9 As System.Windows.Controls.Button
    Friend WithEvents CDay10 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay10 As System.Windows.Controls.Label
    Friend WithEvents bSelect10 As System.Windows.Controls.Button
    Friend WithEvents CDay11 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay11 As System.Windows.Controls.Label
    Friend WithEvents bSelect11 As System.Windows.Controls.Button
    Friend WithEvents CDay13 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay13 As System.Windows.Controls.Label
    Friend WithEvents bSelect13 As System.Windows.Controls.Button
    Friend WithEvents CDay14 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay14 As System.Windows.Controls.Label
    Friend WithEvents bSelect14 As System.Windows.Controls.Button
    Friend WithEvents CDay15 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay15 As System.Windows.Controls.Label
    Friend WithEvents bSelect15 As System.Windows.Controls.Button
    Friend WithEvents CDay16 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay16 As System.Windows.Controls.Label
    Friend WithEvents bSelect16 As System.Windows.Controls.Button
    Friend WithEvents CDay17 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay17 As System.Windows.Controls.Label
    Friend WithEvents bSelect17 As System.Windows.Controls.Button
    Friend WithEvents CDay19 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay19 As System.Windows.Controls.Label
    Friend WithEvents bSelect19 As System.Windows.Controls.Button
    Friend WithEvents CDay20 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay20 As System.Windows.Controls.Label
    Friend WithEvents bSelect20 As System.Windows.Controls.Button
    Friend WithEvents CDay21 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay21 As System.Windows.Controls.Label
    Friend WithEvents bSelect21 As System.Windows.Controls.Button
    Friend WithEvents CDay22 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay22 As System.Windows.Controls.Label
    Friend WithEvents bSelect22 As System.Windows.Controls.Button
    Friend WithEvents CDay23 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay23 As System.Windows.Controls.Label
    Friend WithEvents bSelect23 As System.Windows.Controls.Button
    Friend WithEvents CDay25 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay25 As System.Windows.Controls.Label
    Friend WithEvents bSelect25 As System.Windows.Controls.Button
    Friend WithEvents CDay26 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay26 As System.Windows.Controls.Label
    Friend WithEvents bSelect26 As System.Windows.Controls.Button
    Friend WithEvents CDay27 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay27 As System.Windows.Controls.Label
    Friend WithEvents bSelect27 As System.Windows.Controls.Button
    Friend WithEvents CDay28 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay28 As System.Windows.Controls.Label
    Friend WithEvents bSelect28 As System.Windows.Controls.Button
    Friend WithEvents CDay29 As System.Windows.Controls.Canvas
    Friend WithEvents lblDay29 As System.Windows.Controls.Label
    Friend WithEvents bSelect29 As System.Windows.Controls.Button
    Friend WithEvents Label64 As System.Windows.Controls.Label
    Friend WithEvents Label81 As System.Windows.Controls.Label
    Friend WithEvents lblUSrelease As System.Windows.Controls.Label
    Friend WithEvents lblUKrelease As System.Windows.Controls.Label
    Friend WithEvents lblManufacturetime_uk As System.Windows.Controls.Label
    Friend WithEvents bReleases As System.Windows.Controls.Button
    Friend WithEvents bGoBack6 As System.Windows.Controls.Button
    Friend WithEvents bBackward As System.Windows.Controls.Button
    Friend WithEvents bForward As System.Windows.Controls.Button
    Friend WithEvents bExit4 As System.Windows.Controls.Button
    Friend WithEvents CFinal As System.Windows.Controls.Canvas
    Friend WithEvents Label66 As System.Windows.Controls.Label
    Friend WithEvents Label67 As System.Windows.Controls.Label
    Friend WithEvents Label68 As System.Windows.Controls.Label
    Friend WithEvents Label69 As System.Windows.Controls.Label
    Friend WithEvents lblConfirm_name As System.Windows.Controls.Label
    Friend WithEvents Label70 As System.Windows.Controls.Label
    Friend WithEvents lblConfirm_studio As System.Windows.Controls.Label
    Friend WithEvents Label73 As System.Windows.Controls.Label
    Friend WithEvents lblConfirm_usarelease As System.Windows.Controls.Label
    Friend WithEvents Label75 As System.Windows.Controls.Label
    Friend WithEvents lblConfirm_ukrelease As System.Windows.Controls.Label
    Friend WithEvents Label77 As System.Windows.Controls.Label
    Friend WithEvents lblConfirm_artwork As System.Windows.Controls.Label
    Friend WithEvents Label79 As System.Windows.Controls.Label
    Friend WithEvents lblConfirm_usamanu As System.Windows.Controls.Label
    Friend WithEvents Label82 As System.Windows.Controls.Label
    Friend WithEvents lblConfirm_ukmanu As System.Windows.Controls.Label
    Friend WithEvents Label86 As System.Windows.Controls.Label
    Friend WithEvents lblConfirm_europemanu As System.Windows.Controls.Label
    Friend WithEvents Label88 As System.Windows.Controls.Label
    Friend WithEvents lblConfirm_asiamanu As System.Windows.Controls.Label
    Friend WithEvents bGoBack7 As System.Windows.Controls.Button
    Friend WithEvents bComplete As System.Windows.Controls.Button
    Friend WithEvents bChange_NARelease As System.Windows.Controls.Button
    Friend WithEvents bChangeUKRelease As System.Windows.Controls.Button
    Friend WithEvents bChange_Artwork As System.Windows.Controls.Button
    Friend WithEvents bChange_ManUNA As System.Windows.Controls.Button
    Friend WithEvents bChange_ManUUK As System.Windows.Controls.Button
    Friend WithEvents bChange_ManuEurope As System.Windows.Controls.Button
    Friend WithEvents bChange_ManuAsia As System.Windows.Controls.Button
    Friend WithEvents lblFinal_DistributionCosts As System.Windows.Controls.Label
    Friend WithEvents bChange_Distributors As System.Windows.Controls.Button
    Friend WithEvents lblFinal_MarketingCosts As System.Windows.Controls.Label
    Friend WithEvents bChange_Marketing As System.Windows.Controls.Button
    Friend WithEvents bExit10 As System.Windows.Controls.Button
    Friend WithEvents cPhysicalDistribution As System.Windows.Controls.Canvas
    Friend WithEvents bNextDdis As System.Windows.Controls.Button
    Friend WithEvents bBack10 As System.Windows.Controls.Button
    Friend WithEvents SNACDDistribution As System.Windows.Controls.Slider
    Friend WithEvents lblRadioCDs_usa As System.Windows.Controls.Label
    Friend WithEvents bConsultNA As System.Windows.Controls.Button
    Friend WithEvents SUKCDDistribution As System.Windows.Controls.Slider
    Friend WithEvents lblRadioCDs_uk As System.Windows.Controls.Label
    Friend WithEvents bConsultUK As System.Windows.Controls.Button
    Friend WithEvents SEuropeCDDistribution As System.Windows.Controls.Slider
    Friend WithEvents lblRadioCDs_europe As System.Windows.Controls.Label
    Friend WithEvents bConsultEurope As System.Windows.Controls.Button
    Friend WithEvents SAsiaCDDistribution As System.Windows.Controls.Slider
    Friend WithEvents lblRadioCDs_asia As System.Windows.Controls.Label
    Friend WithEvents bConsultAsia As System.Windows.Controls.Button
    Friend WithEvents lblDis_NACosts As System.Windows.Controls.Label
    Friend WithEvents lblDis_UKCosts As System.Windows.Controls.Label
    Friend WithEvents lblDis_EuropeCosts As System.Windows.Controls.Label
    Friend WithEvents lblDis_AsiaCosts As System.Windows.Controls.Label
    Friend WithEvents sRadioMarketing As System.Windows.Controls.Slider
    Friend WithEvents lbl12 As System.Windows.Controls.Label
    Friend WithEvents lblRadiocostsNA As System.Windows.Controls.Label
    Friend WithEvents lblRadiocostsUK As System.Windows.Controls.Label
    Friend WithEvents lblRadiocostsEurope As System.Windows.Controls.Label
    Friend WithEvents lblRadiocostsAsia As System.Windows.Controls.Label
    Friend WithEvents lblDistributionTotal As System.Windows.Controls.Label
    Friend WithEvents lblRadioMarketing As System.Windows.Controls.Label
    Friend WithEvents bExit6 As System.Windows.Controls.Button
    Friend WithEvents IRadiohelp1 As System.Windows.Controls.Image
    Friend WithEvents IRadiohelp2 As System.Windows.Controls.Image
    Friend WithEvents IRadiohelp3 As System.Windows.Controls.Image
    Friend WithEvents IRadiohelp4 As System.Windows.Controls.Image
    Friend WithEvents CDistributors As System.Windows.Controls.Canvas
    Friend WithEvents Label87 As System.Windows.Controls.Label
    Friend WithEvents Label89 As System.Windows.Controls.Label
    Friend WithEvents Label91 As System.Windows.Controls.Label
    Friend WithEvents Label92 As System.Windows.Controls.Label
    Friend WithEvents Label100 As System.Windows.Controls.Label
    Friend WithEvents lblResponse As System.Windows.Controls.Label
    Friend WithEvents Label108 As System.Windows.Controls.Label
    Friend WithEvents Label115 As System.Windows.Controls.Label
    Friend WithEvents bMovetoMarketing As System.Windows.Controls.Button
    Friend WithEvents bBackDistributors As System.Windows.Controls.Button
    Friend WithEvents lblMarketshare As System.Windows.Controls.Label
    Friend WithEvents Label93 As System.Windows.Controls.Label
    Friend WithEvents bShareOffer As System.Windows.Controls.Button
    Friend WithEvents Label95 As System.Windows.Controls.Label
    Friend WithEvents lblShareDemand As System.Windows.Controls.Label
    Friend WithEvents Label97 As System.Windows.Controls.Label
    Friend WithEvents lDistributorsConfirmed As System.Windows.Controls.ListBox
    Friend WithEvents lDistributors As System.Windows.Controls.ListBox
    Friend WithEvents Label98 As System.Windows.Controls.Label
    Friend WithEvents Label99 As System.Windows.Controls.Label
    Friend WithEvents Label101 As System.Windows.Controls.Label
    Friend WithEvents lblAgreedCut As System.Windows.Controls.Label
    Friend WithEvents Label125 As System.Windows.Controls.Label
    Friend WithEvents lblPriceofCD As System.Windows.Controls.Label
    Friend WithEvents Label128 As System.Windows.Controls.Label
    Friend WithEvents bDigitalAskMarketing As System.Windows.Controls.Button
    Friend WithEvents txtDisShare As System.Windows.Controls.TextBox
    Friend WithEvents bDisShare_Down As System.Windows.Controls.Button
    Friend WithEvents bDisShare_Up As System.Windows.Controls.Button
    Friend WithEvents Label78 As System.Windows.Controls.Label
    Friend WithEvents bExit7 As System.Windows.Controls.Button
    Friend WithEvents CMarketing As System.Windows.Controls.Canvas
    Friend WithEvents Label112 As System.Windows.Controls.Label
    Friend WithEvents Label117 As System.Windows.Controls.Label
    Friend WithEvents bMarketingbudget As System.Windows.Controls.Button
    Friend WithEvents bBackMarketing As System.Windows.Controls.Button
    Friend WithEvents Label119 As System.Windows.Controls.Label
    Friend WithEvents Label121 As System.Windows.Controls.Label
    Friend WithEvents Label123 As System.Windows.Controls.Label
    Friend WithEvents Label124 As System.Windows.Controls.Label
    Friend WithEvents Label129 As System.Windows.Controls.Label
    Friend WithEvents Label131 As System.Windows.Controls.Label
    Friend WithEvents Label132 As System.Windows.Controls.Label
    Friend WithEvents lblMarkTotalcost As System.Windows.Controls.Label
    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock2 As System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock3 As System.Windows.Controls.TextBlock
    Friend WithEvents bBudgetTV_MarkTeam As System.Windows.Controls.Button
    Friend WithEvents bBudgetNews_MarkTeam As System.Windows.Controls.Button
    Friend WithEvents bBudgetWeb_MarkTeam As System.Windows.Controls.Button
    ''' <summary>
    ''' The TV, news and web budget boxes also accept typed text alongside their Up and Down
    ''' buttons. The same numeric conversion rules apply to them as to the manufacturing boxes.
    ''' </summary>
    Friend WithEvents txtTVBudget As System.Windows.Controls.TextBox
    Friend WithEvents bTVBudget_Down As System.Windows.Controls.Button
    Friend WithEvents bTVBudget_Up As System.Windows.Controls.Button
    Friend WithEvents lblCurrency1 As System.Windows.Controls.Label
    Friend WithEvents txtNewsbudget As System.Windows.Controls.TextBox
    Friend WithEvents bNewsbudget_Down As System.Windows.Controls.Button
    Friend WithEvents bNewsbudget_Up As System.Windows.Controls.Button
    Friend WithEvents lblCurrency2 As System.Windows.Controls.Label
    Friend WithEvents txtWebBudget As System.Windows.Controls.TextBox
    Friend WithEvents bWebBudget_Down As System.Windows.Controls.Button
    Friend WithEvents bWebBudget_Up As System.Windows.Controls.Button
    Friend WithEvents lblCurrency3 As System.Windows.Controls.Label
    Friend WithEvents bExit8 As System.Windows.Controls.Button
    Friend WithEvents IBudgetwarning As System.Windows.Controls.Image
    Friend WithEvents lblBudgetwarning As System.Windows.Controls.Label
    Friend WithEvents CDistributionPhysical As System.Windows.Controls.Canvas
    Friend WithEvents Label103 As System.Windows.Controls.Label
    Friend WithEvents Label135 As System.Windows.Controls.Label
    Friend WithEvents bDistributionPhy As System.Windows.Controls.Button
    Friend WithEvents bDistPhy_back As System.Windows.Controls.Button
    Friend WithEvents Label137 As System.Windows.Controls.Label
    Friend WithEvents Label139 As System.Windows.Controls.Label
    Friend WithEvents cboDist1 As System.Windows.Controls.ComboBox
    Friend WithEvents Label141 As System.Windows.Controls.Label
    Friend WithEvents lblDist_Capacity1 As System.Windows.Controls.Label
    Friend WithEvents Label145 As System.Windows.Controls.Label
    Friend WithEvents lblDist_SingleCost1 As System.Windows.Controls.Label
    Friend WithEvents Label147 As System.Windows.Controls.Label
    Friend WithEvents lblDist_Total1 As System.Windows.Controls.Label
    Friend WithEvents Label149 As System.Windows.Controls.Label
    Friend WithEvents Label150 As System.Windows.Controls.Label
    Friend WithEvents cboDist2 As System.Windows.Controls.ComboBox
    Friend WithEvents Label151 As System.Windows.Controls.Label
    Friend WithEvents lblDist_Capacity2 As System.Windows.Controls.Label
    Friend WithEvents Label153 As System.Windows.Controls.Label
    Friend WithEvents lblDist_SingleCost2 As System.Windows.Controls.Label
    Friend WithEvents Label155 As System.Windows.Controls.Label
    Friend WithEvents lblDist_Total2 As System.Windows.Controls.Label
    Friend WithEvents Label157 As System.Windows.Controls.Label
    Friend WithEvents Label158 As System.Windows.Controls.Label
    Friend WithEvents cboDist3 As System.Windows.Controls.ComboBox
    Friend WithEvents Label159 As System.Windows.Controls.Label
    Friend WithEvents lblDist_Capacity3 As System.Windows.Controls.Label
    Friend WithEvents Label161 As System.Windows.Controls.Label
    Friend WithEvents lblDist_SingleCost3 As System.Windows.Controls.Label
    Friend WithEvents Label163 As System.Windows.Controls.Label
    Friend WithEvents lblDist_Total3 As System.Windows.Controls.Label
    Friend WithEvents Label165 As System.Windows.Controls.Label
    Friend WithEvents Label166 As System.Windows.Controls.Label
    Friend WithEvents cboDist4 As System.Windows.Controls.ComboBox
    Friend WithEvents Label167 As System.Windows.Controls.Label
    Friend WithEvents lblDist_Capacity4 As System.Windows.Controls.Label
    Friend WithEvents Label169 As System.Windows.Controls.Label
    Friend WithEvents lblDist_SingleCost4 As System.Windows.Controls.Label
    Friend WithEvents Label171 As System.Windows.Controls.Label
    Friend WithEvents lblDist_Total4 As System.Windows.Controls.Label
    Friend WithEvents Label173 As System.Windows.Controls.Label
    Friend WithEvents lblDist_Cost As System.Windows.Controls.Label
    Friend WithEvents bExit9 As System.Windows.Controls.Button
    Friend WithEvents CFirst As System.Windows.Controls.Canvas
    Friend WithEvents Label1 As System.Windows.Controls.Label
    Friend WithEvents Label2 As System.Windows.Controls.Label
    Friend WithEvents Label5 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Name As System.Windows.Controls.Label
    Friend WithEvents Label7 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Studio As System.Windows.Controls.Label
    Friend WithEvents Label9 As System.Windows.Controls.Label
    Friend WithEvents Label24 As System.Windows.Controls.Label
    Friend WithEvents bFirstGoback As System.Windows.Controls.Button
    Friend WithEvents bFirstProgress As System.Windows.Controls.Button
    ''' <summary>
    ''' SelectedIndex on this list and on lPlaylist is -1 when nothing is selected. Check it before
    ''' using it as an array index.
    ''' </summary>
    Friend WithEvents lSongList As System.Windows.Controls.ListBox
    Friend WithEvents Label4 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Song_Name As System.Windows.Controls.Label
    Friend WithEvents Label11 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Song_Genre As System.Windows.Controls.Label
    Friend WithEvents Label13 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Song_Producer As System.Windows.Controls.Label
    Friend WithEvents Label15 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Song_Quality As System.Windows.Controls.Label
    Friend WithEvents Label17 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Song_Commercial As System.Windows.Controls.Label
    Friend WithEvents Label19 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Song_Marketing As System.Windows.Controls.Label
    Friend WithEvents Label22 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_ExecProd As System.Windows.Controls.Label
    Friend WithEvents Label26 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Genre As System.Windows.Controls.Label
    Friend WithEvents Label6 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Song_Remix As System.Windows.Controls.Label
    Friend WithEvents Label10 As System.Windows.Controls.Label
    Friend WithEvents lblAlbum_Song_Collab As System.Windows.Controls.Label
    Friend WithEvents bExit1 As System.Windows.Controls.Button
    Friend WithEvents CPlaylistOrder As System.Windows.Controls.Canvas
    Friend WithEvents Label8 As System.Windows.Controls.Label
    Friend WithEvents Label12 As System.Windows.Controls.Label
    Friend WithEvents bPlaylistOrder As System.Windows.Controls.Button
    Friend WithEvents bBackPlaylist As System.Windows.Controls.Button
    Friend WithEvents bClosePlaylist As System.Windows.Controls.Button
    Friend WithEvents Image1 As System.Windows.Controls.Image
    Friend WithEvents Label50 As System.Windows.Controls.Label
    Friend WithEvents lPlaylist As System.Windows.Controls.ListBox
    Friend WithEvents Label14 As System.Windows.Controls.Label
    ''' <summary>
    ''' The playlist has sixteen positions. lblSongPosition, bRemove and bPlace each run from 1 to
    ''' 16, so adding or removing a position touches all three sets.
    ''' </summary>
    Friend WithEvents lblSongPosition1 As System.Windows.Controls.Label
    Friend WithEvents Label21 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition2 As System.Windows.Controls.Label
    Friend WithEvents Label28 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition3 As System.Windows.Controls.Label
    Friend WithEvents Label32 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition4 As System.Windows.Controls.Label
    Friend WithEvents Label48 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition5 As System.Windows.Controls.Label
    Friend WithEvents Label62 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition6 As System.Windows.Controls.Label
    Friend WithEvents Label83 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition7 As System.Windows.Controls.Label
    Friend WithEvents Label130 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition8 As System.Windows.Controls.Label
    Friend WithEvents Label134 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition9 As System.Windows.Controls.Label
    Friend WithEvents Label138 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition10 As System.Windows.Controls.Label
    Friend WithEvents Label142 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition11 As System.Windows.Controls.Label
    Friend WithEvents Label144 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition12 As System.Windows.Controls.Label
    Friend WithEvents Label148 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition13 As System.Windows.Controls.Label
    Friend WithEvents Label154 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition14 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition15 As System.Windows.Controls.Label
    Friend WithEvents lblSongPosition16 As System.Windows.Controls.Label
    Friend WithEvents bRemove1 As System.Windows.Controls.Button
    Friend WithEvents bRemove2 As System.Windows.Controls.Button
    Friend WithEvents bRemove3 As System.Windows.Controls.Button
    Friend WithEvents bRemove4 As System.Windows.Controls.Button
    Friend WithEvents bRemove5 As System.Windows.Controls.Button
    Friend WithEvents bRemove6 As System.Windows.Controls.Button
    Friend WithEvents bRemove7 As System.Windows.Controls.Button
    Friend WithEvents bRemove8 As System.Windows.Controls.Button
    Friend WithEvents bRemove9 As System.Windows.Controls.Button
    Friend WithEvents bRemove10 As System.Windows.Controls.Button
    Friend WithEvents bRemove11 As System.Windows.Controls.Button
    Friend WithEvents bRemove12 As System.Windows.Controls.Button
    Friend WithEvents bRemove13 As System.Windows.Controls.Button
    Friend WithEvents bRemove14 As System.Windows.Controls.Button
    Friend WithEvents bRemove15 As System.Windows.Controls.Button
    Friend WithEvents bRemove16 As System.Windows.Controls.Button
    Friend WithEvents Label162 As System.Windows.Controls.Label
    Friend WithEvents Label164 As System.Windows.Controls.Label
    Friend WithEvents bPlace1 As System.Windows.Controls.Button
    Friend WithEvents bPlace2 As System.Windows.Controls.Button
    Friend WithEvents bPlace3 As System.Windows.Controls.Button
    Friend WithEvents bPlace4 As System.Windows.Controls.Button
    Friend WithEvents bPlace5 As System.Windows.Controls.Button
    Friend WithEvents bPlace6 As System.Windows.Controls.Button
    Friend WithEvents bPlace7 As System.Windows.Controls.Button
    Friend WithEvents bPlace8 As System.Windows.Controls.Button
    Friend WithEvents bPlace9 As System.Windows.Controls.Button
    Friend WithEvents bPlace10 As System.Windows.Controls.Button
    Friend WithEvents bPlace11 As System.Windows.Controls.Button
    Friend WithEvents bPlace12 As System.Windows.Controls.Button
    Friend WithEvents bPlace13 As System.Windows.Controls.Button
    Friend WithEvents bPlace14 As System.Windows.Controls.Button
    Friend WithEvents bPlace15 As System.Windows.Controls.Button
    Friend WithEvents bPlace16 As System.Windows.Controls.Button
    Friend WithEvents bAutoSelect As System.Windows.Controls.Button

    ''' <summary>
    ''' DateTime fields start as DateTime.MinValue, the earliest value the type can hold. A date
    ''' that was never assigned therefore compares earlier than any real date.
    ''' </summary>
    Dim EndDate As System.DateTime
    Dim _startDate As System.DateTime
    Dim _deadlineDate As System.DateTime
    Dim _digitalDate As System.DateTime
    Dim _releaseDate As System.DateTime
    Dim _firstDay As System.DateTime
    Dim _lastDay As System.DateTime
    Dim _minDate As System.DateTime
    Dim _distributionDate As System.DateTime
    Dim _anchorDate As System.DateTime

    Dim _radioCostTotal As Long
    Dim _singleCostOne As Long
    Dim _playlistCost As Long
    Dim _finalCost As Long


End Class
