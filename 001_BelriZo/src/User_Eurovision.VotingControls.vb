' Declares the WPF control fields that the rest of the class works with: flag images and name
' labels for two numbered sets of countries, count labels, three canvases and a text block. Every
' field is Friend WithEvents, so reassigning one moves any Handles-clause event handlers to the
' new control. Each field holds Nothing until something assigns it.
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Eurovision
    Inherits UserControl

    Friend WithEvents votingCountry4Label As Label
    Friend WithEvents votingCountry5Image As Image
    Friend WithEvents votingCountry5Label As Label
    ''' <summary>
    ''' The count labels are numbered to match the voting country fields, but only the shared number
    ''' in their names pairs them.
    ''' </summary>
    Friend WithEvents votingCount1Label As Label
    Friend WithEvents votingCount2Label As Label
    Friend WithEvents votingCount3Label As Label
    Friend WithEvents votingCount4Label As Label
    Friend WithEvents votingCount5Label As Label
    Friend WithEvents votingCountry6Image As Image
    Friend WithEvents votingCountry6Label As Label
    Friend WithEvents votingCountry7Image As Image
    Friend WithEvents votingCountry7Label As Label
    Friend WithEvents votingCountry8Image As Image
    Friend WithEvents votingCountry8Label As Label
    Friend WithEvents votingCountry9Image As Image
    Friend WithEvents votingCountry9Label As Label
    Friend WithEvents votingCountry10Image As Image
    Friend WithEvents votingCountry10Label As Label
    Friend WithEvents votingCount6Label As Label
    Friend WithEvents votingCount7Label As Label
    Friend WithEvents votingCount8Label As Label
    Friend WithEvents votingCount9Label As Label
    Friend WithEvents votingCount10Label As Label
    ''' <summary>
    ''' A Canvas places its children at absolute Canvas.Left and Canvas.Top offsets, so its children
    ''' do not reflow when it is resized.
    ''' </summary>
    Friend WithEvents commentaryCanvas As Canvas
    ''' <summary>
    ''' Unlike the Label fields, a TextBlock does no access-key processing, so underscores in its
    ''' text show as typed.
    ''' </summary>
    Friend WithEvents resultsTextBlock As TextBlock
    Friend WithEvents controlsCanvas As Canvas
    Friend WithEvents whichCountryImage As Image
    Friend WithEvents hostedLabel As Label
    ''' <summary>
    ''' These country fields are numbered from 1 in image and label pairs.
    ''' </summary>
    Friend WithEvents countryListCanvas As Canvas
    Friend WithEvents country1Image As Image
    Friend WithEvents country1Label As Label
    Friend WithEvents country2Image As Image
    Friend WithEvents country2Label As Label
    Friend WithEvents country3Image As Image
    Friend WithEvents country3Label As Label
    Friend WithEvents country4Image As Image
    Friend WithEvents country4Label As Label
    Friend WithEvents country5Image As Image
    Friend WithEvents country5Label As Label
    Friend WithEvents country6Image As Image
    Friend WithEvents country6Label As Label
    Friend WithEvents country7Image As Image
    Friend WithEvents country7Label As Label
    Friend WithEvents country8Image As Image
    Friend WithEvents country8Label As Label
    Friend WithEvents country9Image As Image
    Friend WithEvents country9Label As Label
    Friend WithEvents country10Image As Image
    Friend WithEvents country10Label As Label
    Friend WithEvents country11Image As Image
    Friend WithEvents country11Label As Label
    Friend WithEvents country12Image As Image
    Friend WithEvents country12Label As Label
    Friend WithEvents country13Image As Image

End Class
