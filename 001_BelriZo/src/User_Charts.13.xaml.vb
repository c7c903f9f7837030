Imports System.Windows.Threading
Imports MySql.Data.MySqlClient
Imports System.Windows.Media.Animation
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Globalization.CultureInfo
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Partial Public NotInheritable Class User_Charts
    Inherits UserControl
    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses.
    ''' Assigning another control to a field moves those handlers to the new control, and a field
    ''' left as Nothing raises no events.
    ''' </summary>
    Friend WithEvents chartsScrollBar As ScrollBar
    Friend WithEvents naSinglesButton As Button
    Friend WithEvents ukSinglesButton As Button
    Friend WithEvents europeSinglesButton As Button
    Friend WithEvents asiaSinglesButton As Button

    Friend WithEvents naAlbumsButton As Button
    Friend WithEvents ukAlbumsButton As Button
    Friend WithEvents europeAlbumsButton As Button
    Friend WithEvents asiaAlbumsButton As Button

    Friend WithEvents topSinglesButton As Button
    Friend WithEvents topAlbumsButton As Button
    Friend WithEvents releaseCalendarButton As Button

    Friend WithEvents infoLabel14 As Label
    Friend WithEvents infoLabel15 As Label
    Friend WithEvents infoLabel16 As Label
    Friend WithEvents secondBorder As Border
    Friend WithEvents canvas3 As Canvas
    Friend WithEvents label89 As Label
    Friend WithEvents infoLabel9 As Label
    Friend WithEvents infoLabel10 As Label
    Friend WithEvents totalSinglesWeekLabel As Label
    Friend WithEvents topSingleWeekLabel As Label
    Friend WithEvents topAlbumsWeekLabel As Label
    Friend WithEvents totalAlbumsLabel As Label
    Friend WithEvents albumPriceLabel As Label
    Friend WithEvents singlePriceLabel As Label
    Friend WithEvents chartScrollCanvas As Canvas

    ''' <summary>
    ''' The topWeekLabel, lastWeekLabel and songNameLabel fields are numbered 1 to 10. Each number
    ''' is a separate field, not an array slot, so code that fills them by number must name each
    ''' one.
    ''' </summary>
    Friend WithEvents topWeekLabel1 As Label
    Friend WithEvents topWeekLabel2 As Label
    Friend WithEvents topWeekLabel3 As Label
    Friend WithEvents topWeekLabel4 As Label
    Friend WithEvents topWeekLabel5 As Label
    Friend WithEvents topWeekLabel6 As Label
    Friend WithEvents topWeekLabel7 As Label
    Friend WithEvents topWeekLabel8 As Label
    Friend WithEvents topWeekLabel9 As Label
    Friend WithEvents topWeekLabel10 As Label

    Friend WithEvents lastWeekLabel1 As Label
    Friend WithEvents lastWeekLabel2 As Label
    Friend WithEvents lastWeekLabel3 As Label
    Friend WithEvents lastWeekLabel4 As Label
    Friend WithEvents lastWeekLabel5 As Label
    Friend WithEvents lastWeekLabel6 As Label
    Friend WithEvents lastWeekLabel7 As Label
    Friend WithEvents lastWeekLabel8 As Label
    Friend WithEvents lastWeekLabel9 As Label
    Friend WithEvents lastWeekLabel10 As Label

    Friend WithEvents songNameLabel1 As Label
    Friend WithEvents songNameLabel2 As Label
    Friend WithEvents songNameLabel3 As Label
    Friend WithEvents songNameLabel4 As Label
    Friend WithEvents songNameLabel5 As Label
    Friend WithEvents songNameLabel6 As Label
    Friend WithEvents songNameLabel7 As Label
    Friend WithEvents songNameLabel8 As Label
    Friend WithEvents songNameLabel9 As Label
    Friend WithEvents songNameLabel10 As Label

    ''' <summary>
    ''' Refer to the ninth artist label as artist9Label. Its name differs from the artistLabelN form
    ''' of the rest.
    ''' </summary>
    Friend WithEvents artistLabel1 As Label
    Friend WithEvents artistLabel2 As Label
    Friend WithEvents artistLabel3 As Label
    Friend WithEvents artistLabel4 As Label
    Friend WithEvents artistLabel5 As Label
    Friend WithEvents artistLabel6 As Label
    Friend WithEvents artistLabel7 As Label
    Friend WithEvents artistLabel8 As Label
    Friend WithEvents artist9Label As Label
End Class
