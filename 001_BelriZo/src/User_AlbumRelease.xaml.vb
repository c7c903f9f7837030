' Keeps a WPF UserControl's private state: ten DateTime fields and four Long cost fields.
Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Each DateTime field starts at DateTime.MinValue until assigned.
    ''' </summary>
    Dim EndDate As System.DateTime
    Dim _startDate As System.DateTime
    Dim _deadlineDate As System.DateTime
    Dim _digitalDate As System.DateTime
    Dim _releaseDate As System.DateTime
    Dim _firstDay As System.DateTime
    Dim _lastDay As System.DateTime
    Dim _minDate As System.DateTime
    Dim _distributionDate As System.DateTime
    Dim _anchorDate As System.DateTime

    ''' <summary>
    ''' Long costs hold whole numbers only and start at zero.
    ''' </summary>
    Dim _radioCostTotal As Long
    Dim _singleCostOne As Long
    Dim _playlistCost As Long
    Dim _finalCost As Long


End Class
