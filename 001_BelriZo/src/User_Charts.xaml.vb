' Builds the sales figures for a charts screen from the album and single slot arrays in
' RecordStore and writes them into labels. LoadChartSummary adds up the four regional sales
' columns of each occupied slot into overall totals. It then copies name and total pairs into a
' scratch table, sorts the table with the comparer and shows element 0 as the top album or single.
' It also adds up sales per genre against the codes in BatchProcessor.AccountCodes. Any exception
' is written to the error log, so labels set before the failure keep their new values.
Imports MySql
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives


Partial Public Class User_Charts
    Inherits UserControl

    Private _chartIndex As Integer = 0
    Private Rankings(2000) As Long
    Private RankLabels(2000) As String
    Private _secondValues(2000) As Long
    Private _secondKeys(2000) As String
    Private _sortKeys(2000) As Long
    Private _sortLabels(2000) As String
    Private _fourthValues(2000) As Long
    Private _fourthKeys(2000) As String
    Private _fifthValues(2000) As Long
    Private _fifthKeys(2000) As String
    Private _sixthValues(2000) As Long
    Private _sixthKeys(2000) As String
    Private _seventhValues(2000) As Long
    Private _seventhKeys(2000) As String
    Private _eighthValues(2000) As Long
    Private _eighthKeys(2000) As String

    Private _isInitialized As Boolean

    Sub New()
        InitializeComponent()
    End Sub
    Private Sub LoadChartSummary()
        ' Setting the culture here changes culture-sensitive formatting and parsing for the rest
        ' of this thread's life, not only for this method.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", True)

        Dim i As Integer = 0
        ' releaseNames(k) and releaseTotals(k) form one entry: a name and its four-region total.
        Dim releaseNames(2000) As String
        Dim releaseTotals(2000) As Long
        Dim OverallAlbumSales As Long = 0
        Dim OverallSingleSales As Long = 0
        Dim highestAlbumsales As Long = 0
        Dim highestSinglesales As Long = 0
        Dim albumGenreNames(40) As String
        Dim albumGenreSales(40) As Long
        Dim singleGenreNames(40) As String
        Dim singleGenreSales(40) As Long
        Dim albumComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim singleComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim albumGenreComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Dim singleGenreComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        Try

            OverallAlbumSales = 0

            For i = 0 To 2000
                ' A slot counts as used only when its id is non-empty. VB string equality treats
                ' Nothing as equal to String.Empty, so slots with Nothing ids are skipped too.
                If RecordStore.AlbumIds(i) <> String.Empty Then

                    OverallAlbumSales = OverallAlbumSales + RecordStore.AlbumSales1(i) + RecordStore.AlbumSales2(i) + RecordStore.AlbumSales3(i) + RecordStore.AlbumSales4(i)

                End If
            Next

            Me._totalAlbumsLabel.Content = ScoreHelpers.FormatPlainNumber(OverallAlbumSales)


            OverallSingleSales = 0

            For i = 0 To 2000
                If RecordStore.SingleIds(i) <> String.Empty Then

                    OverallSingleSales = OverallSingleSales + RecordStore.SingleSales1(i) + RecordStore.SingleSales2(i) + RecordStore.SingleSales3(i) + RecordStore.SingleSales4(i)

                End If
            Next

            Me._totalSinglesWeekLabel.Content = ScoreHelpers.FormatPlainNumber(OverallSingleSales)

            For i = 0 To 2000
                If RecordStore.AlbumIds(i) <> String.Empty Then
                    Dim k As Integer = 0
                    ' This linear search finds the first slot with an empty name. Because slots
                    ' are filled in order, k ends up as the number of albums already copied. An
                    ' album whose name is empty leaves its slot looking free, so the next album
                    ' overwrites that slot's total.
                    Do
                        If releaseNames(k) = String.Empty Then
                            releaseNames(k) = RecordStore.AlbumNames(i)
                            releaseTotals(k) = RecordStore.AlbumSales1(i) + RecordStore.AlbumSales2(i) + RecordStore.AlbumSales3(i) + RecordStore.AlbumSales4(i)
                            Exit Do
                        End If
                        k = k + 1
                    Loop While k < 2001


                End If
            Next
            ' Array.Sort reorders releaseTotals by the comparer and moves releaseNames in step, so
            ' each name stays paired with its total. Unused slots, with total 0 and name Nothing,
            ' take part in the sort as well.
            Array.Sort(releaseTotals, releaseNames, albumComparer)
            highestAlbumsales = releaseTotals(0)
            Me._topAlbumsWeekLabel.Content = ScoreHelpers.FormatPlainNumber(highestAlbumsales) + " " + My.Resources.TextUK


            ' The table must be cleared before the singles pass because the empty-name search
            ' depends on it. Without the reset, singles would be written after the leftover album
            ' entries and the two sets would be mixed.
            For i = 0 To 2000
                releaseTotals(i) = 0
                releaseNames(i) = Nothing
            Next

            For i = 0 To 2000
                If RecordStore.SingleIds(i) <> String.Empty Then
                    Dim k As Integer = 0
                    Do
                        If releaseNames(k) = String.Empty Then
                            releaseNames(k) = RecordStore.SingleNames(i)
                            releaseTotals(k) = RecordStore.SingleSales1(i) + RecordStore.SingleSales2(i) + RecordStore.SingleSales3(i) + RecordStore.SingleSales4(i)
                            Exit Do
                        End If
                        k = k + 1
                    Loop While k < 2001
                End If

            Next
            Array.Sort(releaseTotals, releaseNames, singleComparer)
            highestSinglesales = releaseTotals(0)
            Me._topSingleWeekLabel.Content = ScoreHelpers.FormatPlainNumber(highestSinglesales) + " " + My.Resources.TextUK

            ' Only indices 0 to RecordStore.MaxIndex get a genre code, and slots beyond that keep
            ' Nothing and 0. A MaxIndex above 40 would overrun these 41-element arrays, and the
            ' resulting exception is caught and logged below.
            For i = 0 To RecordStore.MaxIndex
                albumGenreNames(i) = BatchProcessor.AccountCodes(i)
                singleGenreNames(i) = BatchProcessor.AccountCodes(i)
                albumGenreSales(i) = 0
                singleGenreSales(i) = 0
            Next i
            For i = 0 To 2000
                If RecordStore.AlbumIds(i) <> String.Empty Then
                    Dim k As Integer = 0
                    Do
                        ' Genres are matched by exact string equality. A genre found in none of
                        ' the 41 slots adds nothing to any total. An empty or Nothing genre
                        ' matches the first slot past MaxIndex, because that slot's name is still
                        ' Nothing.
                        If RecordStore.AlbumGenres(i) = albumGenreNames(k) Then
                            albumGenreSales(k) = albumGenreSales(k) + RecordStore.AlbumSales1(i) + RecordStore.AlbumSales2(i) + RecordStore.AlbumSales3(i) + RecordStore.AlbumSales4(i)
                            Exit Do
                        End If
                        k = k + 1
                    Loop While k < 41
                End If
            Next

            For i = 0 To 2000
                If RecordStore.SingleIds(i) <> String.Empty Then
                    Dim k As Integer = 0
                    Do
                        If RecordStore.SingleGenres(i) = singleGenreNames(k) Then
                            singleGenreSales(k) = singleGenreSales(k) + RecordStore.SingleSales1(i) + RecordStore.SingleSales2(i) + RecordStore.SingleSales3(i) + RecordStore.SingleSales4(i)
                            Exit Do
                        End If
                        k = k + 1
                    Loop While k < 41
                End If

            Next
            Array.Sort(albumGenreSales, albumGenreNames, albumGenreComparer)
            Array.Sort(singleGenreSales, singleGenreNames, singleGenreComparer)
            ' Sum() adds up every element of RecordStore.TotalSales, not only the used slots, and
            ' the result goes through FormatNumber rather than FormatPlainNumber.
            _label89.Content = ScoreHelpers.FormatNumber(RecordStore.TotalSales.Sum())
            _label89.ToolTip = My.Resources.mainsales
            _infoLabel10.Content = ScoreHelpers.FormatNumber(CLng(RecordStore.TotalAlbumSales))
            _infoLabel10.ToolTip = My.Resources.lblOverallAlbumSales

        Catch ex As Exception
            ' The log entry holds the exception message and also ex.ToString, which includes the
            ' stack trace and any inner exceptions.
            ScoreHelpers.WriteErrorLog(My.Resources.ExceptionError + ex.Message + My.Resources.ExceptionInner + ex.ToString)
        Finally
            ' The Finally block runs whether or not an exception was raised and clears every
            ' local, including the sort tables and comparers.
            i = 0
            OverallAlbumSales = 0
            highestAlbumsales = 0
            highestSinglesales = 0
            OverallSingleSales = 0
            releaseNames = Nothing
            releaseTotals = Nothing
            albumGenreNames = Nothing
            singleGenreNames = Nothing
            albumGenreSales = Nothing
            singleGenreSales = Nothing
            albumComparer = Nothing
            singleComparer = Nothing
            albumGenreComparer = Nothing
            singleGenreComparer = Nothing
        End Try
    End Sub


End Class
