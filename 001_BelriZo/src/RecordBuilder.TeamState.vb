Imports System.Text
Imports System.Data.Odbc
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Windows.Threading
Imports System.Windows.Media.Animation

Partial Module RecordBuilder

    ''' <summary>
    ''' Runs one tick of the team state: picks leaders from the character store, adds their units
    ''' and linked options, fills the remaining slots at random, then counts down active timers and
    ''' queues finished ones in Choices. Any exception is logged and swallowed, so changes made
    ''' before it stay in place.
    ''' </summary>
    Public Sub RefreshItems()
        'set language regional settings
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487))

        Dim cc, dd, ee, ff As Integer
        cc = 0
        dd = 0
        ee = 0
        ff = 0
        Dim leaderarr(10) As String
        Dim pltx As Integer = 0
        Dim cxzv As Integer = 60
        Dim teamsize As Integer = 10
        Dim tmparr(), tmta() As String
        Dim newpl As Integer
        newpl = 0
        tmparr = Nothing
        tmta = Nothing
        Dim leadersskilled As Integer = 0
        Dim leaderskills(2) As String
        Dim tae As Boolean = False
        Dim npl, ircnt, ircur As Integer
        npl = 0
        ircnt = 0
        ircur = 0
        Dim ccx As Boolean = False

        Dim excl As Integer = 70
        Try
            Try

                ' Counts the non-empty unit slots. Empty names mark unused slots here and in every
                ' store array below.
                For cc = 0 To RecordStore.LastUnitIndex
                    If RecordStore.UnitNames(cc) <> String.Empty Then
                        ircnt += 1
                    End If
                Next
                cc = 0
                Do Until cc > 2

                    ' LocalEntries needs at least three slots. Each non-empty entry is split on
                    ' "^" and needs at least five fields: field 0 is the key and field 4 is a
                    ' count. A non-numeric count throws, and the error is logged.
                    If LocalEntries(cc) <> String.Empty Then 'if not blank
                        tmparr = LocalEntries(cc).Split("^")
                        ' newpl is the total of field 4 across the entries. For example, counts of
                        ' 3 and 2 give 5.
                        newpl += CInt(tmparr(4))
                        leaderskills(cc) = tmparr(0)
                        ' Repeats until three leaders are found or a pass at ceiling 100 ends. Each
                        ' pass scans characters from the highest index down. A character qualifies
                        ' when its name is set, its status is not AccountCodes(0), all four skill
                        ' levels are at or below excl and it is not already in leaderarr.
                        Do Until leadersskilled > 2

                            For ff = RecordStore.LastCharacterIndex To 0 Step -1
                                If (RecordStore.CharacterNames(ff) <> String.Empty) And (RecordStore.CharacterStatus(ff) <> BatchProcessor.AccountCodes(0)) Then
                                    If (RecordStore.SkillLevelsB(ff) <= excl) And (RecordStore.SkillLevelsA(ff) <= excl) And (RecordStore.SkillLevelsD(ff) <= excl) And (RecordStore.SkillLevelsC(ff) <= excl) And (Array.IndexOf(leaderarr, RecordStore.CharacterNames(ff)) < 0) Then

                                        ' leaderarr has 11 slots (0 to 10). When all are taken,
                                        ' the name is not stored and the count does not grow.
                                        For ee = 0 To 10
                                            If leaderarr(ee) = String.Empty Then
                                                leaderarr(ee) = RecordStore.CharacterNames(ff)
                                                leadersskilled += 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            Next

                            ' The ceiling rises when a pass ends with fewer than three leaders. It
                            ' goes 70, 80, 90, then 100, and the search stops after a pass at 100.
                            If leadersskilled <= 2 Then
                                'didn't find enough
                                If excl >= 100 Then Exit Do
                                excl += 10
                                If excl > 100 Then excl = 100
                            End If
                        Loop
                    End If
                    cc += 1
                Loop
                If leadersskilled < 3 Then
                    If leadersskilled <= 2 Then
                        Do Until leadersskilled >= 3
                            If pltx = teamsize Then
                                'didn't find enough
                                Exit Do
                            Else
                                ' Second search with a falling ceiling: 55, 50, and so on down to
                                ' 0, where it stays.
                                cxzv -= 5
                                If cxzv < 0 Then cxzv = 0
                                pltx += 1
                                For ff = RecordStore.LastCharacterIndex To 0 Step -1
                                    If (RecordStore.CharacterNames(ff) <> String.Empty) And (RecordStore.CharacterStatus(ff) <> BatchProcessor.AccountCodes(0)) Then
                                        If (RecordStore.SkillLevelsB(ff) <= cxzv) And (RecordStore.SkillLevelsA(ff) <= cxzv) And (RecordStore.SkillLevelsD(ff) <= cxzv) And (RecordStore.SkillLevelsC(ff) <= cxzv) Then
                                            For ee = 0 To 10
                                                If leaderarr(ee) = String.Empty Then
                                                    leaderarr(ee) = RecordStore.CharacterNames(ff)
                                                    leadersskilled += 1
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
                If leadersskilled >= 3 Then
                    ' Only leader slots 0 to 3 are applied, even though up to 11 may be filled.
                    For ee = 0 To 3

                        If leaderarr(ee) <> String.Empty Then

                            For cc = 0 To RecordStore.LastUnitIndex
                                If RecordStore.UnitNames(cc) <> String.Empty Then
                                    ' Every unit owned by a leader is added with change type 1 and
                                    ' counted in dd. The leader itself is added below with type 2.
                                    If RecordStore.UnitOwners(cc) = leaderarr(ee) Then
                                        StateUpdater.ApplyRecordChange(1, cc, 0)
                                        dd += 1
                                    End If
                                End If
                            Next
                            For ff = 0 To RecordStore.LastCharacterIndex
                                If RecordStore.CharacterNames(ff) <> String.Empty Then
                                    If RecordStore.CharacterNames(ff) = leaderarr(ee) Then
                                        StateUpdater.ApplyRecordChange(2, ff, 0)
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' Tops the count up with random picks until it reaches newpl. For example,
                    ' with newpl 5 and 4 leader units, one PickRandomSlot call is made.
                    If dd < newpl Then
                        If newpl > dd Then
                            Do Until dd = newpl
                                PickRandomSlot()
                                dd += 1
                            Loop
                        End If
                    End If
                    For cc = 0 To 2
                        If LocalEntries(cc) <> String.Empty Then
                            ParseRecord(LocalEntries(cc))
                        End If
                    Next
                    For ff = 0 To 2
                        If leaderskills(ff) <> String.Empty Then
                            ' Options has 33 slots (0 to 32). Each non-empty one needs at least 19
                            ' fields. Field 18 holds the key of the leader it belongs to.
                            For cc = 0 To 32
                                If Options(cc) <> String.Empty Then
                                    tmta = Nothing
                                    tmta = Options(cc).Split("^")
                                    If tmta(18) = leaderskills(ff) Then
                                        ImportRecord(Options(cc), True, leaderskills(ff))
                                    End If
                                End If
                            Next
                        End If
                    Next
                Else
                    'leader has been chosen already
                    For cc = 0 To 2
                        If LocalEntries(cc) <> String.Empty Then
                            tmparr = Nothing
                            tmparr = LocalEntries(cc).Split("^")
                            ' tae records whether the current character is one of the local
                            ' entries. It decides which of the two loops below runs.
                            If tmparr(0) = CurrentCharacterKey Then

                                tae = True

                                ParseRecord(LocalEntries(cc))

                                For ff = 0 To 32
                                    If Options(ff) <> String.Empty Then

                                        tmta = Nothing
                                        tmta = Options(ff).Split("^")
                                        If tmta(18) = leaderskills(ff) Then

                                            ImportRecord(Options(ff), True, tmparr(0))
                                            npl += 1
                                        End If
                                    End If

                                Next
                            End If
                        End If
                    Next

                    If tae Then
                        If npl = leadersskilled Then
                        Else

                            Do Until npl = leadersskilled
                                For ff = 0 To 2
                                    If LocalEntries(ff) <> String.Empty Then
                                        tmparr = Nothing
                                        tmparr = LocalEntries(ff).Split("^")

                                        If tmparr(0) = leaderskills(ff) Then
                                            'leader so process something else
                                            Continue For
                                        End If
                                        'not the leader
                                        For ee = 0 To 32
                                            If Options(ee) <> String.Empty Then

                                                tmta = Nothing
                                                tmta = Options(ee).Split("^")
                                                If tmta(18) = leaderskills(ee) Then

                                                    ImportRecord(Options(ee), True, tmparr(0))
                                                    npl += 1
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            Loop
                        End If
                    Else
                        If tae = False Then

                            Do Until npl = leadersskilled
                                For ff = 0 To 2
                                    If LocalEntries(ff) <> String.Empty Then
                                        tmparr = Nothing
                                        tmparr = LocalEntries(ff).Split("^")

                                        If tmparr(0) = leaderskills(ff) Then
                                            'leader so process something else
                                            Continue For
                                        End If
                                        'not the leader
                                        For ee = 0 To 32
                                            If Options(ee) <> String.Empty Then

                                                tmta = Nothing
                                                tmta = Options(ee).Split("^")
                                                If tmta(18) = leaderskills(ee) Then

                                                    ImportRecord(Options(ee), True, tmparr(0))
                                                    npl += 1
                                                End If
                                            End If
                                        Next

                                    End If
                                Next
                            Loop
                        End If
                    End If
                End If

                ' An option whose field 16 converts to False gets a random slot and is imported
                ' unlinked. A value CBool cannot convert throws, and the error is logged.
                For cc = 0 To 32
                    If Options(cc) <> String.Empty Then
                        tmta = Nothing
                        tmta = Options(cc).Split("^")
                        If Not CBool(tmta(16)) Then
                            PickRandomSlot()
                            ImportRecord(Options(cc), False, String.Empty)
                        End If
                    End If
                Next
                ' Each call lowers the first four ActiveMaxLevels and PrimaryRank by one.
                For cc = 0 To 3
                    ActiveMaxLevels(cc) -= 1
                Next
                PrimaryRank -= 1

                ff = 0

                ' ActiveKeys has four slots. Each key is looked up first by exact name in the
                ' roster (slots 0 to 250) and, only if no roster row matches, among the active
                ' units.
                Do Until ff > 3
                    If ActiveKeys(ff) <> String.Empty Then
                        ccx = False
                        ' The loop does not stop at a match, so every roster row with this name is
                        ' counted down.
                        For cc = 0 To 250
                            If RecordStore.RosterNames(cc) <> String.Empty Then ' if the character is there
                                If RecordStore.RosterNames(cc) = ActiveKeys(ff) Then 'name matched
                                    RecordStore.RosterCountdowns(cc) -= 1
                                    ccx = True
                                    ' Only a countdown that lands exactly on 0 triggers. One
                                    ' already at 0 goes negative and never triggers again.
                                    If RecordStore.RosterCountdowns(cc) = 0 Then
                                        IsLoaded = True
                                        For ee = 0 To 3
                                            ' A finished key goes into the first empty of the four
                                            ' Choices slots. If all four are full, it is not
                                            ' recorded, but IsLoaded is still set.
                                            If Choices(ee) = String.Empty Then
                                                Choices(ee) = RecordStore.RosterNames(cc)
                                                Exit For
                                            End If
                                        Next
                                        ' A Date compared with Nothing tests for its default
                                        ' value, so the date is set only once. It is a
                                        ' RandomBetween(5, 8) number of weeks after Now2. For
                                        ' example, 6 gives 42 days.
                                        If LastUpdated = Nothing Then
                                            LastUpdated = RecordStore.Now2.AddDays(7 * CInt(ScoreHelpers.RandomBetween(5, 8)))
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        If ccx = False Then
                            For cc = 0 To RecordStore.LastUnitIndex
                                If (RecordStore.UnitNames(cc) <> String.Empty) And RecordStore.UnitActive(cc) Then
                                    ' Unit keys are the name, a separator and the title, so
                                    ' ActiveKeys entries must be built the same way to match.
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
                                        ccx = True
                                        ' Unlike the roster search, this one stops at the first
                                        ' matching unit.
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                    ff += 1
                Loop
                ircur = 0
                For cc = 0 To RecordStore.LastUnitIndex
                    If RecordStore.UnitNames(cc) <> String.Empty Then
                        ircur += 1
                    End If
                Next
                ' Exit Sub inside the Try still runs the Finally block.
                Exit Sub

            Catch ex As Exception
                ' The log gets the message and the full exception text. The caller is not told of
                ' the failure.
                ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
            End Try
        Finally
            ' Runs on every exit path. It clears only locals, so module-level fields and store
            ' changes made above are kept.
            cc = 0
            ff = 0
            ee = 0
            Erase leaderarr
            pltx = 0
            cxzv = 0
            teamsize = 0
            Erase tmparr
            Erase tmta
            newpl = 0
            dd = 0
            leadersskilled = 0
            Erase leaderskills
            tae = Nothing
            npl = 0
            ircnt = 0
            ircur = 0
            ccx = Nothing
            excl = 0
        End Try
    End Sub
End Module
