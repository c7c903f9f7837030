' Builds in-memory data in the shared RecordStore arrays. LoadConfiguration reads a text file
' beside the application into parallel name/value arrays. GenerateScenario creates randomised
' associate records, then hands unclaimed assets and deposits to associates, five slots each. Both
' routines set the thread culture first, so dates and numbers are parsed the same way;
' GenerateScenario depends on the counts and name lists already in RecordStore.
Imports System.Threading.Thread
Imports System.Globalization

Module DataSeeder

    Public Sub LoadConfiguration()

        ' The culture is set before any parsing so that later conversions such as CDate read text
        ' the same way on every machine; True keeps user overrides of that culture.
        CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim configFile As String
        Try
            configFile = AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203298428)
            If System.IO.File.Exists(configFile) Then
                Dim lines As List(Of String) = New List(Of String)()

                Using reader As New System.IO.StreamReader(configFile)
                    Dim line As String = reader.ReadLine()

                    While line IsNot Nothing
                        lines.Add(line)
                        line = reader.ReadLine()
                    End While
                End Using

                Dim i As Int32
                For i = 0 To lines.Count - 1
                    ' Blank lines are skipped and take no slot.
                    If lines(i).ToString <> String.Empty Then
                        Dim lineParts As String()
                        Dim loaded As String = lines(i)
                        Dim separator As Char() = New [Char]() {"#"c}

                        ' A line must split into at least three parts on "#": part 0 is the name
                        ' and part 2 the value, while part 1 is never read. A shorter line throws,
                        ' which the Catch logs, and the remaining lines are not loaded.
                        lineParts = loaded.Split(separator)

                        ' Each entry goes into the first free slot among 0 to 200. A name that
                        ' repeats gets a second slot, and once every slot is full further lines
                        ' are dropped. Unset array entries are Nothing, which VB treats as equal
                        ' to String.Empty, so they count as free.
                        For j As Int32 = 0 To 200
                            If RecordStore.configNames(j) = String.Empty Then
                                RecordStore.configNames(j) = lineParts(0)
                                RecordStore.configValues(j) = lineParts(2)
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString())
        Finally
            configFile = Nothing
        End Try
    End Sub


    Public Sub GenerateScenario()

        CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim d, s, t As Int32
        Dim resourceIndex As Int32 = 0
        Dim assetIndex As Int32 = 0
        Dim variableA As Int32 = 0
        ' The associate count is a fifth plus a tenth of all assets and deposits. For example,
        ' nROK=40 and nDeep=10 give 50/5 + 50*10/100 = 15, and the loop from 0 to 15 creates 16
        ' associates. CInt rounds the fractional sum, so 7 gives 1.4+0.7=2.1, which becomes 2.
        Dim lastAssociate As Int32 = CInt((RecordStore.nROK + RecordStore.nDeep) / 5 + (RecordStore.nROK + RecordStore.nDeep) * 10 / 100)

        s = 0
        t = 0
        d = 0

        Try
            For a As Int32 = 0 To lastAssociate
                d = 0
                ' The choice between the two branches picks both the name list used for the first
                ' part and the affSex label.
                d = ScoreHelpers.RandomBetween(1, 2)

                If d = 1 Then
                    s = ScoreHelpers.RandomBetween(0, RecordStore.fa - 1)
                    RecordStore.affName(a) = RecordStore.Telo(s)
                    t = ScoreHelpers.RandomBetween(0, RecordStore.Fname_s - 1)
                    RecordStore.affName(a) = RecordStore.affName(a) + StringDecoder.GetString(1203339491) + RecordStore.Fname_s_b(t)
                    RecordStore.affSex(a) = StringDecoder.GetString(1203307816)
                ElseIf d = 2 Then
                    s = ScoreHelpers.RandomBetween(0, RecordStore.ma - 1)
                    RecordStore.affName(a) = RecordStore.Telu(s)
                    t = ScoreHelpers.RandomBetween(0, RecordStore.Fname_s - 1)
                    RecordStore.affName(a) = RecordStore.affName(a) + StringDecoder.GetString(1203339491) + RecordStore.Fname_s_b(t)
                    RecordStore.affSex(a) = StringDecoder.GetString(1203311156)
                End If


                ' The birth date is text: one formatted part of Now2, a separator, and the number
                ' from a second formatted part of Now2 minus a random 30 to 55. CDate then parses
                ' it under the culture set above.
                RecordStore.affBorn(a) = CDate(RecordStore.Now2.ToString(StringDecoder.GetString(1203341104)) + StringDecoder.GetString(1203311224) + CStr(CInt(RecordStore.Now2.ToString(StringDecoder.GetString(1203341465))) - ScoreHelpers.RandomBetween(30, 55)))
                d = ScoreHelpers.RandomBetween(1, 12)

                ' The buckets weight the choice toward LabelsC: 1 to 5 and 6 to 8 draw from it
                ' with different ranges.
                Select Case d
                    Case 1 To 5
                        RecordStore.affEdu(a) = ScoreHelpers.LabelsC(ScoreHelpers.RandomBetween(0, 7))
                    Case 6 To 8
                        RecordStore.affEdu(a) = ScoreHelpers.LabelsC(ScoreHelpers.RandomBetween(0, 14))
                    Case 9 To 10
                        RecordStore.affEdu(a) = ScoreHelpers.LabelsB(ScoreHelpers.RandomBetween(0, 3))
                    Case 11 To 12
                        RecordStore.affEdu(a) = ScoreHelpers.LabelsD(ScoreHelpers.RandomBetween(0, 11))
                End Select


                d = ScoreHelpers.RandomBetween(1, 10)
                ' Each bucket gives a trait profile with its own score ranges. affSpy is always 0
                ' here.
                Select Case d
                    Case 1 To 3
                        RecordStore.affAggressive(a) = ScoreHelpers.RandomBetween(45, 100)
                        RecordStore.affConformist(a) = ScoreHelpers.RandomBetween(5, 60)
                        RecordStore.affHelpful(a) = ScoreHelpers.RandomBetween(55, 100)
                        RecordStore.affMaterialistic(a) = ScoreHelpers.RandomBetween(5, 10)
                        RecordStore.affSpy(a) = 0
                    Case 4 To 6
                        RecordStore.affAggressive(a) = ScoreHelpers.RandomBetween(25, 90)
                        RecordStore.affConformist(a) = ScoreHelpers.RandomBetween(15, 75)
                        RecordStore.affHelpful(a) = ScoreHelpers.RandomBetween(45, 90)
                        RecordStore.affMaterialistic(a) = ScoreHelpers.RandomBetween(5, 8)
                        RecordStore.affSpy(a) = 0
                    Case 7 To 9
                        RecordStore.affAggressive(a) = ScoreHelpers.RandomBetween(25, 85)
                        RecordStore.affConformist(a) = ScoreHelpers.RandomBetween(30, 90)
                        RecordStore.affHelpful(a) = ScoreHelpers.RandomBetween(25, 70)
                        RecordStore.affMaterialistic(a) = ScoreHelpers.RandomBetween(4, 6)
                        RecordStore.affSpy(a) = 0
                    Case 10 To 12
                        RecordStore.affAggressive(a) = ScoreHelpers.RandomBetween(15, 75)
                        RecordStore.affConformist(a) = ScoreHelpers.RandomBetween(55, 100)
                        RecordStore.affHelpful(a) = ScoreHelpers.RandomBetween(10, 50)
                        RecordStore.affMaterialistic(a) = ScoreHelpers.RandomBetween(1, 4)
                        RecordStore.affSpy(a) = 0
                End Select
            Next

            ' Each asset that has a name and no holder is given to the first named associate who
            ' still has an empty slot among their five. Associates fill in order, so assets 0 to 4
            ' go to associate 0 and asset 5 goes to associate 1.
            For i As Int32 = 0 To RecordStore.nROK
                ' resourceNum doubles as the "already assigned" marker, so calling this again does
                ' not reassign assets that already have a holder.
                If RecordStore.assetName(i) <> String.Empty And RecordStore.resourceNum(i) = String.Empty Then
                    For a As Int32 = 0 To 1500
                        If RecordStore.affName(a) <> String.Empty Then
                            For n As Int32 = 0 To 4
                                If RecordStore.resourceAlloc(a, n) = String.Empty Then
                                    RecordStore.resourceAlloc(a, n) = RecordStore.assetName(i) + StringDecoder.GetString(1203339491) + RecordStore.assetValue(i)
                                    RecordStore.resourceNum(i) = RecordStore.affName(a)
                                    Exit For
                                End If
                            Next
                            ' Once the asset has a holder, the scan over associates stops, so each
                            ' asset is placed once.
                            If RecordStore.resourceNum(i) <> String.Empty Then Exit For
                        End If
                    Next
                End If
            Next

            ' Deposits use the same five slots per associate, so they land only in slots the asset
            ' pass left empty. If every slot in the scanned range is full, depositTO stays empty.
            For z As Int32 = 0 To RecordStore.nDeep
                If RecordStore.depositFO(z) <> String.Empty And RecordStore.depositTO(z) = String.Empty Then
                    For a As Int32 = 0 To 1500
                        If RecordStore.affName(a) <> String.Empty Then
                            For n As Int32 = 0 To 4
                                If RecordStore.resourceAlloc(a, n) = String.Empty Then
                                    RecordStore.resourceAlloc(a, n) = RecordStore.depositFO(z)
                                    RecordStore.depositTO(z) = RecordStore.affName(a)
                                    Exit For
                                End If
                            Next
                            If RecordStore.depositTO(z) <> String.Empty Then Exit For
                        End If
                    Next
                End If
            Next

        Finally

            resourceIndex = 0
            assetIndex = 0
            variableA = 0
            lastAssociate = 0
            s = 0
            t = 0
            d = 0

        End Try

    End Sub

End Module
