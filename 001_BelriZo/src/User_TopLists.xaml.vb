' Builds a leaderboard from the parallel account-code and balance arrays. Non-empty codes are
' copied into a 41-slot buffer, the filled part is sorted by balance with each name kept beside
' its balance, and the first fifteen pairs are shown in labels. A separate set of fifteen labels
' gets fixed names on each load. Any exception goes to the error log instead of propagating.
Imports System.Windows.Controls.DataVisualization.Charting
Imports Xceed.Wpf
Imports MySql.Data, MySql.Data.MySqlClient, System.Text

Partial Public NotInheritable Class User_TopLists
    Inherits System.Windows.Controls.UserControl

    Private Sub LoadTopLists()

        ' Both cultures are set on the current thread, so any culture-dependent formatting that
        ' follows on this thread uses German conventions.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE", True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE", True)
        ' re holds names and reu holds balances, with 41 slots each (indices 0 to 40), filled in
        ' step at the same index.
        Dim i As Integer = 0, o As Integer = 0, re(40) As String, reu(40) As Long
        Try
            For i = 0 To RecordStore.MaxIndex
                ' Codes that are empty or Nothing are skipped, because VB string comparison treats
                ' Nothing as equal to "".
                If BatchProcessor.AccountCodes(i) <> "" Then
                    ' Each code goes into the first empty slot, so the filled slots stay
                    ' contiguous from index 0. Codes after the 41st non-empty one find no free
                    ' slot and are left out. For example, codes A, "", B with balances 5, 7, 9
                    ' give re = {A, B}, reu = {5, 9} and a sort count of 2.
                    For o = 0 To 40
                        If re(o) = "" Then
                            re(o) = BatchProcessor.AccountCodes(i)
                            reu(o) = BatchProcessor.BalanceTotals(i)
                            Exit For
                        End If
                    Next
                End If
            Next
            Dim comparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
            ' The balances are the sort keys and names move with them, so each name keeps its
            ' balance. Only the filled slots at the front are sorted, so empty ones stay last.
            Array.Sort(reu, re, 0, re.Count(Function(n) n IsNot Nothing), comparer)
            ' These labels receive constant names regardless of the account data.
            TopListFixedName1.Content = "Morgenstern7"
            TopListLabel322.Content = "Talwind"
            TopListLabel35.Content = "Brückenbauer"
            TopListLabel38.Content = "Kupferhand"
            TopListLabel41.Content = "Nebelfuchs"
            TopListLabel442.Content = "Quickstep42"
            TopListLabel472.Content = "miralo"
            TopListLabel503.Content = "pixelfarm"
            TopListFixedName9.Content = "Steinbock"
            TopListFixedName10.Content = "Wellenreiter"
            TopListLabel593.Content = "Feldweg"
            TopListLabel623.Content = "Kolmar"
            TopListLabel652.Content = "NoRaVi"
            TopListFixedName14.Content = "Sturmwolke"
            TopListLabel712.Content = "Pelu17"
            ' With fewer than fifteen entries, the trailing name labels receive Nothing, and the
            ' matching balance labels show a formatted 0 from the unfilled reu slots.
            TopListLabel272.Content = re(0)
            TopListLabel332.Content = re(1)
            TopListLabel363.Content = re(2)
            TopListLabel393.Content = re(3)
            TopListLabel422.Content = re(4)
            TopListLabel45.Content = re(5)
            TopListLabel483.Content = re(6)
            TopListLabel512.Content = re(7)
            TopListLabel543.Content = re(8)
            TopListRankName10.Content = re(9)
            TopListLabel60.Content = re(10)
            TopListLabel633.Content = re(11)
            TopListLabel663.Content = re(12)
            TopListLabel692.Content = re(13)
            TopListLabel72.Content = re(14)
            TopListRankValue1.Content = ScoreHelpers.FormatNumber(reu(0))
            TopListLabel342.Content = ScoreHelpers.FormatNumber(reu(1))
            TopListLabel37.Content = ScoreHelpers.FormatNumber(reu(2))
            TopListLabel40.Content = ScoreHelpers.FormatNumber(reu(3))
            TopListLabel43.Content = ScoreHelpers.FormatNumber(reu(4))
            TopListLabel463.Content = ScoreHelpers.FormatNumber(reu(5))
            TopListLabel492.Content = ScoreHelpers.FormatNumber(reu(6))
            TopListLabel522.Content = ScoreHelpers.FormatNumber(reu(7))
            TopListLabel55.Content = ScoreHelpers.FormatNumber(reu(8))
            TopListLabel58.Content = ScoreHelpers.FormatNumber(reu(9))
            TopListLabel61.Content = ScoreHelpers.FormatNumber(reu(10))
            TopListLabel64.Content = ScoreHelpers.FormatNumber(reu(11))
            TopListLabel672.Content = ScoreHelpers.FormatNumber(reu(12))
            TopListLabel70.Content = ScoreHelpers.FormatNumber(reu(13))
            TopListLabel733.Content = ScoreHelpers.FormatNumber(reu(14))
        Catch ex As Exception
            ' Labels assigned before the exception keep their new values, and the rest keep their
            ' previous ones.
            ScoreHelpers.WriteErrorLog("Exception!" & vbCrLf & ex.Message & " (Source: " & ex.ToString)
        Finally
            i = 0
            o = 0
            re = Nothing
            reu = Nothing
        End Try
    End Sub

End Class
