Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl

    Friend WithEvents label30 As Label
    Friend WithEvents label31 As Label
    Friend WithEvents studioNameLabel As Label
    Friend WithEvents label32 As Label
    Friend WithEvents studioContinentLabel As Label
    Friend WithEvents label33 As Label
    Friend WithEvents studioCountryLabel As Label
    Friend WithEvents label34 As Label
    Friend WithEvents studioQualityLabel As Label
    Friend WithEvents label35 As Label
    Friend WithEvents studioFeeLabel As Label
    Friend WithEvents label36 As Label
    Friend WithEvents studioOwnerLabel As Label
    Friend WithEvents studioBookedLabel As Label
    Friend WithEvents progressToFinalButton As Button
    Friend WithEvents backFromStudioButton As Button
    Friend WithEvents exitButton4 As Button
    Friend WithEvents studioLabelPickCanvas As Canvas
    Friend WithEvents label62 As Label
    Friend WithEvents label63 As Label
    Friend WithEvents label64 As Label
    Friend WithEvents labelStudioNameLabel As Label
    Friend WithEvents label130 As Label
    Friend WithEvents labelStudioContinentLabel As Label
    Friend WithEvents label134 As Label
    Friend WithEvents labelStudioCountryLabel As Label
    Friend WithEvents label136 As Label
    Friend WithEvents labelStudioQualityLabel As Label
    Friend WithEvents label138 As Label
    Friend WithEvents labelStudioFeeLabel As Label
    Friend WithEvents label140 As Label
    Friend WithEvents labelStudioOwnerLabel As Label
    Friend WithEvents label142 As Label
    Friend WithEvents labelStudioNextButton As Button
    Friend WithEvents goBackLabelStudioButton As Button
    Friend WithEvents textBlock4 As TextBlock
    Friend WithEvents studioListBox As ListBox
    Friend WithEvents confirmStudioButton As Button
    Friend WithEvents label143 As Label
    ''' <summary>
    ''' These four check boxes are the region filters for the producer list.
    ''' </summary>
    Friend WithEvents naCheckBox As CheckBox
    Friend WithEvents ukCheckBox As CheckBox
    Friend WithEvents europeCheckBox As CheckBox
    Friend WithEvents asiaCheckBox As CheckBox
    Friend WithEvents exitButton5 As Button
    Friend WithEvents songTypeCanvas As Canvas
    Friend WithEvents label37 As Label
    Friend WithEvents label38 As Label
    Friend WithEvents label39 As Label
    Friend WithEvents buttonsCanvas As Canvas
    ''' <summary>
    ''' One button per song type: normal, collaboration and DJ remix.
    ''' </summary>
    Friend WithEvents normalButton As Button
    Friend WithEvents collaborationButton As Button
    Friend WithEvents djRemixButton As Button
    Friend WithEvents singleInfoText1 As TextBlock
    Friend WithEvents singleInfoText2 As TextBlock
    Friend WithEvents singleInfoText3 As TextBlock
    Friend WithEvents label46 As Label
    Friend WithEvents totalSongsLeftLabel As Label
    Friend WithEvents label49 As Label
    Friend WithEvents theSongLabel As Label
    Friend WithEvents collaborationCanvas As Canvas
    Friend WithEvents collabInfoText As TextBlock
    Friend WithEvents collabsListBox As ListBox
    ''' <summary>
    ''' These four buttons choose the sort order of collaboration partners, by rating, name or
    ''' price.
    ''' </summary>
    Friend WithEvents collabHighestButton As Button
    Friend WithEvents collabAbcButton As Button
    Friend WithEvents collabCheapestButton As Button
    Friend WithEvents collabZyxButton As Button
    Friend WithEvents collabNameLabel As Label
    Friend WithEvents collabTop2Label As Label
    Friend WithEvents collabTop3Label As Label
    Friend WithEvents collabNaProgressBar As ProgressBar
    Friend WithEvents collabNaLabel As Label
    Friend WithEvents collabTop5Label As Label
    Friend WithEvents collabTop7Label As Label

End Class
