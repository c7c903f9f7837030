' Runs two turn-processing steps over the shared RecordStore arrays. MakeValuesUnique scans eight
' ID arrays over slots 0 to 2000 and raises any positive ID that equals another slot's value until
' it is unique within its own array. SettleRewards pays out one plantation harvest. It works out
' gross earnings from the yield, deducts and posts a local ingredient cost, then posts a tax. That
' tax is split among a president, resource holders, a core and either the province or matching
' trade centres, and the remaining earnings are paid to the owner or diverted. Both subroutines
' reset the thread culture first and log any exception rather than rethrow it.
Imports System.Threading
Imports System.Globalization

Partial Module TurnProcessor

    ''' <summary>
    ''' Deduplicates eight RecordStore ID arrays in place, one after another, with the same nested
    ''' scan. Each array is checked only against itself, so one value may still appear in two
    ''' different arrays.
    ''' </summary>
    Private Sub MakeValuesUnique()

        ' Fix Thread issue
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' The counters are declared outside the loops so the Finally block can reset them.
        Dim x1 As Integer = 0
        Dim x2 As Integer = 0
        Try
            ' First pass, over gID. Slots holding zero or a negative value are never changed, and
            ' only positive values are treated as IDs that need to be unique.
            For x1 = 0 To 2000
                If RecordStore.gID(x1) > 0 Then
                    For x2 = 0 To 2000
                        If RecordStore.gID(x1) = RecordStore.gID(x2) And x2 <> x1 Then
                            ' Only the lower-index slot of a duplicate pair is changed, and it is
                            ' raised by a random 1 to 25. For example, if gID(3) = 40 and gID(9) =
                            ' 40, gID(3) becomes 41 to 65 and gID(9) keeps 40. A slot is raised
                            ' again until it matches no other slot.
                            RecordStore.gID(x1) = RecordStore.gID(x2) + ScoreHelpers.RandomBetween(1, 25)
                            ' Setting x2 to -1 and continuing makes the loop step x2 to 0, so the
                            ' raised value is checked again against every slot from the start.
                            ' Each restart strictly raises the value, so the rescans for one slot
                            ' end once it is unique.
                            x2 = -1
                            Continue For
                        End If
                    Next
                End If
            Next

            ' Second pass, over mClaimID, with the same raise-and-rescan rule as gID.
            For x1 = 0 To 2000
                If RecordStore.mClaimID(x1) > 0 Then
                    For x2 = 0 To 2000
                        If RecordStore.mClaimID(x1) = RecordStore.mClaimID(x2) And x2 <> x1 Then
                            RecordStore.mClaimID(x1) = RecordStore.mClaimID(x2) + ScoreHelpers.RandomBetween(1, 25)
                            x2 = -1
                            Continue For
                        End If
                    Next
                End If
            Next

            ' Same pass for aID.
            For x1 = 0 To 2000
                If RecordStore.aID(x1) > 0 Then
                    For x2 = 0 To 2000
                        If RecordStore.aID(x1) = RecordStore.aID(x2) And x2 <> x1 Then
                            RecordStore.aID(x1) = RecordStore.aID(x2) + ScoreHelpers.RandomBetween(1, 25)
                            x2 = -1
                            Continue For
                        End If
                    Next
                End If
            Next

            ' Same pass for mcID.
            For x1 = 0 To 2000
                If RecordStore.mcID(x1) > 0 Then
                    For x2 = 0 To 2000
                        If RecordStore.mcID(x1) = RecordStore.mcID(x2) And x2 <> x1 Then
                            RecordStore.mcID(x1) = RecordStore.mcID(x2) + ScoreHelpers.RandomBetween(1, 25)
                            x2 = -1
                            Continue For
                        End If
                    Next
                End If
            Next

            ' Same pass for the second set of arrays, starting with gID2.
            For x1 = 0 To 2000
                If RecordStore.gID2(x1) > 0 Then
                    For x2 = 0 To 2000
                        If RecordStore.gID2(x1) = RecordStore.gID2(x2) And x2 <> x1 Then
                            RecordStore.gID2(x1) = RecordStore.gID2(x2) + ScoreHelpers.RandomBetween(1, 25)
                            x2 = -1
                            Continue For
                        End If
                    Next
                End If
            Next

            ' Same pass for mClaimID2.
            For x1 = 0 To 2000
                If RecordStore.mClaimID2(x1) > 0 Then
                    For x2 = 0 To 2000
                        If RecordStore.mClaimID2(x1) = RecordStore.mClaimID2(x2) And x2 <> x1 Then
                            RecordStore.mClaimID2(x1) = RecordStore.mClaimID2(x2) + ScoreHelpers.RandomBetween(1, 25)
                            x2 = -1
                            Continue For
                        End If
                    Next
                End If
            Next

            ' Same pass for aID2.
            For x1 = 0 To 2000
                If RecordStore.aID2(x1) > 0 Then
                    For x2 = 0 To 2000
                        If RecordStore.aID2(x1) = RecordStore.aID2(x2) And x2 <> x1 Then
                            RecordStore.aID2(x1) = RecordStore.aID2(x2) + ScoreHelpers.RandomBetween(1, 25)
                            x2 = -1
                            Continue For
                        End If
                    Next
                End If
            Next

            ' Same pass for mcID2, the last of the eight arrays.
            For x1 = 0 To 2000
                If RecordStore.mcID2(x1) > 0 Then
                    For x2 = 0 To 2000
                        If RecordStore.mcID2(x1) = RecordStore.mcID2(x2) And x2 <> x1 Then
                            RecordStore.mcID2(x1) = RecordStore.mcID2(x2) + ScoreHelpers.RandomBetween(1, 25)
                            x2 = -1
                            Continue For
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            ' An exception ends the whole routine where it happens. Arrays already processed keep
            ' their changes, later arrays are skipped, and the error is only written to the log.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203280776) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Resets the shared loop counters whether or not the passes completed.
            x1 = 0 : x2 = 0
        End Try

    End Sub

    ''' <summary>
    ''' Settles one harvest. i picks the table set: 1 uses the cPlantation arrays and 2 uses the
    ''' pPlantation arrays, and any other value does nothing. iCrop is the plantation slot, Yield is
    ''' the harvested amount, and Sold is passed only with the owner payout transaction.
    ''' </summary>
    Private Sub SettleRewards(i As Integer, iCrop As Integer, Yield As Long, Sold As String)

        ' Fix Thread issue
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' All running totals start at zero for each call. resourceShares in particular accumulates
        ' across resource products and must start empty.
        Dim ownerEarnings As Long = 0
        Dim x1 As Integer = 0
        Dim x2 As Integer = 0
        Dim x3 As Integer = 0
        Dim localCost As Long = 0
        Dim taxAmount As Long = 0
        Dim ingredientCost As Long = 0
        Dim presidentShare As Long = 0
        Dim resourceShares As Long = 0
        Dim coreShare As Long = 0
        Dim centreShare As Long = 0

        Try

            ' Table set 1. The steps are local cost, tax, president share, resource shares, core
            ' share, province or trade centres, and finally the owner payout.
            If i = 1 Then

                ' ownerEarnings is the gross earnings. Every later deduction is taken from it or from a share
                ' derived from it.
                ownerEarnings = Yield * RecordStore.cPlantationYield(iCrop)
                ingredientCost = 0
                localCost = 0

                ' Checks crop slots 0 to 10 and skips empty slots. Each non-empty slot is matched
                ' against ingredient names 0 to 10.
                For x1 = 0 To 10

                    If RecordStore.cPlantationCrop(iCrop, x1) <> String.Empty Then

                        For x2 = 0 To 10

                            ' Only the first ingredient whose name matches is used, because of the
                            ' Exit For below. A crop with no matching ingredient adds no local
                            ' cost.
                            If RecordStore.cPlantationCrop(iCrop, x1) = RecordStore.IngredientName(x2) Then

                                ingredientCost = 0
                                ' Worked example: Yield 200 and Ingredient_Local 50 give ingredientCost = 100.
                                ' With cPlantationTwo 30, localCost grows by 30.
                                ingredientCost = Yield * RecordStore.Ingredient_Local(x2) / 100

                                ' The / operator gives a non-integer result, and storing it back
                                ' into a Long rounds to the nearest whole number, with halves
                                ' going to the even neighbour. For example, 45 * 50 / 100 = 22.5
                                ' becomes 22, and 150 * 33 / 100 = 49.5 becomes 50.
                                localCost += (ingredientCost * RecordStore.cPlantationTwo(iCrop, x1) / 100)
                                Exit For

                            End If

                        Next

                    End If

                Next

                ' The summed local cost is scaled by the same yield factor as ownerEarnings. A factor of 4
                ' turns 30 into 120.
                localCost = localCost * RecordStore.cPlantationYield(iCrop)

                ' The scaled local cost is posted against the owner before anything else. It is
                ' then subtracted, so both tax and payout are based on earnings after that cost.
                BatchProcessor.PostTransaction(RecordStore.cPlantationOwner(iCrop), StringDecoder.GetString(1203325372), localCost, String.Empty, StringDecoder.GetString(1203280829))
                ownerEarnings -= localCost

                ' cPlant selects the tax regime. 1 uses the province tax rate and 2 uses the
                ' property tax rate. For any other value, only the local cost above is posted and
                ' the owner receives nothing in this call.
                If RecordStore.cPlant(iCrop) = 1 Then

                    ' Tax is a percentage of after-cost earnings. For example, earnings of 1000 at
                    ' a rate of 10 give a taxAmount of 100, which is then split in the steps that
                    ' follow.
                    taxAmount = ownerEarnings * RecordStore.Province_Tax_Income(RecordStore.cPlantationProvince(iCrop)) / 100
                    BatchProcessor.PostTransaction(RecordStore.cPlantationOwner(iCrop), StringDecoder.GetString(1203325372), taxAmount, String.Empty, StringDecoder.GetString(1203280732))

                    For x2 = 0 To 500
                        If RecordStore.PresidentName(x2) = RecordStore.cPlantationTownCountry(iCrop) Then
                            ' Only the first matching president takes a share. Worked example: taxAmount
                            ' = 100 and PresidentTax 20 give 20 to the president and leave 80.
                            presidentShare = taxAmount * RecordStore.PresidentTax(x2) / 100 : taxAmount -= presidentShare : RecordStore.PresidentReceives(x2) += presidentShare : Exit For
                        End If
                    Next

                    ' Checks up to six resource quest products (slots 0 to 5). Each non-empty
                    ' product is matched by name against EconomyResourceIngredient, and only the
                    ' first match counts.
                    For x2 = 0 To 5
                        If RecordStore.cPlantationResourceQuestProduct(iCrop, x2) <> String.Empty Then
                            For x3 = 0 To 500
                                If RecordStore.EconomyResourceIngredient(x3) = RecordStore.cPlantationResourceQuestProduct(iCrop, x2) Then
                                    ' The x3 slot found by ingredient name is also the index used
                                    ' for PresidentTax and PresidentIncome. The same share is
                                    ' added to PresidentIncome and to resourceShares.
                                    resourceShares += (taxAmount * RecordStore.PresidentTax(x3) / 100)
                                    RecordStore.PresidentIncome(x3) += (taxAmount * RecordStore.PresidentTax(x3) / 100)
                                    Exit For
                                End If
                            Next

                        End If
                    Next

                    ' taxAmount is not reduced inside the loop above, so every resource share is computed
                    ' on the same taxAmount. Their sum is then removed here in one step.
                    taxAmount -= resourceShares

                    ' The first core whose name matches the province's country takes
                    ' CorePercentage of what is left. For example, 80 at 25 percent gives 20 to
                    ' the core and leaves 60.
                    For x2 = 0 To 1500
                        If RecordStore.CoreName(x2) = RecordStore.Province_Country(RecordStore.cPlantationProvince(iCrop)) Then
                            coreShare = taxAmount * RecordStore.CorePercentage(x2) / 100 : RecordStore.CoreFunds(x2) += coreShare : taxAmount -= coreShare : Exit For
                        End If
                    Next

                    ' The province does not receive the raw remainder. It receives whatever
                    ' ApplyUsage returns in mode 1 for this province.
                    RecordStore.Province_Funds(RecordStore.cPlantationProvince(iCrop)) += BatchProcessor.ApplyUsage(1, RecordStore.cPlantationProvince(iCrop), taxAmount)

                    ' The tax was posted as its own transaction, so ownerEarnings still holds the full
                    ' after-cost earnings here. If the province takes sales from everyone but its
                    ' sale holder, the whole ownerEarnings goes to province funds and the owner gets no
                    ' payout.
                    If RecordStore.Province_Sale_AnyTax(RecordStore.cPlantationProvince(iCrop)) And RecordStore.Province_Sale_AnyType(RecordStore.cPlantationProvince(iCrop)) <> RecordStore.cPlantationOwner(iCrop) Then
                        ' Both conditions are always evaluated, because And does not
                        ' short-circuit.
                        RecordStore.Province_Funds(RecordStore.cPlantationProvince(iCrop)) += ownerEarnings
                    Else
                        ' Normal payout of the after-cost earnings, passing Sold along with the
                        ' transaction.
                        BatchProcessor.PostTransaction(RecordStore.cPlantationOwner(iCrop), StringDecoder.GetString(1203324958), ownerEarnings, Sold, StringDecoder.GetString(1203280643))
                    End If

                ElseIf RecordStore.cPlant(iCrop) = 2 Then

                    ' Property path. It uses Property_Tax_Income instead of the province rate, and
                    ' later Property_Country to find the core, instead of Province_Country.
                    taxAmount = ownerEarnings * RecordStore.Property_Tax_Income(RecordStore.cPlantationProvince(iCrop)) / 100
                    BatchProcessor.PostTransaction(RecordStore.cPlantationOwner(iCrop), StringDecoder.GetString(1203325372), taxAmount, String.Empty, StringDecoder.GetString(1203280684))

                    For x2 = 0 To 500
                        If RecordStore.PresidentName(x2) = RecordStore.cPlantationTownCountry(iCrop) Then
                            ' Same first-match president split as the province path.
                            presidentShare = taxAmount * RecordStore.PresidentTax(x2) / 100 : taxAmount -= presidentShare : RecordStore.PresidentReceives(x2) += presidentShare : Exit For
                        End If
                    Next

                    For x2 = 0 To 5
                        If RecordStore.cPlantationResourceQuestProduct(iCrop, x2) <> String.Empty Then
                            For x3 = 0 To 500
                                If RecordStore.EconomyResourceIngredient(x3) = RecordStore.cPlantationResourceQuestProduct(iCrop, x2) Then
                                    resourceShares += (taxAmount * RecordStore.PresidentTax(x3) / 100)
                                    RecordStore.PresidentIncome(x3) += (taxAmount * RecordStore.PresidentTax(x3) / 100)
                                    Exit For
                                End If
                            Next

                        End If
                    Next

                    ' Removes the combined resource shares, each computed on the same
                    ' post-president taxAmount.
                    taxAmount -= resourceShares

                    For x2 = 0 To 1500
                        ' The core is looked up by Property_Country here, not Province_Country.
                        If RecordStore.CoreName(x2) = RecordStore.Property_Country(RecordStore.cPlantationProvince(iCrop)) Then
                            coreShare = taxAmount * RecordStore.CorePercentage(x2) / 100 : RecordStore.CoreFunds(x2) += coreShare : taxAmount -= coreShare : Exit For
                        End If
                    Next

                    ' Here the usage-adjusted remainder replaces taxAmount. That new value is what
                    ' PlantationCoreTotal records and what trade centres share.
                    taxAmount = BatchProcessor.ApplyUsage(2, RecordStore.cPlantationProvince(iCrop), taxAmount)
                    ' PlantationCoreTotal accumulates the usage-adjusted tax over every settlement
                    ' for this province. It is never reset in this routine.
                    RecordStore.PlantationCoreTotal(RecordStore.cPlantationProvince(iCrop)) += taxAmount

                    ' Each matching trade centre takes its own percentage of the same taxAmount. Nothing
                    ' is deducted between centres, so their shares can add up to more than taxAmount.
                    ' Zero or negative remainders are not shared.
                    If taxAmount > 0 Then
                        ' ModTradeCenter is an inclusive upper bound. The centre index x2 is also
                        ' used directly as the province index for the tax rate, the country and
                        ' the funds.
                        For x2 = 0 To RecordStore.ModTradeCenter
                            If RecordStore.CenterSides(x2) And RecordStore.CenterCountry(x2) = RecordStore.Resource_Location_Name(RecordStore.cPlantationProvince(iCrop)) Then
                                centreShare = taxAmount * RecordStore.Province_Tax_Income(x2) / 100
                                For x3 = 0 To 1500
                                    If RecordStore.CoreName(x3) = RecordStore.Province_Country(x2) Then
                                        ' Within one centre's share, the first core matching that
                                        ' centre's country takes CorePercentage. The rest of the
                                        ' share goes to the centre's Province_Funds.
                                        coreShare = centreShare * RecordStore.CorePercentage(x3) / 100 : RecordStore.CoreFunds(x3) += coreShare : centreShare -= coreShare : Exit For
                                    End If
                                Next
                                RecordStore.Province_Funds(x2) += centreShare
                            End If
                        Next
                    End If

                    ' When the province business takes materials and is not owned by the
                    ' plantation owner, ownerEarnings counts toward PlantationCoreTotal and is split among
                    ' trade centres instead of being paid to the owner.
                    If RecordStore.PBusinessTakeMats(RecordStore.cPlantationProvince(iCrop)) And RecordStore.PBusinessOwner(RecordStore.cPlantationProvince(iCrop)) <> RecordStore.cPlantationOwner(iCrop) Then
                        ' The earnings are added to PlantationCoreTotal even when they are zero or
                        ' negative. Only positive earnings are then split among the trade centres.
                        RecordStore.PlantationCoreTotal(RecordStore.cPlantationProvince(iCrop)) += ownerEarnings
                        If ownerEarnings > 0 Then
                            For x2 = 0 To RecordStore.ModTradeCenter
                                If RecordStore.CenterSides(x2) And RecordStore.CenterCountry(x2) = RecordStore.Resource_Location_Name(RecordStore.cPlantationProvince(iCrop)) Then
                                    ' Each centre takes its rate from the full ownerEarnings, with
                                    ' no running deduction, the same way the tax remainder was
                                    ' shared above.
                                    centreShare = ownerEarnings * RecordStore.Province_Tax_Income(x2) / 100
                                    For x3 = 0 To 1500
                                        If RecordStore.CoreName(x3) = RecordStore.Province_Country(x2) Then
                                            coreShare = centreShare * RecordStore.CorePercentage(x3) / 100 : RecordStore.CoreFunds(x3) += coreShare : centreShare -= coreShare : Exit For
                                        End If
                                    Next
                                    RecordStore.Province_Funds(x2) += centreShare
                                End If
                            Next
                        End If
                    Else
                        ' Pays the owner when the province business does not divert the earnings.
                        BatchProcessor.PostTransaction(RecordStore.cPlantationOwner(iCrop), StringDecoder.GetString(1203324958), ownerEarnings, Sold, StringDecoder.GetString(1203280643))
                    End If

                End If

            ElseIf i = 2 Then

                ' Table set 2 repeats the set 1 flow step by step, using the pPlantation arrays
                ' and pPlant. Only the arrays and the log strings passed to PostTransaction
                ' differ.
                ownerEarnings = Yield * RecordStore.pPlantationYield(iCrop)
                ingredientCost = 0
                localCost = 0

                For x1 = 0 To 10

                    If RecordStore.pPlantationCrop(iCrop, x1) <> String.Empty Then

                        For x2 = 0 To 10

                            If RecordStore.pPlantationCrop(iCrop, x1) = RecordStore.IngredientName(x2) Then

                                ingredientCost = 0
                                ingredientCost = Yield * RecordStore.Ingredient_Local(x2) / 100

                                ' Same rounding rule as in set 1: each product result is rounded
                                ' to a whole Long before it is added.
                                localCost += (ingredientCost * RecordStore.pPlantationTwo(iCrop, x1) / 100)
                                Exit For

                            End If

                        Next

                    End If

                Next

                localCost = localCost * RecordStore.pPlantationYield(iCrop)

                ' Posts the local cost for a pPlantation owner, then deducts it from the gross
                ' earnings.
                BatchProcessor.PostTransaction(RecordStore.pPlantationOwner(iCrop), StringDecoder.GetString(1203325372), localCost, String.Empty, StringDecoder.GetString(1203281104))
                ownerEarnings -= localCost

                ' pPlant values other than 1 or 2 also stop here, after only the local cost has
                ' been posted.
                If RecordStore.pPlant(iCrop) = 1 Then

                    taxAmount = ownerEarnings * RecordStore.Province_Tax_Income(RecordStore.pPlantationProvince(iCrop)) / 100
                    BatchProcessor.PostTransaction(RecordStore.pPlantationOwner(iCrop), StringDecoder.GetString(1203325372), taxAmount, String.Empty, StringDecoder.GetString(1203281151))

                    For x2 = 0 To 500
                        If RecordStore.PresidentName(x2) = RecordStore.pPlantationTownCountry(iCrop) Then
                            ' The first matching president takes PresidentTax percent, and the
                            ' rest continues down the chain.
                            presidentShare = taxAmount * RecordStore.PresidentTax(x2) / 100 : taxAmount -= presidentShare : RecordStore.PresidentReceives(x2) += presidentShare : Exit For
                        End If
                    Next

                    For x2 = 0 To 5
                        If RecordStore.pPlantationResourceQuestProduct(iCrop, x2) <> String.Empty Then
                            For x3 = 0 To 500
                                If RecordStore.EconomyResourceIngredient(x3) = RecordStore.pPlantationResourceQuestProduct(iCrop, x2) Then
                                    resourceShares += (taxAmount * RecordStore.PresidentTax(x3) / 100)
                                    RecordStore.PresidentIncome(x3) += (taxAmount * RecordStore.PresidentTax(x3) / 100)
                                    Exit For
                                End If
                            Next

                        End If
                    Next

                    ' Every resource share came from the same taxAmount, so their sum is removed
                    ' in one step.
                    taxAmount -= resourceShares

                    For x2 = 0 To 1500
                        If RecordStore.CoreName(x2) = RecordStore.Province_Country(RecordStore.pPlantationProvince(iCrop)) Then
                            coreShare = taxAmount * RecordStore.CorePercentage(x2) / 100 : RecordStore.CoreFunds(x2) += coreShare : taxAmount -= coreShare : Exit For
                        End If
                    Next

                    ' Mode 1 usage adjustment, added straight into the province funds.
                    RecordStore.Province_Funds(RecordStore.pPlantationProvince(iCrop)) += BatchProcessor.ApplyUsage(1, RecordStore.pPlantationProvince(iCrop), taxAmount)

                    If RecordStore.Province_Sale_AnyTax(RecordStore.pPlantationProvince(iCrop)) And RecordStore.Province_Sale_AnyType(RecordStore.pPlantationProvince(iCrop)) <> RecordStore.pPlantationOwner(iCrop) Then
                        ' In this branch the province keeps the after-cost earnings and no payout
                        ' transaction is posted.
                        RecordStore.Province_Funds(RecordStore.pPlantationProvince(iCrop)) += ownerEarnings
                    Else
                        ' Payout transaction for set 2, with its own log strings.
                        BatchProcessor.PostTransaction(RecordStore.pPlantationOwner(iCrop), StringDecoder.GetString(1203324970), ownerEarnings, Sold, StringDecoder.GetString(1203281061))
                    End If

                ElseIf RecordStore.pPlant(iCrop) = 2 Then

                    taxAmount = ownerEarnings * RecordStore.Property_Tax_Income(RecordStore.pPlantationProvince(iCrop)) / 100
                    BatchProcessor.PostTransaction(RecordStore.pPlantationOwner(iCrop), StringDecoder.GetString(1203325372), taxAmount, String.Empty, StringDecoder.GetString(1203280965))

                    For x2 = 0 To 500
                        If RecordStore.PresidentName(x2) = RecordStore.pPlantationTownCountry(iCrop) Then
                            presidentShare = taxAmount * RecordStore.PresidentTax(x2) / 100 : taxAmount -= presidentShare : RecordStore.PresidentReceives(x2) += presidentShare : Exit For
                        End If
                    Next

                    For x2 = 0 To 5
                        If RecordStore.pPlantationResourceQuestProduct(iCrop, x2) <> String.Empty Then
                            For x3 = 0 To 500
                                If RecordStore.EconomyResourceIngredient(x3) = RecordStore.pPlantationResourceQuestProduct(iCrop, x2) Then
                                    resourceShares += (taxAmount * RecordStore.PresidentTax(x3) / 100)
                                    RecordStore.PresidentIncome(x3) += (taxAmount * RecordStore.PresidentTax(x3) / 100)
                                    Exit For
                                End If
                            Next

                        End If
                    Next

                    taxAmount -= resourceShares

                    For x2 = 0 To 1500
                        If RecordStore.CoreName(x2) = RecordStore.Property_Country(RecordStore.pPlantationProvince(iCrop)) Then
                            coreShare = taxAmount * RecordStore.CorePercentage(x2) / 100 : RecordStore.CoreFunds(x2) += coreShare : taxAmount -= coreShare : Exit For
                        End If
                    Next

                    ' As in set 1, the mode 2 usage-adjusted value replaces taxAmount before it is
                    ' recorded and shared.
                    taxAmount = BatchProcessor.ApplyUsage(2, RecordStore.pPlantationProvince(iCrop), taxAmount)
                    RecordStore.PlantationCoreTotal(RecordStore.pPlantationProvince(iCrop)) += taxAmount

                    ' Centres share only a positive remainder, and each takes its rate from the
                    ' same taxAmount.
                    If taxAmount > 0 Then
                        For x2 = 0 To RecordStore.ModTradeCenter
                            If RecordStore.CenterSides(x2) And RecordStore.CenterCountry(x2) = RecordStore.Resource_Location_Name(RecordStore.pPlantationProvince(iCrop)) Then
                                centreShare = taxAmount * RecordStore.Province_Tax_Income(x2) / 100
                                For x3 = 0 To 1500
                                    If RecordStore.CoreName(x3) = RecordStore.Province_Country(x2) Then
                                        coreShare = centreShare * RecordStore.CorePercentage(x3) / 100 : RecordStore.CoreFunds(x3) += coreShare : centreShare -= coreShare : Exit For
                                    End If
                                Next
                                RecordStore.Province_Funds(x2) += centreShare
                            End If
                        Next
                    End If

                    ' Earnings are diverted to PlantationCoreTotal and the trade centres when the
                    ' province business takes materials and is owned by someone else.
                    If RecordStore.PBusinessTakeMats(RecordStore.pPlantationProvince(iCrop)) And RecordStore.PBusinessOwner(RecordStore.pPlantationProvince(iCrop)) <> RecordStore.pPlantationOwner(iCrop) Then
                        RecordStore.PlantationCoreTotal(RecordStore.pPlantationProvince(iCrop)) += ownerEarnings
                        If ownerEarnings > 0 Then
                            For x2 = 0 To RecordStore.ModTradeCenter
                                If RecordStore.CenterSides(x2) And RecordStore.CenterCountry(x2) = RecordStore.Resource_Location_Name(RecordStore.pPlantationProvince(iCrop)) Then
                                    centreShare = ownerEarnings * RecordStore.Province_Tax_Income(x2) / 100
                                    For x3 = 0 To 1500
                                        If RecordStore.CoreName(x3) = RecordStore.Province_Country(x2) Then
                                            coreShare = centreShare * RecordStore.CorePercentage(x3) / 100 : RecordStore.CoreFunds(x3) += coreShare : centreShare -= coreShare : Exit For
                                        End If
                                    Next
                                    RecordStore.Province_Funds(x2) += centreShare
                                End If
                            Next
                        End If
                    Else
                        ' Otherwise the owner receives the after-cost earnings.
                        BatchProcessor.PostTransaction(RecordStore.pPlantationOwner(iCrop), StringDecoder.GetString(1203324970), ownerEarnings, Sold, StringDecoder.GetString(1203281061))
                    End If

                End If

            End If

        Catch ex As Exception
            ' A failure partway through leaves any transactions and fund changes already applied
            ' in place. The exception is only logged.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203281004) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Resets every local total whether the settlement finished or failed.
            x1 = 0 : x2 = 0 : x3 = 0 : localCost = 0 : ownerEarnings = 0 : ingredientCost = 0 : taxAmount = 0 : coreShare = 0 : centreShare = 0 : presidentShare = 0 : resourceShares = 0
        End Try

    End Sub

End Module
