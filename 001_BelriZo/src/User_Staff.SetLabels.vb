' Declares, within the User_Staff user control, a set of Friend WithEvents fields holding one
' Canvas and a series of WPF Label controls. Each field starts as Nothing until something assigns
' it a control. Assigning a new control to a WithEvents field moves any Handles-bound event
' handlers of this class onto that new control.
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_Staff
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Friend scope lets any code in the same assembly reach these labels directly, not only this
    ''' control's own methods.
    ''' </summary>
    Friend WithEvents SetLabel01 As Label
    ''' <summary>
    ''' The one field here that is not a Label; as a Canvas, it positions its children by Canvas
    ''' attached coordinates rather than by flow layout.
    ''' </summary>
    Friend WithEvents SetCanvas01 As Canvas
    Friend WithEvents SetLabel03 As Label
    Friend WithEvents SetLabel04 As Label
    Friend WithEvents SetLabel05 As Label
    Friend WithEvents SetLabel06 As Label
    Friend WithEvents SetLabel07 As Label
    Friend WithEvents SetLabel08 As Label
    Friend WithEvents SetLabel09 As Label
    Friend WithEvents SetLabel10 As Label
    Friend WithEvents SetLabel11 As Label
    Friend WithEvents SetLabel12 As Label
    Friend WithEvents SetLabel14 As Label
    Friend WithEvents SetLabel16 As Label
    Friend WithEvents SetLabel18 As Label
    Friend WithEvents SetLabel20 As Label
    Friend WithEvents SetLabel21 As Label
    Friend WithEvents SetLabel22 As Label
    Friend WithEvents SetLabel25 As Label
    Friend WithEvents SetLabel27 As Label
    Friend WithEvents SetLabel29 As Label
    Friend WithEvents SetLabel31 As Label
    Friend WithEvents SetLabel33 As Label
    Friend WithEvents SetLabel34 As Label
    Friend WithEvents SetLabel36 As Label
    Friend WithEvents SetLabel38 As Label
    Friend WithEvents SetLabel40 As Label
    Friend WithEvents SetLabel42 As Label
    Friend WithEvents SetLabel44 As Label
    Friend WithEvents SetLabel45 As Label
    Friend WithEvents SetLabel46 As Label
    Friend WithEvents SetLabel47 As Label
    Friend WithEvents SetLabel48 As Label
    Friend WithEvents SetLabel49 As Label
    Friend WithEvents SetLabel50 As Label
    Friend WithEvents SetLabel52 As Label
    Friend WithEvents SetLabel53 As Label
    Friend WithEvents SetLabel55 As Label
    Friend WithEvents SetLabel57 As Label
    Friend WithEvents SetLabel59 As Label
    Friend WithEvents SetLabel61 As Label
    Friend WithEvents SetLabel62 As Label
    Friend WithEvents SetLabel63 As Label
    Friend WithEvents SetLabel66 As Label
    Friend WithEvents SetLabel68 As Label
    Friend WithEvents SetLabel69 As Label
    Friend WithEvents SetLabel70 As Label
    Friend WithEvents SetLabel74 As Label
    ''' <summary>
    ''' Named apart from the numbered series but declared the same way, with the same Friend
    ''' WithEvents access.
    ''' </summary>
    Friend WithEvents SetLabelSlot01 As Label

End Class
