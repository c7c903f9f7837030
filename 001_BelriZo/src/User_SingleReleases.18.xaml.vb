Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Windows
Imports System.Windows.Controls
Imports Ionic.Zip
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

    Friend WithEvents completeButton As System.Windows.Controls.Button
    Friend WithEvents changeNaReleaseButton As System.Windows.Controls.Button
    Friend WithEvents changeUkReleaseButton As System.Windows.Controls.Button
    Friend WithEvents changeArtworkButton As System.Windows.Controls.Button
    Friend WithEvents changeManufacturerNaButton As System.Windows.Controls.Button
    Friend WithEvents changeManufacturerUkButton As System.Windows.Controls.Button
    Friend WithEvents changeManufacturerEuropeButton As System.Windows.Controls.Button
    Friend WithEvents changeManufacturerAsiaButton As System.Windows.Controls.Button
    Friend WithEvents finalDistributionCostsLabel As System.Windows.Controls.Label
    Friend WithEvents changeDistributorsButton As System.Windows.Controls.Button
    Friend WithEvents finalMarketingCostsLabel As System.Windows.Controls.Label
    Friend WithEvents changeMarketingButton As System.Windows.Controls.Button
    Friend WithEvents finalDistributionLabel As System.Windows.Controls.Label
    Friend WithEvents changePhyDistributionButton As System.Windows.Controls.Button
    Friend WithEvents exitButton11 As System.Windows.Controls.Button
    Friend WithEvents firstCanvas As System.Windows.Controls.Canvas
    Friend WithEvents emailSubjectLabel As System.Windows.Controls.Label
    Friend WithEvents selectSongMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents selectSongCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents selectSongQualityLabel As System.Windows.Controls.Label
    Friend WithEvents selectSongNameLabel As System.Windows.Controls.Label
    Friend WithEvents selectWritersLabel As System.Windows.Controls.Label
    Friend WithEvents bSidesButton As System.Windows.Controls.Button
    Friend WithEvents backToArtistButton As System.Windows.Controls.Button
    Friend WithEvents selectProducerLabel As System.Windows.Controls.Label
    Friend WithEvents selectStudioLabel As System.Windows.Controls.Label
    Friend WithEvents exitButton1 As System.Windows.Controls.Button
    Friend WithEvents artworkCanvas As System.Windows.Controls.Canvas
    Friend WithEvents artBudgetLabel As System.Windows.Controls.Label
    Friend WithEvents artBudgetComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents artCelebCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents makeVideoCheckBox As System.Windows.Controls.CheckBox
    ''' <summary>
    ''' The video-type entries each have their own field. The numbers in their names, and the order
    ''' they are declared here, do not set the order they appear in the list box; that comes from
    ''' how they are added to it.
    ''' </summary>
    Friend WithEvents videoTypesListBox As System.Windows.Controls.ListBox
    Friend WithEvents videoBudgetComboBox As System.Windows.Controls.ComboBox

End Class
