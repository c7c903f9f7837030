Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports MySql.Data.MySqlClient
Imports System.Windows.Threading
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

    Friend WithEvents bSideSongMarkLabel As System.Windows.Controls.Label
    Friend WithEvents bSideSongCommLabel As System.Windows.Controls.Label
    Friend WithEvents bSideSongQualityLabel As System.Windows.Controls.Label
    Friend WithEvents bSideSongTitleLabel As System.Windows.Controls.Label
    Friend WithEvents selectBSide1Button As System.Windows.Controls.Button
    Friend WithEvents bSide1Label As System.Windows.Controls.Label
    Friend WithEvents selectBSideButton As System.Windows.Controls.Button
    Friend WithEvents bSide2Label As System.Windows.Controls.Label
    Friend WithEvents bSideSongProducerLabel As System.Windows.Controls.Label
    Friend WithEvents bSideCollaborationLabel As System.Windows.Controls.Label
    Friend WithEvents bSideRemixLabel As System.Windows.Controls.Label
    Friend WithEvents clear1Button As System.Windows.Controls.Button
    Friend WithEvents clear2Button As System.Windows.Controls.Button
    Friend WithEvents exitButton2 As System.Windows.Controls.Button
    Friend WithEvents manufactureCanvas As System.Windows.Controls.Canvas
    ''' <summary>
    ''' The four regions, North America, UK, Europe and Asia, each have their own combo box, slider,
    ''' text box with down and up buttons, and cost label. When adding, renaming or removing one of
    ''' these, change all four sets together so every region keeps the same controls.
    ''' </summary>
    Friend WithEvents manuNaComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents manuUkComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents manuEuropeComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents manuAsiaComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents trackNaSlider As System.Windows.Controls.Slider
    Friend WithEvents trackUkSlider As System.Windows.Controls.Slider
    Friend WithEvents trackEuropeSlider As System.Windows.Controls.Slider
    Friend WithEvents trackAsiaSlider As System.Windows.Controls.Slider
    Friend WithEvents costAsiaLabel As System.Windows.Controls.Label
    Friend WithEvents costEuropeLabel As System.Windows.Controls.Label
    Friend WithEvents costUkLabel As System.Windows.Controls.Label
    Friend WithEvents costNaLabel As System.Windows.Controls.Label
    ''' <summary>
    ''' The total shown here covers all four regional costs, so any change to how a region's cost is
    ''' worked out also changes this value.
    ''' </summary>
    Friend WithEvents totalCostsDisLabel As System.Windows.Controls.Label
    Friend WithEvents goBackButton5 As System.Windows.Controls.Button
    Friend WithEvents manufactureButton As System.Windows.Controls.Button
    ''' <summary>
    ''' Each region's text box sits between its own down and up buttons. Keep each text box paired
    ''' with the buttons of the same region so one region's buttons never step another region's
    ''' amount.
    ''' </summary>
    Friend WithEvents naManufactureTextBox As System.Windows.Controls.TextBox
    Friend WithEvents naManufactureDownButton As System.Windows.Controls.Button
    Friend WithEvents naManufactureUpButton As System.Windows.Controls.Button
    Friend WithEvents ukManufactureTextBox As System.Windows.Controls.TextBox
    Friend WithEvents ukManufactureDownButton As System.Windows.Controls.Button
    Friend WithEvents ukManufactureUpButton As System.Windows.Controls.Button
    Friend WithEvents europeManufactureTextBox As System.Windows.Controls.TextBox
    Friend WithEvents europeManufactureDownButton As System.Windows.Controls.Button
    Friend WithEvents europeManufactureUpButton As System.Windows.Controls.Button
    Friend WithEvents asiaManufactureTextBox As System.Windows.Controls.TextBox
    Friend WithEvents asiaManufactureDownButton As System.Windows.Controls.Button
    Friend WithEvents asiaManufactureUpButton As System.Windows.Controls.Button

End Class
