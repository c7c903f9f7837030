' Declares control fields for a partial UserControl, grouped by region: one IntegerUpDown per
' country, then a Slider, a from/to pair of IntegerUpDown fields and a Button that close each
' region. North and South America each start with a Canvas and two Buttons. Because every field is
' WithEvents, any method in the class can bind to these controls' events through a Handles clause.
Imports Xceed.Wpf
Imports Xceed.Wpf.Toolkit
Imports TalvoTor.TalvoTor_Functions
Imports System.Data.SQLite
Imports Microsoft.Win32
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches Handles-bound handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents macedoniaUpDown As IntegerUpDown
    Friend WithEvents sloveniaUpDown As IntegerUpDown
    Friend WithEvents latviaUpDown As IntegerUpDown
    Friend WithEvents kosovoUpDown As IntegerUpDown
    Friend WithEvents estoniaUpDown As IntegerUpDown
    Friend WithEvents cyprusUpDown As IntegerUpDown
    Friend WithEvents montenegroUpDown As IntegerUpDown
    ''' <summary>
    ''' Together with the from/to pair and the button below, this slider closes the European group.
    ''' </summary>
    Friend WithEvents europeSlider As Slider
    Friend WithEvents fromEuropeUpDown As IntegerUpDown
    Friend WithEvents toEuropeUpDown As IntegerUpDown
    Friend WithEvents randomEuropeButton As Button
    ''' <summary>
    ''' Each Americas group opens with a Canvas and a pair of buttons before its per-country
    ''' spinners.
    ''' </summary>
    Friend WithEvents artNorthAmericaCanvas As Canvas
    Friend WithEvents northAmericaMaxButton As Button
    Friend WithEvents northAmericaMinButton As Button
    Friend WithEvents unitedStatesUpDown As IntegerUpDown
    Friend WithEvents mexicoUpDown As IntegerUpDown
    Friend WithEvents canadaUpDown As IntegerUpDown
    Friend WithEvents guatemalaUpDown As IntegerUpDown
    Friend WithEvents cubaUpDown As IntegerUpDown
    Friend WithEvents haitiUpDown As IntegerUpDown
    Friend WithEvents dominicanRepublicUpDown As IntegerUpDown
    Friend WithEvents hondurasUpDown As IntegerUpDown
    Friend WithEvents elSalvadorUpDown As IntegerUpDown
    Friend WithEvents nicaraguaUpDown As IntegerUpDown
    Friend WithEvents costaRicaUpDown As IntegerUpDown
    Friend WithEvents panamaUpDown As IntegerUpDown
    Friend WithEvents jamaicaUpDown As IntegerUpDown
    Friend WithEvents trinidadTobagoUpDown As IntegerUpDown
    Friend WithEvents bahamasUpDown As IntegerUpDown
    Friend WithEvents belizeUpDown As IntegerUpDown
    Friend WithEvents barbadosUpDown As IntegerUpDown
    Friend WithEvents northAmericaSlider As Slider
    Friend WithEvents fromNorthAmericaUpDown As IntegerUpDown
    Friend WithEvents toNorthAmericaUpDown As IntegerUpDown
    Friend WithEvents randomNorthAmericaButton As Button
    ''' <summary>
    ''' The South American group begins here and continues past the last field in this part.
    ''' </summary>
    Friend WithEvents artSouthAmericaCanvas As Canvas
    Friend WithEvents southAmericaMaxButton As Button
    Friend WithEvents southAmericaMinButton As Button
    Friend WithEvents brazilUpDown As IntegerUpDown
    Friend WithEvents colombiaUpDown As IntegerUpDown

End Class
