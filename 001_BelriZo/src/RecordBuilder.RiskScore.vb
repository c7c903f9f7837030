' Computes an integer score for one record by mapping up to three of four integer group values
' into fixed point bands. The qualification name decides which groups count and which point table
' each one uses. CalculateRiskScore is the only routine here, and it calls ScoreHelpers for a
' bonus value and for error logging. Band points are summed, the bonus is added, and the total is
' capped at 100. The routine also switches the calling thread to the en-GB culture and leaves it
' switched, so later code on the same thread sees that culture.
Imports System.Threading

Partial Module RecordBuilder

    ''' <summary>
    ''' Returns the summed band points for the groups chosen by strGrade, plus the bonus, capped at
    ''' 100. Only strGrade and the four group values affect the band points. Each group is scored by
    ''' its own If chain, independently of the others, so the order of the chains within a Case does
    ''' not change the total.
    ''' </summary>
    Private Function CalculateRiskScore(strGrade As String,
                           group1 As Integer,
                           group2 As Integer,
                           group3 As Integer,
                           group4 As Integer,
                           predictedDate As Date,
                           strSpecialisation As String) As Integer
        ' Both the formatting culture and the UI culture of the current thread are replaced here
        ' and are not restored before returning, so callers sharing this thread keep en-GB after
        ' the call. These lines sit outside the Try, so an exception here reaches the caller
        ' instead of the error log.
        Thread.CurrentThread.CurrentCulture = (New Globalization.CultureInfo("en-GB", True))
        Thread.CurrentThread.CurrentUICulture = (New Globalization.CultureInfo("en-GB", True))

        Dim temp As Integer = 0
        ' Obtained once per call from ScoreHelpers.RandomBetween with bounds 5 and 10, before any
        ' scoring. CInt would round rather than truncate if the helper returned a fractional
        ' value. This call is also outside the Try, so a failure in it propagates to the caller.
        Dim generalChance As Integer = CInt(ScoreHelpers.RandomBetween(5, 10))
        ' Running total of band points. It starts at zero, so a grade name that matches no Case
        ' leaves it at zero and the result is the bonus alone.
        Dim chanceVal As Integer = 0

        Try
            ' The GCSE-style names score group1, group2 and group4, and the IBDP/BTEC list swaps
            ' group2 for group3. ICSE, EDEXCEL and ULEAC score only group1 and group4, FSMQ leads
            ' with group3, and RSA/ABC/CITY AND GUILDS lead with group4. In every case the top
            ' bands add up to 95 before the bonus.
            Select Case strGrade
                ' Each label is compared with strGrade as a whole string, so a name with extra
                ' spaces or different wording matches none of the Cases and adds no band points.
                Case "GCSE", "A*GCSE", "A-GCSE", "BACC"
                    ' Every chain uses the same band edges: 0-20, 21-31, 32-40, 41-60, 61-70,
                    ' 71-80, 81-90 and 91-1000. A value below 0 matches no branch and contributes
                    ' nothing, so bad input lowers the score rather than raising an error. For
                    ' example, group1 = 75 falls in the 71-80 band and adds 30.
                    If group1 >= 0 And group1 <= 20 Then
                        chanceVal = chanceVal + 8
                    ElseIf group1 >= 21 And group1 <= 31 Then
                        chanceVal = chanceVal + 12
                    ElseIf group1 >= 31 And group1 <= 40 Then
                        chanceVal = chanceVal + 15
                    ElseIf group1 >= 41 And group1 <= 60 Then
                        chanceVal = chanceVal + 18
                    ElseIf group1 >= 61 And group1 <= 70 Then
                        chanceVal = chanceVal + 22
                    ElseIf group1 >= 71 And group1 <= 80 Then
                        chanceVal = chanceVal + 30
                    ElseIf group1 >= 81 And group1 <= 90 Then
                        chanceVal = chanceVal + 45
                    ElseIf group1 >= 91 And group1 <= 1000 Then
                        chanceVal = chanceVal + 50
                    End If

                    ' This secondary table runs from 4 to 20. For a GCSE record with group1 = 75,
                    ' group2 = 35 and group4 = 92, the points are 30 + 8 + 25, a band total of 63
                    ' before the bonus.
                    If group2 >= 0 And group2 <= 20 Then
                        chanceVal = chanceVal + 4
                    ElseIf group2 >= 21 And group2 <= 31 Then
                        chanceVal = chanceVal + 6
                    ElseIf group2 >= 31 And group2 <= 40 Then
                        chanceVal = chanceVal + 8
                    ElseIf group2 >= 41 And group2 <= 60 Then
                        chanceVal = chanceVal + 12
                    ElseIf group2 >= 61 And group2 <= 70 Then
                        chanceVal = chanceVal + 14
                    ElseIf group2 >= 71 And group2 <= 80 Then
                        chanceVal = chanceVal + 16
                    ElseIf group2 >= 81 And group2 <= 90 Then
                        chanceVal = chanceVal + 18
                    ElseIf group2 >= 91 And group2 <= 1000 Then
                        chanceVal = chanceVal + 20
                    End If

                    ' The 5 to 25 table gives more than the group2 table and less than the group1
                    ' table in every band. So within this Case, group4 ranks between the other two
                    ' groups in weight.
                    If group4 >= 0 And group4 <= 20 Then
                        chanceVal = chanceVal + 5
                    ElseIf group4 >= 21 And group4 <= 31 Then
                        chanceVal = chanceVal + 8
                    ElseIf group4 >= 31 And group4 <= 40 Then
                        chanceVal = chanceVal + 10
                    ElseIf group4 >= 41 And group4 <= 60 Then
                        chanceVal = chanceVal + 14
                    ElseIf group4 >= 61 And group4 <= 70 Then
                        chanceVal = chanceVal + 16
                    ElseIf group4 >= 71 And group4 <= 80 Then
                        chanceVal = chanceVal + 20
                    ElseIf group4 >= 81 And group4 <= 90 Then
                        chanceVal = chanceVal + 23
                    ElseIf group4 >= 91 And group4 <= 1000 Then
                        chanceVal = chanceVal + 25
                    End If

                ' This Case uses the same three tables as the GCSE-style Case, but group3 takes
                ' the 4 to 20 slot in place of group2. As a result, group2 has no effect for these
                ' names.
                Case "IBDP", "IBCP", "DIPLOMA", "CACHE", "BTEC", "BTEC Level 3", "NVQ"
                    If group1 >= 0 And group1 <= 20 Then
                        chanceVal = chanceVal + 8
                    ElseIf group1 >= 21 And group1 <= 31 Then
                        chanceVal = chanceVal + 12
                    ElseIf group1 >= 31 And group1 <= 40 Then
                        chanceVal = chanceVal + 15
                    ElseIf group1 >= 41 And group1 <= 60 Then
                        chanceVal = chanceVal + 18
                    ElseIf group1 >= 61 And group1 <= 70 Then
                        chanceVal = chanceVal + 22
                    ElseIf group1 >= 71 And group1 <= 80 Then
                        chanceVal = chanceVal + 30
                    ElseIf group1 >= 81 And group1 <= 90 Then
                        chanceVal = chanceVal + 45
                    ElseIf group1 >= 91 And group1 <= 1000 Then
                        chanceVal = chanceVal + 50
                    End If

                    ' Here group3 is on the 4 to 20 secondary table. In the FSMQ Case it takes the
                    ' 8 to 50 primary table, and in the RSA Case the 5 to 25 table, so the same
                    ' group weighs differently depending on the grade name.
                    If group3 >= 0 And group3 <= 20 Then
                        chanceVal = chanceVal + 4
                    ElseIf group3 >= 21 And group3 <= 31 Then
                        chanceVal = chanceVal + 6
                    ElseIf group3 >= 31 And group3 <= 40 Then
                        chanceVal = chanceVal + 8
                    ElseIf group3 >= 41 And group3 <= 60 Then
                        chanceVal = chanceVal + 12
                    ElseIf group3 >= 61 And group3 <= 70 Then
                        chanceVal = chanceVal + 14
                    ElseIf group3 >= 71 And group3 <= 80 Then
                        chanceVal = chanceVal + 16
                    ElseIf group3 >= 81 And group3 <= 90 Then
                        chanceVal = chanceVal + 18
                    ElseIf group3 >= 91 And group3 <= 1000 Then
                        chanceVal = chanceVal + 20
                    End If

                    If group4 >= 0 And group4 <= 20 Then
                        chanceVal = chanceVal + 5
                    ElseIf group4 >= 21 And group4 <= 31 Then
                        chanceVal = chanceVal + 8
                    ElseIf group4 >= 31 And group4 <= 40 Then
                        chanceVal = chanceVal + 10
                    ElseIf group4 >= 41 And group4 <= 60 Then
                        chanceVal = chanceVal + 14
                    ElseIf group4 >= 61 And group4 <= 70 Then
                        chanceVal = chanceVal + 16
                    ElseIf group4 >= 71 And group4 <= 80 Then
                        chanceVal = chanceVal + 20
                    ElseIf group4 >= 81 And group4 <= 90 Then
                        chanceVal = chanceVal + 23
                    ElseIf group4 >= 91 And group4 <= 1000 Then
                        chanceVal = chanceVal + 25
                    End If

                ' Only two groups are scored here, and group2 and group3 are ignored. group4 uses
                ' a heavier 10 to 45 table, so the top band total is still 50 + 45 = 95.
                Case "ICSE"
                    If group1 >= 0 And group1 <= 20 Then
                        chanceVal = chanceVal + 8
                    ElseIf group1 >= 21 And group1 <= 31 Then
                        chanceVal = chanceVal + 12
                    ElseIf group1 >= 31 And group1 <= 40 Then
                        chanceVal = chanceVal + 15
                    ElseIf group1 >= 41 And group1 <= 60 Then
                        chanceVal = chanceVal + 18
                    ElseIf group1 >= 61 And group1 <= 70 Then
                        chanceVal = chanceVal + 22
                    ElseIf group1 >= 71 And group1 <= 80 Then
                        chanceVal = chanceVal + 30
                    ElseIf group1 >= 81 And group1 <= 90 Then
                        chanceVal = chanceVal + 45
                    ElseIf group1 >= 91 And group1 <= 1000 Then
                        chanceVal = chanceVal + 50
                    End If

                    ' Worked case: group1 = 95 gives 50 and group4 = 95 gives 45, a band total of
                    ' 95. With a bonus of 8 the sum is 103, and the cap below turns it into 100.
                    If group4 >= 0 And group4 <= 20 Then
                        chanceVal = chanceVal + 10
                    ElseIf group4 >= 21 And group4 <= 31 Then
                        chanceVal = chanceVal + 15
                    ElseIf group4 >= 31 And group4 <= 40 Then
                        chanceVal = chanceVal + 20
                    ElseIf group4 >= 41 And group4 <= 60 Then
                        chanceVal = chanceVal + 30
                    ElseIf group4 >= 61 And group4 <= 70 Then
                        chanceVal = chanceVal + 34
                    ElseIf group4 >= 71 And group4 <= 80 Then
                        chanceVal = chanceVal + 37
                    ElseIf group4 >= 81 And group4 <= 90 Then
                        chanceVal = chanceVal + 40
                    ElseIf group4 >= 91 And group4 <= 1000 Then
                        chanceVal = chanceVal + 45
                    End If

                ' In this Case group3, not group1, is scored on the 8 to 50 table, and group1 is
                ' ignored entirely.
                Case "FSMQ"
                    If group3 >= 0 And group3 <= 20 Then
                        chanceVal = chanceVal + 8
                    ElseIf group3 >= 21 And group3 <= 31 Then
                        chanceVal = chanceVal + 12
                    ElseIf group3 >= 31 And group3 <= 40 Then
                        chanceVal = chanceVal + 15
                    ElseIf group3 >= 41 And group3 <= 60 Then
                        chanceVal = chanceVal + 18
                    ElseIf group3 >= 61 And group3 <= 70 Then
                        chanceVal = chanceVal + 22
                    ElseIf group3 >= 71 And group3 <= 80 Then
                        chanceVal = chanceVal + 30
                    ElseIf group3 >= 81 And group3 <= 90 Then
                        chanceVal = chanceVal + 45
                    ElseIf group3 >= 91 And group3 <= 1000 Then
                        chanceVal = chanceVal + 50
                    End If

                    ' group2 keeps its usual 4 to 20 table here, as in the GCSE-style Case.
                    If group2 >= 0 And group2 <= 20 Then
                        chanceVal = chanceVal + 4
                    ElseIf group2 >= 21 And group2 <= 31 Then
                        chanceVal = chanceVal + 6
                    ElseIf group2 >= 31 And group2 <= 40 Then
                        chanceVal = chanceVal + 8
                    ElseIf group2 >= 41 And group2 <= 60 Then
                        chanceVal = chanceVal + 12
                    ElseIf group2 >= 61 And group2 <= 70 Then
                        chanceVal = chanceVal + 14
                    ElseIf group2 >= 71 And group2 <= 80 Then
                        chanceVal = chanceVal + 16
                    ElseIf group2 >= 81 And group2 <= 90 Then
                        chanceVal = chanceVal + 18
                    ElseIf group2 >= 91 And group2 <= 1000 Then
                        chanceVal = chanceVal + 20
                    End If

                    If group4 >= 0 And group4 <= 20 Then
                        chanceVal = chanceVal + 5
                    ElseIf group4 >= 21 And group4 <= 31 Then
                        chanceVal = chanceVal + 8
                    ElseIf group4 >= 31 And group4 <= 40 Then
                        chanceVal = chanceVal + 10
                    ElseIf group4 >= 41 And group4 <= 60 Then
                        chanceVal = chanceVal + 14
                    ElseIf group4 >= 61 And group4 <= 70 Then
                        chanceVal = chanceVal + 16
                    ElseIf group4 >= 71 And group4 <= 80 Then
                        chanceVal = chanceVal + 20
                    ElseIf group4 >= 81 And group4 <= 90 Then
                        chanceVal = chanceVal + 23
                    ElseIf group4 >= 91 And group4 <= 1000 Then
                        chanceVal = chanceVal + 25
                    End If

                ' group4 becomes the primary group on the 8 to 50 table, and group2 stays on 4 to
                ' 20. group3 takes the 5 to 25 table that group4 uses in several other Cases, and
                ' group1 is ignored.
                Case "RSA", "ABC", "CITY AND GUILDS"
                    If group4 >= 0 And group4 <= 20 Then
                        chanceVal = chanceVal + 8
                    ElseIf group4 >= 21 And group4 <= 31 Then
                        chanceVal = chanceVal + 12
                    ElseIf group4 >= 31 And group4 <= 40 Then
                        chanceVal = chanceVal + 15
                    ElseIf group4 >= 41 And group4 <= 60 Then
                        chanceVal = chanceVal + 18
                    ElseIf group4 >= 61 And group4 <= 70 Then
                        chanceVal = chanceVal + 22
                    ElseIf group4 >= 71 And group4 <= 80 Then
                        chanceVal = chanceVal + 30
                    ElseIf group4 >= 81 And group4 <= 90 Then
                        chanceVal = chanceVal + 45
                    ElseIf group4 >= 91 And group4 <= 1000 Then
                        chanceVal = chanceVal + 50
                    End If

                    If group2 >= 0 And group2 <= 20 Then
                        chanceVal = chanceVal + 4
                    ElseIf group2 >= 21 And group2 <= 31 Then
                        chanceVal = chanceVal + 6
                    ElseIf group2 >= 31 And group2 <= 40 Then
                        chanceVal = chanceVal + 8
                    ElseIf group2 >= 41 And group2 <= 60 Then
                        chanceVal = chanceVal + 12
                    ElseIf group2 >= 61 And group2 <= 70 Then
                        chanceVal = chanceVal + 14
                    ElseIf group2 >= 71 And group2 <= 80 Then
                        chanceVal = chanceVal + 16
                    ElseIf group2 >= 81 And group2 <= 90 Then
                        chanceVal = chanceVal + 18
                    ElseIf group2 >= 91 And group2 <= 1000 Then
                        chanceVal = chanceVal + 20
                    End If

                    If group3 >= 0 And group3 <= 20 Then
                        chanceVal = chanceVal + 5
                    ElseIf group3 >= 21 And group3 <= 31 Then
                        chanceVal = chanceVal + 8
                    ElseIf group3 >= 31 And group3 <= 40 Then
                        chanceVal = chanceVal + 10
                    ElseIf group3 >= 41 And group3 <= 60 Then
                        chanceVal = chanceVal + 14
                    ElseIf group3 >= 61 And group3 <= 70 Then
                        chanceVal = chanceVal + 16
                    ElseIf group3 >= 71 And group3 <= 80 Then
                        chanceVal = chanceVal + 20
                    ElseIf group3 >= 81 And group3 <= 90 Then
                        chanceVal = chanceVal + 23
                    ElseIf group3 >= 91 And group3 <= 1000 Then
                        chanceVal = chanceVal + 25
                    End If

                ' As with ICSE, only group1 and group4 count. group4 here has its own table, which
                ' matches the 8 to 50 table up to the 71-80 band and then gives 40 and 45 instead
                ' of 45 and 50.
                Case "ULEAC"
                    If group1 >= 0 And group1 <= 20 Then
                        chanceVal = chanceVal + 8
                    ElseIf group1 >= 21 And group1 <= 31 Then
                        chanceVal = chanceVal + 12
                    ElseIf group1 >= 31 And group1 <= 40 Then
                        chanceVal = chanceVal + 15
                    ElseIf group1 >= 41 And group1 <= 60 Then
                        chanceVal = chanceVal + 18
                    ElseIf group1 >= 61 And group1 <= 70 Then
                        chanceVal = chanceVal + 22
                    ElseIf group1 >= 71 And group1 <= 80 Then
                        chanceVal = chanceVal + 30
                    ElseIf group1 >= 81 And group1 <= 90 Then
                        chanceVal = chanceVal + 45
                    ElseIf group1 >= 91 And group1 <= 1000 Then
                        chanceVal = chanceVal + 50
                    End If

                    If group4 >= 0 And group4 <= 20 Then
                        chanceVal = chanceVal + 8
                    ElseIf group4 >= 21 And group4 <= 31 Then
                        chanceVal = chanceVal + 12
                    ElseIf group4 >= 31 And group4 <= 40 Then
                        chanceVal = chanceVal + 15
                    ElseIf group4 >= 41 And group4 <= 60 Then
                        chanceVal = chanceVal + 18
                    ElseIf group4 >= 61 And group4 <= 70 Then
                        chanceVal = chanceVal + 22
                    ElseIf group4 >= 71 And group4 <= 80 Then
                        chanceVal = chanceVal + 30
                    ElseIf group4 >= 81 And group4 <= 90 Then
                        chanceVal = chanceVal + 40
                    ElseIf group4 >= 91 And group4 <= 1000 Then
                        chanceVal = chanceVal + 45
                    End If

                ' The group1 and group4 tables here are exactly the ICSE ones, so EDEXCEL and ICSE
                ' records with equal group values get the same band total.
                Case "EDEXCEL"
                    If group1 >= 0 And group1 <= 20 Then
                        chanceVal = chanceVal + 8
                    ElseIf group1 >= 21 And group1 <= 31 Then
                        chanceVal = chanceVal + 12
                    ElseIf group1 >= 31 And group1 <= 40 Then
                        chanceVal = chanceVal + 15
                    ElseIf group1 >= 41 And group1 <= 60 Then
                        chanceVal = chanceVal + 18
                    ElseIf group1 >= 61 And group1 <= 70 Then
                        chanceVal = chanceVal + 22
                    ElseIf group1 >= 71 And group1 <= 80 Then
                        chanceVal = chanceVal + 30
                    ElseIf group1 >= 81 And group1 <= 90 Then
                        chanceVal = chanceVal + 45
                    ElseIf group1 >= 91 And group1 <= 1000 Then
                        chanceVal = chanceVal + 50
                    End If

                    If group4 >= 0 And group4 <= 20 Then
                        chanceVal = chanceVal + 10
                    ElseIf group4 >= 21 And group4 <= 31 Then
                        chanceVal = chanceVal + 15
                    ElseIf group4 >= 31 And group4 <= 40 Then
                        chanceVal = chanceVal + 20
                    ElseIf group4 >= 41 And group4 <= 60 Then
                        chanceVal = chanceVal + 30
                    ElseIf group4 >= 61 And group4 <= 70 Then
                        chanceVal = chanceVal + 34
                    ElseIf group4 >= 71 And group4 <= 80 Then
                        chanceVal = chanceVal + 37
                    ElseIf group4 >= 81 And group4 <= 90 Then
                        chanceVal = chanceVal + 40
                    ElseIf group4 >= 91 And group4 <= 1000 Then
                        chanceVal = chanceVal + 45
                    End If
            End Select


            ' This addition runs for every grade, matched or not. The bonus is added after all
            ' band points, so the cap below applies to the combined value.
            chanceVal = chanceVal + generalChance
            ' Only an upper bound is enforced. With the 95 maximum band total and a bonus of 10,
            ' the uncapped sum would be 105, and the result becomes 100.
            If chanceVal > 100 Then
                chanceVal = 100
            End If

            ' A normal return leaves the thread culture at en-GB, as set at the top of the method.
            Return chanceVal
        Catch ex As Exception
            ' A failure inside the Try is logged with the message and the full exception text, and
            ' the method still returns a number instead of rethrowing. That number is whatever had
            ' been accumulated so far, which lacks the bonus if the failure came before the
            ' addition above.
            ScoreHelpers.WriteErrorLog("Error in updating waiting: " & ex.Message & " " & ex.ToString)
            Return chanceVal
        Finally

        End Try
    End Function
End Module
