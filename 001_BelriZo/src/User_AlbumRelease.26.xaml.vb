Imports System.Globalization.CultureInfo
Imports Ionic.Zip
Imports MySql.Data.MySqlClient
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Windows.Media.Animation


Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl

    Friend WithEvents playlistBox As ListBox
    ''' <summary>
    ''' The sixteen songPosition labels are numbered 1 to 16, one per track position. The number in
    ''' the name is the track position, so keep it in step with the remove and place button of the
    ''' same number.
    ''' </summary>
    Friend WithEvents songPosition1Label As Label
    Friend WithEvents songPosition2Label As Label
    Friend WithEvents songPosition3Label As Label
    Friend WithEvents songPosition4Label As Label
    Friend WithEvents songPosition5Label As Label
    Friend WithEvents songPosition6Label As Label
    Friend WithEvents songPosition7Label As Label
    Friend WithEvents songPosition8Label As Label
    Friend WithEvents songPosition9Label As Label
    Friend WithEvents songPosition10Label As Label
    Friend WithEvents songPosition11Label As Label
    Friend WithEvents songPosition12Label As Label
    Friend WithEvents songPosition13Label As Label
    Friend WithEvents songPosition14Label As Label
    Friend WithEvents songPosition15Label As Label
    Friend WithEvents songPosition16Label As Label
    ''' <summary>
    ''' removeNButton serves the track position of the same number N, from 1 to 16.
    ''' </summary>
    Friend WithEvents remove1Button As Button
    Friend WithEvents remove2Button As Button
    Friend WithEvents remove3Button As Button
    Friend WithEvents remove4Button As Button
    Friend WithEvents remove5Button As Button
    Friend WithEvents remove6Button As Button
    Friend WithEvents remove7Button As Button
    Friend WithEvents remove8Button As Button
    Friend WithEvents remove9Button As Button
    Friend WithEvents remove10Button As Button
    Friend WithEvents remove11Button As Button
    Friend WithEvents remove12Button As Button
    Friend WithEvents remove13Button As Button
    Friend WithEvents remove14Button As Button
    Friend WithEvents remove15Button As Button
    Friend WithEvents remove16Button As Button
    ''' <summary>
    ''' placeNButton serves the track position of the same number N, from 1 to 16.
    ''' </summary>
    Friend WithEvents place1Button As Button
    Friend WithEvents place2Button As Button
    Friend WithEvents place3Button As Button
    Friend WithEvents place4Button As Button
    Friend WithEvents place5Button As Button
    Friend WithEvents place6Button As Button
    Friend WithEvents place7Button As Button
    Friend WithEvents place8Button As Button
    Friend WithEvents place9Button As Button
    Friend WithEvents place10Button As Button
    Friend WithEvents place11Button As Button
    Friend WithEvents place12Button As Button
    Friend WithEvents place13Button As Button
    Friend WithEvents place14Button As Button
    Friend WithEvents place15Button As Button

End Class
