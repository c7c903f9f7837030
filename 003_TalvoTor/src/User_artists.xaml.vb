Imports System.Data.SQLite
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_artists
    Inherits UserControl

#Region "Declarations"
    ''' <summary>
    ''' Boolean fields start as False, so each of these flags reads as cleared until some code sets
    ''' it. Nothing in these declarations ties one flag to another.
    ''' </summary>
    Private _isInitializing As Boolean
    ''' <summary>
    ''' This starts as Nothing, not an empty string. VB's = operator treats Nothing and "" as equal,
    ''' but String.Equals does not, so the choice of comparison decides whether the first search
    ''' counts as a change.
    ''' </summary>
    Private _lastSearchText As String
    ''' <summary>
    ''' Private members of a Partial class are visible to every part of that class in any file, so
    ''' this flag can be set in one file and tested in another. Nothing outside the class can reach
    ''' it, and a change to it raises no event.
    ''' </summary>
    Private _isSaving As Boolean
    ''' <summary>
    ''' This is a plain field, not a property, so WPF data binding cannot observe it and no
    ''' PropertyChanged notification fires when it flips. Any control state that should follow it
    ''' has to be updated by the code that writes it.
    ''' </summary>
    Private _isDirty As Boolean
    ''' <summary>
    ''' This flag and _isInitializing are separate fields, so both can be True at the same moment.
    ''' Code that checks only one of them will not see the other.
    ''' </summary>
    Private _isLoadingArtist As Boolean

    ''' <summary>
    ''' WithEvents lets handlers attach to these fields through Handles clauses. Assigning a
    ''' different control to one of these fields moves those handlers to the new instance, and
    ''' setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents lArtists As ListBox
    ''' <summary>
    ''' Friend lets any code in the same assembly read these control fields or assign new controls
    ''' to them, not only this class. The same access applies to every Friend field below.
    ''' </summary>
    Friend WithEvents bNewArtist As Button
    Friend WithEvents bPersonal As Button
    Friend WithEvents bReputation As Button
    Friend WithEvents bContracts As Button
    ''' <summary>
    ''' A Canvas places each child by its attached Left and Top values and never resizes or wraps
    ''' it, so content that outgrows the canvas is not reflowed. Setting Visibility to Collapsed
    ''' removes the whole canvas from layout, while Hidden keeps its space.
    ''' </summary>
    Friend WithEvents cPersonal As Canvas
    ''' <summary>
    ''' The Label numbers do not follow declaration order: Label3 and Label4 come before Label11,
    ''' then Label20 and Label35. A Label's number therefore says nothing about where it sits among
    ''' these fields.
    ''' </summary>
    Friend WithEvents Label3 As Label
    ''' <summary>
    ''' A WPF TextBox.Text defaults to an empty string rather than Nothing, and spaces count as
    ''' content. A name entered as "  " is therefore not empty unless it is trimmed first.
    ''' </summary>
    Friend WithEvents txtFirstname As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSurname As TextBox
    Friend WithEvents Label5 As Label
    ''' <summary>
    ''' DatePicker.SelectedDate is a nullable DateTime, so a date left unpicked reads as Nothing
    ''' rather than a default date. The same holds for dRelationshipDate and dHiatusReturn.
    ''' </summary>
    Friend WithEvents dArtistdate As DatePicker
    Friend WithEvents Label6 As Label
    ''' <summary>
    ''' When nothing is chosen, ComboBox.SelectedItem is Nothing and SelectedIndex is -1. Calling
    ''' SelectedItem.ToString() in that state throws NullReferenceException, and in an editable box
    ''' Text can differ from the selected item. The same holds for every ComboBox here.
    ''' </summary>
    Friend WithEvents cboGender As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cboContinent As ComboBox
    Friend WithEvents Label8 As Label
    ''' <summary>
    ''' cboContinent, cboCountry and cboTown are three independent ComboBoxes. The declarations do
    ''' not make the country list depend on the continent or the town list on the country, so any
    ''' such cascade has to be kept by code.
    ''' </summary>
    Friend WithEvents cboCountry As ComboBox
    Friend WithEvents Separator1 As Separator
    Friend WithEvents Label11 As Label
    ''' <summary>
    ''' An Xceed IntegerUpDown exposes Value as a nullable Integer, so a cleared box reads as
    ''' Nothing, not 0. Every IntegerUpDown below behaves the same way.
    ''' </summary>
    Friend WithEvents ILive As IntegerUpDown
    Friend WithEvents Label20 As Label
    Friend WithEvents cboGenre As ComboBox
    Friend WithEvents Label21 As Label
    ''' <summary>
    ''' cboRole, cboRole2 and cboRole3 are independent controls, so the declarations do not stop the
    ''' same entry from being selected in two or three of them at once. cboLanguage1 to cboLanguage3
    ''' work the same way.
    ''' </summary>
    Friend WithEvents cboRole As ComboBox
    Friend WithEvents Label35 As Label
    ''' <summary>
    ''' iCurrentRating and iPotentialRating are separate controls, so nothing here keeps the current
    ''' value at or below the potential one. Either can also be Nothing while the other holds a
    ''' number.
    ''' </summary>
    Friend WithEvents iCurrentRating As IntegerUpDown
    Friend WithEvents Label36 As Label
    Friend WithEvents iPotentialRating As IntegerUpDown
    ''' <summary>
    ''' CheckBox.IsChecked is a nullable Boolean, and a VB If treats Nothing as False. A three-state
    ''' box in its indeterminate state therefore tests the same as an unchecked one in an If. The
    ''' comparison IsChecked = False, however, yields Nothing rather than True in that state.
    ''' </summary>
    Friend WithEvents chkSuperstar As CheckBox
    Friend WithEvents chk1HitWonder As CheckBox
    Friend WithEvents Separator5 As Separator
    Friend WithEvents Label10 As Label
    Friend WithEvents cboLanguage1 As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cboLanguage2 As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cboLanguage3 As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents IRecording As IntegerUpDown
    Friend WithEvents Label14 As Label
    ''' <summary>
    ''' Reading Value.Value on a cleared IntegerUpDown throws InvalidOperationException, while
    ''' GetValueOrDefault() returns 0. With iAbility cleared, the first call fails and the second
    ''' yields 0, so a blank box and a typed 0 can no longer be told apart.
    ''' </summary>
    Friend WithEvents iAbility As IntegerUpDown
    Friend WithEvents Label15 As Label
    Friend WithEvents iDancing As IntegerUpDown
    Friend WithEvents Label16 As Label
    Friend WithEvents iProfessionalism As IntegerUpDown
    Friend WithEvents Label17 As Label
    Friend WithEvents iPatience As IntegerUpDown
    Friend WithEvents Label18 As Label
    Friend WithEvents iCreativity As IntegerUpDown
    Friend WithEvents Label19 As Label
    Friend WithEvents iFashion As IntegerUpDown
    Friend WithEvents Label37 As Label
    Friend WithEvents iCharisma As IntegerUpDown
    Friend WithEvents Label45 As Label
    Friend WithEvents iAdaptability As IntegerUpDown
    Friend WithEvents Label46 As Label
    Friend WithEvents iVisual As IntegerUpDown
    Friend WithEvents Label47 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents iLearning As IntegerUpDown
    Friend WithEvents Label49 As Label
    Friend WithEvents iResponsibility As IntegerUpDown
    Friend WithEvents Label50 As Label
    Friend WithEvents iConfidence As IntegerUpDown
    Friend WithEvents Label51 As Label
    Friend WithEvents iEgotism As IntegerUpDown
    Friend WithEvents Label52 As Label
    Friend WithEvents iGreed As IntegerUpDown
    Friend WithEvents Label53 As Label
    Friend WithEvents iRebelliousness As IntegerUpDown
    Friend WithEvents Label54 As Label
    Friend WithEvents iWriting As IntegerUpDown
    Friend WithEvents Label55 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents iProduction As IntegerUpDown
    ''' <summary>
    ''' chkCanWrite and chkCanProduce are separate controls from iWriting and iProduction. Checking
    ''' or clearing a box does not change the matching number, and a number can hold a value while
    ''' its box is unchecked.
    ''' </summary>
    Friend WithEvents chkCanWrite As CheckBox
    Friend WithEvents chkCanProduce As CheckBox
    Friend WithEvents Label202 As Label
    Friend WithEvents cboRole2 As ComboBox
    Friend WithEvents Label203 As Label
    Friend WithEvents cboRole3 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents iSecondrole As IntegerUpDown
    Friend WithEvents Label213 As Label
    Friend WithEvents iThirdRole As IntegerUpDown
    ''' <summary>
    ''' This "i"-prefixed field is an Image, unlike the reputation fields, which are IntegerUpDown.
    ''' Any code that gathers fields by the "i" prefix has to check the type as well.
    ''' </summary>
    Friend WithEvents iCountry As Image
    ''' <summary>
    ''' A Border holds exactly one Child, so bFlag1 can frame only a single element directly.
    ''' Showing several side by side needs a panel inside it.
    ''' </summary>
    Friend WithEvents bFlag1 As Border
    Friend WithEvents Label220 As Label
    Friend WithEvents iProductionMelody As IntegerUpDown
    Friend WithEvents Label221 As Label
    Friend WithEvents iProductionCommercial As IntegerUpDown
    Friend WithEvents Label222 As Label
    Friend WithEvents chkHiatus As CheckBox
    Friend WithEvents Label223 As Label
    Friend WithEvents Label224 As Label
    ''' <summary>
    ''' A date chosen in the calendar carries a midnight time. If it is compared with DateTime.Now
    ''' rather than DateTime.Today, the chosen day counts as already past for all of that day after
    ''' midnight.
    ''' </summary>
    Friend WithEvents dHiatusReturn As DatePicker
    Friend WithEvents Separator2 As Separator
    Friend WithEvents cboHiatusReason As ComboBox
    Friend WithEvents bImportstats As Button
    Friend WithEvents Label225 As Label
    Friend WithEvents cboImportStats As ComboBox
    Friend WithEvents Label226 As Label
    Friend WithEvents Label227 As Label
    Friend WithEvents cboRelationship As ComboBox
    Friend WithEvents Label228 As Label
    Friend WithEvents dRelationshipDate As DatePicker
    Friend WithEvents Label229 As Label
    Friend WithEvents cboMarried As ComboBox
    Friend WithEvents bEndRelationship As Button
    Friend WithEvents Label230 As Label
    Friend WithEvents Separator3 As Separator
    Friend WithEvents Label195 As Label
    Friend WithEvents chkLegend As CheckBox
    Friend WithEvents Label231 As Label
    ''' <summary>
    ''' With VB's default integer overflow checking, adding two Integer values throws
    ''' OverflowException once the sum passes 2,147,483,647. For example, 1,500,000,000 in iFacebook
    ''' plus 1,000,000,000 in iTwitter overflows unless the values are widened to Long first.
    ''' </summary>
    Friend WithEvents iFacebook As IntegerUpDown
    Friend WithEvents Label232 As Label
    Friend WithEvents iTwitter As IntegerUpDown
    Friend WithEvents cboSexuality As ComboBox
    Friend WithEvents Label245 As Label
    Friend WithEvents cboEthnicity As ComboBox
    Friend WithEvents Label246 As Label
    Friend WithEvents cboTown As ComboBox
    Friend WithEvents bMissingCity As Button
    Friend WithEvents Label247 As Label
    Friend WithEvents iInstagram As IntegerUpDown
    Friend WithEvents Label248 As Label
    Friend WithEvents iAmbition As IntegerUpDown
    Friend WithEvents cReputation As Canvas
    ''' <summary>
    ''' Six bArt_ buttons are declared, for Africa, Asia, Australasia, Europe, NAmerica and
    ''' SAmerica, and they match by name the six cArt_ canvases below. The declarations themselves
    ''' do not bind a button to its canvas.
    ''' </summary>
    Friend WithEvents bArt_Africa As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents bArt_Asia As Button
    Friend WithEvents bArt_Australasia As Button
    Friend WithEvents bArt_Europe As Button
    Friend WithEvents bArt_NAmerica As Button
    Friend WithEvents bArt_SAmerica As Button
    ''' <summary>
    ''' Twenty-nine country IntegerUpDown fields follow, from iNigeria to iSouthSudan, before
    ''' sAfricaSlider. Across the six region groups the counts are 29, 35, 9, 39, 17 and 9, which
    ''' makes 138 country fields in all.
    ''' </summary>
    Friend WithEvents cArt_Africa As Canvas
    Friend WithEvents Label22 As Label
    Friend WithEvents iNigeria As IntegerUpDown
    Friend WithEvents Label23 As Label
    Friend WithEvents iEthiopia As IntegerUpDown
    Friend WithEvents Label24 As Label
    Friend WithEvents iEgypt As IntegerUpDown
    Friend WithEvents Label25 As Label
    Friend WithEvents iCongo As IntegerUpDown
    Friend WithEvents Label26 As Label
    Friend WithEvents iSouthAfrica As IntegerUpDown
    Friend WithEvents Label27 As Label
    Friend WithEvents iTanzania As IntegerUpDown
    Friend WithEvents Label28 As Label
    Friend WithEvents iKenya As IntegerUpDown
    Friend WithEvents Label29 As Label
    Friend WithEvents iAlgeria As IntegerUpDown
    Friend WithEvents Label30 As Label
    Friend WithEvents iUganda As IntegerUpDown
    Friend WithEvents Label31 As Label
    Friend WithEvents iSudan As IntegerUpDown
    Friend WithEvents Label32 As Label
    Friend WithEvents iMorocco As IntegerUpDown
    Friend WithEvents Label33 As Label
    Friend WithEvents iGhana As IntegerUpDown
    Friend WithEvents Label34 As Label
    Friend WithEvents iMozambique As IntegerUpDown
    Friend WithEvents Label38 As Label
    Friend WithEvents iIvoryCoast As IntegerUpDown
    Friend WithEvents Label39 As Label
    Friend WithEvents iMadagascar As IntegerUpDown
    Friend WithEvents Label40 As Label
    Friend WithEvents iAngola As IntegerUpDown
    Friend WithEvents Label41 As Label
    Friend WithEvents iCameroon As IntegerUpDown
    Friend WithEvents Label42 As Label
    Friend WithEvents iNiger As IntegerUpDown
    Friend WithEvents Label43 As Label
    Friend WithEvents iBurkinaFaso As IntegerUpDown
    Friend WithEvents Label44 As Label
    Friend WithEvents iMali As IntegerUpDown
    Friend WithEvents Label77 As Label
    Friend WithEvents iMalawi As IntegerUpDown
    Friend WithEvents Label78 As Label
    Friend WithEvents iZambia As IntegerUpDown
    Friend WithEvents Label79 As Label
    Friend WithEvents iSenegal As IntegerUpDown
    Friend WithEvents Label80 As Label
    Friend WithEvents iZimbabwe As IntegerUpDown
    Friend WithEvents Label81 As Label
    Friend WithEvents iChad As IntegerUpDown
    Friend WithEvents Label82 As Label
    Friend WithEvents iGuinea As IntegerUpDown
    Friend WithEvents Label83 As Label
    Friend WithEvents iTunisia As IntegerUpDown
    Friend WithEvents Label84 As Label
    Friend WithEvents iRwanda As IntegerUpDown
    Friend WithEvents Label85 As Label
    Friend WithEvents iSouthSudan As IntegerUpDown
    ''' <summary>
    ''' Slider.Value is a Double. CInt rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4. A
    ''' slider resting midway between two steps can therefore land one below the expected whole
    ''' number. The same applies to SAsiaSlider, sOceanaSlider, SEuropeSlider, sNAmericaSlider and
    ''' sSAmericaSlider.
    ''' </summary>
    Friend WithEvents sAfricaSlider As Slider
    Friend WithEvents Label204 As Label
    Friend WithEvents bAfricaMax As Button
    Friend WithEvents bAfricaMin As Button
    Friend WithEvents Label233 As Label
    ''' <summary>
    ''' iFromAfrica and iToAfrica are unrelated controls, so nothing here keeps the From value at or
    ''' below the To value, and either may be Nothing. Each region has its own From and To pair,
    ''' named with Asia, Oceania, Europe, NA or SA.
    ''' </summary>
    Friend WithEvents iFromAfrica As IntegerUpDown
    Friend WithEvents Label234 As Label
    Friend WithEvents iToAfrica As IntegerUpDown
    Friend WithEvents bRandomAfrica As Button
    ''' <summary>
    ''' The bIncrease buttons are numbered by region in declaration order: 1 with the Africa fields,
    ''' 2 Asia, 3 Australasia, 4 Europe, 5 NAmerica and 6 SAmerica. Each one is declared next to the
    ''' IntegerUpDown with the same number.
    ''' </summary>
    Friend WithEvents bIncrease1 As Button
    ''' <summary>
    ''' VB identifiers ignore case, so IIncrease1 and a field named iIncrease1 would be the same
    ''' name. The capital letter here carries no meaning, and the same holds for ILive and
    ''' IRecording.
    ''' </summary>
    Friend WithEvents IIncrease1 As IntegerUpDown
    Friend WithEvents cArt_Asia As Canvas
    Friend WithEvents bAsiaMax As Button
    Friend WithEvents bAsiaMin As Button
    Friend WithEvents Label86 As Label
    Friend WithEvents iChina As IntegerUpDown
    Friend WithEvents Label87 As Label
    Friend WithEvents iIndia As IntegerUpDown
    Friend WithEvents Label88 As Label
    Friend WithEvents iIndonesia As IntegerUpDown
    Friend WithEvents Label89 As Label
    Friend WithEvents iPakistan As IntegerUpDown
    Friend WithEvents Label90 As Label
    Friend WithEvents iBangladesh As IntegerUpDown
    Friend WithEvents Label91 As Label
    Friend WithEvents iJapan As IntegerUpDown
    Friend WithEvents Label92 As Label
    Friend WithEvents iPhilippines As IntegerUpDown
    Friend WithEvents Label93 As Label
    Friend WithEvents iVietnam As IntegerUpDown
    Friend WithEvents Label94 As Label
    Friend WithEvents iIran As IntegerUpDown
    Friend WithEvents Label95 As Label
    Friend WithEvents iThailand As IntegerUpDown
    Friend WithEvents Label96 As Label
    Friend WithEvents iTurkey As IntegerUpDown
    Friend WithEvents Label97 As Label
    Friend WithEvents iBurma As IntegerUpDown
    Friend WithEvents Label98 As Label
    Friend WithEvents iSouthKorea As IntegerUpDown
    Friend WithEvents Label99 As Label
    Friend WithEvents iRussia As IntegerUpDown
    Friend WithEvents Label100 As Label
    Friend WithEvents iIraq As IntegerUpDown
    Friend WithEvents Label101 As Label
    Friend WithEvents iMalaysia As IntegerUpDown
    Friend WithEvents Label102 As Label
    Friend WithEvents iUzbekistan As IntegerUpDown
    Friend WithEvents Label103 As Label
    Friend WithEvents iSaudiArabia As IntegerUpDown
    Friend WithEvents Label104 As Label
    Friend WithEvents iNepal As IntegerUpDown
    Friend WithEvents Label105 As Label
    Friend WithEvents iAfghanistan As IntegerUpDown
    Friend WithEvents Label106 As Label
    Friend WithEvents iYemen As IntegerUpDown
    Friend WithEvents Label107 As Label
    Friend WithEvents iTaiwan As IntegerUpDown
    Friend WithEvents Label108 As Label
    Friend WithEvents iSriLanka As IntegerUpDown
    Friend WithEvents Label109 As Label
    Friend WithEvents iKazakhstan As IntegerUpDown
    Friend WithEvents Label110 As Label
    Friend WithEvents iCambodia As IntegerUpDown
    Friend WithEvents Label111 As Label
    Friend WithEvents iUAE As IntegerUpDown
    Friend WithEvents Label112 As Label
    Friend WithEvents iIsrael As IntegerUpDown
    Friend WithEvents Label113 As Label
    Friend WithEvents iTajikistan As IntegerUpDown
    Friend WithEvents Label114 As Label
    Friend WithEvents iLaos As IntegerUpDown
    Friend WithEvents Label115 As Label
    Friend WithEvents iJordan As IntegerUpDown
    Friend WithEvents Label116 As Label
    Friend WithEvents iKyrgyzstan As IntegerUpDown
    Friend WithEvents Label117 As Label
    Friend WithEvents iTurkmenistan As IntegerUpDown
    Friend WithEvents Label118 As Label
    Friend WithEvents iSingapore As IntegerUpDown
    Friend WithEvents Label119 As Label
    Friend WithEvents iLebanon As IntegerUpDown
    Friend WithEvents Label120 As Label
    Friend WithEvents iOman As IntegerUpDown
    Friend WithEvents SAsiaSlider As Slider
    Friend WithEvents Label205 As Label
    Friend WithEvents Label235 As Label
    Friend WithEvents iFromAsia As IntegerUpDown
    Friend WithEvents Label236 As Label
    Friend WithEvents iToAsia As IntegerUpDown
    ''' <summary>
    ''' This is a Button despite its "i" prefix, and so is iEuropeRandom. Code that collects
    ''' IntegerUpDown fields by name must filter on the type.
    ''' </summary>
    Friend WithEvents iAsiaRandom As Button
    Friend WithEvents bIncrease2 As Button
    Friend WithEvents iIncrease2 As IntegerUpDown
    ''' <summary>
    ''' This group's fields use three spellings: cArt_Australasia, bOceaniaMax and sOceanaSlider.
    ''' Searching for, or building names from, any one spelling finds only part of the group.
    ''' </summary>
    Friend WithEvents cArt_Australasia As Canvas
    Friend WithEvents bOceaniaMax As Button
    Friend WithEvents bOceaniaMin As Button
    Friend WithEvents Label160 As Label
    Friend WithEvents iAustralia As IntegerUpDown
    Friend WithEvents Label161 As Label
    Friend WithEvents iPapuaNewGuinea As IntegerUpDown
    Friend WithEvents Label162 As Label
    Friend WithEvents iNewZealand As IntegerUpDown
    Friend WithEvents Label163 As Label
    Friend WithEvents iFiji As IntegerUpDown
    Friend WithEvents Label164 As Label
    Friend WithEvents iSolomonIslands As IntegerUpDown
    Friend WithEvents Label165 As Label
    Friend WithEvents iVanuatu As IntegerUpDown
    Friend WithEvents Label166 As Label
    Friend WithEvents iSamoa As IntegerUpDown
    Friend WithEvents Label167 As Label
    Friend WithEvents iKiribati As IntegerUpDown
    Friend WithEvents Label168 As Label
    Friend WithEvents iTonga As IntegerUpDown
    Friend WithEvents sOceanaSlider As Slider
    Friend WithEvents Label207 As Label
    Friend WithEvents Label237 As Label
    Friend WithEvents iFromOceania As IntegerUpDown
    Friend WithEvents Label238 As Label
    Friend WithEvents iToOceania As IntegerUpDown
    ''' <summary>
    ''' The per-region random buttons share no single naming pattern: bRandomAfrica, iAsiaRandom,
    ''' bOceaniaRandom, iEuropeRandom, bNARandom and bSARandom. Code that looks them up by name has
    ''' to know each spelling.
    ''' </summary>
    Friend WithEvents bOceaniaRandom As Button
    Friend WithEvents bIncrease3 As Button
    Friend WithEvents iIncrease3 As IntegerUpDown
    Friend WithEvents cArt_Europe As Canvas
    Friend WithEvents bEuropeMax As Button
    Friend WithEvents bEuropeMin As Button
    Friend WithEvents Label121 As Label
    Friend WithEvents iGermany As IntegerUpDown
    Friend WithEvents Label122 As Label
    Friend WithEvents iFrance As IntegerUpDown
    Friend WithEvents Label123 As Label
    Friend WithEvents iUnitedKingdom As IntegerUpDown
    Friend WithEvents Label124 As Label
    Friend WithEvents iItaly As IntegerUpDown
    Friend WithEvents Label125 As Label
    Friend WithEvents iSpain As IntegerUpDown
    Friend WithEvents Label126 As Label
    Friend WithEvents iUkraine As IntegerUpDown
    Friend WithEvents Label127 As Label
    Friend WithEvents iPoland As IntegerUpDown
    Friend WithEvents Label128 As Label
    Friend WithEvents iRomania As IntegerUpDown
    Friend WithEvents Label129 As Label
    Friend WithEvents iNetherlands As IntegerUpDown
    Friend WithEvents Label130 As Label
    Friend WithEvents iBelgium As IntegerUpDown
    Friend WithEvents Label131 As Label
    Friend WithEvents iGreece As IntegerUpDown
    Friend WithEvents Label132 As Label
    Friend WithEvents iPortugal As IntegerUpDown
    Friend WithEvents Label133 As Label
    Friend WithEvents iCzechRepublic As IntegerUpDown
    Friend WithEvents Label134 As Label
    Friend WithEvents iHungary As IntegerUpDown
    Friend WithEvents Label135 As Label
    Friend WithEvents iSweden As IntegerUpDown
    Friend WithEvents Label136 As Label
    Friend WithEvents iBelarus As IntegerUpDown
    Friend WithEvents Label137 As Label
    Friend WithEvents iAustria As IntegerUpDown
    Friend WithEvents Label138 As Label
    Friend WithEvents iSwitzerland As IntegerUpDown
    Friend WithEvents Label139 As Label
    Friend WithEvents iBulgaria As IntegerUpDown
    Friend WithEvents Label140 As Label
    Friend WithEvents iSerbia As IntegerUpDown
    Friend WithEvents Label141 As Label
    Friend WithEvents iDenmark As IntegerUpDown
    Friend WithEvents Label142 As Label
    Friend WithEvents iFinland As IntegerUpDown
    Friend WithEvents Label143 As Label
    Friend WithEvents iSlovakia As IntegerUpDown
    Friend WithEvents Label144 As Label
    Friend WithEvents iNorway As IntegerUpDown
    Friend WithEvents Label145 As Label
    Friend WithEvents iGeorgia As IntegerUpDown
    Friend WithEvents Label146 As Label
    Friend WithEvents iIreland As IntegerUpDown
    Friend WithEvents Label147 As Label
    Friend WithEvents iCroatia As IntegerUpDown
    Friend WithEvents Label148 As Label
    Friend WithEvents iBosniaandHerzegovina As IntegerUpDown
    Friend WithEvents Label149 As Label
    Friend WithEvents iMoldova As IntegerUpDown
    Friend WithEvents Label150 As Label
    Friend WithEvents iArmenia As IntegerUpDown
    Friend WithEvents Label151 As Label
    Friend WithEvents iLithuania As IntegerUpDown
    Friend WithEvents Label152 As Label
    Friend WithEvents iAlbania As IntegerUpDown
    Friend WithEvents Label153 As Label
    Friend WithEvents iMacedonia As IntegerUpDown
    Friend WithEvents Label154 As Label
    Friend WithEvents iSlovenia As IntegerUpDown
    Friend WithEvents Label155 As Label
    Friend WithEvents iLatvia As IntegerUpDown
    Friend WithEvents Label156 As Label
    Friend WithEvents iKosovo As IntegerUpDown
    Friend WithEvents Label157 As Label
    Friend WithEvents iEstonia As IntegerUpDown
    Friend WithEvents Label158 As Label
    Friend WithEvents iCyprus As IntegerUpDown
    Friend WithEvents Label159 As Label
    Friend WithEvents iMontenegro As IntegerUpDown
    Friend WithEvents SEuropeSlider As Slider
    Friend WithEvents Label206 As Label
    Friend WithEvents Label239 As Label
    Friend WithEvents iFromEurope As IntegerUpDown
    Friend WithEvents Label240 As Label
    Friend WithEvents iToEurope As IntegerUpDown
    Friend WithEvents iEuropeRandom As Button
    ''' <summary>
    ''' bRandom2 carries no region in its name and is declared among the Europe fields, next to
    ''' iEuropeRandom. Its declaration alone does not tie it to a region.
    ''' </summary>
    Friend WithEvents bRandom2 As Button
    Friend WithEvents bIncrease4 As Button
    Friend WithEvents iIncrease4 As IntegerUpDown
    Friend WithEvents cArt_NAmerica As Canvas
    Friend WithEvents bNAmericaMax As Button
    Friend WithEvents bNAmericaMin As Button
    Friend WithEvents Label169 As Label
    Friend WithEvents iUnitedStates As IntegerUpDown
    Friend WithEvents Label170 As Label
    Friend WithEvents iMexico As IntegerUpDown
    Friend WithEvents Label171 As Label
    Friend WithEvents iCanada As IntegerUpDown
    Friend WithEvents Label172 As Label
    Friend WithEvents iGuatemala As IntegerUpDown
    Friend WithEvents Label173 As Label
    Friend WithEvents iCuba As IntegerUpDown
    Friend WithEvents Label174 As Label
    Friend WithEvents iHaiti As IntegerUpDown
    Friend WithEvents Label175 As Label
    Friend WithEvents iDominicanRepublic As IntegerUpDown
    Friend WithEvents Label176 As Label
    Friend WithEvents iHonduras As IntegerUpDown
    Friend WithEvents Label177 As Label
    Friend WithEvents iElSalvador As IntegerUpDown
    Friend WithEvents Label178 As Label
    Friend WithEvents iNicaragua As IntegerUpDown
    Friend WithEvents Label179 As Label
    Friend WithEvents iCostaRica As IntegerUpDown
    Friend WithEvents Label180 As Label
    Friend WithEvents iPanama As IntegerUpDown
    Friend WithEvents Label181 As Label
    Friend WithEvents iJamaica As IntegerUpDown
    Friend WithEvents Label182 As Label
    Friend WithEvents iTrinidadandTobago As IntegerUpDown
    Friend WithEvents Label183 As Label
    Friend WithEvents iBahamas As IntegerUpDown
    Friend WithEvents Label184 As Label
    Friend WithEvents iBelize As IntegerUpDown
    Friend WithEvents Label185 As Label
    Friend WithEvents iBarbados As IntegerUpDown
    Friend WithEvents sNAmericaSlider As Slider
    Friend WithEvents Label208 As Label
    Friend WithEvents Label241 As Label
    Friend WithEvents iFromNA As IntegerUpDown
    Friend WithEvents Label242 As Label
    Friend WithEvents iToNA As IntegerUpDown
    Friend WithEvents bNARandom As Button
    Friend WithEvents bIncrease5 As Button
    Friend WithEvents iIncrease5 As IntegerUpDown
    Friend WithEvents cArt_SAmerica As Canvas
    Friend WithEvents bSAmericaMax As Button
    Friend WithEvents bSAmericaMin As Button
    Friend WithEvents Label186 As Label
    Friend WithEvents iBrazil As IntegerUpDown
    Friend WithEvents Label187 As Label
    Friend WithEvents iColombia As IntegerUpDown
    Friend WithEvents Label188 As Label
    Friend WithEvents iArgentina As IntegerUpDown
    Friend WithEvents Label189 As Label
    Friend WithEvents iPeru As IntegerUpDown
    Friend WithEvents Label190 As Label
    Friend WithEvents iVenezuela As IntegerUpDown
    Friend WithEvents Label191 As Label
    Friend WithEvents iChile As IntegerUpDown
    Friend WithEvents Label192 As Label
    Friend WithEvents iEcuador As IntegerUpDown
    Friend WithEvents Label193 As Label
    Friend WithEvents iBolivia As IntegerUpDown
    Friend WithEvents Label194 As Label
    Friend WithEvents iParaguay As IntegerUpDown
    Friend WithEvents sSAmericaSlider As Slider
    Friend WithEvents Label209 As Label
    Friend WithEvents Label243 As Label
    Friend WithEvents iFromSA As IntegerUpDown
    Friend WithEvents Label244 As Label
    Friend WithEvents iToSA As IntegerUpDown
    Friend WithEvents bSARandom As Button
    Friend WithEvents bIncrease6 As Button
    Friend WithEvents iIncrease6 As IntegerUpDown
    ''' <summary>
    ''' cContracts is the third of the Canvas fields that match by name the bPersonal, bReputation
    ''' and bContracts buttons. As with the region canvases, the only link between button and canvas
    ''' here is the name.
    ''' </summary>
    Friend WithEvents cContracts As Canvas
    Friend WithEvents Label67 As Label
    Friend WithEvents cboNormal_Labels As ComboBox
    Friend WithEvents Separator7 As Separator
    ''' <summary>
    ''' chkBandMember and cboWhatBand are independent. A band can stay selected while the box is
    ''' unchecked, and the box can be checked with no band chosen.
    ''' </summary>
    Friend WithEvents chkBandMember As CheckBox
    Friend WithEvents Label68 As Label
    Friend WithEvents cboWhatBand As ComboBox
    Friend WithEvents Label69 As Label
    Friend WithEvents bClearlabels1 As Button
    Friend WithEvents cboAiAssigned As ComboBox
    Friend WithEvents Separator8 As Separator
    Friend WithEvents Label70 As Label
    ''' <summary>
    ''' The cboXfactor_ and iXfactor_ fields form a set apart from the personal controls.
    ''' cboXfactor_Continent and cboXfactor_Country are distinct instances from cboContinent and
    ''' cboCountry, so a selection in one pair does not change the other.
    ''' </summary>
    Friend WithEvents cboXfactor_CurrentContract As ComboBox
    Friend WithEvents Label71 As Label
    Friend WithEvents cboXfactor_Role As ComboBox
    Friend WithEvents Label72 As Label
    Friend WithEvents iXfactor_Length As IntegerUpDown
    Friend WithEvents Label73 As Label
    ''' <summary>
    ''' A LongUpDown holds a nullable Long, so salaries above Integer's 2,147,483,647 fit here.
    ''' Passing such a value through CInt throws OverflowException once it exceeds that limit. The
    ''' same applies to i360_Lumpsum, i360_AlbumMarketing, i360_TourMarketing, iAdvance and iSignon.
    ''' </summary>
    Friend WithEvents iXfactor_Salary As LongUpDown
    Friend WithEvents Label74 As Label
    Friend WithEvents Label75 As Label
    Friend WithEvents cboXfactor_Continent As ComboBox
    Friend WithEvents Label76 As Label
    Friend WithEvents cboXfactor_Country As ComboBox
    Friend WithEvents Label58 As Label
    Friend WithEvents Label59 As Label
    ''' <summary>
    ''' i360_Albums and i360_AlbumsRemaining are independent IntegerUpDowns, so nothing here keeps
    ''' the remaining count at or below the total. iAlbums and iAlbumsRemaining below work the same
    ''' way.
    ''' </summary>
    Friend WithEvents i360_Albums As IntegerUpDown
    Friend WithEvents Label60 As Label
    Friend WithEvents i360_AlbumsRemaining As IntegerUpDown
    Friend WithEvents Label196 As Label
    Friend WithEvents i360_Lumpsum As LongUpDown
    ''' <summary>
    ''' The royalty and tour-rate fields are IntegerUpDown while the money amounts beside them are
    ''' LongUpDown. Their values therefore stay within Integer range and can be read without a
    ''' narrowing conversion.
    ''' </summary>
    Friend WithEvents i360_Royalty As IntegerUpDown
    Friend WithEvents Label197 As Label
    Friend WithEvents i360_TourRate As IntegerUpDown
    Friend WithEvents Label198 As Label
    ''' <summary>
    ''' Sums of these amounts done in Long stay in range well past Integer's limit. Two amounts of
    ''' 5,000,000,000 give 10,000,000,000, which fits in Long but would already have failed if
    ''' either amount had been narrowed to Integer before adding.
    ''' </summary>
    Friend WithEvents i360_AlbumMarketing As LongUpDown
    Friend WithEvents Label199 As Label
    Friend WithEvents Label200 As Label
    Friend WithEvents i360_TourMarketing As LongUpDown
    Friend WithEvents Label201 As Label
    Friend WithEvents cbo360Labels As ComboBox
    Friend WithEvents bClearlabels2 As Button
    ''' <summary>
    ''' The declarations do not link chkEnable360 to the i360_ fields or to cbo360Labels. Any
    ''' enabling, clearing or checking between them has to be made in code or markup.
    ''' </summary>
    Friend WithEvents chkEnable360 As CheckBox
    Friend WithEvents Label57 As Label
    Friend WithEvents bAutoCreate As Button
    Friend WithEvents Label61 As Label
    Friend WithEvents iAlbums As IntegerUpDown
    Friend WithEvents Label62 As Label
    Friend WithEvents iAlbumsRemaining As IntegerUpDown
    Friend WithEvents Label63 As Label
    Friend WithEvents iAdvance As LongUpDown
    Friend WithEvents Label64 As Label
    Friend WithEvents iSignon As LongUpDown
    Friend WithEvents Label65 As Label
    ''' <summary>
    ''' As IntegerUpDowns, iRoyalty and iTourRate hold only whole numbers, so a rate of 12.5 cannot
    ''' be stored. The nearest values they can hold are 12 and 13.
    ''' </summary>
    Friend WithEvents iRoyalty As IntegerUpDown
    Friend WithEvents Label66 As Label
    Friend WithEvents iTourRate As IntegerUpDown
    Friend WithEvents bDeleteAll As Button
    Friend WithEvents bFilters As Button
    ''' <summary>
    ''' BorderFilters and cFilters are separate elements, and a Border has a single Child. If
    ''' cFilters is placed inside this Border, hiding the Border also hides everything in the
    ''' canvas.
    ''' </summary>
    Friend WithEvents BorderFilters As Border
    Friend WithEvents cFilters As Canvas
    Friend WithEvents Label210 As Label
    Friend WithEvents Label211 As Label
    ''' <summary>
    ''' TextBox.Text is "" when the box is blank, never Nothing. Comparing it with a Nothing string
    ''' therefore meets the case noted on _lastSearchText: "" = Nothing is True in VB, but
    ''' String.Equals("", Nothing) is False.
    ''' </summary>
    Friend WithEvents txtNameSearch As TextBox
    Friend WithEvents bNameSearch As Button
    Friend WithEvents Label212 As Label
    Friend WithEvents cboFilter_Gender As ComboBox
    Friend WithEvents Label214 As Label
    Friend WithEvents cboFilter_Genre As ComboBox
    Friend WithEvents Label215 As Label
    Friend WithEvents cboFilter_Continent As ComboBox
    Friend WithEvents Label216 As Label
    ''' <summary>
    ''' The A and B IntegerUpDowns of each ability filter are unrelated controls, so A can exceed B
    ''' and either can be Nothing. A range check built from them has to handle A = 70 with B = 30,
    ''' as well as a blank end.
    ''' </summary>
    Friend WithEvents iFilter_ability1_A As IntegerUpDown
    Friend WithEvents iFilter_ability1_B As IntegerUpDown
    Friend WithEvents Label217 As Label
    Friend WithEvents cboFilter_Ability1 As ComboBox
    Friend WithEvents Label218 As Label
    Friend WithEvents iFilter_ability2_A As IntegerUpDown
    Friend WithEvents iFilter_ability2_B As IntegerUpDown
    Friend WithEvents Label219 As Label
    Friend WithEvents cboFilter_Ability2 As ComboBox
    Friend WithEvents bApplyFilter As Button
    Friend WithEvents bFilter_Reset As Button
    Friend WithEvents bABC As Button
    Friend WithEvents bZYX As Button
    ''' <summary>
    ''' Label.Content is typed Object, so assigning an Integer such as 42 displays its ToString()
    ''' text, "42". Assigning Nothing leaves the label blank.
    ''' </summary>
    Friend WithEvents lblTotalArtists As Label

    ''' <summary>
    ''' Like the flags at the top, this field has no initializer, so it reads False until code
    ''' assigns it. Declaring it after the controls does not make it change after them.
    ''' </summary>
    Private _designerReady As Boolean
#End Region
End Class
