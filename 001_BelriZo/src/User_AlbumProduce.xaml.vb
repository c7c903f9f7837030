' Declares only per-instance fields for one part of a WPF UserControl; no code in this part reads
' or writes them.
Partial Public Class User_AlbumProduce
    Inherits System.Windows.Controls.UserControl

#Region "Declarations"

    Dim _albumId As Long

    Dim _canContinue As Boolean

    Dim _searchText As String

    Dim _currentIndex As Integer

    Dim _currentKey As String
    Dim _isEditMode, _hasChanges As Boolean

#End Region


    Private _isInitialized As Boolean

End Class
