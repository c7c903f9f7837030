Imports Xceed.Wpf
Imports Xceed.Wpf.Toolkit
Imports TalvoTor.TalvoTor_Functions
Imports System.Data.SQLite
Imports Microsoft.Win32
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

    ''' <summary>
    ''' IntegerUpDown.Value is a Nullable(Of Integer). A cleared box reads as Nothing rather than
    ''' zero, so code reading these counts has to handle that case.
    ''' </summary>
    Friend WithEvents macedoniaUpDown As IntegerUpDown
    Friend WithEvents label154 As Label
    Friend WithEvents sloveniaUpDown As IntegerUpDown
    Friend WithEvents label155 As Label
    Friend WithEvents latviaUpDown As IntegerUpDown
    Friend WithEvents label156 As Label
    Friend WithEvents kosovoUpDown As IntegerUpDown
    Friend WithEvents label157 As Label
    Friend WithEvents estoniaUpDown As IntegerUpDown
    Friend WithEvents label158 As Label
    Friend WithEvents cyprusUpDown As IntegerUpDown
    Friend WithEvents label159 As Label
    Friend WithEvents montenegroUpDown As IntegerUpDown
    ''' <summary>
    ''' Each region ends with the same group: a slider, a from/to IntegerUpDown pair with its
    ''' labels, and a random button.
    ''' </summary>
    Friend WithEvents europeSlider As Slider
    Friend WithEvents label206 As Label
    Friend WithEvents label233 As Label
    Friend WithEvents fromEuropeUpDown As IntegerUpDown
    Friend WithEvents label234 As Label
    Friend WithEvents toEuropeUpDown As IntegerUpDown
    Friend WithEvents randomEuropeButton As Button
    ''' <summary>
    ''' From North America on, each region opens with its canvas and max/min buttons, followed by
    ''' one label and IntegerUpDown per country.
    ''' </summary>
    Friend WithEvents artNorthAmericaCanvas As Canvas
    Friend WithEvents northAmericaMaxButton As Button
    Friend WithEvents northAmericaMinButton As Button
    Friend WithEvents label169 As Label
    Friend WithEvents unitedStatesUpDown As IntegerUpDown
    Friend WithEvents label170 As Label
    Friend WithEvents mexicoUpDown As IntegerUpDown
    Friend WithEvents label171 As Label
    Friend WithEvents canadaUpDown As IntegerUpDown
    Friend WithEvents label172 As Label
    Friend WithEvents guatemalaUpDown As IntegerUpDown
    Friend WithEvents label173 As Label
    Friend WithEvents cubaUpDown As IntegerUpDown
    Friend WithEvents label174 As Label
    Friend WithEvents haitiUpDown As IntegerUpDown
    Friend WithEvents label175 As Label
    Friend WithEvents dominicanRepublicUpDown As IntegerUpDown
    Friend WithEvents label176 As Label
    Friend WithEvents hondurasUpDown As IntegerUpDown
    Friend WithEvents label177 As Label
    Friend WithEvents elSalvadorUpDown As IntegerUpDown
    Friend WithEvents label178 As Label
    Friend WithEvents nicaraguaUpDown As IntegerUpDown
    Friend WithEvents label179 As Label
    Friend WithEvents costaRicaUpDown As IntegerUpDown
    Friend WithEvents label180 As Label
    Friend WithEvents panamaUpDown As IntegerUpDown
    Friend WithEvents label181 As Label
    Friend WithEvents jamaicaUpDown As IntegerUpDown
    Friend WithEvents label182 As Label
    Friend WithEvents trinidadTobagoUpDown As IntegerUpDown
    Friend WithEvents label183 As Label
    Friend WithEvents bahamasUpDown As IntegerUpDown
    Friend WithEvents label184 As Label
    Friend WithEvents belizeUpDown As IntegerUpDown
    Friend WithEvents label185 As Label
    Friend WithEvents barbadosUpDown As IntegerUpDown
    Friend WithEvents northAmericaSlider As Slider
    Friend WithEvents label208 As Label
    Friend WithEvents label241 As Label
    Friend WithEvents fromNorthAmericaUpDown As IntegerUpDown
    Friend WithEvents label242 As Label
    Friend WithEvents toNorthAmericaUpDown As IntegerUpDown
    Friend WithEvents randomNorthAmericaButton As Button
    Friend WithEvents artSouthAmericaCanvas As Canvas
    Friend WithEvents southAmericaMaxButton As Button
    Friend WithEvents southAmericaMinButton As Button
    Friend WithEvents label186 As Label
    Friend WithEvents brazilUpDown As IntegerUpDown
    Friend WithEvents label187 As Label
    Friend WithEvents colombiaUpDown As IntegerUpDown
    Friend WithEvents label188 As Label

End Class
