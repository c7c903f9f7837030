Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit
Partial Public Class User_BookTour
    Inherits UserControl

    ''' <summary>
    ''' Declares twenty-three Friend label fields on the partial class, three arena labels and
    ''' twenty numbered date labels; WithEvents lets any method with a Handles clause on one of them
    ''' receive its events, and Friend lets other code in the assembly reach them.
    ''' </summary>
    Friend WithEvents lblArenaCapacity As Label
    Friend WithEvents lblArenaTickets As Label
    Friend WithEvents lblArenaHighest As Label
    ''' <summary>
    ''' The date labels are twenty separate fields rather than an array, so each one has to be named
    ''' individually, and a new slot needs a new field.
    ''' </summary>
    Friend WithEvents lblSelDate1 As Label
    Friend WithEvents lblSelDate2 As Label
    Friend WithEvents lblSelDate3 As Label
    Friend WithEvents lblSelDate4 As Label
    Friend WithEvents lblSelDate5 As Label
    Friend WithEvents lblSelDate6 As Label
    Friend WithEvents lblSelDate7 As Label
    Friend WithEvents lblSelDate8 As Label
    Friend WithEvents lblSelDate9 As Label
    Friend WithEvents lblSelDate10 As Label
    Friend WithEvents lblSelDate11 As Label
    Friend WithEvents lblSelDate12 As Label
    Friend WithEvents lblSelDate13 As Label
    Friend WithEvents lblSelDate14 As Label
    Friend WithEvents lblSelDate15 As Label
    Friend WithEvents lblSelDate16 As Label
    Friend WithEvents lblSelDate17 As Label
    Friend WithEvents lblSelDate18 As Label
    Friend WithEvents lblSelDate19 As Label
    Friend WithEvents lblSelDate20 As Label

#Region "Main_Method"
#End Region

End Class
