Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit


Partial Public NotInheritable Class User_BookTour
	Inherits UserControl

#Region "Controls"
    ''' <summary>
    ''' Every control is a Friend WithEvents field, so any code in this assembly can read it or
    ''' replace it. Assigning a new control to one of these fields detaches the Handles-clause
    ''' handlers from the old control and attaches them to the new one. Each field is Nothing until
    ''' it is assigned, so nothing here may be touched before that happens. Renaming a field breaks
    ''' every Handles clause that names it at compile time.
    ''' </summary>
    Friend WithEvents PanelCanvas1 As Canvas
    Friend WithEvents PanelCanvas2 As Canvas
    ''' <summary>
    ''' Price labels for the tour cards. Label content is an Object, so code that reads prices back
    ''' from them must convert the content before doing any arithmetic.
    ''' </summary>
    Friend WithEvents PriceLabel1 As Label
    Friend WithEvents PanelCanvas3 As Canvas
    Friend WithEvents PriceLabel2 As Label
    Friend WithEvents CardBorder1 As Border
    Friend WithEvents PanelCanvas4 As Canvas
    Friend WithEvents PriceLabel3 As Label
    Friend WithEvents CardBorder2 As Border
    Friend WithEvents PanelCanvas5 As Canvas
    Friend WithEvents PriceLabel4 As Label
    Friend WithEvents CardBorder3 As Border
    Friend WithEvents PanelCanvas6 As Canvas
    Friend WithEvents PriceLabel5 As Label
    ''' <summary>
    ''' Select buttons for the cards. Their numbering does not follow the CardBorder or PriceLabel
    ''' numbering, so a button cannot be matched to its card by number alone.
    ''' </summary>
    Friend WithEvents SelectButton1 As Button
    Friend WithEvents SelectButton2 As Button
    Friend WithEvents SelectButton3 As Button
    Friend WithEvents SelectButton4 As Button
    Friend WithEvents SelectButton5 As Button
    Friend WithEvents SelectButton6 As Button
    Friend WithEvents CardBorder4 As Border
    Friend WithEvents PanelCanvas7 As Canvas
    Friend WithEvents PriceLabel6 As Label
    Friend WithEvents SelectButton7 As Button
    Friend WithEvents CardBorder5 As Border
    Friend WithEvents PanelCanvas8 As Canvas
    Friend WithEvents PriceLabel7 As Label
    Friend WithEvents SelectButton8 As Button
    Friend WithEvents CardBorder6 As Border
    Friend WithEvents PanelCanvas9 As Canvas
    Friend WithEvents PriceLabel8 As Label
    Friend WithEvents CardBorder7 As Border
    Friend WithEvents PanelCanvas10 As Canvas
    Friend WithEvents PriceLabel9 As Label
    Friend WithEvents CardBorder8 As Border
    Friend WithEvents PanelCanvas11 As Canvas
    Friend WithEvents PriceLabel10 As Label
    Friend WithEvents CardBorder9 As Border
    Friend WithEvents PanelCanvas12 As Canvas
    Friend WithEvents PriceLabel11 As Label
    Friend WithEvents SelectButton9 As Button
    Friend WithEvents PriceLabel12 As Label
    Friend WithEvents PriceLabel13 As Label
    Friend WithEvents SelectButton10 As Button
    Friend WithEvents SelectButton11 As Button
    Friend WithEvents SelectButton12 As Button
    Friend WithEvents SelectButton13 As Button
    Friend WithEvents SelectButton14 As Button
    Friend WithEvents CardBorder10 As Border
    Friend WithEvents PanelCanvas13 As Canvas
    Friend WithEvents PriceLabel14 As Label
    Friend WithEvents SelectButton15 As Button
    Friend WithEvents PriceLabel15 As Label
    Friend WithEvents PriceLabel16 As Label
    Friend WithEvents PriceLabel17 As Label
    Friend WithEvents PriceLabel18 As Label
    Friend WithEvents PriceLabel19 As Label
    Friend WithEvents PriceLabel20 As Label
    Friend WithEvents PriceLabel21 As Label
    Friend WithEvents PriceLabel22 As Label
    Friend WithEvents PriceLabel23 As Label
    Friend WithEvents PriceLabel24 As Label
    Friend WithEvents SelectButton16 As Button
    Friend WithEvents PanelCanvas14 As Canvas
    Friend WithEvents PriceLabel25 As Label
    Friend WithEvents PriceLabel26 As Label
    Friend WithEvents PriceLabel27 As Label
    Friend WithEvents TourLabel01 As Label
    Friend WithEvents TourLabel02 As Label
    Friend WithEvents TourLabel03 As Label
    Friend WithEvents TourLabel04 As Label
    Friend WithEvents TourLabel05 As Label
    Friend WithEvents TourLabel06 As Label
    Friend WithEvents TourLabel07 As Label
    Friend WithEvents TourLabel08 As Label
    Friend WithEvents TourLabel09 As Label
    Friend WithEvents TourLabel10 As Label
    Friend WithEvents TourLabel11 As Label
    Friend WithEvents TourLabel12 As Label
    Friend WithEvents TourLabel13 As Label
    Friend WithEvents TourLabel14 As Label
    Friend WithEvents TourLabel15 As Label
    Friend WithEvents TourLabel16 As Label
    Friend WithEvents TourLabel17 As Label
    Friend WithEvents PaymentGroup As GroupBox
    Friend WithEvents TourLabel18 As Label
    Friend WithEvents TourLabel19 As Label
    Friend WithEvents TourLabel20 As Label
    Friend WithEvents TourLabel21 As Label
    Friend WithEvents TourLabel22 As Label
    Friend WithEvents TourLabel23 As Label
    Friend WithEvents TourLabel24 As Label
    Friend WithEvents TourLabel25 As Label
    Friend WithEvents TourLabel26 As Label
    Friend WithEvents TourLabel27 As Label
    Friend WithEvents TourLabel28 As Label
    Friend WithEvents TourLabel29 As Label
    Friend WithEvents TourLabel30 As Label
    Friend WithEvents TourLabel31 As Label
    Friend WithEvents TourLabel32 As Label
    Friend WithEvents TourLabel33 As Label
    Friend WithEvents TourLabel34 As Label
    Friend WithEvents TourLabel35 As Label
    Friend WithEvents TourLabel36 As Label
    Friend WithEvents TourLabel37 As Label
    Friend WithEvents TourLabel38 As Label
    Friend WithEvents TourLabel39 As Label
    Friend WithEvents TourLabel40 As Label
    Friend WithEvents TourLabel41 As Label
    Friend WithEvents TourLabel42 As Label
    Friend WithEvents TourLabel43 As Label
    Friend WithEvents TourLabel44 As Label
    Friend WithEvents TourLabel45 As Label
    Friend WithEvents TourLabel46 As Label
    ''' <summary>
    ''' SelectedItem is Nothing until the user picks a payment method, so code that reads it must
    ''' handle that case.
    ''' </summary>
    Friend WithEvents PaymentMethodBox As ComboBox
    Friend WithEvents TourButton01 As Button
    Friend WithEvents TourButton02 As Button
    Friend WithEvents TourButton03 As Button
    Friend WithEvents TourButton04 As Button
    Friend WithEvents TourButton05 As Button
    Friend WithEvents TourButton06 As Button
    Friend WithEvents TourButton07 As Button
    Friend WithEvents TourButton08 As Button
    Friend WithEvents TourButton09 As Button
    Friend WithEvents TourButton10 As Button
    Friend WithEvents TourButton11 As Button
    Friend WithEvents TourButton12 As Button
    Friend WithEvents TourButton13 As Button
    Friend WithEvents TourButton14 As Button
    Friend WithEvents TourButton15 As Button
    Friend WithEvents TourButton16 As Button
    Friend WithEvents TourButton17 As Button
    Friend WithEvents TourButton18 As Button
    Friend WithEvents TourButton19 As Button
    Friend WithEvents TourButton20 As Button
    Friend WithEvents TourButton21 As Button
    Friend WithEvents TourButton22 As Button
    Friend WithEvents TourButton23 As Button
    Friend WithEvents TourButton24 As Button
    Friend WithEvents TourLabel47 As Label
    ''' <summary>
    ''' LongUpDown comes from the imported Xceed toolkit. Its Value is a nullable Long, so an empty
    ''' box gives Nothing rather than zero, and readers must test HasValue before they use the
    ''' number.
    ''' </summary>
    Friend WithEvents LongUpDown01 As LongUpDown
    Friend WithEvents Button02 As Button
    Friend WithEvents Button03 As Button
    Friend WithEvents Canvas04 As Canvas
    Friend WithEvents ListLabel05 As Label
    Friend WithEvents ListLabel07 As Label
    Friend WithEvents GroupBox09 As GroupBox
    Friend WithEvents Button28 As Button
    Friend WithEvents Button29 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents Canvas33 As Canvas
    Friend WithEvents Button46 As Button
    Friend WithEvents Button47 As Button
    Friend WithEvents Button48 As Button
    ''' <summary>
    ''' Chart is written with its full namespace because the WPF Toolkit charting namespace is not
    ''' imported in this file. Adding that import would let the short name be used instead.
    ''' </summary>
    Friend WithEvents Chart50 As System.Windows.Controls.DataVisualization.Charting.Chart
    Friend WithEvents Canvas53 As Canvas
    Friend WithEvents Button54 As Button
    Friend WithEvents Button55 As Button
    Friend WithEvents TextBlock56 As TextBlock
    Friend WithEvents LabelControl58 As Label
    Friend WithEvents Label622 As Label
    Friend WithEvents Label652 As Label
    Friend WithEvents Canvas67 As Canvas
    Friend WithEvents Button68 As Button
    Friend WithEvents Button69 As Button
    Friend WithEvents Label712 As Label
    Friend WithEvents TextBox72 As TextBox
    Friend WithEvents Label732 As Label
    Friend WithEvents ComboBox74 As ComboBox
    Friend WithEvents Label762 As Label
    Friend WithEvents Label772 As Label
    Friend WithEvents ComboBoxControl01 As ComboBox
    Friend WithEvents LabelControl02 As Label
    ''' <summary>
    ''' IsChecked is a nullable Boolean. A three-state box can report Nothing, so comparing it
    ''' directly to True or False needs care.
    ''' </summary>
    Friend WithEvents CheckBoxControl03 As CheckBox
    Friend WithEvents LabelControl04 As Label
    Friend WithEvents LabelControl05 As Label
    Friend WithEvents LabelControl06 As Label
    ''' <summary>
    ''' IntegerUpDown is also an Xceed control with a nullable Integer Value. The same empty-box
    ''' rule applies, and the range is narrower than LongUpDown above, so values copied between the
    ''' two can overflow.
    ''' </summary>
    Friend WithEvents IntegerUpDownControl07 As IntegerUpDown
    Friend WithEvents LabelControl08 As Label
    ''' <summary>
    ''' Same rule as IntegerUpDownControl07: check for Nothing before reading Value.
    ''' </summary>
    Friend WithEvents IntegerUpDownControl09 As IntegerUpDown
    Friend WithEvents LabelControl10 As Label
    Friend WithEvents ButtonControl11 As Button
    Friend WithEvents CanvasControl12 As Canvas
    Friend WithEvents LabelControl13 As Label
    Friend WithEvents ButtonControl14 As Button
    Friend WithEvents ButtonControl15 As Button
    Friend WithEvents ButtonControl16 As Button
    Friend WithEvents LabelControl17 As Label
    Friend WithEvents ListBoxControl18 As ListBox
    Friend WithEvents LabelControl19 As Label
    Friend WithEvents LabelControl20 As Label
    Friend WithEvents LabelControl21 As Label
    Friend WithEvents LabelControl22 As Label
    Friend WithEvents LabelControl23 As Label
    Friend WithEvents LabelControl24 As Label
    Friend WithEvents LabelControl25 As Label
    Friend WithEvents LabelControl26 As Label
    Friend WithEvents LabelControl27 As Label
    Friend WithEvents LabelControl29 As Label
    Friend WithEvents LabelControl30 As Label
    Friend WithEvents CanvasControl31 As Canvas
    Friend WithEvents LabelControl32 As Label
    Friend WithEvents ButtonControl33 As Button
    Friend WithEvents ButtonControl34 As Button
    Friend WithEvents ButtonControl35 As Button
    Friend WithEvents LabelControl36 As Label
    Friend WithEvents LabelControl37 As Label
    Friend WithEvents LabelControl38 As Label
    Friend WithEvents LabelControl39 As Label
    Friend WithEvents ComboBoxControl40 As ComboBox
    Friend WithEvents LabelControl41 As Label
    Friend WithEvents LabelControl42 As Label
    Friend WithEvents LabelControl43 As Label
    ''' <summary>
    ''' The same nullable IsChecked rule applies to CheckBoxControl44 through CheckBoxControl46.
    ''' </summary>
    Friend WithEvents CheckBoxControl44 As CheckBox
    Friend WithEvents CheckBoxControl45 As CheckBox
    Friend WithEvents CheckBoxControl46 As CheckBox
    Friend WithEvents LabelControl47 As Label
    Friend WithEvents LabelControl48 As Label
    Friend WithEvents LabelControl49 As Label
    Friend WithEvents ComboBoxControl50 As ComboBox
    Friend WithEvents LabelControl51 As Label
    Friend WithEvents LabelControl52 As Label
    Friend WithEvents ComboBoxControl53 As ComboBox
    Friend WithEvents LabelControl54 As Label
    Friend WithEvents LabelControl55 As Label
    Friend WithEvents LabelControl56 As Label
    Friend WithEvents ButtonControl57 As Button
    Friend WithEvents TextBoxControl58 As TextBox
    Friend WithEvents ButtonControl59 As Button
    Friend WithEvents ButtonControl60 As Button
    Friend WithEvents LabelControl61 As Label
    Friend WithEvents TextBoxControl62 As TextBox
    Friend WithEvents ButtonControl63 As Button
    Friend WithEvents ButtonControl64 As Button
    Friend WithEvents LabelControl65 As Label
    Friend WithEvents TextBoxControl66 As TextBox
    ''' <summary>
    ''' Web budget step buttons. They have no text box declared beside them, unlike the news budget,
    ''' which has NewsBudgetTextBox.
    ''' </summary>
    Friend WithEvents WebBudgetDown As Button
    Friend WithEvents WebBudgetUp As Button
    Friend WithEvents Currency3Label As Label
    ''' <summary>
    ''' The news budget is typed into a TextBox, so its Text is a String. Any code that reads the
    ''' amount must parse it and cope with empty or non-numeric input.
    ''' </summary>
    Friend WithEvents NewsBudgetTextBox As TextBox
    ''' <summary>
    ''' News budget step buttons. They sit beside NewsBudgetTextBox, so a change made with a button
    ''' and a value typed by hand end up in the same Text.
    ''' </summary>
    Friend WithEvents NewsBudgetDown As Button
    Friend WithEvents NewsBudgetUp As Button
    Friend WithEvents Currency2Label As Label
    Friend WithEvents CanvasControl22 As Canvas
    Friend WithEvents CloseButton8 As Button
    Friend WithEvents MoveToCompleteButton As Button
    Friend WithEvents GoBackButton8 As Button
    Friend WithEvents Label702 As Label
    Friend WithEvents Label752 As Label
    ''' <summary>
    ''' Expense breakdown labels, one per cost heading. ExpTotalsLabel holds the sum and is only as
    ''' current as the code that rewrites it after any single expense changes.
    ''' </summary>
    Friend WithEvents ExpArenaLabel As Label
    Friend WithEvents ExpMerchandiserLabel As Label
    Friend WithEvents ExpStaffLabel As Label
    Friend WithEvents ExpInsuranceLabel As Label
    Friend WithEvents ExpTotalsLabel As Label
    Friend WithEvents ExpOtherLabel As Label
    Friend WithEvents ExpTravelLabel As Label
    Friend WithEvents ExpAccommodationLabel As Label
    ''' <summary>
    ''' Income labels, covering tickets, merchandise and the total. IncTotalLabel has to be
    ''' refreshed whenever either part changes.
    ''' </summary>
    Friend WithEvents IncTicketsLabel As Label
    Friend WithEvents IncMerchandiseLabel As Label
    Friend WithEvents IncTotalLabel As Label
    ''' <summary>
    ''' The marketing expense is declared apart from the other Exp labels, so it has to be counted
    ''' when totals are updated.
    ''' </summary>
    Friend WithEvents ExpMarketingLabel As Label
#End Region
End Class
