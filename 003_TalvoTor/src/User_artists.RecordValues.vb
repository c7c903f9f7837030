' Refreshes many text fields on this control from RecordBuffers whenever either of two value
' controls changes. RefreshInputTexts passes the current values of ArtistLabel03 and ArtistLabel04
' to RecordBuffers.GetRecordValue, turns each result into an Integer and then into text, and
' writes one field per line. The two value controls are the only input, and the fields are only
' written here, never read.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' Both ValueChanged events lead here, so a change to either control re-reads both values and
    ''' rewrites every field; sender and e are not used.
    ''' </summary>
    Private Sub RefreshInputTexts(sender As Object, e As RoutedEventArgs) Handles ArtistLabel03.ValueChanged, ArtistLabel04.ValueChanged
        ' Any exception ends the refresh and its message is shown. Fields set before the failing line keep their
        ' new text and the rest keep their old text, so the order of the lines below decides which
        ' fields get updated.
        Try
            ' A value change that arrives before the control is loaded writes nothing, and nothing
            ' in this method fills the fields once loading finishes.
            If IsLoaded Then

                ' Each line makes its own GetRecordValue call with the same two arguments, so the
                ' fields show the same number only if GetRecordValue returns the same result each
                ' time. CInt rounds halves to even, so 2.5 gives 2 and 3.5 gives 4. Str puts a
                ' leading space before non-negative numbers, so 7 becomes " 7" while -7 becomes
                ' "-7". A result that CInt can't convert, or one outside the Integer range, throws
                ' and ends the refresh at that line.
                SetCountInput22().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                SetCountInput23().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                SetCountInput24().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                SetCountInput25().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                SetCountInput26().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                SetCountInput27().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                GetCountInput28().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                SetCountInput29().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                GetCaptionLabel1().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown01().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown02().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown03().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown28().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown04().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown05().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown06().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown07().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown08().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown09().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown10().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown11().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown12().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown13().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown14().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown15().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown29().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown16().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown17().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown18().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown19().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown20().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown21().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown22().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown23().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown24().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown25().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown26().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                CountUpDown27().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))
                ' For example, if the call for CountUpDown10 throws, every field from
                ' SetCountInput22 to CountUpDown09 shows a new value while this label and the
                ' fields above it keep their old text.
                ArtistLabel02().Text = Str(CInt(RecordBuffers.GetRecordValue(ArtistLabel03().Value, ArtistLabel04().Value)))

            End If
        Catch ex As Exception
            ' The message box is modal, so the handler returns only after the user closes it; the
            ' next value change runs the whole refresh again from the first field.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
