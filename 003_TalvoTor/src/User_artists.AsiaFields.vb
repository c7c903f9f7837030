' Declares the control fields for one part of a WPF user control: a slider with its label, several
' buttons, a canvas, and many Xceed IntegerUpDown number pickers, most of them paired with a
' label. Every field is declared WithEvents, so Handles clauses elsewhere in the partial class can
' attach to these controls. Each field stays Nothing until it is assigned a control, and its
' handlers run only after that.
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' Assigning a different control to a WithEvents field detaches the Handles-bound handlers from
    ''' the old instance and attaches them to the new one. So replacing any of these controls at run
    ''' time keeps its event wiring.
    ''' </summary>
    Friend WithEvents _southSudanUpDown As IntegerUpDown
    Friend WithEvents _southAfricaSlider As Slider
    Friend WithEvents _africaSliderLabel As Label
    Friend WithEvents _africaMaxButton As Button
    Friend WithEvents _africaMinButton As Button
    Friend WithEvents _fromAfricaLabel As Label
    ''' <summary>
    ''' The "from" and "to" pickers are declared as a pair, but nothing in this file makes one value
    ''' stay at or below the other.
    ''' </summary>
    Friend WithEvents _fromAfricaUpDown As IntegerUpDown
    Friend WithEvents _toAfricaLabel As Label
    Friend WithEvents _toAfricaUpDown As IntegerUpDown
    Friend WithEvents _randomAfricaButton As Button
    ''' <summary>
    ''' This button is declared right next to its own IntegerUpDown. An IntegerUpDown's Value is a
    ''' nullable Integer, so code reading it must handle an empty box.
    ''' </summary>
    Friend WithEvents _increase1Button As Button
    Friend WithEvents _increase1UpDown As IntegerUpDown
    ''' <summary>
    ''' The canvas is declared WithEvents like the input controls, so its events can be handled too.
    ''' </summary>
    Friend WithEvents _artAsiaCanvas As Canvas
    Friend WithEvents _asiaMaxButton As Button
    Friend WithEvents _asiaMinButton As Button
    ''' <summary>
    ''' From here to the end, each label is followed by an IntegerUpDown with the same name stem,
    ''' one pair per country.
    ''' </summary>
    Friend WithEvents _chinaLabel As Label
    Friend WithEvents _chinaUpDown As IntegerUpDown
    Friend WithEvents _indiaLabel As Label
    Friend WithEvents _indiaUpDown As IntegerUpDown
    Friend WithEvents _indonesiaLabel As Label
    Friend WithEvents _indonesiaUpDown As IntegerUpDown
    Friend WithEvents _pakistanLabel As Label
    Friend WithEvents _pakistanUpDown As IntegerUpDown
    Friend WithEvents _bangladeshLabel As Label
    Friend WithEvents _bangladeshUpDown As IntegerUpDown
    Friend WithEvents _japanLabel As Label
    Friend WithEvents _japanUpDown As IntegerUpDown
    Friend WithEvents _philippinesLabel As Label
    Friend WithEvents _philippinesUpDown As IntegerUpDown
    Friend WithEvents _vietnamLabel As Label
    Friend WithEvents _vietnamUpDown As IntegerUpDown
    Friend WithEvents _iranLabel As Label
    Friend WithEvents _iranUpDown As IntegerUpDown
    Friend WithEvents _thailandLabel As Label
    Friend WithEvents _thailandUpDown As IntegerUpDown
    Friend WithEvents _turkeyLabel As Label
    Friend WithEvents _turkeyUpDown As IntegerUpDown
    Friend WithEvents _burmaLabel As Label
    Friend WithEvents _burmaUpDown As IntegerUpDown
    Friend WithEvents _southKoreaLabel As Label
    Friend WithEvents _southKoreaUpDown As IntegerUpDown
    Friend WithEvents _russiaLabel As Label
    Friend WithEvents _russiaUpDown As IntegerUpDown
    Friend WithEvents _iraqLabel As Label
    Friend WithEvents _iraqUpDown As IntegerUpDown
    Friend WithEvents _malaysiaLabel As Label
    Friend WithEvents _malaysiaUpDown As IntegerUpDown
    Friend WithEvents _uzbekistanLabel As Label
    Friend WithEvents _uzbekistanUpDown As IntegerUpDown
    Friend WithEvents _saudiArabiaLabel As Label
    Friend WithEvents _saudiArabiaUpDown As IntegerUpDown
    Friend WithEvents _nepalLabel As Label
    Friend WithEvents _nepalUpDown As IntegerUpDown
    Friend WithEvents _afghanistanLabel As Label
    Friend WithEvents _afghanistanUpDown As IntegerUpDown
    Friend WithEvents _yemenLabel As Label
    Friend WithEvents _yemenUpDown As IntegerUpDown
    Friend WithEvents _taiwanLabel As Label
    Friend WithEvents _taiwanUpDown As IntegerUpDown
    Friend WithEvents _sriLankaLabel As Label
    Friend WithEvents _sriLankaUpDown As IntegerUpDown
    Friend WithEvents _kazakhstanLabel As Label
    Friend WithEvents _kazakhstanUpDown As IntegerUpDown
    Friend WithEvents _cambodiaLabel As Label
    Friend WithEvents _cambodiaUpDown As IntegerUpDown
    Friend WithEvents _uaeLabel As Label
    Friend WithEvents _uaeUpDown As IntegerUpDown
    Friend WithEvents _israelLabel As Label
    Friend WithEvents _israelUpDown As IntegerUpDown
    Friend WithEvents _tajikistanLabel As Label
    Friend WithEvents _tajikistanUpDown As IntegerUpDown
    Friend WithEvents _laosLabel As Label
    Friend WithEvents _laosUpDown As IntegerUpDown
    Friend WithEvents _jordanLabel As Label
    Friend WithEvents _jordanUpDown As IntegerUpDown

End Class
