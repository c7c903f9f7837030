' Builds an in-memory item catalogue from an XML file and keeps per-event state for a player:
' one-time notices and tallies and point totals for scoring events. LoadItemTables clears the
' eight parallel arrays, reads an entry count from the XML and copies each record's fields into
' the first free slot, setting CatalogLoaded only when the whole load succeeds. ShowItemNotice
' raises each of up to 29 notices at most once, and only when the sender matches the first account
' code. AddItemScore sorts an event by sender: the player's events bump a tally and add points to
' ItemCharges(0), and other senders' events add smaller amounts to their own ItemCharges slot.
Imports System.Xml
Imports System.Threading
Imports System.Globalization

Module ItemCatalog2
#Region "Старое"
    '''<summary>
    ''' Массивы, заполняемые из XML-файла
    '''</summary>
    Public ItemIds(100) As String
    Public ItemNames(100) As String
    Public ItemKinds(100) As String
    Public ItemTypes(100) As String
    Public ItemLevels(100) As String
    Public ItemRarities(100) As String
    Public ItemGroups(100) As String
    Public ItemNotes(100) As String

    ''' <summary>
    ''' LoadItemTables first sets this to the entry count read from the XML, then replaces it with
    ''' half that count rounded up. It therefore does not equal the number of filled slots.
    ''' </summary>
    Public ItemTotal As Integer
    ''' <summary>
    ''' False while a load is running and after any failed load. It becomes True only when
    ''' LoadItemTables reaches its end without an exception.
    ''' </summary>
    Public CatalogLoaded As Boolean
    Public PendingText As String
    Public PendingCaption As String
    Public PendingFlag As Boolean
    Public LastSource As String
    Public LastTarget As String
    Public LastLabel As String
    Public LastActive As Boolean
    Public LastStatus As String
    Public LastLevel As Integer

    ''' <summary>
    ''' Each flag guards one Case in ShowItemNotice and is set the first time that case fires.
    ''' Nothing in this module clears them, so a notice fires once unless other code resets its
    ''' flag.
    ''' </summary>
    Public NoticeShown01 As Boolean
    Public NoticeShown02 As Boolean
    Public NoticeShown03 As Boolean
    Public NoticeShown04 As Boolean
    Public NoticeShown05 As Boolean
    Public NoticeShown06 As Boolean
    Public NoticeShown07 As Boolean
    Public NoticeShown08 As Boolean
    Public NoticeShown09 As Boolean
    Public NoticeShown10 As Boolean
    Public NoticeShown11 As Boolean
    Public NoticeShown12 As Boolean
    Public NoticeShown13 As Boolean
    Public NoticeShown14 As Boolean
    Public NoticeShown15 As Boolean
    Public NoticeShown16 As Boolean
    Public NoticeShown17 As Boolean
    Public NoticeShown18 As Boolean
    Public NoticeShown19 As Boolean
    Public NoticeShown20 As Boolean
    Public NoticeShown21 As Boolean
    Public NoticeShown22 As Boolean
    Public NoticeShown23 As Boolean
    Public NoticeShown24 As Boolean
    Public NoticeShown25 As Boolean
    Public NoticeShown26 As Boolean
    Public NoticeShown27 As Boolean
    Public NoticeShown28 As Boolean
    Public NoticeShown29 As Boolean

    ''' <summary>
    ''' Counters for the player's scoring events, one per Case in the first Select of AddItemScore.
    ''' Events from other senders never change them.
    ''' </summary>
    Public ItemTally01 As Integer
    Public ItemTally02 As Integer
    Public ItemTally03 As Integer
    Public ItemTally04 As Integer
    Public ItemTally05 As Integer
    Public ItemTally06 As Integer
    Public ItemTally07 As Integer
    Public ItemTally08 As Integer
    Public ItemTally09 As Integer
    Public ItemTally10 As Integer
    Public ItemTally11 As Integer
    Public ItemTally12 As Integer
    Public ItemTally13 As Integer
    Public ItemTally14 As Integer
    Public ItemTally15 As Integer
    Public ItemTally16 As Integer
    Public ItemTally17 As Integer
    Public ItemTally18 As Integer
    Public ItemTally19 As Integer
    Public ItemTally20 As Integer
    Public ItemTally21 As Integer
    Public ItemTally22 As Integer
    Public ItemTally23 As Integer
    Public ItemTally24 As Integer
    Public ItemTally25 As Integer

    '''<summary>
    ''' Загрузка XML-файла в массивы ItemIds..ItemNotes.
    '''</summary>
    Public Sub LoadItemTables()

        ' The culture comes from a decoded name and is applied to the calling thread, not just
        ' this method. The implicit string-to-number conversion below then follows it, whatever
        ' the caller's culture was. True lets the user's own overrides apply when that culture is
        ' the current user's culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim OpenDialogFillArrays As New XmlDocument
        ' Assigning Nothing to an Int32 gives 0.
        Dim FeedbackCount As Int32 = Nothing
        Dim CurrentI As Int32 = Nothing
        Dim TempData As Int32 = Nothing

        Try
            ' Cleared first, so code reading the flag during a reload, or after a failed one, does
            ' not see a catalogue reported as ready.
            CatalogLoaded = False

            'Чистка
            For FeedbackCount = 0 To 100

                ' In Visual Basic, a Nothing string compares equal to String.Empty. Slots never
                ' filled count as empty and are skipped, and only rows with a name get wiped.
                If ItemNames(FeedbackCount) <> String.Empty Then
                    ItemIds(FeedbackCount) = String.Empty
                    ItemNames(FeedbackCount) = String.Empty
                    ItemKinds(FeedbackCount) = String.Empty
                    ItemTypes(FeedbackCount) = String.Empty
                    ItemLevels(FeedbackCount) = String.Empty
                    ItemRarities(FeedbackCount) = String.Empty
                    ItemGroups(FeedbackCount) = String.Empty
                    ItemNotes(FeedbackCount) = String.Empty
                End If
            Next

            ' Reset before the file is opened, so a failed load leaves 0 here rather than the
            ' previous count.
            ItemTotal = 0

            ' The path is a decoded string. A missing file or malformed XML throws here; the Catch
            ' logs it and leaves the arrays cleared and CatalogLoaded False.
            OpenDialogFillArrays.Load(StringDecoder.GetString(1203331858))
            ' Only the first element with this tag is used, and its first child's text holds the
            ' entry count. If the tag is absent, Item(0) returns Nothing and the next line throws.
            Dim curNode = OpenDialogFillArrays.GetElementsByTagName(StringDecoder.GetString(1203332307)).Item(0)

            ' The text is converted implicitly to Integer using the thread culture set above.
            ' Non-numeric text throws and ends the load through the Catch.
            ItemTotal = curNode.ChildNodes.Item(0).InnerText

            ' A count of 0 skips the loop entirely, and the load still finishes with CatalogLoaded
            ' True.
            For CurrentI = 0 To ItemTotal - 1
                ' Each of the eight tag names is queried separately. The CurrentI-th element of
                ' each is taken as one record's field, so the file must list every field in the
                ' same record order. If an element is missing, Item returns Nothing, and reading
                ' its ChildNodes below throws.
                Dim Feedback1 = OpenDialogFillArrays.GetElementsByTagName(StringDecoder.GetString(1203332332)).Item(CurrentI)

                Dim Feedback2 = OpenDialogFillArrays.GetElementsByTagName(StringDecoder.GetString(1203332349)).Item(CurrentI)

                Dim Feedback3 = OpenDialogFillArrays.GetElementsByTagName(StringDecoder.GetString(1203332236)).Item(CurrentI)

                Dim Feedback4 = OpenDialogFillArrays.GetElementsByTagName(StringDecoder.GetString(1203332242)).Item(CurrentI)

                Dim Feedback5 = OpenDialogFillArrays.GetElementsByTagName(StringDecoder.GetString(1203332256)).Item(CurrentI)

                Dim Feedback6 = OpenDialogFillArrays.GetElementsByTagName(StringDecoder.GetString(1203332277)).Item(CurrentI)

                Dim Feedback7 = OpenDialogFillArrays.GetElementsByTagName(StringDecoder.GetString(1203332283)).Item(CurrentI)

                Dim Feedback8 = OpenDialogFillArrays.GetElementsByTagName(StringDecoder.GetString(1203332169)).Item(CurrentI)

                'Запись
                For FeedbackCount = 0 To 100

                    ' The search goes for the first slot whose name is empty. After the clearing
                    ' pass, record CurrentI normally lands in slot CurrentI. A record whose name
                    ' text is empty leaves its slot free, so the next record is written into that
                    ' same slot. With more than 101 records, no slot is free and the extra records
                    ' are dropped.
                    If ItemNames(FeedbackCount) = String.Empty Then
                        ' An element with no child node yields Nothing from Item(0) and throws.
                        ' The load then stops, keeping the rows already written but leaving
                        ' CatalogLoaded False.
                        ItemIds(FeedbackCount) = Feedback1.ChildNodes.Item(0).InnerText
                        ItemNames(FeedbackCount) = Feedback2.ChildNodes.Item(0).InnerText
                        ItemKinds(FeedbackCount) = Feedback3.ChildNodes.Item(0).InnerText
                        ItemTypes(FeedbackCount) = Feedback4.ChildNodes.Item(0).InnerText
                        ItemLevels(FeedbackCount) = Feedback5.ChildNodes.Item(0).InnerText
                        ItemRarities(FeedbackCount) = Feedback6.ChildNodes.Item(0).InnerText
                        ItemGroups(FeedbackCount) = Feedback7.ChildNodes.Item(0).InnerText
                        ItemNotes(FeedbackCount) = Feedback8.ChildNodes.Item(0).InnerText
                        ' Leaving here stores each record exactly once. Without it, the same
                        ' record would fill every remaining free slot.
                        Exit For

                    End If
                Next
            Next

            ' Math.Ceiling of the count divided by 2. For example, 7 entries give 3.5, which
            ' rounds up to 4, and 10 entries give 5.
            ItemTotal = Math.Ceiling(ItemTotal / 2)
            CatalogLoaded = True

        Catch ex As Exception
            ' The log line is a decoded prefix, the exception message, a decoded separator and the
            ' full exception text, including the stack trace.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            OpenDialogFillArrays = Nothing
            CurrentI = Nothing
            FeedbackCount = Nothing
            TempData = Nothing
        End Try
    End Sub

    '''<summary>
    ''' Однократный показ уведомления для кода, если отправитель совпадает с первым элементом AccountCodes
    '''</summary>
    '''<param name="eventCode">
    ''' Кодовая строка
    '''</param>
    '''<param name="sender">
    ''' Кодовое название отправителя
    '''</param>
    Public Sub ShowItemNotice(eventCode As String, sender As String)

        ' Sets the same thread culture as LoadItemTables, so the string comparisons below run
        ' under a known culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim isPlayer As Boolean = False
        Dim accountIndex As Int32 = 0

        Try
            accountIndex = 0
            Do
                ' Entries with an empty code are skipped. A sender that matches any later entry
                ' keeps the loop going without setting isPlayer.
                If BatchProcessor.AccountCodes(accountIndex) <> String.Empty Then
                    If sender = BatchProcessor.AccountCodes(accountIndex) Then
                        ' Only a match at index 0 counts, so the whole loop is equivalent to
                        ' checking sender against a non-empty AccountCodes(0).
                        If accountIndex = 0 Then
                            isPlayer = True
                            Exit Do
                        End If
                    End If
                End If
                ' The loop visits indexes 0 through 40 (41 entries) unless index 0 matches. If
                ' AccountCodes has fewer than 41 elements, reading past its end throws; the Catch
                ' logs this and no notice is raised.
                accountIndex += 1
            Loop While accountIndex <= 40

            If isPlayer = True Then
                ' Only the first Case whose decoded string equals eventCode runs. An unmatched
                ' code does nothing.
                Select Case eventCode
                    Case StringDecoder.GetString(1203332187)
                        ' The flag is tested and then set, which makes this notice one-time. The
                        ' message goes into RecordStore.NoticeMessage with NoticePending raised. A
                        ' second notice raised before the first is consumed overwrites the
                        ' message.
                        If NoticeShown01 = False Then
                            NoticeShown01 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332208)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332133)
                        If NoticeShown02 = False Then
                            NoticeShown02 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332146)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332572)
                        If NoticeShown03 = False Then
                            NoticeShown03 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332597)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332499)
                        If NoticeShown04 = False Then
                            NoticeShown04 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332522)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332438)
                        If NoticeShown05 = False Then
                            NoticeShown05 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332450)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332374)
                        If NoticeShown06 = False Then
                            NoticeShown06 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332386)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332803)
                        If NoticeShown07 = False Then
                            NoticeShown07 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332827)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332736)
                        If NoticeShown08 = False Then
                            NoticeShown08 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332766)
                            RecordStore.NoticePending = True
                        End If

                    ' The key for this case is also the one that bumps ItemTally10 in
                    ' AddItemScore, so one event code can both raise a notice and score points.
                    ' The next four cases share keys with AddItemScore in the same way.
                    Case StringDecoder.GetString(1203332793)
                        If NoticeShown09 = False Then
                            NoticeShown09 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332695)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332721)
                        If NoticeShown10 = False Then
                            NoticeShown10 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332622)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332655)
                        If NoticeShown11 = False Then
                            NoticeShown11 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332665)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203333087)
                        If NoticeShown12 = False Then
                            NoticeShown12 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333096)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203323440)
                        If NoticeShown13 = False Then
                            NoticeShown13 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333005)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203323738)
                        If NoticeShown14 = False Then
                            NoticeShown14 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333031)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203333048)
                        If NoticeShown15 = False Then
                            NoticeShown15 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332931)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203332954)
                        If NoticeShown16 = False Then
                            NoticeShown16 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332982)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203361445)
                        If NoticeShown17 = False Then
                            NoticeShown17 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332875)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203341365)
                        If NoticeShown18 = False Then
                            NoticeShown18 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203332915)
                            RecordStore.NoticePending = True
                        End If

                    ' The key here also drives ItemTally15 in AddItemScore, and the following
                    ' case's key drives ItemTally21.
                    Case StringDecoder.GetString(1203341812)
                        If NoticeShown19 = False Then
                            NoticeShown19 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333327)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203343494)
                        If NoticeShown20 = False Then
                            NoticeShown20 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333352)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203343716)
                        If NoticeShown21 = False Then
                            NoticeShown21 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333248)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203353780)
                        If NoticeShown22 = False Then
                            NoticeShown22 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333278)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203354365)
                        If NoticeShown23 = False Then
                            NoticeShown23 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333187)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203333239)
                        If NoticeShown24 = False Then
                            NoticeShown24 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333121)
                            RecordStore.NoticePending = True
                        End If

                    ' The key here also drives ItemTally20 in AddItemScore, and the key for
                    ' NoticeShown26 below drives ItemTally25.
                    Case StringDecoder.GetString(1203333153)
                        If NoticeShown25 = False Then
                            NoticeShown25 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333171)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203333586)
                        If NoticeShown26 = False Then
                            NoticeShown26 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333608)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203333524)
                        If NoticeShown27 = False Then
                            NoticeShown27 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333550)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203333461)
                        If NoticeShown28 = False Then
                            NoticeShown28 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333472)
                            RecordStore.NoticePending = True
                        End If

                    Case StringDecoder.GetString(1203333376)
                        If NoticeShown29 = False Then
                            NoticeShown29 = True
                            RecordStore.NoticeMessage = StringDecoder.GetString(1203333410)
                            RecordStore.NoticePending = True
                        End If

                End Select
            End If
        Catch ex As Exception
            ' Errors are logged in the same format as in LoadItemTables, and no notice flag is
            ' changed after the failing point.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            ' Only locals are reset here; the NoticeShown flags and RecordStore fields set above
            ' stay as they are.
            isPlayer = False
            accountIndex = Nothing
        End Try
    End Sub

    '''<summary>
    ''' Начисление очков в ItemCharges и подсчет выбранных элементов (ItemTally01..ItemTally25)
    '''</summary>
    '''<param name="sender">
    ''' Кодовое название отправителя
    '''</param>
    '''<param name="eventCode">
    ''' Кодовая строка
    '''</param>
    Public Sub AddItemScore(sender As String, eventCode As String)

        ' Sets the same thread culture as the other methods before any string comparison.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Index into the parallel arrays BatchProcessor.GeneratedNames and ItemCharges. It is used
        ' only in the non-player branch, which starts it at 1.
        Dim TakenTest As Int32 = 0

        Try
            ' The player's name is FirstName(0) joined to LastName(0) with a decoded separator,
            ' and sender must equal that string exactly. Visual Basic And evaluates both sides, so
            ' the concatenation is always built. An empty or Nothing sender fails both this test
            ' and the ElseIf, and the call does nothing.
            If sender = RecordStore.FirstName(0) & StringDecoder.GetString(1203339491) & RecordStore.LastName(0) And sender <> String.Empty Then
                ' The first Select only counts: each recognised code adds 1 to its own ItemTally
                ' field, and an unknown code changes nothing.
                Select Case eventCode
                    Case StringDecoder.GetString(1203333832)
                        ItemTally01 = ItemTally01 + 1

                    Case StringDecoder.GetString(1203333861)
                        ItemTally02 = ItemTally02 + 1

                    Case StringDecoder.GetString(1203346421)
                        ItemTally03 = ItemTally03 + 1

                    Case StringDecoder.GetString(1203346536)
                        ItemTally04 = ItemTally04 + 1

                    Case StringDecoder.GetString(1203346305)
                        ItemTally05 = ItemTally05 + 1

                    Case StringDecoder.GetString(1203346555)
                        ItemTally06 = ItemTally06 + 1

                    Case StringDecoder.GetString(1203333873)
                        ItemTally07 = ItemTally07 + 1

                    Case StringDecoder.GetString(1203333772)
                        ItemTally08 = ItemTally08 + 1

                    Case StringDecoder.GetString(1203333796)
                        ItemTally09 = ItemTally09 + 1

                    Case StringDecoder.GetString(1203332793)
                        ItemTally10 = ItemTally10 + 1

                    Case StringDecoder.GetString(1203332721)
                        ItemTally11 = ItemTally11 + 1

                    Case StringDecoder.GetString(1203332655)
                        ItemTally12 = ItemTally12 + 1

                    Case StringDecoder.GetString(1203333087)
                        ItemTally13 = ItemTally13 + 1

                    Case StringDecoder.GetString(1203341765)
                        ItemTally14 = ItemTally14 + 1

                    Case StringDecoder.GetString(1203341812)
                        ItemTally15 = ItemTally15 + 1

                    Case StringDecoder.GetString(1203361526)
                        ItemTally16 = ItemTally16 + 1

                    Case StringDecoder.GetString(1203361423)
                        ItemTally17 = ItemTally17 + 1

                    Case StringDecoder.GetString(1203333814)
                        ItemTally18 = ItemTally18 + 1

                    Case StringDecoder.GetString(1203333699)
                        ItemTally19 = ItemTally19 + 1

                    Case StringDecoder.GetString(1203333153)
                        ItemTally20 = ItemTally20 + 1

                    Case StringDecoder.GetString(1203343494)
                        ItemTally21 = ItemTally21 + 1

                    Case StringDecoder.GetString(1203343860)
                        ItemTally22 = ItemTally22 + 1

                    Case StringDecoder.GetString(1203353684)
                        ItemTally23 = ItemTally23 + 1

                    Case StringDecoder.GetString(1203354268)
                        ItemTally24 = ItemTally24 + 1

                    Case StringDecoder.GetString(1203333586)
                        ItemTally25 = ItemTally25 + 1

                End Select

                ' The second Select uses the same 25 keys to add player points to ItemCharges(0).
                ' For example, the key behind ItemTally03 adds 150, the key behind ItemTally18
                ' adds 600, and the key behind ItemTally25 adds 5000.
                Select Case eventCode
                    Case StringDecoder.GetString(1203333832)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 75

                    Case StringDecoder.GetString(1203333861)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 75

                    Case StringDecoder.GetString(1203346421)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 150

                    Case StringDecoder.GetString(1203346536)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 150

                    Case StringDecoder.GetString(1203346305)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 300

                    Case StringDecoder.GetString(1203346555)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 300

                    Case StringDecoder.GetString(1203333873)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 75

                    Case StringDecoder.GetString(1203333772)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 100

                    Case StringDecoder.GetString(1203333796)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 150

                    Case StringDecoder.GetString(1203332793)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 200

                    Case StringDecoder.GetString(1203332721)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 200

                    Case StringDecoder.GetString(1203332655)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 150

                    Case StringDecoder.GetString(1203333087)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 150

                    Case StringDecoder.GetString(1203341765)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 550

                    Case StringDecoder.GetString(1203341812)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 250

                    Case StringDecoder.GetString(1203361526)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 250

                    Case StringDecoder.GetString(1203361423)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 100

                    Case StringDecoder.GetString(1203333814)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 600

                    Case StringDecoder.GetString(1203333699)
                        ' This key gives 10 points to the player and to other senders alike. Every
                        ' other shared key gives the player more than it gives another sender.
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 10

                    Case StringDecoder.GetString(1203333153)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 75

                    Case StringDecoder.GetString(1203343494)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 75

                    Case StringDecoder.GetString(1203343860)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 100

                    Case StringDecoder.GetString(1203353684)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 1500

                    Case StringDecoder.GetString(1203354268)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 1500

                    Case StringDecoder.GetString(1203333586)
                        BatchProcessor.ItemCharges(0) = BatchProcessor.ItemCharges(0) + 5000
                End Select
                ' Not binds tighter than And, so both ActiveUser and ActiveSession must be
                ' non-null before DatabaseManager.InsertReport runs. Return still runs the Finally
                ' block. If either is Nothing, the points stay added but no report is inserted.
                If Not RecordStore.ActiveUser Is Nothing And Not RecordStore.ActiveSession Is Nothing Then
                    DatabaseManager.InsertReport()
                    Return
                End If

            ElseIf sender <> String.Empty Then
                ' The search starts at 1, so slot 0 of GeneratedNames and ItemCharges is never
                ' matched here. ItemCharges(0) changes only through the player branch.
                TakenTest = 1
                Do
                    ' Only the first slot whose generated name equals sender is credited; Exit Do
                    ' below stops the search there.
                    If BatchProcessor.GeneratedNames(TakenTest) = sender Then
                        ' Non-player amounts are smaller than the player's. For example, the key
                        ' behind ItemTally03 adds 50 here against 150 for the player, and the key
                        ' behind ItemTally25 adds 500 against 5000.
                        Select Case eventCode
                            Case StringDecoder.GetString(1203333832)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 25

                            Case StringDecoder.GetString(1203333861)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 25

                            Case StringDecoder.GetString(1203346421)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 50

                            Case StringDecoder.GetString(1203346536)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 50

                            Case StringDecoder.GetString(1203346305)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 125

                            Case StringDecoder.GetString(1203346555)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 125

                            Case StringDecoder.GetString(1203333873)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 25

                            Case StringDecoder.GetString(1203333772)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 35

                            Case StringDecoder.GetString(1203333796)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 50

                            Case StringDecoder.GetString(1203332793)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 75

                            Case StringDecoder.GetString(1203332721)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 75

                            Case StringDecoder.GetString(1203332655)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 50

                            Case StringDecoder.GetString(1203333087)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 50

                            Case StringDecoder.GetString(1203341765)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 250

                            Case StringDecoder.GetString(1203341812)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 100

                            Case StringDecoder.GetString(1203361526)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 100

                            Case StringDecoder.GetString(1203361423)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 35

                            Case StringDecoder.GetString(1203333814)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 250

                            Case StringDecoder.GetString(1203333699)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 10

                            Case StringDecoder.GetString(1203333153)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 25

                            ' This case's key is not in the player's tables, and the player's key
                            ' that drives ItemTally21 is absent here. Those two codes therefore
                            ' score in only one of the branches.
                            Case StringDecoder.GetString(1203342967)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 25

                            Case StringDecoder.GetString(1203343860)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 40

                            Case StringDecoder.GetString(1203353684)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 500

                            Case StringDecoder.GetString(1203354268)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 500

                            Case StringDecoder.GetString(1203333586)
                                BatchProcessor.ItemCharges(TakenTest) = BatchProcessor.ItemCharges(TakenTest) + 500

                        End Select
                        Exit Do
                    End If
                    ' The search covers indexes 1 through 250. A sender with no match gets
                    ' nothing. If GeneratedNames or ItemCharges is shorter than 251 elements, the
                    ' read past the end throws and is logged by the Catch.
                    TakenTest = TakenTest + 1

                Loop While TakenTest <= 250

            End If
        Catch ex As Exception
            ' Errors are logged in the same format as the other methods, and any points already
            ' added before the failure stay in place.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            TakenTest = Nothing
        End Try
    End Sub
#End Region
End Module
