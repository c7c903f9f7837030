' Turns a programme code and one applicant's stored scores into a single Long figure. The code
' first finds the programme's record in AccountCodes, reads its antar value, and maps four scores
' from either the Kb or the AltKb arrays of RecordStore to percent weights. categoryKey then
' selects one of three methods. One is a ScoreHelpers.RandomBetween draw whose bounds depend on
' antar or on the sorted scores. Another splits a fixed base amount into quarters and cuts them by
' the weights, after antar has cut those weights. The last cuts a RecordStore.BaseCounts entry by
' a percent taken from antar. The steps must run in that order, because the category branches read
' antar, the weights or the scores prepared before them, and the method also changes the calling
' thread's culture before doing any of this.
Imports System.Data.OleDb
Imports Xceed.Wpf.Toolkit
Imports MySql.Data.MySqlClient
Imports System.Windows.Threading
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Globalization
Imports System.Net.Sockets
Imports System.Text
Imports Ionic.Zip
Imports System.Security.AccessControl
Imports System.Security.Permissions

Partial Module BatchProcessor
    ''' <summary>
    ''' Estimates a figure for the programme whose code is programmeCode, using score set scoreSet (1 = Kb scores, 2
    ''' = AltKb scores) at position idx. categoryKey chooses the category branch. fst chooses between two
    ''' base amounts or two range tables, and baseCountIndex is used only as an index into
    ''' RecordStore.BaseCounts. The result is 0 when categoryKey matches no category, or when the chosen
    ''' branch finds no bracket, fst or scoreSet value it handles.
    ''' </summary>
    Public Function CalculatePayout(ByVal fst As Integer, ByVal baseCountIndex As Integer, ByVal programmeCode As String, ByVal categoryKey As String, ByVal scoreSet As Integer, ByVal idx As Integer) As Long
        ' Changing CurrentCulture affects the whole calling thread and stays in force after this
        ' method returns, so later number and date formatting or parsing on that thread uses this
        ' culture. It runs before the Try, so it takes effect even when a later step throws.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        ' CurrentUICulture is set to the same culture name, which governs resource lookup on this
        ' thread from here on; passing True keeps any user overrides for that culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        '//  Variabel Utk Pengecekkan Kecakapan Hidup
        Dim unusedValue, averageScore As Integer
        Dim stateconfidence, statesituation As Double

        ' This stays 0 and is returned as 0 when categoryKey matches none of the categories.
        Dim TotalOreng As Long = 0
        Dim n As Long = 0

        'Main
        Dim economyBase1 As Long = 1000000
        ' Each pair of base amounts serves one category, with fst choosing between them:
        ' economyBase1/economyBase2, educationBase1/educationBase2, and engineeringBase1/engineeringBase2. Each amount is split into
        ' four quarters before the weights are applied.
        Dim economyBase2 As Long = 1500000                    'Studi Sekarang    /Main
        ' Split into quarters these give 62500 per quarter for educationBase1 and 125000 for
        ' educationBase2, the figures the branch that uses them starts from before cutting.
        Dim educationBase1 As Long = 250000                      'Studi Terapan     /Mendatang 1yr    d  1
        Dim educationBase2 As Long = 500000                      'Studi Spesialisasi    /Mendatang 1yr    d  1
        ' engineeringBase1 and engineeringBase2 split into quarters of 125000 and 187500. None of
        ' these six amounts changes before its branch reads it; the zeroing in Finally happens
        ' after the result is fixed.
        Dim engineeringBase1 As Long = 500000                    'Studi DLl    /Mendatang 1yr    d  1
        Dim engineeringBase2 As Long = 750000                      'Studi S1      /Mendatang 1yr    d  1
        ' Six slots are allocated, but the score logic fills only slots 0 to 3. In sortedScores the
        ' remaining two still take part in the sort.
        Dim sortedScores = New Integer(0 To 5) {}                 'array =>  []    data max+1
        ' helicopter2 is never filled, so every entry stays Nothing; it is passed as the items
        ' array of Array.Sort, whose entries move in step with sortedScores.
        Dim helicopter2 = New String(0 To 5) {}                 'array =>  []    data max+1
        ' baseQuarters is Long, so each Double result assigned to it is rounded to the nearest
        ' whole number, with halves going to the even neighbour, as VB does for implicit
        ' conversion.
        Dim baseQuarters = New Long(0 To 5) {}                         'array =>  []    data max+1
        ' scoreWeights holds percents from 0 to 100. A slot left at 0 means no reduction later,
        ' because a quarter cut by weight 0 stays whole.
        Dim scoreWeights = New Integer(0 To 5) {}                     'array =>  []    data max+1
        Dim recordIndex, matchedIndex As Integer
        recordIndex = 0
        matchedIndex = 0
        averageScore = 0
        unusedValue = 0
        stateconfidence = 0.0#
        statesituation = 0.0#

        '//  Berkenalan dengan Peminat PTN  //
        Try
            ' The first record whose code equals programmeCode wins. If none matches, matchedIndex keeps 0 and the
            ' lookups below read record 0.
            For recordIndex = 0 To RecordStore.MaxIndex
                ' The loop reads AccountCodes from index 0 through RecordStore.MaxIndex inclusive,
                ' so AccountCodes must have at least MaxIndex + 1 entries. Otherwise the index
                ' error runs through Finally and escapes the Try, which has no Catch.
                If AccountCodes(recordIndex) = programmeCode Then
                    matchedIndex = recordIndex
                    Exit For
                End If
            Next
            '//  Kembang Kempis  //
            Dim antar As Integer = GetRecordValue(matchedIndex, StringDecoder.GetString(1203324663))
            Dim jarak As Integer = GetRecordValue(matchedIndex, StringDecoder.GetString(1203356319))

            '//  Counting
            '=====================================                            Variabel Utk Pengecekkan KB dan Aspirasi   
            If scoreSet = 1 Then
                ' The sum divided by 4 is a Double that is rounded half to even when stored in the
                ' Integer, so scores 1, 2, 3 and 4 give 10 / 4 = 2.5 and an average of 2.
                averageScore = ((RecordStore.Kb1Scores(idx) + RecordStore.Kb2Scores(idx) + RecordStore.Kb3Scores(idx) + RecordStore.Kb4Scores(idx)) / 4)

                ' Each score maps independently to a percent weight: 0–20 gives 5, 21–40 gives 10,
                ' 41–60 gives 25, 61–70 gives 50, 71–80 gives 65, 81–90 gives 85, and 91 and above
                ' gives 100. A negative score matches no test and leaves that weight at 0.
                ' Example: a score of 73 falls in 71–80 and yields weight 65.
                If RecordStore.Kb1Scores(idx) >= 0 And RecordStore.Kb1Scores(idx) <= 20 Then
                    scoreWeights(0) = 5
                ElseIf RecordStore.Kb1Scores(idx) >= 21 And RecordStore.Kb1Scores(idx) <= 40 Then
                    scoreWeights(0) = 10
                ElseIf RecordStore.Kb1Scores(idx) >= 41 And RecordStore.Kb1Scores(idx) <= 60 Then
                    scoreWeights(0) = 25
                ElseIf RecordStore.Kb1Scores(idx) >= 61 And RecordStore.Kb1Scores(idx) <= 70 Then
                    scoreWeights(0) = 50
                ElseIf RecordStore.Kb1Scores(idx) >= 71 And RecordStore.Kb1Scores(idx) <= 80 Then
                    scoreWeights(0) = 65
                ElseIf RecordStore.Kb1Scores(idx) >= 81 And RecordStore.Kb1Scores(idx) <= 90 Then
                    scoreWeights(0) = 85
                ElseIf RecordStore.Kb1Scores(idx) >= 91 Then
                    ' This test has no upper bound, so any score of 91 or more, including values
                    ' above 100, yields the full weight of 100.
                    scoreWeights(0) = 100
                End If

                ' The second score fills slot 1 with the same brackets. Slots 0 to 3 follow the
                ' order Kb1 to Kb4, and in the base-amount branches quarter i is cut by
                ' scoreWeights(i), so that order decides which quarter each score cuts.
                If RecordStore.Kb2Scores(idx) >= 0 And RecordStore.Kb2Scores(idx) <= 20 Then
                    scoreWeights(1) = 5
                ElseIf RecordStore.Kb2Scores(idx) >= 21 And RecordStore.Kb2Scores(idx) <= 40 Then
                    scoreWeights(1) = 10
                ElseIf RecordStore.Kb2Scores(idx) >= 41 And RecordStore.Kb2Scores(idx) <= 60 Then
                    scoreWeights(1) = 25
                ElseIf RecordStore.Kb2Scores(idx) >= 61 And RecordStore.Kb2Scores(idx) <= 70 Then
                    scoreWeights(1) = 50
                ElseIf RecordStore.Kb2Scores(idx) >= 71 And RecordStore.Kb2Scores(idx) <= 80 Then
                    scoreWeights(1) = 65
                ElseIf RecordStore.Kb2Scores(idx) >= 81 And RecordStore.Kb2Scores(idx) <= 90 Then
                    scoreWeights(1) = 85
                ElseIf RecordStore.Kb2Scores(idx) >= 91 Then
                    scoreWeights(1) = 100
                End If

                If RecordStore.Kb3Scores(idx) >= 0 And RecordStore.Kb3Scores(idx) <= 20 Then
                    scoreWeights(2) = 5
                ElseIf RecordStore.Kb3Scores(idx) >= 21 And RecordStore.Kb3Scores(idx) <= 40 Then
                    scoreWeights(2) = 10
                ElseIf RecordStore.Kb3Scores(idx) >= 41 And RecordStore.Kb3Scores(idx) <= 60 Then
                    scoreWeights(2) = 25
                ElseIf RecordStore.Kb3Scores(idx) >= 61 And RecordStore.Kb3Scores(idx) <= 70 Then
                    scoreWeights(2) = 50
                ElseIf RecordStore.Kb3Scores(idx) >= 71 And RecordStore.Kb3Scores(idx) <= 80 Then
                    scoreWeights(2) = 65
                ElseIf RecordStore.Kb3Scores(idx) >= 81 And RecordStore.Kb3Scores(idx) <= 90 Then
                    scoreWeights(2) = 85
                ElseIf RecordStore.Kb3Scores(idx) >= 91 Then
                    scoreWeights(2) = 100
                End If

                ' The fourth score fills slot 3. With a scoreSet other than 1 or 2 neither block
                ' runs, all weights stay 0, and the base-amount branches return their full base.
                If RecordStore.Kb4Scores(idx) >= 0 And RecordStore.Kb4Scores(idx) <= 20 Then
                    scoreWeights(3) = 5
                ElseIf RecordStore.Kb4Scores(idx) >= 21 And RecordStore.Kb4Scores(idx) <= 40 Then
                    scoreWeights(3) = 10
                ElseIf RecordStore.Kb4Scores(idx) >= 41 And RecordStore.Kb4Scores(idx) <= 60 Then
                    scoreWeights(3) = 25
                ElseIf RecordStore.Kb4Scores(idx) >= 61 And RecordStore.Kb4Scores(idx) <= 70 Then
                    scoreWeights(3) = 50
                ElseIf RecordStore.Kb4Scores(idx) >= 71 And RecordStore.Kb4Scores(idx) <= 80 Then
                    scoreWeights(3) = 65
                ElseIf RecordStore.Kb4Scores(idx) >= 81 And RecordStore.Kb4Scores(idx) <= 90 Then
                    scoreWeights(3) = 85
                ElseIf RecordStore.Kb4Scores(idx) >= 91 Then
                    scoreWeights(3) = 100
                End If

            ElseIf scoreSet = 2 Then
                ' The AltKb arrays feed the same averaging and the same brackets, so the two score
                ' sets differ only in where the four scores come from.
                averageScore = ((RecordStore.AltKb1Scores(idx) + RecordStore.AltKb2Scores(idx) + RecordStore.AltKb3Scores(idx) + RecordStore.AltKb4Scores(idx)) / 4)

                If RecordStore.AltKb1Scores(idx) >= 0 And RecordStore.AltKb1Scores(idx) <= 20 Then
                    scoreWeights(0) = 5
                ElseIf RecordStore.AltKb1Scores(idx) >= 21 And RecordStore.AltKb1Scores(idx) <= 40 Then
                    scoreWeights(0) = 10
                ElseIf RecordStore.AltKb1Scores(idx) >= 41 And RecordStore.AltKb1Scores(idx) <= 60 Then
                    scoreWeights(0) = 25
                ElseIf RecordStore.AltKb1Scores(idx) >= 61 And RecordStore.AltKb1Scores(idx) <= 70 Then
                    scoreWeights(0) = 50
                ElseIf RecordStore.AltKb1Scores(idx) >= 71 And RecordStore.AltKb1Scores(idx) <= 80 Then
                    scoreWeights(0) = 65
                ElseIf RecordStore.AltKb1Scores(idx) >= 81 And RecordStore.AltKb1Scores(idx) <= 90 Then
                    scoreWeights(0) = 85
                ElseIf RecordStore.AltKb1Scores(idx) >= 91 Then
                    scoreWeights(0) = 100
                End If

                If RecordStore.AltKb2Scores(idx) >= 0 And RecordStore.AltKb2Scores(idx) <= 20 Then
                    scoreWeights(1) = 5
                ElseIf RecordStore.AltKb2Scores(idx) >= 21 And RecordStore.AltKb2Scores(idx) <= 40 Then
                    scoreWeights(1) = 10
                ElseIf RecordStore.AltKb2Scores(idx) >= 41 And RecordStore.AltKb2Scores(idx) <= 60 Then
                    scoreWeights(1) = 25
                ElseIf RecordStore.AltKb2Scores(idx) >= 61 And RecordStore.AltKb2Scores(idx) <= 70 Then
                    scoreWeights(1) = 50
                ElseIf RecordStore.AltKb2Scores(idx) >= 71 And RecordStore.AltKb2Scores(idx) <= 80 Then
                    scoreWeights(1) = 65
                ElseIf RecordStore.AltKb2Scores(idx) >= 81 And RecordStore.AltKb2Scores(idx) <= 90 Then
                    scoreWeights(1) = 85
                ElseIf RecordStore.AltKb2Scores(idx) >= 91 Then
                    scoreWeights(1) = 100
                End If

                If RecordStore.AltKb3Scores(idx) >= 0 And RecordStore.AltKb3Scores(idx) <= 20 Then
                    scoreWeights(2) = 5
                ElseIf RecordStore.AltKb3Scores(idx) >= 21 And RecordStore.AltKb3Scores(idx) <= 40 Then
                    scoreWeights(2) = 10
                ElseIf RecordStore.AltKb3Scores(idx) >= 41 And RecordStore.AltKb3Scores(idx) <= 60 Then
                    scoreWeights(2) = 25
                ElseIf RecordStore.AltKb3Scores(idx) >= 61 And RecordStore.AltKb3Scores(idx) <= 70 Then
                    scoreWeights(2) = 50
                ElseIf RecordStore.AltKb3Scores(idx) >= 71 And RecordStore.AltKb3Scores(idx) <= 80 Then
                    scoreWeights(2) = 65
                ElseIf RecordStore.AltKb3Scores(idx) >= 81 And RecordStore.AltKb3Scores(idx) <= 90 Then
                    scoreWeights(2) = 85
                ElseIf RecordStore.AltKb3Scores(idx) >= 91 Then
                    scoreWeights(2) = 100
                End If

                ' As with the Kb arrays, idx must be a valid index into all four AltKb arrays. An
                ' out-of-range idx throws, and the exception leaves the method after Finally runs.
                If RecordStore.AltKb4Scores(idx) >= 0 And RecordStore.AltKb4Scores(idx) <= 20 Then
                    scoreWeights(3) = 5
                ElseIf RecordStore.AltKb4Scores(idx) >= 21 And RecordStore.AltKb4Scores(idx) <= 40 Then
                    scoreWeights(3) = 10
                ElseIf RecordStore.AltKb4Scores(idx) >= 41 And RecordStore.AltKb4Scores(idx) <= 60 Then
                    scoreWeights(3) = 25
                ElseIf RecordStore.AltKb4Scores(idx) >= 61 And RecordStore.AltKb4Scores(idx) <= 70 Then
                    scoreWeights(3) = 50
                ElseIf RecordStore.AltKb4Scores(idx) >= 71 And RecordStore.AltKb4Scores(idx) <= 80 Then
                    scoreWeights(3) = 65
                ElseIf RecordStore.AltKb4Scores(idx) >= 81 And RecordStore.AltKb4Scores(idx) <= 90 Then
                    scoreWeights(3) = 85
                ElseIf RecordStore.AltKb4Scores(idx) >= 91 Then
                    scoreWeights(3) = 100
                End If
            End If

            ''''''''''''''''''Analisa peluang PTN melalui SITUASIONAL khusus S1 dan DIII''''''''''''''
            '//==================================================Main
            If categoryKey = StringDecoder.GetString(1203354769) Then
                ' In this branch and the next three, only antar matters, and fst, scoreSet, the
                ' weights and baseCountIndex are not read. antar chooses a pair of bounds for
                ' ScoreHelpers.RandomBetween, and neighbouring brackets share an end value, as
                ' 1000 closes 0–20 and opens 21–30. A negative antar matches nothing and the
                ' result stays 0.
                If antar >= 0 And antar <= 20 Then
                    TotalOreng = ScoreHelpers.RandomBetween(50, 1000)

                ElseIf antar >= 21 And antar <= 30 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1000, 2200)

                ElseIf antar >= 31 And antar <= 40 Then
                    TotalOreng = ScoreHelpers.RandomBetween(2200, 3000)

                ElseIf antar >= 41 And antar <= 50 Then
                    TotalOreng = ScoreHelpers.RandomBetween(3000, 4000)

                ElseIf antar >= 51 And antar <= 60 Then
                    TotalOreng = ScoreHelpers.RandomBetween(4000, 5000)

                ElseIf antar >= 61 And antar <= 70 Then
                    TotalOreng = ScoreHelpers.RandomBetween(5000, 6500)

                ElseIf antar >= 71 And antar <= 80 Then
                    TotalOreng = ScoreHelpers.RandomBetween(6500, 8000)

                ElseIf antar >= 81 And antar <= 90 Then
                    TotalOreng = ScoreHelpers.RandomBetween(8000, 9900)

                ElseIf antar >= 90 Then
                    ' Because 90 is already taken by the 81–90 test, this test is reached only for
                    ' antar 91 and above, with no upper limit.
                    TotalOreng = ScoreHelpers.RandomBetween(9900, 10000)

                End If

            ElseIf categoryKey = StringDecoder.GetString(1203354806) Then
                ' This uses the same bracket layout on a narrower scale, with bounds running from
                ' 250 at antar 0 up to 2000 at the top bracket.
                If antar >= 0 And antar <= 20 Then
                    TotalOreng = ScoreHelpers.RandomBetween(250, 650)

                ElseIf antar >= 21 And antar <= 30 Then
                    TotalOreng = ScoreHelpers.RandomBetween(650, 850)

                ElseIf antar >= 31 And antar <= 40 Then
                    TotalOreng = ScoreHelpers.RandomBetween(850, 1000)

                ElseIf antar >= 41 And antar <= 50 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1000, 1100)

                ElseIf antar >= 51 And antar <= 60 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1100, 1250)

                ElseIf antar >= 61 And antar <= 70 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1250, 1500)

                ElseIf antar >= 71 And antar <= 80 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1500, 1700)

                ElseIf antar >= 81 And antar <= 90 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1700, 1900)

                ElseIf antar >= 90 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1900, 2000)

                End If

                '//==================================================MIPA
            ElseIf categoryKey = StringDecoder.GetString(1203354688) Then
                ' Same bracket layout, with bounds from 500 up to 6000.
                If antar >= 0 And antar <= 20 Then
                    TotalOreng = ScoreHelpers.RandomBetween(500, 1000)

                ElseIf antar >= 21 And antar <= 30 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1000, 1500)

                ElseIf antar >= 31 And antar <= 40 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1500, 2200)

                ElseIf antar >= 41 And antar <= 50 Then
                    TotalOreng = ScoreHelpers.RandomBetween(2200, 3000)

                ElseIf antar >= 51 And antar <= 60 Then
                    TotalOreng = ScoreHelpers.RandomBetween(3000, 4000)

                ElseIf antar >= 61 And antar <= 70 Then
                    TotalOreng = ScoreHelpers.RandomBetween(4000, 4500)

                ElseIf antar >= 71 And antar <= 80 Then
                    TotalOreng = ScoreHelpers.RandomBetween(4500, 5200)

                ElseIf antar >= 81 And antar <= 90 Then
                    TotalOreng = ScoreHelpers.RandomBetween(5200, 5900)

                ElseIf antar >= 90 Then
                    TotalOreng = ScoreHelpers.RandomBetween(5900, 6000)

                End If

                '//==================================================ILMU_ALAM
            ElseIf categoryKey = StringDecoder.GetString(1203354718) Then
                ' Same bracket layout again, with bounds from 500 up to 5000; only the figures
                ' differ from the three branches above.
                If antar >= 0 And antar <= 20 Then
                    TotalOreng = ScoreHelpers.RandomBetween(500, 1250)

                ElseIf antar >= 21 And antar <= 30 Then
                    TotalOreng = ScoreHelpers.RandomBetween(1250, 2000)

                ElseIf antar >= 31 And antar <= 40 Then
                    TotalOreng = ScoreHelpers.RandomBetween(2000, 2500)

                ElseIf antar >= 41 And antar <= 50 Then
                    TotalOreng = ScoreHelpers.RandomBetween(2500, 3200)

                ElseIf antar >= 51 And antar <= 60 Then
                    TotalOreng = ScoreHelpers.RandomBetween(3200, 3750)

                ElseIf antar >= 61 And antar <= 70 Then
                    TotalOreng = ScoreHelpers.RandomBetween(3750, 4000)

                ElseIf antar >= 71 And antar <= 80 Then
                    TotalOreng = ScoreHelpers.RandomBetween(4000, 4500)

                ElseIf antar >= 81 And antar <= 90 Then
                    TotalOreng = ScoreHelpers.RandomBetween(4500, 4900)

                ElseIf antar >= 90 Then
                    TotalOreng = ScoreHelpers.RandomBetween(4900, 5000)

                End If

                '//==================================================DL
            ElseIf categoryKey = StringDecoder.GetString(1203354730) Then
                ' This branch ranks the four scores instead of using the weights or antar.
                ' Whichever value the sort places in slot 0 picks the RandomBetween bounds from a
                ' ten-bracket table, and fst chooses which of two tables. With a scoreSet other
                ' than 1 or 2, or an fst other than 1 or 2, no draw happens and the result is 0.
                If scoreSet = 1 Then
                    sortedScores(0) = RecordStore.Kb1Scores(idx)
                    sortedScores(1) = RecordStore.Kb2Scores(idx)
                    sortedScores(2) = RecordStore.Kb3Scores(idx)
                    sortedScores(3) = RecordStore.Kb4Scores(idx)

                    ' The comparer from LegacyRecordTables decides the sort order. The tables
                    ' below treat sortedScores(0) as the score that counts, so a change to the
                    ' comparer changes every result of this branch.
                    Dim myComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                    ' The sort covers all six slots, not just the four scores. Slots 4 and 5 stay
                    ' 0 and take part in it, and the empty entries of helicopter2 are reordered
                    ' along with them. Only sortedScores(0) is read afterwards, so the total depends
                    ' on which of those six values the comparer puts first.
                    Array.Sort(sortedScores, helicopter2, myComparer)

                    ' The fst = 1 table has brackets 0–20, 21–30 and so on up to 81–90, then 91–95
                    ' and 96 and above. Example: a slot-0 score of 84 falls in 81–90 and draws
                    ' between 150000 and 250000.
                    If fst = 1 Then
                        If sortedScores(0) >= 0 And sortedScores(0) <= 20 Then
                            TotalOreng = ScoreHelpers.RandomBetween(1000, 5000)

                        ElseIf sortedScores(0) >= 21 And sortedScores(0) <= 30 Then
                            TotalOreng = ScoreHelpers.RandomBetween(5000, 8000)

                        ElseIf sortedScores(0) >= 31 And sortedScores(0) <= 40 Then
                            TotalOreng = ScoreHelpers.RandomBetween(8000, 12000)

                        ElseIf sortedScores(0) >= 41 And sortedScores(0) <= 50 Then
                            TotalOreng = ScoreHelpers.RandomBetween(12000, 18000)

                        ElseIf sortedScores(0) >= 51 And sortedScores(0) <= 60 Then
                            TotalOreng = ScoreHelpers.RandomBetween(18000, 30000)

                        ElseIf sortedScores(0) >= 61 And sortedScores(0) <= 70 Then
                            TotalOreng = ScoreHelpers.RandomBetween(30000, 60000)

                        ElseIf sortedScores(0) >= 71 And sortedScores(0) <= 80 Then
                            TotalOreng = ScoreHelpers.RandomBetween(60000, 150000)

                        ElseIf sortedScores(0) >= 81 And sortedScores(0) <= 90 Then
                            TotalOreng = ScoreHelpers.RandomBetween(150000, 250000)

                        ElseIf sortedScores(0) >= 91 And sortedScores(0) <= 95 Then
                            TotalOreng = ScoreHelpers.RandomBetween(250000, 400000)

                        ElseIf sortedScores(0) >= 96 Then
                            ' 96 and above has no upper limit, so any higher score also draws
                            ' between 400000 and 500000.
                            TotalOreng = ScoreHelpers.RandomBetween(400000, 500000)

                        End If

                    ElseIf fst = 2 Then
                        ' The fst = 2 table matches fst = 1 up to the 61–70 bracket and differs
                        ' from 71 upward. Here 71–80 stops at 140000, 81–90 covers 140000 to
                        ' 220000, and 96 and above draws between 600000 and 750000.
                        If sortedScores(0) >= 0 And sortedScores(0) <= 20 Then
                            TotalOreng = ScoreHelpers.RandomBetween(1000, 5000)

                        ElseIf sortedScores(0) >= 21 And sortedScores(0) <= 30 Then
                            TotalOreng = ScoreHelpers.RandomBetween(5000, 8000)

                        ElseIf sortedScores(0) >= 31 And sortedScores(0) <= 40 Then
                            TotalOreng = ScoreHelpers.RandomBetween(8000, 12000)

                        ElseIf sortedScores(0) >= 41 And sortedScores(0) <= 50 Then
                            TotalOreng = ScoreHelpers.RandomBetween(12000, 18000)

                        ElseIf sortedScores(0) >= 51 And sortedScores(0) <= 60 Then
                            TotalOreng = ScoreHelpers.RandomBetween(18000, 30000)

                        ElseIf sortedScores(0) >= 61 And sortedScores(0) <= 70 Then
                            TotalOreng = ScoreHelpers.RandomBetween(30000, 60000)

                        ElseIf sortedScores(0) >= 71 And sortedScores(0) <= 80 Then
                            TotalOreng = ScoreHelpers.RandomBetween(60000, 140000)

                        ElseIf sortedScores(0) >= 81 And sortedScores(0) <= 90 Then
                            TotalOreng = ScoreHelpers.RandomBetween(140000, 220000)

                        ElseIf sortedScores(0) >= 91 And sortedScores(0) <= 95 Then
                            ' The bounds of this bracket do not continue from the one before,
                            ' since 81–90 stops at 220000 while 91–95 starts at 270000.
                            TotalOreng = ScoreHelpers.RandomBetween(270000, 400000)

                        ElseIf sortedScores(0) >= 96 Then
                            TotalOreng = ScoreHelpers.RandomBetween(600000, 750000)

                        End If
                    End If

                ElseIf scoreSet = 2 Then
                    ' The AltKb path repeats the Kb path step for step, filling slots 0 to 3 from
                    ' the four AltKb scores.
                    sortedScores(0) = RecordStore.AltKb1Scores(idx)                                             'array =>  [SORT]    ditampar sorting
                    sortedScores(1) = RecordStore.AltKb2Scores(idx)
                    sortedScores(2) = RecordStore.AltKb3Scores(idx)
                    sortedScores(3) = RecordStore.AltKb4Scores(idx)

                    Dim myComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
                    ' This is the same six-slot sort as in the scoreSet = 1 path, so the two zero slots
                    ' are compared with the four AltKb scores here as well.
                    Array.Sort(sortedScores, helicopter2, myComparer)

                    ' These are the same fst = 1 bounds as in the Kb path, so the chosen score set
                    ' changes only which four scores are ranked.
                    If fst = 1 Then
                        If sortedScores(0) >= 0 And sortedScores(0) <= 20 Then
                            TotalOreng = ScoreHelpers.RandomBetween(1000, 5000)

                        ElseIf sortedScores(0) >= 21 And sortedScores(0) <= 30 Then
                            TotalOreng = ScoreHelpers.RandomBetween(5000, 8000)

                        ElseIf sortedScores(0) >= 31 And sortedScores(0) <= 40 Then
                            TotalOreng = ScoreHelpers.RandomBetween(8000, 12000)

                        ElseIf sortedScores(0) >= 41 And sortedScores(0) <= 50 Then
                            TotalOreng = ScoreHelpers.RandomBetween(12000, 18000)

                        ElseIf sortedScores(0) >= 51 And sortedScores(0) <= 60 Then
                            TotalOreng = ScoreHelpers.RandomBetween(18000, 30000)

                        ElseIf sortedScores(0) >= 61 And sortedScores(0) <= 70 Then
                            TotalOreng = ScoreHelpers.RandomBetween(30000, 60000)

                        ElseIf sortedScores(0) >= 71 And sortedScores(0) <= 80 Then
                            TotalOreng = ScoreHelpers.RandomBetween(60000, 150000)

                        ElseIf sortedScores(0) >= 81 And sortedScores(0) <= 90 Then
                            TotalOreng = ScoreHelpers.RandomBetween(150000, 250000)

                        ElseIf sortedScores(0) >= 91 And sortedScores(0) <= 95 Then
                            TotalOreng = ScoreHelpers.RandomBetween(250000, 400000)

                        ElseIf sortedScores(0) >= 96 Then
                            TotalOreng = ScoreHelpers.RandomBetween(400000, 500000)

                        End If

                    ElseIf fst = 2 Then
                        ' These are the same fst = 2 bounds as in the Kb path, including the jump
                        ' from 220000 to 270000 between the 81–90 and 91–95 brackets.
                        If sortedScores(0) >= 0 And sortedScores(0) <= 20 Then
                            TotalOreng = ScoreHelpers.RandomBetween(1000, 5000)

                        ElseIf sortedScores(0) >= 21 And sortedScores(0) <= 30 Then
                            TotalOreng = ScoreHelpers.RandomBetween(5000, 8000)

                        ElseIf sortedScores(0) >= 31 And sortedScores(0) <= 40 Then
                            TotalOreng = ScoreHelpers.RandomBetween(8000, 12000)

                        ElseIf sortedScores(0) >= 41 And sortedScores(0) <= 50 Then
                            TotalOreng = ScoreHelpers.RandomBetween(12000, 18000)

                        ElseIf sortedScores(0) >= 51 And sortedScores(0) <= 60 Then
                            TotalOreng = ScoreHelpers.RandomBetween(18000, 30000)

                        ElseIf sortedScores(0) >= 61 And sortedScores(0) <= 70 Then
                            TotalOreng = ScoreHelpers.RandomBetween(30000, 60000)

                        ElseIf sortedScores(0) >= 71 And sortedScores(0) <= 80 Then
                            TotalOreng = ScoreHelpers.RandomBetween(60000, 140000)

                        ElseIf sortedScores(0) >= 81 And sortedScores(0) <= 90 Then
                            TotalOreng = ScoreHelpers.RandomBetween(140000, 220000)

                        ElseIf sortedScores(0) >= 91 And sortedScores(0) <= 95 Then
                            TotalOreng = ScoreHelpers.RandomBetween(270000, 400000)

                        ElseIf sortedScores(0) >= 96 Then
                            TotalOreng = ScoreHelpers.RandomBetween(600000, 750000)

                        End If
                    End If
                End If

                '//==================================================Ekonomi
            ElseIf categoryKey = StringDecoder.GetString(1203354629) Then
                ' At antar 91 and above the bracket weights are kept unchanged. Lower antar cuts
                ' each weight by the listed percent. For example, weight 85 at antar 75
                ' becomes 85 - 21.25 = 63.75, which is stored as 64 because scoreWeights holds integers.
                If antar >= 0 And antar <= 20 Then
                    ' A 95 percent cut leaves fractions that round half to even into the Integer
                    ' slots. Weight 5 gives 0.25 and becomes 0, weight 10 gives 0.5 and becomes 0,
                    ' weight 25 gives 1.25 and becomes 1, and weight 100 becomes 5.
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 95 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 95 / 100)                    ' Modif High Score
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 95 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 95 / 100)

                ElseIf antar >= 21 And antar <= 30 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 90 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 90 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 90 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 90 / 100)

                ElseIf antar >= 31 And antar <= 40 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 75 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 75 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 75 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 75 / 100)

                ElseIf antar >= 41 And antar <= 50 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 65 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 65 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 65 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 65 / 100)

                ElseIf antar >= 51 And antar <= 60 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 55 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 55 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 55 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 55 / 100)

                ElseIf antar >= 61 And antar <= 70 Then
                    ' A 40 percent cut turns weight 50 into 30 and weight 65 into 39. Lower antar
                    ' means larger cuts, so a low antar leaves the quarters closer to whole.
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 40 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 40 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 40 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 40 / 100)

                ElseIf antar >= 71 And antar <= 80 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 25 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 25 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 25 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 25 / 100)

                ElseIf antar >= 81 And antar <= 90 Then
                    ' This is the smallest cut, 10 percent. Weight 100 becomes 90, weight 85
                    ' becomes 76.5 and is stored as 76, and weight 5 becomes 4.5 and is stored as
                    ' 4, with halves going to the even neighbour.
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 10 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 10 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 10 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 10 / 100)

                ElseIf antar >= 91 Then

                End If

                ' The base is split into four equal quarters, one per score. "/" is floating
                ' division, so economyBase1 / 4 gives exactly 250000 and economyBase2 / 4 gives 375000. Any
                ' fst other than 1 or 2 leaves the quarters at 0 and the total at 0.
                If fst = 1 Then
                    baseQuarters(0) = economyBase1 / 4
                    baseQuarters(1) = economyBase1 / 4
                    baseQuarters(2) = economyBase1 / 4
                    baseQuarters(3) = economyBase1 / 4
                ElseIf fst = 2 Then
                    baseQuarters(0) = economyBase2 / 4
                    baseQuarters(1) = economyBase2 / 4
                    baseQuarters(2) = economyBase2 / 4
                    baseQuarters(3) = economyBase2 / 4
                End If

                ' Each quarter is reduced by its own weight as a percent, so a higher weight
                ' leaves a smaller remainder. Example: fst = 1 and weight 64 give 250000 - 250000
                ' * 64 / 100 = 90000, while weight 0 leaves 250000 and weight 100 leaves 0.
                baseQuarters(0) = baseQuarters(0) - (baseQuarters(0) * scoreWeights(0) / 100)
                baseQuarters(1) = baseQuarters(1) - (baseQuarters(1) * scoreWeights(1) / 100)
                baseQuarters(2) = baseQuarters(2) - (baseQuarters(2) * scoreWeights(2) / 100)
                baseQuarters(3) = baseQuarters(3) - (baseQuarters(3) * scoreWeights(3) / 100)

                ' The total is the sum of the four remainders, so it lies between 0 and the full
                ' base. Example: four weights of 64 give 4 * 90000 = 360000, and four scores of 91
                ' or more with antar 91 or above give 0.
                TotalOreng = baseQuarters(0) + baseQuarters(1) + baseQuarters(2) + baseQuarters(3)

                '//==================================================Pendidkan 
            ElseIf categoryKey = StringDecoder.GetString(1203354645) Then
                ' This branch follows the same antar cuts and quarter steps as the one above and
                ' differs only in its base amounts.
                If antar >= 0 And antar <= 20 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 95 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 95 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 95 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 95 / 100)

                ElseIf antar >= 21 And antar <= 30 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 90 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 90 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 90 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 90 / 100)

                ElseIf antar >= 31 And antar <= 40 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 75 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 75 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 75 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 75 / 100)

                ElseIf antar >= 41 And antar <= 50 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 65 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 65 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 65 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 65 / 100)

                ElseIf antar >= 51 And antar <= 60 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 55 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 55 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 55 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 55 / 100)

                ElseIf antar >= 61 And antar <= 70 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 40 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 40 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 40 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 40 / 100)

                ElseIf antar >= 71 And antar <= 80 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 25 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 25 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 25 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 25 / 100)

                ElseIf antar >= 81 And antar <= 90 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 10 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 10 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 10 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 10 / 100)

                ElseIf antar >= 91 Then

                End If

                ' Quarters here are 62500 for fst = 1 and 125000 for fst = 2; any other fst leaves
                ' them 0 and the total 0.
                If fst = 1 Then
                    baseQuarters(0) = educationBase1 / 4
                    baseQuarters(1) = educationBase1 / 4
                    baseQuarters(2) = educationBase1 / 4
                    baseQuarters(3) = educationBase1 / 4
                ElseIf fst = 2 Then
                    baseQuarters(0) = educationBase2 / 4
                    baseQuarters(1) = educationBase2 / 4
                    baseQuarters(2) = educationBase2 / 4
                    baseQuarters(3) = educationBase2 / 4
                End If

                ' Example: four scores of 50 give weight 25, and antar 55 cuts it by 55 percent to
                ' 11.25, which is stored as 11. With fst = 1 each quarter then becomes 62500 -
                ' 6875 = 55625.
                baseQuarters(0) = baseQuarters(0) - (baseQuarters(0) * scoreWeights(0) / 100)
                baseQuarters(1) = baseQuarters(1) - (baseQuarters(1) * scoreWeights(1) / 100)
                baseQuarters(2) = baseQuarters(2) - (baseQuarters(2) * scoreWeights(2) / 100)
                baseQuarters(3) = baseQuarters(3) - (baseQuarters(3) * scoreWeights(3) / 100)

                ' Continuing the example, the total is 4 * 55625 = 222500 out of the full 250000.
                TotalOreng = baseQuarters(0) + baseQuarters(1) + baseQuarters(2) + baseQuarters(3)


                '//==================================================Teknik
            ElseIf categoryKey = StringDecoder.GetString(1203354668) Then
                ' The same antar cuts apply again; only the engineeringBase amounts used further
                ' down set this branch apart.
                If antar >= 0 And antar <= 20 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 95 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 95 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 95 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 95 / 100)

                ElseIf antar >= 21 And antar <= 30 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 90 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 90 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 90 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 90 / 100)

                ElseIf antar >= 31 And antar <= 40 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 75 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 75 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 75 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 75 / 100)

                ElseIf antar >= 41 And antar <= 50 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 65 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 65 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 65 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 65 / 100)

                ElseIf antar >= 51 And antar <= 60 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 55 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 55 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 55 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 55 / 100)

                ElseIf antar >= 61 And antar <= 70 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 40 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 40 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 40 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 40 / 100)

                ElseIf antar >= 71 And antar <= 80 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 25 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 25 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 25 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 25 / 100)

                ElseIf antar >= 81 And antar <= 90 Then
                    scoreWeights(0) = scoreWeights(0) - (scoreWeights(0) * 10 / 100)
                    scoreWeights(1) = scoreWeights(1) - (scoreWeights(1) * 10 / 100)
                    scoreWeights(2) = scoreWeights(2) - (scoreWeights(2) * 10 / 100)
                    scoreWeights(3) = scoreWeights(3) - (scoreWeights(3) * 10 / 100)

                ElseIf antar >= 91 Then

                End If

                ' Quarters here are 125000 for fst = 1 and 187500 for fst = 2.
                If fst = 1 Then
                    baseQuarters(0) = engineeringBase1 / 4
                    baseQuarters(1) = engineeringBase1 / 4
                    baseQuarters(2) = engineeringBase1 / 4
                    baseQuarters(3) = engineeringBase1 / 4
                ElseIf fst = 2 Then
                    baseQuarters(0) = engineeringBase2 / 4
                    baseQuarters(1) = engineeringBase2 / 4
                    baseQuarters(2) = engineeringBase2 / 4
                    baseQuarters(3) = engineeringBase2 / 4
                End If

                ' Example: fst = 2, four scores of 15 (weight 5) and antar 10 cut each weight to
                ' 0. Each quarter stays 187500 and the total is the full 750000.
                baseQuarters(0) = baseQuarters(0) - (baseQuarters(0) * scoreWeights(0) / 100)
                baseQuarters(1) = baseQuarters(1) - (baseQuarters(1) * scoreWeights(1) / 100)
                baseQuarters(2) = baseQuarters(2) - (baseQuarters(2) * scoreWeights(2) / 100)
                baseQuarters(3) = baseQuarters(3) - (baseQuarters(3) * scoreWeights(3) / 100)

                TotalOreng = baseQuarters(0) + baseQuarters(1) + baseQuarters(2) + baseQuarters(3)

                '//==================================================Teknisi
            ElseIf categoryKey = StringDecoder.GetString(1203354685) Then
                ' This branch ignores the four score weights. scoreWeights(0) is overwritten with a
                ' percent taken from antar alone, and it is 0 for antar up to 30.
                If antar >= 0 And antar <= 30 Then
                    scoreWeights(0) = 0
                ElseIf antar >= 31 And antar <= 40 Then
                    scoreWeights(0) = 2
                ElseIf antar >= 41 And antar <= 60 Then
                    scoreWeights(0) = 4
                ElseIf antar >= 61 And antar <= 70 Then
                    scoreWeights(0) = 10
                ElseIf antar >= 71 And antar <= 80 Then
                    scoreWeights(0) = 17
                ElseIf antar >= 81 And antar <= 90 Then
                    scoreWeights(0) = 30
                ElseIf antar >= 91 Then
                    ' At antar 91 and above the cut is 40 percent, the largest in this table;
                    ' lower brackets cut 30, 17, 10, 4 or 2 percent.
                    scoreWeights(0) = 40
                End If

                ' With no cut the BaseCounts entry is returned as it is, and the floor of 10 below
                ' is not applied, so an entry of 5 returns 5.
                If scoreWeights(0) = 0 Then
                    TotalOreng = RecordStore.BaseCounts(baseCountIndex)

                Else
                    ' The Double result is rounded half to even as it is stored in the Long.
                    ' Example: an entry of 25 with antar 85 (30 percent) gives 25 - 7.5 = 17.5,
                    ' stored as 18.
                    TotalOreng = RecordStore.BaseCounts(baseCountIndex) - (RecordStore.BaseCounts(baseCountIndex) * scoreWeights(0) / 100)
                    TotalOreng = Math.Ceiling(TotalOreng)
                    ' The floor of 10 applies only after a cut. Example: an entry of 12 with antar
                    ' 95 gives 12 - 4.8 = 7.2, stored as 7, and is then raised to 10.
                    If TotalOreng < 10 Then
                        TotalOreng = 10
                    End If
                End If
            End If

            ' The value to return is taken here, before Finally runs. An unknown categoryKey
            ' reaches this line with TotalOreng still 0.
            Return TotalOreng

        Finally
            ' Finally runs after the return value has been captured, so setting TotalOreng and the
            ' other locals back to 0 or Nothing does not change what the caller receives. It also
            ' runs when an exception is leaving the method.
            TotalOreng = 0
            n = 0
            recordIndex = 0
            sortedScores = Nothing
            helicopter2 = Nothing
            baseQuarters = Nothing
            scoreWeights = Nothing
            economyBase1 = 0
            educationBase1 = 0
            engineeringBase1 = 0
            matchedIndex = 0
            averageScore = 0
            unusedValue = 0
            stateconfidence = 0
        End Try
    End Function
End Module
