Module StateUpdater

    '============================================================================================================================
    'This Subroutine saves an auto-booking either regarding the client, the therapist or the group class. Also "empties" it.
    '============================================================================================================================
    'This subroutine saves an auto booking
    Public Sub ApplyRecordChange(ByVal bookingKind As Integer, ByVal p As Integer, ByVal cen As Integer)
        'alter the culture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set to the same culture as CurrentCulture, so formatting and resource
        ' lookups on this thread agree.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        'Declare variables
        Dim ins As Integer = 0
        Dim l As Integer = 0
        Dim k As Integer = 0
        Dim obs As String() = Nothing
        Dim parts As String()
        ' Only bookingKind = 1 (client) is handled here; any other value does nothing.
        Try
            'if SAVING CLIENT's Autobooking
            If bookingKind = 1 Then
                'search the list of auto bookings for a free record
                l = 0
                ' The scan covers indices 0 to 1000 inclusive, so 1001 auto-booking records are
                ' checked.
                Do While l <= 1000
                    If IsEmptyField(RecordStore.RetiredArtistFirstNames(l)) Then 'in this case we have found a free record
                    End If
                    l += 1
                Loop
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs the auto-booking save for every client record (0 to 1000) that holds a name.
    ''' </summary>
    Public Sub ProcessAllRecords()
        Dim i As Integer = 0
        For i = 0 To 1000
            If Not IsEmptyField(RecordStore.RetiredArtistFirstNames(i)) Then
                ApplyRecordChange(1, i, 0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' True for a record field that holds nothing: Nothing or an empty text.
    ''' </summary>
    Private Function IsEmptyField(ByVal value As String) As Boolean
        Return String.IsNullOrEmpty(value)
    End Function

End Module
