Imports System.Globalization

Partial Module ItemCatalog
    ''' <summary>
    ''' The show's history, one slot per edition (0 to 250): the host country, the winning artist,
    ''' the year (0 marks a free slot), the winning entry record, the country the winner
    ''' represented and the full ranking joined with "^". ActiveKey is the next host country and
    ''' ActiveValue the next host city.
    ''' </summary>
    Public Phrases(250) As String
    Public Alternates(250) As String
    Public Codes(250) As Integer
    Public Aliases(250) As String
    Public Samples(250) As String
    Public Keywords(250) As String
    Public ActiveKey As String
    Public ActiveValue As String

    ''' <summary>
    ''' New game: the show starts with no history and no next host, and its entry slots are
    ''' cleared through ResetState.
    ''' </summary>
    Public Sub InitializeSchedule()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer
        Try
            For i = 0 To 250
                Phrases(i) = Nothing
                Alternates(i) = Nothing
                Codes(i) = 0
                Aliases(i) = Nothing
                Samples(i) = Nothing
                Keywords(i) = Nothing
            Next
            ActiveKey = Nothing
            ActiveValue = Nothing
            ResetState()
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub
End Module
