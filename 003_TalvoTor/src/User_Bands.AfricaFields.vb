' Declares the controls that a band-editing WPF user control works with: many integer spin boxes,
' a slider, several buttons, a pair of range spin boxes and a canvas. Each is a Friend WithEvents
' field, so any method of this partial class can handle its events with a Handles clause. The
' class is sealed, derives from UserControl and implements IComponentConnector, the WPF interface
' that links markup-named elements to fields. Option Strict On and Option Infer Off mean that code
' using these fields must convert types explicitly and give every local an As clause.
Option Strict On
Option Explicit On
Option Infer Off

Partial Public NotInheritable Class User_Bands
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector
    
    
    
    ''' <summary>
    ''' A WithEvents field is Nothing until it is assigned, and each new assignment moves its
    ''' Handles handlers to the new control. An IntegerUpDown Value is a nullable Integer, so an
    ''' empty box reads as Nothing and must be checked before it is used as an Integer.
    ''' </summary>
    Friend WithEvents _algeriaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _ugandaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _sudanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _moroccoUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _ghanaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _mozambiqueUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _ivoryCoastUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _madagascarUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _angolaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _cameroonUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _nigerUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _burkinaFasoUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _maliUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _malawiUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _zambiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _senegalUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _zimbabweUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _chadUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _guineaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _tunisiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _rwandaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _southSudanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    ''' <summary>
    ''' Slider.Value is a Double, so Option Strict requires an explicit conversion to Integer; CInt
    ''' rounds halves to even, turning 2.5 into 2 and 3.5 into 4.
    ''' </summary>
    Friend WithEvents _africaSlider As System.Windows.Controls.Slider
    
    
    Friend WithEvents _africaMaxButton As System.Windows.Controls.Button
    
    Friend WithEvents _africaMinButton As System.Windows.Controls.Button
    
    
    ''' <summary>
    ''' The two range boxes hold independent nullable values, so either one may be Nothing when it
    ''' is read.
    ''' </summary>
    Friend WithEvents _fromAfricaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _toAfricaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    Friend WithEvents _randomAfricaButton As System.Windows.Controls.Button
    
    ''' <summary>
    ''' A Canvas places its children by the attached Left and Top properties, not by layout flow.
    ''' </summary>
    Friend WithEvents _artAsiaCanvas As System.Windows.Controls.Canvas
    
    Friend WithEvents _asiaMaxButton As System.Windows.Controls.Button
    
    Friend WithEvents _asiaMinButton As System.Windows.Controls.Button
    
    
    ''' <summary>
    ''' The same nullable Value rule applies to each of these spin boxes.
    ''' </summary>
    Friend WithEvents _chinaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _indiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _indonesiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _pakistanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _bangladeshUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _japanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _philippinesUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _vietnamUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    Friend WithEvents _iranUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    
    
    
End Class
