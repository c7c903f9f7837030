' Once per call, walks slots 0 through 200 of the shared RecordStore arrays and moves each in-use
' slot through a cycle driven by its current and target values. When the two are equal, the first
' pass rolls the slot's stats, marks the stage started and posts a message. A later pass, once
' both attack flags are set, adds a random gain and clears all three flags. While current exceeds
' target, each pass may add a bonus or log an event, then raises target by one until they meet
' again.
Imports System.Globalization

Partial Module TurnProcessor
    Private Sub WatchEntries()
        ' The culture is set before any value is formatted, so CStr(bonus) below uses it.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim index As Integer = 0
        Dim gain As Integer
        Dim chance As Integer = 0
        Dim roll As Integer = 0
        Dim entryName As String = String.Empty
        Dim bonus As Integer = 0
        gain = 0
        Try
            index = 0
            Do
                ' An empty key marks an unused slot; its other arrays are not read.
                If RecordStore.EntryKeys(index) <> String.Empty Then
                    gain = 0
                    entryName = RecordStore.EntryNames(index)
                    ' When current is below target, neither branch matches and the slot is left
                    ' unchanged.
                    If RecordStore.CurrentValues(index) = RecordStore.TargetValues(index) Then
                        If Not RecordStore.StageStarted(index) Then
                            RollSlotStats(index)
                            RecordStore.StageStarted(index) = True
                            SessionTables.AddMessage(1, 1, entryName & StringDecoder.GetString(1203284049), StringDecoder.GetString(1203283970) & entryName & StringDecoder.GetString(1203284027), StringDecoder.GetString(
                                1203283856), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                        Else
                            If RecordStore.StageStarted(index) Then
                                If RecordStore.AttackPending(index) Then
                                    If RecordStore.AttackReady(index) Then
                                        ' Lifting current above target sends the slot into the
                                        ' ElseIf branch on later passes.
                                        gain = ScoreHelpers.RandomBetween(10, 20)
                                        RecordStore.CurrentValues(index) += gain
                                        RecordStore.TargetValues(index) = RecordStore.TargetValues(index)
                                        RecordStore.StageStarted(index) = False
                                        RecordStore.AttackPending(index) = False
                                        RecordStore.AttackReady(index) = False
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Example: current 50, target 50, gain 12 gives current 62, so twelve
                        ' passes without a bonus bring target up to 62 and restart the stage.
                        If RecordStore.CurrentValues(index) > RecordStore.TargetValues(index) Then
                            roll = ScoreHelpers.RandomBetween(1, 25)
                            If roll = 5 Then
                                bonus = ScoreHelpers.RandomBetween(4, 8)
                                ' A bonus lengthens the gap, delaying when target catches up.
                                RecordStore.CurrentValues(index) += bonus
                                SessionTables.AddMessage(RecordStore.PositionX(index), RecordStore.PositionY(index), entryName & StringDecoder.GetString(1203283886),
                                     StringDecoder.GetString(1203283786) & entryName & StringDecoder.GetString(1203283825) & CStr(bonus) & StringDecoder.GetString(
                                         1203284284), StringDecoder.GetString(1203283856), BatchProcessor.AccountCodes(0), StringDecoder.GetString(1203345287), False, String.Empty, String.Empty)
                            End If
                            chance = ScoreHelpers.RandomBetween(1, 5)
                            If chance = 2 Then
                                EventLogger.LogEvent(StringDecoder.GetString(1203340639), RecordStore.PositionX(index), RecordStore.PositionY(index))
                            End If
                            RecordStore.TargetValues(index) = RecordStore.TargetValues(index) + 1
                        End If
                    End If
                End If
                ' The loop runs index 0 to 200 inclusive, so every RecordStore array needs at
                ' least 201 elements.
                index += 1
            Loop While index <= 200
        Catch ex As Exception
            ' Any exception ends the pass, leaving the remaining slots unprocessed until the next
            ' call.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            index = 0
            roll = Nothing
            bonus = Nothing
            entryName = Nothing
            chance = Nothing
        End Try
    End Sub


End Module
