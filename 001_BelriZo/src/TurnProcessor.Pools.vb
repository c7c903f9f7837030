Imports MySql.Data.MySqlClient
Imports System.Math
Partial Module TurnProcessor
    ''' <summary>
    ''' Takes v less an m-percent fee from holding kind t of participant i and returns the amount
    ''' removed: the net amount, or the whole holding if that is smaller. When m is 0 the fee step
    ''' is skipped entirely.
    ''' </summary>
    Public Function WithdrawFromPool(ByVal i As Integer, ByVal v As Int64, ByVal t As String, ByVal m As Integer) As Int64
        ' Culture is set on the calling thread and stays in force for later work on that thread
        ' after this function returns.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim tbId As Integer = 0
        Dim tbId2 As Integer = 0
        Dim kolAvto As Int64 = 0
        Dim kolAvto2 As Int64 = 0
        Dim tbType As String = String.Empty
        Dim tbSum As Int64 = 0
        Dim tbSellerId As Int64 = 0
        Dim tbSellerId2 As Int64 = 0
        Dim tbKolRealProd As Int64 = 0
        ' If m is above 100 the net is negative. Subtracting it then raises the holding, and the
        ' caller gets a negative amount back.
        Try
            If m = 0 Then
                tbKolRealProd = v
            Else
                ' m is a percentage fee rounded with banker's rounding. For v=250, m=2 the fee is
                ' 500/100=5, leaving 245. For v=50, m=5 it is 2.5, which rounds to 2, leaving 48.
                tbSum = v * m
                tbSellerId2 = Round(tbSum / 100)
                tbKolRealProd = v - tbSellerId2
            End If
            Select Case t
                Case StringDecoder.GetString(1203340776)
                    ' A zero or negative holding returns 0 without calling settlement or bonus.
                    If RecordStore.aex(i) > 0 Then
                        ' A holding exactly equal to the net amount takes the emptying branch
                        ' below, so it triggers the bonus payout.
                        If RecordStore.aex(i) > tbKolRealProd Then
                            kolAvto2 = 0
                            kolAvto2 = RecordStore.aex(i) - tbKolRealProd
                            ' The holding is written before DistributeSettlement. If that call
                            ' throws, the reduction stays, and the Catch returns 0 because kolAvto
                            ' is not yet set.
                            RecordStore.aex(i) = kolAvto2
                            DistributeSettlement(1, i, tbKolRealProd, StringDecoder.GetString(1203340776))
                            kolAvto = tbKolRealProd
                            Return kolAvto
                        Else
                            If RecordStore.aex(i) <= tbKolRealProd Then
                                tbSellerId = RecordStore.aex(i)
                                RecordStore.aex(i) = 0
                                ' The holding was just set to 0, so settlement receives the old
                                ' holding, which is also what the caller is told.
                                DistributeSettlement(1, i, tbSellerId, StringDecoder.GetString(1203340776))
                                kolAvto = tbSellerId
                                ' The holding is already zero when the bonus runs, and the bonus
                                ' gets the amount actually taken.
                                ApplyBonusPayout(i, RecordStore.Chart1Weeks(i), tbSellerId, StringDecoder.GetString(1203340776))
                                Return kolAvto
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340676)
                    If RecordStore.aey(i) > 0 Then
                        If RecordStore.aey(i) > tbKolRealProd Then
                            kolAvto2 = 0
                            kolAvto2 = RecordStore.aey(i) - tbKolRealProd
                            RecordStore.aey(i) = kolAvto2
                            DistributeSettlement(1, i, tbKolRealProd, StringDecoder.GetString(1203340676))
                            kolAvto = tbKolRealProd
                            Return kolAvto
                        Else
                            If RecordStore.aey(i) <= tbKolRealProd Then
                                tbSellerId = RecordStore.aey(i)
                                RecordStore.aey(i) = 0
                                DistributeSettlement(1, i, tbSellerId, StringDecoder.GetString(1203340676))
                                kolAvto = tbSellerId
                                ApplyBonusPayout(i, RecordStore.Chart2Weeks(i), tbKolRealProd, StringDecoder.GetString(1203340676))
                                Return kolAvto
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340685)
                    If RecordStore.aez(i) > 0 Then
                        If RecordStore.aez(i) > tbKolRealProd Then
                            kolAvto2 = 0
                            kolAvto2 = RecordStore.aez(i) - tbKolRealProd
                            RecordStore.aez(i) = kolAvto2
                            DistributeSettlement(1, i, tbKolRealProd, StringDecoder.GetString(1203340685))
                            kolAvto = tbKolRealProd
                            Return kolAvto
                        Else
                            If RecordStore.aez(i) <= tbKolRealProd Then
                                tbSellerId = RecordStore.aez(i)
                                RecordStore.aez(i) = 0
                                DistributeSettlement(1, i, tbSellerId, StringDecoder.GetString(1203340685))
                                kolAvto = tbSellerId
                                ApplyBonusPayout(i, RecordStore.Chart3Weeks(i), tbKolRealProd, StringDecoder.GetString(1203340685))
                                Return kolAvto
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340690)
                    If RecordStore.afa(i) > 0 Then
                        If RecordStore.afa(i) > tbKolRealProd Then
                            kolAvto2 = 0
                            kolAvto2 = RecordStore.afa(i) - tbKolRealProd
                            RecordStore.afa(i) = kolAvto2
                            DistributeSettlement(1, i, tbKolRealProd, StringDecoder.GetString(1203340690))
                            kolAvto = tbKolRealProd
                            Return kolAvto
                        Else
                            If RecordStore.afa(i) <= tbKolRealProd Then
                                tbSellerId = RecordStore.afa(i)
                                RecordStore.afa(i) = 0
                                DistributeSettlement(1, i, tbSellerId, StringDecoder.GetString(1203340690))
                                kolAvto = tbSellerId
                                ApplyBonusPayout(i, RecordStore.Chart4Weeks(i), tbKolRealProd, StringDecoder.GetString(1203340690))
                                Return kolAvto
                            End If
                        End If
                    Else
                        Return 0
                    End If
            End Select
            ' Reached with kolAvto still 0 when t matches none of the four keys, so an unknown
            ' kind moves nothing.
            Return kolAvto
        Catch er As Exception
            ' An Int64 overflow in v * m throws and ends up here. That gives a logged error and a
            ' return of 0, with no holding changed.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203339042) & er.Message & StringDecoder.GetString(1203339491) & er.ToString)
            Return kolAvto
        Finally
            tbId = Nothing
            tbId2 = Nothing
            ' A Return value is fixed before Finally runs, so clearing these locals here does not
            ' change what the caller receives.
            kolAvto = Nothing
            kolAvto2 = Nothing
            tbType = Nothing
            tbSellerId = Nothing
            tbSellerId2 = Nothing
            tbSum = Nothing
            tbKolRealProd = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same flow as WithdrawFromPool, but it uses the second set of holdings and
    ''' ApplySecondaryBonusPayout. The fee is always computed, and m = 0 gives a zero fee.
    ''' </summary>
    Public Function ReturnToPool(ByVal i As Integer, ByVal v As Int64, ByVal t As String, ByVal m As Integer) As Int64
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim tbId As Integer = 0
        Dim tbId2 As Integer = 0
        Dim kolAvto As Int64 = 0
        Dim kolAvto2 As Int64
        Dim kolAvto3 As Int64 = 0
        Dim tbSum As Int64
        Dim tbSellerId As Int64
        Dim tbKolRealProdazh As Int64
        Dim tbKolRealProdazh2 As Int64
        kolAvto2 = 0
        tbKolRealProdazh = 0
        tbSum = 0
        tbSellerId = 0
        tbKolRealProdazh2 = 0
        Try
            tbSum = v * m
            tbSellerId = Round(tbSum / 100)
            tbKolRealProdazh2 = v - tbSellerId
            Select Case t
                Case StringDecoder.GetString(1203340776)
                    If RecordStore.aji(i) > 0 Then
                        If RecordStore.aji(i) > tbKolRealProdazh2 Then
                            kolAvto2 = 0
                            kolAvto2 = RecordStore.aji(i) - tbKolRealProdazh2
                            RecordStore.aji(i) = kolAvto2
                            ' Withdrawals pass 1 and returns pass 2 as the first settlement
                            ' argument, so the two functions' calls must not be swapped.
                            DistributeSettlement(2, i, tbKolRealProdazh2, StringDecoder.GetString(1203340776))
                            kolAvto = tbKolRealProdazh2
                            Return kolAvto
                        Else
                            If RecordStore.aji(i) <= tbKolRealProdazh2 Then
                                tbKolRealProdazh = RecordStore.aji(i)
                                RecordStore.aji(i) = 0
                                kolAvto3 = tbKolRealProdazh
                                DistributeSettlement(2, i, kolAvto3, StringDecoder.GetString(1203340776))
                                kolAvto = tbKolRealProdazh
                                ' All four kinds in this function pass Chart5Weeks(i) to the bonus,
                                ' whereas WithdrawFromPool uses a separate field per kind.
                                ApplySecondaryBonusPayout(i, RecordStore.Chart5Weeks(i), tbKolRealProdazh2, StringDecoder.GetString(1203340776))
                                Return kolAvto
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340676)
                    If RecordStore.ajj(i) > 0 Then
                        If RecordStore.ajj(i) > tbKolRealProdazh2 Then
                            kolAvto2 = 0
                            kolAvto2 = RecordStore.ajj(i) - tbKolRealProdazh2
                            RecordStore.ajj(i) = kolAvto2
                            DistributeSettlement(2, i, tbKolRealProdazh2, StringDecoder.GetString(1203340676))
                            ' This branch has no Return and reaches the final Return kolAvto,
                            ' which yields the same net amount.
                            kolAvto = tbKolRealProdazh2
                        Else
                            If RecordStore.ajj(i) <= tbKolRealProdazh2 Then
                                tbKolRealProdazh = RecordStore.ajj(i)
                                RecordStore.ajj(i) = 0
                                kolAvto3 = tbKolRealProdazh
                                DistributeSettlement(2, i, kolAvto3, StringDecoder.GetString(1203340676))
                                kolAvto = tbKolRealProdazh
                                ApplySecondaryBonusPayout(i, RecordStore.Chart5Weeks(i), tbKolRealProdazh2, StringDecoder.GetString(1203340676))
                                Return kolAvto
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340685)
                    If RecordStore.ajk(i) > 0 Then
                        If RecordStore.ajk(i) > tbKolRealProdazh2 Then
                            kolAvto2 = 0
                            kolAvto2 = RecordStore.ajk(i) - tbKolRealProdazh2
                            RecordStore.ajk(i) = kolAvto2
                            DistributeSettlement(2, i, tbKolRealProdazh2, StringDecoder.GetString(1203340685))
                            kolAvto = tbKolRealProdazh2
                            Return kolAvto
                        Else
                            If RecordStore.ajk(i) <= tbKolRealProdazh2 Then
                                tbKolRealProdazh = RecordStore.ajk(i)
                                RecordStore.ajk(i) = 0
                                kolAvto3 = tbKolRealProdazh
                                DistributeSettlement(2, i, kolAvto3, StringDecoder.GetString(1203340685))
                                kolAvto = tbKolRealProdazh
                                ApplySecondaryBonusPayout(i, RecordStore.Chart5Weeks(i), tbKolRealProdazh2, StringDecoder.GetString(1203340685))
                                Return kolAvto
                            End If
                        End If
                    Else
                        Return 0
                    End If
                Case StringDecoder.GetString(1203340690)
                    If RecordStore.ajl(i) > 0 Then
                        If RecordStore.ajl(i) > tbKolRealProdazh2 Then
                            kolAvto2 = 0
                            kolAvto2 = RecordStore.ajl(i) - tbKolRealProdazh2
                            RecordStore.ajl(i) = kolAvto2
                            DistributeSettlement(2, i, tbKolRealProdazh2, StringDecoder.GetString(1203340690))
                            kolAvto = tbKolRealProdazh2
                            Return kolAvto
                        Else
                            If RecordStore.ajl(i) <= tbKolRealProdazh2 Then
                                tbKolRealProdazh = RecordStore.ajl(i)
                                RecordStore.ajl(i) = 0
                                kolAvto3 = tbKolRealProdazh
                                DistributeSettlement(2, i, kolAvto3, StringDecoder.GetString(1203340690))
                                kolAvto = tbKolRealProdazh
                                ApplySecondaryBonusPayout(i, RecordStore.Chart5Weeks(i), tbKolRealProdazh2, StringDecoder.GetString(1203340690))
                                Return kolAvto
                            End If
                        End If
                    Else
                        Return 0
                    End If
            End Select
            ' kolAvto is 0 here unless a kind's branch fell through after setting it.
            Return kolAvto
        Catch er As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203339042) & er.Message & StringDecoder.GetString(1203339491) & er.ToString)
            Return kolAvto
        Finally
            tbId = Nothing
            tbId2 = Nothing
            kolAvto = Nothing
            kolAvto3 = Nothing
            kolAvto2 = Nothing
            tbKolRealProdazh = Nothing
            tbSum = Nothing
            tbKolRealProdazh2 = Nothing
        End Try
    End Function
End Module
