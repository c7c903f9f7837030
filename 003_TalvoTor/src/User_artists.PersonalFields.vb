' Declares the child controls of a sealed WPF UserControl as fields that the rest of the class
' uses to show and edit a record's attributes. The fields are label and input pairs: IntegerUpDown
' spinners for numeric ratings, combo boxes for choices, check boxes for flags, date pickers,
' buttons, separators and a flag image. Every field is Friend WithEvents, so code elsewhere in the
' assembly can reach it, and Handles clauses in any part of this partial class can attach to its
' events. Reassigning a field moves those handlers from the old control to the new one. No field
' is initialized here, so each is Nothing until assigned, and reading a property through it before
' then throws NullReferenceException.
Partial Public NotInheritable Class User_artists
    Inherits Global.System.Windows.Controls.UserControl

    ''' <summary>
    ''' ComboBox selection is read through SelectedItem or SelectedIndex, and SelectedIndex is -1
    ''' when nothing is chosen, so code reading this combo must handle that case before indexing any
    ''' list.
    ''' </summary>
    Friend WithEvents language3Label As Global.System.Windows.Controls.Label
    Friend WithEvents language3Combo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents recordingLabel As Global.System.Windows.Controls.Label
    ''' <summary>
    ''' The IntegerUpDown Value property is Nullable(Of Integer) and becomes Nothing when the box is
    ''' cleared, so reads need a HasValue check or a default. Minimum and Maximum clamp the value,
    ''' so with a range of 0 to 100 a typed 150 becomes 100.
    ''' </summary>
    Friend WithEvents recordingUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents abilityLabel As Global.System.Windows.Controls.Label
    Friend WithEvents abilityUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents dancingLabel As Global.System.Windows.Controls.Label
    Friend WithEvents dancingUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents professionalismLabel As Global.System.Windows.Controls.Label
    Friend WithEvents professionalismUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents patienceLabel As Global.System.Windows.Controls.Label
    Friend WithEvents patienceUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents creativityLabel As Global.System.Windows.Controls.Label
    Friend WithEvents creativityUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents fashionLabel As Global.System.Windows.Controls.Label
    Friend WithEvents fashionUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents charismaLabel As Global.System.Windows.Controls.Label
    Friend WithEvents charismaUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents adaptabilityLabel As Global.System.Windows.Controls.Label
    Friend WithEvents adaptabilityUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents visualLabel As Global.System.Windows.Controls.Label
    Friend WithEvents visualUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    ''' <summary>
    ''' Unlike most of its neighbours, this Label is declared without a companion input field, so it
    ''' only carries display text.
    ''' </summary>
    Friend WithEvents skillLabelA As Global.System.Windows.Controls.Label
    Friend WithEvents learningLabel As Global.System.Windows.Controls.Label
    Friend WithEvents learningUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents responsibilityLabel As Global.System.Windows.Controls.Label
    Friend WithEvents responsibilityUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents confidenceLabel As Global.System.Windows.Controls.Label
    Friend WithEvents confidenceUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents egotismLabel As Global.System.Windows.Controls.Label
    Friend WithEvents egotismUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents greedLabel As Global.System.Windows.Controls.Label
    Friend WithEvents greedUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents rebelliousnessLabel As Global.System.Windows.Controls.Label
    Friend WithEvents rebelliousnessUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents writingLabel As Global.System.Windows.Controls.Label
    Friend WithEvents writingUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents skillLabelB As Global.System.Windows.Controls.Label
    Friend WithEvents productionLabel As Global.System.Windows.Controls.Label
    Friend WithEvents productionUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    ''' <summary>
    ''' CheckBox.IsChecked is Nullable(Of Boolean), so a test such as IsChecked.GetValueOrDefault()
    ''' treats an indeterminate box as unchecked instead of failing on Nothing.
    ''' </summary>
    Friend WithEvents canWriteCheck As Global.System.Windows.Controls.CheckBox
    Friend WithEvents canProduceCheck As Global.System.Windows.Controls.CheckBox
    Friend WithEvents role2Label As Global.System.Windows.Controls.Label
    Friend WithEvents role2Combo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents role3Label As Global.System.Windows.Controls.Label
    Friend WithEvents role3Combo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents secondRoleLabel As Global.System.Windows.Controls.Label
    Friend WithEvents secondRoleUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents thirdRoleLabel As Global.System.Windows.Controls.Label
    Friend WithEvents thirdRoleUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    ''' <summary>
    ''' The Image control renders whatever ImageSource is assigned to its Source property and shows
    ''' nothing while Source is Nothing.
    ''' </summary>
    Friend WithEvents countryImage As Global.System.Windows.Controls.Image
    Friend WithEvents flagBorder As Global.System.Windows.Controls.Border
    Friend WithEvents productionMelodyLabel As Global.System.Windows.Controls.Label
    Friend WithEvents productionMelodyUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents productionCommercialLabel As Global.System.Windows.Controls.Label
    Friend WithEvents productionCommercialUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents hiatusLabel As Global.System.Windows.Controls.Label
    ''' <summary>
    ''' Checked and Unchecked are separate events, so any logic that toggles the hiatus inputs must
    ''' listen to both to stay in step with the box.
    ''' </summary>
    Friend WithEvents hiatusCheck As Global.System.Windows.Controls.CheckBox
    Friend WithEvents hiatusReturnLabel As Global.System.Windows.Controls.Label
    Friend WithEvents hiatusReasonLabel As Global.System.Windows.Controls.Label
    ''' <summary>
    ''' DatePicker.SelectedDate is Nullable(Of Date) and stays Nothing until a date is picked or
    ''' when typed text cannot be parsed, so saved values must allow for it.
    ''' </summary>
    Friend WithEvents hiatusReturnPicker As Global.System.Windows.Controls.DatePicker
    Friend WithEvents thirdSeparator As Global.System.Windows.Controls.Separator
    Friend WithEvents hiatusReasonCombo As Global.System.Windows.Controls.ComboBox
    ''' <summary>
    ''' A handler declared with Handles importStatsButton.Click runs on each click of the control
    ''' currently held by this field.
    ''' </summary>
    Friend WithEvents importStatsButton As Global.System.Windows.Controls.Button
    Friend WithEvents importStatsLabel As Global.System.Windows.Controls.Label
    Friend WithEvents importStatsCombo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents relationshipCaptionLabel As Global.System.Windows.Controls.Label
    Friend WithEvents relationshipLabel As Global.System.Windows.Controls.Label
    Friend WithEvents relationshipCombo As Global.System.Windows.Controls.ComboBox
    Friend WithEvents relationshipDateLabel As Global.System.Windows.Controls.Label
    Friend WithEvents relationshipDatePicker As Global.System.Windows.Controls.DatePicker
    Friend WithEvents marriedLabel As Global.System.Windows.Controls.Label
    Friend WithEvents marriedCombo As Global.System.Windows.Controls.ComboBox
    ''' <summary>
    ''' Like the import button, this button triggers work only through a Click handler tied to this
    ''' WithEvents field.
    ''' </summary>
    Friend WithEvents endRelationshipButton As Global.System.Windows.Controls.Button
    Friend WithEvents endRelationshipLabel As Global.System.Windows.Controls.Label
    Friend WithEvents fourthSeparator As Global.System.Windows.Controls.Separator
    Friend WithEvents legendLabel As Global.System.Windows.Controls.Label
    ''' <summary>
    ''' The same nullable IsChecked rule applies here.
    ''' </summary>
    Friend WithEvents legendCheck As Global.System.Windows.Controls.CheckBox
    Friend WithEvents facebookLabel As Global.System.Windows.Controls.Label
    ''' <summary>
    ''' IntegerUpDown holds an Int32, so counts above 2,147,483,647 cannot be represented by this
    ''' control.
    ''' </summary>
    Friend WithEvents facebookUpDown As Global.Xceed.Wpf.Toolkit.IntegerUpDown
    Friend WithEvents twitterLabel As Global.System.Windows.Controls.Label

End Class
