' Declares the fields that hold the controls of the User_BookTour user control: canvases, borders,
' labels, buttons, group boxes, a text block, a check box and a list box. Since the class is
' Partial, its other declarations share these fields and can use them directly. Every field is
' WithEvents, so a method of the class can bind to a control's events with a Handles clause. No
' field gets a value here, so each stays Nothing until it is assigned.
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit


Partial Public NotInheritable Class User_BookTour
	Inherits UserControl

#Region "Controls"
    ''' <summary>
    ''' A WithEvents field is compiled as a property. Assigning a new Canvas detaches the
    ''' Handles-bound handlers from the old instance and attaches them to the new one, and assigning
    ''' Nothing only detaches them.
    ''' </summary>
    Friend WithEvents PanelCanvas1 As Canvas
    Friend WithEvents PanelCanvas2 As Canvas
    Friend WithEvents PriceLabel1 As Label
    Friend WithEvents PriceLabel2 As Label
    Friend WithEvents PanelCanvas4 As Canvas
    Friend WithEvents PanelCanvas5 As Canvas
    Friend WithEvents PanelCanvas6 As Canvas
    Friend WithEvents PanelCanvas7 As Canvas
    Friend WithEvents PanelCanvas8 As Canvas
    Friend WithEvents PanelCanvas9 As Canvas
    Friend WithEvents PanelCanvas10 As Canvas
    Friend WithEvents PanelCanvas11 As Canvas
    ''' <summary>
    ''' A Border holds a single Child, so content set through this field replaces what it already
    ''' shows rather than adding to it.
    ''' </summary>
    Friend WithEvents CardBorder9 As Border
    Friend WithEvents PanelCanvas12 As Canvas
    Friend WithEvents PriceLabel12 As Label
    Friend WithEvents SelectButton10 As Button
    Friend WithEvents SelectButton11 As Button
    Friend WithEvents SelectButton12 As Button
    Friend WithEvents SelectButton13 As Button
    Friend WithEvents SelectButton14 As Button
    Friend WithEvents CardBorder10 As Border
    Friend WithEvents PriceLabel15 As Label
    Friend WithEvents PriceLabel16 As Label
    Friend WithEvents PriceLabel17 As Label
    Friend WithEvents PriceLabel18 As Label
    Friend WithEvents PriceLabel19 As Label
    Friend WithEvents SelectButton16 As Button
    Friend WithEvents TourLabel01 As Label
    ''' <summary>
    ''' A GroupBox takes one header and one content item, so several controls inside it have to sit
    ''' in a panel used as its content.
    ''' </summary>
    Friend WithEvents PaymentGroup As GroupBox
    Friend WithEvents TourLabel18 As Label
    Friend WithEvents TourLabel20 As Label
    Friend WithEvents TourLabel21 As Label
    Friend WithEvents TourLabel22 As Label
    Friend WithEvents TourLabel23 As Label
    Friend WithEvents TourLabel24 As Label
    Friend WithEvents TourLabel46 As Label
    ''' <summary>
    ''' Being Friend, these buttons can be reached from any code in the same assembly. Reassigning
    ''' one from outside this class still rewires the handlers the class bound with Handles.
    ''' </summary>
    Friend WithEvents TourButton01 As Button
    Friend WithEvents TourButton02 As Button
    Friend WithEvents TourButton03 As Button
    Friend WithEvents TourButton04 As Button
    Friend WithEvents TourButton05 As Button
    Friend WithEvents TourButton06 As Button
    Friend WithEvents TourButton07 As Button
    Friend WithEvents TourButton08 As Button
    Friend WithEvents TourLabel47 As Label
    Friend WithEvents ListLabel05 As Label
    Friend WithEvents ListLabel07 As Label
    Friend WithEvents GroupBox09 As GroupBox
    Friend WithEvents Button29 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents Button46 As Button
    Friend WithEvents Button47 As Button
    Friend WithEvents Button48 As Button
    Friend WithEvents Button54 As Button
    Friend WithEvents Button55 As Button
    ''' <summary>
    ''' TextBlock derives from FrameworkElement rather than Control, so unlike the Label and Button
    ''' fields it takes no control template.
    ''' </summary>
    Friend WithEvents TextBlock56 As TextBlock
    Friend WithEvents LabelControl58 As Label
    Friend WithEvents Label622 As Label
    Friend WithEvents Label652 As Label
    Friend WithEvents Label712 As Label
    Friend WithEvents Label732 As Label
    Friend WithEvents Label762 As Label
    Friend WithEvents Label772 As Label
    Friend WithEvents LabelControl02 As Label
    ''' <summary>
    ''' IsChecked is a Nullable(Of Boolean), so code reading it must handle Nothing as well as True
    ''' and False.
    ''' </summary>
    Friend WithEvents CheckBoxControl03 As CheckBox
    Friend WithEvents LabelControl04 As Label
    Friend WithEvents LabelControl06 As Label
    Friend WithEvents LabelControl08 As Label
    Friend WithEvents LabelControl10 As Label
    Friend WithEvents ButtonControl11 As Button
    Friend WithEvents LabelControl13 As Label
    Friend WithEvents ButtonControl14 As Button
    Friend WithEvents ButtonControl15 As Button
    Friend WithEvents ButtonControl16 As Button
    Friend WithEvents LabelControl17 As Label
    ''' <summary>
    ''' While no item is selected, SelectedItem is Nothing and SelectedIndex is -1, and code reading
    ''' the selection has to allow for that.
    ''' </summary>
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
    Friend WithEvents LabelControl32 As Label
    Friend WithEvents ButtonControl33 As Button
    Friend WithEvents ButtonControl34 As Button
    Friend WithEvents ButtonControl35 As Button
    Friend WithEvents LabelControl36 As Label
    Friend WithEvents LabelControl37 As Label
    Friend WithEvents LabelControl38 As Label
    Friend WithEvents LabelControl39 As Label
    Friend WithEvents LabelControl41 As Label
    Friend WithEvents LabelControl42 As Label
    Friend WithEvents LabelControl43 As Label
    Friend WithEvents LabelControl47 As Label
    Friend WithEvents LabelControl48 As Label
    Friend WithEvents LabelControl49 As Label
    Friend WithEvents LabelControl51 As Label
    Friend WithEvents LabelControl52 As Label
    Friend WithEvents LabelControl54 As Label
    Friend WithEvents LabelControl55 As Label
    Friend WithEvents ButtonControl57 As Button
    Friend WithEvents ButtonControl59 As Button
    Friend WithEvents ButtonControl60 As Button
    Friend WithEvents LabelControl61 As Label
    Friend WithEvents ButtonControl63 As Button
    Friend WithEvents ButtonControl64 As Button
    Friend WithEvents LabelControl65 As Label
    Friend WithEvents Currency3Label As Label
    Friend WithEvents Currency2Label As Label
    Friend WithEvents CanvasControl22 As Canvas
    Friend WithEvents GoBackButton8 As Button
    Friend WithEvents Label702 As Label
    Friend WithEvents Label752 As Label
    ''' <summary>
    ''' Label.Content accepts any object, and a number assigned to it is shown through its ToString.
    ''' For example, 12.5 appears as "12.5", so any currency or decimal format must be applied
    ''' before assignment.
    ''' </summary>
    Friend WithEvents ExpStaffLabel As Label
    Friend WithEvents ExpOtherLabel As Label
    Friend WithEvents IncTicketsLabel As Label
#End Region
End Class
