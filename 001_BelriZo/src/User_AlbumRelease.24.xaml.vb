Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Controls.DataVisualization
Imports System.Windows.Markup
Imports System.Drawing
Imports System.Resources
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports Ionic.Zip

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl
    Implements System.Windows.Markup.IComponentConnector

    Friend WithEvents responseLabel As Label
    Friend WithEvents moveToMarketingButton As Button
    Friend WithEvents backDistributorsButton As Button
    Friend WithEvents marketShareLabel As Label
    Friend WithEvents shareOfferButton As Button
    Friend WithEvents shareDemandLabel As Label
    Friend WithEvents distributorsConfirmedList As ListBox
    Friend WithEvents distributorsList As ListBox
    Friend WithEvents agreedCutLabel As Label
    Friend WithEvents priceOfCdLabel As Label
    Friend WithEvents digitalAskMarketingButton As Button
    Friend WithEvents disShareText As TextBox
    Friend WithEvents disShareDownButton As Button
    Friend WithEvents disShareUpButton As Button
    Friend WithEvents exit7Button As Button
    Friend WithEvents marketingCanvas As Canvas
    Friend WithEvents marketingBudgetButton As Button
    Friend WithEvents backMarketingButton As Button
    Friend WithEvents markTotalCostLabel As Label
    Friend WithEvents budgetTvMarkTeamButton As Button
    Friend WithEvents budgetNewsMarkTeamButton As Button
    Friend WithEvents budgetWebMarkTeamButton As Button
    Friend WithEvents tvBudgetText As TextBox
    Friend WithEvents tvBudgetDownButton As Button
    Friend WithEvents tvBudgetUpButton As Button
    Friend WithEvents currency1Label As Label
    Friend WithEvents newsBudgetText As TextBox
    Friend WithEvents newsBudgetDownButton As Button
    Friend WithEvents newsBudgetUpButton As Button
    Friend WithEvents currency2Label As Label
    Friend WithEvents webBudgetText As TextBox
    Friend WithEvents webBudgetDownButton As Button
    Friend WithEvents webBudgetUpButton As Button
    Friend WithEvents currency3Label As Label
    Friend WithEvents exit8Button As Button
    ''' <summary>
    ''' The full name is needed because Imports System.Drawing also brings in an Image type, and a
    ''' bare Image would be ambiguous between the two.
    ''' </summary>
    Friend WithEvents budgetWarningImage As System.Windows.Controls.Image
    Friend WithEvents budgetWarningLabel As Label
    Friend WithEvents distributionPhysicalCanvas As Canvas
    Friend WithEvents distributionPhyButton As Button

End Class
