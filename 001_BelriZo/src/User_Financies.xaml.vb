' Shows a financial summary for one account at a time. It reads per-account totals from the shared
' BatchProcessor tables and writes them as formatted text into income, expense and tax labels.
' SelectedAccountIndex ties the pieces together: the Loaded handler sets it to 0, the account
' combo box moves it to the row whose code matches the chosen item, and each refresh reads that
' row. Three canvases act as tabs, and each button shows one of them and hides the other two. The
' ledger canvas lists the non-empty EntryNames, and the erase button blanks those entries and the
' matching EntryTimes.
Imports System.Threading
Imports System.Windows.Controls
Imports System.Windows.Media

Public NotInheritable Class User_Financies

#Region " Properties "
    ''' <summary>
    ''' Row index used as the first subscript of every BatchProcessor table read in this class. It
    ''' stays 0 until a combo box item matches an account code, and it keeps its last value when a
    ''' selection finds no match.
    ''' </summary>
    Dim SelectedAccountIndex As Integer = 0
#End Region

#Region " Procedures "
    ''' <summary>
    ''' Rebuilds the ledger list from BatchProcessor.EntryNames, walking indices 1000 down to 0 so
    ''' the entry at the highest index is listed first. Clearing the list first keeps a second call
    ''' from adding every entry twice.
    ''' </summary>
    Private Sub Load_BandMembers()
        'FORMAT CULTURE INFO de-DE
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim I As Integer = 0

        Try
            'CLEAR LEDGER LIST
            lLedger.Items.Clear()

            For I = 1000 To 0 Step -1
                ' The Visual Basic string = operator treats Nothing as equal to an empty string,
                ' so slots blanked by bEraseLedger_Click are skipped along with slots that were
                ' never used.
                If BatchProcessor.EntryNames(I) = "" Then
                Else
                    'POPULATE LEDGER LIST
                    lLedger.Items.Add(BatchProcessor.EntryNames(I))
                End If
            Next

        Catch ex As Exception
            ' Errors are logged and swallowed, so the list can stay partly filled if a read fails
            ' midway; the form tag and procedure name identify the source in the log.
            ScoreHelpers.WriteErrorLog("FORM= UF.FNNCS" & vbCrLf & vbCrLf & "PROCEDURE= Load_BandMembers" & vbCrLf & vbCrLf & "ERROR= " & ex.Message & vbCrLf & vbCrLf & "STACK TRACE ERROR= " & ex.ToString)
        Finally
            I = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the credit, debit and tax columns for account SelectedAccountIndex from column 2 of each
    ''' BatchProcessor table. This method, bIncome_Yearly_Click and bIncome_Month_Click fill the
    ''' same labels from the same sources. A change to one label mapping has to be made in all
    ''' three.
    ''' </summary>
    Private Sub CloseDgts()
        'FORMAT CULTURE INFO de-DE
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        ' Long holds the difference of two totals; only its sign is used to pick the label colour
        ' further down.
        Dim profitLoss As Long = 0

        Try
            lblIncome.Content = "REVENUE CREDITS"
            lblIncome.Content = "BANK LOAN"
            lblIncome.Content = "INVESTOR EQUITY"

            ' Each label is blanked before it is filled, so if a table read throws partway
            ' through, the labels after that point show nothing instead of the previous account's
            ' figures.
            lblInc_Singlesales.Content = String.Empty
            lblInc_Albumsales.Content = String.Empty
            lblInc_Advancereturns.Content = String.Empty
            lblInc_Tourincome.Content = String.Empty
            lblInc_Merchandise.Content = String.Empty
            lblInc_Studio.Content = String.Empty
            lblInc_manufacturing.Content = String.Empty
            lblInc_other.Content = String.Empty
            lblInc_BankLoan.Content = String.Empty
            lblInc_Shares.Content = String.Empty
            lblInc_Dist.Content = String.Empty
            lblInc_Totals.Content = String.Empty
            lblProfitLoss.Content = String.Empty
            lblTotalTax.Content = String.Empty

            ' This refresh and bIncome_Yearly_Click read column 2 of each table;
            ' bIncome_Month_Click reads column 0 of the same tables, and column 1 is not read
            ' anywhere in this class.
            lblInc_Singlesales.Content = ScoreHelpers.FormatNumber(BatchProcessor.DebitTotals(SelectedAccountIndex, 2))
            lblInc_Albumsales.Content = ScoreHelpers.FormatNumber(BatchProcessor.CreditTotals(SelectedAccountIndex, 2))
            lblInc_Advancereturns.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustedDebits(SelectedAccountIndex, 2))
            lblInc_Tourincome.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustedCredits(SelectedAccountIndex, 2))
            lblInc_Merchandise.Content = ScoreHelpers.FormatNumber(BatchProcessor.History09(SelectedAccountIndex, 2))
            lblInc_Studio.Content = ScoreHelpers.FormatNumber(BatchProcessor.History10(SelectedAccountIndex, 2))
            lblInc_manufacturing.Content = ScoreHelpers.FormatNumber(BatchProcessor.History11(SelectedAccountIndex, 2))
            lblInc_other.Content = ScoreHelpers.FormatNumber(BatchProcessor.ClearingDebits(SelectedAccountIndex, 2))
            lblInc_BankLoan.Content = ScoreHelpers.FormatNumber(BatchProcessor.History12(SelectedAccountIndex, 2))
            lblInc_Shares.Content = ScoreHelpers.FormatNumber(BatchProcessor.History13(SelectedAccountIndex, 2))
            lblInc_Dist.Content = ScoreHelpers.FormatNumber(BatchProcessor.History14(SelectedAccountIndex, 2))
            ' The income total comes straight from GrandTotals and is not summed from the labels
            ' above, so the figure shown depends only on that table.
            lblInc_Totals.Content = ScoreHelpers.FormatNumber(BatchProcessor.GrandTotals(SelectedAccountIndex, 2))

            lblExp_Advances.Content = String.Empty
            lblExp_signon.Content = String.Empty
            lblExp_royalty.Content = String.Empty
            lblExp_video.Content = String.Empty
            lblExp_artwork.Content = String.Empty
            lblExp_staff.Content = String.Empty
            lblExp_manufacuring.Content = String.Empty
            lblExp_studio.Content = String.Empty
            lblExp_Tour.Content = String.Empty
            lblExp_other.Content = String.Empty
            lblExp_Dist.Content = String.Empty
            lblExp_total.Content = String.Empty

            lblExp_Advances.Content = ScoreHelpers.FormatNumber(BatchProcessor.ClearingCredits(SelectedAccountIndex, 2))
            lblExp_signon.Content = ScoreHelpers.FormatNumber(BatchProcessor.History17(SelectedAccountIndex, 2))
            lblExp_royalty.Content = ScoreHelpers.FormatNumber(BatchProcessor.History18(SelectedAccountIndex, 2))
            lblExp_video.Content = ScoreHelpers.FormatNumber(BatchProcessor.AccruedCreditsFirst(SelectedAccountIndex, 2))
            lblExp_artwork.Content = ScoreHelpers.FormatNumber(BatchProcessor.AccruedCreditsSecond(SelectedAccountIndex, 2))
            lblExp_staff.Content = ScoreHelpers.FormatNumber(BatchProcessor.History22(SelectedAccountIndex, 2))
            lblExp_manufacuring.Content = ScoreHelpers.FormatNumber(BatchProcessor.History23(SelectedAccountIndex, 2))
            lblExp_studio.Content = ScoreHelpers.FormatNumber(BatchProcessor.ChargebackDebits(SelectedAccountIndex, 2))
            lblExp_Tour.Content = ScoreHelpers.FormatNumber(BatchProcessor.DepreciationLedger(SelectedAccountIndex, 2))
            lblExp_other.Content = ScoreHelpers.FormatNumber(BatchProcessor.ExpenseDebits(SelectedAccountIndex, 2))
            lblExp_BankLoan.Content = ScoreHelpers.FormatNumber(BatchProcessor.History27(SelectedAccountIndex, 2))
            lblExp_Shares.Content = ScoreHelpers.FormatNumber(BatchProcessor.History28(SelectedAccountIndex, 2))
            lblExp_Dist.Content = ScoreHelpers.FormatNumber(BatchProcessor.History29(SelectedAccountIndex, 2))
            ' The expense total likewise comes from CostLedger, and the profit or loss below uses
            ' this same value.
            lblExp_total.Content = ScoreHelpers.FormatNumber(BatchProcessor.CostLedger(SelectedAccountIndex, 2))

            lblTax_CDSingles.Content = String.Empty
            lblTax_CDAlbums.Content = String.Empty
            lblTax_DigitalSingles.Content = String.Empty
            lblTax_DigitalAlbums.Content = String.Empty
            lblTotalSalesTax.Content = String.Empty
            lblOtherTax.Content = String.Empty

            lblTax_CDSingles.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustmentLedger(SelectedAccountIndex, 2))
            lblTax_CDAlbums.Content = ScoreHelpers.FormatNumber(BatchProcessor.History32(SelectedAccountIndex, 2))
            lblTax_DigitalSingles.Content = ScoreHelpers.FormatNumber(BatchProcessor.DiscountCredits(SelectedAccountIndex, 2))
            lblTax_DigitalAlbums.Content = ScoreHelpers.FormatNumber(BatchProcessor.BonusLedger(SelectedAccountIndex, 2))
            ' The sales tax total is the sum of the four tax rows above. For example, 10 + 20 + 30
            ' + 40 = 100.
            lblTotalSalesTax.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustmentLedger(SelectedAccountIndex, 2) +
                                                                BatchProcessor.History32(SelectedAccountIndex, 2) +
                                                                BatchProcessor.DiscountCredits(SelectedAccountIndex, 2) +
                                                                BatchProcessor.BonusLedger(SelectedAccountIndex, 2))
            ' CommissionDebits is kept out of the sales tax total and is only added into the
            ' overall tax total further down.
            lblOtherTax.Content = ScoreHelpers.FormatNumber(BatchProcessor.CommissionDebits(SelectedAccountIndex, 2))

            ' Profit or loss is the income total minus the expense total. For example, 5000 - 7000
            ' = -2000, which takes the red branch.
            profitLoss = BatchProcessor.GrandTotals(SelectedAccountIndex, 2) -
                  BatchProcessor.CostLedger(SelectedAccountIndex, 2)

            ' Zero counts as profit and is shown in yellow; only a strictly negative result turns
            ' red.
            If profitLoss >= 0 Then
                lblProfitLoss.Foreground = Brushes.Yellow
            ElseIf profitLoss < 0 Then
                lblProfitLoss.Foreground = Brushes.Red
            End If

            lblProfitLoss.Content = ScoreHelpers.FormatNumber(profitLoss)

            ' Overall tax equals the sales tax total plus CommissionDebits. With the example
            ' figures above and a commission of 15, it shows 115.
            lblTotalTax.Content = ScoreHelpers.FormatNumber(BatchProcessor.CommissionDebits(SelectedAccountIndex, 2) +
                                                           BatchProcessor.AdjustmentLedger(SelectedAccountIndex, 2) +
                                                           BatchProcessor.History32(SelectedAccountIndex, 2) +
                                                           BatchProcessor.DiscountCredits(SelectedAccountIndex, 2) +
                                                           BatchProcessor.BonusLedger(SelectedAccountIndex, 2))

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("FORM= UF.FNNCS" & vbCrLf & vbCrLf & "PROCEDURE= CloseDgts" & vbCrLf & vbCrLf & "ERROR= " & ex.Message & vbCrLf & vbCrLf & "STACK TRACE ERROR= " & ex.ToString)
        Finally
            profitLoss = Nothing
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs when the control enters the visual tree. It shows column 2 figures for account 0, fills
    ''' the ledger list, loads the account codes into the combo box and opens the financial canvas.
    ''' </summary>
    Private Sub UC_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        'FORMAT CULTURE INFO de-DE
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim I As Integer = 0

        Try
            ' Resetting to 0 before CloseDgts makes the first view show the first account row,
            ' whatever the field held before.
            SelectedAccountIndex = 0
            CloseDgts()
            Load_BandMembers()

            ' Codes are read for indices 0 through RecordStore.MaxIndex, the same range
            ' lblOtherLabels_SelectionChanged searches, so each listed code can be found again
            ' there. Empty codes are skipped, so combo box positions need not match table indices;
            ' that is why the selection handler searches by text.
            For I = 0 To RecordStore.MaxIndex
                If BatchProcessor.AccountCodes(I) = "" Then
                Else
                    cboOtherlabels.Items.Add(BatchProcessor.AccountCodes(I))
                End If
            Next

            ' The financial canvas is shown first, and the other two stay hidden until their
            ' buttons are pressed.
            CFinancies.Visibility = Windows.Visibility.Visible
            CTaxes.Visibility = Windows.Visibility.Hidden
            CLedger.Visibility = Windows.Visibility.Hidden

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("FORM= UF.FNNCS" & vbCrLf & vbCrLf & "PROCEDURE= UC_Loaded" & vbCrLf & vbCrLf & "ERROR= " & ex.Message & vbCrLf & vbCrLf & "STACK TRACE ERROR= " & ex.ToString)
            ' Exit Sub still runs the Finally block before leaving.
            Exit Sub
        Finally
            I = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Besides refreshing the figures, this switches back to the financial canvas, so it also works
    ''' when the tax or ledger view is open.
    ''' </summary>
    Private Sub bIncome_Yearly_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bIncome_Yearly.Click
        'FORMAT CULTURE INFO de-DE
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim TmpAmt As Long = 0

        Try
            CFinancies.Visibility = Windows.Visibility.Visible
            CTaxes.Visibility = Windows.Visibility.Hidden
            CLedger.Visibility = Windows.Visibility.Hidden

            lblIncome.Content = "PUBLISHING MECHANICALS"
            lblIncome.Content = "BANK LOAN "
            lblIncome.Content = "INVESTOR EQUITY"

            lblInc_Singlesales.Content = String.Empty
            lblInc_Albumsales.Content = String.Empty
            lblInc_Advancereturns.Content = String.Empty
            lblInc_Tourincome.Content = String.Empty
            lblInc_Merchandise.Content = String.Empty
            lblInc_Studio.Content = String.Empty
            lblInc_manufacturing.Content = String.Empty
            lblInc_other.Content = String.Empty
            lblInc_BankLoan.Content = String.Empty
            lblInc_Shares.Content = String.Empty
            lblInc_Dist.Content = String.Empty
            lblInc_Totals.Content = String.Empty
            lblProfitLoss.Content = String.Empty
            lblTotalTax.Content = String.Empty

            ' Column 2 again, so after this click the figures match those CloseDgts shows on load
            ' or on an account change.
            lblInc_Singlesales.Content = ScoreHelpers.FormatNumber(BatchProcessor.DebitTotals(SelectedAccountIndex, 2))
            lblInc_Albumsales.Content = ScoreHelpers.FormatNumber(BatchProcessor.CreditTotals(SelectedAccountIndex, 2))
            lblInc_Advancereturns.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustedDebits(SelectedAccountIndex, 2))
            lblInc_Tourincome.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustedCredits(SelectedAccountIndex, 2))
            lblInc_Merchandise.Content = ScoreHelpers.FormatNumber(BatchProcessor.History09(SelectedAccountIndex, 2))
            lblInc_Studio.Content = ScoreHelpers.FormatNumber(BatchProcessor.History10(SelectedAccountIndex, 2))
            lblInc_manufacturing.Content = ScoreHelpers.FormatNumber(BatchProcessor.History11(SelectedAccountIndex, 2))
            lblInc_other.Content = ScoreHelpers.FormatNumber(BatchProcessor.ClearingDebits(SelectedAccountIndex, 2))
            lblInc_BankLoan.Content = ScoreHelpers.FormatNumber(BatchProcessor.History12(SelectedAccountIndex, 2))
            lblInc_Shares.Content = ScoreHelpers.FormatNumber(BatchProcessor.History13(SelectedAccountIndex, 2))
            lblInc_Dist.Content = ScoreHelpers.FormatNumber(BatchProcessor.History14(SelectedAccountIndex, 2))
            lblInc_Totals.Content = ScoreHelpers.FormatNumber(BatchProcessor.GrandTotals(SelectedAccountIndex, 2))

            lblExp_Advances.Content = String.Empty
            lblExp_signon.Content = String.Empty
            lblExp_royalty.Content = String.Empty
            lblExp_video.Content = String.Empty
            lblExp_artwork.Content = String.Empty
            lblExp_staff.Content = String.Empty
            lblExp_manufacuring.Content = String.Empty
            lblExp_studio.Content = String.Empty
            lblExp_Tour.Content = String.Empty
            lblExp_other.Content = String.Empty
            lblExp_BankLoan.Content = String.Empty
            lblExp_Shares.Content = String.Empty
            lblExp_Dist.Content = String.Empty
            lblExp_total.Content = String.Empty

            lblExp_Advances.Content = ScoreHelpers.FormatNumber(BatchProcessor.ClearingCredits(SelectedAccountIndex, 2))
            lblExp_signon.Content = ScoreHelpers.FormatNumber(BatchProcessor.History17(SelectedAccountIndex, 2))
            lblExp_royalty.Content = ScoreHelpers.FormatNumber(BatchProcessor.History18(SelectedAccountIndex, 2))
            lblExp_video.Content = ScoreHelpers.FormatNumber(BatchProcessor.AccruedCreditsFirst(SelectedAccountIndex, 2))
            lblExp_artwork.Content = ScoreHelpers.FormatNumber(BatchProcessor.AccruedCreditsSecond(SelectedAccountIndex, 2))
            lblExp_staff.Content = ScoreHelpers.FormatNumber(BatchProcessor.History22(SelectedAccountIndex, 2))
            lblExp_manufacuring.Content = ScoreHelpers.FormatNumber(BatchProcessor.History23(SelectedAccountIndex, 2))
            lblExp_studio.Content = ScoreHelpers.FormatNumber(BatchProcessor.ChargebackDebits(SelectedAccountIndex, 2))
            lblExp_Tour.Content = ScoreHelpers.FormatNumber(BatchProcessor.DepreciationLedger(SelectedAccountIndex, 2))
            lblExp_other.Content = ScoreHelpers.FormatNumber(BatchProcessor.ExpenseDebits(SelectedAccountIndex, 2))
            lblExp_BankLoan.Content = ScoreHelpers.FormatNumber(BatchProcessor.History27(SelectedAccountIndex, 2))
            lblExp_Shares.Content = ScoreHelpers.FormatNumber(BatchProcessor.History28(SelectedAccountIndex, 2))
            lblExp_Dist.Content = ScoreHelpers.FormatNumber(BatchProcessor.History29(SelectedAccountIndex, 2))
            lblExp_total.Content = ScoreHelpers.FormatNumber(BatchProcessor.CostLedger(SelectedAccountIndex, 2))

            lblTax_CDSingles.Content = String.Empty
            lblTax_CDAlbums.Content = String.Empty
            lblTax_DigitalSingles.Content = String.Empty
            lblTax_DigitalAlbums.Content = String.Empty
            lblTotalSalesTax.Content = String.Empty
            lblOtherTax.Content = String.Empty

            lblTax_CDSingles.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustmentLedger(SelectedAccountIndex, 2))
            lblTax_CDAlbums.Content = ScoreHelpers.FormatNumber(BatchProcessor.History32(SelectedAccountIndex, 2))
            lblTax_DigitalSingles.Content = ScoreHelpers.FormatNumber(BatchProcessor.DiscountCredits(SelectedAccountIndex, 2))
            lblTax_DigitalAlbums.Content = ScoreHelpers.FormatNumber(BatchProcessor.BonusLedger(SelectedAccountIndex, 2))
            lblTotalSalesTax.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustmentLedger(SelectedAccountIndex, 2) +
                                                                BatchProcessor.History32(SelectedAccountIndex, 2) +
                                                                BatchProcessor.DiscountCredits(SelectedAccountIndex, 2) +
                                                                BatchProcessor.BonusLedger(SelectedAccountIndex, 2))
            lblOtherTax.Content = ScoreHelpers.FormatNumber(BatchProcessor.CommissionDebits(SelectedAccountIndex, 2))

            ' Same sign rule as CloseDgts: zero or more shows yellow, below zero shows red.
            TmpAmt = BatchProcessor.GrandTotals(SelectedAccountIndex, 2) -
                     BatchProcessor.CostLedger(SelectedAccountIndex, 2)

            If TmpAmt >= 0 Then
                lblProfitLoss.Foreground = Brushes.Yellow
            ElseIf TmpAmt < 0 Then
                lblProfitLoss.Foreground = Brushes.Red
            End If

            lblProfitLoss.Content = ScoreHelpers.FormatNumber(TmpAmt)

            lblTotalTax.Content = ScoreHelpers.FormatNumber(BatchProcessor.CommissionDebits(SelectedAccountIndex, 2) +
                                                           BatchProcessor.AdjustmentLedger(SelectedAccountIndex, 2) +
                                                           BatchProcessor.History32(SelectedAccountIndex, 2) +
                                                           BatchProcessor.DiscountCredits(SelectedAccountIndex, 2) +
                                                           BatchProcessor.BonusLedger(SelectedAccountIndex, 2))

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("FORM= UF.FNNCS" & vbCrLf & vbCrLf & "PROCEDURE= bIncome_Yearly_Click" & vbCrLf & vbCrLf & "ERROR= " & ex.Message & vbCrLf & vbCrLf & "STACK TRACE ERROR= " & ex.ToString)
        Finally
            TmpAmt = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same labels, order and colour rule as the yearly handler, but every table is read at column
    ''' 0.
    ''' </summary>
    Private Sub bIncome_Month_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bIncome_Month.Click
        'FORMAT CULTURE INFO de-DE
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim TmpAmt As Long = 0

        Try
            CFinancies.Visibility = Windows.Visibility.Visible
            CTaxes.Visibility = Windows.Visibility.Hidden
            CLedger.Visibility = Windows.Visibility.Hidden

            lblIncome.Content = "P/G PAYMENTS"
            lblIncome.Content = "BANK LOAN "
            lblIncome.Content = "INVESTOR EQUITY"

            lblInc_Singlesales.Content = String.Empty
            lblInc_Albumsales.Content = String.Empty
            lblInc_Advancereturns.Content = String.Empty
            lblInc_Tourincome.Content = String.Empty
            lblInc_Merchandise.Content = String.Empty
            lblInc_Studio.Content = String.Empty
            lblInc_manufacturing.Content = String.Empty
            lblInc_other.Content = String.Empty
            lblInc_BankLoan.Content = String.Empty
            lblInc_Shares.Content = String.Empty
            lblInc_Dist.Content = String.Empty
            lblInc_Totals.Content = String.Empty
            lblProfitLoss.Content = String.Empty
            lblTotalTax.Content = String.Empty

            ' Column 0 is used for every table in this handler, including the totals behind profit
            ' or loss and overall tax.
            lblInc_Singlesales.Content = ScoreHelpers.FormatNumber(BatchProcessor.DebitTotals(SelectedAccountIndex, 0))
            lblInc_Albumsales.Content = ScoreHelpers.FormatNumber(BatchProcessor.CreditTotals(SelectedAccountIndex, 0))
            lblInc_Advancereturns.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustedDebits(SelectedAccountIndex, 0))
            lblInc_Tourincome.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustedCredits(SelectedAccountIndex, 0))
            lblInc_Merchandise.Content = ScoreHelpers.FormatNumber(BatchProcessor.History09(SelectedAccountIndex, 0))
            lblInc_Studio.Content = ScoreHelpers.FormatNumber(BatchProcessor.History10(SelectedAccountIndex, 0))
            lblInc_manufacturing.Content = ScoreHelpers.FormatNumber(BatchProcessor.History11(SelectedAccountIndex, 0))
            lblInc_other.Content = ScoreHelpers.FormatNumber(BatchProcessor.ClearingDebits(SelectedAccountIndex, 0))
            lblInc_BankLoan.Content = ScoreHelpers.FormatNumber(BatchProcessor.History12(SelectedAccountIndex, 0))
            lblInc_Shares.Content = ScoreHelpers.FormatNumber(BatchProcessor.History13(SelectedAccountIndex, 0))
            lblInc_Dist.Content = ScoreHelpers.FormatNumber(BatchProcessor.History14(SelectedAccountIndex, 0))
            lblInc_Totals.Content = ScoreHelpers.FormatNumber(BatchProcessor.GrandTotals(SelectedAccountIndex, 0))

            lblExp_Advances.Content = String.Empty
            lblExp_signon.Content = String.Empty
            lblExp_royalty.Content = String.Empty
            lblExp_video.Content = String.Empty
            lblExp_artwork.Content = String.Empty
            lblExp_staff.Content = String.Empty
            lblExp_manufacuring.Content = String.Empty
            lblExp_studio.Content = String.Empty
            lblExp_Tour.Content = String.Empty
            lblExp_other.Content = String.Empty
            lblExp_BankLoan.Content = String.Empty
            lblExp_Shares.Content = String.Empty
            lblExp_total.Content = String.Empty
            lblExp_Dist.Content = String.Empty

            lblExp_Advances.Content = ScoreHelpers.FormatNumber(BatchProcessor.ClearingCredits(SelectedAccountIndex, 0))
            lblExp_signon.Content = ScoreHelpers.FormatNumber(BatchProcessor.History17(SelectedAccountIndex, 0))
            lblExp_royalty.Content = ScoreHelpers.FormatNumber(BatchProcessor.History18(SelectedAccountIndex, 0))
            lblExp_video.Content = ScoreHelpers.FormatNumber(BatchProcessor.AccruedCreditsFirst(SelectedAccountIndex, 0))
            lblExp_artwork.Content = ScoreHelpers.FormatNumber(BatchProcessor.AccruedCreditsSecond(SelectedAccountIndex, 0))
            lblExp_staff.Content = ScoreHelpers.FormatNumber(BatchProcessor.History22(SelectedAccountIndex, 0))
            lblExp_manufacuring.Content = ScoreHelpers.FormatNumber(BatchProcessor.History23(SelectedAccountIndex, 0))
            lblExp_studio.Content = ScoreHelpers.FormatNumber(BatchProcessor.ChargebackDebits(SelectedAccountIndex, 0))
            lblExp_Tour.Content = ScoreHelpers.FormatNumber(BatchProcessor.DepreciationLedger(SelectedAccountIndex, 0))
            lblExp_other.Content = ScoreHelpers.FormatNumber(BatchProcessor.ExpenseDebits(SelectedAccountIndex, 0))
            lblExp_BankLoan.Content = ScoreHelpers.FormatNumber(BatchProcessor.History27(SelectedAccountIndex, 0))
            lblExp_Shares.Content = ScoreHelpers.FormatNumber(BatchProcessor.History28(SelectedAccountIndex, 0))
            lblExp_Dist.Content = ScoreHelpers.FormatNumber(BatchProcessor.History29(SelectedAccountIndex, 0))
            lblExp_total.Content = ScoreHelpers.FormatNumber(BatchProcessor.CostLedger(SelectedAccountIndex, 0))

            lblTax_CDSingles.Content = String.Empty
            lblTax_CDAlbums.Content = String.Empty
            lblTax_DigitalSingles.Content = String.Empty
            lblTax_DigitalAlbums.Content = String.Empty
            lblTotalSalesTax.Content = String.Empty
            lblOtherTax.Content = String.Empty

            lblTax_CDSingles.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustmentLedger(SelectedAccountIndex, 0))
            lblTax_CDAlbums.Content = ScoreHelpers.FormatNumber(BatchProcessor.History32(SelectedAccountIndex, 0))
            lblTax_DigitalSingles.Content = ScoreHelpers.FormatNumber(BatchProcessor.DiscountCredits(SelectedAccountIndex, 0))
            lblTax_DigitalAlbums.Content = ScoreHelpers.FormatNumber(BatchProcessor.BonusLedger(SelectedAccountIndex, 0))
            lblTotalSalesTax.Content = ScoreHelpers.FormatNumber(BatchProcessor.AdjustmentLedger(SelectedAccountIndex, 0) +
                                                                BatchProcessor.History32(SelectedAccountIndex, 0) +
                                                                BatchProcessor.DiscountCredits(SelectedAccountIndex, 0) +
                                                                BatchProcessor.BonusLedger(SelectedAccountIndex, 0))
            lblOtherTax.Content = ScoreHelpers.FormatNumber(BatchProcessor.CommissionDebits(SelectedAccountIndex, 0))

            ' For example, if column 0 holds 1200 income and 1500 cost, the result is -300 and the
            ' label turns red.
            TmpAmt = BatchProcessor.GrandTotals(SelectedAccountIndex, 0) -
                     BatchProcessor.CostLedger(SelectedAccountIndex, 0)

            If TmpAmt >= 0 Then
                lblProfitLoss.Foreground = Brushes.Yellow
            ElseIf TmpAmt < 0 Then
                lblProfitLoss.Foreground = Brushes.Red
            End If

            lblProfitLoss.Content = ScoreHelpers.FormatNumber(TmpAmt)

            lblTotalTax.Content = ScoreHelpers.FormatNumber(BatchProcessor.CommissionDebits(SelectedAccountIndex, 0) +
                                                           BatchProcessor.AdjustmentLedger(SelectedAccountIndex, 0) +
                                                           BatchProcessor.History32(SelectedAccountIndex, 0) +
                                                           BatchProcessor.DiscountCredits(SelectedAccountIndex, 0) +
                                                           BatchProcessor.BonusLedger(SelectedAccountIndex, 0))

        Catch ex As Exception
            ' Log entries name the procedure, which tells monthly and yearly failures apart since
            ' both fill the same labels.
            ScoreHelpers.WriteErrorLog("FORM= UF.FNNCS" & vbCrLf & vbCrLf & "PROCEDURE= bIncome_Month_Click" & vbCrLf & vbCrLf & "ERROR= " & ex.Message & vbCrLf & vbCrLf & "STACK TRACE ERROR= " & ex.ToString)
        Finally
            TmpAmt = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Maps the chosen combo box text back to a table row and refreshes the labels for that row.
    ''' </summary>
    Private Sub lblOtherLabels_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboOtherlabels.SelectionChanged
        'FORMAT CULTURE INFO de-DE
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim accountIndex As Integer = 0

        Try
            ' The IsLoaded check stops selection events that arrive before the control is loaded
            ' from running the lookup.
            If IsLoaded Then
                'SELECT LABEL
                For accountIndex = 0 To RecordStore.MaxIndex
                    ' Matching is by text, and Exit For stops at the first match, so if two rows
                    ' share a code the lower index wins. With no match, the index and the labels
                    ' stay as they were. A Nothing SelectedItem throws here and is only logged.
                    If BatchProcessor.AccountCodes(accountIndex) = cboOtherlabels.SelectedItem.ToString Then
                        SelectedAccountIndex = accountIndex
                        ' CloseDgts reads column 2, so picking an account while the monthly
                        ' figures are shown replaces them with column 2 values.
                        CloseDgts()
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("FORM= UF.FNNCS" & vbCrLf & vbCrLf & "PROCEDURE= lblOtherLabels_SelectionChanged" & vbCrLf & vbCrLf & "ERROR= " & ex.Message & vbCrLf & vbCrLf & "STACK TRACE ERROR= " & ex.ToString)
        Finally
            accountIndex = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the tax canvas and shows the twelve RecordStore rates, each followed by a
    ''' percent sign. There is no Try block here, so an exception goes to the caller.
    ''' </summary>
    Private Sub bViewTaxes_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bViewTaxes.Click
        CFinancies.Visibility = Windows.Visibility.Hidden
        CTaxes.Visibility = Windows.Visibility.Visible
        CLedger.Visibility = Windows.Visibility.Hidden

        ' The & operator converts each number with the current thread culture. This handler does
        ' not set the culture itself, so it uses whatever the thread last had, such as de-DE after
        ' UC_Loaded ran, in which case a fractional rate shows with a comma.
        lblVatNA.Content = RecordStore.VatRateNA & "%"
        lblVatuk.Content = RecordStore.VatRateUK & "%"
        lblVatEurope.Content = RecordStore.VatRateEurope & "%"
        lblVatasia.Content = RecordStore.VatRateAsia & "%"

        lblIncomeNA.Content = RecordStore.IncomeTaxNA & "%"
        lblIncomeUK.Content = RecordStore.IncomeTaxUK & "%"
        lblIncomeEurope.Content = RecordStore.IncomeTaxEurope & "%"
        lblIncomeAsia.Content = RecordStore.IncomeTaxAsia & "%"

        lblCorpNA.Content = RecordStore.CorpTaxNA & "%"
        lblCorpUK.Content = RecordStore.CorpTaxUK & "%"
        lblCorpEurope.Content = RecordStore.CorpTaxEurope & "%"
        lblCorpAsia.Content = RecordStore.CorpTaxAsia & "%"

    End Sub

    ''' <summary>
    ''' Only toggles visibility; the list contents are the ones loaded in UC_Loaded or cleared by
    ''' the erase button, and nothing is reloaded here.
    ''' </summary>
    Private Sub bLedger_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bLedger.Click
        CFinancies.Visibility = Windows.Visibility.Hidden
        CTaxes.Visibility = Windows.Visibility.Hidden
        CLedger.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' Blanks ledger slots 0 through 1000, the same range Load_BandMembers reads, then empties the
    ''' visible list. Account totals in the other BatchProcessor tables are not touched.
    ''' </summary>
    Private Sub bEraseLedger_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles bEraseLedger.Click
        'FORMAT CULTURE INFO de-DE
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE", True)

        Dim I As Integer = 0

        Try
            For I = 0 To 1000
                BatchProcessor.EntryNames(I) = Nothing
                ' New Date is the default DateTime value, midnight on 1 January of year 1, used
                ' here as the empty time stamp.
                BatchProcessor.EntryTimes(I) = New Date
            Next

            ' The list is cleared directly rather than reloaded, since every slot it would read is
            ' now Nothing.
            lLedger.Items.Clear()
            ' The message box blocks until it is dismissed. If the loop throws before this line,
            ' no message appears and only the log records the failure.
            MsgBox("FINANCIAL INFORMATION HAS BEEN WIPED.")

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("FORM= UF.FNNCS" & vbCrLf & vbCrLf & "PROCEDURE= bEraseLedger_Click" & vbCrLf & vbCrLf & "ERROR= " & ex.Message & vbCrLf & vbCrLf & "STACK TRACE ERROR= " & ex.ToString)
        Finally
            I = Nothing
        End Try
    End Sub
End Class
