' Computes a fee for the record chosen through DataFileImporter when the calculate button is
' clicked, and publishes it through shared class state. DataFileImporter.IntValueThree picks which
' RecordStore tables (Mode1 or Mode2) are read, and DataFileImporter.IntValueTwo selects the entry
' in them, while the player level comes from BatchProcessor once per click. The result lands in
' the FeeB and GrandTotal fields, in SetTextBox17 and in SetLabel02. GrandTotal also takes
' BasePrice2 and Fee as they stand at click time, so those fields must already hold their values
' before this handler runs. Failures inside the calculation are written to the error log instead
' of being raised.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_SingleReleases
    Inherits UserControl


    ''' <summary>
    ''' Handles the calculate click. It maps four stats of the current record to percentages, cuts
    ''' them by the level in playerLevel, applies them to quarters of a 250,000 budget and shows the fee and
    ''' the grand total. Only modes 1 and 2 of DataFileImporter.IntValueThree do anything; any other
    ''' value leaves both displays as they were.
    ''' </summary>
    Private Sub OnCalculateClick(ByVal e As Object, ByVal as1 As RoutedEventArgs) Handles CalculateButton.Click

        ' Both cultures are replaced on the current thread, which for a WPF click handler is the
        ' UI thread. The change persists after this handler returns and affects later
        ' number-to-text conversions on that thread, including the implicit Long-to-String
        ' assignment to SetTextBox17. Passing True lets the user's own regional overrides apply
        ' when that culture is the user's current one.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim add As Long
        Dim kv As Integer
        ' The level is read once, before the Try, and feeds the cut table in whichever mode runs;
        ' an exception thrown by this call is not handled by the Catch below.
        Dim playerLevel As Integer = BatchProcessor.GetStatValue(0, StringDecoder.GetString(1203324663))
        Dim q(3) As Long
        Dim uu As Long = 0
        kv = 0

        ' per is allocated fresh on each click, so its four entries start at 0. A stat below 0
        ' matches no band and leaves its entry at 0, which later makes that quarter's share 0
        ' whatever the level.
        Dim per(3) As Integer
        ' Changing this one value rescales every share proportionally; the bonus floor further
        ' down does not depend on it.
        add = 250000

        Try

            If DataFileImporter.IntValueThree = 1 Then
                ' Bands for the first stat: 0–20 gives 5, 21–40 gives 10, 41–60 gives 25, 61–70
                ' gives 50, 71–80 gives 65, 81–90 gives 85 and 91 or more gives 100. The bands
                ' narrow to ten points above 60. For example, a stat of 75 falls in 71–80 and sets
                ' per(0) to 65.
                If RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) >= 0 And RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) <= 20 Then
                    per(0) = 5
                ElseIf RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) >= 21 And RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) <= 40 Then
                    per(0) = 10
                ElseIf RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) >= 41 And RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) <= 60 Then
                    per(0) = 25
                ElseIf RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) >= 61 And RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) <= 70 Then
                    per(0) = 50
                ElseIf RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) >= 71 And RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) <= 80 Then
                    per(0) = 65
                ElseIf RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) >= 81 And RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) <= 90 Then
                    per(0) = 85
                ElseIf RecordStore.Mode1StatA(DataFileImporter.IntValueTwo) >= 91 Then
                    per(0) = 100
                End If

                ' The same seven bands apply to the second, third and fourth stats, each writing
                ' only its own per slot, so the four lookups are independent and their order does
                ' not matter.
                If RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) >= 0 And RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) <= 20 Then
                    per(1) = 5
                ElseIf RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) >= 21 And RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) <= 40 Then
                    per(1) = 10
                ElseIf RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) >= 41 And RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) <= 60 Then
                    per(1) = 25
                ElseIf RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) >= 61 And RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) <= 70 Then
                    per(1) = 50
                ElseIf RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) >= 71 And RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) <= 80 Then
                    per(1) = 65
                ElseIf RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) >= 81 And RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) <= 90 Then
                    per(1) = 85
                ElseIf RecordStore.Mode1StatB(DataFileImporter.IntValueTwo) >= 91 Then
                    per(1) = 100
                End If

                If RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) >= 0 And RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) <= 20 Then
                    per(2) = 5
                ElseIf RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) >= 21 And RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) <= 40 Then
                    per(2) = 10
                ElseIf RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) >= 41 And RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) <= 60 Then
                    per(2) = 25
                ElseIf RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) >= 61 And RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) <= 70 Then
                    per(2) = 50
                ElseIf RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) >= 71 And RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) <= 80 Then
                    per(2) = 65
                ElseIf RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) >= 81 And RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) <= 90 Then
                    per(2) = 85
                ElseIf RecordStore.Mode1StatC(DataFileImporter.IntValueTwo) >= 91 Then
                    per(2) = 100
                End If

                If RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) >= 0 And RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) <= 20 Then
                    per(3) = 5
                ElseIf RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) >= 21 And RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) <= 40 Then
                    per(3) = 10
                ElseIf RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) >= 41 And RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) <= 60 Then
                    per(3) = 25
                ElseIf RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) >= 61 And RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) <= 70 Then
                    per(3) = 50
                ElseIf RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) >= 71 And RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) <= 80 Then
                    per(3) = 65
                ElseIf RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) >= 81 And RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) <= 90 Then
                    per(3) = 85
                ElseIf RecordStore.Mode1StatD(DataFileImporter.IntValueTwo) >= 91 Then
                    per(3) = 100
                End If


                ' Each branch removes a fixed share of every percentage and rounds up, so any
                ' nonzero entry stays at least 1. For example, playerLevel = 5 with per = 5 gives 5 - 4.75
                ' = 0.25, which rounds up to 1; with per = 100 it gives 5. playerLevel = 85 with per = 85
                ' gives 85 - 8.5 = 76.5, which rounds up to 77. A playerLevel of 91 or more keeps the
                ' percentages unchanged.
                If playerLevel >= 0 And playerLevel <= 20 Then
                    ' Each per is 0, 5, 10, 25, 50, 65, 85 or 100 and every cut is a multiple of
                    ' 5, so per * cut / 100 is always a multiple of 0.25. That value is exact in
                    ' Double, so Math.Ceiling never rounds up because of floating-point noise, and
                    ' the result converts to Integer with no further rounding.
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 95) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 95) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 95) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 95) / 100))
                ElseIf playerLevel >= 21 And playerLevel <= 30 Then
                    ' In branch order, the share of each percentage that is kept is 5%, 10%, 25%,
                    ' 35%, 45%, 60%, 75% and 90%. For example, playerLevel 55 with per 50 gives 50
                    ' - 27.5 = 22.5, rounded up to 23.
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 90) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 90) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 90) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 90) / 100))
                ElseIf playerLevel >= 31 And playerLevel <= 40 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 75) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 75) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 75) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 75) / 100))
                ElseIf playerLevel >= 41 And playerLevel <= 50 Then
                    ' With per 65 and playerLevel 45, 65 - 42.25 = 22.75 rounds up to 23.
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 65) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 65) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 65) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 65) / 100))
                ElseIf playerLevel >= 51 And playerLevel <= 60 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 55) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 55) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 55) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 55) / 100))
                ElseIf playerLevel >= 61 And playerLevel <= 70 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 40) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 40) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 40) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 40) / 100))
                ElseIf playerLevel >= 71 And playerLevel <= 80 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 25) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 25) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 25) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 25) / 100))
                ElseIf playerLevel >= 81 And playerLevel <= 90 Then
                    ' A playerLevel below 0 matches none of these branches, so, like levels of 91
                    ' and above, it leaves the percentages untouched.
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 10) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 10) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 10) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 10) / 100))
                ElseIf playerLevel >= 91 Then

                End If

                ' add / 4 uses floating division, giving 62,500.0, which is stored into the Long
                ' slot. Each slot is then overwritten in place with its scaled share, so q holds
                ' the plain quarters only until the next four lines.
                q(0) = add / 4
                q(1) = add / 4
                q(2) = add / 4
                q(3) = add / 4
                ' Since 62,500 is a multiple of 100, each share is exactly 625 * per with no
                ' rounding; per 77 gives 48,125. The share sum reaches at most 4 * 62,500 =
                ' 250,000, when all four percentages are 100.
                q(0) = (q(0) * per(0)) / 100
                q(1) = (q(1) * per(1)) / 100
                q(2) = (q(2) * per(2)) / 100
                q(3) = (q(3) * per(3)) / 100

                ' FeeB is the sum of the four shares. For example, percentages 1, 5, 77 and 100
                ' give 625 + 3,125 + 48,125 + 62,500 = 114,375; the bonus minimum may raise it.
                FeeB = q(0) + q(1) + q(2) + q(3)

                If DataFileImporter.IntValueThree = 1 Then
                    ' Bonus floor: when the record's bonus is positive, FeeB is raised to 8,000
                    ' per bonus point (800,000 * bonus / 100, rounded up) if it falls short. For
                    ' example, a bonus of 20 sets a floor of 160,000, so a computed 114,375
                    ' becomes 160,000, while 200,000 would stay. A bonus of 0 or less leaves FeeB
                    ' as computed.
                    If RecordStore.Mode1Bonus(DataFileImporter.IntValueTwo) > 0 AndAlso FeeB < Math.Ceiling((800000 * RecordStore.Mode1Bonus(DataFileImporter.IntValueTwo)) / 100) Then
                        FeeB = Math.Ceiling((800000 * RecordStore.Mode1Bonus(DataFileImporter.IntValueTwo)) / 100)
                    End If
                End If

                ' The Long is converted to text implicitly; only the grand total goes through
                ' ScoreHelpers.FormatNumber.
                SetTextBox17.Text = FeeB
                ' GrandTotal combines this click's FeeB with BasePrice2 and Fee as currently held.
                ' Neither of those is recomputed here, so a stale value in either carries straight
                ' into the total. For example, BasePrice2 1,000,000, FeeB 160,000 and Fee 40,000
                ' give 1,200,000.
                GrandTotal = BasePrice2 + FeeB + Fee
                SetLabel02.Content = ScoreHelpers.FormatNumber(GrandTotal)

            ElseIf DataFileImporter.IntValueThree = 2 Then

                ' Mode 2 mirrors mode 1 step for step, reading the Mode2 tables and Mode2Bonus
                ' instead. The bands, level cuts, budget split and bonus floor are written out
                ' again literally, so a change to any of them must be made in both branches to
                ' keep the two modes consistent.
                If RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) >= 0 And RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) <= 20 Then
                    per(0) = 5
                ElseIf RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) >= 21 And RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) <= 40 Then
                    per(0) = 10
                ElseIf RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) >= 41 And RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) <= 60 Then
                    per(0) = 25
                ElseIf RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) >= 61 And RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) <= 70 Then
                    per(0) = 50
                ElseIf RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) >= 71 And RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) <= 80 Then
                    per(0) = 65
                ElseIf RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) >= 81 And RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) <= 90 Then
                    per(0) = 85
                ElseIf RecordStore.Mode2StatA(DataFileImporter.IntValueTwo) >= 91 Then
                    per(0) = 100
                End If

                If RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) >= 0 And RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) <= 20 Then
                    per(1) = 5
                ElseIf RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) >= 21 And RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) <= 40 Then
                    per(1) = 10
                ElseIf RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) >= 41 And RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) <= 60 Then
                    per(1) = 25
                ElseIf RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) >= 61 And RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) <= 70 Then
                    per(1) = 50
                ElseIf RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) >= 71 And RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) <= 80 Then
                    per(1) = 65
                ElseIf RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) >= 81 And RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) <= 90 Then
                    per(1) = 85
                ElseIf RecordStore.Mode2StatB(DataFileImporter.IntValueTwo) >= 91 Then
                    per(1) = 100
                End If

                If RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) >= 0 And RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) <= 20 Then
                    per(2) = 5
                ElseIf RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) >= 21 And RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) <= 40 Then
                    per(2) = 10
                ElseIf RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) >= 41 And RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) <= 60 Then
                    per(2) = 25
                ElseIf RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) >= 61 And RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) <= 70 Then
                    per(2) = 50
                ElseIf RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) >= 71 And RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) <= 80 Then
                    per(2) = 65
                ElseIf RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) >= 81 And RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) <= 90 Then
                    per(2) = 85
                ElseIf RecordStore.Mode2StatC(DataFileImporter.IntValueTwo) >= 91 Then
                    per(2) = 100
                End If

                If RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) >= 0 And RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) <= 20 Then
                    per(3) = 5
                ElseIf RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) >= 21 And RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) <= 40 Then
                    per(3) = 10
                ElseIf RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) >= 41 And RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) <= 60 Then
                    per(3) = 25
                ElseIf RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) >= 61 And RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) <= 70 Then
                    per(3) = 50
                ElseIf RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) >= 71 And RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) <= 80 Then
                    per(3) = 65
                ElseIf RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) >= 81 And RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) <= 90 Then
                    per(3) = 85
                ElseIf RecordStore.Mode2StatD(DataFileImporter.IntValueTwo) >= 91 Then
                    per(3) = 100
                End If


                ' Same level cut as in mode 1. For playerLevel 25, which keeps 10%, per 85 gives
                ' 85 - 76.5 = 8.5, rounded up to 9.
                If playerLevel >= 0 And playerLevel <= 20 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 95) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 95) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 95) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 95) / 100))
                ElseIf playerLevel >= 21 And playerLevel <= 30 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 90) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 90) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 90) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 90) / 100))
                ElseIf playerLevel >= 31 And playerLevel <= 40 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 75) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 75) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 75) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 75) / 100))
                ElseIf playerLevel >= 41 And playerLevel <= 50 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 65) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 65) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 65) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 65) / 100))
                ElseIf playerLevel >= 51 And playerLevel <= 60 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 55) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 55) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 55) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 55) / 100))
                ElseIf playerLevel >= 61 And playerLevel <= 70 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 40) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 40) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 40) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 40) / 100))
                ElseIf playerLevel >= 71 And playerLevel <= 80 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 25) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 25) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 25) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 25) / 100))
                ElseIf playerLevel >= 81 And playerLevel <= 90 Then
                    per(0) = Math.Ceiling(per(0) - ((per(0) * 10) / 100))
                    per(1) = Math.Ceiling(per(1) - ((per(1) * 10) / 100))
                    per(2) = Math.Ceiling(per(2) - ((per(2) * 10) / 100))
                    per(3) = Math.Ceiling(per(3) - ((per(3) * 10) / 100))
                ElseIf playerLevel >= 91 Then

                End If

                q(0) = add / 4
                q(1) = add / 4
                q(2) = add / 4
                q(3) = add / 4
                ' Shares are again 625 * per each; per 9 gives 5,625.
                q(0) = (q(0) * per(0)) / 100
                q(1) = (q(1) * per(1)) / 100
                q(2) = (q(2) * per(2)) / 100
                q(3) = (q(3) * per(3)) / 100

                ' FeeB is overwritten, not accumulated, so a repeat click with the same inputs
                ' yields the same value.
                FeeB = q(0) + q(1) + q(2) + q(3)

                If DataFileImporter.IntValueThree = 2 Then
                    ' Same bonus floor, using Mode2Bonus: a bonus of 5 sets a floor of 40,000, so
                    ' a sum of 30,000 is lifted to 40,000.
                    If RecordStore.Mode2Bonus(DataFileImporter.IntValueTwo) > 0 AndAlso FeeB < Math.Ceiling((800000 * RecordStore.Mode2Bonus(DataFileImporter.IntValueTwo)) / 100) Then
                        FeeB = Math.Ceiling((800000 * RecordStore.Mode2Bonus(DataFileImporter.IntValueTwo)) / 100)
                    End If
                End If

                ' The displays are updated only here and on the mode 1 path. If an exception is
                ' thrown before these lines, both keep their previous contents while FeeB may
                ' already hold the new value.
                SetTextBox17.Text = FeeB
                GrandTotal = BasePrice2 + FeeB + Fee
                SetLabel02.Content = ScoreHelpers.FormatNumber(GrandTotal)
            End If


        Catch ex As Exception
            ' Any exception from the stat lookups, the bonus lookup or the display updates ends
            ' the calculation here. The message and the full ToString, including the stack trace,
            ' are joined with two StringDecoder strings and passed to the error log.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

            ' The Finally runs on both the normal and the logged path. It only resets the
            ' handler's own locals and leaves FeeB, GrandTotal and the displays as they were set.
            playerLevel = Nothing
            uu = Nothing
            add = Nothing
            kv = Nothing
            q = Nothing
            per = Nothing
        End Try

    End Sub

End Class
