' Picks songs for an album's slots and fills the user control's selection lists, reading
' everything from the shared RecordStore arrays. DataFileImporter.IntValueThree chooses the
' Italian (1) or European (2) set, and DataFileImporter.IntValueTwo is the row.
' SelectFirstCandidate draws a random qualifying song into CurrentItem, puts its placement in
' ElapsedTicks and adds that to TotalScore. UpdateSlotDisplay uses CurrentItem both to exclude it
' and as a fallback, and it must fit its own pick into the space left after TotalScore, writing
' the result to Sources(_currentIndex). PopulateListBoxes fills SourceListBox/Queue and
' ItemListBox1/PendingNames from the owner's records, and the two click handlers move chosen
' entries into ItemListBox3 under one shared cap of 16.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl

#Region "RESOURCES"
#End Region

#Region "FUNZIONI"

    ''' <summary>
    ''' Fills one slot after the main song. It gathers qualifying songs into local arrays, picks one
    ''' with ScoreHelpers.RandomBetween, and then either accepts it (Sources, labels and TotalScore
    ''' updated) or falls back to CurrentItem. It reads CurrentItem and TotalScore, so both must
    ''' already hold the main song and the running total; SelectFirstCandidate is the method here
    ''' that sets them.
    ''' </summary>
    Private Sub UpdateSlotDisplay()
        ' The culture assigned here stays on the calling thread after the method returns, so later
        ' formatting and conversions on that thread also use en-US.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True) ' necessario perchè il thread viene eseguito sulla ui
        Dim songIndex As Integer = 0
        ' Both candidate arrays have 501 slots, one per song index 0 to 500 scanned below, so the
        ' slot search cannot run out of room even if every song qualifies.
        Dim candidateTitles(500) As String
        Dim candidatePlacements(500) As Long
        Dim availableSpace As Long = 0
        Dim candidateCount As Integer = 0
        Dim chosenIndex As Integer = 0
        ' genreFilter is not assigned again in this method, so the genre branch of the test below
        ' compares against an empty string.
        Dim genreFilter As String = String.Empty
        Dim chosenTitle As String = String.Empty
        Dim chosenPlacement As Long = 0
        Dim placementLimit As Long = 0
        ' Set only when no candidate is found; later it selects the placeholder labels instead of
        ' a lookup of CurrentItem's levels.
        Dim unavailable As Boolean = False
        Dim levelValues() As Integer = New Integer(3) {}
        Dim levelLabels() As String = New String(3) {}
        Dim myComparer As New ReverseCaseInsensitiveComparer
        Try
            '********* POP UP Informazione sull'emissione salvata *************
            ImageCaptionLabel.Content = String.Empty 'label che contiene le info dell'emissione che inizialmente è vuoto perchè è la prima messa
            ' Together with the caption above, all five labels are blanked first, so a branch that
            ' fills only some of them (the over-limit branch leaves PlacementLabel alone) shows
            ' blanks and not the previous slot's values.
            CategoryLabel.Content = String.Empty
            PerformerLabel.Content = String.Empty
            ConditionValueLabel.Content = String.Empty
            PlacementLabel.Content = String.Empty
            ' Any other IntValueThree skips both cases, leaving placementLimit, availableSpace and
            ' all four levels at 0; then only songs with placement 0 or less can qualify.
            Select Case DataFileImporter.IntValueThree ' controlla che lista aprire ITALIANA EUROPEA
                Case 1 ' LISTA ITALIANA
                    ' placementLimit is the hard ceiling checked before the pick is accepted;
                    ' unlike availableSpace it includes neither the bonus nor the score already
                    ' used.
                    placementLimit = CLng(RecordStore.ItalianPlacementLimits(DataFileImporter.IntValueTwo)) ' trasformazione collocazione minima in clong
                    levelValues(0) = CInt(RecordStore.ItalianLevelA(DataFileImporter.IntValueTwo))
                    levelValues(1) = CInt(RecordStore.ItalianLevelB(DataFileImporter.IntValueTwo))
                    levelValues(2) = CInt(RecordStore.ItalianLevelD(DataFileImporter.IntValueTwo))
                    levelValues(3) = CInt(RecordStore.ItalianLevelC(DataFileImporter.IntValueTwo))
                    levelLabels(0) = "UE"
                    levelLabels(1) = "TP"
                    levelLabels(2) = "PORCODIO"
                    levelLabels(3) = "PORCODDIOPORCODIO"
                    ' Sorting the levels reorders levelLabels in step, so each label stays with its
                    ' level. Only levelValues(0), the level the comparer puts first, is used by the level
                    ' test below.
                    Array.Sort(levelValues, levelLabels, myComparer)
                    ' Room left counting the bonus. With limit 100, bonus 20 and TotalScore 90 it
                    ' is 30, so a song placed at 25 becomes a candidate even though 90 + 25 = 115
                    ' exceeds the limit of 100, and that pick will be rejected below.
                    availableSpace = (RecordStore.ItalianPlacementLimits(DataFileImporter.IntValueTwo) + RecordStore.ItalianPlacementBonus(DataFileImporter.IntValueTwo)) - TotalScore
                Case 2 ' LISTA EUROPEA
                    ' Same setup as the Italian case, read from the European arrays at the same
                    ' IntValueTwo row.
                    placementLimit = CLng(RecordStore.EuropeanPlacementLimits(DataFileImporter.IntValueTwo)) ' trasformazione collocazione minima in clong
                    levelValues(0) = CInt(RecordStore.EuropeanLevelA(DataFileImporter.IntValueTwo))
                    levelValues(1) = CInt(RecordStore.EuropeanLevelB(DataFileImporter.IntValueTwo))
                    levelValues(2) = CInt(RecordStore.EuropeanLevelD(DataFileImporter.IntValueTwo))
                    levelValues(3) = CInt(RecordStore.EuropeanLevelC(DataFileImporter.IntValueTwo))
                    levelLabels(0) = "UE"
                    levelLabels(1) = "TP"
                    levelLabels(2) = "PORCODIO"
                    levelLabels(3) = "PORCODDIOPORCODIO"
                    Array.Sort(levelValues, levelLabels, myComparer)
                    availableSpace = (RecordStore.EuropeanPlacementLimits(DataFileImporter.IntValueTwo) + RecordStore.EuropeanPlacementBonus(DataFileImporter.IntValueTwo)) - TotalScore
            End Select
            ' Scans song indexes 0 to 500. A song qualifies when its title is not empty, its
            ' placement fits availableSpace, and either its genre is empty or its genre equals
            ' genreFilter ignoring case with a title different from CurrentItem. The CurrentItem
            ' exclusion sits only on the genre branch, so a song with an empty genre can be picked
            ' even when it is the main song.
            Do ' ciclo di salvataggio dei brani utili negli array candidateTitles e candidatePlacements
                ' A song kept by this test must then pass the level test: any one of its author,
                ' production or performer level plus 5 must reach levelValues(0). For example, levelValues(0) 12
                ' with levels 6, 7 and 8 passes, because 8 + 5 = 13.
                If RecordStore.SongTitles(songIndex) <> String.Empty And RecordStore.SongPlacements(songIndex) <= availableSpace And (RecordStore.SongGenres(songIndex) = "" Or
                        (RecordStore.SongGenres(songIndex).ToUpper = genreFilter.ToUpper And RecordStore.SongTitles(songIndex) <> CurrentItem)) Then
                    'controllo sul genere controllo sulla collocazione
                    ' se arriva qui vuol dire che ha trovato un brano idoneo riconosciuto dunque controllo ora il livello
                    ' copio il brano nell'array
                    If RecordStore.SongAuthorLevels(songIndex) + 5 >= levelValues(0) Or RecordStore.SongProductionLevels(songIndex) + 5 >= levelValues(0) Or RecordStore.SongPerformerLevels(songIndex) + 5 >= levelValues(0) Then
                        ' Stores the song at the first empty slot. Slots are filled in order and
                        ' never cleared here, so that slot is always index candidateCount and the
                        ' filled slots stay contiguous from 0.
                        Dim slot As Integer = 0
                        Do
                            If candidateTitles(slot) = String.Empty Then 'controlla se la posizione nell'array è nulla
                                candidateTitles(slot) = RecordStore.SongTitles(songIndex)
                                candidatePlacements(slot) = RecordStore.SongPlacements(songIndex)
                                candidateCount += 1
                                Exit Do
                            Else
                                slot += 1
                            End If
                        Loop Until slot > 500
                    End If
                End If
                songIndex += 1
            Loop Until songIndex > 500
            ' With no candidate the slot gets a placeholder with placement 0: the Italian list
            ' uses the owner's full name from FirstNames and LastNames, the European list a fixed
            ' text. For any other IntValueThree, unavailable stays False and chosenTitle stays
            ' empty.
            If candidateCount = 0 Then ' non ci sono brani adatti nella sua lista quindi ricerca brano non disponibile
                '*********************** POP UP Informazione generica sulla voce principale dell'album e non della prima messa in onda **********
                Select Case DataFileImporter.IntValueThree ' ricerca brano generico non disponibile
                    Case 1
                        chosenTitle = RecordStore.FirstNames(DataFileImporter.IntValueTwo) & " " & RecordStore.LastNames(DataFileImporter.IntValueTwo)
                        chosenPlacement = 0
                        unavailable = True
                    Case 2 'lista europea
                        chosenTitle = "BRANO NON DISPONIBILE"
                        chosenPlacement = 0
                        unavailable = True
                End Select
            Else ' controllo il file dell'operatore indica il brano dell'operatore
                ' The result indexes candidateTitles, whose filled slots are 0 to candidateCount -
                ' 1.
                chosenIndex = ScoreHelpers.RandomBetween(0, candidateCount - 1) ' candidateCount riporta il numero dei brani
                ' Title and placement come from the same slot, so the pair always describes one
                ' song even when several songs share a title.
                chosenTitle = candidateTitles(chosenIndex) 'chosenIndex riporta la posizione del brano tra quelli registrati
                chosenPlacement = candidatePlacements(chosenIndex)
            End If

            ' Fallback path: CurrentItem keeps this slot in Sources(_currentIndex) and TotalScore
            ' is left as it was. chosenTitle can only be empty here when candidateCount is also 0,
            ' because every filled slot holds a non-empty title.
            If candidateCount = 0 Or chosenTitle = String.Empty Then 'non è stato trovato nessun brano indicato dall'operatore o non sono stati trovati brani per l'album
                Sources(_currentIndex) = CurrentItem ' venga inserito nella variabile globale il brano principale magari lo trova in qeusto giro
                ' unavailable is False here only when no candidate was found and IntValueThree was
                ' neither 1 nor 2. The labels then show the levels of the first song titled
                ' CurrentItem, or stay blank if none matches.
                If unavailable = False Then
                    songIndex = 0
                    Do
                        ' The empty-title test stops an empty CurrentItem from matching an unused
                        ' song entry.
                        If RecordStore.SongTitles(songIndex) = CurrentItem And RecordStore.SongTitles(songIndex) <> String.Empty Then ' lo trova e copia ocntrollando
                            '*********************** POP UP Informazione Livello Brano ********************
                            CategoryLabel.Content = RecordStore.SongAuthorLevels(songIndex) 'label che contiene le info dell'emissione
                            PerformerLabel.Content = RecordStore.SongPerformerLevels(songIndex)
                            ConditionValueLabel.Content = RecordStore.SongProductionLevels(songIndex)
                            Exit Do
                        End If
                        songIndex += 1
                    Loop Until songIndex > 500
                    '*********************** POP UP Informazione generica sulla prima messa in onda **********
                    ImageCaptionLabel.Content = CurrentItem 'label che contiene le info dell'emissione
                ElseIf unavailable = True Then
                    ' Placeholder case: the caption names CurrentItem, not the placeholder title,
                    ' and the three level labels show dots because the placeholder has no song
                    ' record to read.
                    ImageCaptionLabel.Content = CurrentItem
                    CategoryLabel.Content = "..."
                    PerformerLabel.Content = "..."
                    ConditionValueLabel.Content = "..."
                End If
                ' The fallback adds no placement, so the label shows a formatted 0.
                PlacementLabel.Content = ScoreHelpers.FormatNumber(0) 'label che contiene le info dell'emissione

                TotalScore += 0
            Else ' quindi ha trovato un brano operatore e deve controllare che inserirlo
                ' verificare che inserendolo non vada oltre il limite di durata

                If placementLimit >= (TotalScore + chosenPlacement) Then ' tanto spazio a disposizione posso usarlo
                    ' Accept path. With limit 100, TotalScore 60 and placement 25, the sum 85
                    ' fits, so the pick replaces the main song in Sources(_currentIndex) and its
                    ' placement is added to TotalScore.
                    Sources(_currentIndex) = chosenTitle ' scrivo brano operatore 
                    ImageCaptionLabel.Content = chosenTitle ' brano
                    songIndex = 0
                    Do
                        ' Finds the first song with the chosen title to show its three levels;
                        ' with duplicate titles they may come from a different record than the
                        ' placement taken from the candidate slot.
                        If RecordStore.SongTitles(songIndex) = chosenTitle Then
                            CategoryLabel.Content = RecordStore.SongAuthorLevels(songIndex) ' autore
                            PerformerLabel.Content = RecordStore.SongPerformerLevels(songIndex) ' interprete
                            ConditionValueLabel.Content = RecordStore.SongProductionLevels(songIndex) ' produzione
                            Exit Do
                        End If
                        songIndex += 1
                    Loop Until songIndex > 500
                    PlacementLabel.Content = ScoreHelpers.FormatNumber(chosenPlacement) ' collocazione
                    ' The only line in this method that grows TotalScore, so the next call sees
                    ' less availableSpace.
                    TotalScore = TotalScore + chosenPlacement
                ElseIf (TotalScore + chosenPlacement) > placementLimit Then ' sforo
                    ' Over-limit path: the main song keeps the slot, the caption carries a suffix,
                    ' TotalScore is unchanged and PlacementLabel keeps the blank set at the top.
                    Sources(_currentIndex) = CurrentItem ' scrivo il brano principale
                    ImageCaptionLabel.Content = CurrentItem & " Limite superato." ' lo segnalo
                    songIndex = 0
                    Do
                        If RecordStore.SongTitles(songIndex) = CurrentItem And RecordStore.SongTitles(songIndex) <> String.Empty Then ' scrivo ciò trovo
                            CategoryLabel.Content = RecordStore.SongAuthorLevels(songIndex)
                            PerformerLabel.Content = RecordStore.SongPerformerLevels(songIndex)
                            ConditionValueLabel.Content = RecordStore.SongProductionLevels(songIndex)
                            Exit Do
                        End If
                        songIndex += 1
                    Loop Until songIndex > 500
                    ' None of these methods sets _canContinue back to True.
                    _canContinue = False ' impedisco di cambiare i valori come l'opzione del brano principale di cercare altri brani
                End If
            End If
        Catch ex As Exception
            ' Exceptions are logged with a prefix from StringDecoder and not rethrown, so labels,
            ' Sources and TotalScore keep whatever was written before the failure.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally
            ' Only locals are reset here; no field, control or shared store is changed.
            songIndex = 0

            candidateTitles(100) = Nothing
            candidatePlacements(100) = Nothing
            availableSpace = Nothing
            candidateCount = Nothing
            chosenIndex = Nothing
            genreFilter = Nothing
            levelValues = Nothing
            levelLabels = Nothing
            myComparer = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the main song of the album. It gathers candidates the way UpdateSlotDisplay does but
    ''' against the plain list limit, puts a random one in CurrentItem with its placement in
    ''' ElapsedTicks, shows its details in the InfoLabel controls and adds ElapsedTicks to
    ''' TotalScore. There is no CurrentItem exclusion, since this method is choosing the new one.
    ''' </summary>
    Private Sub SelectFirstCandidate()

        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True) ' necessario perchè il thread viene eseguito sulla ui

        ' The list limit without the bonus and without subtracting TotalScore, so whether a song
        ' qualifies does not depend on the score used so far.
        Dim maxPlacement As Long = 0
        Dim songIndex As Integer = 0
        Dim candidateTitles(500) As String
        Dim candidatePlacements(500) As Long
        Dim candidateCount As Integer = 0
        Dim genreFilter As String = String.Empty
        Dim chosenIndex As Integer = 0
        Dim levelValues() As Integer = New Integer(3) {}
        Dim levelLabels() As String = New String(3) {}
        Dim myComparer As New ReverseCaseInsensitiveComparer
        Try
            '*********** pop up info della prima messa in onda sulla voce album *********************
            InfoLabel37.Content = String.Empty
            ' All eight info labels are blanked first, so a failed lookup or an exception later
            ' leaves blanks and not the previous album's data.
            InfoLabel40.Content = String.Empty
            InfoLabel44.Content = String.Empty
            InfoLabel45.Content = String.Empty
            InfoLabel46.Content = String.Empty
            InfoLabel48.Content = String.Empty
            InfoLabel50.Content = String.Empty
            InfoLabel52.Content = String.Empty

            ' Any IntValueThree other than 1 or 2 leaves maxPlacement and the levels at 0, so only
            ' songs with placement 0 or less can qualify; with no candidate, CurrentItem is left
            ' unchanged below.
            Select Case DataFileImporter.IntValueThree
                Case 1 ' LISTA ITALIANA
                    maxPlacement = RecordStore.ItalianPlacementLimits(DataFileImporter.IntValueTwo)
                    levelValues(0) = CInt(RecordStore.ItalianLevelA(DataFileImporter.IntValueTwo))
                    levelValues(1) = CInt(RecordStore.ItalianLevelB(DataFileImporter.IntValueTwo))
                    levelValues(2) = CInt(RecordStore.ItalianLevelD(DataFileImporter.IntValueTwo))
                    levelValues(3) = CInt(RecordStore.ItalianLevelC(DataFileImporter.IntValueTwo))
                    levelLabels(0) = "UE"
                    levelLabels(1) = "TP"
                    levelLabels(2) = "PORCODIO"
                    levelLabels(3) = "PORCODDIOPORCODIO"
                    Array.Sort(levelValues, levelLabels, myComparer)
                Case 2 ' LISTA EUROPEA
                    maxPlacement = RecordStore.EuropeanPlacementLimits(DataFileImporter.IntValueTwo)
                    levelValues(0) = CInt(RecordStore.EuropeanLevelA(DataFileImporter.IntValueTwo))
                    levelValues(1) = CInt(RecordStore.EuropeanLevelB(DataFileImporter.IntValueTwo))
                    levelValues(2) = CInt(RecordStore.EuropeanLevelD(DataFileImporter.IntValueTwo))
                    levelValues(3) = CInt(RecordStore.EuropeanLevelC(DataFileImporter.IntValueTwo))
                    levelLabels(0) = "UE"
                    levelLabels(1) = "TP"
                    levelLabels(2) = "PORCODIO"
                    levelLabels(3) = "PORCODDIOPORCODIO"
                    Array.Sort(levelValues, levelLabels, myComparer)
            End Select


            ' Same scan as in UpdateSlotDisplay over indexes 0 to 500, minus the CurrentItem
            ' exclusion; genreFilter stays empty here too, so the genre branch compares against an
            ' empty string.
            Do ' ciclo di salvataggio dei brani utili nell'array
                ' Same level test as the slot picker: one of the three levels plus 5 must reach
                ' levelValues(0).
                If RecordStore.SongTitles(songIndex) <> String.Empty And RecordStore.SongPlacements(songIndex) <= maxPlacement And (RecordStore.SongGenres(songIndex) = "" Or
                        (RecordStore.SongGenres(songIndex).ToUpper = genreFilter.ToUpper)) Then
                    ' controllo di livello molto basso per ogni scelta
                    If RecordStore.SongAuthorLevels(songIndex) + 5 >= levelValues(0) Or RecordStore.SongProductionLevels(songIndex) + 5 >= levelValues(0) Or RecordStore.SongPerformerLevels(songIndex) + 5 >= levelValues(0) Then
                        ' First-empty-slot insert: slots fill contiguously, so each new song lands
                        ' at index candidateCount.
                        Dim slot As Integer = 0
                        Do
                            If candidateTitles(slot) = String.Empty Then
                                candidateTitles(slot) = RecordStore.SongTitles(songIndex)
                                candidatePlacements(slot) = RecordStore.SongPlacements(songIndex)
                                candidateCount += 1
                                Exit Do
                            Else
                                slot += 1
                            End If
                        Loop Until slot > 500
                    End If
                End If
                songIndex += 1
            Loop Until songIndex > 500
            ' No candidate: CurrentItem becomes the placeholder (the owner's full name for the
            ' Italian list, a fixed text for the European one) with ElapsedTicks 0. This is the
            ' value UpdateSlotDisplay later falls back to.
            If candidateCount = 0 Then ' non ci sono brani nella sua lista quindi BRANO NON DISPONIBILE
                Select Case DataFileImporter.IntValueThree
                    Case 1
                        'lista italiana
                        CurrentItem = RecordStore.FirstNames(DataFileImporter.IntValueTwo) & " " & RecordStore.LastNames(DataFileImporter.IntValueTwo)
                        ElapsedTicks = 0
                    Case 2
                        'lista europea
                        CurrentItem = "BRANO NON DISPONIBILE"
                        ElapsedTicks = 0
                End Select
            Else ' controllo del brano operatore
                ' As in the slot picker, the result falls in 0 to candidateCount - 1, a filled
                ' slot.
                chosenIndex = ScoreHelpers.RandomBetween(0, candidateCount - 1) ' chosenIndex riporta il brano
                ' CurrentItem and ElapsedTicks are written together from one slot, so ElapsedTicks
                ' is the placement of exactly the chosen candidate.
                CurrentItem = candidateTitles(chosenIndex)
                ElapsedTicks = candidatePlacements(chosenIndex)
            End If
            ' Placeholder display: only the title and a formatted 0 placement are shown, and
            ' TotalScore is unchanged because ElapsedTicks is 0.
            If candidateCount = 0 Then 'non è stato trovato nessun brano indicato dall'operatore
                InfoLabel37.Content = CurrentItem 'var di titolo album

                InfoLabel40.Content = String.Empty

                InfoLabel44.Content = String.Empty
                InfoLabel45.Content = String.Empty
                InfoLabel46.Content = ScoreHelpers.FormatNumber(0)
                InfoLabel48.Content = String.Empty
                InfoLabel50.Content = Nothing
                InfoLabel52.Content = Nothing

                TotalScore += 0

            Else '(e` stato trovato un brano quindi)

                ' Finds the first song titled CurrentItem to fill the detail labels. TotalScore
                ' grows inside the match only, which is always reached because the title was taken
                ' from SongTitles in this same call. With duplicate titles, the labels show the
                ' first record while TotalScore uses the chosen one's placement.
                songIndex = 0
                Do
                    If CurrentItem = RecordStore.SongTitles(songIndex) Then
                        InfoLabel37.Content = RecordStore.SongTitles(songIndex)
                        InfoLabel40.Content = RecordStore.SongAuthorLevels(songIndex)
                        InfoLabel44.Content = RecordStore.SongPerformerLevels(songIndex)
                        InfoLabel45.Content = RecordStore.SongProductionLevels(songIndex)
                        InfoLabel46.Content = ScoreHelpers.FormatNumber(RecordStore.SongPlacements(songIndex))
                        ' Speed is turned into text with a fixed unit suffix; the two stats use
                        ' FormatPlainNumber while the placement uses FormatNumber.
                        InfoLabel48.Content = CType(RecordStore.SongSpeeds(songIndex), String) & " giri/minuto"
                        InfoLabel50.Content = ScoreHelpers.FormatPlainNumber(RecordStore.SongFirstStats(songIndex))
                        InfoLabel52.Content = ScoreHelpers.FormatPlainNumber(RecordStore.SongSecondStats(songIndex))
                        TotalScore = (TotalScore + ElapsedTicks)
                        Exit Do
                    End If
                    songIndex += 1
                Loop Until songIndex > 500
            End If

        Catch ex As Exception
            ' If the exception comes after CurrentItem is set but before the match, TotalScore is
            ' left without ElapsedTicks.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally
            ' Only locals are reset; no field or control is changed.
            songIndex = 0

            candidateTitles(100) = Nothing
            candidatePlacements(100) = Nothing
            maxPlacement = Nothing

            candidateCount = Nothing

            chosenIndex = Nothing
            genreFilter = Nothing

            levelValues = Nothing
            levelLabels = Nothing
            myComparer = Nothing

            levelValues = Nothing
            levelLabels = Nothing
            myComparer = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the two source lists for the current owner. Owner rows flagged in field 34 or 46 go
    ''' to SourceListBox and Queue; rows with both flags false go to ItemListBox1 and PendingNames.
    ''' A flagged row is left out when a custom user with the same owner name lists its id or a
    ''' report line for that name lists it, and an unflagged row only on the custom-user match. The
    ''' owner name is FirstNames &amp; " " &amp; LastNames for the Italian list and EuropeanNames
    ''' for the European one.
    ''' </summary>
    Private Sub PopulateListBoxes()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)
        Dim spareIndex As Integer = 0
        Dim recordFields() As String = Nothing
        Dim fields() As String = Nothing
        Dim custom As Boolean = False
        Dim recordIndex As Integer = 0
        Dim userIndex As Integer = 0
        Dim itemIndex As Integer = 0
        Dim spareCount As Integer = 0
        Dim messa As Boolean = False
        Dim item As New ListBoxItem
        Try
            '********************** POP UP Informazione sulle voci in lista ******************
            SourceListBox.Items.Clear()
            ItemListBox3.Items.Clear()
            ItemListBox1.Items.Clear()
            itemIndex = 0
            ' Queue and PendingNames are blanked for indexes 0 to 1000, so the first-empty-slot
            ' inserts below start at 0 and keep the same order as their list boxes.
            Do
                Queue(itemIndex) = String.Empty
                PendingNames(itemIndex) = String.Empty
                itemIndex += 1
            Loop Until itemIndex > 1000
            '********************** POP UP Informazione sulle voci in lista ******************
            Select Case DataFileImporter.IntValueThree
                Case 1 ' lista italiana
                    recordIndex = 0
                    Do
                        ' Rows 0 to 1000 of owner IntValueTwo are split on ^. Field 0 is the item
                        ' put in the lists, field 2 is compared to the owner name, and fields 34
                        ' and 46 are read as flags with CBool.
                        If RecordStore.ItalianRecords(DataFileImporter.IntValueTwo, recordIndex) <> String.Empty Then
                            recordFields = Nothing
                            recordFields = RecordStore.ItalianRecords(DataFileImporter.IntValueTwo, recordIndex).Split("^")
                            ' AndAlso means the flags are parsed only on the owner's rows; there,
                            ' flag text that CBool cannot convert throws, and the Catch ends the
                            ' whole fill with the lists only partly built.
                            If recordFields(2) = RecordStore.FirstNames(DataFileImporter.IntValueTwo) & " " & RecordStore.LastNames(DataFileImporter.IntValueTwo) AndAlso (CBool(recordFields(34)) Or CBool(recordFields(46))) Then
                                ' custom marks the row as already claimed and is reset for each
                                ' row before its lookups.
                                custom = False
                                userIndex = 0
                                ' Custom users 0 to 200 with a non-empty id and the same owner
                                ' name are searched through item slots 0 to 15 for field 0. Exit
                                ' Do leaves only the item loop, so the user loop keeps going, but
                                ' custom stays True.
                                Do
                                    If RecordStore.CustomUserIds(userIndex) <> String.Empty Then
                                        If RecordStore.CustomUserOwners(userIndex) = RecordStore.FirstNames(DataFileImporter.IntValueTwo) & " " & RecordStore.LastNames(DataFileImporter.IntValueTwo) Then
                                            itemIndex = 0
                                            Do
                                                If RecordStore.CustomUserItems(userIndex, itemIndex) = recordFields(0) Then ' quindi sovrascirve di default 
                                                    'un utente custom riconosce l'asteristo (settaggio dei pc nn opportuno)
                                                    custom = True
                                                    Exit Do
                                                End If
                                                itemIndex += 1
                                            Loop Until itemIndex > 15
                                        End If
                                    End If
                                    userIndex += 1
                                Loop Until userIndex > 200

                                If custom = False Then
                                    userIndex = 0
                                    Do
                                        If RecordStore.ReportLines(userIndex) <> String.Empty Then
                                            fields = Nothing
                                            fields = RecordStore.ReportLines(userIndex).Split("#")
                                            If fields(2) <> String.Empty And fields(138) = RecordStore.FirstNames(DataFileImporter.IntValueTwo) & " " & RecordStore.LastNames(DataFileImporter.IntValueTwo) Then
                                                itemIndex = 6
                                                Do
                                                    If fields(itemIndex) = recordFields(0) Then ' se presente nel file dei rapporti
                                                        custom = True
                                                        Exit Do
                                                    End If
                                                    itemIndex += 2
                                                Loop Until itemIndex > 36
                                            End If
                                        End If
                                        userIndex += 1
                                    Loop Until userIndex > 35000
                                End If
                                ' The custom-user search runs once more only when the report
                                ' search found nothing.
                                If custom = False Then
                                    ' ricerca utente personalizzato
                                    userIndex = 0
                                    Do
                                        If RecordStore.CustomUserIds(userIndex) <> String.Empty Then
                                            If RecordStore.CustomUserOwners(userIndex) = RecordStore.FirstNames(DataFileImporter.IntValueTwo) & " " & RecordStore.LastNames(DataFileImporter.IntValueTwo) Then
                                                itemIndex = 0
                                                Do
                                                    If RecordStore.CustomUserItems(userIndex, itemIndex) = recordFields(0) Then ' quindi sovrascirve di default 
                                                        'un utente custom riconosce l'asteristo (settaggio dei pc nn opportuno)
                                                        custom = True
                                                        Exit Do
                                                    End If
                                                    itemIndex += 1
                                                Loop Until itemIndex > 15
                                            End If
                                        End If
                                        userIndex += 1
                                    Loop Until userIndex > 200
                                End If
                                ' sapno non presente inserire di default
                                If custom = False Then
                                    ' An unclaimed flagged row is shown in SourceListBox and also
                                    ' stored at the first empty Queue slot, so after the fill
                                    ' Queue holds the same items in the same order as the list.
                                    SourceListBox.Items.Add(recordFields(0))
                                    itemIndex = 0
                                    Do
                                        If Queue(itemIndex) = String.Empty Then
                                            Queue(itemIndex) = recordFields(0)
                                            Exit Do
                                        End If
                                        itemIndex += 1
                                    Loop Until itemIndex > 1000
                                End If
                            End If
                        End If
                        recordIndex += 1
                    Loop Until recordIndex > 1000
                    ' Second pass over the same rows takes the owner's rows with both flags false;
                    ' these are checked only against custom users, not report lines.
                    recordIndex = 0
                    Do
                        If RecordStore.ItalianRecords(DataFileImporter.IntValueTwo, recordIndex) <> String.Empty Then
                            ' custom is reset for every row, so the test below always passes and
                            ' the custom-user search always runs for a matching row.
                            custom = False
                            fields = Nothing
                            fields = RecordStore.ItalianRecords(DataFileImporter.IntValueTwo, recordIndex).Split("^")
                            If fields(2) = RecordStore.FirstNames(DataFileImporter.IntValueTwo) & " " & RecordStore.LastNames(DataFileImporter.IntValueTwo) AndAlso (CBool(fields(34)) = False And CBool(fields(46)) = False) Then
                                'non serve il controllo sul non inserimento duplicato perchè basta vedere il controllo sul primo ciclo
                                ' sapno non presente inserire di default
                                If custom = False Then
                                    ' ricerca utente personalizzato
                                    userIndex = 0
                                    Do
                                        If RecordStore.CustomUserIds(userIndex) <> String.Empty Then
                                            If RecordStore.CustomUserOwners(userIndex) = RecordStore.FirstNames(DataFileImporter.IntValueTwo) & " " & RecordStore.LastNames(DataFileImporter.IntValueTwo) Then
                                                itemIndex = 0
                                                Do
                                                    If RecordStore.CustomUserItems(userIndex, itemIndex) = fields(0) Then ' quindi sovrascirve di default 
                                                        'un utente custom riconosce l'asteristo (settaggio dei pc nn opportuno)
                                                        custom = True
                                                        Exit Do
                                                    End If
                                                    itemIndex += 1
                                                Loop Until itemIndex > 15
                                            End If
                                        End If
                                        userIndex += 1
                                    Loop Until userIndex > 200
                                End If
                                If custom = False Then
                                    ' ItemListBox1 and PendingNames get the same items in the same
                                    ' order.
                                    ItemListBox1.Items.Add(fields(0))
                                    itemIndex = 0
                                    Do
                                        If PendingNames(itemIndex) = String.Empty Then
                                            PendingNames(itemIndex) = fields(0)
                                            Exit Do
                                        End If
                                        itemIndex += 1
                                    Loop Until itemIndex > 1000
                                End If
                            End If
                        End If
                        recordIndex += 1
                    Loop Until recordIndex > 1000
                    ' Leaves after the Italian passes; the Finally block still runs.
                    Exit Sub
                Case 2 ' ricera europea
                    ' The European passes repeat the Italian ones with EuropeanRecords and the
                    ' single EuropeanNames entry as owner name.
                    recordIndex = 0
                    Do
                        If RecordStore.EuropeanRecords(DataFileImporter.IntValueTwo, recordIndex) <> String.Empty Then
                            recordFields = Nothing
                            recordFields = RecordStore.EuropeanRecords(DataFileImporter.IntValueTwo, recordIndex).Split("^")
                            If recordFields(2) = RecordStore.EuropeanNames(DataFileImporter.IntValueTwo) AndAlso (CBool(recordFields(34)) Or CBool(recordFields(46))) Then
                                custom = False
                                userIndex = 0
                                Do
                                    If RecordStore.CustomUserIds(userIndex) <> String.Empty Then
                                        If RecordStore.CustomUserOwners(userIndex) = RecordStore.EuropeanNames(DataFileImporter.IntValueTwo) Then
                                            itemIndex = 0
                                            Do
                                                If RecordStore.CustomUserItems(userIndex, itemIndex) = recordFields(0) Then ' quindi sovrascirve di default 
                                                    'un utente custom riconosce l'asteristo (settaggio dei pc nn opportuno)
                                                    custom = True
                                                    Exit Do
                                                End If
                                                itemIndex += 1
                                            Loop Until itemIndex > 15
                                        End If
                                    End If
                                    userIndex += 1
                                Loop Until userIndex > 200

                                If custom = False Then

                                    userIndex = 0
                                    Do
                                        If RecordStore.ReportLines(userIndex) <> String.Empty Then
                                            fields = Nothing
                                            fields = RecordStore.ReportLines(userIndex).Split("#")
                                            ' Same report-line rule as the Italian pass, matched
                                            ' on EuropeanNames, with field 138 read on every
                                            ' non-empty line.
                                            If fields(2) <> String.Empty And fields(138) = RecordStore.EuropeanNames(DataFileImporter.IntValueTwo) Then
                                                itemIndex = 6
                                                Do
                                                    If fields(itemIndex) = recordFields(0) Then ' se presente nel file dei rapporti
                                                        custom = True
                                                        Exit Do
                                                    End If
                                                    itemIndex += 2
                                                Loop Until itemIndex > 36
                                            End If
                                        End If
                                        userIndex += 1
                                    Loop Until userIndex > 35000
                                End If
                                If custom = False Then
                                    ' ricerca utente personalizzato
                                    userIndex = 0
                                    Do
                                        If RecordStore.CustomUserIds(userIndex) <> String.Empty Then
                                            If RecordStore.CustomUserOwners(userIndex) = RecordStore.EuropeanNames(DataFileImporter.IntValueTwo) Then
                                                itemIndex = 0
                                                Do
                                                    If RecordStore.CustomUserItems(userIndex, itemIndex) = recordFields(0) Then ' quindi sovrascirve di default 
                                                        'un utente custom riconosce l'asteristo (settaggio dei pc nn opportuno)
                                                        custom = True
                                                        Exit Do
                                                    End If
                                                    itemIndex += 1
                                                Loop Until itemIndex > 15
                                            End If
                                        End If
                                        userIndex += 1
                                    Loop Until userIndex > 200
                                End If
                                'la ricerca si è conclusa quindi nel caso non sia presente inserire di default
                                If custom = False Then
                                    SourceListBox.Items.Add(recordFields(0))
                                    itemIndex = 0
                                    Do
                                        If Queue(itemIndex) = String.Empty Then
                                            Queue(itemIndex) = recordFields(0)
                                            Exit Do
                                        End If
                                        itemIndex += 1
                                    Loop Until itemIndex > 1000
                                End If
                            End If
                        End If
                        recordIndex += 1
                    Loop Until recordIndex > 1000
                    ' Second European pass: unflagged rows checked only against custom users, then
                    ' added to ItemListBox1 and PendingNames.
                    recordIndex = 0
                    Do
                        If RecordStore.EuropeanRecords(DataFileImporter.IntValueTwo, recordIndex) <> String.Empty Then
                            custom = False
                            fields = Nothing
                            fields = RecordStore.EuropeanRecords(DataFileImporter.IntValueTwo, recordIndex).Split("^")
                            If fields(2) = RecordStore.EuropeanNames(DataFileImporter.IntValueTwo) AndAlso (CBool(fields(34)) = False And CBool(fields(46)) = False) Then
                                'non serve il controllo sul non inserimento duplicato perchè basta vedere il controllo sul primo ciclo
                                ' sapno non presente inserire di default
                                If custom = False Then
                                    ' ricerca utente personalizzato
                                    userIndex = 0
                                    Do
                                        If RecordStore.CustomUserIds(userIndex) <> String.Empty Then
                                            If RecordStore.CustomUserOwners(userIndex) = RecordStore.EuropeanNames(DataFileImporter.IntValueTwo) Then
                                                itemIndex = 0
                                                Do
                                                    If RecordStore.CustomUserItems(userIndex, itemIndex) = fields(0) Then ' quindi sovrascirve di default 
                                                        'un utente custom riconosce l'asteristo (settaggio dei pc nn opportuno)
                                                        custom = True
                                                        Exit Do
                                                    End If
                                                    itemIndex += 1
                                                Loop Until itemIndex > 15
                                            End If
                                        End If
                                        userIndex += 1
                                    Loop Until userIndex > 200
                                End If
                                If custom = False Then
                                    ItemListBox1.Items.Add(fields(0))
                                    itemIndex = 0
                                    Do
                                        If PendingNames(itemIndex) = String.Empty Then
                                            PendingNames(itemIndex) = fields(0)
                                            Exit Do
                                        End If
                                        itemIndex += 1
                                    Loop Until itemIndex > 1000
                                End If
                            End If
                        End If
                        recordIndex += 1
                    Loop Until recordIndex > 1000
            End Select
        Catch ex As Exception
            ' A failure in any pass stops the rest of the fill; the lists keep what was added
            ' before it.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally
            spareIndex = Nothing
            recordFields = Nothing
            fields = Nothing
            custom = Nothing
            recordIndex = Nothing
            userIndex = Nothing
            itemIndex = Nothing
            spareCount = Nothing
            messa = Nothing
            item = Nothing
        End Try
    End Sub
    '**************** inserimento commerciali in lista random **************************************
    Private Sub OnSourceItemAdded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SourceItemAddedButton.Click
        ' Moves the selected SourceListBox entry into ItemListBox3 and counts it in _itemCount,
        ' shown in InfoLabel4. _itemCount is shared with OnOtherItemAdded, so both buttons
        ' together add at most 16 entries; with 16 already added the cap message shows whether or
        ' not anything is selected, and with 15 and no selection the no-selection message shows.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True) ' necessario perchè il thread viene eseguito sulla ui
        Dim counter As Integer = 0
        Try
            If SourceListBox.SelectedIndex <> -1 And _itemCount < 16 Then 'se c'è qualcosa di selezionato 
                ' Only the list boxes change; Queue still holds the entry after it leaves
                ' SourceListBox.
                ItemListBox3.Items.Add(CType(SourceListBox.Items(SourceListBox.SelectedIndex), String)) 'lo aggiunge alla lista delle cose random da mettere
                _itemCount += 1 ' incrementa il numero di commercial
                InfoLabel4.Content = _itemCount
                ' Remove works by value, so with two equal entries the first one is removed, which
                ' may not be the selected one.
                SourceListBox.Items.Remove(SourceListBox.Items(SourceListBox.SelectedIndex)) ' rimuove dalla lista delle cose messe
            ElseIf _itemCount >= 16 Then ' sforato numero massimo di commericali in rapporto
                MsgBox("Sforato numero massimo commerciali")
            Else
                MsgBox("Nessun brano selezionato")
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally
            counter = Nothing
        End Try
    End Sub
    ' stesso discorso per i jingle
    Private Sub OnOtherItemAdded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles OtherItemAddedButton.Click
        ' Same move and shared 16 cap as OnSourceItemAdded, taking the entry from ItemListBox1;
        ' PendingNames is not changed.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True) ' necessario perchè il thread viene eseguito sulla ui
        Dim counter As Integer = 0
        Try
            If ItemListBox1.SelectedIndex <> -1 And _itemCount < 16 Then
                ItemListBox3.Items.Add(CType(ItemListBox1.Items(ItemListBox1.SelectedIndex), String))
                _itemCount += 1
                InfoLabel4.Content = _itemCount
                ' Removal by value as in the source handler: an equal entry earlier in
                ' ItemListBox1 is removed first.
                ItemListBox1.Items.Remove(ItemListBox1.Items(ItemListBox1.SelectedIndex))
            ElseIf _itemCount >= 16 Then ' sforato numero massimo di commericali in rapporto
                MsgBox("Sforato numero massimo commerciali")
            Else
                MsgBox("Nessun brano selezionato")
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & " " & ex.ToString)
        Finally
            counter = Nothing
        End Try
    End Sub
#End Region

End Class
