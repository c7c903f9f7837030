Imports System.Windows.Controls
Imports BelriZo.MySQL_Facility
Imports System.Windows.Controls.DataVisualization
Imports System.Windows.Controls.DataVisualization.Charting

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl
#Region "Fields"
    Friend WithEvents GetTopListLabel02 As Label
    Friend WithEvents GetTopListLabel03 As Label
    Friend WithEvents GetTopListLabel04 As Label
    Friend WithEvents GetTopListLabel05 As Label
    Friend WithEvents GetTopListLabel06 As Label
    Friend WithEvents GetTopListLabel07 As Label
    Friend WithEvents GetTopListLabel08 As Label
    Friend WithEvents GetTopListLabel09 As Label
    Friend WithEvents GetTopListLabel10 As Label
    Friend WithEvents GetTopListLabel11 As Label
    Friend WithEvents GetTopListLabel12 As Label
    Friend WithEvents GetTopListLabel13 As Label
    Friend WithEvents GetTopListLabel14 As Label
    Friend WithEvents GetTopListLabel15 As Label
    Friend WithEvents GetTopListLabel16 As Label
    Friend WithEvents GetTopListLabel17 As Label
    Friend WithEvents GetTopListLabel18 As Label
    Friend WithEvents GetTopListLabel19 As Label
    Friend WithEvents GetTopListLabel20 As Label
    Friend WithEvents GetTopListLabel21 As Label
    Friend WithEvents GetTopListLabel22 As Label
    Friend WithEvents GetTopListLabel23 As Label
    Friend WithEvents GetTopListLabel24 As Label
    Friend WithEvents GetTopListLabel25 As Label
    Friend WithEvents GetTopListLabel26 As Label
    Friend WithEvents GetTopListLabel27 As Label
    Friend WithEvents GetTopListLabel28 As Label
    Friend WithEvents GetTopListLabel29 As Label
    Friend WithEvents GetTopListLabel30 As Label
    Friend WithEvents GetTopListLabel31 As Label
    Friend WithEvents GetTopListLabel32 As Label
    Friend WithEvents GetTopListLabel33 As Label
    Friend WithEvents GetTopListLabel34 As Label
    Friend WithEvents GetTopListLabel35 As Label
    Friend WithEvents GetTopListLabel36 As Label
    Friend WithEvents GetTopListLabel37 As Label
    Friend WithEvents GetTopListLabel38 As Label
    Friend WithEvents GetTopListLabel39 As Label
    Friend WithEvents GetTopListLabel40 As Label
    Friend WithEvents GetTopListLabel41 As Label
    Friend WithEvents GetTopListLabel42 As Label
    Friend WithEvents GetTopListLabel43 As Label
    Friend WithEvents GetTopListLabel44 As Label
    Friend WithEvents GetTopListLabel45 As Label
    Friend WithEvents GetTopListLabel46 As Label
    Friend WithEvents GetTopListLabel47 As Label
    Friend WithEvents GetTopListLabel48 As Label
    Friend WithEvents GetTopListLabel49 As Label
    Friend WithEvents GetTopListLabel50 As Label
    Friend WithEvents GetTopListLabel51 As Label
    Friend WithEvents GetTopListLabel52 As Label
    Friend WithEvents GetTopListLabel53 As Label
    Friend WithEvents GetTopListLabel54 As Label
    Friend WithEvents GetTopListLabel55 As Label
    Friend WithEvents GetTopListLabel56 As Label
    Friend WithEvents GetTopListLabel57 As Label
    Friend WithEvents GetTopListLabel58 As Label
    ''' <summary>
    ''' Handles clauses bind the Click events of these buttons by field name. Renaming a field
    ''' breaks every clause that names it.
    ''' </summary>
    Friend WithEvents GetTopListButton01 As Button
    Friend WithEvents GetTopListButton02 As Button
    Friend WithEvents GetTopListButton03 As Button
    Friend WithEvents GetTopListButton04 As Button
    Friend WithEvents GetTopListButton05 As Button
    Friend WithEvents GetTopListButton06 As Button
    Friend WithEvents GetTopListButton07 As Button
    Friend WithEvents GetTopListButton08 As Button
    Friend WithEvents GetTopListButton09 As Button
    ''' <summary>
    ''' Children of a Canvas are placed by their Canvas.Left and Canvas.Top attached properties, not
    ''' by the order they were added. Showing or hiding a panel does not shift the others.
    ''' </summary>
    Friend WithEvents GetTopListCanvas As Canvas
    ''' <summary>
    ''' This second label block continues the numbering from GetTopListLabel58. Any renumbering has
    ''' to change every reference and Handles clause that uses these names.
    ''' </summary>
    Friend WithEvents GetTopListLabel59 As Label
    Friend WithEvents GetTopListLabel60 As Label
    Friend WithEvents GetTopListLabel61 As Label
    Friend WithEvents GetTopListLabel62 As Label
    Friend WithEvents GetTopListLabel63 As Label
    Friend WithEvents GetTopListLabel64 As Label
    Friend WithEvents GetTopListLabel65 As Label
    Friend WithEvents GetTopListLabel66 As Label
    Friend WithEvents GetTopListLabel67 As Label
    Friend WithEvents GetTopListLabel68 As Label
    Friend WithEvents GetTopListLabel69 As Label
    Friend WithEvents GetTopListLabel70 As Label
    Friend WithEvents GetTopListLabel71 As Label
    Friend WithEvents GetTopListLabel72 As Label
    Friend WithEvents GetTopListLabel73 As Label
    Friend WithEvents GetTopListLabel74 As Label
#End Region
End Class
