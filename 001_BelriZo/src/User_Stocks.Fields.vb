' Declares the state of a sealed WPF user control: eight private value fields, then a long run of
' Friend WithEvents references to canvases, borders, buttons, labels, combo boxes, text boxes,
' images, scroll bars, separators and Xceed up-down spinners. The control references come in
' clusters, each headed by a Canvas or a Border, and numbered suffixes mark fixed-size sets of
' rows. Every control field is WithEvents, so a method that names one of them in a Handles clause
' is attached to whatever control that field currently holds, and is moved along when the field is
' reassigned. Friend access lets code anywhere in the same assembly reach these controls, while
' the Dim fields stay private to the class.
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_Stocks
    Inherits UserControl

    ''' <summary>
    ''' Dim at class level means Private, and none of these has an initializer, so each starts at
    ''' its type default (0, 0.0 or False) until code assigns it.
    ''' </summary>
    Dim _itemCount As Integer
    Dim _lastPercent As Double
    ''' <summary>
    ''' These three are Long (64-bit), so they hold whole values up to about 9.2 quintillion with no
    ''' fractional part, unlike _lastPercent, which is a Double.
    ''' </summary>
    Dim _fee As Long
    Dim _availableFunds As Long
    Dim _accruedAmount As Long
    ''' <summary>
    ''' Defaults to 0, which is also a valid zero-based position, while a WPF ComboBox reports -1
    ''' for no selection; the two conventions differ if this value is compared with a SelectedIndex.
    ''' </summary>
    Dim _selectedIndex As Integer
    ''' <summary>
    ''' Both flags start as False.
    ''' </summary>
    Dim _hasBonus As Boolean
    Dim _hasSelection As Boolean

    ''' <summary>
    ''' CStocks and CStockMarket are separate canvases; each button declared with them is its own
    ''' WithEvents field, so each can carry its own Handles-bound click handler.
    ''' </summary>
    Friend WithEvents CStocks As Canvas
    Friend WithEvents bShareOffer As Button
    Friend WithEvents bSeekInvestment As Button
    Friend WithEvents bBankLoans As Button
    Friend WithEvents CStockMarket As Canvas
    Friend WithEvents lblStockView As Label
    ''' <summary>
    ''' A WPF Border holds only a single Child, so several controls framed by one need a container,
    ''' such as the Canvas declared right after each Border in this class.
    ''' </summary>
    Friend WithEvents bLabelOwnership As Border
    Friend WithEvents CLabelOwnership As Canvas
    Friend WithEvents Label7 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents lblStockOwnershipOwned As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents lblStockOwnershipPLC As Label
    Friend WithEvents bGoPublic As Button
    Friend WithEvents bReleaseShares As Button
    Friend WithEvents Label25 As Label
    Friend WithEvents lblStockOwnershipInvestors As Label
    Friend WithEvents bBuyBack As Button
    Friend WithEvents Label27 As Label
    Friend WithEvents lblStockOwnershipValue As Label
    Friend WithEvents bTakePrivate As Button
    Friend WithEvents bOtherLabelOwnership As Border
    Friend WithEvents COtherLabelOwnership As Canvas
    Friend WithEvents Label29 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label18 As Label
    ''' <summary>
    ''' lblOwner1 to lblOwner4 and lblPercent1 to lblPercent4 give exactly four numbered name and
    ''' percentage slots; a fifth entry would need new fields, because no collection stands behind
    ''' them.
    ''' </summary>
    Friend WithEvents lblOwner1 As Label
    Friend WithEvents lblOwner2 As Label
    Friend WithEvents lblOwner3 As Label
    Friend WithEvents lblOwner4 As Label
    Friend WithEvents lblPercent1 As Label
    Friend WithEvents lblPercent2 As Label
    Friend WithEvents lblPercent3 As Label
    Friend WithEvents lblPercent4 As Label
    Friend WithEvents Label30 As Label
    ''' <summary>
    ''' When nothing is chosen, a WPF ComboBox reports SelectedIndex -1 and SelectedItem Nothing, so
    ''' reads of cboOtherLabels and the other cbo fields must allow for that case.
    ''' </summary>
    Friend WithEvents cboOtherLabels As ComboBox
    Friend WithEvents Label31 As Label
    Friend WithEvents lblOtherPLC As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents lblOtherOwned As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents lblOtherInvestors As Label
    Friend WithEvents bOfferBuy As Button
    Friend WithEvents IBuylabel As Image
    Friend WithEvents Label37 As Label
    Friend WithEvents lblOtherValue As Label
    Friend WithEvents BSellShares As Border
    Friend WithEvents CSellShares As Canvas
    Friend WithEvents Label39 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents lblSellShares_number As Label
    Friend WithEvents Label45 As Label
    ''' <summary>
    ''' An Xceed IntegerUpDown exposes Value as Nullable(Of Integer), so a cleared box yields
    ''' Nothing rather than 0, and reads of this spinner, IGoPublicInitial and IMakeofferbuyOffer
    ''' need a null check or a default.
    ''' </summary>
    Friend WithEvents iSellShares As IntegerUpDown
    Friend WithEvents bPlaceonMarket As Button
    Friend WithEvents Label46 As Label
    Friend WithEvents lblSellShares_Income As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents lblSellShares_Available As Label
    Friend WithEvents Image2 As Image
    Friend WithEvents bSellSharesGoBack As Button
    Friend WithEvents bStocksGoPublic As Border
    Friend WithEvents cStocksGoPublic As Canvas
    Friend WithEvents Label50 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents lblGoPublicFeeFloat As Label
    Friend WithEvents Label55 As Label
    Friend WithEvents Image3 As Image
    Friend WithEvents Label54 As Label
    Friend WithEvents lblGoPublicSharevalue As Label
    Friend WithEvents IGoPublicInitial As IntegerUpDown
    Friend WithEvents Label56 As Label
    Friend WithEvents lblGoPublicProjected As Label
    Friend WithEvents TextBlock1 As TextBlock
    Friend WithEvents bConfirmGoPublic As Button
    Friend WithEvents bGoPublicGoBack As Button
    Friend WithEvents bShareBuyBack As Border
    Friend WithEvents CShareBuyBack As Canvas
    Friend WithEvents Label53 As Label
    Friend WithEvents Label59 As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents lblBuyBackOwner1 As Label
    Friend WithEvents lblBuyBackpercentage1 As Label
    Friend WithEvents bBuyBackOffer As Button
    ''' <summary>
    ''' Unlike the numbered owner labels elsewhere, the buy-back cluster declares one numbered row
    ''' (lblBuyBackOwner1, lblBuyBackpercentage1, lblBuyBackValue1) next to this combo box.
    ''' </summary>
    Friend WithEvents cboInvestorList As ComboBox
    Friend WithEvents Label52 As Label
    Friend WithEvents lblBuyBackValue1 As Label
    Friend WithEvents Label58 As Label
    Friend WithEvents Label71 As Label
    ''' <summary>
    ''' A LongUpDown's Value is Nullable(Of Long), giving the same 64-bit range as the Long fields
    ''' above; this spinner, LBankLoanAmt, lSM_HowmanyBuy and lSM_HowmanySell can all return Nothing
    ''' when empty.
    ''' </summary>
    Friend WithEvents LBuyBackoffer As LongUpDown
    Friend WithEvents Label72 As Label
    Friend WithEvents lblBuyBackDecision As Label
    Friend WithEvents bCompleteSharePurchase As Button
    Friend WithEvents bShareBuyBackGoBack As Button
    Friend WithEvents Label32 As Label
    Friend WithEvents lblBuyBackcosts As Label
    Friend WithEvents bMakeOfferToBuy As Border
    Friend WithEvents CMakeOfferToBuy As Canvas
    Friend WithEvents lblBuyLabelName As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label28 As Label
    ''' <summary>
    ''' Investor, percentage and answer labels each come as a fixed set of four (suffixes 1 to 4),
    ''' so the three sets line up row by row only through matching suffixes.
    ''' </summary>
    Friend WithEvents lblBuyLabel_investor1 As Label
    Friend WithEvents lblBuyLabel_investor2 As Label
    Friend WithEvents lblBuyLabel_investor3 As Label
    Friend WithEvents lblBuyLabel_investor4 As Label
    Friend WithEvents lblBuyLabel_Percentage1 As Label
    Friend WithEvents lblBuyLabel_Percentage2 As Label
    Friend WithEvents lblBuyLabel_Percentage3 As Label
    Friend WithEvents lblBuyLabel_Percentage4 As Label
    Friend WithEvents Label66 As Label
    Friend WithEvents lblMakeOfferBuyValue As Label
    Friend WithEvents bMakeOfferBuy As Button
    Friend WithEvents IBuylabelconfirm As Image
    Friend WithEvents Label65 As Label
    Friend WithEvents IMakeofferbuyOffer As IntegerUpDown
    Friend WithEvents Label68 As Label
    Friend WithEvents lblMakeOfferBuyFee As Label
    Friend WithEvents Label70 As Label
    Friend WithEvents lblBuyLabel_Answer1 As Label
    Friend WithEvents lblBuyLabel_Answer2 As Label
    Friend WithEvents lblBuyLabel_Answer3 As Label
    Friend WithEvents lblBuyLabel_Answer4 As Label
    Friend WithEvents Label75 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents lblMakeOfferBuyAccepted As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents lblMakeOfferBuyDeclined As Label
    Friend WithEvents bMakeOfferBuyComplete As Button
    Friend WithEvents Label67 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents lblMakeOfferTotalcost As Label
    ''' <summary>
    ''' ScrollBuyLabel and SBankScroll report Value as a Double between Minimum and Maximum, so
    ''' using either value as a position needs an explicit conversion to a whole number.
    ''' </summary>
    Friend WithEvents ScrollBuyLabel As ScrollBar
    ''' <summary>
    ''' CBuyWaitingOnResponse and lblWaiting are declared inside the offer-to-buy cluster but after
    ''' ScrollBuyLabel, as a nested canvas with its own label.
    ''' </summary>
    Friend WithEvents CBuyWaitingOnResponse As Canvas
    Friend WithEvents lblWaiting As Label
    Friend WithEvents bMakeOfferGoback As Button
    Friend WithEvents BBuyLabelConfirm As Border
    Friend WithEvents CBuyLabelConfirm As Canvas
    Friend WithEvents Label34 As Label
    Friend WithEvents Label73 As Label
    ''' <summary>
    ''' Of all the controls declared here, this and the bank-loan TextBlock are the only text
    ''' elements other than Labels; only this one is a TextBox and accepts typed input.
    ''' </summary>
    Friend WithEvents txtBuyLabelName As TextBox
    Friend WithEvents bConfirmLabelBuy As Button
    Friend WithEvents bCancelLabelBuy As Button
    Friend WithEvents Label36 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents lblBuyLabelCosts As Label
    Friend WithEvents CInvestments As Canvas
    Friend WithEvents lblSeekInvestment As Label
    Friend WithEvents lblMarkTop4 As Label
    Friend WithEvents bGetMarkets As Button
    Friend WithEvents lblMarkTop1 As Label
    Friend WithEvents lblMarkTop2 As Label
    Friend WithEvents lblMarkTop3 As Label
    ''' <summary>
    ''' Nine numbered rows follow, each made of a bank, an offered and a percent label; the count of
    ''' nine is fixed by these declarations.
    ''' </summary>
    Friend WithEvents lblInvestBank1 As Label
    Friend WithEvents lblInvestOffered1 As Label
    Friend WithEvents lblInvestPercent1 As Label
    Friend WithEvents lblInvestBank2 As Label
    Friend WithEvents lblInvestOffered2 As Label
    Friend WithEvents lblInvestPercent2 As Label
    Friend WithEvents lblInvestBank3 As Label
    Friend WithEvents lblInvestOffered3 As Label
    Friend WithEvents lblInvestPercent3 As Label
    Friend WithEvents lblInvestBank4 As Label
    Friend WithEvents lblInvestOffered4 As Label
    Friend WithEvents lblInvestPercent4 As Label
    Friend WithEvents lblInvestBank5 As Label
    Friend WithEvents lblInvestOffered5 As Label
    Friend WithEvents lblInvestPercent5 As Label
    Friend WithEvents lblInvestBank6 As Label
    Friend WithEvents lblInvestOffered6 As Label
    Friend WithEvents lblInvestPercent6 As Label
    Friend WithEvents lblInvestBank7 As Label
    Friend WithEvents lblInvestOffered7 As Label
    Friend WithEvents lblInvestPercent7 As Label
    Friend WithEvents lblInvestBank8 As Label
    Friend WithEvents lblInvestOffered8 As Label
    Friend WithEvents lblInvestPercent8 As Label
    Friend WithEvents lblInvestBank9 As Label
    Friend WithEvents lblInvestOffered9 As Label
    Friend WithEvents lblInvestPercent9 As Label
    ''' <summary>
    ''' bAccept1 to bAccept9 match the nine rows above by suffix; as separate WithEvents fields they
    ''' can share one handler that lists all nine in its Handles clause, or each can have its own.
    ''' </summary>
    Friend WithEvents bAccept1 As Button
    Friend WithEvents bAccept2 As Button
    Friend WithEvents bAccept3 As Button
    Friend WithEvents bAccept4 As Button
    Friend WithEvents bAccept5 As Button
    Friend WithEvents bAccept6 As Button
    Friend WithEvents bAccept7 As Button
    Friend WithEvents bAccept8 As Button
    Friend WithEvents bAccept9 As Button
    Friend WithEvents iSeekInvesmentHelp As Image
    Friend WithEvents CBankLoans As Canvas
    Friend WithEvents lblBTop1 As Label
    Friend WithEvents lblBTop2 As Label
    ''' <summary>
    ''' LongUpDown here, so a requested amount can exceed the Integer range but still arrives as a
    ''' nullable value.
    ''' </summary>
    Friend WithEvents LBankLoanAmt As LongUpDown
    Friend WithEvents lblBSide1 As Label
    ''' <summary>
    ''' Reading the selected item needs the same -1 and Nothing check as the other combo boxes.
    ''' </summary>
    Friend WithEvents cboNoMonths As ComboBox
    Friend WithEvents lblBSide3 As Label
    Friend WithEvents lblBSide4 As Label
    Friend WithEvents bRequestLoan As Button
    Friend WithEvents lblBTop4 As Label
    Friend WithEvents lblBSide5 As Label
    Friend WithEvents lblBSide6 As Label
    Friend WithEvents lblBResp_Period As Label
    Friend WithEvents lblBResp_Amt As Label
    Friend WithEvents lblBSide7 As Label
    Friend WithEvents lblBResp_Interest As Label
    Friend WithEvents lblBSide8 As Label
    Friend WithEvents lblBResp_Total As Label
    Friend WithEvents bBankAccept As Button
    Friend WithEvents lblBSide2 As Label
    Friend WithEvents lblMaxAmnt As Label
    Friend WithEvents lblBTop3 As Label
    Friend WithEvents iBankLoaninfo As Image
    Friend WithEvents txtBankLoaninfo As TextBlock
    ''' <summary>
    ''' SBankScroll, declared at the end of this cluster, sits with the current-loan labels that
    ''' follow this canvas, which form a single row of amount, payback, interest and total.
    ''' </summary>
    Friend WithEvents CBankLoanScroll As Canvas
    Friend WithEvents lblBSide9 As Label
    Friend WithEvents lblBSide10 As Label
    Friend WithEvents lblBCurrent_Payback As Label
    Friend WithEvents lblBCurrent_Amt As Label
    Friend WithEvents lblBSide11 As Label
    Friend WithEvents lblBCurrent_Interest As Label
    Friend WithEvents lblBSide12 As Label
    Friend WithEvents lblBCurrent_Total As Label
    Friend WithEvents bBankPayback As Button
    Friend WithEvents SBankScroll As ScrollBar
    ''' <summary>
    ''' This last cluster runs to the end of the class and pairs a buy side (cboLabelBuyShares,
    ''' lSM_HowmanyBuy, bSM_BuyShares) with a sell side (cboLabelSellShares, lSM_HowmanySell,
    ''' bSM_SellShares), with SSM1 and SSM2 as Separators between the groups.
    ''' </summary>
    Friend WithEvents CShareManagement As Canvas
    Friend WithEvents Label14 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cboLabelBuyShares As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSM_SharesonMarket As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lSM_HowmanyBuy As LongUpDown
    Friend WithEvents bSM_BuyShares As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents cboLabelSellShares As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents lblSM_SharesOwned As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lSM_HowmanySell As LongUpDown
    Friend WithEvents bSM_SellShares As Button
    Friend WithEvents SSM1 As Separator
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    ''' <summary>
    ''' Despite the lowercase l prefix shared with the LongUpDown spinners, this and
    ''' lSM_PercentageIssue are IntegerUpDown controls, so their Value is Nullable(Of Integer), not
    ''' Nullable(Of Long).
    ''' </summary>
    Friend WithEvents lSM_PercentageIssue_Public As IntegerUpDown
    Friend WithEvents Label12 As Label
    Friend WithEvents lblSM_PublicPrice As Label
    Friend WithEvents bSM_GoPublic As Button
    Friend WithEvents SSM2 As Separator
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents lSM_PercentageIssue As IntegerUpDown
    Friend WithEvents Label17 As Label
    Friend WithEvents lblSM_PercentageIssue As Label
    Friend WithEvents bSM_Issue As Button
    Friend WithEvents Label19 As Label
    ''' <summary>
    ''' lblSM_FeePublic and lblSM_FeeIssue are plain Labels, so any fee shown here is only as
    ''' current as the last assignment to their Content.
    ''' </summary>
    Friend WithEvents lblSM_FeePublic As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents lblSM_FeeIssue As Label
End Class
