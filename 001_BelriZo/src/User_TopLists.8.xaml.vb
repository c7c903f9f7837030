#Region "Imports"

Imports System.Windows
Imports System.Windows.Controls
Imports MySql.Data.MySqlClient
Imports Xceed.Wpf.Toolkit
Imports Xceed.Wpf.Toolkit.Primitives
Imports Xceed.Wpf.Toolkit.PropertyGrid.Editors
Imports System.Windows.Media.Animation

#End Region 'Imports

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl

    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clause in another part of this partial
    ''' class attaches to whichever Label is currently stored in the field. Assigning a new Label
    ''' moves those handlers to it and detaches them from the old one. Each field is Friend, so any
    ''' code in the assembly can read or replace it.
    ''' </summary>
    Friend WithEvents TopListLabel01 As Label
    Friend WithEvents TopListLabel022 As Label
    Friend WithEvents TopListLabel033 As Label
    Friend WithEvents TopListLabel042 As Label
    Friend WithEvents TopListLabel05 As Label
    Friend WithEvents TopListLabel06 As Label
    Friend WithEvents TopListLabel07 As Label
    Friend WithEvents TopListLabel08 As Label
    Friend WithEvents TopListLabel09 As Label
    Friend WithEvents TopListLabel102 As Label
    Friend WithEvents TopListLabel113 As Label
    Friend WithEvents TopListLabel123 As Label
    Friend WithEvents TopListLabel133 As Label
    Friend WithEvents TopListLabel142 As Label
    Friend WithEvents TopListLabel15 As Label
    Friend WithEvents TopListLabel162 As Label
    Friend WithEvents TopListLabel17 As Label
    Friend WithEvents TopListLabel18 As Label
    Friend WithEvents TopListLabel19 As Label
    Friend WithEvents TopListLabel203 As Label
    Friend WithEvents TopListLabel21 As Label
    Friend WithEvents TopListLabel22 As Label
    Friend WithEvents TopListLabel23 As Label
    Friend WithEvents TopListLabel243 As Label
    Friend WithEvents TopListLabel25 As Label
    Friend WithEvents TopListLabel26 As Label
    Friend WithEvents TopListLabel27 As Label
    Friend WithEvents TopListLabel282 As Label
    Friend WithEvents TopListLabel293 As Label
    Friend WithEvents TopListLabel302 As Label
    Friend WithEvents TopListLabel31 As Label
    Friend WithEvents TopListLabel323 As Label
    Friend WithEvents TopListLabel333 As Label
    Friend WithEvents TopListLabel34 As Label
    Friend WithEvents TopListLabel352 As Label
    Friend WithEvents TopListLabel362 As Label
    Friend WithEvents TopListLabel372 As Label
    Friend WithEvents TopListLabel38 As Label
    Friend WithEvents TopListLabel392 As Label
    Friend WithEvents TopListLabel402 As Label
    ''' <summary>
    ''' The canvas is the only container among these fields. Like the labels, it is Nothing until
    ''' the layout assigns it, so code that touches it or any label must run after the layout has
    ''' loaded.
    ''' </summary>
    Friend WithEvents TopListCanvas As Canvas
    Friend WithEvents TopListLabel412 As Label
    Friend WithEvents TopListLabel42 As Label
    Friend WithEvents TopListLabel433 As Label
    Friend WithEvents TopListLabel443 As Label
    Friend WithEvents TopListLabel45 As Label
    Friend WithEvents TopListLabel46 As Label
    Friend WithEvents TopListLabel47 As Label
    Friend WithEvents TopListLabel482 As Label
    Friend WithEvents TopListLabel493 As Label
    Friend WithEvents TopListLabel50 As Label
    Friend WithEvents TopListLabel51 As Label
    Friend WithEvents TopListLabel52 As Label
    Friend WithEvents TopListLabel53 As Label
    Friend WithEvents TopListLabel54 As Label
    Friend WithEvents TopListLabel553 As Label
    Friend WithEvents TopListLabel56 As Label
    Friend WithEvents TopListLabel572 As Label
    Friend WithEvents TopListLabel582 As Label
    Friend WithEvents TopListLabel592 As Label
    Friend WithEvents TopListLabel602 As Label
    Friend WithEvents TopListLabel612 As Label
    Friend WithEvents TopListLabel622 As Label
    Friend WithEvents TopListLabel63 As Label
    Friend WithEvents TopListLabel642 As Label
    Friend WithEvents TopListLabel65 As Label
    Friend WithEvents TopListLabel66 As Label
    Friend WithEvents TopListLabel67 As Label
    Friend WithEvents TopListLabel682 As Label
    Friend WithEvents TopListLabel693 As Label
    Friend WithEvents TopListLabel703 As Label
    Friend WithEvents TopListLabel71 As Label
    Friend WithEvents TopListLabel723 As Label
    Friend WithEvents TopListLabel732 As Label
    Friend WithEvents TopListLabel743 As Label
    Friend WithEvents TopListLabel75 As Label
    Friend WithEvents TopListLabel763 As Label
    Friend WithEvents TopListLabel772 As Label
    Friend WithEvents TopListLabel78 As Label
    Friend WithEvents TopListLabel792 As Label
    Friend WithEvents TopListLabel803 As Label
    Friend WithEvents TopListLabel812 As Label
    Friend WithEvents TopListLabel82 As Label
    Friend WithEvents TopListLabel832 As Label
    Friend WithEvents TopListLabel84 As Label
    Friend WithEvents TopListLabel852 As Label
    Friend WithEvents TopListLabel86 As Label
    Friend WithEvents TopListLabel872 As Label
    Friend WithEvents TopListLabel88 As Label

End Class
