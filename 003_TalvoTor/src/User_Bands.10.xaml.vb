Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class attach to these controls, so
    ''' renaming a field breaks those handlers.
    ''' </summary>
    Friend WithEvents bSave As Button
    Friend WithEvents bFilters As Button
    Friend WithEvents BorderFilters As Border
    Friend WithEvents cFilters As Canvas
    Friend WithEvents Label210 As Label
    Friend WithEvents Label211 As Label
    Friend WithEvents txtNameSearch As TextBox
    Friend WithEvents bNameSearch As Button
    Friend WithEvents Label214 As Label
    Friend WithEvents cboFilter_Genre As ComboBox
    Friend WithEvents Label215 As Label
    Friend WithEvents cboFilter_Continent As ComboBox
    Friend WithEvents Label216 As Label
    ''' <summary>
    ''' These two bound one ability range and pair with cboFilter_Ability1; the ability2 fields
    ''' mirror this set.
    ''' </summary>
    Friend WithEvents iFilter_ability1_A As IntegerUpDown
    Friend WithEvents iFilter_ability1_B As IntegerUpDown
    Friend WithEvents Label217 As Label
    Friend WithEvents cboFilter_Ability1 As ComboBox
    Friend WithEvents Label218 As Label
    Friend WithEvents iFilter_ability2_A As IntegerUpDown
    Friend WithEvents iFilter_ability2_B As IntegerUpDown
    Friend WithEvents Label219 As Label
    Friend WithEvents cboFilter_Ability2 As ComboBox
    Friend WithEvents bApplyFilter As Button
    Friend WithEvents bFilter_Reset As Button
    Friend WithEvents bABC As Button
    Friend WithEvents bZYX As Button
End Class
