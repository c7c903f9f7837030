Imports System.Windows.Markup
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Namespace ElleRia._1
''' <summary>
''' Logique d'interaction pour Control_Edit_Artists.xaml
''' </summary>
Partial Public NotInheritable Class Control_Edit_Artists
    Inherits UserControl

    ''' <summary>
    ''' WithEvents lets methods of this partial class handle this combo box's events through a
    ''' Handles clause.
    ''' </summary>
    Friend WithEvents cboCategory As ComboBox
    ''' <summary>
    ''' Assigning a new box to this WithEvents field moves its Handles subscriptions from the old
    ''' box to the new one.
    ''' </summary>
    Friend WithEvents cboFilter As ComboBox
End Class
End Namespace
