' Chooses leader characters for up to three local entries and applies the matching record changes,
' option imports and countdown updates to shared module and RecordStore state. Leaders come from
' RecordStore characters, with a skill ceiling that rises until three are found. When three or
' more are found, their units and characters go through StateUpdater.ApplyRecordChange,
' PickRandomSlot tops the count up, and options are imported per leader key. Otherwise options are
' imported for the entry that matches CurrentCharacterKey. Options off in field 16 are then
' imported, active levels drop by one, and each ActiveKeys entry counts down a roster or unit
' countdown. LocalEntries and Options are caret-delimited strings read by fixed field positions
' (0, 4, 16, 18).
Imports System.Text
Imports System.Data.Odbc
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Windows.Threading
Imports System.Windows.Media.Animation

Partial Module RecordBuilder

    ''' <summary>
    ''' Works only on module and RecordStore state and returns nothing. Any exception inside the
    ''' inner Try is logged and not rethrown, so callers always see a normal return.
    ''' </summary>
    Public Sub RefreshItems()
        'set language regional settings
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))

        Dim cc, addedCount, ee, ff As Integer
        cc = 0
        addedCount = 0
        ee = 0
        ff = 0
        ' Holds every chosen leader name in slots 0 to 10. Both leader searches fill it, and the
        ' first search uses Array.IndexOf on it to skip names already taken.
        Dim leaderNames(10) As String
        Dim extraPasses As Integer = 0
        ' The fallback search lowers this by 5 before each pass, so its first pass uses 55.
        Dim lowerCeiling As Integer = 60
        Dim teamsize As Integer = 10
        Dim entryFields(), optionFields() As String
        Dim neededCount As Integer
        neededCount = 0
        entryFields = Nothing
        optionFields = Nothing
        Dim leaderCount As Integer = 0
        ' Slot n holds field 0 of LocalEntries(n), so keys stay at the same index as their entries
        ' and blank entries leave blank keys.
        Dim leaderKeys(2) As String
        Dim isLocalCharacter As Boolean = False
        Dim importedCount, unitsBefore, unitsAfter As Integer
        importedCount = 0
        unitsBefore = 0
        unitsAfter = 0
        Dim keyMatched As Boolean = False

        ' This is not reset between local entries. A ceiling raised while handling entry 0 still
        ' holds for entry 1.
        Dim skillCeiling As Integer = 70
        Try
            Try

                For cc = 0 To RecordStore.LastUnitIndex
                    If RecordStore.UnitNames(cc) <> String.Empty Then
                        unitsBefore += 1
                    End If
                Next
                cc = 0
                Do Until cc > 2

                    If LocalEntries(cc) <> String.Empty Then 'if not blank
                        ' Entries split on the caret. Field 0 is the entry key and field 4 is a
                        ' whole-number count that CInt must be able to parse.
                        entryFields = LocalEntries(cc).Split("^")
                        ' neededCount is the total of field 4 across the entries. For example, counts of
                        ' 3 and 2 give 5.
                        neededCount += CInt(entryFields(4))
                        leaderKeys(cc) = entryFields(0)
                        ' Repeats until three leaders are found or a pass at ceiling 100 ends. Each
                        ' pass scans characters from the highest index down. A character qualifies
                        ' when its name is set, its status is not AccountCodes(0), all four skill
                        ' levels are at or below skillCeiling and it is not already in leaderNames.
                        Do Until leaderCount > 2

                            ' The Do Until test runs before each pass. Once an earlier entry has
                            ' found three leaders, later entries skip the search and only add to
                            ' neededCount and leaderKeys. A single pass adds every qualifying
                            ' character, so it can store more than three.
                            For ff = RecordStore.LastCharacterIndex To 0 Step -1
                                If (RecordStore.CharacterNames(ff) <> String.Empty) And (RecordStore.CharacterStatus(ff) <> BatchProcessor.AccountCodes(0)) Then
                                    If (RecordStore.SkillLevelsB(ff) <= skillCeiling) And (RecordStore.SkillLevelsA(ff) <= skillCeiling) And (RecordStore.SkillLevelsD(ff) <= skillCeiling) And (RecordStore.SkillLevelsC(ff) <= skillCeiling) And (Array.IndexOf(leaderNames, RecordStore.CharacterNames(ff)) < 0) Then

                                        ' leaderNames has 11 slots (0 to 10). When all are taken,
                                        ' the name is not stored and the count does not grow.
                                        For ee = 0 To 10
                                            If leaderNames(ee) = String.Empty Then
                                                leaderNames(ee) = RecordStore.CharacterNames(ff)
                                                leaderCount += 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            Next

                            ' The ceiling rises when a pass ends with fewer than three leaders. It
                            ' goes 70, 80, 90, then 100, and the search stops after a pass at 100.
                            If leaderCount <= 2 Then
                                'didn't find enough
                                If skillCeiling >= 100 Then Exit Do
                                skillCeiling += 10
                                If skillCeiling > 100 Then skillCeiling = 100
                            End If
                        Loop
                    End If
                    cc += 1
                Loop
                ' This runs only if the pass at ceiling 100 still left fewer than three leaders.
                ' The outer and inner tests match the same cases.
                If leaderCount < 3 Then
                    If leaderCount <= 2 Then
                        Do Until leaderCount >= 3
                            If extraPasses = teamsize Then
                                'didn't find enough
                                Exit Do
                            Else
                                ' Each extra pass lowers the limit by 5. Ten passes go 55, 50, …
                                ' down to 10, and teamsize caps the number of passes at ten. These
                                ' passes have no IndexOf check, and the count is tested only
                                ' between passes.
                                lowerCeiling -= 5
                                If lowerCeiling < 0 Then lowerCeiling = 0
                                extraPasses += 1
                                For ff = RecordStore.LastCharacterIndex To 0 Step -1
                                    If (RecordStore.CharacterNames(ff) <> String.Empty) And (RecordStore.CharacterStatus(ff) <> BatchProcessor.AccountCodes(0)) Then
                                        If (RecordStore.SkillLevelsB(ff) <= lowerCeiling) And (RecordStore.SkillLevelsA(ff) <= lowerCeiling) And (RecordStore.SkillLevelsD(ff) <= lowerCeiling) And (RecordStore.SkillLevelsC(ff) <= lowerCeiling) Then
                                            For ee = 0 To 10
                                                If leaderNames(ee) = String.Empty Then
                                                    leaderNames(ee) = RecordStore.CharacterNames(ff)
                                                    leaderCount += 1
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        Loop
                    End If
                End If
                ' Only slots 0 to 3 of leaderNames are applied, even when more leaders were
                ' stored.
                If leaderCount >= 3 Then
                    For ee = 0 To 3

                        If leaderNames(ee) <> String.Empty Then

                            For cc = 0 To RecordStore.LastUnitIndex
                                If RecordStore.UnitNames(cc) <> String.Empty Then
                                    ' Every unit owned by a leader is added with change type 1 and
                                    ' counted in addedCount. The leader itself is added below with type 2.
                                    If RecordStore.UnitOwners(cc) = leaderNames(ee) Then
                                        ' Type 1 is passed the unit index and type 2 the character
                                        ' index. Both pass 0 as the third argument.
                                        StateUpdater.ApplyRecordChange(1, cc, 0)
                                        addedCount += 1
                                    End If
                                End If
                            Next
                            For ff = 0 To RecordStore.LastCharacterIndex
                                If RecordStore.CharacterNames(ff) <> String.Empty Then
                                    ' Every character row with this exact name is applied, not
                                    ' only the first.
                                    If RecordStore.CharacterNames(ff) = leaderNames(ee) Then
                                        StateUpdater.ApplyRecordChange(2, ff, 0)
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' Tops the count up with random picks until it reaches neededCount. For example,
                    ' with neededCount 5 and 4 leader units, one PickRandomSlot call is made.
                    If addedCount < neededCount Then
                        If neededCount > addedCount Then
                            Do Until addedCount = neededCount
                                ' Each random pick counts as one added item. The loop ends when
                                ' addedCount equals neededCount.
                                PickRandomSlot()
                                addedCount += 1
                            Loop
                        End If
                    End If
                    ' Entries are parsed only after the leader units and characters have been
                    ' applied.
                    For cc = 0 To 2
                        If LocalEntries(cc) <> String.Empty Then
                            ParseRecord(LocalEntries(cc))
                        End If
                    Next
                    ' Field 18 of an option is matched against each leader key. A match is
                    ' imported with True and that key.
                    For ff = 0 To 2
                        If leaderKeys(ff) <> String.Empty Then
                            ' Options has 33 slots, 0 to 32, and blank slots are skipped.
                            For cc = 0 To 32
                                If Options(cc) <> String.Empty Then
                                    optionFields = Nothing
                                    optionFields = Options(cc).Split("^")
                                    If optionFields(18) = leaderKeys(ff) Then
                                        ImportRecord(Options(cc), True, leaderKeys(ff))
                                    End If
                                End If
                            Next
                        End If
                    Next
                Else
                    'leader has been chosen already
                    For cc = 0 To 2
                        ' This branch handles the case where fewer than three leaders were found.
                        ' Only the entry whose key equals CurrentCharacterKey is parsed here.
                        If LocalEntries(cc) <> String.Empty Then
                            entryFields = Nothing
                            entryFields = LocalEntries(cc).Split("^")
                            ' isLocalCharacter records whether the current character is one of the local
                            ' entries. It decides which of the two loops below runs.
                            If entryFields(0) = CurrentCharacterKey Then

                                isLocalCharacter = True

                                ParseRecord(LocalEntries(cc))

                                For ff = 0 To 32
                                    If Options(ff) <> String.Empty Then

                                        optionFields = Nothing
                                        optionFields = Options(ff).Split("^")
                                        ' importedCount counts the imports made for the current
                                        ' character. The loops below compare it against
                                        ' leaderCount.
                                        If optionFields(18) = leaderKeys(ff) Then

                                            ImportRecord(Options(ff), True, entryFields(0))
                                            importedCount += 1
                                        End If
                                    End If

                                Next
                            End If
                        End If
                    Next

                    If isLocalCharacter Then
                        ' If the imports already equal the leader count, nothing more is done.
                        ' Otherwise the loop keeps passing over the entries until the two counts
                        ' are equal.
                        If importedCount = leaderCount Then
                        Else

                            Do Until importedCount = leaderCount
                                For ff = 0 To 2
                                    If LocalEntries(ff) <> String.Empty Then
                                        entryFields = Nothing
                                        entryFields = LocalEntries(ff).Split("^")

                                        ' An entry is skipped when its key equals the leader key
                                        ' at the same index. Imports for the other entries are
                                        ' credited to that entry's own key, entryFields(0).
                                        If entryFields(0) = leaderKeys(ff) Then
                                            'leader so process something else
                                            Continue For
                                        End If
                                        'not the leader
                                        For ee = 0 To 32
                                            If Options(ee) <> String.Empty Then

                                                optionFields = Nothing
                                                optionFields = Options(ee).Split("^")
                                                If optionFields(18) = leaderKeys(ee) Then

                                                    ImportRecord(Options(ee), True, entryFields(0))
                                                    importedCount += 1
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            Loop
                        End If
                    Else
                        ' The same passes as in the branch above run when no local entry matched
                        ' CurrentCharacterKey.
                        If isLocalCharacter = False Then

                            Do Until importedCount = leaderCount
                                For ff = 0 To 2
                                    If LocalEntries(ff) <> String.Empty Then
                                        entryFields = Nothing
                                        entryFields = LocalEntries(ff).Split("^")

                                        If entryFields(0) = leaderKeys(ff) Then
                                            'leader so process something else
                                            Continue For
                                        End If
                                        'not the leader
                                        For ee = 0 To 32
                                            If Options(ee) <> String.Empty Then

                                                optionFields = Nothing
                                                optionFields = Options(ee).Split("^")
                                                If optionFields(18) = leaderKeys(ee) Then

                                                    ImportRecord(Options(ee), True, entryFields(0))
                                                    importedCount += 1
                                                End If
                                            End If
                                        Next

                                    End If
                                Next
                            Loop
                        End If
                    End If
                End If

                ' This runs on both branches. Every option whose field 16 converts to False gets a
                ' random slot first, then is imported with False and an empty key.
                For cc = 0 To 32
                    If Options(cc) <> String.Empty Then
                        optionFields = Nothing
                        optionFields = Options(cc).Split("^")
                        If Not CBool(optionFields(16)) Then
                            PickRandomSlot()
                            ImportRecord(Options(cc), False, String.Empty)
                        End If
                    End If
                Next
                ' Each call lowers all four active max levels and PrimaryRank by one, with no
                ' lower bound checked here.
                For cc = 0 To 3
                    ActiveMaxLevels(cc) -= 1
                Next
                PrimaryRank -= 1

                ff = 0

                ' Each of the four ActiveKeys is matched first against roster names. Only when no
                ' roster row matches is it tried against unit name plus separator plus title.
                Do Until ff > 3
                    If ActiveKeys(ff) <> String.Empty Then
                        keyMatched = False
                        ' The roster scan covers slots 0 to 250 and does not exit on a match.
                        ' Every row with that name counts down, and completion is detected only
                        ' when a countdown reaches exactly zero.
                        For cc = 0 To 250
                            If RecordStore.RosterNames(cc) <> String.Empty Then ' if the character is there
                                If RecordStore.RosterNames(cc) = ActiveKeys(ff) Then 'name matched
                                    RecordStore.RosterCountdowns(cc) -= 1
                                    keyMatched = True
                                    ' A finished countdown sets IsLoaded and stores the name in
                                    ' the first empty Choices slot. When all four slots are
                                    ' already filled, the name is not stored.
                                    If RecordStore.RosterCountdowns(cc) = 0 Then
                                        IsLoaded = True
                                        For ee = 0 To 3
                                            If Choices(ee) = String.Empty Then
                                                Choices(ee) = RecordStore.RosterNames(cc)
                                                Exit For
                                            End If
                                        Next
                                        ' LastUpdated is set only while it still holds its default
                                        ' value, so later completions do not move it. If
                                        ' RandomBetween returns 6, the date is 7 × 6 = 42 days
                                        ' after Now2.
                                        If LastUpdated = Nothing Then
                                            LastUpdated = RecordStore.Now2.AddDays(7 * CInt(ScoreHelpers.RandomBetween(5, 8)))
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' The unit fallback considers only active units with a name, and it stops
                        ' at the first matching unit.
                        If keyMatched = False Then
                            For cc = 0 To RecordStore.LastUnitIndex
                                If (RecordStore.UnitNames(cc) <> String.Empty) And RecordStore.UnitActive(cc) Then
                                    ' The key is compared with the unit name and title joined by
                                    ' the same decoded separator used when storing into Choices.
                                    ' Keys built any other way do not match.
                                    If RecordStore.UnitNames(cc) & StringDecoder.GetString(1203339491) & RecordStore.UnitTitles(cc) = ActiveKeys(ff) Then
                                        RecordStore.UnitCountdowns(cc) -= 1
                                        If RecordStore.UnitCountdowns(cc) = 0 Then
                                            IsLoaded = True
                                            For ee = 0 To 3
                                                If Choices(ee) = String.Empty Then
                                                    Choices(ee) = RecordStore.UnitNames(cc) & StringDecoder.GetString(1203339491) & RecordStore.UnitTitles(cc)
                                                    Exit For
                                                End If
                                            Next
                                            If LastUpdated = Nothing Then
                                                LastUpdated = RecordStore.Now2.AddDays(7 * CInt(ScoreHelpers.RandomBetween(5, 8)))
                                            End If
                                        End If
                                        keyMatched = True
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                    ff += 1
                Loop
                ' The units are recounted after all the changes above, in the same way as
                ' unitsBefore.
                unitsAfter = 0
                For cc = 0 To RecordStore.LastUnitIndex
                    If RecordStore.UnitNames(cc) <> String.Empty Then
                        unitsAfter += 1
                    End If
                Next
                ' Leaving from inside the Try still runs the Finally block.
                Exit Sub

            Catch ex As Exception
                ' The log line joins a decoded prefix, the exception message, a decoded separator
                ' and the full exception text. Changes made before the failure remain in place.
                ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
            End Try
        Finally
            ' This runs on both the normal exit and after an error is logged. It clears or erases
            ' every local of the method.
            cc = 0
            ff = 0
            ee = 0
            Erase leaderNames
            extraPasses = 0
            lowerCeiling = 0
            teamsize = 0
            Erase entryFields
            Erase optionFields
            neededCount = 0
            addedCount = 0
            leaderCount = 0
            Erase leaderKeys
            isLocalCharacter = Nothing
            importedCount = 0
            unitsBefore = 0
            unitsAfter = 0
            keyMatched = Nothing
            skillCeiling = 0
        End Try
    End Sub
End Module
