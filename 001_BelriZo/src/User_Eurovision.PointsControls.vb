' Holds, as fields of the User_Eurovision WPF user control, the images, labels, canvases and list
' box that its other code works with. Each field is Friend WithEvents, so it can be read from
' anywhere in the assembly, and any method of the class with a Handles clause naming the field is
' attached when the field is assigned and detached when it is reassigned or set to Nothing. Every
' field is Nothing until something assigns it.
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Eurovision
    Inherits UserControl

    ''' <summary>
    ''' Country images and labels come in pairs that share a number, 43 through 47.
    ''' </summary>
    Friend WithEvents _country43Image As Image
    Friend WithEvents _country43Label As Label
    Friend WithEvents _country44Image As Image
    Friend WithEvents _country44Label As Label
    Friend WithEvents _country45Image As Image
    Friend WithEvents _country45Label As Label
    Friend WithEvents _country46Image As Image
    Friend WithEvents _country46Label As Label
    Friend WithEvents _country47Image As Image
    Friend WithEvents _country47Label As Label
    ''' <summary>
    ''' There are 47 separate points labels, numbered 1 through 47, rather than an array, so code
    ''' must name each one. Adding a label means adding another field here.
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
    ''' The winner canvas, label and image are declared together with the label that follows them.
    ''' </summary>
    Friend WithEvents _winnerCanvas As Canvas
    Friend WithEvents _winnerLabel As Label
    Friend WithEvents _winnerImage As Image
    Friend WithEvents _whereNextLabel As Label
    Friend WithEvents _artistsAndSongsCanvas As Canvas
    ''' <summary>
    ''' A ListBox accepts items of any type.
    ''' </summary>
    Friend WithEvents _awardsListBox As ListBox
    ''' <summary>
    ''' The eight list country images are also separate fields, numbered 1 through 8.
    ''' </summary>
    Friend WithEvents _listCountry1Image As Image
    Friend WithEvents _listCountry2Image As Image
    Friend WithEvents _listCountry3Image As Image
    Friend WithEvents _listCountry4Image As Image
    Friend WithEvents _listCountry5Image As Image
    Friend WithEvents _listCountry6Image As Image
    Friend WithEvents _listCountry7Image As Image
    Friend WithEvents _listCountry8Image As Image
End Class
