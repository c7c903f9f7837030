' Declares the WPF controls of this partial user control as fields, so other parts of the class
' can reference them and handle their events.
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Staff
    Inherits UserControl

    ''' <summary>
    ''' Each WithEvents field is Nothing until assigned; assigning a new control moves any
    ''' Handles-clause handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents LabelSlot01 As Label
    Friend WithEvents LabelSlot03 As Label
    Friend WithEvents LabelSlot05 As Label
    Friend WithEvents LabelSlot07 As Label
    Friend WithEvents LabelSlot15 As Label
    ''' <summary>
    ''' Friend access lets any code in the assembly reach these controls, not just this class.
    ''' </summary>
    Friend WithEvents ComboBoxSlot21 As ComboBox
    Friend WithEvents CanvasSlot23 As Canvas
    Friend WithEvents LabelSlot24 As Label
    Friend WithEvents ListBoxSlot25 As ListBox
    Friend WithEvents LabelSlot26 As Label
    Friend WithEvents LabelSlot28 As Label
    Friend WithEvents LabelSlot30 As Label
    Friend WithEvents LabelSlot32 As Label
    Friend WithEvents LabelSlot34 As Label
    Friend WithEvents LabelSlot35 As Label
    Friend WithEvents LabelSlot36 As Label
    Friend WithEvents LabelSlot37 As Label
    Friend WithEvents LabelSlot38 As Label
    Friend WithEvents LabelSlot39 As Label
    Friend WithEvents LabelSlot41 As Label
    Friend WithEvents LabelSlot43 As Label
    Friend WithEvents LabelSlot45 As Label
    Friend WithEvents LabelSlot47 As Label
    Friend WithEvents LabelSlot48 As Label
    Friend WithEvents LabelSlot50 As Label
    Friend WithEvents LabelSlot52 As Label
    Friend WithEvents LabelSlot54 As Label
    Friend WithEvents LabelSlot56 As Label
    Friend WithEvents LabelSlot57 As Label
    Friend WithEvents LabelSlot61 As Label
    Friend WithEvents LabelSlot63 As Label
    Friend WithEvents LabelSlot66 As Label
    Friend WithEvents LabelSlot67 As Label
    Friend WithEvents LabelSlot68 As Label
    Friend WithEvents LabelSlot69 As Label
    Friend WithEvents LabelSlot70 As Label
    Friend WithEvents LabelSlot71 As Label
    Friend WithEvents LabelSlot72 As Label
    Friend WithEvents LabelSlot75 As Label
    Friend WithEvents LabelSlot76 As Label
    Friend WithEvents LabelSlot77 As Label
    Friend WithEvents LabelSlot78 As Label
    Friend WithEvents LabelSlot80 As Label
    ''' <summary>
    ''' Renaming or removing a field here breaks, at compile time, every Handles clause and
    ''' reference that names it elsewhere in the class.
    ''' </summary>
    Friend WithEvents LabelSlot81 As Label
End Class
