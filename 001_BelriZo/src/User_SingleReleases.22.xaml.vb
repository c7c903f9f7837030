Imports BelriZo.Library_Database
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl

    Friend WithEvents markTotalCostLabel As Label
    ''' <summary>
    ''' Each marketing channel (TV, newspaper, web) has the same set of controls: a team button, a
    ''' budget text box, down and up buttons and a currency label. A control added to one channel
    ''' needs its counterpart in the other two.
    ''' </summary>
    Friend WithEvents budgetTvMarkTeamButton As Button
    Friend WithEvents budgetNewsMarkTeamButton As Button
    Friend WithEvents budgetWebMarkTeamButton As Button
    Friend WithEvents webBudgetTextBox As TextBox
    Friend WithEvents webBudgetDownButton As Button
    Friend WithEvents webBudgetUpButton As Button
    Friend WithEvents currency3Label As Label
    Friend WithEvents tvBudgetTextBox As TextBox
    Friend WithEvents tvBudgetDownButton As Button
    Friend WithEvents tvBudgetUpButton As Button
    Friend WithEvents currency1Label As Label
    Friend WithEvents newsBudgetTextBox As TextBox
    Friend WithEvents newsBudgetDownButton As Button
    Friend WithEvents newsBudgetUpButton As Button
    Friend WithEvents currency2Label As Label
    Friend WithEvents exitButton8 As Button
    Friend WithEvents distributionPhysicalCanvas As Canvas
    Friend WithEvents distributionPhyButton As Button
    Friend WithEvents distPhyBackButton As Button
    ''' <summary>
    ''' The four distributor slots repeat one pattern: a combo box with capacity, single-cost and
    ''' total labels. A control added to one slot needs its counterpart in the other three.
    ''' </summary>
    Friend WithEvents distributor1ComboBox As ComboBox
    Friend WithEvents distributor1CapacityLabel As Label
    Friend WithEvents distributor1SingleCostLabel As Label
    Friend WithEvents distributor1TotalLabel As Label
    Friend WithEvents distributor2ComboBox As ComboBox
    Friend WithEvents distributor2CapacityLabel As Label
    Friend WithEvents distributor2SingleCostLabel As Label
    Friend WithEvents distributor2TotalLabel As Label
    Friend WithEvents distributor3ComboBox As ComboBox
    Friend WithEvents distributor3CapacityLabel As Label
    Friend WithEvents distributor3SingleCostLabel As Label
    Friend WithEvents distributor3TotalLabel As Label
    Friend WithEvents distributor4ComboBox As ComboBox
    Friend WithEvents distributor4CapacityLabel As Label
    Friend WithEvents distributor4SingleCostLabel As Label
    Friend WithEvents distributor4TotalLabel As Label
    Friend WithEvents distributionCostLabel As Label
    Friend WithEvents exitButton10 As Button
    Friend WithEvents bSidesCanvas As Canvas
    Friend WithEvents selectArtworkButton As Button
    Friend WithEvents goBackBSidesButton As Button
    Friend WithEvents bSidesListBox As ListBox

End Class
