' Finds the slot that belongs to an artist name in four groups of parallel arrays held in
' AppState, then either empties that slot or fills it from the on-screen selection. Both methods
' search in the same order. The primary table comes first, and its key is a prefix and a suffix
' joined by a separator string from the string table. The swap, wanted and share tables follow,
' and each compares its stored name directly. Only the first matching slot is changed, because
' each later search runs only while nothing has been found. Every slot has three parallel values:
' an entry string, a date and an updated flag.
Partial Public NotInheritable Class User_artists
    Inherits System.Windows.Controls.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent loads the control's markup, so any code that reads on-screen elements
    ''' depends on this constructor having run first.
    ''' </summary>
    Sub New()

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region
    Private _cycleCount As Integer = 0
    Private _refreshTimer As New System.Windows.Threading.DispatcherTimer()

    ''' <summary>
    ''' Resets the first slot whose key equals ArtistName: the entry becomes an empty string, the
    ''' date becomes Nothing and the updated flag becomes False. Nothing is returned, so a caller
    ''' cannot tell a match from no match. In both cases any other slot is left as it was.
    ''' </summary>
    Private Sub ClearMatchingSlot(ByVal artistIndex As Int32, ByVal ArtistName As String)
        ' Both culture settings are replaced on the calling thread and stay in force after the
        ' method returns, so later formatting on that thread uses them too; the True argument
        ' keeps user overrides.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetString(2107601214), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetString(2107601214), True)
        Dim i As Integer = 0
        Dim found As Boolean = False
        Try
            ' An empty name skips every search, so unused slots, which hold empty strings, can
            ' never be matched and cleared.
            If ArtistName <> String.Empty Then
                found = False
                i = 0
                Do
                    ' Slots with an empty prefix are skipped. The key joins prefix, separator and
                    ' suffix, so prefix "A" and suffix "B" match only a name that is "A", then the
                    ' separator, then "B".
                    If AppState.Prefixes(i) <> String.Empty Then
                        If AppState.Prefixes(i) & StringTable.GetString(2107601122) & AppState.Suffixes(i) = ArtistName Then
                            found = True
                            AppState.Favorites(i) = String.Empty
                            AppState.FavoriteDates(i) = Nothing
                            AppState.FavoriteUpdated(i) = False
                            Exit Do
                        End If
                    End If
                    i += 1
                Loop While (i <= 8000)
                ' Later tables are searched only when no earlier one matched, so a name stored in
                ' several tables affects only the first table that holds it.
                If found = False Then
                    i = 0
                    Do
                        ' Swap, wanted and share slots compare the stored name directly without
                        ' building a key; their bounds of 500, 500 and 3000 are inclusive, like
                        ' the bound of the first loop.
                        If AppState.SwapNames(i) <> String.Empty Then
                            If AppState.SwapNames(i) = ArtistName Then
                                found = True
                                AppState.SwapFavorites(i) = String.Empty
                                AppState.SwapFavoriteDates(i) = Nothing
                                AppState.SwapFavoriteUpdated(i) = False
                                Exit Do
                            End If
                        End If
                        i += 1
                    Loop While (i <= 500)
                End If
                If found = False Then
                    i = 0
                    Do
                        If AppState.WantedNames(i) <> String.Empty Then
                            If AppState.WantedNames(i) = ArtistName Then
                                found = True
                                AppState.WantedFavorites(i) = String.Empty
                                AppState.WantedFavoriteDates(i) = Nothing
                                AppState.WantedFavoriteUpdated(i) = False
                                Exit Do
                            End If
                        End If
                        i += 1
                    Loop While (i <= 500)
                End If
                If found = False Then
                    i = 0
                    Do
                        If AppState.ShareNames(i) <> String.Empty Then
                            If AppState.ShareNames(i) = ArtistName Then
                                found = True
                                AppState.ShareFavorites(i) = String.Empty
                                AppState.ShareFavoriteDates(i) = Nothing
                                AppState.ShareFavoriteUpdated(i) = False
                                Exit Do
                            End If
                        End If
                        i += 1
                    Loop While (i <= 3000)
                End If
            End If
        Catch ex As System.Exception
            ' The exception is logged with its message and its full text, then swallowed, so the
            ' caller never sees a failure.
            RecordBuffers.LogEvent(StringTable.GetString(2107601035) & ex.Message & StringTable.GetString(2107601122) & ex.ToString)
        Finally
            i = 0
            found = False
        End Try
    End Sub

    ''' <summary>
    ''' Same search order and bounds as ClearMatchingSlot. The matched slot gets the entry at index
    ''' artistIndex, the date picked on screen, and an updated flag taken from the selection.
    ''' </summary>
    Private Sub AssignSelectedDate(ByVal artistIndex As Int32, ByVal ArtistName As String)
        ' The same thread-wide culture change as in ClearMatchingSlot.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringTable.GetString(2107601214), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringTable.GetString(2107601214), True)
        Dim i As Integer = 0
        Dim found As Boolean = False
        Try
            If ArtistName <> String.Empty Then
                found = False
                i = 0
                Do
                    If AppState.Prefixes(i) <> String.Empty Then
                        If AppState.Prefixes(i) & StringTable.GetString(2107601122) & AppState.Suffixes(i) = ArtistName Then
                            found = True
                            ' The value is built the same way as the search key, so artistIndex must be a
                            ' valid index into Prefixes and Suffixes.
                            AppState.Favorites(i) = AppState.Prefixes(artistIndex) & StringTable.GetString(2107601122) & AppState.Suffixes(artistIndex)
                            ' The date is read from the picker at the moment of the call, so the
                            ' picker must already show the wanted date.
                            AppState.FavoriteDates(i) = StatusDatePicker.SelectedDate
                            ' Indices 0 and 1 both store False and index 2 stores True; for
                            ' example, index 1 gives False. Any other index matches no Case and
                            ' leaves the slot's earlier flag in place, even though its entry and
                            ' date have just been overwritten.
                            Select Case ButtonField07().SelectedIndex
                                Case 0
                                    AppState.FavoriteUpdated(i) = False
                                Case 1
                                    AppState.FavoriteUpdated(i) = False
                                Case 2
                                    AppState.FavoriteUpdated(i) = True
                            End Select
                            Exit Do
                        End If
                    End If
                    i += 1
                Loop While (i <= 8000)
                If found = False Then
                    i = 0
                    Do
                        If AppState.SwapNames(i) <> String.Empty Then
                            If AppState.SwapNames(i) = ArtistName Then
                                found = True
                                ' The right-hand side is evaluated before the assignment, so an
                                ' out-of-range artistIndex throws before any value of the matched
                                ' slot is written; the slot stays untouched and the Catch logs the
                                ' error.
                                AppState.SwapFavorites(i) = AppState.Prefixes(artistIndex) & StringTable.GetString(2107601122) & AppState.Suffixes(artistIndex)
                                AppState.SwapFavoriteDates(i) = StatusDatePicker.SelectedDate
                                Select Case ButtonField07().SelectedIndex
                                    Case 0
                                        AppState.SwapFavoriteUpdated(i) = False
                                    Case 1
                                        AppState.SwapFavoriteUpdated(i) = False
                                    Case 2
                                        AppState.SwapFavoriteUpdated(i) = True
                                End Select
                                Exit Do
                            End If
                        End If
                        i += 1
                    Loop While (i <= 500)
                End If
                If found = False Then
                    i = 0
                    Do
                        If AppState.WantedNames(i) <> String.Empty Then
                            If AppState.WantedNames(i) = ArtistName Then
                                found = True
                                AppState.WantedFavorites(i) = AppState.Prefixes(artistIndex) & StringTable.GetString(2107601122) & AppState.Suffixes(artistIndex)
                                AppState.WantedFavoriteDates(i) = StatusDatePicker.SelectedDate
                                Select Case ButtonField07().SelectedIndex
                                    Case 0
                                        AppState.WantedFavoriteUpdated(i) = False
                                    Case 1
                                        AppState.WantedFavoriteUpdated(i) = False
                                    Case 2
                                        AppState.WantedFavoriteUpdated(i) = True
                                End Select
                                Exit Do
                            End If
                        End If
                        i += 1
                    Loop While (i <= 500)
                End If
                ' The share table is searched last; if it also has no match, the method ends
                ' without writing anything.
                If found = False Then
                    i = 0
                    Do
                        If AppState.ShareNames(i) <> String.Empty Then
                            If AppState.ShareNames(i) = ArtistName Then
                                found = True
                                AppState.ShareFavorites(i) = AppState.Prefixes(artistIndex) & StringTable.GetString(2107601122) & AppState.Suffixes(artistIndex)
                                AppState.ShareFavoriteDates(i) = StatusDatePicker.SelectedDate
                                Select Case ButtonField07().SelectedIndex
                                    Case 0
                                        AppState.ShareFavoriteUpdated(i) = False
                                    Case 1
                                        AppState.ShareFavoriteUpdated(i) = False
                                    Case 2
                                        AppState.ShareFavoriteUpdated(i) = True
                                End Select
                                Exit Do
                            End If
                        End If
                        i += 1
                    Loop While (i <= 3000)
                End If
            End If
        Catch ex As System.Exception
            ' As in ClearMatchingSlot, the error is logged and not rethrown; a failure during the
            ' search leaves every slot unchanged, because each write happens only after a match.
            RecordBuffers.LogEvent(StringTable.GetString(2107601035) & ex.Message & StringTable.GetString(2107601122) & ex.ToString)
        Finally
            i = 0
            found = False
        End Try
    End Sub

End Class
