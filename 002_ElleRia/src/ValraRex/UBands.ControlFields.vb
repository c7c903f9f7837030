' Declares the controls of the UBands user control as Friend WithEvents fields so that any part of
' this partial class can attach event handlers to them with Handles clauses. The fields are only
' declared here, so each one stays Nothing until something assigns a control to it. The numeric
' inputs use the Xceed toolkit's IntegerUpDown and LongUpDown, whose Value is nullable, so code
' that reads them must allow for an empty entry.
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Namespace ValraRex
Partial Public NotInheritable Class UBands
    Inherits UserControl

    ''' <summary>
    ''' WithEvents turns each field into a property. Assigning a new control detaches any
    ''' Handles-clause handlers from the old control and attaches them to the new one, so replacing
    ''' a control keeps its handlers working without AddHandler calls.
    ''' </summary>
    Friend WithEvents btnNew As Button
    Friend WithEvents lstBands As ListBox
    Friend WithEvents tabBand As TabControl
    Friend WithEvents tabGeneral As TabItem
    Friend WithEvents lblName As Label
    Friend WithEvents lblGenre As Label
    Friend WithEvents cmbGenre As ComboBox
    Friend WithEvents lblCountry As Label
    Friend WithEvents cmbCountry As ComboBox
    Friend WithEvents sepGeneral As Separator
    Friend WithEvents lblStatsHeader As Label
    Friend WithEvents lblFans As Label
    ''' <summary>
    ''' Fans are entered as a range across two separate IntegerUpDown fields, so any relation
    ''' between the minimum and maximum has to be kept by the code that sets or reads them.
    ''' </summary>
    Friend WithEvents iudFansMin As IntegerUpDown
    Friend WithEvents iudFansMax As IntegerUpDown
    Friend WithEvents lblAttribute1 As Label
    Friend WithEvents iudAttribute1 As IntegerUpDown
    Friend WithEvents lblAttribute2 As Label
    Friend WithEvents iudAttribute2 As IntegerUpDown
    Friend WithEvents lblAttribute3 As Label
    Friend WithEvents iudAttribute3 As IntegerUpDown
    Friend WithEvents lblAttribute4 As Label
    Friend WithEvents iudAttribute4 As IntegerUpDown
    Friend WithEvents lblAttribute5 As Label
    Friend WithEvents iudAttribute5 As IntegerUpDown
    Friend WithEvents lblAttribute6 As Label
    Friend WithEvents iudAttribute6 As IntegerUpDown
    Friend WithEvents lblAttribute7 As Label
    Friend WithEvents iudAttribute7 As IntegerUpDown
    Friend WithEvents lblRecordLabel As Label
    Friend WithEvents cmbRecordLabel As ComboBox
    Friend WithEvents lblMembers As Label
    Friend WithEvents lstMembers As ListBox
    Friend WithEvents lblMember As Label
    Friend WithEvents cmbMember As ComboBox
    Friend WithEvents txtMember As TextBox
    Friend WithEvents btnMember As Button
    Friend WithEvents lblSong As Label
    Friend WithEvents cmbSong As ComboBox
    Friend WithEvents lblAdd1 As Label
    Friend WithEvents txtAdd1 As TextBox
    Friend WithEvents btnAdd1 As Button
    Friend WithEvents lblAdd2 As Label
    Friend WithEvents txtAdd2 As TextBox
    Friend WithEvents btnAdd2 As Button
    Friend WithEvents lblAdd3 As Label
    Friend WithEvents txtAdd3 As TextBox
    Friend WithEvents btnAdd3 As Button
    Friend WithEvents lblAdd4 As Label
    Friend WithEvents txtAdd4 As TextBox
    Friend WithEvents btnAdd4 As Button
    Friend WithEvents lblValue1 As Label
    Friend WithEvents iudValue1 As IntegerUpDown
    Friend WithEvents lblValue2 As Label
    Friend WithEvents iudValue2 As IntegerUpDown
    Friend WithEvents lblValue3 As Label
    Friend WithEvents iudValue3 As IntegerUpDown
    Friend WithEvents lblValue4 As Label
    Friend WithEvents iudValue4 As IntegerUpDown
    Friend WithEvents sepValues As Separator
    Friend WithEvents lblValue5 As Label
    Friend WithEvents iudValue5 As IntegerUpDown
    Friend WithEvents lblValue6 As Label
    Friend WithEvents iudValue6 As IntegerUpDown
    Friend WithEvents lblLongValue1 As Label
    ''' <summary>
    ''' LongUpDown holds a Long, so these two fields can take values above 2147483647, the largest
    ''' value an IntegerUpDown field can hold.
    ''' </summary>
    Friend WithEvents ludLongValue1 As LongUpDown
    Friend WithEvents lblLongValue2 As Label
    Friend WithEvents ludLongValue2 As LongUpDown
    Friend WithEvents lblValue7 As Label
    Friend WithEvents iudValue7 As IntegerUpDown
    Friend WithEvents lblValue8 As Label
    Friend WithEvents iudValue8 As IntegerUpDown
    Friend WithEvents lblOption As Label
    Friend WithEvents cmbOption As ComboBox
    Friend WithEvents btnSave As Button
    Friend WithEvents lblActions As Label
    Friend WithEvents btnDelete As Button
    ''' <summary>
    ''' Like every field above, this one is Friend, so code anywhere in the assembly, not only this
    ''' class, can reach or replace the control.
    ''' </summary>
    Friend WithEvents btnCancel As Button

#Region "Properties"

#End Region

#Region "Methods"

#Region "Misc"

#Region "Private"

#End Region

#Region "Public"

#End Region

#End Region

#Region "Buttons"

#Region "Private"

#End Region

#Region "Public"

#End Region

#End Region

#Region "World"

#Region "Private"

#End Region

#Region "Public"

#End Region

#End Region

#End Region

#Region "Enums"

#Region "Public"

#End Region

#End Region
End Class
End Namespace
