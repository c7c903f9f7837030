' Raises three stored stats of one entry row (main, Inte and class) by a randomized percentage,
' visiting the row's 16 columns in order. RollSlotStats works only on the module's shared arrays:
' a column is processed when its property text is set and its PlayerMainIsEmpty flag is True, and
' cardClassProperty then picks one of three branches. Each branch looks up tier bonuses in the
' square-form, card, temp-card, item, phantom or monster tables, adds them to a random base per
' stat, and grows each stored stat by Ceiling(stat × total / 100). That growth is cut down by
' bonusCount for the column and then capped. Results are written back into the same arrays, so a
' second call on the same row grows the already grown values again.
Imports System.Globalization
Imports System.Threading
Partial Module TurnProcessor
#Region "RollSlotStats declarations"
    ''' <summary>
    ''' The card tables RollSlotStats reads and the slot stats it raises, one row per entry slot
    ''' (0 to 200) and one column per pass (0 to 15). Nothing in this program fills them, so every
    ''' slot reads as empty and is left as it is.
    ''' </summary>
    Public Const ITEMPOWER As String = "ITEMPOWER"
    ''' <summary>
    ''' The three marker strings that cardClassProperty(rowIndex, pass) is compared against to
    ''' choose a branch; a qualifying slot whose marker is any other text falls through all three
    ''' tests and is left unchanged.
    ''' </summary>
    Public Const Accessory As String = "Accessory"
    Public Const MonsterCard As String = "MonsterCard"
    ''' <summary>
    ''' VB array bounds are inclusive, so each of these tables has 201 rows and 16 columns and is
    ''' addressed as (rowIndex, pass). propertiesMain gates processing and cardClassProperty chooses
    ''' the branch. playerCardClass, playerAccClass and playerMonsterClass hold the names searched
    ''' for in the card, item and phantom tables.
    ''' </summary>
    Public propertiesMain(200, 15), cardClassProperty(200, 15), playerCardClass(200, 15), playerAccClass(200, 15), playerMonsterClass(200, 15) As String
    ''' <summary>
    ''' A slot is touched only when this is True and its propertiesMain entry is non-empty at the
    ''' same time.
    ''' </summary>
    Public PlayerMainIsEmpty(200, 15) As Boolean
    ''' <summary>
    ''' The three stats this routine grows in place, each read and written at the same (rowIndex,
    ''' pass). After a roll the ITEMPOWER and Accessory branches leave each one at most 100, while
    ''' the MonsterCard branch replaces any value above 100 with a RandomBetween(97, 100) result.
    ''' </summary>
    Public playerMainPropertyDetailsValue(200, 15), playerInteDetailsValue(200, 15), playerClassDetailsValue(200, 15) As Integer
    ''' <summary>
    ''' Per-row values: playerClass says where the row's own class name comes from (1 for the item
    ''' table, 2 for the phantom table), and playerClassIndex is the index read in that table.
    ''' </summary>
    Public playerClass(200), playerClassIndex(200) As Integer
    ''' <summary>
    ''' Per-row strings: playerVitality is matched against squareFormName, and playerTempCardClass
    ''' against cardName for the temp-card bonus, which only the ITEMPOWER branch uses.
    ''' </summary>
    Public playerVitality(200), playerTempCardClass(200) As String
    ''' <summary>
    ''' One cut-down level per column, shared by every row. 0 or below keeps the full boost, 1 or 2
    ''' keep a quarter of it, and above 2 drops it entirely.
    ''' </summary>
    Public bonusCount(15) As Integer
    ''' <summary>
    ''' 271 square-form entries (0 to 270). The lookup stops at the first name equal to
    ''' playerVitality(rowIndex) and tiers its three numbers.
    ''' </summary>
    Public squareFormName(270) As String
    Public squareFormVit(270), squareFormInt(270), squareFormClass(270) As Integer
    ''' <summary>
    ''' Card table with 501 entries, searched by name both for the slot card (playerCardClass) and
    ''' for the row's temp card (playerTempCardClass).
    ''' </summary>
    Public cardName(500) As String
    Public cardVitality(500), cardInte(500), cardClass(500) As Integer
    ''' <summary>
    ''' Inclusive upper index for the scans over allItemName and allItemDesc. A value above 500
    ''' makes a scan that finds no earlier match read past the arrays and throw, which the Catch
    ''' block logs.
    ''' </summary>
    Public itemMaxCount As Integer
    ''' <summary>
    ''' Items are matched by the joined text "name | desc", the same form classname takes when
    ''' playerClass is 1.
    ''' </summary>
    Public allItemName(500), allItemDesc(500) As String
    ''' <summary>
    ''' For the same item index, allItemVit feeds the accessory tiers and allItemMonsterVit feeds
    ''' the monster-card tiers.
    ''' </summary>
    Public allItemVit(500), allItemMonsterVit(500) As Integer
    ''' <summary>
    ''' Inclusive upper index for the phantomName scan in the accessory fallback. Above 500 it
    ''' throws in the same way as itemMaxCount.
    ''' </summary>
    Public cardMaxCount As Integer
    ''' <summary>
    ''' Phantom names serve both as a row's class name when playerClass is 2 and as the fallback
    ''' match for an accessory name not found among the items.
    ''' </summary>
    Public phantomName(500) As String
    Public phantomVitality(500) As Integer
#End Region
#Region "RollSlotStats"
    ''' <summary>
    ''' Walks pass 0 to 15 for the given row and rolls the three stats in place for each qualifying
    ''' slot. rowIndex must be 0 to 200. Any exception, an out-of-range index included, ends the
    ''' whole walk at that slot and is logged through WriteErrorLog, and columns processed before it
    ''' keep their new values.
    ''' </summary>
    Private Sub RollSlotStats(ByVal rowIndex As Integer)

        ' Sets the calling thread's culture and UI culture to en-US with user overrides allowed.
        ' They are not restored, so the change stays on that thread after this call returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        'VT
        Dim pass As Integer = 0
        ' Every three-element array here uses index 0 for the main stat, 1 for Inte and 2 for
        ' class. vtTotalVitality holds the random base for each.
        Dim vtTotalVitality(2) As Integer
        ' itPower, accessoryPower and monsterPower are cleared at the start of each qualifying
        ' slot. smPower is not, so a temp-card bonus found in an earlier column carries into later
        ' ones when its lookup is skipped or finds nothing.
        Dim itPower(2) As Integer
        Dim smPower(2) As Integer
        Dim monsterPower(2) As Integer
        Dim accessoryPower(2) As Integer
        ' Base plus every bonus for one stat. It acts as the percentage by which that stat's
        ' stored value grows.
        Dim totalVitality(2) As Integer
        ' tempVitality holds stat × total and VitalityAd holds the boost. Both are Integer, so
        ' each Double assigned to them is rounded to the nearest whole number, with halves going
        ' to the even neighbour.
        Dim tempVitality As Integer = 0
        Dim VitalityAd As Integer = 0
        ' The row's own class name, used to skip the card lookups when a slot names that same
        ' class. It is declared outside the loop, so when playerClass is neither 1 nor 2 it keeps
        ' whatever an earlier column set, or stays empty on the first.
        Dim classname As String = String.Empty
        ' Set True once an accessory name is found in the item table, which stops the phantom
        ' fallback from running for that slot.
        Dim IsItemNull As Boolean = False
        ' Square-form tier per stat. It is never cleared between columns, so a column whose
        ' square-form search finds no match reuses the previous column's tiers, and it is 0 before
        ' any match.
        Dim squareFormArray(2) As Integer

        Try
            ' The Do ... Loop Until pass > 15 body runs with pass 0 through 15, once each.
            pass = 0
            Do
                ' Both sides of And are evaluated. In VB a Nothing string compares equal to
                ' String.Empty, so an unset property skips the slot just like an empty one.
                If (propertiesMain(rowIndex, pass) <> String.Empty And PlayerMainIsEmpty(rowIndex, pass) = True) Then
                    ' The card bonuses are per slot: a card that matches nothing adds none.
                    Array.Clear(itPower, 0, 3) : Array.Clear(accessoryPower, 0, 3) : Array.Clear(monsterPower, 0, 3)

                    ' Only values 1 and 2 assign classname; any other value leaves it unchanged.
                    If playerClass(rowIndex) = 1 Then
                        ' Built as "name | desc", the same key form the accessory and monster
                        ' lookups use. A slot card whose name equals this exact joined text counts
                        ' as the row's own class.
                        classname = allItemName(playerClassIndex(rowIndex)) & " | " & allItemDesc(playerClassIndex(rowIndex))
                    ElseIf playerClass(rowIndex) = 2 Then
                        ' Phantom classes use the bare name with no description part.
                        classname = phantomName(playerClassIndex(rowIndex))
                    End If


                    ' Exactly one branch runs per slot. The three differ in which extra bonus
                    ' joins the total, and MonsterCard also differs in its card tiers and its
                    ' handling above 100.
                    If cardClassProperty(rowIndex, pass) = ITEMPOWER Then
                        'itempower
                        Dim iPower As Integer = 0
                        ' Linear search over indices 0 to 270. The test runs before the increment,
                        ' so index 270 is checked and 271 is never read.
                        Do
                            If squareFormName(iPower) = playerVitality(rowIndex) Then

                                ' Tiers: 0 to 30 gives 2, 31 to 50 gives 6, 51 to 70 gives 12, 71
                                ' to 80 gives 17, 81 to 90 gives 25, and 91 to 1000 gives 30. A
                                ' value below 0 or above 1000 sets nothing, so the earlier value
                                ' of that element stays.
                                If squareFormVit(iPower) >= 0 And squareFormVit(iPower) <= 30 Then
                                    squareFormArray(0) = 2
                                ElseIf squareFormVit(iPower) >= 31 And squareFormVit(iPower) <= 50 Then
                                    squareFormArray(0) = 6
                                ElseIf squareFormVit(iPower) >= 51 And squareFormVit(iPower) <= 70 Then
                                    squareFormArray(0) = 12
                                ElseIf squareFormVit(iPower) >= 71 And squareFormVit(iPower) <= 80 Then
                                    squareFormArray(0) = 17
                                ElseIf squareFormVit(iPower) >= 81 And squareFormVit(iPower) <= 90 Then
                                    squareFormArray(0) = 25
                                ElseIf squareFormVit(iPower) >= 91 And squareFormVit(iPower) <= 1000 Then
                                    squareFormArray(0) = 30
                                End If
                                ' The same six tiers applied to the Inte number; squareFormInt 45,
                                ' for example, gives 6.
                                If squareFormInt(iPower) >= 0 And squareFormInt(iPower) <= 30 Then
                                    squareFormArray(1) = 2
                                ElseIf squareFormInt(iPower) >= 31 And squareFormInt(iPower) <= 50 Then
                                    squareFormArray(1) = 6
                                ElseIf squareFormInt(iPower) >= 51 And squareFormInt(iPower) <= 70 Then
                                    squareFormArray(1) = 12
                                ElseIf squareFormInt(iPower) >= 71 And squareFormInt(iPower) <= 80 Then
                                    squareFormArray(1) = 17
                                ElseIf squareFormInt(iPower) >= 81 And squareFormInt(iPower) <= 90 Then
                                    squareFormArray(1) = 25
                                ElseIf squareFormInt(iPower) >= 91 And squareFormInt(iPower) <= 1000 Then
                                    squareFormArray(1) = 30
                                End If
                                ' The same six tiers applied to the class number; squareFormClass
                                ' 85 gives 25.
                                If squareFormClass(iPower) >= 0 And squareFormClass(iPower) <= 30 Then
                                    squareFormArray(2) = 2
                                ElseIf squareFormClass(iPower) >= 31 And squareFormClass(iPower) <= 50 Then
                                    squareFormArray(2) = 6
                                ElseIf squareFormClass(iPower) >= 51 And squareFormClass(iPower) <= 70 Then
                                    squareFormArray(2) = 12
                                ElseIf squareFormClass(iPower) >= 71 And squareFormClass(iPower) <= 80 Then
                                    squareFormArray(2) = 17
                                ElseIf squareFormClass(iPower) >= 81 And squareFormClass(iPower) <= 90 Then
                                    squareFormArray(2) = 25
                                ElseIf squareFormClass(iPower) >= 91 And squareFormClass(iPower) <= 1000 Then
                                    squareFormArray(2) = 30
                                End If
                                ' Only the first matching name counts, and any later entry with
                                ' the same name is never read.
                                Exit Do
                            End If
                            ' With no match at all the loop ends after index 270 and
                            ' squareFormArray keeps its previous contents.
                            iPower = iPower + 1
                        Loop Until iPower > 270

                        'skill power
                        Dim sPower As Integer = 0
                        Dim smallPower As Integer = 0
                        ' When the slot card names the row's own class the lookup is skipped, and
                        ' itPower stays at 0 from the clear at the start of the slot.
                        If (playerCardClass(rowIndex, pass) = classname) Then
                        Else
                            ' Searches cardName 0 to 500 inclusive. With no match itPower stays at
                            ' 0.
                            Do
                                If cardName(sPower) = playerCardClass(rowIndex, pass) Then

                                    ' Tiers: 0 to 20 gives 2, 21 to 31 gives 3, 32 to 40 gives 5
                                    ' (31 is taken by the tier before), 41 to 50 gives 10, 51 to
                                    ' 60 gives 15, 61 to 70 gives 20, 71 to 80 gives 27, 81 to 90
                                    ' gives 35, and 91 to 1000 gives 40. For example, cardVitality
                                    ' 31 gives 3 and 32 gives 5.
                                    If cardVitality(sPower) >= 0 And cardVitality(sPower) <= 20 Then
                                        itPower(0) = 2
                                    ElseIf 21 <= cardVitality(sPower) And cardVitality(sPower) <= 31 Then
                                        itPower(0) = 3
                                    ElseIf 31 <= cardVitality(sPower) And cardVitality(sPower) <= 40 Then
                                        itPower(0) = 5
                                    ElseIf 41 <= cardVitality(sPower) And cardVitality(sPower) <= 50 Then
                                        itPower(0) = 10
                                    ElseIf 51 <= cardVitality(sPower) And cardVitality(sPower) <= 60 Then
                                        itPower(0) = 15
                                    ElseIf 61 <= cardVitality(sPower) And cardVitality(sPower) <= 70 Then
                                        itPower(0) = 20
                                    ElseIf 71 <= cardVitality(sPower) And cardVitality(sPower) <= 80 Then
                                        itPower(0) = 27
                                    ElseIf 81 <= cardVitality(sPower) And cardVitality(sPower) <= 90 Then
                                        itPower(0) = 35
                                    ElseIf 91 <= cardVitality(sPower) And cardVitality(sPower) <= 1000 Then
                                        itPower(0) = 40
                                    End If
                                    ' The same nine tiers applied to the card's Inte number.
                                    If cardInte(sPower) >= 0 And cardInte(sPower) <= 20 Then
                                        itPower(1) = 2
                                    ElseIf 21 <= cardInte(sPower) And cardInte(sPower) <= 31 Then
                                        itPower(1) = 3
                                    ElseIf 31 <= cardInte(sPower) And cardInte(sPower) <= 40 Then
                                        itPower(1) = 5
                                    ElseIf 41 <= cardInte(sPower) And cardInte(sPower) <= 50 Then
                                        itPower(1) = 10
                                    ElseIf 51 <= cardInte(sPower) And cardInte(sPower) <= 60 Then
                                        itPower(1) = 15
                                    ElseIf 61 <= cardInte(sPower) And cardInte(sPower) <= 70 Then
                                        itPower(1) = 20
                                    ElseIf 71 <= cardInte(sPower) And cardInte(sPower) <= 80 Then
                                        itPower(1) = 27
                                    ElseIf 81 <= cardInte(sPower) And cardInte(sPower) <= 90 Then
                                        itPower(1) = 35
                                    ElseIf 91 <= cardInte(sPower) And cardInte(sPower) <= 1000 Then
                                        itPower(1) = 40
                                    End If
                                    ' The same nine tiers applied to the card's class number.
                                    If cardClass(sPower) >= 0 And cardClass(sPower) <= 20 Then
                                        itPower(2) = 2
                                    ElseIf 21 <= cardClass(sPower) And cardClass(sPower) <= 31 Then
                                        itPower(2) = 3
                                    ElseIf 31 <= cardClass(sPower) And cardClass(sPower) <= 40 Then
                                        itPower(2) = 5
                                    ElseIf 41 <= cardClass(sPower) And cardClass(sPower) <= 50 Then
                                        itPower(2) = 10
                                    ElseIf 51 <= cardClass(sPower) And cardClass(sPower) <= 60 Then
                                        itPower(2) = 15
                                    ElseIf 61 <= cardClass(sPower) And cardClass(sPower) <= 70 Then
                                        itPower(2) = 20
                                    ElseIf 71 <= cardClass(sPower) And cardClass(sPower) <= 80 Then
                                        itPower(2) = 27
                                    ElseIf 81 <= cardClass(sPower) And cardClass(sPower) <= 90 Then
                                        itPower(2) = 35
                                    ElseIf 91 <= cardClass(sPower) And cardClass(sPower) <= 1000 Then
                                        itPower(2) = 40
                                    End If
                                    ' The first card with the matching name wins.
                                    Exit Do
                                End If
                                sPower = sPower + 1
                            Loop Until sPower > 500
                        End If

                        ' The temp card belongs to the row, not the column, so every ITEMPOWER
                        ' column of the row finds the same card. Skipping the lookup leaves
                        ' smPower as it was.
                        If (playerTempCardClass(rowIndex) = classname) Then

                        Else
                            Do
                                If cardName(smallPower) = playerTempCardClass(rowIndex) Then
                                    ' Temp-card tiers are flatter: 0 to 40 gives 2, 41 to 50 gives
                                    ' 4, 51 to 60 gives 5, 61 to 70 gives 6, 71 to 80 gives 7, 81
                                    ' to 90 gives 9, and 91 to 1000 gives 10. A cardVitality of 65
                                    ' therefore adds 6 here, but 20 through the slot-card table.
                                    If cardVitality(smallPower) >= 0 And cardVitality(smallPower) <= 40 Then
                                        smPower(0) = 2
                                    ElseIf 41 <= cardVitality(smallPower) And cardVitality(smallPower) <= 50 Then
                                        smPower(0) = 4
                                    ElseIf 51 <= cardVitality(smallPower) And cardVitality(smallPower) <= 60 Then
                                        smPower(0) = 5
                                    ElseIf 61 <= cardVitality(smallPower) And cardVitality(smallPower) <= 70 Then
                                        smPower(0) = 6
                                    ElseIf 71 <= cardVitality(smallPower) And cardVitality(smallPower) <= 80 Then
                                        smPower(0) = 7
                                    ElseIf 81 <= cardVitality(smallPower) And cardVitality(smallPower) <= 90 Then
                                        smPower(0) = 9
                                    ElseIf 91 <= cardVitality(smallPower) And cardVitality(smallPower) <= 1000 Then
                                        smPower(0) = 10
                                    End If
                                    ' Same temp-card tiers for Inte.
                                    If cardInte(smallPower) >= 0 And cardInte(smallPower) <= 40 Then
                                        smPower(1) = 2
                                    ElseIf 41 <= cardInte(smallPower) And cardInte(smallPower) <= 50 Then
                                        smPower(1) = 4
                                    ElseIf 51 <= cardInte(smallPower) And cardInte(smallPower) <= 60 Then
                                        smPower(1) = 5
                                    ElseIf 61 <= cardInte(smallPower) And cardInte(smallPower) <= 70 Then
                                        smPower(1) = 6
                                    ElseIf 71 <= cardInte(smallPower) And cardInte(smallPower) <= 80 Then
                                        smPower(1) = 7
                                    ElseIf 81 <= cardInte(smallPower) And cardInte(smallPower) <= 90 Then
                                        smPower(1) = 9
                                    ElseIf 91 <= cardInte(smallPower) And cardInte(smallPower) <= 1000 Then
                                        smPower(1) = 10
                                    End If
                                    ' Same temp-card tiers for class.
                                    If cardClass(smallPower) >= 0 And cardClass(smallPower) <= 40 Then
                                        smPower(2) = 2
                                    ElseIf 41 <= cardClass(smallPower) And cardClass(smallPower) <= 50 Then
                                        smPower(2) = 4
                                    ElseIf 51 <= cardClass(smallPower) And cardClass(smallPower) <= 60 Then
                                        smPower(2) = 5
                                    ElseIf 61 <= cardClass(smallPower) And cardClass(smallPower) <= 70 Then
                                        smPower(2) = 6
                                    ElseIf 71 <= cardClass(smallPower) And cardClass(smallPower) <= 80 Then
                                        smPower(2) = 7
                                    ElseIf 81 <= cardClass(smallPower) And cardClass(smallPower) <= 90 Then
                                        smPower(2) = 9
                                    ElseIf 91 <= cardClass(smallPower) And cardClass(smallPower) <= 1000 Then
                                        smPower(2) = 10
                                    End If
                                    Exit Do
                                End If
                                smallPower = smallPower + 1
                            Loop Until smallPower > 500
                        End If
                        'base value
                        vtTotalVitality(0) = CInt(RandomBetween(5, 20))
                        vtTotalVitality(1) = CInt(RandomBetween(5, 20))
                        vtTotalVitality(2) = CInt(RandomBetween(5, 20))
                        tempVitality = 0
                        VitalityAd = 0
                        ' Worked example: base 12, square-form 6, itPower 10 and smPower 2 give a
                        ' main total of 30.
                        totalVitality(0) = vtTotalVitality(0) + squareFormArray(0) + itPower(0) + smPower(0)
                        totalVitality(1) = vtTotalVitality(1) + squareFormArray(1) + itPower(1) + smPower(1)
                        totalVitality(2) = vtTotalVitality(2) + squareFormArray(2) + itPower(2) + smPower(2)
                        ' The total works as a percentage of the stored value. With a value of 40
                        ' and a total of 30, tempVitality is 1200, the Ceiling of 12.0 is 12, and
                        ' with bonusCount 0 the value becomes 52. A value of 33 gives 990, and 9.9
                        ' rounds up to 10.
                        tempVitality = playerMainPropertyDetailsValue(rowIndex, pass) * totalVitality(0)
                        VitalityAd = Math.Ceiling((tempVitality / 100))
                        ' bonusCount 1 and 2 run the same steps and keep a quarter of the boost:
                        ' 12 becomes 12 − 9.0 = 3.0, stored as 3. For 14 the Double is 3.5, which
                        ' the Integer assignment rounds to 4 before Math.Floor sees it. Above 2
                        ' nothing is added, and 0 or a negative count keeps the whole boost.
                        If bonusCount(pass) > 0 Then
                            If bonusCount(pass) = 1 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) = 2 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) > 2 Then
                                VitalityAd = 0
                            End If
                        End If
                        ' With non-negative inputs the boost is never negative, so the stat only
                        ' grows. A value already above 100 before the roll is pulled back to 100
                        ' as well.
                        playerMainPropertyDetailsValue(rowIndex, pass) = playerMainPropertyDetailsValue(rowIndex, pass) + VitalityAd
                        ' Example: 95 plus a boost of 10 is 105, which is capped at 100.
                        If playerMainPropertyDetailsValue(rowIndex, pass) > 100 Then
                            playerMainPropertyDetailsValue(rowIndex, pass) = 100
                        End If


                        'INTE
                        tempVitality = 0
                        VitalityAd = 0
                        ' As for the main stat, the boost is Ceiling(value × total / 100). Example:
                        ' value 50 and total 28 give 1400, so the boost is 14.
                        tempVitality = playerInteDetailsValue(rowIndex, pass) * totalVitality(1)
                        ' With a stored Inte of 0 the boost is 0 whatever the total, so a stat
                        ' must already be above zero to grow.
                        VitalityAd = Math.Ceiling((tempVitality / 100))
                        ' bonusCount cuts the boost in the same way as for the main stat.
                        If bonusCount(pass) > 0 Then
                            If bonusCount(pass) = 1 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) = 2 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) > 2 Then
                                ' Above 2 the Inte boost is dropped and the stored value stays as
                                ' it was.
                                VitalityAd = 0
                            End If
                        End If
                        ' Capped at 100 just as the main stat is.
                        playerInteDetailsValue(rowIndex, pass) = playerInteDetailsValue(rowIndex, pass) + VitalityAd
                        If playerInteDetailsValue(rowIndex, pass) > 100 Then
                            playerInteDetailsValue(rowIndex, pass) = 100
                        End If


                        'CLASS
                        tempVitality = 0
                        VitalityAd = 0
                        ' Same boost as Inte.
                        tempVitality = playerClassDetailsValue(rowIndex, pass) * totalVitality(2)
                        ' Example: a class value of 60 with a total of 25 gives 1500, so the boost
                        ' is 15 and the result is 75.
                        VitalityAd = Math.Ceiling((tempVitality / 100))
                        If bonusCount(pass) > 0 Then
                            If bonusCount(pass) = 1 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) = 2 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) > 2 Then
                                VitalityAd = 0
                            End If
                        End If
                        ' Capped at 100 in the same way.
                        playerClassDetailsValue(rowIndex, pass) = playerClassDetailsValue(rowIndex, pass) + VitalityAd
                        If playerClassDetailsValue(rowIndex, pass) > 100 Then
                            playerClassDetailsValue(rowIndex, pass) = 100
                        End If

                    ElseIf cardClassProperty(rowIndex, pass) = Accessory Then
                        'accessory
                        Dim iPower As Integer = 0
                        ' Same square-form search and tiers as in the ITEMPOWER branch, including
                        ' reuse of the last tiers when nothing matches.
                        Do
                            If squareFormName(iPower) = playerVitality(rowIndex) Then
                                If squareFormVit(iPower) >= 0 And squareFormVit(iPower) <= 30 Then
                                    squareFormArray(0) = 2
                                ElseIf squareFormVit(iPower) >= 31 And squareFormVit(iPower) <= 50 Then
                                    squareFormArray(0) = 6
                                ElseIf squareFormVit(iPower) >= 51 And squareFormVit(iPower) <= 70 Then
                                    squareFormArray(0) = 12
                                ElseIf squareFormVit(iPower) >= 71 And squareFormVit(iPower) <= 80 Then
                                    squareFormArray(0) = 17
                                ElseIf squareFormVit(iPower) >= 81 And squareFormVit(iPower) <= 90 Then
                                    squareFormArray(0) = 25
                                ElseIf squareFormVit(iPower) >= 91 And squareFormVit(iPower) <= 1000 Then
                                    squareFormArray(0) = 30
                                End If
                                If squareFormInt(iPower) >= 0 And squareFormInt(iPower) <= 30 Then
                                    squareFormArray(1) = 2
                                ElseIf squareFormInt(iPower) >= 31 And squareFormInt(iPower) <= 50 Then
                                    squareFormArray(1) = 6
                                ElseIf squareFormInt(iPower) >= 51 And squareFormInt(iPower) <= 70 Then
                                    squareFormArray(1) = 12
                                ElseIf squareFormInt(iPower) >= 71 And squareFormInt(iPower) <= 80 Then
                                    squareFormArray(1) = 17
                                ElseIf squareFormInt(iPower) >= 81 And squareFormInt(iPower) <= 90 Then
                                    squareFormArray(1) = 25
                                ElseIf squareFormInt(iPower) >= 91 And squareFormInt(iPower) <= 1000 Then
                                    squareFormArray(1) = 30
                                End If
                                If squareFormClass(iPower) >= 0 And squareFormClass(iPower) <= 30 Then
                                    squareFormArray(2) = 2
                                ElseIf squareFormClass(iPower) >= 31 And squareFormClass(iPower) <= 50 Then
                                    squareFormArray(2) = 6
                                ElseIf squareFormClass(iPower) >= 51 And squareFormClass(iPower) <= 70 Then
                                    squareFormArray(2) = 12
                                ElseIf squareFormClass(iPower) >= 71 And squareFormClass(iPower) <= 80 Then
                                    squareFormArray(2) = 17
                                ElseIf squareFormClass(iPower) >= 81 And squareFormClass(iPower) <= 90 Then
                                    squareFormArray(2) = 25
                                ElseIf squareFormClass(iPower) >= 91 And squareFormClass(iPower) <= 1000 Then
                                    squareFormArray(2) = 30
                                End If
                                Exit Do
                            End If
                            iPower = iPower + 1
                        Loop Until iPower > 270


                        ' skill power
                        Dim sPower As Integer = 0
                        Dim smallPower As Integer = 0
                        ' Same slot-card skip rule and the same nine-tier table as in ITEMPOWER.
                        ' No temp-card lookup runs in this branch, and smPower does not enter this
                        ' total.
                        If (playerCardClass(rowIndex, pass) = classname) Then
                        Else
                            Do
                                If cardName(sPower) = playerCardClass(rowIndex, pass) Then
                                    If cardVitality(sPower) >= 0 And cardVitality(sPower) <= 20 Then
                                        itPower(0) = 2
                                    ElseIf 21 <= cardVitality(sPower) And cardVitality(sPower) <= 31 Then
                                        itPower(0) = 3
                                    ElseIf 31 <= cardVitality(sPower) And cardVitality(sPower) <= 40 Then
                                        itPower(0) = 5
                                    ElseIf 41 <= cardVitality(sPower) And cardVitality(sPower) <= 50 Then
                                        itPower(0) = 10
                                    ElseIf 51 <= cardVitality(sPower) And cardVitality(sPower) <= 60 Then
                                        itPower(0) = 15
                                    ElseIf 61 <= cardVitality(sPower) And cardVitality(sPower) <= 70 Then
                                        itPower(0) = 20
                                    ElseIf 71 <= cardVitality(sPower) And cardVitality(sPower) <= 80 Then
                                        itPower(0) = 27
                                    ElseIf 81 <= cardVitality(sPower) And cardVitality(sPower) <= 90 Then
                                        itPower(0) = 35
                                    ElseIf 91 <= cardVitality(sPower) And cardVitality(sPower) <= 1000 Then
                                        itPower(0) = 40
                                    End If
                                    If cardInte(sPower) >= 0 And cardInte(sPower) <= 20 Then
                                        itPower(1) = 2
                                    ElseIf 21 <= cardInte(sPower) And cardInte(sPower) <= 31 Then
                                        itPower(1) = 3
                                    ElseIf 31 <= cardInte(sPower) And cardInte(sPower) <= 40 Then
                                        itPower(1) = 5
                                    ElseIf 41 <= cardInte(sPower) And cardInte(sPower) <= 50 Then
                                        itPower(1) = 10
                                    ElseIf 51 <= cardInte(sPower) And cardInte(sPower) <= 60 Then
                                        itPower(1) = 15
                                    ElseIf 61 <= cardInte(sPower) And cardInte(sPower) <= 70 Then
                                        itPower(1) = 20
                                    ElseIf 71 <= cardInte(sPower) And cardInte(sPower) <= 80 Then
                                        itPower(1) = 27
                                    ElseIf 81 <= cardInte(sPower) And cardInte(sPower) <= 90 Then
                                        itPower(1) = 35
                                    ElseIf 91 <= cardInte(sPower) And cardInte(sPower) <= 1000 Then
                                        itPower(1) = 40
                                    End If
                                    If cardClass(sPower) >= 0 And cardClass(sPower) <= 20 Then
                                        itPower(2) = 2
                                    ElseIf 21 <= cardClass(sPower) And cardClass(sPower) <= 31 Then
                                        itPower(2) = 3
                                    ElseIf 31 <= cardClass(sPower) And cardClass(sPower) <= 40 Then
                                        itPower(2) = 5
                                    ElseIf 41 <= cardClass(sPower) And cardClass(sPower) <= 50 Then
                                        itPower(2) = 10
                                    ElseIf 51 <= cardClass(sPower) And cardClass(sPower) <= 60 Then
                                        itPower(2) = 15
                                    ElseIf 61 <= cardClass(sPower) And cardClass(sPower) <= 70 Then
                                        itPower(2) = 20
                                    ElseIf 71 <= cardClass(sPower) And cardClass(sPower) <= 80 Then
                                        itPower(2) = 27
                                    ElseIf 81 <= cardClass(sPower) And cardClass(sPower) <= 90 Then
                                        itPower(2) = 35
                                    ElseIf 91 <= cardClass(sPower) And cardClass(sPower) <= 1000 Then
                                        itPower(2) = 40
                                    End If
                                    Exit Do

                                End If
                                sPower = sPower + 1
                            Loop Until sPower > 500


                        End If

                        ' accessory
                        If (playerAccClass(rowIndex, pass) <> String.Empty) Then
                            IsItemNull = False
                            ' Scans 0 to itemMaxCount inclusive, passing over empty names, and
                            ' compares the joined "name | desc" text with the accessory name.
                            For i As Integer = 0 To itemMaxCount
                                If (allItemName(i) <> String.Empty) Then
                                    If (allItemName(i) & " | " & allItemDesc(i) = playerAccClass(rowIndex, pass)) Then

                                        ' Up to 90 only index 0 gets a bonus: 0 to 31 gives 2, 32
                                        ' to 50 gives 3, 51 to 60 gives 4, 61 to 70 gives 5, 71 to
                                        ' 80 gives 7, and 81 to 90 gives 9. At 91 to 1000 all
                                        ' three stats get 10. allItemVit 40, for example, adds 3
                                        ' to the main total and nothing to Inte or class.
                                        If allItemVit(i) >= 0 And allItemVit(i) <= 31 Then
                                            accessoryPower(0) = 2
                                            accessoryPower(0) = 2
                                            accessoryPower(0) = 2
                                        ElseIf allItemVit(i) >= 31 And allItemVit(i) <= 50 Then
                                            accessoryPower(0) = 3
                                            accessoryPower(0) = 3
                                            accessoryPower(0) = 3
                                        ElseIf allItemVit(i) >= 51 And allItemVit(i) <= 60 Then
                                            accessoryPower(0) = 4
                                            accessoryPower(0) = 4
                                            accessoryPower(0) = 4
                                        ElseIf allItemVit(i) >= 61 And allItemVit(i) <= 70 Then
                                            accessoryPower(0) = 5
                                            accessoryPower(0) = 5
                                            accessoryPower(0) = 5
                                        ElseIf allItemVit(i) >= 71 And allItemVit(i) <= 80 Then
                                            accessoryPower(0) = 7
                                            accessoryPower(0) = 7
                                            accessoryPower(0) = 7
                                        ElseIf allItemVit(i) >= 81 And allItemVit(i) <= 90 Then
                                            accessoryPower(0) = 9
                                            accessoryPower(0) = 9
                                            accessoryPower(0) = 9
                                        ElseIf allItemVit(i) >= 91 And allItemVit(i) <= 1000 Then
                                            accessoryPower(0) = 10
                                            accessoryPower(1) = 10
                                            accessoryPower(2) = 10
                                        End If
                                        ' Marks the accessory as found so the phantom fallback
                                        ' below does not run.
                                        IsItemNull = True
                                        Exit For
                                    End If
                                End If
                            Next
                            ' Fallback: the accessory name is compared with phantomName alone,
                            ' with no joined description.
                            If (IsItemNull = False) Then
                                For i As Integer = 0 To cardMaxCount
                                    If phantomName(i) <> String.Empty Then
                                        If (phantomName(i) = playerAccClass(rowIndex, pass)) Then
                                            ' Same tier table as the item match, read from
                                            ' phantomVitality.
                                            If phantomVitality(i) >= 0 And phantomVitality(i) <= 31 Then
                                                accessoryPower(0) = 2
                                                accessoryPower(0) = 2
                                                accessoryPower(0) = 2
                                            ElseIf phantomVitality(i) >= 31 And phantomVitality(i) <= 50 Then
                                                accessoryPower(0) = 3
                                                accessoryPower(0) = 3
                                                accessoryPower(0) = 3
                                            ElseIf phantomVitality(i) >= 51 And phantomVitality(i) <= 60 Then
                                                accessoryPower(0) = 4
                                                accessoryPower(0) = 4
                                                accessoryPower(0) = 4
                                            ElseIf phantomVitality(i) >= 61 And phantomVitality(i) <= 70 Then
                                                accessoryPower(0) = 5
                                                accessoryPower(0) = 5
                                                accessoryPower(0) = 5
                                            ElseIf phantomVitality(i) >= 71 And phantomVitality(i) <= 80 Then
                                                accessoryPower(0) = 7
                                                accessoryPower(0) = 7
                                                accessoryPower(0) = 7
                                            ElseIf phantomVitality(i) >= 81 And phantomVitality(i) <= 90 Then
                                                accessoryPower(0) = 9
                                                accessoryPower(0) = 9
                                                accessoryPower(0) = 9
                                            ElseIf phantomVitality(i) >= 91 And phantomVitality(i) <= 1000 Then
                                                accessoryPower(0) = 10
                                                accessoryPower(1) = 10
                                                accessoryPower(2) = 10
                                            End If
                                            ' The first phantom with the matching name wins.
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        End If

                        'base value
                        vtTotalVitality(0) = CInt(RandomBetween(5, 20))
                        vtTotalVitality(1) = CInt(RandomBetween(5, 20))
                        vtTotalVitality(2) = CInt(RandomBetween(5, 20))
                        tempVitality = 0
                        VitalityAd = 0
                        ' Accessory total is base + square-form + slot card + accessory. Example:
                        ' base 10, square-form 12, itPower 5 and accessoryPower 3 give 30 for the
                        ' main stat. Inte and class get an accessory term only from the top tier.
                        totalVitality(0) = vtTotalVitality(0) + squareFormArray(0) + itPower(0) + accessoryPower(0)
                        totalVitality(1) = vtTotalVitality(1) + squareFormArray(1) + itPower(1) + accessoryPower(1)
                        totalVitality(2) = vtTotalVitality(2) + squareFormArray(2) + itPower(2) + accessoryPower(2)
                        ' As for the ITEMPOWER main stat, the boost is Ceiling(value × total / 100).
                        tempVitality = playerMainPropertyDetailsValue(rowIndex, pass) * totalVitality(0)
                        VitalityAd = Math.Ceiling((tempVitality / 100))
                        ' The same bonusCount cut as in the ITEMPOWER branch: a quarter kept for 1
                        ' or 2, nothing above 2.
                        If bonusCount(pass) > 0 Then
                            If bonusCount(pass) = 1 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) = 2 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) > 2 Then
                                VitalityAd = 0
                            End If
                        End If
                        playerMainPropertyDetailsValue(rowIndex, pass) = playerMainPropertyDetailsValue(rowIndex, pass) + VitalityAd
                        ' Capped at 100, as in ITEMPOWER.
                        If playerMainPropertyDetailsValue(rowIndex, pass) > 100 Then
                            playerMainPropertyDetailsValue(rowIndex, pass) = 100
                        End If

                        'INTE
                        tempVitality = 0
                        VitalityAd = 0
                        ' Same boost as the main stat in this branch.
                        tempVitality = playerInteDetailsValue(rowIndex, pass) * totalVitality(1)
                        ' Example: an Inte of 20 with a total of 17 gives 340, which rounds up to
                        ' a boost of 4.
                        VitalityAd = Math.Ceiling((tempVitality / 100))
                        If bonusCount(pass) > 0 Then
                            If bonusCount(pass) = 1 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) = 2 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) > 2 Then
                                VitalityAd = 0
                            End If
                        End If
                        playerInteDetailsValue(rowIndex, pass) = playerInteDetailsValue(rowIndex, pass) + VitalityAd
                        ' Capped at 100 as well.
                        If playerInteDetailsValue(rowIndex, pass) > 100 Then
                            playerInteDetailsValue(rowIndex, pass) = 100
                        End If

                        'class
                        tempVitality = 0
                        VitalityAd = 0
                        ' Same boost as the main stat in this branch.
                        tempVitality = playerClassDetailsValue(rowIndex, pass) * totalVitality(2)
                        ' Same Ceiling(value × total / 100) boost for the class stat.
                        VitalityAd = Math.Ceiling((tempVitality / 100))
                        If bonusCount(pass) > 0 Then
                            If bonusCount(pass) = 1 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) = 2 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) > 2 Then
                                VitalityAd = 0
                            End If
                        End If
                        playerClassDetailsValue(rowIndex, pass) = playerClassDetailsValue(rowIndex, pass) + VitalityAd
                        ' Capped at 100 as well.
                        If playerClassDetailsValue(rowIndex, pass) > 100 Then
                            playerClassDetailsValue(rowIndex, pass) = 100
                        End If

                    ElseIf cardClassProperty(rowIndex, pass) = MonsterCard Then
                        'monstercard
                        Dim iPower As Integer = 0
                        ' The same square-form search and tiers once more.
                        Do
                            If squareFormName(iPower) = playerVitality(rowIndex) Then

                                If squareFormVit(iPower) >= 0 And squareFormVit(iPower) <= 30 Then
                                    squareFormArray(0) = 2
                                ElseIf squareFormVit(iPower) >= 31 And squareFormVit(iPower) <= 50 Then
                                    squareFormArray(0) = 6
                                ElseIf squareFormVit(iPower) >= 51 And squareFormVit(iPower) <= 70 Then
                                    squareFormArray(0) = 12
                                ElseIf squareFormVit(iPower) >= 71 And squareFormVit(iPower) <= 80 Then
                                    squareFormArray(0) = 17
                                ElseIf squareFormVit(iPower) >= 81 And squareFormVit(iPower) <= 90 Then
                                    squareFormArray(0) = 25
                                ElseIf squareFormVit(iPower) >= 91 And squareFormVit(iPower) <= 1000 Then
                                    squareFormArray(0) = 30
                                End If
                                If squareFormInt(iPower) >= 0 And squareFormInt(iPower) <= 30 Then
                                    squareFormArray(1) = 2
                                ElseIf squareFormInt(iPower) >= 31 And squareFormInt(iPower) <= 50 Then
                                    squareFormArray(1) = 6
                                ElseIf squareFormInt(iPower) >= 51 And squareFormInt(iPower) <= 70 Then
                                    squareFormArray(1) = 12
                                ElseIf squareFormInt(iPower) >= 71 And squareFormInt(iPower) <= 80 Then
                                    squareFormArray(1) = 17
                                ElseIf squareFormInt(iPower) >= 81 And squareFormInt(iPower) <= 90 Then
                                    squareFormArray(1) = 25
                                ElseIf squareFormInt(iPower) >= 91 And squareFormInt(iPower) <= 1000 Then
                                    squareFormArray(1) = 30
                                End If
                                If squareFormClass(iPower) >= 0 And squareFormClass(iPower) <= 30 Then
                                    squareFormArray(2) = 2
                                ElseIf squareFormClass(iPower) >= 31 And squareFormClass(iPower) <= 50 Then
                                    squareFormArray(2) = 6
                                ElseIf squareFormClass(iPower) >= 51 And squareFormClass(iPower) <= 70 Then
                                    squareFormArray(2) = 12
                                ElseIf squareFormClass(iPower) >= 71 And squareFormClass(iPower) <= 80 Then
                                    squareFormArray(2) = 17
                                ElseIf squareFormClass(iPower) >= 81 And squareFormClass(iPower) <= 90 Then
                                    squareFormArray(2) = 25
                                ElseIf squareFormClass(iPower) >= 91 And squareFormClass(iPower) <= 1000 Then
                                    squareFormArray(2) = 30
                                End If

                                Exit Do
                            End If
                            iPower = iPower + 1
                        Loop Until iPower > 270


                        'skillpower 
                        Dim sPower As Integer = 0
                        Dim smallPower As Integer = 0
                        ' Same skip rule as in the other branches: a slot card equal to the row's
                        ' class adds nothing.
                        If (playerCardClass(rowIndex, pass) = classname) Then
                        Else
                            Do
                                If cardName(sPower) = playerCardClass(rowIndex, pass) Then
                                    ' The tiers up to 80 match the other branches, but the top two
                                    ' are lower here: 81 to 90 gives 31 and 91 to 1000 gives 35.
                                    If cardVitality(sPower) >= 0 And cardVitality(sPower) <= 20 Then
                                        itPower(0) = 2
                                    ElseIf 21 <= cardVitality(sPower) And cardVitality(sPower) <= 31 Then
                                        itPower(0) = 3
                                    ElseIf 31 <= cardVitality(sPower) And cardVitality(sPower) <= 40 Then
                                        itPower(0) = 5
                                    ElseIf 41 <= cardVitality(sPower) And cardVitality(sPower) <= 50 Then
                                        itPower(0) = 10
                                    ElseIf 51 <= cardVitality(sPower) And cardVitality(sPower) <= 60 Then
                                        itPower(0) = 15
                                    ElseIf 61 <= cardVitality(sPower) And cardVitality(sPower) <= 70 Then
                                        itPower(0) = 20
                                    ElseIf 71 <= cardVitality(sPower) And cardVitality(sPower) <= 80 Then
                                        itPower(0) = 27
                                    ElseIf 81 <= cardVitality(sPower) And cardVitality(sPower) <= 90 Then
                                        itPower(0) = 31
                                    ElseIf 91 <= cardVitality(sPower) And cardVitality(sPower) <= 1000 Then
                                        itPower(0) = 35
                                    End If
                                    If cardInte(sPower) >= 0 And cardInte(sPower) <= 20 Then
                                        itPower(1) = 2
                                    ElseIf 21 <= cardInte(sPower) And cardInte(sPower) <= 31 Then
                                        itPower(1) = 3
                                    ElseIf 31 <= cardInte(sPower) And cardInte(sPower) <= 40 Then
                                        itPower(1) = 5
                                    ElseIf 41 <= cardInte(sPower) And cardInte(sPower) <= 50 Then
                                        itPower(1) = 10
                                    ElseIf 51 <= cardInte(sPower) And cardInte(sPower) <= 60 Then
                                        itPower(1) = 15
                                    ElseIf 61 <= cardInte(sPower) And cardInte(sPower) <= 70 Then
                                        itPower(1) = 20
                                    ElseIf 71 <= cardInte(sPower) And cardInte(sPower) <= 80 Then
                                        itPower(1) = 27
                                    ElseIf 81 <= cardInte(sPower) And cardInte(sPower) <= 90 Then
                                        itPower(1) = 31
                                    ElseIf 91 <= cardInte(sPower) And cardInte(sPower) <= 1000 Then
                                        itPower(1) = 35
                                    End If
                                    If cardClass(sPower) >= 0 And cardClass(sPower) <= 20 Then
                                        itPower(2) = 2
                                    ElseIf 21 <= cardClass(sPower) And cardClass(sPower) <= 31 Then
                                        itPower(2) = 3
                                    ElseIf 31 <= cardClass(sPower) And cardClass(sPower) <= 40 Then
                                        itPower(2) = 5
                                    ElseIf 41 <= cardClass(sPower) And cardClass(sPower) <= 50 Then
                                        itPower(2) = 10
                                    ElseIf 51 <= cardClass(sPower) And cardClass(sPower) <= 60 Then
                                        itPower(2) = 15
                                    ElseIf 61 <= cardClass(sPower) And cardClass(sPower) <= 70 Then
                                        itPower(2) = 20
                                    ElseIf 71 <= cardClass(sPower) And cardClass(sPower) <= 80 Then
                                        itPower(2) = 27
                                    ElseIf 81 <= cardClass(sPower) And cardClass(sPower) <= 90 Then
                                        itPower(2) = 31
                                    ElseIf 91 <= cardClass(sPower) And cardClass(sPower) <= 1000 Then
                                        itPower(2) = 35
                                    End If
                                    Exit Do
                                End If
                                sPower = sPower + 1
                            Loop Until sPower > 500


                        End If

                        '  monster card
                        If (playerMonsterClass(rowIndex, pass) <> String.Empty) Then
                            IsItemNull = False
                            For i As Integer = 0 To itemMaxCount
                                If (allItemName(i) <> String.Empty) Then
                                    ' Same joined "name | desc" key as the accessory lookup,
                                    ' scanned from 0 to itemMaxCount.
                                    If (allItemName(i) & " | " & allItemDesc(i) = playerMonsterClass(rowIndex, pass)) Then

                                        ' Tiers from allItemMonsterVit, all on index 0: 0 to 31
                                        ' gives 2, 32 to 50 gives 4, 51 to 60 gives 6, 61 to 70
                                        ' gives 8, 71 to 80 gives 10, and 81 to 90 gives 13. 91 to
                                        ' 1000 gives 15 on all three stats.
                                        If allItemMonsterVit(i) >= 0 And allItemMonsterVit(i) <= 31 Then
                                            monsterPower(0) = 2
                                            monsterPower(0) = 2
                                            monsterPower(0) = 2
                                        ElseIf allItemMonsterVit(i) >= 31 And allItemMonsterVit(i) <= 50 Then
                                            monsterPower(0) = 4
                                            monsterPower(0) = 4
                                            monsterPower(0) = 4
                                        ElseIf allItemMonsterVit(i) >= 51 And allItemMonsterVit(i) <= 60 Then
                                            monsterPower(0) = 6
                                            monsterPower(0) = 6
                                            monsterPower(0) = 6
                                        ElseIf allItemMonsterVit(i) >= 61 And allItemMonsterVit(i) <= 70 Then
                                            monsterPower(0) = 8
                                            monsterPower(0) = 8
                                            monsterPower(0) = 8
                                        ElseIf allItemMonsterVit(i) >= 71 And allItemMonsterVit(i) <= 80 Then
                                            monsterPower(0) = 10
                                            monsterPower(0) = 10
                                            monsterPower(0) = 10
                                        ElseIf allItemMonsterVit(i) >= 81 And allItemMonsterVit(i) <= 90 Then
                                            monsterPower(0) = 13
                                            monsterPower(0) = 13
                                            monsterPower(0) = 13
                                        ElseIf allItemMonsterVit(i) >= 91 And allItemMonsterVit(i) <= 1000 Then
                                            monsterPower(0) = 15
                                            monsterPower(1) = 15
                                            monsterPower(2) = 15
                                        End If
                                        IsItemNull = True
                                        ' The first matching item wins.
                                        Exit For

                                    End If
                                End If
                            Next
                        End If

                        'base value
                        vtTotalVitality(0) = CInt(RandomBetween(5, 20))
                        vtTotalVitality(1) = CInt(RandomBetween(5, 20))
                        vtTotalVitality(2) = CInt(RandomBetween(5, 20))
                        tempVitality = 0
                        VitalityAd = 0
                        ' Monster total is base + square-form + slot card + monster card, with no
                        ' temp-card or accessory term. Example: 8 + 2 + 3 + 15 gives 28.
                        totalVitality(0) = vtTotalVitality(0) + squareFormArray(0) + itPower(0) + monsterPower(0)
                        totalVitality(1) = vtTotalVitality(1) + squareFormArray(1) + itPower(1) + monsterPower(1)
                        totalVitality(2) = vtTotalVitality(2) + squareFormArray(2) + itPower(2) + monsterPower(2)
                        ' Same boost as the accessory branch.
                        tempVitality = playerMainPropertyDetailsValue(rowIndex, pass) * totalVitality(0)
                        ' Example: a value of 50 with a total of 28 gives 1400, so the boost is
                        ' 14. With bonusCount 1 it would become 3.5, stored as 4.
                        VitalityAd = Math.Ceiling((tempVitality / 100))
                        If bonusCount(pass) > 0 Then
                            If bonusCount(pass) = 1 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) = 2 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) > 2 Then
                                VitalityAd = 0
                            End If
                        End If
                        playerMainPropertyDetailsValue(rowIndex, pass) = playerMainPropertyDetailsValue(rowIndex, pass) + VitalityAd
                        ' Unlike the other branches, a value above 100 is replaced by a
                        ' RandomBetween(97, 100) draw rather than set to 100. A value of exactly
                        ' 100 is kept.
                        If playerMainPropertyDetailsValue(rowIndex, pass) > 100 Then
                            playerMainPropertyDetailsValue(rowIndex, pass) = CInt(RandomBetween(97, 100))
                        End If

                        'INTE
                        tempVitality = 0
                        VitalityAd = 0
                        tempVitality = playerInteDetailsValue(rowIndex, pass) * totalVitality(1)
                        ' Same boost and bonusCount cut as for the main stat.
                        VitalityAd = Math.Ceiling((tempVitality / 100))
                        If bonusCount(pass) > 0 Then
                            If bonusCount(pass) = 1 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) = 2 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) > 2 Then
                                VitalityAd = 0
                            End If
                        End If
                        playerInteDetailsValue(rowIndex, pass) = playerInteDetailsValue(rowIndex, pass) + VitalityAd
                        ' Inte above 100 gets the same random replacement.
                        If playerInteDetailsValue(rowIndex, pass) > 100 Then
                            playerInteDetailsValue(rowIndex, pass) = CInt(RandomBetween(97, 100))
                        End If

                        'CLASS
                        tempVitality = 0
                        VitalityAd = 0
                        tempVitality = playerClassDetailsValue(rowIndex, pass) * totalVitality(2)
                        ' Same boost for the class stat.
                        VitalityAd = Math.Ceiling((tempVitality / 100))
                        If bonusCount(pass) > 0 Then
                            If bonusCount(pass) = 1 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) = 2 Then
                                VitalityAd = VitalityAd - VitalityAd * 75 / 100
                                VitalityAd = Math.Floor(VitalityAd)
                            ElseIf bonusCount(pass) > 2 Then
                                VitalityAd = 0
                            End If
                        End If
                        playerClassDetailsValue(rowIndex, pass) = playerClassDetailsValue(rowIndex, pass) + VitalityAd
                        ' Class above 100 gets the same random replacement.
                        If playerClassDetailsValue(rowIndex, pass) > 100 Then
                            playerClassDetailsValue(rowIndex, pass) = CInt(RandomBetween(97, 100))
                        End If
                    End If


                End If
                ' Runs for skipped slots too, so each column 0 to 15 is visited once per call
                ' unless an exception ends the walk.
                pass = pass + 1
            Loop Until pass > 15
        Catch ex As Exception
            ' The log line holds a fixed prefix, the exception message and its full text. The
            ' exception is not rethrown, so the caller sees a normal return.
            WriteErrorLog("PlayerDal updateSkillPoint " & ex.Message & " | " & ex.ToString)
        Finally
            ' Runs on every exit, normal or after an error, and resets locals that no code outside
            ' this call can see.
            pass = 0
            squareFormArray = Nothing
            vtTotalVitality = Nothing
            itPower = Nothing
            smPower = Nothing
            monsterPower = Nothing
            accessoryPower = Nothing
            totalVitality = Nothing
            tempVitality = 0
            VitalityAd = 0
            classname = Nothing
            IsItemNull = False
        End Try
    End Sub
#End Region

End Module
