Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Declaring these fields WithEvents lets methods of this class handle their events with
    ''' Handles clauses. Assigning a new control to a field moves those handlers from the old
    ''' control to the new one.
    ''' </summary>
    Friend WithEvents label84 As Label
    Friend WithEvents goBack7Button As Button
    Friend WithEvents completeButton As Button
    Friend WithEvents changeNaReleaseButton As Button
    Friend WithEvents changeUkReleaseButton As Button
    Friend WithEvents changeArtworkButton As Button
    Friend WithEvents changeManuNaButton As Button
    Friend WithEvents changeManuUkButton As Button
    Friend WithEvents changeManuEuropeButton As Button
    Friend WithEvents changeManuAsiaButton As Button
    Friend WithEvents label122 As Label
    Friend WithEvents finalDistributionCostsLabel As Label
    Friend WithEvents changeDistributorsButton As Button
    Friend WithEvents label126 As Label
    Friend WithEvents finalMarketingCostsLabel As Label
    Friend WithEvents changeMarketingButton As Button
    Friend WithEvents exit10Button As Button
    Friend WithEvents physicalDistributionCanvas As Canvas
    Friend WithEvents label90 As Label
    Friend WithEvents label94 As Label
    Friend WithEvents nextDistButton As Button
    Friend WithEvents back10Button As Button
    Friend WithEvents label96 As Label
    Friend WithEvents label104 As Label
    ''' <summary>
    ''' The regions repeat the same group in the same order: two labels, a CD distribution slider, a
    ''' radio CDs label and a consult button. A new region needs the whole group.
    ''' </summary>
    Friend WithEvents naCdDistributionSlider As Slider
    Friend WithEvents radioCdsUsaLabel As Label
    Friend WithEvents consultNaButton As Button
    Friend WithEvents label106 As Label
    Friend WithEvents label107 As Label
    Friend WithEvents ukCdDistributionSlider As Slider
    Friend WithEvents radioCdsUkLabel As Label
    Friend WithEvents consultUkButton As Button
    Friend WithEvents label110 As Label
    Friend WithEvents label111 As Label
    Friend WithEvents europeCdDistributionSlider As Slider
    Friend WithEvents radioCdsEuropeLabel As Label
    Friend WithEvents consultEuropeButton As Button
    Friend WithEvents label113 As Label
    Friend WithEvents label114 As Label
    Friend WithEvents asiaCdDistributionSlider As Slider
    Friend WithEvents radioCdsAsiaLabel As Label
    Friend WithEvents consultAsiaButton As Button
    ''' <summary>
    ''' There is one distribution cost label per region, in the same region order as the slider
    ''' groups above.
    ''' </summary>
    Friend WithEvents disNaCostsLabel As Label
    Friend WithEvents disUkCostsLabel As Label
    Friend WithEvents disEuropeCostsLabel As Label
    Friend WithEvents disAsiaCostsLabel As Label
    Friend WithEvents label105 As Label
    Friend WithEvents radioMarketingSlider As Slider
    Friend WithEvents captionLabel12 As Label
    Friend WithEvents label109 As Label
    ''' <summary>
    ''' Each radio cost label follows its own caption label, again one per region.
    ''' </summary>
    Friend WithEvents radioCostsNaLabel As Label
    Friend WithEvents label116 As Label
    Friend WithEvents radioCostsUkLabel As Label
    Friend WithEvents label118 As Label
    Friend WithEvents radioCostsEuropeLabel As Label
    Friend WithEvents label120 As Label
    Friend WithEvents radioCostsAsiaLabel As Label
    Friend WithEvents label102 As Label
    Friend WithEvents distributionTotalLabel As Label
    Friend WithEvents radioMarketingLabel As Label
    Friend WithEvents exit6Button As Button
    Friend WithEvents radioHelp1Image As Image
    Friend WithEvents radioHelp2Image As Image
    Friend WithEvents radioHelp3Image As Image
    Friend WithEvents radioHelp4Image As Image
    Friend WithEvents distributorsCanvas As Canvas
    Friend WithEvents label60 As Label
End Class
