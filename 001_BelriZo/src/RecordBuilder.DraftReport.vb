' Builds a three-entry draft report. It gathers labels and high-rated candidate names, then gives
' each of the three drafts three width scores, three banded heights and four message tags, taken
' from option or local entry records. It then splits a 100-point total among the drafts using a
' randomly chosen share pattern. The draft left in the first slot after the final sort becomes
' CurrentCharacterKey, gets its caption and scratch keys set, and is appended with a timestamp to
' the first free Catalog slot. All results go into module-level arrays such as DraftWidths,
' DraftHeights, DraftTags and DraftScores, and any exception stops the chain at that step and is
' only logged.
Partial Module RecordBuilder
    ''' <summary>
    ''' Runs the whole report in one pass with no arguments and no return value. Every input comes
    ''' from module arrays (Categories, Labels, RecordStore entries, DraftNames, Options,
    ''' LocalEntries, Selections) and every result goes back into module arrays, so those inputs
    ''' must be filled before this runs.
    ''' </summary>
    Public Sub BuildReport()
        ' Switches both the formatting culture and the UI culture of the calling thread before
        ' anything else, and the True argument lets user overrides of that culture apply. The
        ' later CInt parses, the number-to-text joins in the output and the timestamp format all
        ' follow this culture, and the change stays on the thread after the method returns.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim pageIndex As Integer = 0
        ' VB array bounds are upper indexes, so these four lists have 401 slots (0 to 400), and
        ' the candidate and ranking arrays below have 26 and 12. A new String array holds Nothing,
        ' and VB's = and <> treat Nothing as equal to String.Empty, which is why the
        ' first-free-slot searches below can test slots against String.Empty.
        Dim labelList As String() = New String(400) {}
        Dim codeList As String() = New String(400) {}
        Dim noteList As String() = New String(400) {}
        Dim categoryList As String() = New String(400) {}
        Dim labelCount As Integer = 0
        Dim spareNamesA As String() = New String(2) {}
        Dim spareNamesB As String() = New String(2) {}
        Dim spareFlagA As Boolean = False
        ' Holds up to 26 candidate names. candidateCount counts only names actually stored, so a
        ' 27th qualifying entry is neither stored nor counted.
        Dim candidateKeys As String() = New String(25) {}
        Dim candidateCount As Integer = 0
        Dim spareFlagB As Boolean = False
        Dim spareNamesC As String() = New String(1) {}
        Dim spareValuesA As Integer() = New Integer(1) {}
        Dim spareValuesB As Integer() = New Integer(1) {}
        Dim spareValuesC As Integer() = New Integer(1) {}
        Dim spareNamesD As String() = New String(1) {}
        Dim spareCount As Integer = 0
        Dim spareFlagC As Boolean = False
        Dim spareText As String = String.Empty
        Dim found As Boolean = False
        Dim fields As String() = Nothing
        ' Only slots 0 to 2 of the ranking arrays are filled and sorted; the rest keep Nothing and
        ' 0.
        Dim rankedNames As String() = New String(11) {}
        Dim rankedScores As Integer() = New Integer(11) {}
        ' Percentage shares for rank positions 0, 1 and 2, set from one of six patterns once pick
        ' is drawn.
        Dim shares As Double() = New Double(2) {}
        Dim shareTotal As Double = 0
        ' Two separate comparer instances are used, one for the ranking sort and one for the final
        ' sort; each orders the score array passed to it as keys.
        Dim rankComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        Dim remainder As Double = 0
        ' pick is reused: first as the share pattern index, then as the draft that receives the
        ' remainder.
        Dim pick As Integer = 0
        Dim finalNames As String() = New String(2) {}
        Dim finalScores As Double() = New Double(2) {}
        Dim finalComparer As LegacyRecordTables.ReverseCaseInsensitiveComparer = New LegacyRecordTables.ReverseCaseInsensitiveComparer()
        ' Everything from here runs inside one Try, so a bad index, an unparsable number or a
        ' failing call anywhere stops the remaining steps and jumps to the Catch. Earlier writes
        ' to module arrays stay in place.
        Try
            Dim slot As Integer
            ' Five calls run before any processing, each passing a decoded text. The same
            ' ApplyCulture call is used later with labelled values, one call per item.
            ApplyCulture(StringDecoder.GetString(1203480222))
            ApplyCulture(StringDecoder.GetString(1203480222))
            ApplyCulture(StringDecoder.GetString(1203481164))
            ApplyCulture(StringDecoder.GetString(1203480222))
            ApplyCulture(StringDecoder.GetString(1203480222))
            ' Walks categories 0 to 17 and, in each non-empty one, labels 0 to 30. Do…Loop While
            ' runs the body before testing, so index 0 is always visited and the last visited
            ' index equals the bound.
            i = 0
            Do
                ' An empty category skips all 31 of its labels, even non-empty ones.
                If Categories(i) <> String.Empty Then
                    k = 0
                    Do
                        ' Labels are kept only when non-empty, so gaps in Labels(i, k) leave no
                        ' gap in the collected lists.
                        If Labels(i, k) <> String.Empty Then
                            slot = 0
                            ' Finds the first free slot of the four parallel lists and writes
                            ' label, code, note and category together, so they stay aligned by
                            ' slot. If all 401 slots are taken the label is dropped and labelCount
                            ' is not raised. Example: with slots 0 to 4 filled, the next label
                            ' lands in slot 5 and labelCount becomes 6.
                            Do While slot <= 400
                                If labelList(slot) = String.Empty Then
                                    labelList(slot) = Labels(i, k)
                                    codeList(slot) = Codes(i, k)
                                    noteList(slot) = Notes(i, k)
                                    categoryList(slot) = Categories(i)
                                    labelCount += 1
                                    Exit Do
                                End If
                                slot += 1
                            Loop
                        End If
                        k += 1
                    Loop While k <= 30
                End If
                i += 1
            Loop While i <= 17
            ' Scans record entries 0 to 500 for candidate names.
            i = 0
            Do
                ' An entry qualifies when it has a name, its status equals either of two decoded
                ' status texts, and its rating is at least 85; a rating of exactly 85 passes. Or
                ' evaluates both status tests every time.
                If RecordStore.EntryNames(i) <> String.Empty AndAlso (RecordStore.EntryStatuses(i) = StringDecoder.GetString(1203340774) Or RecordStore.EntryStatuses(i) = StringDecoder.GetString(1203344493)) AndAlso RecordStore.EntryRatings(i) >= 85 Then
                    k = 0
                    Do
                        ' Uses the same first-free-slot pattern as above over 26 slots. Duplicate
                        ' names are stored again, so a name can appear more than once and be drawn
                        ' more often later.
                        If candidateKeys(k) = String.Empty Then
                            candidateKeys(k) = RecordStore.EntryNames(i)
                            candidateCount += 1
                            Exit Do
                        End If
                        k += 1
                    Loop While k <= 25
                End If
                i += 1
            Loop While i <= 500
            ' Main scoring pass over drafts 0 to 2. A draft with an empty name, or with DraftFlags
            ' set, keeps whatever widths, heights and tags it had before.
            i = 0
            Do
                ' And does not short-circuit, so DraftFlags(i) is read even when the name is
                ' empty.
                If DraftNames(i) <> String.Empty And Not DraftFlags(i) Then
                    found = False
                    k = 0
                    ' Searches option records 0 to 32 without exiting on a match. If several
                    ' records match the same draft name, the last one's values are the ones left
                    ' in the draft arrays.
                    Do
                        If Options(k) <> String.Empty Then
                            fields = Nothing
                            ' Records are caret-separated. This branch reads fields up to index
                            ' 308, so a matching record with fewer than 309 fields throws
                            ' IndexOutOfRangeException and ends the report in the Catch.
                            fields = Options(k).Split("^")
                            ' The draft name is matched against field 0 joined to field 2 by a
                            ' decoded separator, so DraftNames must hold that combined form. Every
                            ' non-empty option needs at least three fields for this comparison.
                            If DraftNames(i) = fields(0) & StringDecoder.GetString(1203339491) & fields(2) Then
                                found = True
                                ' The three width columns come from three calls with identical
                                ' arguments, taking fields 26, 30, 38, 34 and 4 in that order.
                                ' Whatever CalculateRiskScore returns for each call fills columns
                                ' 0, 1 and 2.
                                DraftWidths(i, 0) = CalculateRiskScore(StringDecoder.GetString(1203481109), fields(26), fields(30), fields(38), fields(34), fields(4), StringDecoder.GetString(1203341508))
                                DraftWidths(i, 1) = CalculateRiskScore(StringDecoder.GetString(1203481109), fields(26), fields(30), fields(38), fields(34), fields(4), StringDecoder.GetString(1203341508))
                                DraftWidths(i, 2) = CalculateRiskScore(StringDecoder.GetString(1203481109), fields(26), fields(30), fields(38), fields(34), fields(4), StringDecoder.GetString(1203341508))
                                ' Maps each width column to a height band: 0–50 draws from
                                ' RandomBetween(20, 40), 51–70 from (45, 60), 71–85 from (65, 80)
                                ' and 86–1000 from (90, 100). A width below 0 or above 1000
                                ' matches no band, so the height keeps its previous value.
                                ' Example: width 72 falls in the third band and gets a height from
                                ' RandomBetween(65, 80).
                                If DraftWidths(i, 0) >= 0 And DraftWidths(i, 0) <= 50 Then
                                    DraftHeights(i, 0) = ScoreHelpers.RandomBetween(20, 40)
                                ElseIf DraftWidths(i, 0) >= 51 And DraftWidths(i, 0) <= 70 Then
                                    DraftHeights(i, 0) = ScoreHelpers.RandomBetween(45, 60)
                                ElseIf DraftWidths(i, 0) >= 71 And DraftWidths(i, 0) <= 85 Then
                                    DraftHeights(i, 0) = ScoreHelpers.RandomBetween(65, 80)
                                ElseIf DraftWidths(i, 0) >= 86 And DraftWidths(i, 0) <= 1000 Then
                                    DraftHeights(i, 0) = ScoreHelpers.RandomBetween(90, 100)
                                End If
                                ' When field 28 parses above 80, each height gets a bonus from
                                ' RandomBetween(1, 8) and is capped at 100. Example: a band value
                                ' of 96 plus 7 gives 103, which becomes 100. CInt throws on text
                                ' that is not a number, which ends the report.
                                If CInt(fields(28)) > 80 Then
                                    DraftHeights(i, 0) += ScoreHelpers.RandomBetween(1, 8)
                                    If DraftHeights(i, 0) > 100 Then
                                        DraftHeights(i, 0) = 100
                                    End If
                                End If
                                ' Same banding and bonus as column 0, applied to width column 1;
                                ' the bonus test parses field 28 again.
                                If DraftWidths(i, 1) >= 0 And DraftWidths(i, 1) <= 50 Then
                                    DraftHeights(i, 1) = ScoreHelpers.RandomBetween(20, 40)
                                ElseIf DraftWidths(i, 1) >= 51 And DraftWidths(i, 1) <= 70 Then
                                    DraftHeights(i, 1) = ScoreHelpers.RandomBetween(45, 60)
                                ElseIf DraftWidths(i, 1) >= 71 And DraftWidths(i, 1) <= 85 Then
                                    DraftHeights(i, 1) = ScoreHelpers.RandomBetween(65, 80)
                                ElseIf DraftWidths(i, 1) >= 86 And DraftWidths(i, 1) <= 1000 Then
                                    DraftHeights(i, 1) = ScoreHelpers.RandomBetween(90, 100)
                                End If
                                If CInt(fields(28)) > 80 Then
                                    DraftHeights(i, 1) += ScoreHelpers.RandomBetween(1, 8)
                                    If DraftHeights(i, 1) > 100 Then
                                        DraftHeights(i, 1) = 100
                                    End If
                                End If
                                ' Same banding and bonus again, for width column 2.
                                If DraftWidths(i, 2) >= 0 And DraftWidths(i, 2) <= 50 Then
                                    DraftHeights(i, 2) = ScoreHelpers.RandomBetween(20, 40)
                                ElseIf DraftWidths(i, 2) >= 51 And DraftWidths(i, 2) <= 70 Then
                                    DraftHeights(i, 2) = ScoreHelpers.RandomBetween(45, 60)
                                ElseIf DraftWidths(i, 2) >= 71 And DraftWidths(i, 2) <= 85 Then
                                    DraftHeights(i, 2) = ScoreHelpers.RandomBetween(65, 80)
                                ElseIf DraftWidths(i, 2) >= 86 And DraftWidths(i, 2) <= 1000 Then
                                    DraftHeights(i, 2) = ScoreHelpers.RandomBetween(90, 100)
                                End If
                                If CInt(fields(28)) > 80 Then
                                    DraftHeights(i, 2) += ScoreHelpers.RandomBetween(1, 8)
                                    If DraftHeights(i, 2) > 100 Then
                                        DraftHeights(i, 2) = 100
                                    End If
                                End If
                                ' pageIndex is still 0 at this point in every pass, because it is
                                ' first changed in the ranking loop after this pass, so the tag
                                ' block always runs here.
                                If pageIndex = 0 Then
                                    ' Tags use only width column 0 and pick message pools by band:
                                    ' 0–35 Quaternary or Quinary, 36–50 Tertiary or Quaternary,
                                    ' 51–75 Secondary or Tertiary, 76–90 Primary or Secondary. In
                                    ' each band, tag j takes the first pool when Selections(j)
                                    ' equals field 308 and the second otherwise. Example: width 60
                                    ' with only Selections(2) matching gives tag 2 from
                                    ' SecondaryMessages and tags 0, 1 and 3 from TertiaryMessages.
                                    If DraftWidths(i, 0) >= 0 And DraftWidths(i, 0) <= 35 Then
                                        If Selections(0) = fields(308) Then
                                            DraftTags(i, 0) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 0) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(1) = fields(308) Then
                                            DraftTags(i, 1) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 1) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(2) = fields(308) Then
                                            DraftTags(i, 2) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 2) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(3) = fields(308) Then
                                            DraftTags(i, 3) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 3) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                    ElseIf DraftWidths(i, 0) >= 36 And DraftWidths(i, 0) <= 50 Then
                                        If Selections(0) = fields(308) Then
                                            DraftTags(i, 0) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 0) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(1) = fields(308) Then
                                            DraftTags(i, 1) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 1) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(2) = fields(308) Then
                                            DraftTags(i, 2) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 2) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(3) = fields(308) Then
                                            DraftTags(i, 3) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 3) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                    ElseIf DraftWidths(i, 0) >= 51 And DraftWidths(i, 0) <= 75 Then
                                        If Selections(0) = fields(308) Then
                                            DraftTags(i, 0) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 0) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(1) = fields(308) Then
                                            DraftTags(i, 1) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 1) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(2) = fields(308) Then
                                            DraftTags(i, 2) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 2) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(3) = fields(308) Then
                                            DraftTags(i, 3) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 3) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                    ElseIf DraftWidths(i, 0) >= 76 And DraftWidths(i, 0) <= 90 Then
                                        If Selections(0) = fields(308) Then
                                            DraftTags(i, 0) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 0) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(1) = fields(308) Then
                                            DraftTags(i, 1) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 1) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(2) = fields(308) Then
                                            DraftTags(i, 2) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 2) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                        If Selections(3) = fields(308) Then
                                            DraftTags(i, 3) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        Else
                                            DraftTags(i, 3) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                    ElseIf DraftWidths(i, 0) >= 91 And DraftWidths(i, 0) <= 1000 Then
                                        ' At 91 to 1000 the Selections test is skipped and all
                                        ' four tags come from PrimaryMessages. A width outside
                                        ' 0–1000 leaves all four tags as they were.
                                        DraftTags(i, 0) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        DraftTags(i, 1) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        DraftTags(i, 2) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        DraftTags(i, 3) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                    End If
                                End If
                            End If
                        End If
                        k += 1
                    Loop While k <= 32
                    ' Falls back to local entries only when no option record matched the draft
                    ' name.
                    If found = False Then
                        found = False
                        k = 0
                        Do
                            ' Searches local entries 0 to 3, matching on plain field 0 with no
                            ' joined second field.
                            If LocalEntries(k) <> String.Empty Then
                                fields = Nothing
                                fields = LocalEntries(k).Split("^")
                                ' Unlike the option search, found is cleared again after each
                                ' match, so the scan continues through all four entries and a
                                ' later match overwrites the earlier values.
                                If DraftNames(i) = fields(0) Then
                                    found = True
                                    ' Local entries use the same scoring shape with fields shifted
                                    ' by four: 22, 26, 34 and 30, no sixth value (Nothing), a
                                    ' different decoded mode text, and PageNames(pageIndex), which
                                    ' is PageNames(0) here, as the first argument.
                                    DraftWidths(i, 0) = CalculateRiskScore(PageNames(pageIndex), fields(22), fields(26), fields(34), fields(30), Nothing, StringDecoder.GetString(1203341519))
                                    DraftWidths(i, 1) = CalculateRiskScore(PageNames(pageIndex), fields(22), fields(26), fields(34), fields(30), Nothing, StringDecoder.GetString(1203341519))
                                    DraftWidths(i, 2) = CalculateRiskScore(PageNames(pageIndex), fields(22), fields(26), fields(34), fields(30), Nothing, StringDecoder.GetString(1203341519))
                                    If DraftWidths(i, 0) >= 0 And DraftWidths(i, 0) <= 50 Then
                                        DraftHeights(i, 0) = ScoreHelpers.RandomBetween(20, 40)
                                    ElseIf DraftWidths(i, 0) >= 51 And DraftWidths(i, 0) <= 70 Then
                                        DraftHeights(i, 0) = ScoreHelpers.RandomBetween(45, 60)
                                    ElseIf DraftWidths(i, 0) >= 71 And DraftWidths(i, 0) <= 85 Then
                                        DraftHeights(i, 0) = ScoreHelpers.RandomBetween(65, 80)
                                    ElseIf DraftWidths(i, 0) >= 86 And DraftWidths(i, 0) <= 1000 Then
                                        DraftHeights(i, 0) = ScoreHelpers.RandomBetween(90, 100)
                                    End If
                                    ' The height bonus for local entries reads field 24 instead of
                                    ' 28; the banding and the cap at 100 are the same.
                                    If CInt(fields(24)) > 80 Then
                                        DraftHeights(i, 0) += ScoreHelpers.RandomBetween(1, 8)
                                        If DraftHeights(i, 0) > 100 Then
                                            DraftHeights(i, 0) = 100
                                        End If
                                    End If
                                    If DraftWidths(i, 1) >= 0 And DraftWidths(i, 1) <= 50 Then
                                        DraftHeights(i, 1) = ScoreHelpers.RandomBetween(20, 40)
                                    ElseIf DraftWidths(i, 1) >= 51 And DraftWidths(i, 1) <= 70 Then
                                        DraftHeights(i, 1) = ScoreHelpers.RandomBetween(45, 60)
                                    ElseIf DraftWidths(i, 1) >= 71 And DraftWidths(i, 1) <= 85 Then
                                        DraftHeights(i, 1) = ScoreHelpers.RandomBetween(65, 80)
                                    ElseIf DraftWidths(i, 1) >= 86 And DraftWidths(i, 1) <= 1000 Then
                                        DraftHeights(i, 1) = ScoreHelpers.RandomBetween(90, 100)
                                    End If
                                    If CInt(fields(24)) > 80 Then
                                        DraftHeights(i, 1) += ScoreHelpers.RandomBetween(1, 8)
                                        If DraftHeights(i, 1) > 100 Then
                                            DraftHeights(i, 1) = 100
                                        End If
                                    End If
                                    If DraftWidths(i, 2) >= 0 And DraftWidths(i, 2) <= 50 Then
                                        DraftHeights(i, 2) = ScoreHelpers.RandomBetween(20, 40)
                                    ElseIf DraftWidths(i, 2) >= 51 And DraftWidths(i, 2) <= 70 Then
                                        DraftHeights(i, 2) = ScoreHelpers.RandomBetween(45, 60)
                                    ElseIf DraftWidths(i, 2) >= 71 And DraftWidths(i, 2) <= 85 Then
                                        DraftHeights(i, 2) = ScoreHelpers.RandomBetween(65, 80)
                                    ElseIf DraftWidths(i, 2) >= 86 And DraftWidths(i, 2) <= 1000 Then
                                        DraftHeights(i, 2) = ScoreHelpers.RandomBetween(90, 100)
                                    End If
                                    If CInt(fields(24)) > 80 Then
                                        DraftHeights(i, 2) += ScoreHelpers.RandomBetween(1, 8)
                                        If DraftHeights(i, 2) > 100 Then
                                            DraftHeights(i, 2) = 100
                                        End If
                                    End If
                                    ' The tag rules match the option branch, but the key compared
                                    ' with Selections is field 290, so a matching local entry
                                    ' needs at least 291 fields.
                                    If pageIndex = 0 Then
                                        If DraftWidths(i, 0) >= 0 And DraftWidths(i, 0) <= 35 Then
                                            If Selections(0) = fields(290) Then
                                                DraftTags(i, 0) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 0) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(1) = fields(290) Then
                                                DraftTags(i, 1) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 1) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(2) = fields(290) Then
                                                DraftTags(i, 2) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 2) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(3) = fields(290) Then
                                                DraftTags(i, 3) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 3) = QuinaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                        ElseIf DraftWidths(i, 0) >= 36 And DraftWidths(i, 0) <= 50 Then
                                            If Selections(0) = fields(290) Then
                                                DraftTags(i, 0) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 0) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(1) = fields(290) Then
                                                DraftTags(i, 1) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 1) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(2) = fields(290) Then
                                                DraftTags(i, 2) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 2) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(3) = fields(290) Then
                                                DraftTags(i, 3) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 3) = QuaternaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                        ElseIf DraftWidths(i, 0) >= 51 And DraftWidths(i, 0) <= 75 Then
                                            If Selections(0) = fields(290) Then
                                                DraftTags(i, 0) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 0) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(1) = fields(290) Then
                                                DraftTags(i, 1) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 1) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(2) = fields(290) Then
                                                DraftTags(i, 2) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 2) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(3) = fields(290) Then
                                                DraftTags(i, 3) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 3) = TertiaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                        ElseIf DraftWidths(i, 0) >= 76 And DraftWidths(i, 0) <= 90 Then
                                            If Selections(0) = fields(290) Then
                                                DraftTags(i, 0) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 0) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(1) = fields(290) Then
                                                DraftTags(i, 1) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 1) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(2) = fields(290) Then
                                                DraftTags(i, 2) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 2) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                            If Selections(3) = fields(290) Then
                                                DraftTags(i, 3) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            Else
                                                DraftTags(i, 3) = SecondaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            End If
                                        ElseIf DraftWidths(i, 0) >= 91 And DraftWidths(i, 0) <= 1000 Then
                                            DraftTags(i, 0) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            DraftTags(i, 1) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            DraftTags(i, 2) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                            DraftTags(i, 3) = PrimaryMessages(ScoreHelpers.RandomBetween(0, 10))
                                        End If
                                    End If
                                    found = False
                                End If
                            End If
                            k += 1
                        Loop While k <= 3
                    End If
                End If
                i += 1
            Loop While i <= 2
            ' Picks one of six share patterns for rank positions 0 to 2. Pattern 4 (35, 30, 25)
            ' sums to 90 and the others to 100; any shortfall in the split is covered later by the
            ' remainder step.
            pick = ScoreHelpers.RandomBetween(0, 5)
            Select Case pick
                Case Is = 0
                    shares(0) = 60
                    shares(1) = 25
                    shares(2) = 15
                Case Is = 1
                    shares(0) = 70
                    shares(1) = 20
                    shares(2) = 10
                Case Is = 2
                    shares(0) = 40
                    shares(1) = 35
                    shares(2) = 25
                Case Is = 3
                    shares(0) = 50
                    shares(1) = 27.5
                    shares(2) = 22.5
                Case Is = 4
                    shares(0) = 35
                    shares(1) = 30
                    shares(2) = 25
                Case Is = 5
                    shares(0) = 40
                    shares(1) = 32
                    shares(2) = 28
            End Select
            ' Builds the ranking: each named draft goes into the first free slot of 0 to 2, in
            ' draft order, with a rank score of width column 0 plus width column 1 minus 100.
            ' Example: widths 80 and 70 give 50, while widths 40 and 30 give -30. pageIndex is
            ' reused here as the slot index.
            i = 0
            Do
                If DraftNames(i) <> String.Empty Then
                    pageIndex = 0
                    Do
                        If rankedNames(pageIndex) = String.Empty Then
                            rankedNames(pageIndex) = DraftNames(i)
                            ' Width column 2 is not part of the rank score.
                            rankedScores(pageIndex) = DraftWidths(i, 0)
                            rankedScores(pageIndex) += DraftWidths(i, 1)
                            rankedScores(pageIndex) -= 100
                            Exit Do
                        End If
                        pageIndex += 1
                    Loop While pageIndex <= 2
                End If
                i += 1
            Loop While i <= 2
            ' Sorts the scores and moves each name with its score. Only the first three slots take
            ' part in the sort. Unfilled slots carry score 0 and a Nothing name.
            Array.Sort(rankedScores, rankedNames, 0, 3, rankComparer)
            ' Each ranked slot i gets shares(i) percent of its rank score, written to the draft
            ' with the same name. Example: with pattern 1 (70, 20, 10) and rank scores 50, 30 and
            ' 20 in slots 0 to 2 after the sort, the drafts receive 35, 6 and 2, so shareTotal is
            ' 43. A negative rank score gives a negative share and lowers shareTotal.
            shareTotal = 0
            i = 0
            Do
                If rankedNames(i) <> String.Empty Then
                    k = 0
                    Do
                        ' The lookup stops at the first draft with that name. When two drafts
                        ' share a name, both ranked slots write to that first draft, the later
                        ' slot overwriting the earlier, and the other draft keeps its old
                        ' DraftScores value.
                        If DraftNames(k) = rankedNames(i) Then
                            DraftScores(k, 0) = (shares(i) * rankedScores(i)) / 100
                            shareTotal += DraftScores(k, 0)
                            Exit Do
                        End If
                        k += 1
                    Loop While k <= 2
                End If
                i += 1
            Loop While i <= 2
            ' Tops the total up to 100 by giving the whole remainder to one draft chosen by
            ' RandomBetween(0, 2), regardless of its rank or whether it has a name. Example: a
            ' shareTotal of 43 leaves 57 for one draft. When shareTotal is 100 or more nothing is
            ' taken away, so the scores can sum above 100.
            remainder = 100 - shareTotal
            pick = 0
            If remainder > 0 Then
                pick = ScoreHelpers.RandomBetween(0, 2)
                DraftScores(pick, 0) += remainder
            End If
            ' Copies the three drafts into the final arrays by first free slot. A draft with an
            ' empty name leaves its slot looking free, so the next draft is written into the same
            ' slot and overwrites its score; the trailing slots then stay Nothing and 0.
            i = 0
            Do
                k = 0
                Do
                    If finalNames(k) = String.Empty Then
                        finalNames(k) = DraftNames(i)
                        finalScores(k) = DraftScores(i, 0)
                        Exit Do
                    End If
                    k += 1
                Loop While k <= 2
                i += 1
            Loop While i <= 2
            ' Sorts the three final scores with the names carried along, in the order the comparer
            ' defines; slot 0 after the sort is taken as the winner.
            Array.Sort(finalScores, finalNames, finalComparer)
            ' CurrentCharacterKey holds the winner's name, which is empty when every draft name is
            ' empty.
            CurrentCharacterKey = finalNames(0)
            i = 0
            Do
                ' The winner's details are set for every draft whose name equals the winner, so
                ' with duplicate names the last such draft decides the values.
                If finalNames(0) = DraftNames(i) Then
                    ' Caption is taken from column 2 of the winner's titles.
                    Caption = DraftTitles(i, 2)
                    ' Draws one stored candidate name at random from the first candidateCount
                    ' slots.
                    ScratchKeyD = candidateKeys(ScoreHelpers.RandomBetween(0, candidateCount - 1))
                    ' ScratchCountA, Height and Depth each get a separate draw from
                    ' RandomBetween(85, 100).
                    ScratchCountA = ScoreHelpers.RandomBetween(85, 100)
                    Height = ScoreHelpers.RandomBetween(85, 100)
                    Depth = ScoreHelpers.RandomBetween(85, 100)
                    found = False
                    k = 0
                    ' Same option search as the scoring pass, but it stops at the first match and
                    ' takes field 308. If no option matches, a decoded default is used instead,
                    ' including when the winner was scored from a local entry.
                    Do
                        If Options(k) <> String.Empty Then
                            fields = Nothing
                            fields = Options(k).Split("^")
                            If DraftNames(i) = fields(0) & StringDecoder.GetString(1203339491) & fields(2) Then
                                ScratchKeyB = fields(308)
                                found = True
                                Exit Do
                            End If
                        End If
                        k += 1
                    Loop While k <= 32
                    If found = False Then
                        ScratchKeyB = StringDecoder.GetString(1203265878)
                    End If
                    ' Translates the key through the Selections-to-ActiveKeys pairing: the first
                    ' Selections slot (0 to 3) equal to the key supplies the ActiveKeys value at
                    ' the same index. If none matches, the key stays as found.
                    k = 0
                    Do
                        If Selections(k) = ScratchKeyB Then
                            ScratchKeyB = ActiveKeys(k)
                            Exit Do
                        End If
                        k += 1
                    Loop While k <= 3
                End If
                i += 1
            Loop While i <= 2
            ' All three archive flags are set on every run that reaches this point.
            ArchiveFlags(0) = True
            ArchiveFlags(1) = True
            ArchiveFlags(2) = True
            ' Appends the winner to the first free Catalog slot (0 to 200) and stores a timestamp
            ' in CatalogCodes at the same index. If all 201 slots are filled, the winner is not
            ' recorded and no error is raised.
            i = 0
            Do
                If Catalog(i) = String.Empty Then
                    Catalog(i) = CurrentCharacterKey
                    ' The timestamp text comes from RecordStore.Now2, formatted with a decoded
                    ' format string under the culture set at the start of the method.
                    CatalogCodes(i) = RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))
                    Exit Do
                End If
                i += 1
            Loop While i <= 200
            ' Emits the report in the order draft 0, 1, 2: width column 0 with a label and suffix,
            ' the four tags, then width columns 1 and 2. The numbers become text through string
            ' joining, so they follow the thread culture. Heights and DraftScores are not part of
            ' these lines.
            ApplyCulture(StringDecoder.GetString(1203481112) & DraftWidths(0, 0) & StringDecoder.GetString(1203282612))
            ApplyCulture(StringDecoder.GetString(1203481151) & DraftTags(0, 0))
            ApplyCulture(StringDecoder.GetString(1203481559) & DraftTags(0, 1))
            ApplyCulture(StringDecoder.GetString(1203481583) & DraftTags(0, 2))
            ApplyCulture(StringDecoder.GetString(1203481479) & DraftTags(0, 3))
            ApplyCulture(StringDecoder.GetString(1203481503) & DraftWidths(0, 1) & StringDecoder.GetString(1203282612))
            ApplyCulture(StringDecoder.GetString(1203481534) & DraftWidths(0, 2) & StringDecoder.GetString(1203282612))
            ' An empty call separates one draft's block from the next.
            ApplyCulture(String.Empty)
            ' Each draft uses its own labels for the width lines, while the four tag labels are
            ' shared across drafts.
            ApplyCulture(StringDecoder.GetString(1203481437) & DraftWidths(1, 0) & StringDecoder.GetString(1203282612))
            ApplyCulture(StringDecoder.GetString(1203481151) & DraftTags(1, 0))
            ApplyCulture(StringDecoder.GetString(1203481559) & DraftTags(1, 1))
            ApplyCulture(StringDecoder.GetString(1203481583) & DraftTags(1, 2))
            ApplyCulture(StringDecoder.GetString(1203481479) & DraftTags(1, 3))
            ApplyCulture(StringDecoder.GetString(1203481468) & DraftWidths(1, 1) & StringDecoder.GetString(1203282612))
            ApplyCulture(StringDecoder.GetString(1203481363) & DraftWidths(1, 2) & StringDecoder.GetString(1203282612))
            ApplyCulture(String.Empty)
            ApplyCulture(StringDecoder.GetString(1203481394) & DraftWidths(2, 0) & StringDecoder.GetString(1203282612))
            ApplyCulture(StringDecoder.GetString(1203481151) & DraftTags(2, 0))
            ApplyCulture(StringDecoder.GetString(1203481559) & DraftTags(2, 1))
            ApplyCulture(StringDecoder.GetString(1203481583) & DraftTags(2, 2))
            ApplyCulture(StringDecoder.GetString(1203481479) & DraftTags(2, 3))
            ApplyCulture(StringDecoder.GetString(1203481809) & DraftWidths(2, 1) & StringDecoder.GetString(1203282612))
            ApplyCulture(StringDecoder.GetString(1203481840) & DraftWidths(2, 2) & StringDecoder.GetString(1203282612))
        Catch ex As Exception
            ' Any exception from the steps above is logged with its message and full text,
            ' including type and stack trace. The method then returns normally, so callers cannot
            ' tell a partial run from a full one.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            ' Resets only local variables; module arrays written above, such as DraftWidths,
            ' DraftScores and Catalog, keep their values. Assigning Nothing to a Boolean sets it
            ' to False.
            i = 0
            k = 0
            pageIndex = 0
            labelList = Nothing
            codeList = Nothing
            noteList = Nothing
            categoryList = Nothing
            labelCount = 0
            spareNamesA = Nothing
            spareNamesB = Nothing
            spareFlagA = Nothing
            candidateKeys = Nothing
            candidateCount = 0
            spareFlagB = False
            spareNamesC = Nothing
            spareValuesA = Nothing
            spareValuesB = Nothing
            spareValuesC = Nothing
            spareNamesD = Nothing
            spareCount = 0
            spareFlagC = Nothing
            spareText = Nothing
            found = Nothing
            fields = Nothing
        End Try
    End Sub
End Module
