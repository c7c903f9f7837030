' Declares, as Friend WithEvents fields, the controls of a WPF UserControl: Xceed integer
' spinners, check boxes, combo boxes, buttons, canvases, an image, a border and a separator.
' Because each field is WithEvents, methods of this class can handle the control's events through
' Handles clauses, and assigning a different control to a field moves those handlers onto it.
Partial Public NotInheritable Class User_Bands
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' IntegerUpDown exposes its Value as a nullable Integer, so any of these spinners can report
    ''' Nothing when its box is empty, and code reading them has to allow for that.
    ''' </summary>
    Friend WithEvents _potentialRatingUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    ''' <summary>
    ''' These two check boxes sit beside the spinners, while _legendCheckBox is declared further
    ''' down among the later spinners.
    ''' </summary>
    Friend WithEvents _superstarCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _oneHitWonderCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _recordingUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _abilityUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _dancingUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _professionalismUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _patienceUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _creativityUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _fashionUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _charismaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _adaptabilityUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _visualUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _learningUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _responsibilityUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _confidenceUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _egotismUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _greedUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _rebelliousnessUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    ''' <summary>
    ''' The three language pickers are separate combo boxes, each raising its own SelectionChanged
    ''' event.
    ''' </summary>
    Friend WithEvents _language1ComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents _language2ComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents _language3ComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents _countryImage As System.Windows.Controls.Image
    Friend WithEvents _flag1Border As System.Windows.Controls.Border
    Friend WithEvents _separator6 As System.Windows.Controls.Separator
    Friend WithEvents _facebookUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _twitterUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _legendCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _instagramUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _townComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents _missingCityButton As System.Windows.Controls.Button
    ''' <summary>
    ''' Being Friend, these canvases and buttons can be reached and changed by any code in the same
    ''' assembly, not only by this class.
    ''' </summary>
    Friend WithEvents _reputationCanvas As System.Windows.Controls.Canvas
    ''' <summary>
    ''' There are six buttons here, one per continent name, and the next line holds the Africa
    ''' canvas.
    ''' </summary>
    Friend WithEvents _artAfricaButton As System.Windows.Controls.Button
    Friend WithEvents _artAsiaButton As System.Windows.Controls.Button
    Friend WithEvents _artAustralasiaButton As System.Windows.Controls.Button
    Friend WithEvents _artEuropeButton As System.Windows.Controls.Button
    Friend WithEvents _artNorthAmericaButton As System.Windows.Controls.Button
    Friend WithEvents _artSouthAmericaButton As System.Windows.Controls.Button
    Friend WithEvents _artAfricaCanvas As System.Windows.Controls.Canvas
    ''' <summary>
    ''' The declarations set no Minimum or Maximum, so these seven spinners take their range from
    ''' the controls assigned to them.
    ''' </summary>
    Friend WithEvents _nigeriaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _ethiopiaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _egyptUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _congoUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _southAfricaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _tanzaniaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents _kenyaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown

End Class
