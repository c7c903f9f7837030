' Runs up to four pending selection slots against RecordStore's planet and spy records, marks a
' share of the matching unselected records as selected, and sends status messages through
' SessionTables.Message_Send. Each slot k is described by index k of the parallel module arrays
' ChoiceLabel1 to ChoiceLabel4, ChoiceWeight1 to ChoiceWeight3, ChoiceCount and ChoiceStamp. Its
' picks collect as joined text in one module string: PlayerName for slot 0, SaveDirectory for 1,
' SaveFileName for 2 and LastMessage for 3. A first pass over the slots counts eligible records,
' picks them, advances the slot's round counter and, once the rounds are used up or nothing
' matched, sends a closing message and clears the slot. A second pass sends one list message for
' each slot that is still occupied, built from that slot's text. Slots run in order 0 to 3 and
' selection flags are shared, so an earlier slot can take records a later slot would also have
' matched.
Imports System.Math

Partial Module BatchProcessor


    ''' <summary>
    ''' Takes no arguments and returns nothing: all input comes from the Choice arrays and
    ''' RecordStore, and all output is side effects, namely the SpySelected and PlanetSelected
    ''' flags, cleared slots, the four text fields and sent messages. Each call runs one more round
    ''' for every slot that is still occupied.
    ''' </summary>
    Public Sub ProcessPending()

        'Kultur festlegen
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        'Variablen für die Schleifen
        Dim k, x, h As Integer

        'Variablen innerhalb der Schleifen
        Dim availableCount As Integer = 0  'Anzahl Spione pro Planet
        ' targetCount and pickedCount are reset at the start of each slot's branch, so these
        ' initial values only matter for the first slot.
        Dim targetCount As Integer = 0  'Anzahl Spione pro Planet nach %-Satz
        Dim pickedCount As Integer = 0  'Anzahl Spione pro Planet als counter 
        ' txt and pickParts are only used in the second pass, where a message body is built for
        ' each slot.
        Dim txt As String = String.Empty    'ergebnis

        ' Holds the pieces of a slot's text after splitting on '^'. Only even-indexed pieces are
        ' read.
        Dim pickParts() As String = Nothing

        Try
            ' The four text fields are module-level and are cleared at the start of every call, so
            ' they only ever hold records picked during this call.
            PlayerName = String.Empty
            SaveDirectory = String.Empty
            SaveFileName = String.Empty
            LastMessage = String.Empty

            'Jeden Eintrag durchlaufen
            For k = 0 To 3

                ' VB's = operator treats Nothing as equal to String.Empty, so a slot cleared
                ' further down with Nothing is skipped here just like a slot that was never
                ' filled. The empty Then branch is the skip.
                If ChoiceLabel1(k) = String.Empty Then
                    'nix machen
                Else

                    'für alle
                    If ChoiceLabel2(k) = StringDecoder.GetString(1203326968) Then

                        ' These counters must be zeroed for each slot. Otherwise the previous
                        ' slot's pickedCount would carry into the While condition and this slot
                        ' could stop early or pick nothing.
                        availableCount = 0
                        targetCount = 0
                        pickedCount = 0

                        'Festlegen wieviele Planeten und Spione
                        For x = 0 To RecordStore.PlanetMax
                            ' The planet counts only if IsSpecialCode accepts its code, its coords
                            ' are not empty, it is neither hidden nor already selected, and its
                            ' group name equals ChoiceLabel3(k). VB's And does not short-circuit,
                            ' so every operand is evaluated for every index, and each planet array
                            ' needs at least PlanetMax + 1 elements.
                            If ScoreHelpers.IsSpecialCode(RecordStore.PlanetCodes(x)) And RecordStore.PlanetCoords(x) <> String.Empty And Not RecordStore.PlanetHidden(x) And Not RecordStore.PlanetSelected(x) And ChoiceLabel3(k) = RecordStore.PlanetGroupNames(x) Then
                                ' When ChoiceLabel4(k) equals this StringDecoder value, the target
                                ' key is ignored. Otherwise the record counts only if its target
                                ' key equals ChoiceLabel4(k) exactly.
                                If ChoiceLabel4(k) = StringDecoder.GetString(1203340774) Then
                                    availableCount = availableCount + 1
                                ElseIf RecordStore.PlanetTargetKeys(x) = ChoiceLabel4(k) Then
                                    availableCount = availableCount + 1
                                End If
                            End If
                        Next x

                        ' Spies are not checked with IsSpecialCode or a hidden flag. They count on
                        ' nonempty coords, not already selected, a matching group name and the
                        ' same ChoiceLabel4 rule as planets.
                        For x = 0 To RecordStore.SpyMax
                            If RecordStore.SpyCoords(x) <> String.Empty And Not RecordStore.SpySelected(x) And ChoiceLabel3(k) = RecordStore.SpyGroupNames(x) Then
                                If ChoiceLabel4(k) = StringDecoder.GetString(1203340774) Then
                                    availableCount = availableCount + 1
                                ElseIf RecordStore.SpyTargetKeys(x) = ChoiceLabel4(k) Then
                                    availableCount = availableCount + 1
                                End If
                            End If
                        Next x

                        ' VB's / gives a Double, so the percentage is rounded up and not
                        ' truncated. For example, 7 available records at ChoiceWeight2 = 30 give 7
                        ' * 30 / 100 = 2.1, which Ceiling makes 3. A weight of 0 gives 0, so the
                        ' While loop below is skipped, but the round still counts.
                        targetCount = CInt(Ceiling((availableCount * ChoiceWeight2(k) / 100)))
                        ' The cap keeps the loop within reach for weights over 100. For example, 7
                        ' available at a weight of 150 gives 10.5, rounded to 11, which is cut
                        ' back to 7.
                        If targetCount >= availableCount Then targetCount = availableCount

                        ' An empty pool closes the slot at once in the Else branch, whatever
                        ' rounds it had left.
                        If availableCount > 0 Then

                            ' The loop ends only because each pass picks at least one item while
                            ' any counted item is left, and targetCount never exceeds availableCount. This holds only
                            ' while the spy and planet selection tests below match the counting
                            ' tests above exactly. If they drift apart, a pass can pick nothing
                            ' and this loop never ends.
                            While targetCount > pickedCount
                                'einzelspionierung
                                For x = 0 To RecordStore.SpyMax
                                    ' Each scan starts again at index 0, so the lowest-indexed
                                    ' eligible spy is taken first. For example, with spies
                                    ' eligible at 2 and 5 and targetCount = 1, spy 2 is picked and
                                    ' spy 5 stays free.
                                    If RecordStore.SpyCoords(x) <> String.Empty And Not RecordStore.SpySelected(x) And ChoiceLabel3(k) = RecordStore.SpyGroupNames(x) Then
                                        If ChoiceLabel4(k) = StringDecoder.GetString(1203340774) Then

                                            ' Setting the flag takes the spy out of the pool.
                                            ' Later passes of this loop, later slots in this call
                                            ' and later calls all skip it, as long as nothing else
                                            ' clears the flag.
                                            RecordStore.SpySelected(x) = True
                                            pickedCount = pickedCount + 1

                                            'Texte bauen für messageforwarder
                                            Select Case k
                                                Case 0
                                                    ' The first entry is stored bare, and each later one
                                                    ' is prefixed with the separator from StringDecoder,
                                                    ' so the joined text never starts with a separator.
                                                    ' Slots 1 to 3 repeat this into their own field.
                                                    If PlayerName = String.Empty Then
                                                        PlayerName = RecordStore.SpyCoords(x)
                                                    Else
                                                        PlayerName = PlayerName & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 1
                                                    If SaveDirectory = String.Empty Then
                                                        SaveDirectory = RecordStore.SpyCoords(x)
                                                    Else
                                                        SaveDirectory = SaveDirectory & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 2
                                                    If SaveFileName = String.Empty Then
                                                        SaveFileName = RecordStore.SpyCoords(x)
                                                    Else
                                                        SaveFileName = SaveFileName & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 3
                                                    If LastMessage = String.Empty Then
                                                        LastMessage = RecordStore.SpyCoords(x)
                                                    Else
                                                        LastMessage = LastMessage & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                            End Select
                                            ' Leaving the scan after one pick limits each While
                                            ' pass to one spy. The planet scan below then adds at
                                            ' most one planet, so spies and planets are taken one
                                            ' of each in turn.
                                            Exit For

                                        ElseIf RecordStore.SpyTargetKeys(x) = ChoiceLabel4(k) Then
                                            'spionierung eines bestimmten Planeten
                                            RecordStore.SpySelected(x) = True
                                            ' Does the same marking and text building as the
                                            ' branch above. Only the match test differs, since
                                            ' here the spy's target key must equal
                                            ' ChoiceLabel4(k).
                                            pickedCount = pickedCount + 1

                                            'Texte bauen für messageforwarder
                                            Select Case k
                                                Case 0
                                                    If PlayerName = String.Empty Then
                                                        PlayerName = RecordStore.SpyCoords(x)
                                                    Else
                                                        PlayerName = PlayerName & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 1
                                                    If SaveDirectory = String.Empty Then
                                                        SaveDirectory = RecordStore.SpyCoords(x)
                                                    Else
                                                        SaveDirectory = SaveDirectory & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 2
                                                    If SaveFileName = String.Empty Then
                                                        SaveFileName = RecordStore.SpyCoords(x)
                                                    Else
                                                        SaveFileName = SaveFileName & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 3
                                                    If LastMessage = String.Empty Then
                                                        LastMessage = RecordStore.SpyCoords(x)
                                                    Else
                                                        LastMessage = LastMessage & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                            End Select
                                            ' Same single-pick exit as in the branch above, for
                                            ' target-key matches.
                                            Exit For

                                        End If
                                    End If
                                Next x

                                'Jeden Planeten als Eintrag (+Spionierungen) durchlaufen
                                For x = 0 To RecordStore.PlanetMax
                                    ' This planet pass runs even when the spy pass just reached
                                    ' targetCount, so one pass can add two to pickedCount and it may finish one
                                    ' above targetCount. With targetCount = 3 and both kinds still free, the
                                    ' passes give pickedCount = 2, then 4.
                                    If ScoreHelpers.IsSpecialCode(RecordStore.PlanetCodes(x)) And RecordStore.PlanetCoords(x) <> String.Empty And Not RecordStore.PlanetHidden(x) And Not RecordStore.PlanetSelected(x) And ChoiceLabel3(k) = RecordStore.PlanetGroupNames(x) Then
                                        If ChoiceLabel4(k) = StringDecoder.GetString(1203340774) Then

                                            RecordStore.PlanetSelected(x) = True
                                            pickedCount = pickedCount + 1

                                            'generate Text jede Message
                                            Select Case k
                                                Case 0
                                                    If PlayerName = String.Empty Then
                                                        ' A planet entry is its coords, a second separator
                                                        ' from StringDecoder and the planet name, while a
                                                        ' spy entry above holds only coords. The split in
                                                        ' the second pass keeps only even-indexed pieces, so
                                                        ' the layout of these separators decides which parts
                                                        ' reach the message.
                                                        PlayerName = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        PlayerName = PlayerName & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 1
                                                    If SaveDirectory = String.Empty Then
                                                        SaveDirectory = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        SaveDirectory = SaveDirectory & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 2
                                                    If SaveFileName = String.Empty Then
                                                        SaveFileName = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        SaveFileName = SaveFileName & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 3
                                                    If LastMessage = String.Empty Then
                                                        LastMessage = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        LastMessage = LastMessage & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                            End Select
                                            ' One planet per pass at most, which, together with
                                            ' the spy pick above, gives a pass at most two picks.
                                            Exit For

                                        ElseIf RecordStore.PlanetTargetKeys(x) = ChoiceLabel4(k) Then
                                            'spionierung eines bestimmten Planeten
                                            RecordStore.PlanetSelected(x) = True
                                            pickedCount = pickedCount + 1

                                            'generate Text jede Message
                                            Select Case k
                                                Case 0
                                                    If PlayerName = String.Empty Then
                                                        PlayerName = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        PlayerName = PlayerName & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 1
                                                    If SaveDirectory = String.Empty Then
                                                        SaveDirectory = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        SaveDirectory = SaveDirectory & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 2
                                                    If SaveFileName = String.Empty Then
                                                        SaveFileName = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        SaveFileName = SaveFileName & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 3
                                                    If LastMessage = String.Empty Then
                                                        LastMessage = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        LastMessage = LastMessage & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                            End Select
                                            ' After this scan the While test runs again. If no spy
                                            ' or planet was picked in this pass, pickedCount has
                                            ' not moved.
                                            Exit For

                                        End If
                                    End If
                                Next x


                            End While

                            'spionierung der eigenen planis
                            ChoiceWeight3(k) = ChoiceWeight3(k) + 1

                            ' ChoiceWeight3 counts the rounds this slot has run, and ChoiceWeight1
                            ' is how many it gets. With ChoiceWeight1 = 3, the slot stays queued
                            ' for three calls and is cleared on the third. A ChoiceWeight1 of 0 or
                            ' 1 closes it after the first call, and a round counts even when targetCount
                            ' was 0.
                            If ChoiceWeight3(k) >= ChoiceWeight1(k) Then

                                'counter aktueller einträge
                                h = 0
                                ' This counts all occupied slots, including k, and the next step
                                ' takes k off, so h is the number of other occupied slots. For
                                ' example, with slots 0 and 2 occupied and k = 0, h = 2 - 1 = 1.
                                For x = 0 To 3
                                    If ChoiceLabel1(x) <> String.Empty Then h = h + 1
                                Next x

                                'einen abziehen bei dem eintrag der gerade verarbeitet wird
                                h = h - 1

                                'Nachricht versenden
                                SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203326861) & ChoiceLabel3(k) & StringDecoder.GetString(1203347105), StringDecoder.GetString(1203326883) & ChoiceLabel3(k) & StringDecoder.GetString(1203326835) & CStr(h) & StringDecoder.GetString(1203327208), StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                'Öffentliche Variblen rücksetzen
                                ChoiceLabel1(k) = Nothing
                                ' Clearing ChoiceLabel1(k) above frees the slot. Because VB
                                ' compares Nothing as equal to String.Empty, the check at the top
                                ' of this loop and the one in the second pass now treat it as
                                ' empty.
                                ChoiceLabel2(k) = Nothing
                                ChoiceLabel3(k) = Nothing
                                ChoiceLabel4(k) = Nothing
                                ' ChoiceCount and ChoiceStamp are not read anywhere in this
                                ' method; here they are only cleared along with the rest of the
                                ' slot.
                                ChoiceCount(k) = 0
                                ChoiceStamp(k) = 0
                                ChoiceWeight1(k) = 0
                                ChoiceWeight2(k) = 0
                                ChoiceWeight3(k) = 0

                            End If

                        Else        'availableCount=0

                            ChoiceWeight3(k) = ChoiceWeight1(k)

                            'leere Einträge zählen
                            h = 0
                            ' The count runs while this slot is still occupied, so it is counted
                            ' here with the empty ones and taken off again below.
                            For x = 0 To 3
                                ' Unlike the round-limit branch, h here is the number of free
                                ' slots other than k. For example, with slots 0 and 2 occupied and
                                ' k = 0, indexes 0, 1 and 3 count, giving 3 - 1 = 2. The message
                                ' text also ends with a different StringDecoder piece than the
                                ' round-limit message.
                                If ChoiceLabel1(x) = String.Empty Or x = k Then h = h + 1
                            Next x
                            'einer weniger
                            h = h - 1

                            'message senden
                            SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203326861) & ChoiceLabel3(k) & StringDecoder.GetString(1203347105), StringDecoder.GetString(1203326883) & ChoiceLabel3(k) & StringDecoder.GetString(1203326835) & CStr(h) & StringDecoder.GetString(1203327049), StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                            'Öffentliche Variblen rücksetzen
                            ChoiceLabel1(k) = Nothing
                            ' Same clearing as in the round-limit branch, so the second pass and
                            ' later calls skip this slot.
                            ChoiceLabel2(k) = Nothing
                            ChoiceLabel3(k) = Nothing
                            ChoiceLabel4(k) = Nothing
                            ChoiceCount(k) = 0
                            ChoiceStamp(k) = 0
                            ChoiceWeight1(k) = 0
                            ChoiceWeight2(k) = 0
                            ChoiceWeight3(k) = 0


                        End If

                        'Für "Zivile Planeten"
                    ElseIf ChoiceLabel2(k) = StringDecoder.GetString(1203327097) Then
                        ' This mode matches ChoiceLabel3(k) against PlanetUserNames and
                        ' SpyUserNames instead of the group names. Counting, percentage, picking
                        ' and text building otherwise follow the group branch step for step.
                        availableCount = 0
                        targetCount = 0
                        pickedCount = 0

                        'festlegen wieviele Planeten und Spione
                        For x = 0 To RecordStore.PlanetMax
                            ' Same planet test as in the group branch, with PlanetUserNames in
                            ' place of PlanetGroupNames.
                            If ScoreHelpers.IsSpecialCode(RecordStore.PlanetCodes(x)) And RecordStore.PlanetCoords(x) <> String.Empty And Not RecordStore.PlanetHidden(x) And Not RecordStore.PlanetSelected(x) And ChoiceLabel3(k) = RecordStore.PlanetUserNames(x) Then
                                If ChoiceLabel4(k) = StringDecoder.GetString(1203340774) Then
                                    availableCount = availableCount + 1
                                ElseIf RecordStore.PlanetTargetKeys(x) = ChoiceLabel4(k) Then
                                    availableCount = availableCount + 1
                                End If
                            End If
                        Next x

                        For x = 0 To RecordStore.SpyMax
                            ' Same spy test as in the group branch, with SpyUserNames in place of
                            ' SpyGroupNames.
                            If RecordStore.SpyCoords(x) <> String.Empty And Not RecordStore.SpySelected(x) And ChoiceLabel3(k) = RecordStore.SpyUserNames(x) Then
                                If ChoiceLabel4(k) = StringDecoder.GetString(1203340774) Then
                                    availableCount = availableCount + 1
                                ElseIf RecordStore.SpyTargetKeys(x) = ChoiceLabel4(k) Then
                                    availableCount = availableCount + 1
                                End If
                            End If
                        Next x

                        ' Same round-up formula. For example, 4 available at a weight of 50 gives
                        ' exactly 2, and at a weight of 60 gives 2.4, which rounds up to 3.
                        targetCount = CInt(Ceiling((availableCount * ChoiceWeight2(k) / 100)))
                        If targetCount >= availableCount Then targetCount = availableCount

                        If availableCount > 0 Then
                            ' This loop ends for the same reason as the group branch's loop, so
                            ' the user-name tests at the spy and planet selection below must stay
                            ' identical to the counting tests above.
                            While targetCount > pickedCount
                                'einzelspionierung
                                For x = 0 To RecordStore.SpyMax
                                    If RecordStore.SpyCoords(x) <> String.Empty And Not RecordStore.SpySelected(x) And ChoiceLabel3(k) = RecordStore.SpyUserNames(x) Then
                                        If ChoiceLabel4(k) = StringDecoder.GetString(1203340774) Then

                                            ' Marking the spy here also hides it from any
                                            ' group-mode slot processed later in this call.
                                            RecordStore.SpySelected(x) = True
                                            pickedCount = pickedCount + 1

                                            'Texte bauen für messageforwarder
                                            Select Case k
                                                Case 0
                                                    If PlayerName = String.Empty Then
                                                        PlayerName = RecordStore.SpyCoords(x)
                                                    Else
                                                        PlayerName = PlayerName & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 1
                                                    If SaveDirectory = String.Empty Then
                                                        SaveDirectory = RecordStore.SpyCoords(x)
                                                    Else
                                                        SaveDirectory = SaveDirectory & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 2
                                                    If SaveFileName = String.Empty Then
                                                        SaveFileName = RecordStore.SpyCoords(x)
                                                    Else
                                                        SaveFileName = SaveFileName & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 3
                                                    If LastMessage = String.Empty Then
                                                        LastMessage = RecordStore.SpyCoords(x)
                                                    Else
                                                        LastMessage = LastMessage & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                            End Select
                                            Exit For

                                        ElseIf RecordStore.SpyTargetKeys(x) = ChoiceLabel4(k) Then
                                            'spionierung eines bestimmten Planeten
                                            RecordStore.SpySelected(x) = True
                                            pickedCount = pickedCount + 1

                                            'Texte bauen für messageforwarder
                                            Select Case k
                                                Case 0
                                                    If PlayerName = String.Empty Then
                                                        PlayerName = RecordStore.SpyCoords(x)
                                                    Else
                                                        PlayerName = PlayerName & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 1
                                                    If SaveDirectory = String.Empty Then
                                                        SaveDirectory = RecordStore.SpyCoords(x)
                                                    Else
                                                        SaveDirectory = SaveDirectory & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 2
                                                    If SaveFileName = String.Empty Then
                                                        SaveFileName = RecordStore.SpyCoords(x)
                                                    Else
                                                        SaveFileName = SaveFileName & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                                Case 3
                                                    If LastMessage = String.Empty Then
                                                        LastMessage = RecordStore.SpyCoords(x)
                                                    Else
                                                        LastMessage = LastMessage & StringDecoder.GetString(1203355583) & RecordStore.SpyCoords(x)
                                                    End If
                                            End Select
                                            Exit For

                                        End If

                                    End If
                                Next x

                                'jeden Planeten als Eintrag (+Spionierungen) durchlaufen
                                For x = 0 To RecordStore.PlanetMax
                                    ' Must match the planet counting test above operand for
                                    ' operand. Otherwise the While loop can find nothing to pick
                                    ' and never end.
                                    If ScoreHelpers.IsSpecialCode(RecordStore.PlanetCodes(x)) And RecordStore.PlanetCoords(x) <> String.Empty And Not RecordStore.PlanetHidden(x) And Not RecordStore.PlanetSelected(x) And ChoiceLabel3(k) = RecordStore.PlanetUserNames(x) Then

                                        If ChoiceLabel4(k) = StringDecoder.GetString(1203340774) Then

                                            ' The planet is marked and counted before its text is
                                            ' built, so pickedCount can overshoot targetCount in
                                            ' the same way as in the group branch.
                                            RecordStore.PlanetSelected(x) = True
                                            pickedCount = pickedCount + 1

                                            'generate Text jede Message
                                            'Texte bauen für messageforwarder
                                            Select Case k
                                                Case 0
                                                    If PlayerName = String.Empty Then
                                                        PlayerName = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        PlayerName = PlayerName & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 1
                                                    If SaveDirectory = String.Empty Then
                                                        SaveDirectory = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        SaveDirectory = SaveDirectory & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 2
                                                    If SaveFileName = String.Empty Then
                                                        SaveFileName = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        SaveFileName = SaveFileName & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 3
                                                    If LastMessage = String.Empty Then
                                                        LastMessage = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        LastMessage = LastMessage & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                            End Select
                                            Exit For

                                        ElseIf RecordStore.PlanetTargetKeys(x) = ChoiceLabel4(k) Then
                                            'spionierung eines einzelnen ziel-planeten
                                            RecordStore.PlanetSelected(x) = True
                                            pickedCount = pickedCount + 1

                                            'generate Text jede Message
                                            'Texte bauen für messageforwarder
                                            Select Case k
                                                Case 0
                                                    If PlayerName = String.Empty Then
                                                        PlayerName = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        PlayerName = PlayerName & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 1
                                                    If SaveDirectory = String.Empty Then
                                                        SaveDirectory = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        SaveDirectory = SaveDirectory & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 2
                                                    If SaveFileName = String.Empty Then
                                                        SaveFileName = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        SaveFileName = SaveFileName & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                                Case 3
                                                    If LastMessage = String.Empty Then
                                                        LastMessage = RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    Else
                                                        LastMessage = LastMessage & StringDecoder.GetString(1203355583) & RecordStore.PlanetCoords(x) & StringDecoder.GetString(1203339491) & RecordStore.PlanetNames(x)
                                                    End If
                                            End Select
                                            Exit For

                                        End If
                                    End If
                                Next x

                            End While

                            'spionierung der eigenen planis
                            ChoiceWeight3(k) = ChoiceWeight3(k) + 1

                            ' Same round limit as the group branch: the slot closes once
                            ' ChoiceWeight3 reaches ChoiceWeight1, and a ChoiceWeight1 of 0 or 1
                            ' closes it after one call.
                            If ChoiceWeight3(k) >= ChoiceWeight1(k) Then

                                'leere Einträge zählen
                                h = 0
                                ' Unlike the group branch's round-limit message, this counts free
                                ' slots and not other occupied ones. For example, with only slot 1
                                ' occupied and k = 1, all four indexes count and h = 3.
                                For x = 0 To 3
                                    If ChoiceLabel1(x) = String.Empty Or x = k Then h = h + 1
                                Next x

                                'einer weniger
                                h = h - 1
                                ' Every Message_Send call in this method passes the same fixed
                                ' arguments apart from the subject and the body. Here the middle
                                ' text piece is a different StringDecoder value from the one used
                                ' in the group branch.
                                SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203326861) & ChoiceLabel3(k) & StringDecoder.GetString(1203347105), StringDecoder.GetString(1203326883) & ChoiceLabel3(k) & StringDecoder.GetString(1203326985) & CStr(h) & StringDecoder.GetString(1203327049), StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                'Öffentliche Variblen rücksetzen
                                ChoiceLabel1(k) = Nothing
                                ChoiceLabel2(k) = Nothing
                                ChoiceLabel3(k) = Nothing
                                ChoiceLabel4(k) = Nothing
                                ' Clears the slot exactly as the group branch does, which frees it
                                ' for the check at the top and for the second pass.
                                ChoiceCount(k) = 0
                                ChoiceStamp(k) = 0
                                ChoiceWeight1(k) = 0
                                ChoiceWeight2(k) = 0
                                ChoiceWeight3(k) = 0

                            End If

                        Else        'availableCount = 0

                            'leere Einträge zählen
                            h = 0
                            ' Same free-slot count as the round-limit branch above, with slot k
                            ' counted and then taken off.
                            For x = 0 To 3
                                If ChoiceLabel1(x) = String.Empty Or x = k Then h = h + 1
                            Next x

                            'einer weniger
                            h = h - 1
                            ' This call passes the same text pieces as the round-limit message
                            ' above, so in this mode the two closing cases differ only in the
                            ' value of h.
                            SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203326861) & ChoiceLabel3(k) & StringDecoder.GetString(1203347105), StringDecoder.GetString(1203326883) & ChoiceLabel3(k) & StringDecoder.GetString(1203326985) & CStr(h) & StringDecoder.GetString(1203327049), StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                            'Öffentliche Variblen rücksetzen
                            ChoiceLabel1(k) = Nothing
                            ChoiceLabel2(k) = Nothing
                            ChoiceLabel3(k) = Nothing
                            ChoiceLabel4(k) = Nothing
                            ChoiceCount(k) = 0
                            ChoiceStamp(k) = 0
                            ChoiceWeight1(k) = 0
                            ChoiceWeight2(k) = 0
                            ChoiceWeight3(k) = 0
                            ChoiceWeight3(k) = ChoiceWeight1(k)


                        End If

                    End If
                End If

            Next k

            'Sendedaten für certain User nachricht vorbereiten
            For k = 0 To 3

                ' Only slots still occupied after the first pass get a message here. A slot closed
                ' in the first pass during this call is skipped, so the records it picked on its
                ' last round are not listed by this pass.
                If ChoiceLabel1(k) = String.Empty Then
                Else

                    ' txt and pickParts are cleared for each slot so a previous slot's body cannot
                    ' carry into this one.
                    txt = String.Empty
                    pickParts = Nothing
                    'für alle
                    If ChoiceLabel2(k) = StringDecoder.GetString(1203326968) Then

                        ' k picks the same text field the first pass filled for this slot.
                        Select Case k
                            Case 0
                                If PlayerName <> String.Empty Then
                                    txt = StringDecoder.GetString(1203327471) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    ' Split on '^' followed by the Step 2 loop keeps pieces 0, 2,
                                    ' 4 and so on. For example, the text "A^B^C^D^E" gives A, C
                                    ' and E, and B and D are dropped.
                                    pickParts = PlayerName.Split({"^"c})

                                    For x = 0 To pickParts.Length - 1 Step 2
                                        ' Each kept piece is followed by the same closing
                                        ' StringDecoder value, so the body also ends with it.
                                        txt = txt & pickParts(x) & StringDecoder.GetString(1203360914)
                                    Next x

                                    ' The subject is a StringDecoder prefix plus ChoiceLabel3(k).
                                    ' The body is the header line followed by the kept pieces.
                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327711) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                Else

                                    ' With nothing picked for this slot, a fixed StringDecoder
                                    ' line takes the place of the list, so every occupied slot
                                    ' gets a message on every call.
                                    txt = StringDecoder.GetString(1203327471) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    txt = txt & StringDecoder.GetString(1203327624)

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327711) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                End If

                            Case 1
                                ' Slot 1 follows slot 0 exactly, reading SaveDirectory instead of
                                ' PlayerName.
                                If SaveDirectory <> String.Empty Then
                                    txt = StringDecoder.GetString(1203327471) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    pickParts = SaveDirectory.Split({"^"c})
                                    For x = 0 To pickParts.Length - 1 Step 2
                                        txt = txt & pickParts(x) & StringDecoder.GetString(1203360914)
                                    Next x

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327711) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                Else
                                    txt = StringDecoder.GetString(1203327471) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    txt = txt & StringDecoder.GetString(1203327624)

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327711) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                End If
                            Case 2
                                If SaveFileName <> String.Empty Then
                                    txt = StringDecoder.GetString(1203327471) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    ' Same '^' split and even-index selection as for slot 0,
                                    ' applied to SaveFileName.
                                    pickParts = SaveFileName.Split({"^"c})
                                    For x = 0 To pickParts.Length - 1 Step 2
                                        txt = txt & pickParts(x) & StringDecoder.GetString(1203360914)
                                    Next x

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327711) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                Else
                                    txt = StringDecoder.GetString(1203327471) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    txt = txt & StringDecoder.GetString(1203327624)

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327711) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                End If
                            Case 3
                                ' Slot 3 reads LastMessage. All four cases use the same header,
                                ' subject and empty-case line for this mode.
                                If LastMessage <> String.Empty Then
                                    txt = StringDecoder.GetString(1203327471) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    pickParts = LastMessage.Split({"^"c})
                                    For x = 0 To pickParts.Length - 1 Step 2
                                        txt = txt & pickParts(x) & StringDecoder.GetString(1203360914)
                                    Next x

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327711) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                Else
                                    txt = StringDecoder.GetString(1203327471) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    txt = txt & StringDecoder.GetString(1203327624)

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327711) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                End If
                        End Select

                    ElseIf ChoiceLabel2(k) = StringDecoder.GetString(1203327097) Then

                        ' User-name slots build the same kind of list as group slots. Only the
                        ' body header and the subject prefix come from different StringDecoder
                        ' values.
                        Select Case k
                            Case 0
                                If PlayerName <> String.Empty Then
                                    txt = StringDecoder.GetString(1203327656) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)

                                    ' The pieces from this split are read at even indexes only,
                                    ' just as in the group-mode bodies.
                                    pickParts = PlayerName.Split({"^"c})

                                    For x = 0 To pickParts.Length - 1 Step 2
                                        txt = txt & pickParts(x) & StringDecoder.GetString(1203360914)
                                    Next x

                                    ' Same fixed arguments as every other send in this method. The
                                    ' subject here starts with the user-mode prefix.
                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327898) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                Else
                                    ' The empty case appends the same fixed line as in group mode,
                                    ' after the user-mode header.
                                    txt = StringDecoder.GetString(1203327656) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    txt = txt & StringDecoder.GetString(1203327624)

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327898) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                End If
                            Case 1
                                If SaveDirectory <> String.Empty Then
                                    txt = StringDecoder.GetString(1203327656) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)

                                    ' The Step 2 loop below works on the split pieces of
                                    ' SaveDirectory, so an entry whose pieces shift by one would
                                    ' show its second part instead of its first.
                                    pickParts = SaveDirectory.Split({"^"c})

                                    For x = 0 To pickParts.Length - 1 Step 2
                                        txt = txt & pickParts(x) & StringDecoder.GetString(1203360914)
                                    Next x

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327898) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                Else
                                    txt = StringDecoder.GetString(1203327656) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    txt = txt & StringDecoder.GetString(1203327624)

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327898) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                End If
                            Case 2
                                If SaveFileName <> String.Empty Then
                                    txt = StringDecoder.GetString(1203327656) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    ' Split on '^' as for the other slots, keeping only the pieces
                                    ' at even indexes.
                                    pickParts = SaveFileName.Split({"^"c})

                                    For x = 0 To pickParts.Length - 1 Step 2
                                        txt = txt & pickParts(x) & StringDecoder.GetString(1203360914)
                                    Next x

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327898) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                Else
                                    txt = StringDecoder.GetString(1203327656) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    txt = txt & StringDecoder.GetString(1203327624)

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327898) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                End If
                            Case 3
                                If LastMessage <> String.Empty Then
                                    txt = StringDecoder.GetString(1203327656) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    ' Same split for slot 3's text. With no '^' in LastMessage,
                                    ' the whole text is one piece at index 0 and is kept.
                                    pickParts = LastMessage.Split({"^"c})

                                    For x = 0 To pickParts.Length - 1 Step 2
                                        txt = txt & pickParts(x) & StringDecoder.GetString(1203360914)
                                    Next x

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327898) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                Else
                                    txt = StringDecoder.GetString(1203327656) & ChoiceLabel3(k) & StringDecoder.GetString(1203342781)
                                    txt = txt & StringDecoder.GetString(1203327624)

                                    SessionTables.Message_Send(1, 1, StringDecoder.GetString(1203327898) & ChoiceLabel3(k), txt, StringDecoder.GetString(1203327138), AccountCodes(0), StringDecoder.GetString(1203327166), False, String.Empty, String.Empty)

                                End If
                        End Select

                    End If

                End If

            Next k

        Catch ex As Exception

            ' Any exception ends both passes where it happened and is only logged, with its
            ' message and full text joined by a StringDecoder separator. Selection flags, closed
            ' slots and messages already sent before the failure are kept, and the text fields
            ' keep their partial content until the next call clears them.
            Call ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally

            'Variablen zurücksetzten
            k = 0
            x = 0
            pickParts = Nothing
            txt = Nothing

        End Try

    End Sub


End Module
