' Holds, as Friend WithEvents fields, the WPF controls for this user control's North and Central
' American and South American country sections. Each country has an IntegerUpDown, and all but
' Mexico have a Label beside it. Each region also has a slider, from and to spinners, and buttons.
' Because the fields are WithEvents, methods of the class can handle their controls' events with a
' Handles clause. Assigning a new control to a field moves those subscriptions to the new control.
' Because the fields are Friend, any code in the same assembly can reach them.
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports System.Data.SQLite

Partial Public NotInheritable Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' Mexico's spinner has no Label field here. Every other country that follows is declared as a
    ''' Label field followed by its IntegerUpDown field.
    ''' </summary>
    Friend WithEvents _mexicoUpDown As IntegerUpDown
    Friend WithEvents _canadaLabel As Label
    Friend WithEvents _canadaUpDown As IntegerUpDown
    Friend WithEvents _guatemalaLabel As Label
    Friend WithEvents _guatemalaUpDown As IntegerUpDown
    Friend WithEvents _cubaLabel As Label
    Friend WithEvents _cubaUpDown As IntegerUpDown
    Friend WithEvents _haitiLabel As Label
    Friend WithEvents _haitiUpDown As IntegerUpDown
    Friend WithEvents _dominicanLabel As Label
    Friend WithEvents _dominicanUpDown As IntegerUpDown
    Friend WithEvents _hondurasLabel As Label
    Friend WithEvents _hondurasUpDown As IntegerUpDown
    Friend WithEvents _salvadorLabel As Label
    Friend WithEvents _salvadorUpDown As IntegerUpDown
    Friend WithEvents _nicaraguaLabel As Label
    Friend WithEvents _nicaraguaUpDown As IntegerUpDown
    Friend WithEvents _costaRicaLabel As Label
    Friend WithEvents _costaRicaUpDown As IntegerUpDown
    Friend WithEvents _panamaLabel As Label
    Friend WithEvents _panamaUpDown As IntegerUpDown
    Friend WithEvents _jamaicaLabel As Label
    Friend WithEvents _jamaicaUpDown As IntegerUpDown
    Friend WithEvents _trinidadLabel As Label
    Friend WithEvents _trinidadUpDown As IntegerUpDown
    Friend WithEvents _bahamasLabel As Label
    Friend WithEvents _bahamasUpDown As IntegerUpDown
    Friend WithEvents _belizeLabel As Label
    Friend WithEvents _belizeUpDown As IntegerUpDown
    Friend WithEvents _barbadosLabel As Label
    Friend WithEvents _barbadosUpDown As IntegerUpDown
    ''' <summary>
    ''' The North American region controls are a Slider with its caption Label, two IntegerUpDown
    ''' fields labelled from and to, and a Button, each a separate field.
    ''' </summary>
    Friend WithEvents _naSlider As Slider
    Friend WithEvents _naSliderLabel As Label
    Friend WithEvents _fromNaLabel As Label
    Friend WithEvents _fromNaUpDown As IntegerUpDown
    Friend WithEvents _toNaLabel As Label
    Friend WithEvents _toNaUpDown As IntegerUpDown
    Friend WithEvents _naRandomButton As Button
    ''' <summary>
    ''' The number is 5 here and 6 in the South American block, and each of these Buttons sits
    ''' beside its own IntegerUpDown.
    ''' </summary>
    Friend WithEvents _increase5Button As Button
    Friend WithEvents _increase5UpDown As IntegerUpDown
    Friend WithEvents _artSAmericaCanvas As Canvas
    Friend WithEvents _saMaxButton As Button
    Friend WithEvents _saMinButton As Button
    ''' <summary>
    ''' The South American country fields repeat the northern block's Label-then-IntegerUpDown
    ''' order.
    ''' </summary>
    Friend WithEvents _brazilLabel As Label
    Friend WithEvents _brazilUpDown As IntegerUpDown
    Friend WithEvents _colombiaLabel As Label
    Friend WithEvents _colombiaUpDown As IntegerUpDown
    Friend WithEvents _argentinaLabel As Label
    Friend WithEvents _argentinaUpDown As IntegerUpDown
    Friend WithEvents _peruLabel As Label
    Friend WithEvents _peruUpDown As IntegerUpDown
    Friend WithEvents _venezuelaLabel As Label
    Friend WithEvents _venezuelaUpDown As IntegerUpDown
    Friend WithEvents _chileLabel As Label
    Friend WithEvents _chileUpDown As IntegerUpDown
    Friend WithEvents _ecuadorLabel As Label
    Friend WithEvents _ecuadorUpDown As IntegerUpDown
    Friend WithEvents _boliviaLabel As Label
    Friend WithEvents _boliviaUpDown As IntegerUpDown
    Friend WithEvents _paraguayLabel As Label
    Friend WithEvents _paraguayUpDown As IntegerUpDown
    ''' <summary>
    ''' This is the same slider, from/to and button set as the northern region, kept in separate
    ''' fields so a Handles clause can tell the two regions' events apart.
    ''' </summary>
    Friend WithEvents _saSlider As Slider
    Friend WithEvents _saSliderLabel As Label
    Friend WithEvents _fromSaLabel As Label
    Friend WithEvents _fromSaUpDown As IntegerUpDown
    Friend WithEvents _toSaLabel As Label
    Friend WithEvents _toSaUpDown As IntegerUpDown
    Friend WithEvents _saRandomButton As Button
    Friend WithEvents _increase6Button As Button
    Friend WithEvents _increase6UpDown As IntegerUpDown
    Friend WithEvents _contractsCanvas As Canvas
    Friend WithEvents _normalLabelsLabel As Label

End Class
