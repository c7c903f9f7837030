' Reorders two list boxes of record names built from the RecordStore arrays, shows the details of
' a record picked in the second list, and confirms an amount against a balance. Each sort handler
' takes the text of every list item and finds the first RecordStore record whose class name, a
' separator and subclass name join to that text. It then stores a numeric key for that record from
' ScoreHelpers, or just the names, sorts, clears the list box and refills it. Every handler first
' sets the thread culture and logs any exception through ScoreHelpers.WriteErrorLog instead of
' rethrowing. The four first-list sorts also empty the label that ConfirmAmount requires, so a
' confirmation must follow a fresh selection.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class User_SingleStart
    Inherits UserControl

    ' [Start]
    ' Variabili

    ' [End]
    ' Variabili

#Region "BOX SUBJECT + TOPIC"

#Region "ORDINA SUBJECT || CLICK"

    ''' <summary>
    ''' Rebuilds ListBoxSlot12 ordered by a per-record premium. Each matched record gets a slot in
    ''' seven parallel 3001-entry arrays, but only ArrayTopicTime and ArrayTopicSubject take part in
    ''' the final sort. List items that match no record, or whose premium is not positive, are not
    ''' added back.
    ''' </summary>
    Private Sub SortFirstListAscending(sender As Object, e As RoutedEventArgs) Handles SortFirstListAscendingButton.Click

        ' Setting CurrentCulture on the current thread lasts after this handler returns, so it
        ' affects later culture-dependent formatting and comparison on the same thread. Passing
        ' True lets user overrides apply when the named culture matches the user's own.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim k As Integer = 0

        Dim i As Integer = 0

        Dim Q As Integer = 0

        ' Two separate comparer instances are created. Comparer1 orders the four per-record values
        ' and Comparer2 orders the final premium keys.
        Dim Comparer1 As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        Dim Comparer2 As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        Dim SortValues As Integer()
        SortValues = New Integer(3) {}

        Dim SortLabels As String()
        SortLabels = New String(3) {}

        ' Index Q is shared across all these arrays, so slot Q of each describes the same record.
        ' Slots that are never filled keep Nothing or 0, and indices run 0 to 3000 inclusive.
        Dim ArrayTopicSubject As String()
        ArrayTopicSubject = New String(3000) {}

        Dim ArrayTopicPerc As Integer()
        ArrayTopicPerc = New Integer(3000) {}

        Dim ArrayTopicMin As Integer()
        ArrayTopicMin = New Integer(3000) {}

        Dim ArrayTopicLessonLearn As Integer()
        ArrayTopicLessonLearn = New Integer(3000) {}

        Dim ArrayTopicHomeWork As Integer()
        ArrayTopicHomeWork = New Integer(3000) {}

        Dim ArrayTopicSubjectOrdered As Integer()
        ArrayTopicSubjectOrdered = New Integer(3000) {}

        Dim ArrayTopicTime As Long()
        ArrayTopicTime = New Long(3000) {}

        Try

            ' The first list's detail bars and labels are reset before the rebuild. This includes
            ' emptying Lbl_SessioneLessonINCorso, which ConfirmAmount checks before it will
            ' proceed.
            Lbl_SessioneLessonINCorso.Content = String.Empty
            ProgressBarSlot20.Value = 0
            ProgressBarSlot32.Value = 0
            ProgressBarSlot25.Value = 0
            FourthProgressBar.Value = 0
            LabelSlot21.Content = StringDecoder.GetString(1203303276)
            LabelSlot33.Content = StringDecoder.GetString(1203303276)
            LabelSlot26.Content = StringDecoder.GetString(1203303276)
            FourthValueLabel.Content = StringDecoder.GetString(1203303276)
            PrimaryAmountLabel.Content = String.Empty

            ' VB's And evaluates both operands, so the item text is built even for records with an
            ' empty class name. The To bound VCLength is read once and is inclusive. For example,
            ' items "A", "B" and "C", where only A and B match a record, fill slots 0 and 1, so C
            ' is not shown after the rebuild. Duplicate items each match the same record and take
            ' separate slots.
            For i = 0 To ListBoxSlot12.Items.Count - 1

                For k = 0 To RecordStore.VCLength

                    If RecordStore.VCClassName(k) <> String.Empty And ListBoxSlot12.Items.Item(i).ToString = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k) Then

                        Q = 0

                        Do

                            ' In VB string comparison, Nothing equals String.Empty, so untouched
                            ' slots count as free. Slots fill in order, so this scan stops at the
                            ' number of entries already stored. A 3002nd matched item finds no
                            ' free slot, and the loop ends without storing it.
                            If ArrayTopicSubject(Q) = String.Empty Then

                                ArrayTopicSubject(Q) = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k)
                                ArrayTopicPerc(Q) = RecordStore.VCTopicColocation(k)
                                ArrayTopicMin(Q) = RecordStore.VCMinute(k)
                                ArrayTopicLessonLearn(Q) = RecordStore.VCServeOS(k)
                                ArrayTopicHomeWork(Q) = RecordStore.VCDARegister(k)
                                ArrayTopicSubjectOrdered(Q) = RecordStore.VNOrderSubject(k)

                                ' SortLabels is reassigned in its starting order for each record
                                ' because the previous Array.Sort permuted it together with
                                ' SortValues.
                                SortValues(0) = RecordStore.VCTopicColocation(k)
                                SortValues(1) = RecordStore.VCMinute(k)
                                SortValues(2) = RecordStore.VCServeOS(k)
                                SortValues(3) = RecordStore.VCDARegister(k)

                                SortLabels(0) = StringDecoder.GetString(1203340776)
                                SortLabels(1) = StringDecoder.GetString(1203340676)
                                SortLabels(2) = StringDecoder.GetString(1203340685)
                                SortLabels(3) = StringDecoder.GetString(1203340690)

                                ' This Array.Sort call reorders SortLabels in step with
                                ' SortValues. Afterwards SortValues(0) holds whichever of the
                                ' four values Comparer1 places first, and that value is passed to
                                ' ComputePremium.
                                Array.Sort(SortValues, SortLabels, Comparer1)

                                ' The premium is computed from the record index k and the first
                                ' value after sorting. It becomes the key for the final sort of
                                ' this slot.
                                ArrayTopicTime(Q) = ScoreHelpers.ComputePremium(k, SortValues(0))

                                Exit Do

                            End If

                            Q = Q + 1

                        Loop While Q <= 3000

                        Exit For

                    End If

                Next
            Next

            ' All 3001 entries are sorted, including empty slots with key 0 and subject Nothing,
            ' and each subject moves with its key. The empty slots are removed by the key filter
            ' when the list is refilled.
            Array.Sort(ArrayTopicTime, ArrayTopicSubject, Comparer2)

            ' The list is cleared only after collecting and sorting succeed, so an exception
            ' before this point leaves the list box unchanged.
            ListBoxSlot12.Items.Clear()

            k = 0
            Do

                ' Only positive keys are re-added, in sorted index order. For example, sorted keys
                ' 0, 5, 0, 12 add only the subjects holding 5 and 12. A subject whose premium is
                ' zero or negative is therefore dropped along with the empty slots.
                If ArrayTopicTime(k) > 0 Then

                    ListBoxSlot12.Items.Add(ArrayTopicSubject(k))

                End If

                k = k + 1

            Loop While k <= 3000

        Catch ex As Exception

            ' The log gets a prefix string, the message, a separator and the full exception text.
            ' The handler then returns normally.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            k = 0

            i = 0

            Q = 0

            SortValues = Nothing

            SortLabels = Nothing

            Comparer1 = Nothing

            Comparer2 = Nothing

            ArrayTopicSubject = Nothing

            ArrayTopicSubjectOrdered = Nothing

            ArrayTopicPerc = Nothing

            ArrayTopicMin = Nothing

            ArrayTopicLessonLearn = Nothing

            ArrayTopicHomeWork = Nothing

            ArrayTopicTime = Nothing

        End Try

        Exit Sub

    End Sub

#End Region

#Region "ORDINA SUBJECT DECRESCENTE || CLICK"

    ''' <summary>
    ''' Collects, computes premiums and sorts exactly as SortFirstListAscending does. The difference
    ''' is that it reads the sorted arrays from index 3000 downward, so the list shows that order
    ''' reversed. Array.Sort is not stable, so subjects with equal premiums may come out in either
    ''' order.
    ''' </summary>
    Private Sub SortFirstListDescending(sender As Object, e As RoutedEventArgs) Handles SortFirstListDescendingButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim k As Integer = 0

        Dim i As Integer = 0

        Dim Q As Integer = 0

        Dim Comparer1 As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        Dim Comparer2 As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        Dim SortValues As Integer()
        SortValues = New Integer(3) {}

        Dim SortLabels As String()
        SortLabels = New String(3) {}

        Dim ArrayTopicSubject As String()
        ArrayTopicSubject = New String(3000) {}

        Dim ArrayTopicPerc As Integer()
        ArrayTopicPerc = New Integer(3000) {}

        Dim ArrayTopicMin As Integer()
        ArrayTopicMin = New Integer(3000) {}

        Dim ArrayTopicLessonLearn As Integer()
        ArrayTopicLessonLearn = New Integer(3000) {}

        Dim ArrayTopicHomeWork As Integer()
        ArrayTopicHomeWork = New Integer(3000) {}

        Dim ArrayTopicSubjectOrdered As Integer()
        ArrayTopicSubjectOrdered = New Integer(3000) {}

        Dim ArrayTopicTime As Long()
        ArrayTopicTime = New Long(3000) {}

        Try

            Lbl_SessioneLessonINCorso.Content = String.Empty
            ProgressBarSlot20.Value = 0
            ProgressBarSlot32.Value = 0
            ProgressBarSlot25.Value = 0
            FourthProgressBar.Value = 0
            LabelSlot21.Content = StringDecoder.GetString(1203303276)
            LabelSlot33.Content = StringDecoder.GetString(1203303276)
            LabelSlot26.Content = StringDecoder.GetString(1203303276)
            FourthValueLabel.Content = StringDecoder.GetString(1203303276)
            PrimaryAmountLabel.Content = String.Empty

            For i = 0 To ListBoxSlot12.Items.Count - 1

                For k = 0 To RecordStore.VCLength

                    If RecordStore.VCClassName(k) <> String.Empty And ListBoxSlot12.Items.Item(i).ToString = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k) Then

                        Q = 0

                        Do

                            If ArrayTopicSubject(Q) = String.Empty Then

                                ArrayTopicSubject(Q) = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k)
                                ArrayTopicPerc(Q) = RecordStore.VCTopicColocation(k)
                                ArrayTopicMin(Q) = RecordStore.VCMinute(k)
                                ArrayTopicLessonLearn(Q) = RecordStore.VCServeOS(k)
                                ArrayTopicHomeWork(Q) = RecordStore.VCDARegister(k)
                                ArrayTopicSubjectOrdered(Q) = RecordStore.VNOrderSubject(k)

                                SortValues(0) = RecordStore.VCTopicColocation(k)
                                SortValues(1) = RecordStore.VCMinute(k)
                                SortValues(2) = RecordStore.VCServeOS(k)
                                SortValues(3) = RecordStore.VCDARegister(k)

                                SortLabels(0) = StringDecoder.GetString(1203340776)
                                SortLabels(1) = StringDecoder.GetString(1203340676)
                                SortLabels(2) = StringDecoder.GetString(1203340685)
                                SortLabels(3) = StringDecoder.GetString(1203340690)

                                Array.Sort(SortValues, SortLabels, Comparer1)

                                ArrayTopicTime(Q) = ScoreHelpers.ComputePremium(k, SortValues(0))

                                Exit Do

                            End If

                            Q = Q + 1

                        Loop While Q <= 3000

                        Exit For

                    End If

                Next
            Next

            ' Comparer2 is the same comparer type as in the ascending handler, so walking this
            ' result backwards yields the reverse of the ascending list.
            Array.Sort(ArrayTopicTime, ArrayTopicSubject, Comparer2)

            ListBoxSlot12.Items.Clear()

            ' For example, if the sorted arrays end with subjects X, Y, Z at 2998, 2999 and 3000,
            ' this adds Z, then Y, then X. The empty slots keep key 0 and are skipped by the
            ' filter.
            k = 3000
            Do

                If ArrayTopicTime(k) > 0 And ArrayTopicSubject(k) <> String.Empty Then

                    ListBoxSlot12.Items.Add(ArrayTopicSubject(k))

                End If

                k = k - 1

            Loop While k >= 0

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            k = 0

            i = 0

            Q = 0

            SortValues = Nothing

            SortLabels = Nothing

            Comparer1 = Nothing

            Comparer2 = Nothing

            ArrayTopicSubject = Nothing

            ArrayTopicPerc = Nothing

            ArrayTopicMin = Nothing

            ArrayTopicLessonLearn = Nothing

            ArrayTopicHomeWork = Nothing

            ArrayTopicSubjectOrdered = Nothing

            ArrayTopicTime = Nothing

        End Try

        Exit Sub

    End Sub

#End Region

#End Region

#Region "AZIONI CTRL BOX TOPIC"

#Region "AZIONI CTRL crescente || CLICK"

    ''' <summary>
    ''' Rebuilds ListBoxSlot12 with the matched names in string order, with no keys and no 3001-slot
    ''' limit. Items matching no record are dropped, and duplicates stay.
    ''' </summary>
    Private Sub SortNamesAlphabetically(sender As Object, e As RoutedEventArgs) Handles SortNamesAlphabeticallyButton.Click

        ' The culture set here matters below because List(Of String).Sort with no comparer uses
        ' culture-sensitive string comparison under CurrentCulture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim k As Integer = 0

        Dim i As Integer = 0

        Dim ListaTest As New List(Of String)

        Try

            Lbl_SessioneLessonINCorso.Content = String.Empty
            ProgressBarSlot20.Value = 0
            ProgressBarSlot32.Value = 0
            ProgressBarSlot25.Value = 0
            FourthProgressBar.Value = 0
            LabelSlot21.Content = StringDecoder.GetString(1203303276)
            LabelSlot33.Content = StringDecoder.GetString(1203303276)
            LabelSlot26.Content = StringDecoder.GetString(1203303276)
            FourthValueLabel.Content = StringDecoder.GetString(1203303276)
            PrimaryAmountLabel.Content = String.Empty

            For i = 0 To ListBoxSlot12.Items.Count - 1

                For k = 0 To RecordStore.VCLength

                    ' Only the first matching record per item is taken, because of the Exit For.
                    ' The added text equals the item's own text whenever a match is found.
                    If RecordStore.VCClassName(k) <> String.Empty And ListBoxSlot12.Items.Item(i).ToString = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k) Then

                        ListaTest.Add(RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k))

                        Exit For

                    End If

                Next

            Next

            ' The default string comparer orders by the thread culture set at the top, so the
            ' result can differ from ordinal order for accented or mixed-case names.
            ListaTest.Sort()

            ListBoxSlot12.Items.Clear()

            For Each str As String In ListaTest

                ListBoxSlot12.Items.Add(str)

            Next

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            k = 0

            i = 0

            ListaTest = Nothing

        End Try

        Exit Sub

    End Sub

#End Region

#Region "AZIONI CTRL decrescente || CLICK"

    ''' <summary>
    ''' Produces the matched names in reverse string order. Names are sorted ascending and then
    ''' placed into ArrayTest from the top slot down. Reading ArrayTest from slot 0 upward then
    ''' yields the names from last to first.
    ''' </summary>
    Private Sub SortNamesIntoSlots(sender As Object, e As RoutedEventArgs) Handles SortNamesIntoSlotsButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' This array has 3001 slots, indices 0 to 3000, all starting as Nothing, which VB compares
        ' equal to String.Empty.
        Dim ArrayTest(3000) As String

        Dim k As Integer = 0

        Dim i As Integer = 0

        Dim ListaTest As New List(Of String)

        Try

            Dim Q As Integer

            Lbl_SessioneLessonINCorso.Content = String.Empty
            ProgressBarSlot20.Value = 0
            ProgressBarSlot32.Value = 0
            ProgressBarSlot25.Value = 0
            FourthProgressBar.Value = 0
            LabelSlot21.Content = StringDecoder.GetString(1203303276)
            LabelSlot33.Content = StringDecoder.GetString(1203303276)
            LabelSlot26.Content = StringDecoder.GetString(1203303276)
            FourthValueLabel.Content = StringDecoder.GetString(1203303276)
            PrimaryAmountLabel.Content = String.Empty

            For i = 0 To ListBoxSlot12.Items.Count - 1

                For k = 0 To RecordStore.VCLength

                    If RecordStore.VCClassName(k) <> String.Empty And ListBoxSlot12.Items.Item(i).ToString = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k) Then

                        Q = 0

                        Do

                            ' ArrayTest is not written during collection, so this test already
                            ' passes at Q = 0, and each matched item adds its name to ListaTest
                            ' exactly once.
                            If ArrayTest(Q) = String.Empty Then

                                ListaTest.Add(RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k))

                                Exit Do

                            End If

                            Q = Q + 1

                        Loop While Q <= 3000

                        Exit For

                    End If

                Next

            Next

            ' This is an ascending, culture-sensitive sort under the culture set at the start of
            ' the handler.
            ListaTest.Sort()

            ListBoxSlot12.Items.Clear()

            For Each str As String In ListaTest

                ' Each sorted name takes the highest free slot. For example, sorted "a", "b", "c"
                ' land in 3000, 2999 and 2998. A name beyond the 3001st finds no free slot and is
                ' not placed.
                k = 3000
                Do

                    If ArrayTest(k) = String.Empty Then

                        ArrayTest(k) = str

                        Exit Do

                    End If

                    k = k - 1

                Loop While k >= 0

            Next

            ' Reading upward from slot 0 skips the free slots. The example above then yields "c",
            ' "b", "a", the reverse of the sorted list.
            k = 0
            Do

                If ArrayTest(k) <> String.Empty Then

                    ListBoxSlot12.Items.Add(ArrayTest(k))

                End If

                k = k + 1

            Loop While k <= 3000

        Catch ex As Exception

            ' This handler logs with the same prefix string as ConfirmAmount, not the one used by
            ' the other sort handlers.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            k = 0

            i = 0

            ArrayTest = Nothing

            ListaTest = Nothing

        End Try

        Exit Sub

    End Sub

#End Region

#End Region

#Region "AVVIOSTOP"

#Region "AVVIO || CLICK"

    ''' <summary>
    ''' Starts a confirmation only when a session label is shown and the first balance total covers
    ''' PrimaryAmount. It then updates the amount fields and switches button visibility according to
    ''' Category. In the two failing cases it only shows a message.
    ''' </summary>
    Private Sub ConfirmAmount(sender As Object, e As RoutedEventArgs) Handles ConfirmAmountButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Try

            ' CStr of unset Content yields Nothing, which compares equal to String.Empty, so a
            ' missing label takes the last branch. The three conditions together cover every case.
            ' The balance test uses >=, so a balance of 100 against a PrimaryAmount of 100
            ' proceeds, while 99 shows the shortfall message.
            If CStr(Lbl_SessioneLessonINCorso.Content) <> String.Empty And BatchProcessor.BalanceTotals(0) >= PrimaryAmount Then

                StatusText = StringDecoder.GetString(1203284573)

                ' BaseAmount accumulates across successive confirmations, while PaidAmount holds
                ' only the latest PrimaryAmount.
                BaseAmount += PrimaryAmount

                PaidAmount = PrimaryAmount

                ButtonSlot01.Visibility = Visibility.Hidden

                ButtonSlot02.Visibility = Visibility.Hidden

                ButtonSlot14.Visibility = Visibility.Hidden

                ButtonSlot03.Visibility = Visibility.Hidden

                ButtonSlot08.Visibility = Visibility.Hidden

                ' Category is read only after ShowItemDetails has run, so any change that call
                ' makes to it decides the branch below.
                ShowItemDetails()

                ' VB's Or evaluates both comparisons, and a Category of Nothing counts as empty.
                ' An empty or ready Category populates the checked items, shows ButtonSlot40,
                ' hides the disabled button and sets IsLocked. Any other value does the opposite
                ' and clears IsLocked.
                If Category = String.Empty Or Category = ReadyStatus Then

                    PopulateCheckedItems()

                    ButtonSlot40.Visibility = Visibility.Visible

                    BH_LessonSessionStartStop_Disabled.Visibility = Visibility.Hidden

                    IsLocked = True

                Else

                    BH_LessonSessionStartStop_Disabled.Visibility = Visibility.Visible

                    ButtonSlot40.Visibility = Visibility.Hidden

                    IsLocked = False

                End If

                ' These three elements are hidden in both branches, after the Category-specific
                ' changes.
                ButtonSlot13.Visibility = Visibility.Hidden

                ButtonSlot16.Visibility = Visibility.Hidden

                ExtraPanel.Visibility = Visibility.Hidden

            ElseIf CStr(Lbl_SessioneLessonINCorso.Content) <> String.Empty And BatchProcessor.BalanceTotals(0) < PrimaryAmount Then

                ' Nothing is changed on this path. The message adds the current first balance
                ' total, formatted by ScoreHelpers.FormatNumber.
                MsgBox(StringDecoder.GetString(1203259830) & ScoreHelpers.FormatNumber(BatchProcessor.BalanceTotals(0)))


            ElseIf CStr(Lbl_SessioneLessonINCorso.Content) = String.Empty Then

                ' With no session label shown, only a message is displayed and no field or button
                ' changes.
                MsgBox(StringDecoder.GetString(1203259764))

            End If

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

        End Try

        Exit Sub

    End Sub

#End Region

#End Region

#Region "BOX SECONDA LISTA"

#Region "SELEZIONE || SELECTIONCHANGED"

    ''' <summary>
    ''' Shows level, order and base amount for the record selected in ListBoxSlot60 and remembers
    ''' its amount and key. A record must match both the joined name and a fixed status string. If
    ''' no record qualifies, every label and field keeps its previous value.
    ''' </summary>
    Private Sub OnItemSelectionChanged2(sender As Object, e As SelectionChangedEventArgs) Handles ListBoxSlot60.SelectionChanged

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim k As Integer = 0

        Try

            ' The first qualifying record wins. Exit Sub leaves at once, but the Finally block
            ' still runs.
            For k = 0 To RecordStore.VCLength

                ' When SelectedItem is Nothing, for example after the list is cleared, CStr yields
                ' Nothing. No joined key can equal that because the class name must be non-empty.
                ' Records with the right name but another VCStatus are skipped.
                If RecordStore.VCClassName(k) <> String.Empty And RecordStore.VCStatus(k) = StringDecoder.GetString(1203324177) And RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k) = CStr(ListBoxSlot60.SelectedItem) Then

                    LabelSlot50.Content = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k)

                    ProgressBarSlot53.Value = RecordStore.VNLevel(k)

                    ' Each displayed number is followed by the same suffix string. The bar gets
                    ' the raw value, and the label gets its CStr text under the current culture.
                    SecondaryRateLabel.Content = CStr(RecordStore.VNLevel(k)) & StringDecoder.GetString(1203282612)

                    ProgressBarSlot56.Value = RecordStore.VNOrderSubject(k)

                    LabelSlot57.Content = CStr(RecordStore.VNOrderSubject(k)) & StringDecoder.GetString(1203282612)

                    ' The label shows one ComputeBaseAmount result. SecondaryAmount receives a
                    ' second call for the same k, and SecondaryKey the same joined name as
                    ' LabelSlot50.
                    LabelSlot59.Content = ScoreHelpers.FormatNumber(ScoreHelpers.ComputeBaseAmount(k))

                    SecondaryAmount = ScoreHelpers.ComputeBaseAmount(k)

                    SecondaryKey = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k)

                    Exit Sub

                End If

            Next

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            k = 0

        End Try

        Exit Sub

    End Sub

#End Region

#Region "ORDINA crescente || CLICK"

    ''' <summary>
    ''' Rebuilds ListBoxSlot60 ordered by each record's ComputeBaseAmount, using the same slot
    ''' collection and positive-key filter as the first-list sorts but a single comparer. It clears
    ''' the detail labels but leaves SecondaryAmount and SecondaryKey holding the last selection.
    ''' </summary>
    Private Sub SortSecondListAscending(sender As Object, e As RoutedEventArgs) Handles SortSecondListAscendingButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim k As Integer = 0

        Dim i As Integer = 0

        Dim Q As Integer = 0

        Dim Comparer1 As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        Dim ArrayTopicSubject As String()
        ArrayTopicSubject = New String(3000) {}

        Dim ArrayTopicTime As Long()
        ArrayTopicTime = New Long(3000) {}

        Try

            ' Resets the second list's detail display that OnItemSelectionChanged2 fills, so
            ' details from the old selection do not remain after reordering.
            LabelSlot50.Content = String.Empty
            ProgressBarSlot53.Value = 0
            SecondaryRateLabel.Content = StringDecoder.GetString(1203303276)
            ProgressBarSlot56.Value = 0
            LabelSlot57.Content = StringDecoder.GetString(1203303276)
            LabelSlot59.Content = String.Empty

            For i = 0 To ListBoxSlot60.Items.Count - 1

                For k = 0 To RecordStore.VCLength

                    ' Unlike OnItemSelectionChanged2, this match does not check VCStatus. A name
                    ' can therefore be kept and ordered here even though selecting it shows no
                    ' details.
                    If RecordStore.VCClassName(k) <> String.Empty And ListBoxSlot60.Items.Item(i).ToString = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k) Then

                        Q = 0

                        Do

                            If ArrayTopicSubject(Q) = String.Empty Then

                                ArrayTopicSubject(Q) = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k)
                                ' The base amount becomes this slot's sort key. A record whose
                                ' amount is zero or negative is dropped when the list is refilled.
                                ArrayTopicTime(Q) = ScoreHelpers.ComputeBaseAmount(k)

                                Exit Do

                            End If

                            Q = Q + 1

                        Loop While Q <= 3000

                        Exit For

                    End If

                Next
            Next

            ' All 3001 slots are sorted together, with each subject following its key. Empty slots
            ' carry key 0 and are removed by the filter below.
            Array.Sort(ArrayTopicTime, ArrayTopicSubject, Comparer1)

            ListBoxSlot60.Items.Clear()

            k = 0
            Do

                ' Names are re-added in ascending index order. Only slots with a positive base
                ' amount survive, which also removes the unused slots.
                If ArrayTopicTime(k) > 0 Then

                    ListBoxSlot60.Items.Add(ArrayTopicSubject(k))

                End If

                k = k + 1

            Loop While k <= 3000

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            k = 0

            i = 0

            Q = 0

            Comparer1 = Nothing

            ArrayTopicSubject = Nothing

            ArrayTopicTime = Nothing

        End Try

        Exit Sub

    End Sub

#End Region

#Region "ORDINA decrescente || CLICK"

    ''' <summary>
    ''' Identical to SortSecondListAscending except that the sorted arrays are read from index 3000
    ''' downward. The list therefore shows the reverse order, with ties in either order because
    ''' Array.Sort is not stable.
    ''' </summary>
    Private Sub SortSecondListDescending(sender As Object, e As RoutedEventArgs) Handles SortSecondListDescendingButton.Click

        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim k As Integer = 0

        Dim i As Integer = 0

        Dim Q As Integer = 0

        Dim Comparer1 As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()

        Dim ArrayTopicSubject As String()
        ArrayTopicSubject = New String(3000) {}

        Dim ArrayTopicTime As Long()
        ArrayTopicTime = New Long(3000) {}

        Try

            LabelSlot50.Content = String.Empty
            ProgressBarSlot53.Value = 0
            SecondaryRateLabel.Content = StringDecoder.GetString(1203303276)
            ProgressBarSlot56.Value = 0
            LabelSlot57.Content = StringDecoder.GetString(1203303276)
            LabelSlot59.Content = String.Empty

            For i = 0 To ListBoxSlot60.Items.Count - 1

                For k = 0 To RecordStore.VCLength

                    If RecordStore.VCClassName(k) <> String.Empty And ListBoxSlot60.Items.Item(i).ToString = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k) Then

                        Q = 0

                        Do

                            If ArrayTopicSubject(Q) = String.Empty Then

                                ArrayTopicSubject(Q) = RecordStore.VCClassName(k) & StringDecoder.GetString(1203339491) & RecordStore.VCSubClassName(k)
                                ArrayTopicTime(Q) = ScoreHelpers.ComputeBaseAmount(k)

                                Exit Do

                            End If

                            Q = Q + 1

                        Loop While Q <= 3000

                        Exit For

                    End If

                Next
            Next

            Array.Sort(ArrayTopicTime, ArrayTopicSubject, Comparer1)

            ListBoxSlot60.Items.Clear()

            ' For example, subjects P, Q, R at sorted indices 2998 to 3000 are added as R, Q, P.
            ' Slots with a non-positive key or no subject are skipped.
            k = 3000
            Do

                If ArrayTopicTime(k) > 0 And ArrayTopicSubject(k) <> String.Empty Then

                    ListBoxSlot60.Items.Add(ArrayTopicSubject(k))

                End If

                k = k - 1

            Loop While k >= 0

        Catch ex As Exception

            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203353838) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            k = 0

            i = 0

            Q = 0

            Comparer1 = Nothing

            ArrayTopicSubject = Nothing

            ArrayTopicTime = Nothing

        End Try

        Exit Sub

    End Sub

#End Region

#End Region

End Class
