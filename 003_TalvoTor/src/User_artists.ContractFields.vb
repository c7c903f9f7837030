' Declares, as one part of a partial user control, the WPF controls for an artist's band and label
' choices, contract terms, 360 terms and search filters. Each is a Friend WithEvents field, so
' other parts of the class can attach handlers through Handles clauses. The fields hold no data
' themselves and stay Nothing until control instances are assigned to them.
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit
Imports System.Data.SQLite


Partial Public NotInheritable Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches the Handles-bound handlers from the
    ''' old instance and attaches them to the new one, so a replaced control keeps its handlers.
    ''' </summary>
    Friend WithEvents normalLabelsCombo As ComboBox
    Friend WithEvents fifthSeparator As Separator
    Friend WithEvents bandMemberCheck As CheckBox
    Friend WithEvents whatBandLabel As Label
    Friend WithEvents whatBandCombo As ComboBox
    Friend WithEvents labelsLabel As Label
    Friend WithEvents clearLabels1Button As Button
    Friend WithEvents aiAssignedCombo As ComboBox
    Friend WithEvents sixthSeparator As Separator
    Friend WithEvents currentContractLabel As Label
    Friend WithEvents currentContractCombo As ComboBox
    Friend WithEvents xfactorRoleLabel As Label
    Friend WithEvents xfactorRoleCombo As ComboBox
    Friend WithEvents xfactorLengthLabel As Label
    ''' <summary>
    ''' IntegerUpDown is the Xceed toolkit's Integer-valued spinner, used here for lengths, counts
    ''' and rates.
    ''' </summary>
    Friend WithEvents xfactorLengthUpDown As IntegerUpDown
    Friend WithEvents xfactorSalaryLabel As Label
    ''' <summary>
    ''' LongUpDown holds 64-bit Long values; salary, lump sum, marketing, advance and sign-on inputs
    ''' all use this type.
    ''' </summary>
    Friend WithEvents xfactorSalaryUpDown As LongUpDown
    Friend WithEvents xfactorNoteLabel As Label
    Friend WithEvents xfactorContinentLabel As Label
    Friend WithEvents xfactorContinentCombo As ComboBox
    Friend WithEvents xfactorCountryLabel As Label
    Friend WithEvents xfactorCountryCombo As ComboBox
    Friend WithEvents albumsLabel As Label
    Friend WithEvents albumsCaptionLabel As Label
    Friend WithEvents albumsUpDown As IntegerUpDown
    Friend WithEvents albumsRemainingLabel As Label
    Friend WithEvents albumsRemainingUpDown As IntegerUpDown
    Friend WithEvents royaltyLabel As Label
    Friend WithEvents lumpsumUpDown As LongUpDown
    Friend WithEvents royalty360UpDown As IntegerUpDown
    Friend WithEvents tourRateLabel As Label
    Friend WithEvents tourRate360UpDown As IntegerUpDown
    Friend WithEvents albumMarketingLabel As Label
    Friend WithEvents albumMarketingUpDown As LongUpDown
    Friend WithEvents tourMarketingLabel As Label
    Friend WithEvents lumpsumLabel As Label
    Friend WithEvents tourMarketingUpDown As LongUpDown
    Friend WithEvents labels360Label As Label
    Friend WithEvents labels360Combo As ComboBox
    Friend WithEvents clearLabels2Button As Button
    Friend WithEvents enable360Check As CheckBox
    Friend WithEvents enable360Label As Label
    Friend WithEvents autoCreateButton As Button
    Friend WithEvents albumsSectionLabel As Label
    ''' <summary>
    ''' These two spinners are separate fields from albumsUpDown and albumsRemainingUpDown above, so
    ''' a handler bound to one pair does not fire for the other.
    ''' </summary>
    Friend WithEvents albumCountUpDown As IntegerUpDown
    Friend WithEvents albumsRemainingCaptionLabel As Label
    Friend WithEvents albumsRemainingCountUpDown As IntegerUpDown
    Friend WithEvents advanceLabel As Label
    Friend WithEvents advanceUpDown As LongUpDown
    Friend WithEvents signonLabel As Label
    Friend WithEvents signonUpDown As LongUpDown
    Friend WithEvents royaltyCaptionLabel As Label
    ''' <summary>
    ''' Likewise distinct from royalty360UpDown, just as tourRateUpDown is distinct from
    ''' tourRate360UpDown.
    ''' </summary>
    Friend WithEvents royaltyUpDown As IntegerUpDown
    Friend WithEvents tourRateCaptionLabel As Label
    Friend WithEvents tourRateUpDown As IntegerUpDown
    Friend WithEvents deleteAllButton As Button
    Friend WithEvents filtersButton As Button
    Friend WithEvents filtersBorder As Border
    Friend WithEvents filtersCanvas As Canvas
    Friend WithEvents filtersLabelA As Label
    Friend WithEvents filtersLabelB As Label
    Friend WithEvents nameSearchBox As TextBox
    Friend WithEvents nameSearchButton As Button
    Friend WithEvents searchLabel As Label
    Friend WithEvents genderFilterCombo As ComboBox
    Friend WithEvents genreFilterLabel As Label
    Friend WithEvents genreFilterCombo As ComboBox
    Friend WithEvents continentFilterLabel As Label
    Friend WithEvents continentFilterCombo As ComboBox
    Friend WithEvents ability1FilterLabel As Label
    ''' <summary>
    ''' Each filter ability has two spinners, A and B, of the same type, so each value is a separate
    ''' field.
    ''' </summary>
    Friend WithEvents filterAbility1AUpDown As IntegerUpDown
    Friend WithEvents filterAbility1BUpDown As IntegerUpDown
    Friend WithEvents filterAbility1Label As Label
    Friend WithEvents filterAbility1Combo As ComboBox
    Friend WithEvents filterAbility2Label As Label
    Friend WithEvents filterAbility2AUpDown As IntegerUpDown

End Class
