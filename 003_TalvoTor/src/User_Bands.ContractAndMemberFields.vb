' Declares the controls of a WPF user control as Friend WithEvents fields, in three groups: South
' America, contracts and band members. WithEvents lets other parts of this partial class attach
' handlers to these controls with Handles clauses. Each field is Nothing until something assigns
' it, so no handler code can use a control before then.
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Bands
    Inherits System.Windows.Controls.UserControl

#Region " South America "
    ''' <summary>
    ''' Seven per-country Integer up-downs sit here; the Slider below is a standard WPF Slider whose
    ''' Value is a Double, not an Integer like theirs.
    ''' </summary>
    Friend WithEvents argentinaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents peruUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents venezuelaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents chileUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents ecuadorUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents boliviaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents paraguayUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents southAmericaSlider As Slider
    Friend WithEvents fromSouthAmericaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents toSouthAmericaUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents randomSouthAmericaButton As Button
#End Region

#Region " Contracts "
    Friend WithEvents contractsCanvas As Canvas
    Friend WithEvents albumsUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents albumsRemainingUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    ''' <summary>
    ''' Advance and sign-on use LongUpDown and hold Long values, so amounts past the Integer range
    ''' fit only in these; royalty and tour rate stay IntegerUpDown.
    ''' </summary>
    Friend WithEvents advanceLongUpDown As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents signonLongUpDown As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents royaltyUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents tourRateUpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents normalLabelsComboBox As ComboBox
    Friend WithEvents clearLabels1Button As Button
    ''' <summary>
    ''' The 360 group repeats the albums, royalty and tour-rate controls of the normal contract and
    ''' adds a lump sum and two marketing amounts as Long.
    ''' </summary>
    Friend WithEvents albums360UpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents albumsRemaining360UpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents lumpsum360LongUpDown As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents royalty360UpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents tourRate360UpDown As Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents albumMarketing360LongUpDown As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents tourMarketing360LongUpDown As Xceed.Wpf.Toolkit.LongUpDown
    Friend WithEvents labels360ComboBox As ComboBox
    Friend WithEvents clearLabels2Button As Button
    Friend WithEvents enable360CheckBox As CheckBox
#End Region

#Region " Band Members "
    ''' <summary>
    ''' The band type ComboBox, member type ListBox and available members ComboBox are Selector
    ''' controls, so each can raise SelectionChanged through its WithEvents field.
    ''' </summary>
    Friend WithEvents bandMembersCanvas As Canvas
    Friend WithEvents bandTypeComboBox As ComboBox
    Friend WithEvents memberTypeListBox As ListBox
    Friend WithEvents memberRoleLabel As Label
    Friend WithEvents availableMembersComboBox As ComboBox
    Friend WithEvents randomArtistTextBox As TextBox
    Friend WithEvents currentMemberLabel As Label
    Friend WithEvents bandHelpTextBlock As TextBlock
    Friend WithEvents randomBandButton As Button
    Friend WithEvents saveMemberButton As Button
    Friend WithEvents bandMembersBorder As Border
    Friend WithEvents removeButton As Button
    Friend WithEvents saveButton As Button
#End Region

End Class
