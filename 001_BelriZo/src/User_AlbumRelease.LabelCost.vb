' Computes the bonus part of an album release's reward when the calculate button is clicked, then
' refreshes the grand total shown on the control. Four ratings (production, investment, promotion,
' taxes) are read from RecordStore for the item at _selectedIndex. DataFileImporter.IntValueThree
' decides whether the label set or the indie set is read. Each rating becomes a percentage weight,
' the weights are reduced by a cut that depends on a country popularity value, and they are
' applied to equal quarters of a fixed 500000 recording price. A minimum-share rule can raise the
' sum, which is stored in BonusReward, shown in ComboBox1 and added into GrandTotal.
Imports System.Data
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Threading
Imports MySql.Data.MySqlClient

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    Private Sub OnCalculateClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles CalculateButton.Click

        ' Sets both the formatting culture and the UI culture of the current thread to a fixed
        ' culture, with user overrides allowed. The setting stays on the thread after this handler
        ' returns, and it governs the text that ComboBox1 gets from BonusReward below.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        '~~> Calcula o valor da gravação levando em consideração a popularidade do país que o usuário pertence.

        Dim recordingPrice As Long
        Dim tempCountry As Integer
        ' Country popularity is fetched once, before either branch. Its value picks the cut
        ' bracket applied to all four weights, and a negative value matches no bracket, so the
        ' weights stay uncut.
        Dim countryCoeff As Integer = BatchProcessor.GetCountryPopularity(0, StringDecoder.GetString(1203324663))
        Dim releaseCoeffArray As Long()
        Dim taxPrice As Long = 0

        tempCountry = 0
        ' Both arrays have four slots, indices 0 to 3, one per category in the order production,
        ' investment, promotion, taxes. Slots of popCoeffArray start at 0.
        releaseCoeffArray = New Long(3) {}
        Dim popCoeffArray(3) As Integer

        ' Fixed price split into four equal quarters of 125000. With every weight at 100 and no
        ' cut, the bonus reaches this full 500000.
        recordingPrice = 500000

        Try
            ' Value 1 selects the label figures and value 2 the indie figures. Any other value
            ' skips the calculation entirely, leaving BonusReward, GrandTotal and the displayed
            ' values unchanged.
            If DataFileImporter.IntValueThree = 1 Then
                'Gravadora

                'Produção
                If (RecordStore.LabelProduction(_selectedIndex) >= 0 And RecordStore.LabelProduction(_selectedIndex) <= 20) Then
                    ' Ratings map to percentage weights: 0 to 20 gives 5, 21 to 40 gives 10, 41 to
                    ' 60 gives 25, 61 to 70 gives 50, 71 to 80 gives 65, 81 to 90 gives 85, and 91
                    ' or more gives 100. A negative rating matches no branch and leaves the weight
                    ' at 0.
                    popCoeffArray(0) = 5
                ElseIf (RecordStore.LabelProduction(_selectedIndex) >= 21 And RecordStore.LabelProduction(_selectedIndex) <= 40) Then
                    popCoeffArray(0) = 10
                ElseIf (RecordStore.LabelProduction(_selectedIndex) >= 41 And RecordStore.LabelProduction(_selectedIndex) <= 60) Then
                    popCoeffArray(0) = 25
                ElseIf (RecordStore.LabelProduction(_selectedIndex) >= 61 And RecordStore.LabelProduction(_selectedIndex) <= 70) Then
                    popCoeffArray(0) = 50
                ElseIf (RecordStore.LabelProduction(_selectedIndex) >= 71 And RecordStore.LabelProduction(_selectedIndex) <= 80) Then
                    popCoeffArray(0) = 65
                ElseIf (RecordStore.LabelProduction(_selectedIndex) >= 81 And RecordStore.LabelProduction(_selectedIndex) <= 90) Then
                    popCoeffArray(0) = 85
                ElseIf (RecordStore.LabelProduction(_selectedIndex) >= 91) Then
                    popCoeffArray(0) = 100
                End If

                'Investimento
                If RecordStore.LabelInvestment(_selectedIndex) >= 0 And RecordStore.LabelInvestment(_selectedIndex) <= 20 Then
                    ' Investment uses the same brackets as production and fills slot 1.
                    popCoeffArray(1) = 5
                ElseIf RecordStore.LabelInvestment(_selectedIndex) >= 21 And RecordStore.LabelInvestment(_selectedIndex) <= 40 Then
                    popCoeffArray(1) = 10
                ElseIf RecordStore.LabelInvestment(_selectedIndex) >= 41 And RecordStore.LabelInvestment(_selectedIndex) <= 60 Then
                    popCoeffArray(1) = 25
                ElseIf RecordStore.LabelInvestment(_selectedIndex) >= 61 And RecordStore.LabelInvestment(_selectedIndex) <= 70 Then
                    popCoeffArray(1) = 50
                ElseIf RecordStore.LabelInvestment(_selectedIndex) >= 71 And RecordStore.LabelInvestment(_selectedIndex) <= 80 Then
                    popCoeffArray(1) = 65
                ElseIf RecordStore.LabelInvestment(_selectedIndex) >= 81 And RecordStore.LabelInvestment(_selectedIndex) <= 90 Then
                    popCoeffArray(1) = 85
                ElseIf RecordStore.LabelInvestment(_selectedIndex) >= 91 Then
                    popCoeffArray(1) = 100
                End If

                'Promoção
                If RecordStore.LabelPromotion(_selectedIndex) >= 0 And RecordStore.LabelPromotion(_selectedIndex) <= 20 Then
                    ' Promotion uses the same brackets and fills slot 2.
                    popCoeffArray(2) = 5
                ElseIf RecordStore.LabelPromotion(_selectedIndex) >= 21 And RecordStore.LabelPromotion(_selectedIndex) <= 40 Then
                    popCoeffArray(2) = 10
                ElseIf RecordStore.LabelPromotion(_selectedIndex) >= 41 And RecordStore.LabelPromotion(_selectedIndex) <= 60 Then
                    popCoeffArray(2) = 25
                ElseIf RecordStore.LabelPromotion(_selectedIndex) >= 61 And RecordStore.LabelPromotion(_selectedIndex) <= 70 Then
                    popCoeffArray(2) = 50
                ElseIf RecordStore.LabelPromotion(_selectedIndex) >= 71 And RecordStore.LabelPromotion(_selectedIndex) <= 80 Then
                    popCoeffArray(2) = 65
                ElseIf RecordStore.LabelPromotion(_selectedIndex) >= 81 And RecordStore.LabelPromotion(_selectedIndex) <= 90 Then
                    popCoeffArray(2) = 85
                ElseIf RecordStore.LabelPromotion(_selectedIndex) >= 91 Then
                    popCoeffArray(2) = 100
                End If

                'Taxas e Impostos
                If RecordStore.LabelTaxes(_selectedIndex) >= 0 And RecordStore.LabelTaxes(_selectedIndex) <= 20 Then
                    ' Taxes use the same brackets and fill slot 3.
                    popCoeffArray(3) = 5
                ElseIf RecordStore.LabelTaxes(_selectedIndex) >= 21 And RecordStore.LabelTaxes(_selectedIndex) <= 40 Then
                    popCoeffArray(3) = 10
                ElseIf RecordStore.LabelTaxes(_selectedIndex) >= 41 And RecordStore.LabelTaxes(_selectedIndex) <= 60 Then
                    popCoeffArray(3) = 25
                ElseIf RecordStore.LabelTaxes(_selectedIndex) >= 61 And RecordStore.LabelTaxes(_selectedIndex) <= 70 Then
                    popCoeffArray(3) = 50
                ElseIf RecordStore.LabelTaxes(_selectedIndex) >= 71 And RecordStore.LabelTaxes(_selectedIndex) <= 80 Then
                    popCoeffArray(3) = 65
                ElseIf RecordStore.LabelTaxes(_selectedIndex) >= 81 And RecordStore.LabelTaxes(_selectedIndex) <= 90 Then
                    popCoeffArray(3) = 85
                ElseIf RecordStore.LabelTaxes(_selectedIndex) >= 91 Then
                    popCoeffArray(3) = 100
                End If

                ' Higher country popularity means a smaller cut. A popularity of 0 to 20 cuts
                ' 95%, 81 to 90 cuts 10%, and 91 or more leaves the ratings untouched.
                If countryCoeff >= 0 And countryCoeff <= 20 Then
                    ' The division is floating point, and the result is stored back into an
                    ' Integer, which rounds to the nearest whole number with ties going to the
                    ' even one. A weight of 85 becomes 85 - 80.75 = 4.25, stored as 4; a weight of
                    ' 50 gives 2.5, stored as 2; a weight of 5 or 10 drops to 0.
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 95) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 95) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 95) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 95) / 100)
                ElseIf countryCoeff >= 21 And countryCoeff <= 30 Then
                    ' A 90% cut: a weight of 100 becomes 10, and 65 becomes 6.5, which is stored
                    ' as 6.
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 90) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 90) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 90) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 90) / 100)
                ElseIf countryCoeff >= 31 And countryCoeff <= 40 Then
                    ' A 75% cut: 65 becomes 65 - 48.75 = 16.25, stored as 16.
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 75) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 75) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 75) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 75) / 100)
                ElseIf countryCoeff >= 41 And countryCoeff <= 50 Then
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 65) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 65) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 65) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 65) / 100)
                ElseIf countryCoeff >= 51 And countryCoeff <= 60 Then
                    ' A 55% cut: 100 becomes 45, and 85 becomes 38.25, stored as 38.
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 55) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 55) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 55) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 55) / 100)
                ElseIf countryCoeff >= 61 And countryCoeff <= 70 Then
                    ' A 40% cut: 85 becomes 85 - 34 = 51 exactly.
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 40) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 40) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 40) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 40) / 100)
                ElseIf countryCoeff >= 71 And countryCoeff <= 80 Then
                    ' A 25% cut: 85 becomes 63.75, stored as 64.
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 25) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 25) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 25) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 25) / 100)
                ElseIf countryCoeff >= 81 And countryCoeff <= 90 Then
                    ' A 10% cut: 85 becomes 76.5, which the tie-to-even rounding stores as 76.
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 10) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 10) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 10) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 10) / 100)
                ElseIf countryCoeff >= 91 Then

                End If

                ' recordingPrice / 4 gives 125000 for each category. The Double result is
                ' converted back to Long on assignment.
                releaseCoeffArray(0) = recordingPrice / 4
                releaseCoeffArray(1) = recordingPrice / 4
                releaseCoeffArray(2) = recordingPrice / 4
                releaseCoeffArray(3) = recordingPrice / 4

                ' Scales each quarter by its weight as a percentage. With a weight of 76, 125000 *
                ' 76 / 100 = 95000; a weight of 0 makes that quarter contribute nothing.
                releaseCoeffArray(0) = (releaseCoeffArray(0) * popCoeffArray(0)) / 100
                releaseCoeffArray(1) = (releaseCoeffArray(1) * popCoeffArray(1)) / 100
                releaseCoeffArray(2) = (releaseCoeffArray(2) * popCoeffArray(2)) / 100
                releaseCoeffArray(3) = (releaseCoeffArray(3) * popCoeffArray(3)) / 100

                ' The bonus is the sum of the four weighted quarters, so it lies between 0 and
                ' 500000 before the minimum-share rule.
                BonusReward = releaseCoeffArray(0) + releaseCoeffArray(1) + releaseCoeffArray(2) + releaseCoeffArray(3)

                If DataFileImporter.IntValueThree = 1 Then
                    ' A minimum share of zero or less turns the floor off, leaving the computed
                    ' bonus as it is.
                    If RecordStore.LabelMinimumShare(_selectedIndex) > 0 Then
                        ' The floor is 800000 times the share percentage divided by 100, rounded
                        ' up. A share of 10 gives 80000, so a computed bonus of 57500 is raised to
                        ' 80000, while a bonus already above the floor is kept.
                        If (BonusReward < (Math.Ceiling(800000 * RecordStore.LabelMinimumShare(_selectedIndex)) / 100)) Then
                            BonusReward = Math.Ceiling((800000 * RecordStore.LabelMinimumShare(_selectedIndex)) / 100)
                        End If
                    End If
                End If

                ' ComboBox1 gets the raw bonus converted to text with the current culture, while
                ' the caption below gets the formatted grand total.
                ComboBox1.Text = BonusReward
                ' GrandTotal adds the new bonus to BaseReward and PrizeTotal, so those members
                ' must already hold their current values when the button is clicked.
                GrandTotal = BaseReward + BonusReward + PrizeTotal
                ' Replaces the content of the caption label returned by GetCaptionLabel32 with the
                ' formatted total.
                GetCaptionLabel32().Content = ScoreHelpers.FormatNumber(GrandTotal)


            ElseIf DataFileImporter.IntValueThree = 2 Then
                'Autônomo

                'Produção
                If (RecordStore.IndieProduction(_selectedIndex) >= 0 And RecordStore.IndieProduction(_selectedIndex) <= 20) Then
                    ' Indie ratings use exactly the same brackets and slots as the label branch,
                    ' read from the Indie members of RecordStore. A change to the brackets has to
                    ' be made in both branches to keep the two kinds of release in step.
                    popCoeffArray(0) = 5
                ElseIf (RecordStore.IndieProduction(_selectedIndex) >= 21 And RecordStore.IndieProduction(_selectedIndex) <= 40) Then
                    popCoeffArray(0) = 10
                ElseIf (RecordStore.IndieProduction(_selectedIndex) >= 41 And RecordStore.IndieProduction(_selectedIndex) <= 60) Then
                    popCoeffArray(0) = 25
                ElseIf (RecordStore.IndieProduction(_selectedIndex) >= 61 And RecordStore.IndieProduction(_selectedIndex) <= 70) Then
                    popCoeffArray(0) = 50
                ElseIf (RecordStore.IndieProduction(_selectedIndex) >= 71 And RecordStore.IndieProduction(_selectedIndex) <= 80) Then
                    popCoeffArray(0) = 65
                ElseIf (RecordStore.IndieProduction(_selectedIndex) >= 81 And RecordStore.IndieProduction(_selectedIndex) <= 90) Then
                    popCoeffArray(0) = 85
                ElseIf (RecordStore.IndieProduction(_selectedIndex) >= 91) Then
                    popCoeffArray(0) = 100
                End If

                'Investimento
                If RecordStore.IndieInvestment(_selectedIndex) >= 0 And RecordStore.IndieInvestment(_selectedIndex) <= 20 Then
                    popCoeffArray(1) = 5
                ElseIf RecordStore.IndieInvestment(_selectedIndex) >= 21 And RecordStore.IndieInvestment(_selectedIndex) <= 40 Then
                    popCoeffArray(1) = 10
                ElseIf RecordStore.IndieInvestment(_selectedIndex) >= 41 And RecordStore.IndieInvestment(_selectedIndex) <= 60 Then
                    popCoeffArray(1) = 25
                ElseIf RecordStore.IndieInvestment(_selectedIndex) >= 61 And RecordStore.IndieInvestment(_selectedIndex) <= 70 Then
                    popCoeffArray(1) = 50
                ElseIf RecordStore.IndieInvestment(_selectedIndex) >= 71 And RecordStore.IndieInvestment(_selectedIndex) <= 80 Then
                    popCoeffArray(1) = 65
                ElseIf RecordStore.IndieInvestment(_selectedIndex) >= 81 And RecordStore.IndieInvestment(_selectedIndex) <= 90 Then
                    popCoeffArray(1) = 85
                ElseIf RecordStore.IndieInvestment(_selectedIndex) >= 91 Then
                    popCoeffArray(1) = 100
                End If

                'Promoção
                If RecordStore.IndiePromotion(_selectedIndex) >= 0 And RecordStore.IndiePromotion(_selectedIndex) <= 20 Then
                    popCoeffArray(2) = 5
                ElseIf RecordStore.IndiePromotion(_selectedIndex) >= 21 And RecordStore.IndiePromotion(_selectedIndex) <= 40 Then
                    popCoeffArray(2) = 10
                ElseIf RecordStore.IndiePromotion(_selectedIndex) >= 41 And RecordStore.IndiePromotion(_selectedIndex) <= 60 Then
                    popCoeffArray(2) = 25
                ElseIf RecordStore.IndiePromotion(_selectedIndex) >= 61 And RecordStore.IndiePromotion(_selectedIndex) <= 70 Then
                    popCoeffArray(2) = 50
                ElseIf RecordStore.IndiePromotion(_selectedIndex) >= 71 And RecordStore.IndiePromotion(_selectedIndex) <= 80 Then
                    popCoeffArray(2) = 65
                ElseIf RecordStore.IndiePromotion(_selectedIndex) >= 81 And RecordStore.IndiePromotion(_selectedIndex) <= 90 Then
                    popCoeffArray(2) = 85
                ElseIf RecordStore.IndiePromotion(_selectedIndex) >= 91 Then
                    popCoeffArray(2) = 100
                End If

                'Taxas e Impostos
                If RecordStore.IndieTaxes(_selectedIndex) >= 0 And RecordStore.IndieTaxes(_selectedIndex) <= 20 Then
                    popCoeffArray(3) = 5
                ElseIf RecordStore.IndieTaxes(_selectedIndex) >= 21 And RecordStore.IndieTaxes(_selectedIndex) <= 40 Then
                    popCoeffArray(3) = 10
                ElseIf RecordStore.IndieTaxes(_selectedIndex) >= 41 And RecordStore.IndieTaxes(_selectedIndex) <= 60 Then
                    popCoeffArray(3) = 25
                ElseIf RecordStore.IndieTaxes(_selectedIndex) >= 61 And RecordStore.IndieTaxes(_selectedIndex) <= 70 Then
                    popCoeffArray(3) = 50
                ElseIf RecordStore.IndieTaxes(_selectedIndex) >= 71 And RecordStore.IndieTaxes(_selectedIndex) <= 80 Then
                    popCoeffArray(3) = 65
                ElseIf RecordStore.IndieTaxes(_selectedIndex) >= 81 And RecordStore.IndieTaxes(_selectedIndex) <= 90 Then
                    popCoeffArray(3) = 85
                ElseIf RecordStore.IndieTaxes(_selectedIndex) >= 91 Then
                    popCoeffArray(3) = 100
                End If

                ' Same country cut as in the label branch, with the same rounding of each weight
                ' to a whole number.
                If countryCoeff >= 0 And countryCoeff <= 20 Then
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 95) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 95) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 95) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 95) / 100)
                ElseIf countryCoeff >= 21 And countryCoeff <= 30 Then
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 90) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 90) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 90) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 90) / 100)
                ElseIf countryCoeff >= 31 And countryCoeff <= 40 Then
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 75) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 75) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 75) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 75) / 100)
                ElseIf countryCoeff >= 41 And countryCoeff <= 50 Then
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 65) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 65) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 65) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 65) / 100)
                ElseIf countryCoeff >= 51 And countryCoeff <= 60 Then
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 55) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 55) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 55) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 55) / 100)
                ElseIf countryCoeff >= 61 And countryCoeff <= 70 Then
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 40) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 40) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 40) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 40) / 100)
                ElseIf countryCoeff >= 71 And countryCoeff <= 80 Then
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 25) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 25) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 25) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 25) / 100)
                ElseIf countryCoeff >= 81 And countryCoeff <= 90 Then
                    popCoeffArray(0) = popCoeffArray(0) - ((popCoeffArray(0) * 10) / 100)
                    popCoeffArray(1) = popCoeffArray(1) - ((popCoeffArray(1) * 10) / 100)
                    popCoeffArray(2) = popCoeffArray(2) - ((popCoeffArray(2) * 10) / 100)
                    popCoeffArray(3) = popCoeffArray(3) - ((popCoeffArray(3) * 10) / 100)
                ElseIf countryCoeff >= 91 Then

                End If

                ' Same 125000 quarters as the label branch, converted back to Long.
                releaseCoeffArray(0) = recordingPrice / 4
                releaseCoeffArray(1) = recordingPrice / 4
                releaseCoeffArray(2) = recordingPrice / 4
                releaseCoeffArray(3) = recordingPrice / 4

                ' Same percentage weighting of each quarter as in the label branch.
                releaseCoeffArray(0) = (releaseCoeffArray(0) * popCoeffArray(0)) / 100
                releaseCoeffArray(1) = (releaseCoeffArray(1) * popCoeffArray(1)) / 100
                releaseCoeffArray(2) = (releaseCoeffArray(2) * popCoeffArray(2)) / 100
                releaseCoeffArray(3) = (releaseCoeffArray(3) * popCoeffArray(3)) / 100

                ' Sum of the indie quarters, before the indie minimum-share floor.
                BonusReward = releaseCoeffArray(0) + releaseCoeffArray(1) + releaseCoeffArray(2) + releaseCoeffArray(3)

                If DataFileImporter.IntValueThree = 2 Then
                    If RecordStore.IndieMinimumShare(_selectedIndex) > 0 Then
                        ' The floor uses IndieMinimumShare with the same 800000 basis and upward
                        ' rounding as the label branch. A share of 5 gives 40000.
                        If (BonusReward < (Math.Ceiling(800000 * RecordStore.IndieMinimumShare(_selectedIndex)) / 100)) Then
                            BonusReward = Math.Ceiling((800000 * RecordStore.IndieMinimumShare(_selectedIndex)) / 100)
                        End If
                    End If
                End If

                ' Same display updates as the label branch: the raw bonus in ComboBox1, then the
                ' recomputed and formatted grand total.
                ComboBox1.Text = BonusReward

                GrandTotal = BaseReward + BonusReward + PrizeTotal
                GetCaptionLabel32().Content = ScoreHelpers.FormatNumber(GrandTotal)

            End If
        Catch exception As Exception
            ' Any exception thrown while computing or displaying is logged with its message and
            ' full text, and is not rethrown. Assignments made before the throw, such as
            ' BonusReward, keep their new values, so the displays can disagree with it.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & exception.Message & StringDecoder.GetString(1203339491) & exception.ToString())
        Finally
            ' Runs whether or not the calculation succeeded, clearing the local working values and
            ' releasing both arrays.
            countryCoeff = 0
            taxPrice = 0
            recordingPrice = 0
            tempCountry = 0
            releaseCoeffArray = Nothing
            popCoeffArray = Nothing
        End Try
    End Sub

End Class
