Imports System.Windows.Controls

Partial Public NotInheritable Class User_Staff
    Inherits UserControl

    ''' <summary>
    ''' Handles clauses can only name WithEvents fields, so renaming or removing any of these fields
    ''' means updating every handler that names it. Assigning a new control to a field moves its
    ''' handlers from the old control to the new one. Each field is Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents LabelSlot01 As Label
    Friend WithEvents LabelSlot02 As Label
    Friend WithEvents LabelSlot03 As Label
    Friend WithEvents LabelSlot04 As Label
    Friend WithEvents LabelSlot05 As Label
    Friend WithEvents LabelSlot06 As Label
    Friend WithEvents LabelSlot07 As Label
    Friend WithEvents LabelSlot08 As Label
    Friend WithEvents ButtonSlot09 As Button
    Friend WithEvents ButtonSlot10 As Button
    ''' <summary>
    ''' The Value of a LongUpDown is a nullable Long and is Nothing when the box is empty, so code
    ''' that reads it must allow for that.
    ''' </summary>
    Friend WithEvents LongUpDownSlot11 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents LongUpDownSlot12 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents LongUpDownSlot13 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents LongUpDownSlot14 As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents LabelSlot15 As Label
    Friend WithEvents LabelSlot16 As Label
    Friend WithEvents ButtonSlot17 As Button
    Friend WithEvents ButtonSlot18 As Button
    Friend WithEvents ButtonSlot19 As Button
    Friend WithEvents ButtonSlot20 As Button
    ''' <summary>
    ''' SelectedItem is Nothing and SelectedIndex is -1 while no entry is chosen.
    ''' </summary>
    Friend WithEvents ComboBoxSlot21 As ComboBox
    Friend WithEvents ButtonSlot22 As Button
    Friend WithEvents CanvasSlot23 As Canvas
    Friend WithEvents LabelSlot24 As Label
    ''' <summary>
    ''' SelectedIndex is -1 and SelectedItem is Nothing when the list is empty or nothing is
    ''' selected.
    ''' </summary>
    Friend WithEvents ListBoxSlot25 As ListBox
    Friend WithEvents LabelSlot26 As Label
    Friend WithEvents LabelSlot27 As Label
    Friend WithEvents LabelSlot28 As Label
    Friend WithEvents LabelSlot29 As Label
    Friend WithEvents LabelSlot30 As Label
    Friend WithEvents LabelSlot31 As Label
    Friend WithEvents LabelSlot32 As Label
    Friend WithEvents LabelSlot33 As Label
    Friend WithEvents LabelSlot34 As Label
    Friend WithEvents LabelSlot35 As Label
    Friend WithEvents LabelSlot36 As Label
    Friend WithEvents LabelSlot37 As Label
    Friend WithEvents LabelSlot38 As Label
    Friend WithEvents LabelSlot39 As Label
    Friend WithEvents LabelSlot40 As Label
    Friend WithEvents LabelSlot41 As Label
    Friend WithEvents LabelSlot42 As Label
    Friend WithEvents LabelSlot43 As Label
    Friend WithEvents LabelSlot44 As Label
    Friend WithEvents LabelSlot45 As Label
    Friend WithEvents LabelSlot46 As Label
    Friend WithEvents LabelSlot47 As Label
    Friend WithEvents LabelSlot48 As Label
    Friend WithEvents LabelSlot49 As Label
    Friend WithEvents LabelSlot50 As Label
    Friend WithEvents LabelSlot51 As Label
    Friend WithEvents LabelSlot52 As Label
    Friend WithEvents LabelSlot53 As Label
    Friend WithEvents LabelSlot54 As Label
    Friend WithEvents LabelSlot55 As Label
    Friend WithEvents LabelSlot56 As Label
    Friend WithEvents LabelSlot57 As Label
    Friend WithEvents LabelSlot58 As Label
    Friend WithEvents LabelSlot59 As Label
    Friend WithEvents ButtonSlot60 As Button
    Friend WithEvents LabelSlot61 As Label
    Friend WithEvents LabelSlot62 As Label
    Friend WithEvents LabelSlot63 As Label
    Friend WithEvents LabelSlot64 As Label
    Friend WithEvents CanvasSlot65 As Canvas
    Friend WithEvents LabelSlot66 As Label
    Friend WithEvents LabelSlot67 As Label
    Friend WithEvents LabelSlot68 As Label
    Friend WithEvents LabelSlot69 As Label
    Friend WithEvents LabelSlot70 As Label
    Friend WithEvents LabelSlot71 As Label
    Friend WithEvents LabelSlot72 As Label
    Friend WithEvents LabelSlot73 As Label
    Friend WithEvents ButtonSlot74 As Button
    Friend WithEvents LabelSlot75 As Label
    Friend WithEvents LabelSlot76 As Label
    Friend WithEvents LabelSlot77 As Label
    Friend WithEvents LabelSlot78 As Label
    Friend WithEvents LabelSlot79 As Label
    Friend WithEvents LabelSlot80 As Label
    Friend WithEvents LabelSlot81 As Label
End Class
