Imports System.Windows.Threading
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit
Imports MySql.Data.MySqlClient
Imports System.Threading.Thread
Partial Public NotInheritable Class User_Stocks
    Inherits UserControl


#Region "Variables"
    Friend WithEvents owner1Label As Label
    Friend WithEvents owner2Label As Label
    Friend WithEvents owner3Label As Label
    Friend WithEvents owner4Label As Label
    Friend WithEvents percent1Label As Label
    Friend WithEvents percent2Label As Label
    Friend WithEvents percent3Label As Label
    Friend WithEvents percent4Label As Label
    Friend WithEvents otherLabelsComboBox As ComboBox
    Friend WithEvents otherPlcLabel As Label
    Friend WithEvents otherOwnedLabel As Label
    Friend WithEvents otherInvestorsLabel As Label
    Friend WithEvents offerBuyButton As Button
    Friend WithEvents buyLabelImage As Image
    Friend WithEvents otherValueLabel As Label
    ''' <summary>
    ''' Each Border and Canvas pair groups the controls of one panel: selling shares here, then
    ''' going public, share buy-back, and the offer to buy.
    ''' </summary>
    Friend WithEvents sellSharesBorder As Border
    Friend WithEvents sellSharesCanvas As Canvas
    Friend WithEvents sellSharesNumberLabel As Label
    ''' <summary>
    ''' IntegerUpDown exposes Value as Nullable(Of Integer), which is Nothing when the box is
    ''' cleared, so it must be read through HasValue or given a default.
    ''' </summary>
    Friend WithEvents sellSharesUpDown As IntegerUpDown
    Friend WithEvents placeOnMarketButton As Button
    Friend WithEvents sellSharesIncomeLabel As Label
    Friend WithEvents sellSharesAvailableLabel As Label
    Friend WithEvents sellSharesGoBackButton As Button
    Friend WithEvents stocksGoPublicBorder As Border
    Friend WithEvents stocksGoPublicCanvas As Canvas
    Friend WithEvents goPublicFeeFloatLabel As Label
    Friend WithEvents goPublicShareValueLabel As Label
    ''' <summary>
    ''' This counter has the same nullable Integer value as the sell-shares counter, so the initial
    ''' count is capped at 2,147,483,647.
    ''' </summary>
    Friend WithEvents goPublicInitialUpDown As IntegerUpDown
    Friend WithEvents goPublicProjectedLabel As Label
    Friend WithEvents confirmGoPublicButton As Button
    Friend WithEvents goPublicGoBackButton As Button
    Friend WithEvents shareBuyBackBorder As Border
    Friend WithEvents shareBuyBackCanvas As Canvas
    Friend WithEvents buyBackOwner1Label As Label
    Friend WithEvents buyBackPercentage1Label As Label
    Friend WithEvents buyBackOfferButton As Button
    Friend WithEvents investorListComboBox As ComboBox
    Friend WithEvents buyBackValue1Label As Label
    ''' <summary>
    ''' LongUpDown holds a Nullable(Of Long), so an offer can go past the Integer range that caps
    ''' the two share counters. Its value is Nothing when the box is cleared.
    ''' </summary>
    Friend WithEvents buyBackOfferUpDown As LongUpDown
    Friend WithEvents buyBackDecisionLabel As Label
    Friend WithEvents completeSharePurchaseButton As Button
    Friend WithEvents shareBuyBackGoBackButton As Button
    Friend WithEvents buyBackCostsLabel As Label
    Friend WithEvents makeOfferToBuyBorder As Border
    Friend WithEvents makeOfferToBuyCanvas As Canvas
    Friend WithEvents buyLabelNameLabel As Label
    Friend WithEvents buyLabelInvestor1Label As Label
#End Region
End Class
