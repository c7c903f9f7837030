Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Bands
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' WithEvents lets handlers in this partial class attach with Handles clauses. Removing it from
    ''' a field breaks any Handles clause that names that field. The Xceed spinners expose Value as
    ''' Integer? or Long?, which is Nothing when the box is cleared, so read it with HasValue or
    ''' GetValueOrDefault.
    ''' </summary>
    Friend WithEvents nudSetting1 As IntegerUpDown
    ''' <summary>
    ''' Each WithEvents field is Nothing until a control is assigned to it, so reading a member
    ''' earlier throws NullReferenceException. Assigning a different control moves every Handles
    ''' subscription from the old control to the new one.
    ''' </summary>
    Friend WithEvents lblSetting1 As Label
    Friend WithEvents lblSetting2 As Label
    Friend WithEvents nudSetting2 As IntegerUpDown
    Friend WithEvents lblSetting3 As Label
    Friend WithEvents nudSetting3 As IntegerUpDown
    Friend WithEvents lblSetting4 As Label
    Friend WithEvents nudSetting4 As IntegerUpDown
    Friend WithEvents lblSetting5 As Label
    ''' <summary>
    ''' ComboBox.SelectedIndex is -1 and SelectedItem is Nothing while no entry is chosen, so check
    ''' for that before using the selection as an index.
    ''' </summary>
    Friend WithEvents cmbSetting1 As ComboBox
    Friend WithEvents lblSetting6 As Label
    Friend WithEvents sepSection1 As Separator
    Friend WithEvents lblSetting7 As Label
    Friend WithEvents nudSetting5 As IntegerUpDown
    Friend WithEvents lblSetting8 As Label
    Friend WithEvents nudSetting6 As IntegerUpDown
    ''' <summary>
    ''' CheckBox.IsChecked is Boolean?, and it is Nothing in the indeterminate state, so test it
    ''' with = True or GetValueOrDefault rather than CBool.
    ''' </summary>
    Friend WithEvents chkOption1 As CheckBox
    Friend WithEvents chkOption2 As CheckBox
    Friend WithEvents lblSetting9 As Label
    ''' <summary>
    ''' Canvas places children by the Canvas.Left and Canvas.Top attached properties and does not
    ''' clip them by default, so a child placed past its edges still draws over nearby controls.
    ''' </summary>
    Friend WithEvents cnvPanel1 As Canvas
    Friend WithEvents lblSetting10 As Label
    Friend WithEvents nudSetting7 As IntegerUpDown
    Friend WithEvents lblSetting11 As Label
    Friend WithEvents nudSetting8 As IntegerUpDown
    Friend WithEvents lblSetting12 As Label
    Friend WithEvents nudSetting9 As IntegerUpDown
    Friend WithEvents lblSetting13 As Label
    Friend WithEvents nudSetting10 As IntegerUpDown
    Friend WithEvents sepSection2 As Separator
    Friend WithEvents lblSetting14 As Label
    Friend WithEvents nudSetting11 As IntegerUpDown
    Friend WithEvents lblSetting15 As Label
    Friend WithEvents nudSetting12 As IntegerUpDown
    Friend WithEvents lblSetting16 As Label
    ''' <summary>
    ''' LongUpDown holds 64-bit values. Converting its Value to Integer with CInt throws
    ''' OverflowException above 2,147,483,647, so keep these values as Long.
    ''' </summary>
    Friend WithEvents ludValue1 As LongUpDown
    ''' <summary>
    ''' This LongUpDown follows the same Long-only rule as ludValue1.
    ''' </summary>
    Friend WithEvents lblSetting17 As Label
    Friend WithEvents ludValue2 As LongUpDown
    Friend WithEvents lblSetting18 As Label
    Friend WithEvents nudSetting13 As IntegerUpDown
    Friend WithEvents lblSetting19 As Label
    Friend WithEvents nudSetting14 As IntegerUpDown
    Friend WithEvents lblSetting20 As Label
    Friend WithEvents cmbSetting2 As ComboBox
    ''' <summary>
    ''' A Button raises Click only while IsEnabled is True, so a Handles handler for it stops
    ''' running when the button is disabled.
    ''' </summary>
    Friend WithEvents btnAction1 As Button
    Friend WithEvents btnAction2 As Button
    Friend WithEvents btnAction3 As Button
    Friend WithEvents lblSetting21 As Label
    Friend WithEvents lblSetting22 As Label
    Friend WithEvents btnAction4 As Button
    Friend WithEvents cnvPanel2 As Canvas
    Friend WithEvents lblSetting23 As Label
    Friend WithEvents lblSetting24 As Label
    Friend WithEvents cmbSetting3 As ComboBox
    ''' <summary>
    ''' CInt throws InvalidCastException on text that is not a number, so read TextBox.Text with
    ''' Integer.TryParse or Long.TryParse to handle bad input.
    ''' </summary>
    Friend WithEvents txtInput1 As TextBox
    Friend WithEvents btnAction5 As Button
    Friend WithEvents lblSetting25 As Label
    Friend WithEvents cmbSetting4 As ComboBox
    Friend WithEvents lblSetting26 As Label
    Friend WithEvents txtInput2 As TextBox
    Friend WithEvents btnAction6 As Button
    Friend WithEvents lblSetting27 As Label
    Friend WithEvents txtInput3 As TextBox
    Friend WithEvents btnAction7 As Button
    Friend WithEvents lblSetting28 As Label
    Friend WithEvents txtInput4 As TextBox
    Friend WithEvents btnAction8 As Button
    Friend WithEvents lblSetting29 As Label
    Friend WithEvents txtInput5 As TextBox
    Friend WithEvents btnAction9 As Button
    Friend WithEvents lblSetting30 As Label
    Friend WithEvents txtInput6 As TextBox
    Friend WithEvents btnAction10 As Button
    ''' <summary>
    ''' Because these fields are Friend, any code in the same assembly can read them or replace the
    ''' controls they hold.
    ''' </summary>
    Friend WithEvents btnAction11 As Button
    Friend WithEvents btnAction12 As Button

End Class
End Namespace
