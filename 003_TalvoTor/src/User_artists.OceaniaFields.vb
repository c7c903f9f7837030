' Declares the WPF controls of the User_artists user control as Friend fields. The controls come
' in groups: Label and Xceed IntegerUpDown pairs, Sliders with captions, from and to up-downs, and
' Buttons beside Canvases. Because every field is WithEvents, a method in any part of the class
' whose Handles clause names the field and an event is attached automatically, and reattached to
' the new control whenever the field is assigned. The fields keep only control references, and the
' numbers themselves live in each control's Value.
Imports System.Data.SQLite

Partial Public NotInheritable Class User_artists
Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Each Label is paired with the IntegerUpDown of the same name stem only by naming, since no
    ''' member here links the two.
    ''' </summary>
    Friend WithEvents _kyrgyzstanLabel As System.Windows.Controls.Label

    ''' <summary>
    ''' IntegerUpDown.Value is a nullable Integer, so code reading it has to handle Nothing, for
    ''' example when the box has been cleared, before doing arithmetic.
    ''' </summary>
    Friend WithEvents _kyrgyzstanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _turkmenistanLabel As System.Windows.Controls.Label

    Friend WithEvents _turkmenistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _singaporeLabel As System.Windows.Controls.Label

    Friend WithEvents _singaporeUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _lebanonLabel As System.Windows.Controls.Label

    Friend WithEvents _lebanonUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _omanLabel As System.Windows.Controls.Label

    Friend WithEvents _omanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    ''' <summary>
    ''' Slider.Value is a Double. Converting it with CInt rounds half to even, so 2.5 becomes 2 and
    ''' 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents _southAsiaSlider As System.Windows.Controls.Slider

    Friend WithEvents _asiaSliderLabel As System.Windows.Controls.Label

    Friend WithEvents _fromAsiaLabel As System.Windows.Controls.Label

    ''' <summary>
    ''' Each up-down clamps its Value only to its own Minimum and Maximum. A from value of 9 with a
    ''' to value of 3 is therefore accepted by both controls.
    ''' </summary>
    Friend WithEvents _fromAsiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _toAsiaLabel As System.Windows.Controls.Label

    Friend WithEvents _toAsiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _asiaRandomButton As System.Windows.Controls.Button

    ''' <summary>
    ''' The number entered in the up-down declared after this button is nullable like the others.
    ''' </summary>
    Friend WithEvents _increase2Button As System.Windows.Controls.Button

    Friend WithEvents _increase2UpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    ''' <summary>
    ''' A Canvas places its children by the attached Canvas.Left and Canvas.Top values, not by
    ''' layout.
    ''' </summary>
    Friend WithEvents _artAustralasiaCanvas As System.Windows.Controls.Canvas

    Friend WithEvents _oceaniaMaxButton As System.Windows.Controls.Button

    Friend WithEvents _oceaniaMinButton As System.Windows.Controls.Button

    Friend WithEvents _australiaLabel As System.Windows.Controls.Label

    Friend WithEvents _australiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _papuaLabel As System.Windows.Controls.Label

    Friend WithEvents _papuaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _newZealandLabel As System.Windows.Controls.Label

    Friend WithEvents _newZealandUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _fijiLabel As System.Windows.Controls.Label

    Friend WithEvents _fijiUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _solomonLabel As System.Windows.Controls.Label

    Friend WithEvents _solomonUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _vanuatuLabel As System.Windows.Controls.Label

    Friend WithEvents _vanuatuUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _samoaLabel As System.Windows.Controls.Label

    Friend WithEvents _samoaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _kiribatiLabel As System.Windows.Controls.Label

    Friend WithEvents _kiribatiUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _tongaLabel As System.Windows.Controls.Label

    Friend WithEvents _tongaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    ''' <summary>
    ''' This second slider follows the same Double-to-Integer rounding rule as the first.
    ''' </summary>
    Friend WithEvents _oceaniaSlider As System.Windows.Controls.Slider

    Friend WithEvents _oceaniaSliderLabel As System.Windows.Controls.Label

    Friend WithEvents _fromOceaniaLabel As System.Windows.Controls.Label

    ''' <summary>
    ''' This range pair clamps independently, just like the earlier pair.
    ''' </summary>
    Friend WithEvents _fromOceaniaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _toOceaniaLabel As System.Windows.Controls.Label

    Friend WithEvents _toOceaniaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _oceaniaRandomButton As System.Windows.Controls.Button

    Friend WithEvents _increase3Button As System.Windows.Controls.Button

    Friend WithEvents _increase3UpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    ''' <summary>
    ''' The Europe group repeats the canvas, button and country-pair pattern of the groups above it.
    ''' </summary>
    Friend WithEvents _artEuropeCanvas As System.Windows.Controls.Canvas

    Friend WithEvents _europeMaxButton As System.Windows.Controls.Button

    Friend WithEvents _europeMinButton As System.Windows.Controls.Button

    Friend WithEvents _germanyLabel As System.Windows.Controls.Label

    Friend WithEvents _germanyUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _franceLabel As System.Windows.Controls.Label

    Friend WithEvents _franceUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _ukLabel As System.Windows.Controls.Label

    Friend WithEvents _ukUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _italyLabel As System.Windows.Controls.Label

    Friend WithEvents _italyUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _spainLabel As System.Windows.Controls.Label

    Friend WithEvents _spainUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _ukraineLabel As System.Windows.Controls.Label

    Friend WithEvents _ukraineUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _polandLabel As System.Windows.Controls.Label

    Friend WithEvents _polandUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _romaniaLabel As System.Windows.Controls.Label

    Friend WithEvents _romaniaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents _netherlandsLabel As System.Windows.Controls.Label

    Friend WithEvents _netherlandsUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

    ''' <summary>
    ''' A partial class may repeat Inherits in another part only if it names the same base class,
    ''' which here is UserControl.
    ''' </summary>
    Friend WithEvents _belgiumLabel As System.Windows.Controls.Label

End Class
