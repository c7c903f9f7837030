Partial Module DataSeeder


    Public Sub ProcessScores()


        ' Setting the thread culture changes how the Decimal ratings turn into text when they are
        ' joined below, including the decimal separator. It stays in force on this thread after
        ' the method returns.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim intF As Integer

        Dim tmpMSV, tmpMSV2, tmpMSV3, tmpMSV4 As Decimal
        Dim tmpRGE As Integer
        tmpMSV = 0
        tmpMSV2 = 0
        tmpMSV3 = 0
        tmpMSV4 = 0
        tmpRGE = 0

        Try

            ' The loop covers indexes 0 through 2000 inclusive, which is 2001 slots.
            For intF = 0 To 2000

                ' Empty slots are skipped. Only records whose sub_V0 starts with the decoded
                ' four-character prefix are rated.
                If RecordStore.sub_V(intF) <> String.Empty Then
                    If RecordStore.sub_V0(intF).Substring(0, 4) = StringDecoder.GetString(1203353356) Then
                        ' The totals must be reset for each record because the point tables add to
                        ' tmpRGE. Without this, one record's points would carry into the next.
                        tmpMSV = 0
                        tmpMSV2 = 0
                        tmpMSV3 = 0
                        tmpMSV4 = 0
                        tmpRGE = 0
                        ' V3 carries the most weight, up to 20 points. V4 and V2 each give at most
                        ' 10. A value outside 0 to 100 adds nothing.
                        If RecordStore.V3(intF) >= 0 And RecordStore.V3(intF) <= 10 Then
                            tmpRGE = tmpRGE + 0
                        ElseIf RecordStore.V3(intF) >= 11 And RecordStore.V3(intF) <= 20 Then
                            tmpRGE = tmpRGE + 1
                        ElseIf RecordStore.V3(intF) >= 21 And RecordStore.V3(intF) <= 30 Then
                            tmpRGE = tmpRGE + 3
                        ElseIf RecordStore.V3(intF) >= 31 And RecordStore.V3(intF) <= 50 Then
                            tmpRGE = tmpRGE + 5
                        ElseIf RecordStore.V3(intF) >= 51 And RecordStore.V3(intF) <= 60 Then
                            tmpRGE = tmpRGE + 8
                        ElseIf RecordStore.V3(intF) >= 61 And RecordStore.V3(intF) <= 80 Then
                            tmpRGE = tmpRGE + 12
                        ElseIf RecordStore.V3(intF) >= 81 And RecordStore.V3(intF) <= 90 Then
                            tmpRGE = tmpRGE + 15
                        ElseIf RecordStore.V3(intF) >= 91 And RecordStore.V3(intF) <= 95 Then
                            tmpRGE = tmpRGE + 18
                        ElseIf RecordStore.V3(intF) >= 96 And RecordStore.V3(intF) <= 100 Then
                            tmpRGE = tmpRGE + 20

                        End If

                        If RecordStore.V4(intF) >= 0 And RecordStore.V4(intF) <= 10 Then
                            tmpRGE = tmpRGE + 0
                        ElseIf RecordStore.V4(intF) >= 11 And RecordStore.V4(intF) <= 20 Then
                            tmpRGE = tmpRGE + 1
                        ElseIf RecordStore.V4(intF) >= 21 And RecordStore.V4(intF) <= 30 Then
                            tmpRGE = tmpRGE + 2
                        ElseIf RecordStore.V4(intF) >= 31 And RecordStore.V4(intF) <= 50 Then
                            tmpRGE = tmpRGE + 3
                        ElseIf RecordStore.V4(intF) >= 51 And RecordStore.V4(intF) <= 60 Then
                            tmpRGE = tmpRGE + 5
                        ElseIf RecordStore.V4(intF) >= 61 And RecordStore.V4(intF) <= 80 Then
                            tmpRGE = tmpRGE + 6
                        ElseIf RecordStore.V4(intF) >= 81 And RecordStore.V4(intF) <= 94 Then
                            tmpRGE = tmpRGE + 8
                        ElseIf RecordStore.V4(intF) >= 95 And RecordStore.V4(intF) <= 100 Then
                            tmpRGE = tmpRGE + 10
                        End If


                        If RecordStore.V2(intF) >= 0 And RecordStore.V2(intF) <= 10 Then
                            tmpRGE = tmpRGE + 0
                        ElseIf RecordStore.V2(intF) >= 11 And RecordStore.V2(intF) <= 20 Then
                            tmpRGE = tmpRGE + 1
                        ElseIf RecordStore.V2(intF) >= 21 And RecordStore.V2(intF) <= 30 Then
                            tmpRGE = tmpRGE + 2
                        ElseIf RecordStore.V2(intF) >= 31 And RecordStore.V2(intF) <= 50 Then
                            tmpRGE = tmpRGE + 3
                        ElseIf RecordStore.V2(intF) >= 51 And RecordStore.V2(intF) <= 60 Then
                            tmpRGE = tmpRGE + 5
                        ElseIf RecordStore.V2(intF) >= 61 And RecordStore.V2(intF) <= 80 Then
                            tmpRGE = tmpRGE + 6
                        ElseIf RecordStore.V2(intF) >= 81 And RecordStore.V2(intF) <= 94 Then
                            tmpRGE = tmpRGE + 8
                        ElseIf RecordStore.V2(intF) >= 95 And RecordStore.V2(intF) <= 100 Then
                            tmpRGE = tmpRGE + 10
                        End If


                        ' A record whose sub_VS is neither 1 nor 2 passes through unchanged.
                        If RecordStore.sub_VS(intF) = 1 Then

                            ' The highest points total is 20 + 10 + 10 = 40, so these bands cover
                            ' every total the three tables can give. For example, V3 = 85 (15), V4
                            ' = 70 (6) and V2 = 55 (5) give 26, which maps to 2.5. No total maps
                            ' to 3.
                            If tmpRGE >= 0 And tmpRGE <= 3 Then 'Scale 1
                                tmpMSV = 0.5
                            ElseIf tmpRGE >= 4 And tmpRGE <= 7 Then
                                tmpMSV = 0.5
                            ElseIf tmpRGE >= 8 And tmpRGE <= 11 Then
                                tmpMSV = 1
                            ElseIf tmpRGE >= 12 And tmpRGE <= 18 Then
                                tmpMSV = 1.5
                            ElseIf tmpRGE >= 19 And tmpRGE <= 24 Then
                                tmpMSV = 2
                            ElseIf tmpRGE >= 25 And tmpRGE <= 31 Then
                                tmpMSV = 2.5
                            ElseIf tmpRGE >= 32 And tmpRGE <= 34 Then
                                tmpMSV = 3.5
                            ElseIf tmpRGE >= 35 And tmpRGE <= 40 Then
                                tmpMSV = 4

                            End If


                            ' All four ratings start from the same base and differ only by the
                            ' benchmark each one is compared against below.
                            tmpMSV2 = tmpMSV 'Scale 2
                            tmpMSV3 = tmpMSV 'Scale 3
                            tmpMSV4 = tmpMSV 'Scale 4

                            If tmpMSV < 5 Then

                                ' The bonus compares only V3 and V4 against the group benchmark
                                ' chosen by sub_I0, and each gives +0.5 when it is at most 5 below
                                ' the benchmark. With benchmark 70, V3 = 85 qualifies (85 >= 65)
                                ' and V4 = 62 does not, so the rating gains 0.5.
                                If RecordStore.V3(intF) >= (RecordStore.svB(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV = tmpMSV + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.svB(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV = tmpMSV + 0.5
                                End If

                                ' The cap keeps every rating at 5 or below.
                                If tmpMSV > 5 Then
                                    tmpMSV = 5
                                End If

                            End If


                            If tmpMSV2 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.svC(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV2 = tmpMSV2 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.svC(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV2 = tmpMSV2 + 0.5
                                End If

                                If tmpMSV2 > 5 Then
                                    tmpMSV2 = 5
                                End If

                            End If

                            If tmpMSV3 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.svD(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV3 = tmpMSV3 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.svD(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV3 = tmpMSV3 + 0.5
                                End If

                                If tmpMSV3 > 5 Then
                                    tmpMSV3 = 5
                                End If

                            End If

                            If tmpMSV4 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.svE(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV4 = tmpMSV4 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.svE(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV4 = tmpMSV4 + 0.5
                                End If

                                If tmpMSV4 > 5 Then
                                    tmpMSV4 = 5
                                End If

                            End If

                            ' The four ratings are joined into one string that overwrites sub_V0,
                            ' the same field whose first four characters chose this record. Record
                            ' rating 2.5, 3, 2.5, 3 would appear in that order, between the
                            ' decoded separators.
                            RecordStore.sub_V0(intF) = StringDecoder.GetString(1203353367) & tmpMSV & StringDecoder.GetString(1203353387) & tmpMSV2 & StringDecoder.GetString(1203353794) & tmpMSV3 & StringDecoder.GetString(1203353808) & tmpMSV4

                        ElseIf RecordStore.sub_VS(intF) = 2 Then

                            If tmpRGE >= 0 And tmpRGE <= 3 Then 'Scale 1
                                tmpMSV = 0.5
                            ElseIf tmpRGE >= 4 And tmpRGE <= 7 Then
                                tmpMSV = 0.5
                            ElseIf tmpRGE >= 8 And tmpRGE <= 11 Then
                                tmpMSV = 1
                            ElseIf tmpRGE >= 12 And tmpRGE <= 18 Then
                                tmpMSV = 1.5
                            ElseIf tmpRGE >= 19 And tmpRGE <= 24 Then
                                tmpMSV = 2
                            ElseIf tmpRGE >= 25 And tmpRGE <= 31 Then
                                tmpMSV = 2.5
                            ElseIf tmpRGE >= 32 And tmpRGE <= 34 Then
                                tmpMSV = 3.5
                            ElseIf tmpRGE >= 35 And tmpRGE <= 40 Then
                                tmpMSV = 4

                            End If

                            tmpMSV2 = tmpMSV 'Scale 2
                            tmpMSV3 = tmpMSV 'Scale 3
                            tmpMSV4 = tmpMSV 'Scale 4

                            If tmpMSV < 5 Then

                                ' Type 2 records use the same points and bands as type 1, but they
                                ' take their four benchmarks from VXy, VXx, VXw and VXv instead of
                                ' svB to svE.
                                If RecordStore.V3(intF) >= (RecordStore.VXy(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV = tmpMSV + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.VXy(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV = tmpMSV + 0.5
                                End If

                                If tmpMSV > 5 Then
                                    tmpMSV = 5
                                End If

                            End If


                            If tmpMSV2 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.VXx(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV2 = tmpMSV2 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.VXx(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV2 = tmpMSV2 + 0.5
                                End If

                                If tmpMSV2 > 5 Then
                                    tmpMSV2 = 5
                                End If

                            End If

                            If tmpMSV3 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.VXw(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV3 = tmpMSV3 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.VXw(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV3 = tmpMSV3 + 0.5
                                End If

                                If tmpMSV3 > 5 Then
                                    tmpMSV3 = 5
                                End If

                            End If

                            If tmpMSV4 < 5 Then

                                If RecordStore.V3(intF) >= (RecordStore.VXv(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV4 = tmpMSV4 + 0.5
                                End If

                                If RecordStore.V4(intF) >= (RecordStore.VXv(RecordStore.sub_I0(intF)) - 5) Then
                                    tmpMSV4 = tmpMSV4 + 0.5
                                End If

                                If tmpMSV4 > 5 Then
                                    tmpMSV4 = 5
                                End If

                            End If

                            RecordStore.sub_V0(intF) = StringDecoder.GetString(1203353367) & tmpMSV & StringDecoder.GetString(1203353387) & tmpMSV2 & StringDecoder.GetString(1203353794) & tmpMSV3 & StringDecoder.GetString(1203353808) & tmpMSV4

                        End If

                    End If
                End If

            Next

            ' Finally still runs after this exit.
            Exit Sub

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353734) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            intF = 0

            tmpMSV = 0
            tmpMSV2 = 0
            tmpMSV3 = 0
            tmpMSV4 = 0
            tmpRGE = 0
        End Try

    End Sub

End Module
