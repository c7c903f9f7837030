' Declares, as Friend fields, the WPF controls that the User_artists user control reaches from
' code: combo boxes, labels and buttons for artist attributes, integer up-down inputs, six region
' buttons, two canvases and a block of per-country inputs. It holds no logic, so any reading of
' input, saving or switching between canvases happens through handlers bound to these fields.
' Because the class is Partial and NotInheritable, these declarations merge into the single
' User_artists type and cannot be extended by a subclass.
Imports System.Windows.Controls
Imports System.Windows.Markup
Partial Public NotInheritable Class User_artists
    Inherits UserControl
    ''' <summary>
    ''' WithEvents lets handlers declared with Handles on these fields follow the field. Assigning a
    ''' new control detaches them from the old instance and attaches them to the new one, so
    ''' swapping a control in code keeps its event wiring.
    ''' </summary>
    Friend WithEvents _twitterUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _sexualityCombo As ComboBox
    Friend WithEvents _sexualityLabel As Label
    Friend WithEvents _ethnicityCombo As ComboBox
    Friend WithEvents _ethnicityLabel As Label
    Friend WithEvents _townCombo As ComboBox
    Friend WithEvents _missingCityButton As Button
    Friend WithEvents _instagramLabel As Label
    ''' <summary>
    ''' The Extended WPF Toolkit IntegerUpDown exposes Value as Nullable(Of Integer), so a cleared
    ''' box yields Nothing rather than zero, and any code reading these inputs must handle that
    ''' case.
    ''' </summary>
    Friend WithEvents _instagramUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _ambitionLabel As Label
    Friend WithEvents _ambitionUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _saveButton As Button
    Friend WithEvents _reputationCanvas As Canvas
    ''' <summary>
    ''' Six region buttons are declared (Africa, Asia, Australasia, Europe, NAmerica, SAmerica), but
    ''' only the Africa region has a canvas and country fields here.
    ''' </summary>
    Friend WithEvents _artAfricaButton As Button
    Friend WithEvents _africaLabel As Label
    Friend WithEvents _artAsiaButton As Button
    Friend WithEvents _artAustralasiaButton As Button
    Friend WithEvents _artEuropeButton As Button
    Friend WithEvents _artNAmericaButton As Button
    Friend WithEvents _artSAmericaButton As Button
    Friend WithEvents _artAfricaCanvas As Canvas
    ''' <summary>
    ''' From here each of the 28 country entries pairs a Label with an IntegerUpDown, declared in
    ''' that order, so a new country needs both fields added together.
    ''' </summary>
    Friend WithEvents _nigeriaLabel As Label
    Friend WithEvents _nigeriaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _ethiopiaLabel As Label
    Friend WithEvents _ethiopiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _egyptLabel As Label
    Friend WithEvents _egyptUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _congoLabel As Label
    Friend WithEvents _congoUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _southAfricaLabel As Label
    Friend WithEvents _southAfricaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _tanzaniaLabel As Label
    Friend WithEvents _tanzaniaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _kenyaLabel As Label
    Friend WithEvents _kenyaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _algeriaLabel As Label
    Friend WithEvents _algeriaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _ugandaLabel As Label
    Friend WithEvents _ugandaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _sudanLabel As Label
    Friend WithEvents _sudanUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _moroccoLabel As Label
    Friend WithEvents _moroccoUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _ghanaLabel As Label
    Friend WithEvents _ghanaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _mozambiqueLabel As Label
    Friend WithEvents _mozambiqueUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _ivoryCoastLabel As Label
    Friend WithEvents _ivoryCoastUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _madagascarLabel As Label
    Friend WithEvents _madagascarUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _angolaLabel As Label
    Friend WithEvents _angolaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _cameroonLabel As Label
    Friend WithEvents _cameroonUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _nigerLabel As Label
    Friend WithEvents _nigerUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _burkinaFasoLabel As Label
    Friend WithEvents _burkinaFasoUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _maliLabel As Label
    Friend WithEvents _maliUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _malawiLabel As Label
    Friend WithEvents _malawiUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _zambiaLabel As Label
    Friend WithEvents _zambiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _senegalLabel As Label
    Friend WithEvents _senegalUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _zimbabweLabel As Label
    Friend WithEvents _zimbabweUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _chadLabel As Label
    Friend WithEvents _chadUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _guineaLabel As Label
    Friend WithEvents _guineaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _tunisiaLabel As Label
    Friend WithEvents _tunisiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _rwandaLabel As Label
    Friend WithEvents _rwandaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    ''' <summary>
    ''' The final field is a standalone label on the Africa group, with no paired input.
    ''' </summary>
    Friend WithEvents _africaNoteLabel As Label
End Class
