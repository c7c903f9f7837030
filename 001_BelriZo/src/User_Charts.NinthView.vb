' Fills a ten-row top chart on this control from the news records held in RecordStore.
' PopulateChart copies the '#'-delimited records of RecordStore.CNews_Array, and then the parallel
' same-day arrays, into local parallel arrays with one slot per record, each slot keyed by a Long
' score. It sorts a copy of all the keys in ascending order, so the ten largest end up at the end.
' Then, from the largest key down, it finds the first unclaimed slot with that key and writes that
' slot's text, author, fields and score into the matching row of labels. An exception is logged
' through ScoreHelpers.WriteErrorLog, and any rows written before it stay on screen. The Finally
' block releases the local arrays whether or not an exception occurred.
Imports System.Windows
Imports System.Threading

Partial Public Class User_Charts
    Inherits System.Windows.Controls.UserControl

#Region "TickerBook TopTen"

    ''' <summary>
    ''' Builds the chart in four phases: gather the records into slots, sort the keys, reset the
    ''' labels, then fill rows one to ten. Each row depends on the row before it having marked its
    ''' slot as used.
    ''' </summary>
    Private Sub PopulateChart()
        ' The culture is set on the current thread before any parsing, so CLng and CInt read the
        ' numeric fields under it. The setting stays on the thread after this method returns and
        ' affects later conversions and formatting on that thread.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' act_e walks the source arrays and later the slots during display; slotIndex is the inner
        ' search for a free slot.
        Dim act_e As Integer = 0
        Dim slotIndex As Integer = 0
        Dim act_z As Integer = 0

        ' Nine parallel arrays with indices 0 to 83000, giving 83001 slots. Index i in every array
        ' describes the same record. At most 60001 + 2001 = 62002 records can arrive, so the slots
        ' cannot run out.
        Dim CNews_A(83000) As String
        Dim CNews_Author(83000) As String
        ' Slots that are never filled keep the Long default of 0, and those zeros take part in the
        ' sort below.
        Dim CNews_Sequence_Long(83000) As Long
        Dim CNews_Transcriber(83000) As String
        Dim CNews_ID_Number(83000) As String
        Dim CNews_Associate_TT(83000) As Integer
        Dim CNews_TL_AID(83000) As Integer
        Dim CNews_TL_TID(83000) As Integer
        Dim CNews_ING_ID(83000) As Integer

        Dim s As String()
        Try
            ' Indices 0 to 60000 are read, so CNews_Array needs at least 60001 elements or the
            ' indexing throws into the Catch block.
            For act_e = 0 To 60000 Step 1
                ' VB string equality treats Nothing as equal to String.Empty, so both unset and
                ' blank entries are skipped.
                If RecordStore.CNews_Array(act_e) <> String.Empty Then
                    ' The record must split into at least 189 fields, because index 188 is read
                    ' below. A shorter record throws IndexOutOfRangeException, which stops the
                    ' whole method at the Catch block.
                    s = RecordStore.CNews_Array(act_e).Split("#"c)

                    For slotIndex = 0 To 83000 Step 1
                        ' A slot counts as free while its text is Nothing or empty. Slots fill in
                        ' order, so this scan lands on the first slot after the ones already used.
                        ' If field 2 is empty, the slot still looks free, and the next record
                        ' overwrites it.
                        If CNews_A(slotIndex) = Nothing Then
                            CNews_A(slotIndex) = s(2)
                            CNews_Author(slotIndex) = s(12)
                            ' The sort key is the sum of fields 188 and 142. For example, "120"
                            ' and "35" give 155. A non-numeric field throws InvalidCastException.
                            CNews_Sequence_Long(slotIndex) = CLng(s(188)) + CLng(s(142))
                            CNews_Transcriber(slotIndex) = s(4)
                            CNews_ID_Number(slotIndex) = s(8)
                            'TickerTape Data
                            CNews_Associate_TT(slotIndex) = CInt(s(166))
                            ' These three fields and the one above are stored with the slot but
                            ' are not read by the display steps below.
                            CNews_TL_AID(slotIndex) = CInt(s(158))
                            CNews_TL_TID(slotIndex) = CInt(s(174))
                            CNews_ING_ID(slotIndex) = CInt(s(182))
                            ' Stops after the first free slot, so each record occupies exactly one
                            ' slot.
                            Exit For
                        End If
                    Next slotIndex
                    ' Clears the split result before the next record is read.
                    s = Nothing
                End If
            Next act_e

            ' Same-day items are appended after the main records, into the next free slots. They
            ' come from parallel RecordStore arrays that must hold at least 2001 elements, and
            ' they are already split into fields.
            For act_e = 0 To 2000 Step 1
                ' Same Nothing-or-empty test as above. Only items with text take a slot.
                If RecordStore.CSame_Day_News(act_e) <> String.Empty Then
                    For slotIndex = 0 To 83000 Step 1
                        If CNews_A(slotIndex) = Nothing Then
                            ' The text is copied whole here; it is not split on '#' as the main
                            ' records are.
                            CNews_A(slotIndex) = RecordStore.CSame_Day_News(act_e)
                            CNews_Author(slotIndex) = RecordStore.CSameDayN_Poster(act_e)
                            ' The same-day key is taken directly from the day-time array rather
                            ' than summed from two fields.
                            CNews_Sequence_Long(slotIndex) = RecordStore.CSameDayN_DayTime(act_e)
                            CNews_Transcriber(slotIndex) = RecordStore.CSameDayN_SysTime(act_e)
                            CNews_ID_Number(slotIndex) = RecordStore.CSameDayN_Feed_ID(act_e)
                            'TickerTape Data
                            CNews_Associate_TT(slotIndex) = RecordStore.CSameDayN_TT_Feed_ID(act_e)
                            CNews_TL_AID(slotIndex) = RecordStore.CSameDayN_TL_AID(act_e)
                            CNews_TL_TID(slotIndex) = RecordStore.CSameDayN_TL_TID(act_e)
                            CNews_ING_ID(slotIndex) = RecordStore.CSameDayN_ING_ID(act_e)
                            Exit For
                        End If
                    Next slotIndex
                End If
            Next act_e

            'Rearrange All Array Values in a ascending order
            Dim al As New ArrayList(CNews_Sequence_Long)
            ' Sorts all 83001 keys in ascending order, including the zeros of unused slots. The
            ' last index, 83000, therefore holds the largest key, 82999 the second largest, and so
            ' on down to 82991 for the tenth. Example: three records with keys 5, 9 and 9 give
            ' al(83000)=9, al(82999)=9, al(82998)=5, and al(82997)=0 from the empty slots.
            al.Sort()

            ' The rows are cleared only after the data has been gathered, so a failure while
            ' reading records leaves the previous chart on screen.
            ClearChartRows()
            ' Each of these labels in the second column block is reset to the same decoded text
            ' before the rows are filled.
            GetStatusLabel13.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel14.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel15.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel16.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel17.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel18.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel19.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel20.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel21.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel22.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel23.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel24.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel25.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel26.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel27.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel28.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel29.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel30.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel31.Content = StringDecoder.GetString(1203329813)
            GetStatusLabel32.Content = StringDecoder.GetString(1203329813)
            ' The week labels for all ten rows are reset in the same way.
            Weeks1Label.Content = StringDecoder.GetString(1203329813)
            Weeks2Label.Content = StringDecoder.GetString(1203329813)
            Weeks3Label.Content = StringDecoder.GetString(1203329813)
            Weeks4Label.Content = StringDecoder.GetString(1203329813)
            Weeks5Label.Content = StringDecoder.GetString(1203329813)
            Weeks6Label.Content = StringDecoder.GetString(1203329813)
            Weeks7Label.Content = StringDecoder.GetString(1203329813)
            Weeks8Label.Content = StringDecoder.GetString(1203329813)
            Weeks9Label.Content = StringDecoder.GetString(1203329813)
            Weeks10Label.Content = StringDecoder.GetString(1203329813)

            ' Row one takes the first filled slot whose key equals the largest key. If no filled
            ' slot has that key, the row stays blank apart from the reset labels above.
            For act_e = 0 To 83000 Step 1
                ' Unused slots and slots already claimed by an earlier row have empty text, so
                ' only unclaimed records can match.
                If CNews_A(act_e) <> String.Empty Then
                    ' The key is compared exactly, so the first unclaimed slot in slot order wins
                    ' among ties. The sorted ArrayList holds boxed Longs, which CLng unboxes.
                    If CNews_Sequence_Long(act_e) = CLng(al(83000)) Then
                        ' The score shown is the sort key itself, formatted by
                        ' ScoreHelpers.FormatPlainNumber.
                        Sales1Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(83000)))
                        ' Text longer than 42 characters is cut to its first 42; shorter text is
                        ' shown whole.
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel33.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel33.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            GetStatusLabel43.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel43.Content = CNews_Author(act_e)
                        End If
                        Labels1Label.Content = CNews_Transcriber(act_e)
                        Genre1Label.Content = CNews_ID_Number(act_e)
                        ' The row's border is shown only when field 4 of the record equals the
                        ' first entry of BatchProcessor.AccountCodes; otherwise it is collapsed.
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border1.Visibility = Visibility.Visible
                        Else
                            Border1.Visibility = Visibility.Collapsed
                        End If

                        ' Marks the slot as claimed so a later row with an equal key moves on to
                        ' the next slot instead of showing this record again. In the 9, 9, 5
                        ' example, row two then finds the second record with key 9.
                        CNews_A(act_e) = String.Empty
                        Exit For
                    End If
                End If
            Next act_e

            For act_e = 0 To 83000 Step 1
                If CNews_A(act_e) <> String.Empty Then
                    ' Row two looks for the second-largest key, which equals row one's key when
                    ' two records tie.
                    If CNews_Sequence_Long(act_e) = CLng(al(82999)) Then
                        Sales2Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(82999)))
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel34.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel34.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            GetStatusLabel44.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel44.Content = CNews_Author(act_e)
                        End If
                        Labels2Label.Content = CNews_Transcriber(act_e)
                        Genre2Label.Content = CNews_ID_Number(act_e)
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border2.Visibility = Visibility.Visible
                        Else
                            Border2.Visibility = Visibility.Collapsed
                        End If

                        ' Claims the slot so that rows three to ten skip it.
                        CNews_A(act_e) = String.Empty
                        Exit For
                    End If
                End If
            Next act_e

            For act_e = 0 To 83000 Step 1
                If CNews_A(act_e) <> String.Empty Then
                    ' Row three uses al(82998). In the 9, 9, 5 example it shows the record with
                    ' key 5.
                    If CNews_Sequence_Long(act_e) = CLng(al(82998)) Then
                        Sales3Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(82998)))
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel35.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel35.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            GetStatusLabel45.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel45.Content = CNews_Author(act_e)
                        End If
                        Labels3Label.Content = CNews_Transcriber(act_e)
                        Genre3Label.Content = CNews_ID_Number(act_e)
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border3.Visibility = Visibility.Visible
                        Else
                            Border3.Visibility = Visibility.Collapsed
                        End If

                        CNews_A(act_e) = String.Empty
                        Exit For
                    End If
                End If
            Next act_e

            For act_e = 0 To 83000 Step 1
                If CNews_A(act_e) <> String.Empty Then
                    ' Row four uses al(82997). When fewer than four records exist, this key is one
                    ' of the zeros from empty slots. No filled slot matches it unless a real
                    ' record also scored 0, so the row stays as it was reset.
                    If CNews_Sequence_Long(act_e) = CLng(al(82997)) Then
                        Sales4Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(82997)))
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel36.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel36.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            GetStatusLabel46.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel46.Content = CNews_Author(act_e)
                        End If
                        Labels4Label.Content = CNews_Transcriber(act_e)
                        Genre4Label.Content = CNews_ID_Number(act_e)
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border4.Visibility = Visibility.Visible
                        Else
                            Border4.Visibility = Visibility.Collapsed
                        End If
                        CNews_A(act_e) = String.Empty
                        Exit For
                    End If
                End If
            Next act_e

            For act_e = 0 To 83000 Step 1
                If CNews_A(act_e) <> String.Empty Then
                    ' Row five repeats the same search for the fifth-largest key, al(82996).
                    If CNews_Sequence_Long(act_e) = CLng(al(82996)) Then
                        Sales5Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(82996)))
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel37.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel37.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            GetStatusLabel47.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel47.Content = CNews_Author(act_e)
                        End If
                        Labels5Label.Content = CNews_Transcriber(act_e)
                        Genre5Label.Content = CNews_ID_Number(act_e)
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border5.Visibility = Visibility.Visible
                        Else
                            Border5.Visibility = Visibility.Collapsed
                        End If
                        CNews_A(act_e) = String.Empty
                        Exit For
                    End If
                End If
            Next act_e

            For act_e = 0 To 83000 Step 1
                If CNews_A(act_e) <> String.Empty Then
                    ' Row six works the same way with al(82995). Because the text test skips empty
                    ' slots, a run of zero keys never fills a row with blank data.
                    If CNews_Sequence_Long(act_e) = CLng(al(82995)) Then
                        Sales6Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(82995)))
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel38.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel38.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            GetStatusLabel48.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel48.Content = CNews_Author(act_e)
                        End If
                        Labels6Label.Content = CNews_Transcriber(act_e)
                        Genre6Label.Content = CNews_ID_Number(act_e)
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border6.Visibility = Visibility.Visible
                        Else
                            Border6.Visibility = Visibility.Collapsed
                        End If
                        CNews_A(act_e) = String.Empty
                        Exit For
                    End If
                End If
            Next act_e

            For act_e = 0 To 83000 Step 1
                If CNews_A(act_e) <> String.Empty Then
                    ' Row seven uses al(82994). Records with negative keys sort below the
                    ' empty-slot zeros, so they only appear when enough records exist to push the
                    ' zeros out of the top ten positions.
                    If CNews_Sequence_Long(act_e) = CLng(al(82994)) Then
                        Sales7Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(82994)))
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel39.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel39.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            GetStatusLabel49.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel49.Content = CNews_Author(act_e)
                        End If
                        Labels7Label.Content = CNews_Transcriber(act_e)
                        Genre7Label.Content = CNews_ID_Number(act_e)
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border7.Visibility = Visibility.Visible
                        Else
                            Border7.Visibility = Visibility.Collapsed
                        End If
                        CNews_A(act_e) = String.Empty
                        Exit For
                    End If
                End If
            Next act_e

            For act_e = 0 To 83000 Step 1
                If CNews_A(act_e) <> String.Empty Then
                    ' Row eight uses al(82993) and marks its slot as claimed, like the rows before
                    ' it.
                    If CNews_Sequence_Long(act_e) = CLng(al(82993)) Then
                        Sales8Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(82993)))
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel40.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel40.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            GetStatusLabel50.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel50.Content = CNews_Author(act_e)
                        End If
                        Labels8Label.Content = CNews_Transcriber(act_e)
                        Genre8Label.Content = CNews_ID_Number(act_e)
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border8.Visibility = Visibility.Visible
                        Else
                            Border8.Visibility = Visibility.Collapsed
                        End If
                        CNews_A(act_e) = String.Empty
                        Exit For
                    End If
                End If
            Next act_e

            For act_e = 0 To 83000 Step 1
                If CNews_A(act_e) <> String.Empty Then
                    ' Row nine uses al(82992).
                    If CNews_Sequence_Long(act_e) = CLng(al(82992)) Then
                        Sales9Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(82992)))
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel41.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel41.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            GetStatusLabel51.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel51.Content = CNews_Author(act_e)
                        End If
                        Labels9Label.Content = CNews_Transcriber(act_e)
                        Genre9Label.Content = CNews_ID_Number(act_e)
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border9.Visibility = Visibility.Visible
                        Else
                            Border9.Visibility = Visibility.Collapsed
                        End If
                        CNews_A(act_e) = String.Empty
                        Exit For
                    End If
                End If
            Next act_e

            For act_e = 0 To 83000 Step 1
                If CNews_A(act_e) <> String.Empty Then
                    ' Row ten uses al(82991), the tenth-largest key.
                    If CNews_Sequence_Long(act_e) = CLng(al(82991)) Then
                        Sales10Label.Content = ScoreHelpers.FormatPlainNumber(CLng(al(82991)))
                        If CNews_A(act_e).Length > 42 Then
                            GetStatusLabel42.Content = CNews_A(act_e).Substring(0, 42)
                        Else
                            GetStatusLabel42.Content = CNews_A(act_e)
                        End If
                        If CNews_Author(act_e).Length > 42 Then
                            ' The tenth row's author goes to Artist10Label, unlike rows one to
                            ' nine, which use GetStatusLabel43 to GetStatusLabel51.
                            Artist10Label.Content = CNews_Author(act_e).Substring(0, 42)
                        Else
                            Artist10Label.Content = CNews_Author(act_e)
                        End If
                        Labels10Label.Content = CNews_Transcriber(act_e)
                        Genre10Label.Content = CNews_ID_Number(act_e)
                        If CNews_Transcriber(act_e) = BatchProcessor.AccountCodes(0) Then
                            Border10.Visibility = Visibility.Visible
                        Else
                            Border10.Visibility = Visibility.Collapsed
                        End If
                        ' No later row follows, so this slot is not marked as claimed.
                        Exit For
                    End If
                End If
            Next act_e

        Catch ex As Exception ' Handle the exception
            ' Logs the message and the full exception text with decoded separators. Rows filled
            ' before the failure keep their values, and the rest keep their reset or earlier
            ' content.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())

        Finally
            'Clean Up Paramters
            act_e = 0
            ' The Finally block runs after both success and failure, so the locals are reset
            ' either way.
            slotIndex = 0
            act_z = 0

            ' Erase sets each local array to Nothing, dropping the references to the large slot
            ' arrays as soon as the method ends.
            Erase CNews_A
            Erase CNews_Author
            Erase CNews_Sequence_Long
            Erase CNews_Transcriber
            Erase CNews_ID_Number
            Erase CNews_Associate_TT
            Erase CNews_TL_AID
            Erase CNews_TL_TID
            Erase CNews_ING_ID

            ' Clears the split result in case an exception left it set mid-loop.
            s = Nothing
        End Try
    End Sub
#End Region


End Class
