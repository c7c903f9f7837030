' Declares the named controls of the artists user control as fields of a partial class, so other
' parts of the class can reach each Label, Slider, IntegerUpDown, Button or Canvas by name. Each
' field is WithEvents, so methods with a Handles clause bind to its events.
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' Nothing here assigns these fields, so each is Nothing until set. Assigning a WithEvents
    ''' field moves its Handles bindings to the new object.
    ''' </summary>
    Friend WithEvents ArtistLabel01 As Label
    Friend WithEvents ArtistLabel05 As Label
    Friend WithEvents ArtistLabel06 As Label
    Friend WithEvents ArtistLabel07 As Label
    Friend WithEvents ArtistLabel08 As Label
    Friend WithEvents ArtistLabel09 As Label
    Friend WithEvents ArtistLabel10 As Label
    Friend WithEvents ArtistLabel11 As Label
    Friend WithEvents ArtistLabel12 As Label
    Friend WithEvents ArtistLabel13 As Label
    Friend WithEvents ArtistLabel14 As Label
    Friend WithEvents ArtistLabel15 As Label
    Friend WithEvents ArtistLabel16 As Label
    Friend WithEvents ArtistLabel17 As Label
    Friend WithEvents ArtistLabel18 As Label
    Friend WithEvents ArtistLabel19 As Label
    Friend WithEvents ArtistLabel20 As Label
    Friend WithEvents ArtistLabel21 As Label
    Friend WithEvents ArtistLabel22 As Label
    Friend WithEvents ArtistLabel23 As Label
    Friend WithEvents ArtistLabel24 As Label
    Friend WithEvents ArtistLabel25 As Label
    Friend WithEvents ArtistLabel26 As Label
    Friend WithEvents ArtistLabel27 As Label
    Friend WithEvents ArtistLabel28 As Label
    Friend WithEvents ArtistLabel29 As Label
    Friend WithEvents ArtistLabel30 As Label
    Friend WithEvents VolumeSlider As Slider
    Friend WithEvents ArtistLabel31 As Label
    Friend WithEvents ArtistLabel32 As Label
    Friend WithEvents CountUpDown31 As IntegerUpDown
    Friend WithEvents ArtistLabel33 As Label
    Friend WithEvents CountUpDown32 As IntegerUpDown
    Friend WithEvents ActionButton01 As Button
    Friend WithEvents ActionButton02 As Button
    Friend WithEvents ActionButton03 As Button
    Friend WithEvents CountUpDown33 As IntegerUpDown
    ''' <summary>
    ''' Canvas lays out its children by explicit coordinates.
    ''' </summary>
    Friend WithEvents PreviewCanvas As Canvas
    Friend WithEvents ActionButton04 As Button
    Friend WithEvents ActionButton05 As Button
    Friend WithEvents ArtistLabel34 As Label
    Friend WithEvents ArtistLabel35 As Label
End Class
