#Region "Imports"

Imports MySql.Data.MySqlClient
Imports System.Windows.Controls
Imports System.Windows.Controls.DataVisualization.Charting
Imports Xceed.Wpf.Toolkit

#End Region

Partial Public NotInheritable Class User_BookTour
    Inherits UserControl

    ''' <summary>
    ''' Declares Friend WithEvents fields for the tour-booking control: labels for support-act
    ''' details, labels for a finish summary, and one pie chart. WithEvents lets methods in this
    ''' partial class handle their events with Handles clauses.
    ''' </summary>
    Friend WithEvents lblSupportName As Label
    Friend WithEvents lblSupportGender As Label
    Friend WithEvents lblSupportGenre As Label
    Friend WithEvents lblSupportUsaRep As Label
    Friend WithEvents lblSupportUkRep As Label
    Friend WithEvents lblSupportEuropeRep As Label
    Friend WithEvents lblSupportAsiaRep As Label
    Friend WithEvents lblSupportBorA As Label
    ''' <summary>
    ''' The lblFin group starts here and is followed by pieChartFinish.
    ''' </summary>
    Friend WithEvents lblFinCosts As Label
    Friend WithEvents lblFinSupport As Label
    Friend WithEvents lblFinStaging As Label
    Friend WithEvents lblFinContinent As Label
    Friend WithEvents lblFinNoOfDates As Label
    Friend WithEvents lblFinTicketPrice As Label
    ''' <summary>
    ''' Chart is the toolkit charting control brought in by the DataVisualization.Charting import.
    ''' </summary>
    Friend WithEvents pieChartFinish As Chart
    Friend WithEvents lblFinTourName As Label

End Class
