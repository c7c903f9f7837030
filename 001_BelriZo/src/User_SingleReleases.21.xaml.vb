Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

    ''' <summary>
    ''' Every field is declared WithEvents, so a method of this class with a Handles clause naming a
    ''' field is attached to whatever control is stored in it. Storing a different control moves
    ''' those handlers to the new one, and setting the field to Nothing detaches them. Friend access
    ''' lets any code in the same assembly read or replace these controls, so a replacement made
    ''' from outside the class also carries the handlers over.
    ''' </summary>
    Friend WithEvents _agreedCutLabel As Label
    Friend WithEvents _cutValueLabel As Label
    Friend WithEvents _priceOfCdLabel As Label
    Friend WithEvents _label128 As Label
    Friend WithEvents _digitalAskMarketingButton As Button
    Friend WithEvents _distributionShareTextBox As TextBox
    Friend WithEvents _distributionShareDownButton As Button
    Friend WithEvents _distributionShareUpButton As Button
    Friend WithEvents _label127 As Label
    Friend WithEvents _exitButton6 As Button
    Friend WithEvents _physicalDistributionCanvas As Canvas
    Friend WithEvents _label90 As Label
    Friend WithEvents _label94 As Label
    Friend WithEvents _nextDistributionButton As Button
    Friend WithEvents _backButton10 As Button
    Friend WithEvents _label96 As Label
    Friend WithEvents _label104 As Label
    Friend WithEvents _naCdDistributionSlider As Slider
    Friend WithEvents _radioCdsNaLabel As Label
    Friend WithEvents _consultNaButton As Button
    Friend WithEvents _label106 As Label
    Friend WithEvents _label107 As Label
    Friend WithEvents _ukCdDistributionSlider As Slider
    Friend WithEvents _radioCdsUkLabel As Label
    Friend WithEvents _consultUkButton As Button
    Friend WithEvents _label110 As Label
    Friend WithEvents _label111 As Label
    Friend WithEvents _europeCdDistributionSlider As Slider
    Friend WithEvents _radioCdsEuropeLabel As Label
    Friend WithEvents _consultEuropeButton As Button
    Friend WithEvents _label113 As Label
    Friend WithEvents _label114 As Label
    Friend WithEvents _asiaCdDistributionSlider As Slider
    Friend WithEvents _radioCdsAsiaLabel As Label
    Friend WithEvents _consultAsiaButton As Button
    Friend WithEvents _distributionNaCostsLabel As Label
    Friend WithEvents _distributionUkCostsLabel As Label
    Friend WithEvents _distributionEuropeCostsLabel As Label
    Friend WithEvents _distributionAsiaCostsLabel As Label
    Friend WithEvents _label105 As Label
    Friend WithEvents _radioMarketingSlider As Slider
    Friend WithEvents _radioSetupLabel12 As Label
    Friend WithEvents _label109 As Label
    Friend WithEvents _radioCostsNaLabel As Label
    Friend WithEvents _label116 As Label
    Friend WithEvents _radioCostsUkLabel As Label
    Friend WithEvents _label118 As Label
    Friend WithEvents _radioCostsEuropeLabel As Label
    Friend WithEvents _label120 As Label
    Friend WithEvents _radioCostsAsiaLabel As Label
    Friend WithEvents _label102 As Label
    Friend WithEvents _distributionTotalLabel As Label
    Friend WithEvents _radioMarketingLabel As Label
    Friend WithEvents _exitButton7 As Button
    Friend WithEvents _radioHelp1Image As Image
    Friend WithEvents _radioHelp2Image As Image
    Friend WithEvents _radioHelp3Image As Image
    Friend WithEvents _radioHelp4Image As Image
    Friend WithEvents _marketingCanvas As Canvas
    Friend WithEvents _label112 As Label
    Friend WithEvents _label117 As Label
    Friend WithEvents _marketingBudgetButton As Button
    Friend WithEvents _backMarketingButton As Button
    Friend WithEvents _label119 As Label
    Friend WithEvents _label121 As Label
    Friend WithEvents _label123 As Label
    Friend WithEvents _label124 As Label
    Friend WithEvents _label129 As Label
    Friend WithEvents _label131 As Label
    Friend WithEvents _label132 As Label

End Class
