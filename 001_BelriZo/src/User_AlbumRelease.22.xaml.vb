Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl
#Region "Variables"
    ''' <summary>
    ''' Every control is a Friend WithEvents field, so any Handles clause in this class binds
    ''' through the field. Assigning a different instance moves those handlers to it, and setting a
    ''' field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents ReleaseLabel01 As Label
    Friend WithEvents manuviewQualityLabel As Label
    Friend WithEvents manuviewOutputLabel As Label
    Friend WithEvents manuviewSizeLabel As Label
    Friend WithEvents manuviewLabelLabel As Label
    Friend WithEvents sizeCombo As ComboBox
    Friend WithEvents albumDataCanvas As Canvas
    Friend WithEvents ReleaseLabel14 As Label
    Friend WithEvents lastUkLabel As Label
    Friend WithEvents lastEuropeLabel As Label
    Friend WithEvents lastAsiaLabel As Label
    Friend WithEvents releaseCanvas As Canvas
    Friend WithEvents manufactureTimeUsaLabel As Label
    ''' <summary>
    ''' Each day slot is a canvas, label and select button sharing one day number, so adding or
    ''' removing a slot means changing all three.
    ''' </summary>
    Friend WithEvents day1Canvas As Canvas
    Friend WithEvents day1Label As Label
    Friend WithEvents select1Button As Button
    Friend WithEvents day2Canvas As Canvas
    Friend WithEvents day2Label As Label
    Friend WithEvents select2Button As Button
    Friend WithEvents day3Canvas As Canvas
    Friend WithEvents day3Label As Label
    Friend WithEvents select3Button As Button
    Friend WithEvents day4Canvas As Canvas
    Friend WithEvents day4Label As Label
    Friend WithEvents select4Button As Button
    Friend WithEvents day5Canvas As Canvas
    Friend WithEvents day5Label As Label
    Friend WithEvents select5Button As Button
    ''' <summary>
    ''' Slots exist only for days 1 through 13, 18, 24 and 30, and they are declared out of numeric
    ''' order. Code must not treat day numbers as a contiguous range or rely on declaration order.
    ''' </summary>
    Friend WithEvents day12Canvas As Canvas
    Friend WithEvents day12Label As Label
    Friend WithEvents select12Button As Button
    Friend WithEvents day18Canvas As Canvas
    Friend WithEvents day18Label As Label
    Friend WithEvents select18Button As Button
    Friend WithEvents day24Canvas As Canvas
    Friend WithEvents day24Label As Label
    Friend WithEvents select24Button As Button
    Friend WithEvents day30Canvas As Canvas
    Friend WithEvents day30Label As Label
    Friend WithEvents select30Button As Button
    Friend WithEvents day6Canvas As Canvas
    Friend WithEvents day6Label As Label
    Friend WithEvents select6Button As Button
    Friend WithEvents day7Canvas As Canvas
    Friend WithEvents day7Label As Label
    Friend WithEvents select7Button As Button
    Friend WithEvents day8Canvas As Canvas
    Friend WithEvents day8Label As Label
    Friend WithEvents select8Button As Button
    Friend WithEvents day9Canvas As Canvas
    Friend WithEvents day9Label As Label
    Friend WithEvents select9Button As Button
    Friend WithEvents day10Canvas As Canvas
    Friend WithEvents day10Label As Label
    Friend WithEvents select10Button As Button
    Friend WithEvents day11Canvas As Canvas
    Friend WithEvents day11Label As Label
    Friend WithEvents select11Button As Button
    Friend WithEvents day13Canvas As Canvas
    Friend WithEvents day13Label As Label
    Friend WithEvents select13Button As Button
#End Region


End Class
