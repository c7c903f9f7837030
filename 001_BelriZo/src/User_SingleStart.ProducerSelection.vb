' Handles the clicks and selections on a user control's account-list and producer-choice panels.
' Each handler reads rows from the shared RecordStore arrays and writes the results into list
' boxes, combo boxes and labels. Every handler that sorts, upper-cases or formats first sets the
' thread culture and UI culture from the same decoded name, so those steps follow one culture.
' Account entries are matched throughout by the text name, decoded separator and reference, so the
' lists built here line up with RecordStore rows. Choosing a producer or the ready status moves a
' held fee in and out of BaseAmount through _fourthLongState, then hides the selection canvases
' and shows one of two follow-on canvases chosen by IsReversed.
Imports System.Threading
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleStart
    Inherits UserControl

    ''' <summary>
    ''' Keeps only the list box entries that equal a non-empty record's name, separator and
    ''' reference, and puts them back in ascending order. Entries that match no record are dropped,
    ''' and a duplicated entry stays duplicated because each entry is added at most once. Example:
    ''' entries B, X and A, where only A and B match records, end up as A, B.
    ''' </summary>
    Private Sub RebuildSelectedList(e As Object, as1 As RoutedEventArgs) Handles RebuildSelectedListButton.Click
        ' Set before any work because List.Sort below compares strings with the current culture,
        ' so the final order follows this culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)            '--> Culture locale
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)          '--> Culture de l'interface
        Dim i As Integer = 0                    '--> Compteur
        Dim x As Integer = 0                    '--> Compteur
        Dim List1 As New List(Of String)        '--> Liste 1
        Try                                     '--> Essayer
            ' Resets the status, summary, four progress bars and four value labels, the labels to
            ' a decoded placeholder, so no figures from an earlier action stay on screen while the
            ' list changes.
            StatusLabel.Content = String.Empty
            ProgressBarSlot20.Value = 0
            ProgressBarSlot32.Value = 0
            ProgressBarSlot25.Value = 0
            FourthProgressBar.Value = 0
            LabelSlot21.Content = StringDecoder.GetString(1203303276)
            LabelSlot33.Content = StringDecoder.GetString(1203303276)
            LabelSlot26.Content = StringDecoder.GetString(1203303276)
            FourthValueLabel.Content = StringDecoder.GetString(1203303276)
            SummaryLabel.Content = String.Empty
            For x = 0 To ListBoxSlot12.Items.Count - 1     '--> Pour ..
                ' RowCount is used as the highest index searched, not as a count.
                For i = 0 To RecordStore.RowCount  '--> Pour ..
                    If Not RecordStore.AccName(i) = String.Empty And ListBoxSlot12.Items(x).ToString = RecordStore.AccName(i) & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i) Then '--> Si ..
                        List1.Add(RecordStore.AccName(i) & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i))
                        ' Stops at the first matching record, so each list entry is added once
                        ' even when several rows share the same name and reference.
                        Exit For
                    End If
                Next
            Next
            List1.Sort()   '--> Trier (La)
            ' The box is cleared only after the whole scan, because the scan reads the existing
            ' items by index.
            ListBoxSlot12.Items.Clear()
            For Each Compte In List1        '--> Pour chaque ..
                ListBoxSlot12.Items.Add(Compte)       '--> Ajouter élément
            Next
        Catch ex As Exception
            ' Errors are logged and not rethrown; if the exception comes after Items.Clear, the
            ' box may be left partly filled.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0                               '--> Compteur
            x = 0                               '--> Compteur
            List1 = Nothing                     '--> Liste 1
        End Try
    End Sub
    ''' <summary>
    ''' Like RebuildSelectedList, keeps only entries that match a record, but the list ends in
    ''' descending order. The sorted entries are packed into the end of a 3001-slot array, which is
    ''' then read back from the start.
    ''' </summary>
    Private Sub CompactSelectionSlots(e As Object, as1 As RoutedEventArgs) Handles CompactSelectionSlotsButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)            '--> Culture locale
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)          '--> Culture de l'interface
        Dim i As Integer = 0                    '--> Compteur
        Dim x As Integer = 0                    '--> Compteur
        ' Slots 0 to 3000; an unset slot is Nothing, which compares equal to String.Empty in VB,
        ' so it counts as free.
        Dim List1(3000) As String                '--> Liste 1
        Dim List2 As New List(Of String)        '--> Liste 2
        Try                                     '--> Essayer
            StatusLabel.Content = String.Empty
            ProgressBarSlot20.Value = 0
            ProgressBarSlot32.Value = 0
            ProgressBarSlot25.Value = 0
            FourthProgressBar.Value = 0
            LabelSlot21.Content = StringDecoder.GetString(1203303276)
            LabelSlot33.Content = StringDecoder.GetString(1203303276)
            LabelSlot26.Content = StringDecoder.GetString(1203303276)
            FourthValueLabel.Content = StringDecoder.GetString(1203303276)
            SummaryLabel.Content = String.Empty
            For x = 0 To ListBoxSlot12.Items.Count - 1     '--> Pour ..
                For i = 0 To RecordStore.RowCount  '--> Pour ..
                    If Not RecordStore.AccName(i) = String.Empty And ListBoxSlot12.Items(x).ToString = RecordStore.AccName(i) & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i) Then '--> Si ..
                        ' List1 is still all empty during this scan, so the test succeeds at z = 0
                        ' and each matching entry is added once before the jump to Suiv1.
                        For z As Integer = 0 To 3000               '--> Pour ..
                            If List1(z) = String.Empty Then '--> Si ..
                                List2.Add(RecordStore.AccName(i) & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i))
                                GoTo Suiv1
                            End If                      '--> Fin si 
                        Next                            '--> Suivant
                        Exit For
                    End If
                Next                                    '--> Suivant
' Target of the GoTo; landing here continues the outer loop with the next list entry.
Suiv1:
            Next
            List2.Sort()   '--> Trier (La)
            ListBoxSlot12.Items.Clear()
            For Each Compte In List2        '--> Pour chaque ..
                ' Each sorted entry takes the highest free slot. Example: sorted A, B, C fill
                ' slots 3000, 2999 and 2998. If more than 3001 entries match, the extra ones find
                ' no free slot and are not placed.
                For i = 3000 To 0 Step -1           '--> Pour ..
                    If List1(i) = String.Empty Then
                        List1(i) = Compte
                        Exit For
                    End If
                Next
            Next
            i = 0
            ' Reads the slots from 0 up to 3000 and skips empty ones, so the example above is
            ' shown as C, B, A.
            Do
                If Not List1(i) = String.Empty Then ListBoxSlot12.Items.Add(List1(i))
                i += 1
            Loop Until i > 3000
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0                               '--> Compteur
            x = 0                               '--> Compteur
            List1 = Nothing                     '--> Liste 1
            List2 = Nothing                     '--> Liste 2
        End Try
    End Sub
    ''' <summary>
    ''' Only sets the shared pending value, a decoded string, and raises the pending flag on
    ''' RecordStore; no control is touched.
    ''' </summary>
    Private Sub SetPendingFlag(e As Object, as1 As RoutedEventArgs) Handles SetPendingFlagButton.Click
        RecordStore.PendingValue = StringDecoder.GetString(1203310405)
        RecordStore.PendingFlag = True
    End Sub
    ''' <summary>
    ''' Puts into SearchComboBox the account whose key equals the typed text, provided that row
    ''' passes the type, Ibis and transfer filters and its top priority lies outside the band just
    ''' above the reference priority. The reference comes from row IntValueTwo, read from the
    ''' account or Bdg columns as IntValueThree selects.
    ''' </summary>
    Private Sub FillCandidateItems(e As Object, as1 As RoutedEventArgs) Handles FillCandidateItemsButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)            '--> Culture locale
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)          '--> Culture de l'interface
        Dim i As Integer = 0                    '--> Compteur
        Dim x As Integer = 0                    '--> Compteur
        Dim referencePriority As Integer = 0
        Dim PriS As Integer = 0
        Dim priorities() As Integer = New Integer(3) {}
        Dim priorityNames() As String = New String(3) {}
        ' Two instances of the same comparer: one orders the reference row's four values, the
        ' other each candidate row's.
        Dim firstComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer            '--> Comparer
        Dim rowComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer            '--> Comparer
        Dim referenceKey As String = String.Empty       '--> Clé unique
        Try                                     '--> Essayer
            ' Cleared first so the box holds only this run's result; the typed Text is what each
            ' row is matched against below.
            SearchComboBox.Items.Clear()
            ' IntValueThree picks the source of the reference row at index IntValueTwo: 1 reads
            ' the account columns, 2 the Bdg columns. Any other value leaves referencePriority at 0.
            If DataFileImporter.IntValueThree = 1 Then               '--> Si ..
                referenceKey = RecordStore.AccName(DataFileImporter.IntValueTwo) & StringDecoder.GetString(1203339491) & RecordStore.AccRef(DataFileImporter.IntValueTwo)
                priorities(0) = RecordStore.AccPrio(DataFileImporter.IntValueTwo)
                priorities(1) = RecordStore.AccPrioN(DataFileImporter.IntValueTwo)
                priorities(2) = RecordStore.AccPG150(DataFileImporter.IntValueTwo)
                priorities(3) = RecordStore.AccPT10(DataFileImporter.IntValueTwo)
                priorityNames(0) = StringDecoder.GetString(1203340776)
                priorityNames(1) = StringDecoder.GetString(1203340676)
                priorityNames(2) = StringDecoder.GetString(1203340685)
                priorityNames(3) = StringDecoder.GetString(1203340690)
                ' Passing priorityNames as the items array reorders the four names along with their
                ' values, so each name stays with its number. referencePriority is whichever value the comparer
                ' puts first.
                Array.Sort(priorities, priorityNames, firstComparer)
                referencePriority = priorities(0)
            ElseIf DataFileImporter.IntValueThree = 2 Then              '--> Si ..
                ' The Bdg branch sorts the same four names with its own columns, so either branch
                ' yields a referencePriority on the same scale.
                referenceKey = RecordStore.BdgRef(DataFileImporter.IntValueTwo)
                priorities(0) = RecordStore.BdgPrio(DataFileImporter.IntValueTwo)
                priorities(1) = RecordStore.BdgPrioN(DataFileImporter.IntValueTwo)
                priorities(2) = RecordStore.BdgPG150(DataFileImporter.IntValueTwo)
                priorities(3) = RecordStore.BdgPT10(DataFileImporter.IntValueTwo)
                priorityNames(0) = StringDecoder.GetString(1203340776)
                priorityNames(1) = StringDecoder.GetString(1203340676)
                priorityNames(2) = StringDecoder.GetString(1203340685)
                priorityNames(3) = StringDecoder.GetString(1203340690)
                Array.Sort(priorities, priorityNames, firstComparer)
                referencePriority = priorities(0)
            End If
            For i = 0 To RecordStore.RowCount          '--> Pour ..
                ' A candidate needs a non-empty name, a type accepted by
                ' ScoreHelpers.IsSpecialCode and AccIbis of at most 10. With LiteMode on it also
                ' needs AccPTransfert; with LiteMode off the transfer flag is not checked.
                If Not RecordStore.AccName(i) = String.Empty And ScoreHelpers.IsSpecialCode(RecordStore.AccType(i)) And RecordStore.AccIbis(i) <= 10 AndAlso (RecordStore.AccPTransfert(i) Or Not RecordStore.LiteMode) Then '--> Si ..
                    priorities(0) = RecordStore.AccPrio(i)
                    priorities(1) = RecordStore.AccPrioN(i)
                    priorities(2) = RecordStore.AccPG150(i)
                    priorities(3) = RecordStore.AccPT10(i)
                    ' The names are reset for each row because the previous Array.Sort left them
                    ' in the last row's order.
                    priorityNames(0) = StringDecoder.GetString(1203340776)
                    priorityNames(1) = StringDecoder.GetString(1203340676)
                    priorityNames(2) = StringDecoder.GetString(1203340685)
                    priorityNames(3) = StringDecoder.GetString(1203340690)
                    Array.Sort(priorities, priorityNames, rowComparer)
                    ' A row is kept when its first sorted value is at least 10 above referencePriority or below
                    ' referencePriority. It is left out when it lies from referencePriority up to 9 above. Example with referencePriority
                    ' = 50: 60 and 40 are kept, 50 and 59 are not.
                    If (priorities(0) - 10) >= referencePriority Then '--> Si ..
                        ' Adds the row only if its name, separator and reference equal the typed
                        ' text, with case ignored through ToUpper. A row's key is never empty, so
                        ' an empty box text adds nothing.
                        If SearchComboBox.Text.ToUpper = (RecordStore.AccName(i).ToUpper & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i).ToUpper) Then '--> Si ..
                            SearchComboBox.Items.Add(RecordStore.AccName(i) & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i))
                        End If
                    ElseIf referencePriority > priorities(0) Then      '--> Sinon, si ..
                        ' Same exact-match rule in the lower branch, so both kept ranges add
                        ' identical text.
                        If SearchComboBox.Text.ToUpper = (RecordStore.AccName(i).ToUpper & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i).ToUpper) Then '--> Si ..
                            SearchComboBox.Items.Add(RecordStore.AccName(i) & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0                               '--> Compteur
            x = 0                               '--> Compteur
            referencePriority = 0
            PriS = 0
            priorities = Nothing
            priorityNames = Nothing
            firstComparer = Nothing                      '--> Comparer
            rowComparer = Nothing                      '--> Comparer
        End Try
    End Sub
    ''' <summary>
    ''' Puts into FilterComboBox the account whose key equals the typed text, ignoring case. Only
    ''' rows of one decoded type with AccRank at most 19 count, under the same LiteMode transfer
    ''' rule as FillCandidateItems.
    ''' </summary>
    Private Sub FilterItemsByCode(e As Object, as1 As RoutedEventArgs) Handles FilterItemsByCodeButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)            '--> Culture locale
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)          '--> Culture de l'interface
        Dim i As Integer = 0                    '--> Compteur
        Try                                     '--> Essayer
            FilterComboBox.Items.Clear()
            For i = 0 To RecordStore.RowCount    '--> Pour ..
                ' Example: a row of the required type with AccRank 19 qualifies and one with 20
                ' does not.
                If Not RecordStore.AccName(i) = String.Empty And RecordStore.AccType(i) = StringDecoder.GetString(1203324177) And RecordStore.AccRank(i) <= 19 AndAlso (RecordStore.AccPTransfert(i) Or Not RecordStore.LiteMode) Then '--> Si ..
                    If FilterComboBox.Text.ToUpper = (RecordStore.AccName(i).ToUpper & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i).ToUpper) Then '--> Si ..
                        FilterComboBox.Items.Add(RecordStore.AccName(i) & StringDecoder.GetString(1203339491) & RecordStore.AccRef(i)) '--> Ajouter élément
                    End If
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0                               '--> Compteur
        End Try
    End Sub
    ''' <summary>
    ''' Checking or unchecking any of the four region boxes re-runs PopulateCheckedItems, so the
    ''' producer list is rebuilt on each toggle.
    ''' </summary>
    Private Sub OnActionButton1Click(e As Object, as1 As RoutedEventArgs) Handles ProducerNaCheckBox.Checked
        PopulateCheckedItems()
    End Sub
    Private Sub OnActionButton2Click(e As Object, as1 As RoutedEventArgs) Handles ProducerNaCheckBox.Unchecked
        PopulateCheckedItems()
    End Sub
    Private Sub OnActionButton3Click(e As Object, as1 As RoutedEventArgs) Handles ProducerUkCheckBox.Checked
        PopulateCheckedItems()
    End Sub
    Private Sub OnActionButton4Click(e As Object, as1 As RoutedEventArgs) Handles ProducerUkCheckBox.Unchecked
        PopulateCheckedItems()
    End Sub
    Private Sub OnActionButton5Click(e As Object, as1 As RoutedEventArgs) Handles ProducerEuropeCheckBox.Checked
        PopulateCheckedItems()
    End Sub
    Private Sub OnActionButton6Click(e As Object, as1 As RoutedEventArgs) Handles ProducerEuropeCheckBox.Unchecked
        PopulateCheckedItems()
    End Sub
    Private Sub OnActionButton7Click(e As Object, as1 As RoutedEventArgs) Handles ProducerAsiaCheckBox.Checked
        PopulateCheckedItems()
    End Sub
    Private Sub OnActionButton8Click(e As Object, as1 As RoutedEventArgs) Handles ProducerAsiaCheckBox.Unchecked
        PopulateCheckedItems()
    End Sub
    ''' <summary>
    ''' Copies the selected producer's details into the labels from the first of slots 0 to 500
    ''' whose name equals the selection. With no selection, CStr gives an empty string, which no
    ''' non-empty name matches, so the labels keep their previous values.
    ''' </summary>
    Private Sub ShowSelectedPageDetails(e As Object, as1 As SelectionChangedEventArgs) Handles ProducerList.SelectionChanged
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)            '--> Culture locale
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)          '--> Culture de l'interface
        Dim i As Integer = 0                    '--> Compteur
        Try
            For i = 0 To 500                '--> Pour ..
                If RecordStore.ProducerName(i) <> String.Empty And CStr(ProducerList.SelectedItem) = RecordStore.ProducerName(i) Then '--> Si ..
                    ProducerNameLabel.Content = RecordStore.ProducerName(i)
                    ProducerQualityLabel.Content = RecordStore.ProducerQuality(i)
                    ProducerCommercialLabel.Content = RecordStore.ProducerCommercial(i)
                    ProducerMarketingLabel.Content = RecordStore.ProducerMarketing(i)
                    ' The fee goes through ScoreHelpers.FormatNumber and the royalty gets a
                    ' decoded suffix; the other values are shown as stored.
                    ProducerFeeLabel.Content = ScoreHelpers.FormatNumber(RecordStore.ProducerFee(i))
                    ProducerRoyaltyLabel.Content = RecordStore.ProducerRoyalty(i) & StringDecoder.GetString(1203361971)
                    ProducerPlatLabel.Content = RecordStore.ProducerPlatinum(i)
                    ProducerGoldLabel.Content = RecordStore.ProducerGold(i)
                    Exit For
                End If
            Next
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0                               '--> Compteur
        End Try
    End Sub
    ''' <summary>
    ''' Asks for a Yes/No confirmation, with No as the default button, before making the ready
    ''' status the category. On Yes it updates the amounts and closes the selection panels; on No
    ''' nothing changes.
    ''' </summary>
    Private Sub ConfirmAndApplySelection(e As Object, as1 As RoutedEventArgs) Handles ConfirmAndApplySelectionButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)            '--> Culture locale
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)          '--> Culture de l'interface
        Dim Ctrl As String = String.Empty       '--> Stock
        Dim userAnswer As MsgBoxResult             '--> Réponse
        Dim Confirm As MsgBoxStyle              '--> Confirmation
        Dim Ctrl2 As String = String.Empty      '--> Stock
        Confirm = Nothing                       '--> Confirmation
        userAnswer = Nothing                       '--> Réponse
        Try
            Confirm = MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2 '--> Afficher un message d'alerte et d'information avec des boutons OUI ou NON et une réponse par défaut sur la deuxième réponse
            ' The prompt is two decoded fragments around ReadyStatus, with a decoded title.
            userAnswer = MsgBox(StringDecoder.GetString(1203304157) & ReadyStatus & StringDecoder.GetString(1203303952), Confirm, StringDecoder.GetString(1203309703))   '--> Afficher le message d'avertissement, enregistrer la réponse
            If userAnswer = vbYes Then             '--> Si ..
                ' Choosing the ready status takes _fourthLongState, the fee held for a producer
                ' choice, back out of BaseAmount and clears it.
                Category = ReadyStatus
                BaseAmount = BaseAmount - _fourthLongState
                _fourthLongState = 0
                ' Details are loaded only while GetLabelSlot17 is still empty, so confirming again
                ' does not reload them.
                If CStr(GetLabelSlot17.Content) = String.Empty Then '--> Si ..
                    LoadSelectedDetails() '--> Subroutine
                End If
                ' IsReversed picks which of SetCanvasSlot01 and SetCanvasSlot04 becomes visible;
                ' the other is hidden, so only one follow-on panel shows.
                If IsReversed = False Then '--> Si ..
                    SetCanvasSlot01.Visibility = Visibility.Visible   '--> Visibilité
                    SetCanvasSlot04.Visibility = Visibility.Hidden    '--> Visibilité
                ElseIf IsReversed = True Then '--> Sinon, si ..
                    SetCanvasSlot01.Visibility = Visibility.Hidden    '--> Visibilité
                    SetCanvasSlot04.Visibility = Visibility.Visible   '--> Visibilité
                End If
                ' Hides every selection and step canvas, the same set ValidateAndApplyAmount
                ' hides, leaving only the panel chosen above.
                MainCanvas.Visibility = Visibility.Hidden      '--> Visibilité
                CanvasSlot04.Visibility = Visibility.Hidden      '--> Visibilité
                SetCanvasSlot02.Visibility = Visibility.Hidden       '--> Visibilité
                CanvasSlot10.Visibility = Visibility.Hidden       '--> Visibilité
                CanvasSlot45.Visibility = Visibility.Hidden      '--> Visibilité
                StepCanvas5.Visibility = Visibility.Hidden      '--> Visibilité
                PickProducerCanvas.Visibility = Visibility.Hidden      '--> Visibilité
                StepCanvas8.Visibility = Visibility.Hidden      '--> Visibilité
            ElseIf userAnswer = vbNo Then          '--> Sinon, si ..

            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            Ctrl = Nothing                      '--> Stock
            Ctrl2 = Nothing                     '--> Stock
            Confirm = Nothing                   '--> Confirmation
            userAnswer = Nothing                   '--> Réponse
        End Try
    End Sub
    ''' <summary>
    ''' Makes the producer shown in ProducerNameLabel the category after a budget check and a Yes/No
    ''' confirmation. Its fee goes into BaseAmount in place of any fee held from an earlier choice.
    ''' </summary>
    Private Sub ValidateAndApplyAmount(e As Object, as1 As RoutedEventArgs) Handles ValidateAndApplyAmountButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)            '--> Culture locale
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)          '--> Culture de l'interface
        Dim i As Integer = 0                    '--> Compteur
        Dim Ctrl As String = String.Empty       '--> Stock
        Dim Ctrl2 As Long                       '--> Stock
        Dim userAnswer As MsgBoxResult             '--> Réponse
        Dim Confirm As MsgBoxStyle              '--> Confirmation
        Dim Ctrl3 As String = String.Empty      '--> Stock
        Confirm = Nothing                       '--> Confirmation
        userAnswer = Nothing                       '--> Réponse
        Ctrl2 = 0                               '--> Stock
        Try                                     '--> Essayer
            If Not CStr(ProducerNameLabel.Content) = String.Empty Then '--> Si ..
                ' If the shown name is in none of slots 0 to 500, Ctrl2 stays 0 and the producer
                ' is charged no fee.
                For i = 0 To 500                '--> Pour ..
                    If Not RecordStore.ProducerName(i) = String.Empty And RecordStore.ProducerName(i) = CStr(ProducerNameLabel.Content) Then '--> Si ..
                        Ctrl2 = RecordStore.ProducerFee(i)
                        Exit For
                    End If
                Next
                ' The fee plus BaseAmount, less any producer fee held from an earlier choice that
                ' it replaces, must not exceed BalanceTotals(0).
                If (Ctrl2 - _fourthLongState + BaseAmount) <= BatchProcessor.BalanceTotals(0) Then    '--> Si ..
                    ' Example: with a fee of 300, a held fee of 200 and a BaseAmount of 1000, the
                    ' check passes when BalanceTotals(0) is at least 1100.
                    Confirm = MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2 '--> Afficher un message d'alerte et d'information avec des boutons OUI ou NON et une réponse par défaut sur la deuxième réponse
                    userAnswer = MsgBox(StringDecoder.GetString(1203304157) & CStr(ProducerNameLabel.Content) & StringDecoder.GetString(1203303952), Confirm, StringDecoder.GetString(1203309703))   '--> Afficher le message d'avertissement, enregistrer la réponse
                    If userAnswer = vbYes Then             '--> Si ..
                        ' The category becomes the producer name itself, where
                        ' ConfirmAndApplySelection stores ReadyStatus.
                        Category = CStr(ProducerNameLabel.Content)
                        ' Both branches give the same result: BaseAmount less the old held fee
                        ' plus the new one. Example: BaseAmount 1000, held fee 200 and a new fee
                        ' of 300 give 1100 with 300 held; with nothing held, 1000 becomes 1300.
                        If _fourthLongState > 0 Then              '--> Si ..
                            BaseAmount = BaseAmount - _fourthLongState
                            _fourthLongState = Ctrl2
                            BaseAmount = BaseAmount + _fourthLongState
                        Else
                            _fourthLongState = Ctrl2
                            BaseAmount = BaseAmount + _fourthLongState
                        End If
                        If CStr(GetLabelSlot17.Content) = String.Empty Then '--> Si ..
                            LoadSelectedDetails() '--> Subroutine
                        End If
                        If IsReversed = False Then  '--> Si ..
                            SetCanvasSlot01.Visibility = Visibility.Visible   '--> Visibilité
                            SetCanvasSlot04.Visibility = Visibility.Hidden    '--> Visibilité
                        ElseIf IsReversed = True Then  '--> Sinon, si ..
                            SetCanvasSlot01.Visibility = Visibility.Hidden    '--> Visibilité
                            SetCanvasSlot04.Visibility = Visibility.Visible   '--> Visibilité
                        End If
                        MainCanvas.Visibility = Visibility.Hidden      '--> Visibilité
                        CanvasSlot04.Visibility = Visibility.Hidden      '--> Visibilité
                        SetCanvasSlot02.Visibility = Visibility.Hidden       '--> Visibilité
                        CanvasSlot10.Visibility = Visibility.Hidden       '--> Visibilité
                        CanvasSlot45.Visibility = Visibility.Hidden      '--> Visibilité
                        StepCanvas5.Visibility = Visibility.Hidden      '--> Visibilité
                        PickProducerCanvas.Visibility = Visibility.Hidden      '--> Visibilité
                        StepCanvas8.Visibility = Visibility.Hidden      '--> Visibilité
                    ElseIf userAnswer = vbNo Then          '--> Sinon, si ..
                        ' Leaves with category and amounts unchanged; the Finally block still
                        ' runs.
                        Exit Sub                       '--> Quitter la subroutine
                    End If
                Else
                    ' Shown when the new total would exceed BalanceTotals(0); category and amounts
                    ' stay as they were.
                    MsgBox(StringDecoder.GetString(1203304109), MsgBoxStyle.OkOnly)   '--> Afficher le message d'avertissement
                End If
            Else
                ' Shown when no producer details have been displayed yet, so there is no name or
                ' fee to apply.
                MsgBox(StringDecoder.GetString(1203304046), MsgBoxStyle.OkOnly)   '--> Afficher le message d'avertissement
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            Ctrl = Nothing                      '--> Stock
            Ctrl3 = Nothing                     '--> Stock
            Confirm = Nothing                   '--> Confirmation
            userAnswer = Nothing                   '--> Réponse
            i = 0                               '--> Compteur
            Ctrl2 = 0                           '--> Stock
        End Try
    End Sub
    ''' <summary>
    ''' Backs any paid amount out of BaseAmount and returns to the CanvasSlot04 and SetCanvasSlot02
    ''' panels, hiding all the others.
    ''' </summary>
    Private Sub ResetPanelVisibility(e As Object, as1 As RoutedEventArgs) Handles ResetPanelVisibilityButton.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)            '--> Culture locale
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)          '--> Culture de l'interface
        Try                                           '--> Essayer
            ' The subtraction runs only for a positive PaidAmount, which is then zeroed, so a
            ' second click does not subtract again. The producer fee held in _fourthLongState is
            ' left as it is.
            If PaidAmount > 0 Then               '--> Si ..
                BaseAmount = BaseAmount - PaidAmount
                PrimaryAmount = 0
                SecondaryAmount = 0
                PaidAmount = 0
            End If
            MainCanvas.Visibility = Visibility.Hidden      '--> Visibilité
            CanvasSlot04.Visibility = Visibility.Visible      '--> Visibilité
            SetCanvasSlot02.Visibility = Visibility.Visible       '--> Visibilité
            CanvasSlot10.Visibility = Visibility.Hidden       '--> Visibilité
            CanvasSlot45.Visibility = Visibility.Hidden      '--> Visibilité
            StepCanvas5.Visibility = Visibility.Hidden      '--> Visibilité
            PickProducerCanvas.Visibility = Visibility.Hidden      '--> Visibilité
            SetCanvasSlot01.Visibility = Visibility.Hidden      '--> Visibilité
            SetCanvasSlot04.Visibility = Visibility.Hidden      '--> Visibilité
            StepCanvas8.Visibility = Visibility.Hidden      '--> Visibilité
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub

    Friend WithEvents ThisPage As User_SingleStart
End Class
