''' <summary>
''' The awards and festivals that User_AwardsFestivals lists: A_ the awards (slots 0 to 20, each
''' with up to 10 categories in A_NA that point into A_Fest/A_Fest_name), C_ the nominees and
''' winners chosen per award and year (slots 0 to 1000), F_ the festivals (slots 0 to 20) and F_FI_
''' their line-ups per year (slots 0 to 1000, '*'-separated lists).
''' </summary>
Module FestivalTables
    Public A_name(20) As String
    Public A_Day(20) As Date
    Public A_Continent(20) As String
    Public A_Count(20) As Integer
    Public A_NA_III(20) As Boolean
    Public A_NA(20, 9) As Integer
    ' A_NA entries of 999 stand for no category; the bound covers them since A_Fest is read with
    ' them before that test is known.
    Public A_Fest(999) As Integer
    Public A_Fest_name(999) As String

    Public C_A(1000) As String
    Public C_AY(1000) As Integer
    Public C_Other(1000, 20) As String
    Public C_NO(1000, 9) As String
    Public C_NC(1000, 9) As String
    Public C_NT(1000, 9) As String
    Public C_NCT(1000, 9) As String
    Public C_NTH(1000, 9) As String
    Public C_NCTH(1000, 9) As String
    Public C_NF(1000, 9) As String
    Public C_NCF(1000, 9) As String
    Public C_NFI(1000, 9) As String
    Public C_NCFI(1000, 9) As String
    Public C_w(1000, 9) As String
    Public C_c(1000, 9) As String

    Public F_name(20) As String
    Public F_rating(20) As String
    Public F_day(20) As Date
    Public F_days(20) As Integer
    Public F_genre(20) As String
    Public F_Continent(20) As String
    Public F_perfomers(20) As String

    Public F_FI_name(1000) As String
    Public F_FI_year(1000) As Integer
    Public F_FI_type(1000) As String
    Public F_FI_ratings(1000) As String
    Public F_FI_years(1000) As String
    Public F_FI_festyears(1000) As String

    ''' <summary>
    ''' The game's current date: this year's awards and festivals are those of its year.
    ''' </summary>
    Public ReadOnly Property ThisYear As Date
        Get
            Return RecordStore.Now2
        End Get
    End Property

    ''' <summary>
    ''' A day of the month as an ordinal ("14th"), through ScoreHelpers.FormatOrdinal.
    ''' </summary>
    Public Function FormatDayOrdinal(ByVal day As Integer) As String
        Return ScoreHelpers.FormatOrdinal(day)
    End Function
End Module
