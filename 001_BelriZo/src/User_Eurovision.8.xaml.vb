Imports System.Windows.Controls

Partial Public NotInheritable Class User_Eurovision
    Inherits UserControl

    ''' <summary>
    ''' Each country N has a flag _countryNImage, a name _countryNLabel and a companion _labelM with
    ''' M = 2 × N + 2. For example, country 43 pairs with _label88 and country 47 with _label96.
    ''' Keep this numbering when adding or renaming countries.
    ''' </summary>
    Friend WithEvents _country42Label As Label
    Friend WithEvents _label86 As Label
    Friend WithEvents _country43Image As Image
    Friend WithEvents _country43Label As Label
    Friend WithEvents _label88 As Label
    Friend WithEvents _country44Image As Image
    Friend WithEvents _country44Label As Label
    Friend WithEvents _label90 As Label
    Friend WithEvents _country45Image As Image
    Friend WithEvents _country45Label As Label
    Friend WithEvents _label92 As Label
    Friend WithEvents _country46Image As Image
    Friend WithEvents _country46Label As Label
    Friend WithEvents _label94 As Label
    Friend WithEvents _country47Image As Image
    Friend WithEvents _country47Label As Label
    Friend WithEvents _label96 As Label
    ''' <summary>
    ''' The points labels run from 1 to 47, the same as the highest country index declared here.
    ''' </summary>
    Friend WithEvents _pointsLabel1 As Label
    Friend WithEvents _pointsLabel2 As Label
    Friend WithEvents _pointsLabel3 As Label
    Friend WithEvents _pointsLabel4 As Label
    Friend WithEvents _pointsLabel5 As Label
    Friend WithEvents _pointsLabel6 As Label
    Friend WithEvents _pointsLabel7 As Label
    Friend WithEvents _pointsLabel8 As Label
    Friend WithEvents _pointsLabel9 As Label
    Friend WithEvents _pointsLabel10 As Label
    Friend WithEvents _pointsLabel11 As Label
    Friend WithEvents _pointsLabel12 As Label
    Friend WithEvents _pointsLabel13 As Label
    Friend WithEvents _pointsLabel14 As Label
    Friend WithEvents _pointsLabel15 As Label
    Friend WithEvents _pointsLabel16 As Label
    Friend WithEvents _pointsLabel17 As Label
    Friend WithEvents _pointsLabel18 As Label
    Friend WithEvents _pointsLabel19 As Label
    Friend WithEvents _pointsLabel20 As Label
    Friend WithEvents _pointsLabel21 As Label
    Friend WithEvents _pointsLabel22 As Label
    Friend WithEvents _pointsLabel23 As Label
    Friend WithEvents _pointsLabel24 As Label
    Friend WithEvents _pointsLabel25 As Label
    Friend WithEvents _pointsLabel26 As Label
    Friend WithEvents _pointsLabel27 As Label
    Friend WithEvents _pointsLabel28 As Label
    Friend WithEvents _pointsLabel29 As Label
    Friend WithEvents _pointsLabel30 As Label
    Friend WithEvents _pointsLabel31 As Label
    Friend WithEvents _pointsLabel32 As Label
    Friend WithEvents _pointsLabel33 As Label
    Friend WithEvents _pointsLabel34 As Label
    Friend WithEvents _pointsLabel35 As Label
    Friend WithEvents _pointsLabel36 As Label
    Friend WithEvents _pointsLabel37 As Label
    Friend WithEvents _pointsLabel38 As Label
    Friend WithEvents _pointsLabel39 As Label
    Friend WithEvents _pointsLabel40 As Label
    Friend WithEvents _pointsLabel41 As Label
    Friend WithEvents _pointsLabel42 As Label
    Friend WithEvents _pointsLabel43 As Label
    Friend WithEvents _pointsLabel44 As Label
    Friend WithEvents _pointsLabel45 As Label
    Friend WithEvents _pointsLabel46 As Label
    Friend WithEvents _pointsLabel47 As Label
    ''' <summary>
    ''' The winner canvas is followed by its label, flag and where-next label.
    ''' </summary>
    Friend WithEvents _winnerCanvas As Canvas
    Friend WithEvents _label2 As Label
    Friend WithEvents _winnerLabel As Label
    Friend WithEvents _winnerImage As Image
    Friend WithEvents _whereNextLabel As Label
    Friend WithEvents _artistsAndSongsCanvas As Canvas
    ''' <summary>
    ''' A handler declared with Handles on this WithEvents field follows whatever instance the field
    ''' holds. Assigning a new ListBox moves the selection handler to it, and assigning Nothing
    ''' stops selection handling.
    ''' </summary>
    Friend WithEvents _awardsListBox As ListBox
    ''' <summary>
    ''' Each _listBoxItemN is declared right before its flag _listCountryNImage, with the same N.
    ''' </summary>
    Friend WithEvents _listBoxItem1 As ListBoxItem
    Friend WithEvents _listCountry1Image As Image
    Friend WithEvents _listBoxItem2 As ListBoxItem
    Friend WithEvents _listCountry2Image As Image
    Friend WithEvents _listBoxItem3 As ListBoxItem
    Friend WithEvents _listCountry3Image As Image
    Friend WithEvents _listBoxItem4 As ListBoxItem
    Friend WithEvents _listCountry4Image As Image
    Friend WithEvents _listBoxItem5 As ListBoxItem
    Friend WithEvents _listCountry5Image As Image
    Friend WithEvents _listBoxItem6 As ListBoxItem
    Friend WithEvents _listCountry6Image As Image
    Friend WithEvents _listBoxItem7 As ListBoxItem
    Friend WithEvents _listCountry7Image As Image
    Friend WithEvents _listBoxItem8 As ListBoxItem
    Friend WithEvents _listCountry8Image As Image
    Friend WithEvents _listBoxItem9 As ListBoxItem

End Class
