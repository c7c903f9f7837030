Imports System.Net.Mail
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient

Imports System.Windows
Imports System.Windows.Media.Animation
Imports Microsoft.Win32
Imports System.Threading.Thread
Imports System.Windows.Controls
Imports System.Windows.Controls.DataVisualization.Charting

Partial Public NotInheritable Class User_SingleStart
    Inherits UserControl

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses, so renaming
    ''' a field or changing its type breaks those clauses at compile time.
    ''' </summary>
    Friend WithEvents StudioList As ListBox
    Friend WithEvents ConfirmStudioButton As Button
    Friend WithEvents StudioLabel As Label
    ''' <summary>
    ''' Region boxes for the studio list. They are separate controls from the producer region boxes
    ''' below, so each step keeps its own region selection.
    ''' </summary>
    Friend WithEvents NaCheckBox As CheckBox
    Friend WithEvents UkCheckBox As CheckBox
    Friend WithEvents EuropeCheckBox As CheckBox
    Friend WithEvents Exit3Button As Button
    Friend WithEvents PickProducerCanvas As Canvas
    Friend WithEvents PickProducerBackButton As Button
    Friend WithEvents ProducerList As ListBox
    Friend WithEvents ConfirmProducerButton As Button
    ''' <summary>
    ''' Producer region boxes, independent of the studio ones above.
    ''' </summary>
    Friend WithEvents ProducerNaCheckBox As CheckBox
    Friend WithEvents ProducerUkCheckBox As CheckBox
    Friend WithEvents ProducerEuropeCheckBox As CheckBox
    Friend WithEvents ProducerAsiaCheckBox As CheckBox
    Friend WithEvents PickProducerExitButton As Button
    Friend WithEvents ProducerNameLabel As Label
    Friend WithEvents ProducerQualityLabel As Label
    Friend WithEvents ProducerCommercialLabel As Label
    Friend WithEvents ProducerMarketingLabel As Label
    Friend WithEvents ProducerFeeLabel As Label
    Friend WithEvents ProducerRoyaltyLabel As Label
    Friend WithEvents ProducerPlatLabel As Label
    Friend WithEvents ProducerGoldLabel As Label
    Friend WithEvents UseArtistButton As Button

End Class
