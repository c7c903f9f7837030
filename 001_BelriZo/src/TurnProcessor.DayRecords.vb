' Runs one scoring pass over the day records in RecordStore. Each record whose qDate equals
' RecordStore.Now2 is tied to a kanji item or a reading item, gets a random score, may add a
' session entry and log events, and raises the meaningQ and meaningR values of matching list
' entries. The record's qStateList value picks a Boolean, and that Boolean chooses between the C
' and A counter sets. Those counters set the lowest value the score roll can give. The rolled
' score, stored in qInt, drives every later choice for that record, and all data sits in
' RecordStore's parallel arrays, linked only by shared indexes.
#Region "Imports"

Imports System.Globalization
Imports System.Threading

#End Region

Partial Module TurnProcessor

#Region "Resources"

#Region "Test -"

    ''' <summary>
    ''' Works through day records 0 to 6000 in order and changes RecordStore in place; nothing is
    ''' returned. For each due record the steps run in a fixed order: find the item, find the state,
    ''' roll the score, build entries and events, then raise mastery. Each step reads what the one
    ''' before left in the locals, so the steps can't be reordered. Records that are not due leave
    ''' every array untouched.
    ''' </summary>
    Public Sub Recalculate()

        ' CurrentCulture and CurrentUICulture are both set from the same decoded culture name, and
        ' the True argument lets user overrides apply. The change is made on the calling thread
        ' and is not undone when the method returns. Later culture-sensitive formatting and
        ' parsing on that thread therefore follows this culture too.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

        ' Counter Variables
        Dim idxDay As Integer = 0     ' Index of day record
        ' idxMean is the cursor for every search inside a record: the kanji, reading and state
        ' lookups and the log and mastery scans. Each search resets it before use, so the value
        ' left by one scan is never read by the next.
        Dim idxMean As Integer = 0    ' Index of searched record

        ' qState selects the counter set used for the roll. True reads the C counters
        ' (kanjiPosedC, kanjiGrowthC and their reading equivalents), and False reads the A
        ' counters.
        Dim qState As Boolean = False ' Question state of the day record

        Dim qY As Integer = 0         ' Item to review

        Dim qX As String = String.Empty ' Text stored with the question state

        ' qStart is the lower bound passed to the score roll. The base band gives 10 to 85 and the
        ' growth bonus adds 1 to 9, so a value that passes through both tables lies between 11 and
        ' 94.
        Dim qStart As Integer = 0   ' The level to start picking questions
        ' qRandom keeps the last roll. It is rewritten only when a record resolves to type 1 or 2,
        ' and those are the only branches that read it, so there it always equals qInt of the
        ' current record.
        Dim qRandom As Integer = 0  ' Randomised question number
        Dim questionType As Integer = 0   ' 1 = Meaning type question, 2 = Reading type question
        Dim qIndex As Integer = 0   ' Index of question
        Dim qLoop As Integer = 0    ' Question Loop

        Try

            idxDay = 0
            ' Do ... Loop While tests after each pass, so records 0 through 6000 are visited, 6001
            ' in all, and every array indexed by idxDay must hold at least that many entries.
            Do

                ' Look for due date
                If RecordStore.qDate(idxDay) = RecordStore.Now2 Then

                    ' Find position in database
                    questionType = 0
                    qIndex = 0
                    ' The kanji key is kanjiMeaning, a decoded separator and kanjiKanji joined
                    ' together, and qMeaning must equal the whole string. kanjiCount is an
                    ' inclusive upper index, not a length. Exit For keeps only the first matching
                    ' index.
                    For idxMean = 0 To RecordStore.kanjiCount
                        If RecordStore.qMeaning(idxDay) = RecordStore.kanjiMeaning(idxMean) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(idxMean) Then
                            ' questionType and qIndex are reset to 0 for each day record. If neither list
                            ' matches, they stay 0, and with a type of 0 no score
                            ' is rolled, no entries are added and no mastery value changes.
                            questionType = 1
                            ' qIndex from here on indexes every kanji-side array: counters,
                            ' totals, picture, meaning and kanji text.
                            qIndex = idxMean
                            Exit For
                        End If
                    Next

                    ' The reading search runs after the kanji search and overwrites its result. A
                    ' qMeaning that matches both lists therefore ends up as type 2 with the
                    ' reading index. A reading key is the bare readingKanji value, with no meaning
                    ' part or separator, and readingCount is also an inclusive upper index.
                    For idxMean = 0 To RecordStore.readingCount
                        If RecordStore.qMeaning(idxDay) = RecordStore.readingKanji(idxMean) Then
                            questionType = 2
                            qIndex = idxMean
                            Exit For
                        End If
                    Next

                    ' Store question type
                    qState = False
                    qX = String.Empty
                    ' The state lookup searches allKanjiList entries 0 to 1000 for the day
                    ' record's qStateList text. It takes the Boolean and text stored at the same
                    ' index in allKanjiListBool and allKanjiListString, so the three arrays must
                    ' stay aligned index for index.
                    For idxMean = 0 To 1000
                        ' Only the first match counts. If no entry from 0 to 1000 matches, qState
                        ' and qX stay False and empty for this record.
                        If RecordStore.qStateList(idxDay) = RecordStore.allKanjiList(idxMean) Then
                            ' Only the first match is used, so a state text listed twice keeps the
                            ' Boolean and text of its lower index.
                            qState = RecordStore.allKanjiListBool(idxMean)
                            qX = RecordStore.allKanjiListString(idxMean)
                            Exit For
                        End If
                    Next

                    qY = 0

                    ' The four branches below differ only in which counters they read. qState
                    ' picks the C or A set, questionType picks the kanji or reading arrays, and
                    ' qIndex is the item found above. Each branch writes its roll into qInt of
                    ' this day record.
                    If qState = True Then
                        ' Base band from the posed counter. Neighbouring bands share their edge
                        ' values, and the first true test wins, so an edge value falls into the
                        ' lower band: 30 gives 20, 40 gives 25, 50 gives 30, 70 gives 40, 80 gives
                        ' 65 and 90 gives 75. A negative counter matches no band, and qStart keeps
                        ' the value it held before: 0 on the first due record, otherwise the
                        ' previous record's bound.
                        If questionType = 1 Then

                            ' Find start question
                            If RecordStore.kanjiPosedC(qIndex) >= 0 And RecordStore.kanjiPosedC(qIndex) <= 19 Then
                                ' Example: a posed counter of 12 starts at 10, 25 at 20, 65 at 40
                                ' and 95 at 85.
                                qStart = 10
                            ElseIf RecordStore.kanjiPosedC(qIndex) >= 20 And RecordStore.kanjiPosedC(qIndex) <= 30 Then
                                qStart = 20
                            ElseIf RecordStore.kanjiPosedC(qIndex) >= 30 And RecordStore.kanjiPosedC(qIndex) <= 40 Then
                                qStart = 25
                            ElseIf RecordStore.kanjiPosedC(qIndex) >= 40 And RecordStore.kanjiPosedC(qIndex) <= 50 Then
                                qStart = 30
                            ElseIf RecordStore.kanjiPosedC(qIndex) >= 50 And RecordStore.kanjiPosedC(qIndex) <= 70 Then
                                qStart = 40
                            ElseIf RecordStore.kanjiPosedC(qIndex) >= 70 And RecordStore.kanjiPosedC(qIndex) <= 80 Then
                                qStart = 65
                            ElseIf RecordStore.kanjiPosedC(qIndex) >= 80 And RecordStore.kanjiPosedC(qIndex) <= 90 Then
                                qStart = 75
                            ElseIf RecordStore.kanjiPosedC(qIndex) >= 90 Then
                                qStart = 85
                            End If

                            ' The growth bonus is added to the base band with the same shared-edge
                            ' rule, so a growth of 30 adds 1 and 90 adds 7. Example: posed 45 and
                            ' growth 85 give 30 plus 7, a bound of 37. A negative growth counter
                            ' adds nothing.
                            If RecordStore.kanjiGrowthC(qIndex) >= 0 And RecordStore.kanjiGrowthC(qIndex) <= 19 Then
                                qStart = qStart + 1
                            ElseIf RecordStore.kanjiGrowthC(qIndex) >= 20 And RecordStore.kanjiGrowthC(qIndex) <= 30 Then
                                qStart = qStart + 1
                            ElseIf RecordStore.kanjiGrowthC(qIndex) >= 30 And RecordStore.kanjiGrowthC(qIndex) <= 40 Then
                                qStart = qStart + 2
                            ElseIf RecordStore.kanjiGrowthC(qIndex) >= 40 And RecordStore.kanjiGrowthC(qIndex) <= 50 Then
                                qStart = qStart + 3
                            ElseIf RecordStore.kanjiGrowthC(qIndex) >= 50 And RecordStore.kanjiGrowthC(qIndex) <= 70 Then
                                qStart = qStart + 4
                            ElseIf RecordStore.kanjiGrowthC(qIndex) >= 70 And RecordStore.kanjiGrowthC(qIndex) <= 80 Then
                                qStart = qStart + 5
                            ElseIf RecordStore.kanjiGrowthC(qIndex) >= 80 And RecordStore.kanjiGrowthC(qIndex) <= 90 Then
                                qStart = qStart + 7
                            ElseIf RecordStore.kanjiGrowthC(qIndex) >= 90 Then
                                qStart = qStart + 9
                            End If

                            ' ScoreHelpers.RandomBetween receives the bound and 100; with the
                            ' example above the call is RandomBetween(37, 100). CInt turns the
                            ' result into an Integer before it is kept in qRandom and in qInt for
                            ' this day record.
                            qRandom = CInt(ScoreHelpers.RandomBetween(qStart, 100))
                            RecordStore.qInt(idxDay) = qRandom
                        ElseIf questionType = 2 Then

                            ' Reading items use the same bands and bonuses, applied to
                            ' readingPosedC and readingGrowthC at the reading index.
                            If RecordStore.readingPosedC(qIndex) >= 0 And RecordStore.readingPosedC(qIndex) <= 19 Then
                                qStart = 10
                            ElseIf RecordStore.readingPosedC(qIndex) >= 20 And RecordStore.readingPosedC(qIndex) <= 30 Then
                                qStart = 20
                            ElseIf RecordStore.readingPosedC(qIndex) >= 30 And RecordStore.readingPosedC(qIndex) <= 40 Then
                                qStart = 25
                            ElseIf RecordStore.readingPosedC(qIndex) >= 40 And RecordStore.readingPosedC(qIndex) <= 50 Then
                                qStart = 30
                            ElseIf RecordStore.readingPosedC(qIndex) >= 50 And RecordStore.readingPosedC(qIndex) <= 70 Then
                                qStart = 40
                            ElseIf RecordStore.readingPosedC(qIndex) >= 70 And RecordStore.readingPosedC(qIndex) <= 80 Then
                                qStart = 65
                            ElseIf RecordStore.readingPosedC(qIndex) >= 80 And RecordStore.readingPosedC(qIndex) <= 90 Then
                                qStart = 75
                            ElseIf RecordStore.readingPosedC(qIndex) >= 90 Then
                                qStart = 85
                            End If

                            If RecordStore.readingGrowthC(qIndex) >= 0 And RecordStore.readingGrowthC(qIndex) <= 19 Then
                                qStart = qStart + 1
                            ElseIf RecordStore.readingGrowthC(qIndex) >= 20 And RecordStore.readingGrowthC(qIndex) <= 30 Then
                                qStart = qStart + 1
                            ElseIf RecordStore.readingGrowthC(qIndex) >= 30 And RecordStore.readingGrowthC(qIndex) <= 40 Then
                                qStart = qStart + 2
                            ElseIf RecordStore.readingGrowthC(qIndex) >= 40 And RecordStore.readingGrowthC(qIndex) <= 50 Then
                                qStart = qStart + 3
                            ElseIf RecordStore.readingGrowthC(qIndex) >= 50 And RecordStore.readingGrowthC(qIndex) <= 70 Then
                                qStart = qStart + 4
                            ElseIf RecordStore.readingGrowthC(qIndex) >= 70 And RecordStore.readingGrowthC(qIndex) <= 80 Then
                                qStart = qStart + 5
                            ElseIf RecordStore.readingGrowthC(qIndex) >= 80 And RecordStore.readingGrowthC(qIndex) <= 90 Then
                                qStart = qStart + 7
                            ElseIf RecordStore.readingGrowthC(qIndex) >= 90 Then
                                qStart = qStart + 9
                            End If

                            qRandom = CInt(ScoreHelpers.RandomBetween(qStart, 100))
                            ' This roll replaces any earlier qInt value for the day record. The
                            ' logging thresholds and mastery bands below read qInt rather than
                            ' qRandom.
                            RecordStore.qInt(idxDay) = qRandom
                        End If
                    ElseIf qState = False Then
                        ' With qState False the A counters go through the same band table. A
                        ' record whose state text was not found in allKanjiList also lands here,
                        ' because qState stays False.
                        If questionType = 1 Then

                            If RecordStore.kanjiPosedA(qIndex) >= 0 And RecordStore.kanjiPosedA(qIndex) <= 19 Then
                                qStart = 10
                            ElseIf RecordStore.kanjiPosedA(qIndex) >= 20 And RecordStore.kanjiPosedA(qIndex) <= 30 Then
                                qStart = 20
                            ElseIf RecordStore.kanjiPosedA(qIndex) >= 30 And RecordStore.kanjiPosedA(qIndex) <= 40 Then
                                qStart = 25
                            ElseIf RecordStore.kanjiPosedA(qIndex) >= 40 And RecordStore.kanjiPosedA(qIndex) <= 50 Then
                                qStart = 30
                            ElseIf RecordStore.kanjiPosedA(qIndex) >= 50 And RecordStore.kanjiPosedA(qIndex) <= 70 Then
                                qStart = 40
                            ElseIf RecordStore.kanjiPosedA(qIndex) >= 70 And RecordStore.kanjiPosedA(qIndex) <= 80 Then
                                qStart = 65
                            ElseIf RecordStore.kanjiPosedA(qIndex) >= 80 And RecordStore.kanjiPosedA(qIndex) <= 90 Then
                                qStart = 75
                            ElseIf RecordStore.kanjiPosedA(qIndex) >= 90 Then
                                qStart = 85
                            End If

                            If RecordStore.kanjiGrowthA(qIndex) >= 0 And RecordStore.kanjiGrowthA(qIndex) <= 19 Then
                                qStart = qStart + 1
                            ElseIf RecordStore.kanjiGrowthA(qIndex) >= 20 And RecordStore.kanjiGrowthA(qIndex) <= 30 Then
                                qStart = qStart + 1
                            ElseIf RecordStore.kanjiGrowthA(qIndex) >= 30 And RecordStore.kanjiGrowthA(qIndex) <= 40 Then
                                qStart = qStart + 2
                            ElseIf RecordStore.kanjiGrowthA(qIndex) >= 40 And RecordStore.kanjiGrowthA(qIndex) <= 50 Then
                                qStart = qStart + 3
                            ElseIf RecordStore.kanjiGrowthA(qIndex) >= 50 And RecordStore.kanjiGrowthA(qIndex) <= 70 Then
                                qStart = qStart + 4
                            ElseIf RecordStore.kanjiGrowthA(qIndex) >= 70 And RecordStore.kanjiGrowthA(qIndex) <= 80 Then
                                qStart = qStart + 5
                            ElseIf RecordStore.kanjiGrowthA(qIndex) >= 80 And RecordStore.kanjiGrowthA(qIndex) <= 90 Then
                                qStart = qStart + 7
                            ElseIf RecordStore.kanjiGrowthA(qIndex) >= 90 Then
                                qStart = qStart + 9
                            End If

                            qRandom = CInt(ScoreHelpers.RandomBetween(qStart, 100))
                            RecordStore.qInt(idxDay) = qRandom
                        ElseIf questionType = 2 Then

                            ' Reading path with A counters: readingPosedA and readingGrowthA feed
                            ' the same table and bonus.
                            If RecordStore.readingPosedA(qIndex) >= 0 And RecordStore.readingPosedA(qIndex) <= 19 Then
                                qStart = 10
                            ElseIf RecordStore.readingPosedA(qIndex) >= 20 And RecordStore.readingPosedA(qIndex) <= 30 Then
                                qStart = 20
                            ElseIf RecordStore.readingPosedA(qIndex) >= 30 And RecordStore.readingPosedA(qIndex) <= 40 Then
                                qStart = 25
                            ElseIf RecordStore.readingPosedA(qIndex) >= 40 And RecordStore.readingPosedA(qIndex) <= 50 Then
                                qStart = 30
                            ElseIf RecordStore.readingPosedA(qIndex) >= 50 And RecordStore.readingPosedA(qIndex) <= 70 Then
                                qStart = 40
                            ElseIf RecordStore.readingPosedA(qIndex) >= 70 And RecordStore.readingPosedA(qIndex) <= 80 Then
                                qStart = 65
                            ElseIf RecordStore.readingPosedA(qIndex) >= 80 And RecordStore.readingPosedA(qIndex) <= 90 Then
                                qStart = 75
                            ElseIf RecordStore.readingPosedA(qIndex) >= 90 Then
                                qStart = 85
                            End If

                            If RecordStore.readingGrowthA(qIndex) >= 0 And RecordStore.readingGrowthA(qIndex) <= 19 Then
                                qStart = qStart + 1
                            ElseIf RecordStore.readingGrowthA(qIndex) >= 20 And RecordStore.readingGrowthA(qIndex) <= 30 Then
                                qStart = qStart + 1
                            ElseIf RecordStore.readingGrowthA(qIndex) >= 30 And RecordStore.readingGrowthA(qIndex) <= 40 Then
                                qStart = qStart + 2
                            ElseIf RecordStore.readingGrowthA(qIndex) >= 40 And RecordStore.readingGrowthA(qIndex) <= 50 Then
                                qStart = qStart + 3
                            ElseIf RecordStore.readingGrowthA(qIndex) >= 50 And RecordStore.readingGrowthA(qIndex) <= 70 Then
                                qStart = qStart + 4
                            ElseIf RecordStore.readingGrowthA(qIndex) >= 70 And RecordStore.readingGrowthA(qIndex) <= 80 Then
                                qStart = qStart + 5
                            ElseIf RecordStore.readingGrowthA(qIndex) >= 80 And RecordStore.readingGrowthA(qIndex) <= 90 Then
                                qStart = qStart + 7
                            ElseIf RecordStore.readingGrowthA(qIndex) >= 90 Then
                                qStart = qStart + 9
                            End If

                            qRandom = CInt(ScoreHelpers.RandomBetween(qStart, 100))
                            RecordStore.qInt(idxDay) = qRandom
                        End If
                    End If

                    ' qStarScore is the mean of the item's four totals. It decides whether a
                    ' session entry is added and events are logged; the mastery update further
                    ' down runs whatever its value.
                    Dim qStarScore As Integer = 0
                    Dim qStarTotal As Integer = 0

                    If questionType = 1 Then
                        ' When no item has matched yet, questionType is 0 and the total stays 0, so this
                        ' record gets no entries or event logs.
                        qStarTotal = RecordStore.kanjiMeaningTotal(qIndex) + RecordStore.kanjiKanjiTotal(qIndex) + RecordStore.kanjiKanaTotal(qIndex) + RecordStore.kanjiStrokeTotal(qIndex)
                    ElseIf questionType = 2 Then
                        ' Reading items sum the matching four totals from the reading arrays; the
                        ' order of the terms does not change the sum.
                        qStarTotal = RecordStore.readingKanjiTotal(qIndex) + RecordStore.readingKanaTotal(qIndex) + RecordStore.readingMeaningTotal(qIndex) + RecordStore.readingStrokeTotal(qIndex)
                    End If

                    ' The / operator divides as Double, and CInt rounds a half to the even
                    ' neighbour. Example: totals adding to 322 give 80.5, which rounds to 80 and
                    ' fails the check below; 323 gives 80.75, which rounds to 81 and passes.
                    qStarScore = CInt(qStarTotal / 4)

                    ' Only items whose rounded mean exceeds 80 reach the entry and event code. The
                    ' event logging sits outside the picture test, so events are still logged for
                    ' an item with no picture.
                    If qStarScore > 80 Then
                        If questionType = 1 Then
                            ' An entry needs a picture. An empty kanjiPicture skips every AddEntry
                            ' call for this record but leaves the event logging after it in place.
                            If RecordStore.kanjiPicture(qIndex) <> String.Empty Then
                                ' The score band chooses which decoded piece goes between the key
                                ' and the score in the second text: 0 to 19, 20 to 40, 41 to 60,
                                ' 61 to 80, and 81 and up. Every call shares the first text
                                ' (meaning, separator, kanji, a second separator and the day
                                ' record's state text), a closing decoded piece after the score,
                                ' and the same fixed arguments after the picture.
                                If qRandom >= 0 And qRandom <= 19 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282654) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.kanjiPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 20 And qRandom <= 40 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282521) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.kanjiPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 41 And qRandom <= 60 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282475) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.kanjiPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 41 And qRandom <= 60 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282823) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.kanjiPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 61 And qRandom <= 80 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282775) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.kanjiPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 81 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282721) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.kanjiPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                End If
                            End If

                            ' Events are logged only for scores of 30 or less and of 90 or more; a
                            ' score from 31 to 89 logs nothing. Each scan looks for the day
                            ' record's state text among allKanjiList entries 0 to 500 and stops at
                            ' the first match, so a state stored at a higher index gets no events.
                            If RecordStore.qInt(idxDay) <= 30 Then

                                idxMean = 0
                                Do
                                    If RecordStore.allKanjiList(idxMean) = RecordStore.qStateList(idxDay) Then
                                        ' The first event of the pair carries the state text from
                                        ' allKanjiListString at the matched index; the second
                                        ' carries only the item type and index. The 1 passed here
                                        ' equals questionType for kanji items, and the reading
                                        ' side passes 2.
                                        EventLogger.LogEvent(StringDecoder.GetString(1203339664), 1, qIndex, RecordStore.allKanjiListString(idxMean))
                                        EventLogger.LogEvent(StringDecoder.GetString(1203340918), 1, qIndex)
                                        Exit Do
                                    End If

                                    idxMean = idxMean + 1
                                Loop While idxMean <= 500

                            ElseIf RecordStore.qInt(idxDay) >= 90 Then

                                idxMean = 0
                                Do
                                    If RecordStore.allKanjiList(idxMean) = RecordStore.qStateList(idxDay) Then
                                        ' High scores log a different pair of decoded event names
                                        ' in the same shape as the low-score pair.
                                        EventLogger.LogEvent(StringDecoder.GetString(1203339767), 1, qIndex, RecordStore.allKanjiListString(idxMean))
                                        EventLogger.LogEvent(StringDecoder.GetString(1203340815), 1, qIndex)
                                        Exit Do
                                    End If

                                    idxMean = idxMean + 1
                                Loop While idxMean <= 500

                            End If
                            ' Pick reading question
                        ElseIf questionType = 2 Then
                            ' Reading entries are built the same way, but their key starts with
                            ' readingKanji alone, without a meaning part and the first separator.
                            If RecordStore.readingPicture(qIndex) <> String.Empty Then
                                If qRandom >= 0 And qRandom <= 19 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282654) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.readingPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 20 And qRandom <= 40 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282521) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.readingPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 41 And qRandom <= 60 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282475) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.readingPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 41 And qRandom <= 60 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282823) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.readingPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 61 And qRandom <= 80 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282775) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.readingPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                ElseIf qRandom >= 81 Then
                                    SessionTables.AddEntry(1, qIndex, RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay), RecordStore.readingKanji(qIndex) & StringDecoder.GetString(1203282626) & RecordStore.qStateList(idxDay) & StringDecoder.GetString(1203282721) & RecordStore.qInt(idxDay) & StringDecoder.GetString(1203282612), StringDecoder.GetString(1203282623), RecordStore.readingPicture(qIndex), StringDecoder.GetString(1203282516), False, String.Empty, String.Empty)
                                End If
                            End If

                            ' These are the same low and high thresholds and the same 0 to 500
                            ' state scan as on the kanji side, with 2 passed as the item type.
                            If RecordStore.qInt(idxDay) <= 30 Then

                                idxMean = 0
                                Do
                                    If RecordStore.allKanjiList(idxMean) = RecordStore.qStateList(idxDay) Then
                                        EventLogger.LogEvent(StringDecoder.GetString(1203339664), 2, qIndex, RecordStore.allKanjiListString(idxMean))
                                        EventLogger.LogEvent(StringDecoder.GetString(1203340918), 2, qIndex)
                                        Exit Do
                                    End If

                                    idxMean = idxMean + 1
                                Loop While idxMean <= 500

                            ElseIf RecordStore.qInt(idxDay) >= 90 Then

                                idxMean = 0
                                Do
                                    If RecordStore.allKanjiList(idxMean) = RecordStore.qStateList(idxDay) Then
                                        EventLogger.LogEvent(StringDecoder.GetString(1203339767), 2, qIndex, RecordStore.allKanjiListString(idxMean))
                                        EventLogger.LogEvent(StringDecoder.GetString(1203340815), 2, qIndex)
                                        Exit Do
                                    End If

                                    idxMean = idxMean + 1
                                Loop While idxMean <= 500

                            End If
                        End If
                    End If

                    ' Mastery update, run for every resolved record regardless of the star score.
                    ' The first pass raises meaningQ at the first allKanjiList2 index whose text
                    ' equals the item key. The second pass raises meaningR at the first
                    ' allKanjiList3 index that does. kanjiRate is read at that same index in both
                    ' passes, so it must line up with both lists.
                    If questionType = 1 Then

                        idxMean = 0
                        Do

                            ' Look for kanji with same kanji and meaning
                            If RecordStore.allKanjiList2(idxMean) = RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) Then
                                ' An entry whose kanjiRate is 30 or more ends the pass with no
                                ' change. Exit Do leaves the scan at that point, so later entries
                                ' with the same key are not examined either.
                                If RecordStore.kanjiRate(idxMean) >= 30 Then
                                    Exit Do
                                End If

                                ' Increment Meaning
                                If RecordStore.qInt(idxDay) >= 0 And RecordStore.qInt(idxDay) <= 19 Then
                                    If RecordStore.meaningQ(idxMean) <= 96 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 4
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 20 And RecordStore.qInt(idxDay) <= 29 Then
                                    If RecordStore.meaningQ(idxMean) <= 94 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 6
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 30 And RecordStore.qInt(idxDay) <= 49 Then
                                    If RecordStore.meaningQ(idxMean) <= 92 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 8
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 30 And RecordStore.qInt(idxDay) <= 49 Then
                                    If RecordStore.meaningQ(idxMean) <= 90 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 10
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 50 And RecordStore.qInt(idxDay) <= 69 Then
                                    If RecordStore.meaningQ(idxMean) <= 87 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 13
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 70 And RecordStore.qInt(idxDay) <= 89 Then
                                    If RecordStore.meaningQ(idxMean) <= 84 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 16
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 90 Then
                                    If RecordStore.meaningQ(idxMean) <= 80 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 20
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                End If
                            End If

                            ' When no entry matches the key, the scan runs through index 2000 and
                            ' changes nothing.
                            idxMean = idxMean + 1
                        Loop While idxMean <= 2000

                        ' The second pass applies the same key, kanjiRate cutoff and increment
                        ' table to meaningR at the first allKanjiList3 match. The two passes are
                        ' independent, so an item can be raised in one list and not in the other.
                        idxMean = 0
                        Do

                            ' Look for kanji with same kanji and meaning
                            If RecordStore.allKanjiList3(idxMean) = RecordStore.kanjiMeaning(qIndex) & StringDecoder.GetString(1203339491) & RecordStore.kanjiKanji(qIndex) Then
                                If RecordStore.kanjiRate(idxMean) >= 30 Then
                                    Exit Do
                                End If

                                ' Increment Meaning
                                If RecordStore.qInt(idxDay) >= 0 And RecordStore.qInt(idxDay) <= 19 Then
                                    If RecordStore.meaningR(idxMean) <= 96 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 4
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 20 And RecordStore.qInt(idxDay) <= 29 Then
                                    If RecordStore.meaningR(idxMean) <= 94 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 6
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 30 And RecordStore.qInt(idxDay) <= 49 Then
                                    If RecordStore.meaningR(idxMean) <= 92 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 8
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 30 And RecordStore.qInt(idxDay) <= 49 Then
                                    If RecordStore.meaningR(idxMean) <= 90 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 10
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 50 And RecordStore.qInt(idxDay) <= 69 Then
                                    If RecordStore.meaningR(idxMean) <= 87 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 13
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 70 And RecordStore.qInt(idxDay) <= 89 Then
                                    If RecordStore.meaningR(idxMean) <= 84 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 16
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 90 Then
                                    If RecordStore.meaningR(idxMean) <= 80 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 20
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                End If
                            End If

                            idxMean = idxMean + 1
                        Loop While idxMean <= 2000

                    ElseIf questionType = 2 Then

                        ' Reading items are matched by readingKanji alone in both lists. They
                        ' still raise meaningQ and meaningR, and they are still stopped by
                        ' kanjiRate at the matched index.
                        idxMean = 0
                        Do

                            ' Look for kanji with same kanji and meaning
                            If RecordStore.allKanjiList2(idxMean) = RecordStore.readingKanji(qIndex) Then
                                If RecordStore.kanjiRate(idxMean) >= 30 Then
                                    Exit Do
                                End If

                                ' Increment Meaning
                                If RecordStore.qInt(idxDay) >= 0 And RecordStore.qInt(idxDay) <= 19 Then
                                    If RecordStore.meaningQ(idxMean) <= 96 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 4
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 20 And RecordStore.qInt(idxDay) <= 29 Then
                                    If RecordStore.meaningQ(idxMean) <= 94 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 6
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 30 And RecordStore.qInt(idxDay) <= 49 Then
                                    If RecordStore.meaningQ(idxMean) <= 92 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 8
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 30 And RecordStore.qInt(idxDay) <= 49 Then
                                    If RecordStore.meaningQ(idxMean) <= 90 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 10
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 50 And RecordStore.qInt(idxDay) <= 69 Then
                                    If RecordStore.meaningQ(idxMean) <= 87 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 13
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 70 And RecordStore.qInt(idxDay) <= 89 Then
                                    If RecordStore.meaningQ(idxMean) <= 84 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 16
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 90 Then
                                    If RecordStore.meaningQ(idxMean) <= 80 Then
                                        RecordStore.meaningQ(idxMean) = RecordStore.meaningQ(idxMean) + 20
                                    Else
                                        RecordStore.meaningQ(idxMean) = 100
                                    End If
                                    Exit Do
                                End If
                            End If

                            idxMean = idxMean + 1
                        Loop While idxMean <= 2000

                        ' Second reading pass, on allKanjiList3 and meaningR, with the same cutoff
                        ' and increment table.
                        idxMean = 0
                        Do

                            ' Look for kanji with same kanji and meaning
                            If RecordStore.allKanjiList3(idxMean) = RecordStore.readingKanji(qIndex) Then
                                If RecordStore.kanjiRate(idxMean) >= 30 Then
                                    Exit Do
                                End If

                                ' Increment Meaning
                                If RecordStore.qInt(idxDay) >= 0 And RecordStore.qInt(idxDay) <= 19 Then
                                    If RecordStore.meaningR(idxMean) <= 96 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 4
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 20 And RecordStore.qInt(idxDay) <= 29 Then
                                    If RecordStore.meaningR(idxMean) <= 94 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 6
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 30 And RecordStore.qInt(idxDay) <= 49 Then
                                    If RecordStore.meaningR(idxMean) <= 92 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 8
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 30 And RecordStore.qInt(idxDay) <= 49 Then
                                    If RecordStore.meaningR(idxMean) <= 90 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 10
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 50 And RecordStore.qInt(idxDay) <= 69 Then
                                    If RecordStore.meaningR(idxMean) <= 87 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 13
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 70 And RecordStore.qInt(idxDay) <= 89 Then
                                    If RecordStore.meaningR(idxMean) <= 84 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 16
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                ElseIf RecordStore.qInt(idxDay) >= 90 Then
                                    If RecordStore.meaningR(idxMean) <= 80 Then
                                        RecordStore.meaningR(idxMean) = RecordStore.meaningR(idxMean) + 20
                                    Else
                                        RecordStore.meaningR(idxMean) = 100
                                    End If
                                    Exit Do
                                End If
                            End If

                            idxMean = idxMean + 1
                        Loop While idxMean <= 2000

                    End If

                End If

                ' idxDay advances after every record, whether due or not. A later due record that
                ' matches the same key starts from the meaningQ and meaningR values raised here.
                idxDay = idxDay + 1
            Loop While idxDay <= 6000

        Catch ex As Exception
            ' Any exception, for example an index past the end of an array, ends the whole pass at
            ' the current record. Changes already made for earlier records stay in place. The
            ' exception message and full text are written to the error log with a decoded prefix
            ' and separator.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203283192) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)

        Finally
            ' Assigning Nothing sets each local to its type's default value; no code after this
            ' reads them.
            idxDay = Nothing
            idxMean = Nothing
            qState = Nothing
            qY = Nothing
            qX = Nothing
            qStart = Nothing
            qRandom = Nothing
            questionType = Nothing
            qIndex = Nothing
            qLoop = Nothing
        End Try

    End Sub

#End Region

#End Region

End Module
