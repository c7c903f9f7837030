' Dismisses the staff member whose name is shown in StaffLabel38 when StaffButton06 is clicked,
' after a confirmation dialog. The name is matched against RecordStore.StaffNames to find an index
' that is then used with RecordStore.StaffSalaries and RecordStore.StaffIds, so those arrays must
' stay aligned by index. On confirmation the code posts a payout through BatchProcessor, lowers
' BatchProcessor.Expenses(0), and blanks the staff ID and the detail labels. The rest of the file
' declares control fields of the partial class.
Imports System.Data.OleDb
Imports System.Threading
Imports System.Globalization
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit
Imports MySql.Data.MySqlClient
Partial Public NotInheritable Class User_Staff
    Inherits System.Windows.Controls.UserControl

    'BUTTON HAPUS SAAT INI
    Private Sub ClearRecordOnDelete(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles StaffButton06.Click
        ' Both cultures are replaced on the current thread and are not restored, so the change
        ' persists for later code running on that thread.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Dim saatini As String = String.Empty
        Dim promptStyle As MsgBoxStyle
        Dim reply As MsgBoxResult
        Dim namahapus As String = String.Empty
        Dim payoutAmount As Long = 0
        Try
            ' An empty label means no staff member is selected, and the handler then does nothing.
            If CStr(StaffLabel38.Content) <> String.Empty Then
                i = 0
                ' The body runs before the bound is checked, so index 0 is always examined. The
                ' first matching name wins and Exit Do stops the search. If no name matches, the
                ' loop ends after StaffMaxIndex without showing a dialog.
                Do
                    If CStr(StaffLabel38.Content) = RecordStore.StaffNames(i) Then
                        ' The payout is twelve times the stored salary, e.g. a salary of 3,000,000
                        ' gives 36,000,000.
                        payoutAmount = RecordStore.StaffSalaries(i) * 12
                        ' DefaultButton2 makes No the default choice, so pressing Enter cancels
                        ' the dismissal.
                        promptStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
                        reply = MsgBox(StringDecoder.GetString(1203260993) + RecordStore.StaffNames(i) + StringDecoder.GetString(1203261038) + ScoreHelpers.FormatNumber(payoutAmount), promptStyle, StringDecoder.GetString(1203260864))
                        If reply = vbYes Then
                            BatchProcessor.PostTransaction(BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203325261), payoutAmount, String.Empty, StringDecoder.GetString(1203261442))
                            ' The "/" yields a Double that CLng rounds half to even. A salary of
                            ' 3,000,000 subtracts 250,000, while a salary of 30 gives 2.5 and
                            ' subtracts 2.
                            BatchProcessor.Expenses(0) = BatchProcessor.Expenses(0) - CLng(RecordStore.StaffSalaries(i) / 12)
                            BatchProcessor.UnitNotes6(0) = String.Empty
                            ' Only the ID is blanked here; the name and salary entries at index i
                            ' are left in place.
                            RecordStore.StaffIds(i) = String.Empty
                            StaffLabel38.Content = String.Empty
                            StaffLabel40.Content = String.Empty
                            StaffLabel42.Content = String.Empty
                            StaffLabel44.Content = String.Empty
                            StaffLabel48.Content = String.Empty
                            StaffLabel49.Content = String.Empty
                            StaffLabel50.Content = String.Empty
                            StaffLabel55.Content = String.Empty
                            StaffLabel56.Content = String.Empty
                            StaffLabel57.Content = String.Empty
                            StaffLabel60.Content = String.Empty
                            StaffLabel62.Content = String.Empty
                            StaffLabel64.Content = String.Empty
                            StaffLabel66.Content = String.Empty
                        End If
                        Exit Do
                    End If
                    i += 1
                Loop Until i > RecordStore.StaffMaxIndex
            End If
        Catch ex As Exception
            ' Any exception from the lookup, posting or label updates is logged rather than
            ' rethrown, so steps completed before the failure stay applied.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) + ex.Message + StringDecoder.GetString(1203339491) + ex.ToString)
        Finally
            i = 0
            saatini = Nothing
            namahapus = Nothing
            promptStyle = Nothing
            reply = Nothing
            payoutAmount = 0
        End Try
    End Sub

#Region "AddTextBox"
    ''' <summary>
    ''' WithEvents lets methods of this class bind to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents RootCanvas As Canvas
    Friend WithEvents SecondaryCanvas As Canvas
    Friend WithEvents TitleLabel As Label
    Friend WithEvents Label02 As Label
    Friend WithEvents Label03 As Label
    Friend WithEvents Label04 As Label
    Friend WithEvents Label05 As Label
    Friend WithEvents Label06 As Label
    Friend WithEvents Label07 As Label
    Friend WithEvents Label08 As Label
    Friend WithEvents Label09 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents Label53 As Label
    Friend WithEvents CancelButton As Button
#End Region

End Class
