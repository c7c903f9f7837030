' Declares this user control's filter controls as Friend fields; WithEvents lets Handles clauses
' in any part of the partial class attach to their events.
Partial Public NotInheritable Class User_artists
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' IntegerUpDown's Value is a nullable Integer, so an empty box gives Nothing rather than zero.
    ''' </summary>
    Friend WithEvents Ability2FilterBox As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents Ability2FilterLabel As System.Windows.Controls.Label
    Friend WithEvents Ability2FilterCombo As System.Windows.Controls.ComboBox
    Friend WithEvents ApplyFilterButton As System.Windows.Controls.Button
    Friend WithEvents ResetFilterButton As System.Windows.Controls.Button
    Friend WithEvents AbcButton As System.Windows.Controls.Button
    Friend WithEvents ZyxButton As System.Windows.Controls.Button

End Class
