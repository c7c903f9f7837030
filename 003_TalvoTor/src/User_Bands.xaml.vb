' Declares field state for a WPF user control: name arrays for bands, band types and labels,
' integer positions, and four Boolean flags.
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Bands
    Inherits UserControl

    Dim _bandNames() As String
    Dim _bandTypeNames() As String
    Dim _bandIndex As Integer
    Dim _memberIndex As Integer
    Dim _labelNames() As String
    Dim _labelIndex As Integer
    Dim _isLoading As Boolean
    Dim _isSaving As Boolean
    Dim _isFiltering As Boolean
    Dim _isDirty As Boolean
    Dim _currentRow As Integer

End Class
