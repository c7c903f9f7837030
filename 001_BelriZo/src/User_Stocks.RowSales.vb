' Handles the eight per-row sell buttons of the stock panel. Each handler asks the user to confirm
' and then moves the row's SaleShares count between the shared UnitSlot3(0) and UnitSlot4(0)
' totals. It also records the row's label and running count in the BatchProcessor grids and posts
' a transaction keyed by that row's StockCodes entry. The handlers differ only in row index 1 to 8
' and the label they read. After a confirmed sale, every label pair is blanked and PopulateList
' then RefreshSummary rebuild the view from the changed state. HeldShares and SaleShares must
' already hold the row counts, since nothing here fills them.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_Stocks
    Inherits UserControl

    ''' <summary>
    ''' Sells row 1, reading label TXT_Stock_Company_NORVIVEL_COMaths, slot 1 of HeldShares,
    ''' SaleShares and StockCodes, and column 1 of the grids. Example: with HeldShares(1)=12 and
    ''' SaleShares(1)=5, answering Yes turns UnitSlot3(0) 40 into 35, UnitSlot4(0) 0 into 5 and
    ''' UnitValueGrid(0,1) 0 into 5.
    ''' </summary>
    Private Sub SellFirstRow(sender As Object, e As RoutedEventArgs) Handles SellFirstRowButton.Click
        ' The thread culture is replaced on every click, before any dialog or number formatting,
        ' and is never restored, so it stays in force for later work on this UI thread. The True
        ' argument lets the user's system overrides apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' The UI culture is set separately because it governs resource lookup, while
        ' CurrentCulture governs number and date formatting. Both get the same culture name.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim resultq As MsgBoxResult
        Try
            ' Both counts must be strictly positive. Zero or a negative value in either one skips
            ' the sale silently, with no dialog. VB's And evaluates both sides, so both array
            ' reads always happen.
            If HeldShares(1) > 0 And SaleShares(1) > 0 Then
                msg = StringDecoder.GetString(1203264298)
                ' The flags are distinct bits, so adding them equals combining them with Or.
                ' DefaultButton2 makes No the focused button, so pressing Enter declines the sale.
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                title = StringDecoder.GetString(1203309703)
                resultq = MsgBox(msg, style, title)
                ' Only an explicit Yes proceeds. A No leaves every total, grid cell and label
                ' untouched.
                If resultq = MsgBoxResult.Yes Then
                    ' The two totals at index 0 move by the same count in opposite directions, so
                    ' their sum is unchanged. For example, 40 and 0 with a sale of 5 become 35 and
                    ' 5, still 40 together.
                    BatchProcessor.UnitSlot3(0) -= SaleShares(1)
                    BatchProcessor.UnitSlot4(0) += SaleShares(1)
                    ' The text cell is overwritten with the current label on each sale, while the
                    ' value cell beside it accumulates. Repeated sales from this row therefore
                    ' keep one name and a running count.
                    BatchProcessor.UnitTextGrid(0, 1) = TXT_Stock_Company_NORVIVEL_COMaths.Content
                    BatchProcessor.UnitValueGrid(0, 1) += SaleShares(1)
                    ' The transaction is posted after the in-memory updates. The description joins
                    ' a decoded prefix with the label content; CStr of a Nothing label gives
                    ' Nothing, which & treats as an empty string.
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325341), StockCodes(1), String.Empty, StringDecoder.GetString(1203264755) & CStr(TXT_Stock_Company_NORVIVEL_COMaths.Content))
                    ' This notice is modal, so the labels below are not blanked until the user
                    ' dismisses it.
                    MsgBox(StringDecoder.GetString(1203264664))

                    ' All nine quantity and value label pairs are blanked, not only row 1's, so no
                    ' figure shown for any row survives a sale.
                    TXT_Quantity_COM1.Content = String.Empty
                    TXT_Value_COM1.Content = String.Empty
                    TXT_Quantity_COM2.Content = String.Empty
                    TXT_Value_COM2.Content = String.Empty
                    TXT_Quantity_COM3.Content = String.Empty
                    TXT_Value_COM3.Content = String.Empty
                    TXT_Quantity_COM4.Content = String.Empty
                    TXT_Value_COM4.Content = String.Empty
                    TXT_Quantity_COM5.Content = String.Empty
                    TXT_Value_COM5.Content = String.Empty
                    TXT_Quantity_COM6.Content = String.Empty
                    TXT_Value_COM6.Content = String.Empty
                    TXT_Quantity_COM7.Content = String.Empty
                    TXT_Value_COM7.Content = String.Empty
                    TXT_Quantity_COM8.Content = String.Empty
                    TXT_Value_COM8.Content = String.Empty
                    TXT_Quantity_COM9.Content = String.Empty
                    TXT_Value_COM9.Content = String.Empty

                    ' The refresh calls come after the blanking, so anything they write into these
                    ' labels is not erased. PopulateList runs before RefreshSummary.
                    PopulateList()
                    RefreshSummary()

                End If
            End If
        Catch ex As Exception
            ' Any exception from the guard, the dialogs, the BatchProcessor updates or the refresh
            ' calls ends here and is only logged. Changes made before the failing step stay
            ' applied, because nothing here reverts them.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            msg = Nothing
            title = Nothing
            style = Nothing
            resultq = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Row 2 counterpart of SellFirstRow, reading TXT_Stock_Company_COMEnergie and slot and column
    ''' 2. Example: a confirmed sale of 3 after an earlier one of 4 leaves UnitValueGrid(0,2) at 7,
    ''' while UnitTextGrid(0,2) just receives the label again.
    ''' </summary>
    Private Sub SellSecondRow(sender As Object, e As RoutedEventArgs) Handles SellSecondRowButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim resultq As MsgBoxResult
        Try
            ' Index 2 selects this row in both count arrays. A row that holds nothing, or has no
            ' sale amount set, makes the button do nothing.
            If HeldShares(2) > 0 And SaleShares(2) > 0 Then
                msg = StringDecoder.GetString(1203264298)
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                title = StringDecoder.GetString(1203309703)
                ' MsgBox blocks until it is answered, so no BatchProcessor state changes while the
                ' question is open.
                resultq = MsgBox(msg, style, title)
                If resultq = MsgBoxResult.Yes Then
                    ' This is the same index 0 as in every other handler, so sales from different
                    ' rows all draw on one shared pair of totals.
                    BatchProcessor.UnitSlot3(0) -= SaleShares(2)
                    BatchProcessor.UnitSlot4(0) += SaleShares(2)
                    BatchProcessor.UnitTextGrid(0, 2) = TXT_Stock_Company_COMEnergie.Content
                    BatchProcessor.UnitValueGrid(0, 2) += SaleShares(2)
                    ' StockCodes(2) identifies the row in the posted record. The fourth argument
                    ' is always an empty string in these handlers.
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325341), StockCodes(2), String.Empty, StringDecoder.GetString(1203264755) & CStr(TXT_Stock_Company_COMEnergie.Content))
                    MsgBox(StringDecoder.GetString(1203264664))

                    ' Blanking happens only after a confirmed sale. A declined dialog leaves the
                    ' labels as they were.
                    TXT_Quantity_COM1.Content = String.Empty
                    TXT_Value_COM1.Content = String.Empty
                    TXT_Quantity_COM2.Content = String.Empty
                    TXT_Value_COM2.Content = String.Empty
                    TXT_Quantity_COM3.Content = String.Empty
                    TXT_Value_COM3.Content = String.Empty
                    TXT_Quantity_COM4.Content = String.Empty
                    TXT_Value_COM4.Content = String.Empty
                    TXT_Quantity_COM5.Content = String.Empty
                    TXT_Value_COM5.Content = String.Empty
                    TXT_Quantity_COM6.Content = String.Empty
                    TXT_Value_COM6.Content = String.Empty
                    TXT_Quantity_COM7.Content = String.Empty
                    TXT_Value_COM7.Content = String.Empty
                    TXT_Quantity_COM8.Content = String.Empty
                    TXT_Value_COM8.Content = String.Empty
                    TXT_Quantity_COM9.Content = String.Empty
                    TXT_Value_COM9.Content = String.Empty

                    PopulateList()
                    RefreshSummary()

                End If
            End If
        Catch ex As Exception
            ' The logged text joins a decoded prefix, the short message, a decoded separator and
            ' the full ToString output with its stack trace.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            msg = Nothing
            title = Nothing
            style = Nothing
            resultq = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Row 3 variant for TXT_Stock_Company_COMMunication. With HeldShares(3)=0 and SaleShares(3)=8,
    ''' the guard fails and the method returns with no dialog. With HeldShares(3)=6, SaleShares(3)=2
    ''' and Yes, 2 is subtracted from UnitSlot3(0) and added to UnitSlot4(0) and UnitValueGrid(0,3).
    ''' </summary>
    Private Sub SellThirdRow(sender As Object, e As RoutedEventArgs) Handles SellThirdRowButton.Click
        ' The culture is set before the Try, so a failure to build the CultureInfo is not caught
        ' by the logging below and propagates out of the click handler.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim resultq As MsgBoxResult
        Try
            If HeldShares(3) > 0 And SaleShares(3) > 0 Then
                msg = StringDecoder.GetString(1203264298)
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                title = StringDecoder.GetString(1203309703)
                resultq = MsgBox(msg, style, title)
                If resultq = MsgBoxResult.Yes Then
                    BatchProcessor.UnitSlot3(0) -= SaleShares(3)
                    BatchProcessor.UnitSlot4(0) += SaleShares(3)
                    ' Column 3 of both grids pairs the label with this row's running sold count.
                    ' Row 0 is the only grid row these handlers write.
                    BatchProcessor.UnitTextGrid(0, 3) = TXT_Stock_Company_COMMunication.Content
                    BatchProcessor.UnitValueGrid(0, 3) += SaleShares(3)
                    ' The second and fifth arguments use the same decoded strings as every other
                    ' handler; only the StockCodes index and the label vary.
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325341), StockCodes(3), String.Empty, StringDecoder.GetString(1203264755) & CStr(TXT_Stock_Company_COMMunication.Content))
                    MsgBox(StringDecoder.GetString(1203264664))

                    TXT_Quantity_COM1.Content = String.Empty
                    TXT_Value_COM1.Content = String.Empty
                    TXT_Quantity_COM2.Content = String.Empty
                    TXT_Value_COM2.Content = String.Empty
                    TXT_Quantity_COM3.Content = String.Empty
                    TXT_Value_COM3.Content = String.Empty
                    TXT_Quantity_COM4.Content = String.Empty
                    TXT_Value_COM4.Content = String.Empty
                    TXT_Quantity_COM5.Content = String.Empty
                    TXT_Value_COM5.Content = String.Empty
                    TXT_Quantity_COM6.Content = String.Empty
                    TXT_Value_COM6.Content = String.Empty
                    TXT_Quantity_COM7.Content = String.Empty
                    TXT_Value_COM7.Content = String.Empty
                    TXT_Quantity_COM8.Content = String.Empty
                    TXT_Value_COM8.Content = String.Empty
                    TXT_Quantity_COM9.Content = String.Empty
                    TXT_Value_COM9.Content = String.Empty

                    ' PopulateList and RefreshSummary see the already updated BatchProcessor
                    ' state, because they run after PostTransaction.
                    PopulateList()
                    RefreshSummary()

                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            msg = Nothing
            title = Nothing
            style = Nothing
            resultq = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Row 4 variant for TXT_Stock_Company_COMPharm, using index 4 in the row arrays and column 4
    ''' in the grids. The order is the same as in the other rows: guard, confirm, totals, grids,
    ''' posting, notice, blanking, refresh.
    ''' </summary>
    Private Sub SellFourthRow(sender As Object, e As RoutedEventArgs) Handles SellFourthRowButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim resultq As MsgBoxResult
        Try
            ' An index past the end of HeldShares or SaleShares throws here and is logged by the
            ' Catch, not shown to the user.
            If HeldShares(4) > 0 And SaleShares(4) > 0 Then
                msg = StringDecoder.GetString(1203264298)
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                title = StringDecoder.GetString(1203309703)
                resultq = MsgBox(msg, style, title)
                If resultq = MsgBoxResult.Yes Then
                    ' Example with a sale of 10: UnitSlot3(0) goes from 100 to 90 and UnitSlot4(0)
                    ' from 25 to 35.
                    BatchProcessor.UnitSlot3(0) -= SaleShares(4)
                    BatchProcessor.UnitSlot4(0) += SaleShares(4)
                    BatchProcessor.UnitTextGrid(0, 4) = TXT_Stock_Company_COMPharm.Content
                    BatchProcessor.UnitValueGrid(0, 4) += SaleShares(4)
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325341), StockCodes(4), String.Empty, StringDecoder.GetString(1203264755) & CStr(TXT_Stock_Company_COMPharm.Content))
                    ' This notice has no title or style, so it is a plain OK box. It is reached
                    ' only after Yes and only if the posting did not throw.
                    MsgBox(StringDecoder.GetString(1203264664))

                    TXT_Quantity_COM1.Content = String.Empty
                    TXT_Value_COM1.Content = String.Empty
                    TXT_Quantity_COM2.Content = String.Empty
                    TXT_Value_COM2.Content = String.Empty
                    TXT_Quantity_COM3.Content = String.Empty
                    TXT_Value_COM3.Content = String.Empty
                    TXT_Quantity_COM4.Content = String.Empty
                    TXT_Value_COM4.Content = String.Empty
                    TXT_Quantity_COM5.Content = String.Empty
                    TXT_Value_COM5.Content = String.Empty
                    TXT_Quantity_COM6.Content = String.Empty
                    TXT_Value_COM6.Content = String.Empty
                    TXT_Quantity_COM7.Content = String.Empty
                    TXT_Value_COM7.Content = String.Empty
                    TXT_Quantity_COM8.Content = String.Empty
                    TXT_Value_COM8.Content = String.Empty
                    TXT_Quantity_COM9.Content = String.Empty
                    TXT_Value_COM9.Content = String.Empty

                    PopulateList()
                    RefreshSummary()

                End If
            End If
        Catch ex As Exception
            ' The handler returns normally after logging, so the button stays usable for another
            ' attempt.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            msg = Nothing
            title = Nothing
            style = Nothing
            resultq = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Row 5 variant for TXT_Stock_Company_Inform_Online, writing column 5 of the grids and posting
    ''' under StockCodes(5).
    ''' </summary>
    Private Sub SellFifthRow(sender As Object, e As RoutedEventArgs) Handles SellFifthRowButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim resultq As MsgBoxResult
        Try
            ' Only the sign is checked. The sale amount is then used as is, so a SaleShares(5) of
            ' 3 moves exactly 3 units in each update below.
            If HeldShares(5) > 0 And SaleShares(5) > 0 Then
                msg = StringDecoder.GetString(1203264298)
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                title = StringDecoder.GetString(1203309703)
                resultq = MsgBox(msg, style, title)
                If resultq = MsgBoxResult.Yes Then
                    BatchProcessor.UnitSlot3(0) -= SaleShares(5)
                    BatchProcessor.UnitSlot4(0) += SaleShares(5)
                    ' The label's Content is stored as it is, without CStr, whereas the posting
                    ' below converts it with CStr.
                    BatchProcessor.UnitTextGrid(0, 5) = TXT_Stock_Company_Inform_Online.Content
                    BatchProcessor.UnitValueGrid(0, 5) += SaleShares(5)
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325341), StockCodes(5), String.Empty, StringDecoder.GetString(1203264755) & CStr(TXT_Stock_Company_Inform_Online.Content))
                    MsgBox(StringDecoder.GetString(1203264664))

                    ' The blanking is the same for all nine pairs whichever row was sold, so the
                    ' row's own quantity and value are cleared along with the others.
                    TXT_Quantity_COM1.Content = String.Empty
                    TXT_Value_COM1.Content = String.Empty
                    TXT_Quantity_COM2.Content = String.Empty
                    TXT_Value_COM2.Content = String.Empty
                    TXT_Quantity_COM3.Content = String.Empty
                    TXT_Value_COM3.Content = String.Empty
                    TXT_Quantity_COM4.Content = String.Empty
                    TXT_Value_COM4.Content = String.Empty
                    TXT_Quantity_COM5.Content = String.Empty
                    TXT_Value_COM5.Content = String.Empty
                    TXT_Quantity_COM6.Content = String.Empty
                    TXT_Value_COM6.Content = String.Empty
                    TXT_Quantity_COM7.Content = String.Empty
                    TXT_Value_COM7.Content = String.Empty
                    TXT_Quantity_COM8.Content = String.Empty
                    TXT_Value_COM8.Content = String.Empty
                    TXT_Quantity_COM9.Content = String.Empty
                    TXT_Value_COM9.Content = String.Empty

                    PopulateList()
                    RefreshSummary()

                End If
            End If
        Catch ex As Exception
            ' The exception is swallowed after logging. Any sale steps that already ran, such as
            ' the total changes, are not undone.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            msg = Nothing
            title = Nothing
            style = Nothing
            resultq = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Row 6 variant for TXT_Stock_Company_Servers_Online, using slot 6 and grid column 6.
    ''' </summary>
    Private Sub SellSixthRow(sender As Object, e As RoutedEventArgs) Handles SellSixthRowButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim resultq As MsgBoxResult
        Try
            ' Example: HeldShares(6)=4 and SaleShares(6)=0 fails the guard, so clicking before a
            ' sale amount is set does nothing.
            If HeldShares(6) > 0 And SaleShares(6) > 0 Then
                msg = StringDecoder.GetString(1203264298)
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                title = StringDecoder.GetString(1203309703)
                resultq = MsgBox(msg, style, title)
                If resultq = MsgBoxResult.Yes Then
                    BatchProcessor.UnitSlot3(0) -= SaleShares(6)
                    BatchProcessor.UnitSlot4(0) += SaleShares(6)
                    ' Overwriting the text cell keeps only the label's latest content, so a
                    ' renamed label replaces the earlier name for column 6.
                    BatchProcessor.UnitTextGrid(0, 6) = TXT_Stock_Company_Servers_Online.Content
                    BatchProcessor.UnitValueGrid(0, 6) += SaleShares(6)
                    ' Every handler posts under AccountCodes(0), so all eight rows credit the same
                    ' account entry.
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325341), StockCodes(6), String.Empty, StringDecoder.GetString(1203264755) & CStr(TXT_Stock_Company_Servers_Online.Content))
                    MsgBox(StringDecoder.GetString(1203264664))

                    TXT_Quantity_COM1.Content = String.Empty
                    TXT_Value_COM1.Content = String.Empty
                    TXT_Quantity_COM2.Content = String.Empty
                    TXT_Value_COM2.Content = String.Empty
                    TXT_Quantity_COM3.Content = String.Empty
                    TXT_Value_COM3.Content = String.Empty
                    TXT_Quantity_COM4.Content = String.Empty
                    TXT_Value_COM4.Content = String.Empty
                    TXT_Quantity_COM5.Content = String.Empty
                    TXT_Value_COM5.Content = String.Empty
                    TXT_Quantity_COM6.Content = String.Empty
                    TXT_Value_COM6.Content = String.Empty
                    TXT_Quantity_COM7.Content = String.Empty
                    TXT_Value_COM7.Content = String.Empty
                    TXT_Quantity_COM8.Content = String.Empty
                    TXT_Value_COM8.Content = String.Empty
                    TXT_Quantity_COM9.Content = String.Empty
                    TXT_Value_COM9.Content = String.Empty

                    ' The refresh calls run only in the Yes branch. A declined sale leaves the
                    ' list and summary as they were.
                    PopulateList()
                    RefreshSummary()

                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            msg = Nothing
            title = Nothing
            style = Nothing
            resultq = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Row 7 variant for TXT_Stock_Company_Tech_Builder, using index 7 throughout. Example: sales
    ''' of 2 and then 6 leave UnitValueGrid(0,7) at 8 and move 8 units in total from UnitSlot3(0) to
    ''' UnitSlot4(0).
    ''' </summary>
    Private Sub SellSeventhRow(sender As Object, e As RoutedEventArgs) Handles SellSeventhRowButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim resultq As MsgBoxResult
        Try
            ' The guard reads the counts at click time, so a sale amount changed elsewhere before
            ' the click is the one used.
            If HeldShares(7) > 0 And SaleShares(7) > 0 Then
                msg = StringDecoder.GetString(1203264298)
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                title = StringDecoder.GetString(1203309703)
                resultq = MsgBox(msg, style, title)
                If resultq = MsgBoxResult.Yes Then
                    ' Index 0 is fixed, not tied to the row number, unlike the grid column 7 used
                    ' two lines below.
                    BatchProcessor.UnitSlot3(0) -= SaleShares(7)
                    BatchProcessor.UnitSlot4(0) += SaleShares(7)
                    BatchProcessor.UnitTextGrid(0, 7) = TXT_Stock_Company_Tech_Builder.Content
                    BatchProcessor.UnitValueGrid(0, 7) += SaleShares(7)
                    ' The record goes out before the success notice, so an exception here skips
                    ' both the notice and the blanking.
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325341), StockCodes(7), String.Empty, StringDecoder.GetString(1203264755) & CStr(TXT_Stock_Company_Tech_Builder.Content))
                    MsgBox(StringDecoder.GetString(1203264664))

                    TXT_Quantity_COM1.Content = String.Empty
                    TXT_Value_COM1.Content = String.Empty
                    TXT_Quantity_COM2.Content = String.Empty
                    TXT_Value_COM2.Content = String.Empty
                    TXT_Quantity_COM3.Content = String.Empty
                    TXT_Value_COM3.Content = String.Empty
                    TXT_Quantity_COM4.Content = String.Empty
                    TXT_Value_COM4.Content = String.Empty
                    TXT_Quantity_COM5.Content = String.Empty
                    TXT_Value_COM5.Content = String.Empty
                    TXT_Quantity_COM6.Content = String.Empty
                    TXT_Value_COM6.Content = String.Empty
                    TXT_Quantity_COM7.Content = String.Empty
                    TXT_Value_COM7.Content = String.Empty
                    TXT_Quantity_COM8.Content = String.Empty
                    TXT_Value_COM8.Content = String.Empty
                    TXT_Quantity_COM9.Content = String.Empty
                    TXT_Value_COM9.Content = String.Empty

                    PopulateList()
                    RefreshSummary()

                End If
            End If
        Catch ex As Exception
            ' The same log format as the other rows. The row is not named in the log text, only in
            ' the exception details.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            msg = Nothing
            title = Nothing
            style = Nothing
            resultq = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Row 8 variant for TXT_Stock_Company_Global_Networks, the last of the eight handlers, using
    ''' slot and column 8.
    ''' </summary>
    Private Sub SellEighthRow(sender As Object, e As RoutedEventArgs) Handles SellEighthRowButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim msg As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim resultq As MsgBoxResult
        Try
            ' A zero in HeldShares(8) blocks the sale even when SaleShares(8) is positive, and the
            ' reverse is also true.
            If HeldShares(8) > 0 And SaleShares(8) > 0 Then
                msg = StringDecoder.GetString(1203264298)
                style = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                title = StringDecoder.GetString(1203309703)
                resultq = MsgBox(msg, style, title)
                If resultq = MsgBoxResult.Yes Then
                    ' Example: UnitSlot3(0)=15 and a sale of 15 leave it at 0, with UnitSlot4(0)
                    ' up by 15.
                    BatchProcessor.UnitSlot3(0) -= SaleShares(8)
                    BatchProcessor.UnitSlot4(0) += SaleShares(8)
                    ' Column 8 is the highest grid column written in this file.
                    BatchProcessor.UnitTextGrid(0, 8) = TXT_Stock_Company_Global_Networks.Content
                    BatchProcessor.UnitValueGrid(0, 8) += SaleShares(8)
                    BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325341), StockCodes(8), String.Empty, StringDecoder.GetString(1203264755) & CStr(TXT_Stock_Company_Global_Networks.Content))
                    MsgBox(StringDecoder.GetString(1203264664))

                    TXT_Quantity_COM1.Content = String.Empty
                    TXT_Value_COM1.Content = String.Empty
                    TXT_Quantity_COM2.Content = String.Empty
                    TXT_Value_COM2.Content = String.Empty
                    TXT_Quantity_COM3.Content = String.Empty
                    TXT_Value_COM3.Content = String.Empty
                    TXT_Quantity_COM4.Content = String.Empty
                    TXT_Value_COM4.Content = String.Empty
                    TXT_Quantity_COM5.Content = String.Empty
                    TXT_Value_COM5.Content = String.Empty
                    TXT_Quantity_COM6.Content = String.Empty
                    TXT_Value_COM6.Content = String.Empty
                    TXT_Quantity_COM7.Content = String.Empty
                    TXT_Value_COM7.Content = String.Empty
                    TXT_Quantity_COM8.Content = String.Empty
                    TXT_Value_COM8.Content = String.Empty
                    TXT_Quantity_COM9.Content = String.Empty
                    TXT_Value_COM9.Content = String.Empty

                    ' The refresh order is the same as in every other row, with the list rebuilt
                    ' before the summary.
                    PopulateList()
                    RefreshSummary()

                End If
            End If
        Catch ex As Exception
            ' Any failure in the row 8 sale is logged and swallowed here, like in the other seven
            ' handlers.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            msg = Nothing
            title = Nothing
            style = Nothing
            resultq = Nothing
        End Try
    End Sub

End Class
