Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class attach to these controls, so
    ''' renaming a field breaks those handlers.
    ''' </summary>
    ''' <summary>
    ''' These two bound one ability range and pair with cboFilter_Ability1; the ability2 fields
    ''' mirror this set.
    ''' </summary>
End Class
