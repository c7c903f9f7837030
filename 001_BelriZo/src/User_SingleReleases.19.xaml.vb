Imports MySql.Data.MySqlClient
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl

#Region "Variables"
    Friend WithEvents topDirectorCheckBox As CheckBox
    Friend WithEvents videoCostsLabel As Label
    Friend WithEvents videoTypeDescriptionTextBlock As TextBlock
    Friend WithEvents artworkButton As Button
    Friend WithEvents goBackButton2 As Button
    Friend WithEvents coverLocationTextBox As TextBox
    Friend WithEvents browseCoverButton As Button
    Friend WithEvents coverHelpImage As Image
    Friend WithEvents exitButton4 As Button
    Friend WithEvents releaseCanvas As Canvas
    Friend WithEvents manufactureTimeNaLabel As Label
    Friend WithEvents manufactureTimeUkLabel As Label
    ''' <summary>
    ''' Seventeen release-day slots follow, numbered 1 to 17. Each slot has a Canvas, a Label and a
    ''' Button with the same number. Adding or removing a slot means changing all three together so
    ''' the numbers stay aligned.
    ''' </summary>
    Friend WithEvents day1Canvas As Canvas
    Friend WithEvents day1Label As Label
    Friend WithEvents selectDay1Button As Button
    Friend WithEvents day2Canvas As Canvas
    Friend WithEvents day2Label As Label
    Friend WithEvents selectDay2Button As Button
    Friend WithEvents day3Canvas As Canvas
    Friend WithEvents day3Label As Label
    Friend WithEvents selectDay3Button As Button
    Friend WithEvents day4Canvas As Canvas
    Friend WithEvents day4Label As Label
    Friend WithEvents selectDay4Button As Button
    Friend WithEvents day5Canvas As Canvas
    Friend WithEvents day5Label As Label
    Friend WithEvents selectDay5Button As Button
    Friend WithEvents day6Canvas As Canvas
    Friend WithEvents day6Label As Label
    Friend WithEvents selectDay6Button As Button
    Friend WithEvents day7Canvas As Canvas
    Friend WithEvents day7Label As Label
    Friend WithEvents selectDay7Button As Button
    Friend WithEvents day8Canvas As Canvas
    Friend WithEvents day8Label As Label
    Friend WithEvents selectDay8Button As Button
    Friend WithEvents day9Canvas As Canvas
    Friend WithEvents day9Label As Label
    Friend WithEvents selectDay9Button As Button
    Friend WithEvents day10Canvas As Canvas
    Friend WithEvents day10Label As Label
    Friend WithEvents selectDay10Button As Button
    Friend WithEvents day11Canvas As Canvas
    Friend WithEvents day11Label As Label
    Friend WithEvents selectDay11Button As Button
    Friend WithEvents day12Canvas As Canvas
    Friend WithEvents day12Label As Label
    Friend WithEvents selectDay12Button As Button
    Friend WithEvents day13Canvas As Canvas
    Friend WithEvents day13Label As Label
    Friend WithEvents selectDay13Button As Button
    Friend WithEvents day14Canvas As Canvas
    Friend WithEvents day14Label As Label
    Friend WithEvents selectDay14Button As Button
    Friend WithEvents day15Canvas As Canvas
    Friend WithEvents day15Label As Label
    Friend WithEvents selectDay15Button As Button
    Friend WithEvents day16Canvas As Canvas
    Friend WithEvents day16Label As Label
    Friend WithEvents selectDay16Button As Button
    Friend WithEvents day17Canvas As Canvas
    Friend WithEvents day17Label As Label
    Friend WithEvents selectDay17Button As Button
#End Region

End Class
