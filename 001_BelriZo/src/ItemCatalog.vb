' Holds the program's shared tables as module-level arrays and provides three routines that fill
' or clear them. ResetState clears only the per-slot progress arrays and the run status,
' LoadItemTable writes a fixed table of 47 items from decoded strings, and LoadPageLines fills
' PageLines from a text file. Each routine first sets the current thread's culture and UI culture
' to the same decoded culture name. Each routine also catches its own exceptions and passes them
' to ScoreHelpers.WriteErrorLog instead of rethrowing, so a caller cannot tell a partial run from
' a complete one. The shown code does not require the three routines to be called in any
' particular order.
Option Explicit On

Imports System.IO
Imports System.Globalization

Partial Module ItemCatalog
    ''' <summary>
    ''' These are module-level fields shared by the whole program. ItemNames through ItemLevels are
    ''' indexed by item number 0 to 46, and SlotNames through Orders by slot 0 to 46.
    ''' </summary>
    Public CurrentRow As Integer
    ''' <summary>
    ''' Reset to 0 together with CurrentRow by ResetState; nothing in this module reads or advances
    ''' either value.
    ''' </summary>
    Public Position As Integer
    ''' <summary>
    ''' Every entry is decoded by LoadItemTable, and most of the same decoder ids reappear in Cells,
    ''' so a cell can be matched to an item by comparing it against these names.
    ''' </summary>
    Public ItemNames(46) As String
    Public Captions(46) As String
    ''' <summary>
    ''' The second index is a column from 0 to 4, giving five cells per item. LoadItemTable fills
    ''' each item's cells from column 0 upward without gaps, and only item 3 reaches column 4; a
    ''' cell that is not written there stays Nothing unless something else sets it.
    ''' </summary>
    Public Cells(46, 4) As String
    ''' <summary>
    ''' Every hint that LoadItemTable assigns comes from one of three decoder ids, so the loaded
    ''' table holds at most three distinct hint texts.
    ''' </summary>
    Public Hints(46) As String
    ''' <summary>
    ''' LoadItemTable sets every entry to False, so anything that enables an item must do so after
    ''' loading, and any reload disables all items again.
    ''' </summary>
    Public ItemEnabled(46) As Boolean
    ''' <summary>
    ''' Loaded values range from 0 to 7. Items 21 and 24 are never assigned here, so they stay 0
    ''' unless other code writes them.
    ''' </summary>
    Public ItemLevels(46) As Integer
    Public SlotNames(46) As String
    Public Descriptions(46) As String
    Public Prefixes(46) As String
    Public SlotTags(46) As String
    Public Offsets(46) As Integer
    Public Lengths(46) As Integer
    Public Priorities(46) As Integer
    Public SlotHeaders(46) As String
    Public SlotFooters(46) As String
    Public Notes(46) As String
    Public SlotActive(46) As Boolean
    Public Orders(46) As Integer
    Public LastMessage As String
    Public LastStatus As String
    ''' <summary>
    ''' ResetState assigns Nothing, which for a Long is 0.
    ''' </summary>
    Public ElapsedTicks As Long
    ''' <summary>
    ''' Has 85 slots (0 to 84), unlike the 47-entry tables above. LoadPageLines treats an entry that
    ''' is Nothing or empty as free. ResetState does not clear this array, so repeated loads add to
    ''' what is already stored.
    ''' </summary>
    Public PageLines(84) As String

#Region "Set Compatibility"
    ''' <summary>
    ''' Clears the per-slot progress arrays for slots 0 to 46 and the run status.
    ''' </summary>
    Public Sub ResetState()
        ' The culture is built with useUserOverride True, so the user's own overrides of that
        ' culture's settings apply. The change affects only the calling thread but stays in effect
        ' after this method returns.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim i As Integer

        ' An exception here is logged and not rethrown, so the slots cleared before the failure
        ' stay cleared while the remaining slots keep their old values.
        Try
            CurrentRow = 0
            Position = 0

            ' Only the slot arrays are cleared. ItemNames through ItemLevels and PageLines are
            ' left as they are, so a reset does not force the item table or the page lines to be
            ' reloaded.
            For i = 0 To 46
                SlotNames(i) = Nothing
                Descriptions(i) = Nothing
                Prefixes(i) = Nothing
                SlotTags(i) = Nothing
                Offsets(i) = 0
                Lengths(i) = 0
                Priorities(i) = 0
                SlotHeaders(i) = Nothing
                SlotFooters(i) = Nothing
                Notes(i) = Nothing
                SlotActive(i) = False
                Orders(i) = 0
            Next i

            LastMessage = Nothing
            LastStatus = Nothing
            ElapsedTicks = Nothing
        Catch ex As Exception
            ' The log text is a decoded prefix, the exception message, a decoded separator, and
            ' then the full ToString output including the stack trace. The other two routines use
            ' the same format.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = Nothing
        End Try
    End Sub
#End Region

#Region "Boot"
    ''' <summary>
    ''' Fills items 0 to 46, the same range that ResetState clears. Cells that no item sets here are
    ''' never cleared and keep any earlier value.
    ''' </summary>
    Public Sub LoadItemTable()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        ' All 47 items are written inside one Try. If a decode throws partway through, the items
        ' before that point already hold new values and the items after it keep their old ones.
        Try
            ItemNames(0) = StringDecoder.GetString(1203315324)
            Captions(0) = StringDecoder.GetString(1203288027)
            ' Item 0 names items 41 and 35 in its cells, but neither of those items has cells that
            ' point back.
            Cells(0, 0) = StringDecoder.GetString(1203348659)
            Cells(0, 1) = StringDecoder.GetString(1203348652)
            Hints(0) = StringDecoder.GetString(1203324663)
            ItemEnabled(0) = False
            ItemLevels(0) = 0

            ItemNames(1) = StringDecoder.GetString(1203315129)
            Captions(1) = StringDecoder.GetString(1203288050)
            ' Items 1, 3, 34, 37 and 45 form a group. Each lists the names of the other four, for
            ' example item 1 lists items 34, 45, 37 and 3 in that order.
            Cells(1, 0) = StringDecoder.GetString(1203348516)
            Cells(1, 1) = StringDecoder.GetString(1203315538)
            Cells(1, 2) = StringDecoder.GetString(1203315378)
            Cells(1, 3) = StringDecoder.GetString(1203315023)
            Hints(1) = StringDecoder.GetString(1203324663)
            ItemEnabled(1) = False
            ItemLevels(1) = 0

            ItemNames(2) = StringDecoder.GetString(1203315202)
            Captions(2) = StringDecoder.GetString(1203285580)
            Hints(2) = StringDecoder.GetString(1203324663)
            ItemEnabled(2) = False
            ItemLevels(2) = 1

            ItemNames(3) = StringDecoder.GetString(1203315023)
            Captions(3) = StringDecoder.GetString(1203287671)
            Cells(3, 0) = StringDecoder.GetString(1203315129)
            Cells(3, 1) = StringDecoder.GetString(1203315378)
            Cells(3, 2) = StringDecoder.GetString(1203348516)
            Cells(3, 3) = StringDecoder.GetString(1203315538)
            ' This is the only write to column 4. Here item 3 names item 44, and item 44 names
            ' item 3 in return.
            Cells(3, 4) = StringDecoder.GetString(1203349410)
            Hints(3) = StringDecoder.GetString(1203287936)
            ItemEnabled(3) = False
            ItemLevels(3) = 1

            ItemNames(4) = StringDecoder.GetString(1203348543)
            Captions(4) = StringDecoder.GetString(1203287953)
            Hints(4) = StringDecoder.GetString(1203287936)
            ItemEnabled(4) = False
            ItemLevels(4) = 0

            ItemNames(5) = StringDecoder.GetString(1203348568)
            Captions(5) = StringDecoder.GetString(1203286775)
            ' This cell's decoder id is not one of the ItemNames ids, unlike most of the other
            ' cells.
            Cells(5, 0) = StringDecoder.GetString(1203287973)
            Hints(5) = StringDecoder.GetString(1203287987)
            ItemEnabled(5) = False
            ItemLevels(5) = 1

            ItemNames(6) = StringDecoder.GetString(1203287873)
            Captions(6) = StringDecoder.GetString(1203287894)
            Hints(6) = StringDecoder.GetString(1203324663)
            ItemEnabled(6) = False
            ItemLevels(6) = 0

            ItemNames(7) = StringDecoder.GetString(1203348962)
            Captions(7) = StringDecoder.GetString(1203287909)
            Hints(7) = StringDecoder.GetString(1203287936)
            ItemEnabled(7) = False
            ItemLevels(7) = 0

            ItemNames(8) = StringDecoder.GetString(1203348977)
            Captions(8) = StringDecoder.GetString(1203286530)
            Hints(8) = StringDecoder.GetString(1203324663)
            ItemEnabled(8) = False
            ItemLevels(8) = 0

            ItemNames(9) = StringDecoder.GetString(1203314944)
            Captions(9) = StringDecoder.GetString(1203287913)
            ' Items 9 and 17 each name the other in column 0.
            Cells(9, 0) = StringDecoder.GetString(1203348555)
            Hints(9) = StringDecoder.GetString(1203287987)
            ItemEnabled(9) = False
            ItemLevels(9) = 0

            ItemNames(10) = StringDecoder.GetString(1203348871)
            Captions(10) = StringDecoder.GetString(1203287935)
            Hints(10) = StringDecoder.GetString(1203287987)
            ItemEnabled(10) = False
            ItemLevels(10) = 0

            ItemNames(11) = StringDecoder.GetString(1203348480)
            Captions(11) = StringDecoder.GetString(1203285295)
            ' Items 11, 19, 33 and 42 each list the other three plus item 13. For example, item 11
            ' lists 42, 13, 19 and 33. Item 13 has no cells of its own, so it does not list them
            ' back.
            Cells(11, 0) = StringDecoder.GetString(1203348590)
            Cells(11, 1) = StringDecoder.GetString(1203348898)
            Cells(11, 2) = StringDecoder.GetString(1203315216)
            Cells(11, 3) = StringDecoder.GetString(1203348595)
            Hints(11) = StringDecoder.GetString(1203287987)
            ItemEnabled(11) = False
            ItemLevels(11) = 3

            ItemNames(12) = StringDecoder.GetString(1203348892)
            Captions(12) = StringDecoder.GetString(1203287056)
            ' Items 12, 23 and 25 each name the other two.
            Cells(12, 0) = StringDecoder.GetString(1203348806)
            Cells(12, 1) = StringDecoder.GetString(1203348811)
            Hints(12) = StringDecoder.GetString(1203324663)
            ItemEnabled(12) = False
            ItemLevels(12) = 1

            ItemNames(13) = StringDecoder.GetString(1203348898)
            Captions(13) = StringDecoder.GetString(1203287301)
            Hints(13) = StringDecoder.GetString(1203287987)
            ItemEnabled(13) = False
            ItemLevels(13) = 1

            ItemNames(14) = StringDecoder.GetString(1203348735)
            Captions(14) = StringDecoder.GetString(1203286100)
            Hints(14) = StringDecoder.GetString(1203287936)
            ItemEnabled(14) = False
            ItemLevels(14) = 5

            ItemNames(15) = StringDecoder.GetString(1203314982)
            Captions(15) = StringDecoder.GetString(1203287820)
            Hints(15) = StringDecoder.GetString(1203324663)
            ItemEnabled(15) = False
            ItemLevels(15) = 0

            ItemNames(16) = StringDecoder.GetString(1203348620)
            Captions(16) = StringDecoder.GetString(1203287826)
            Hints(16) = StringDecoder.GetString(1203287987)
            ItemEnabled(16) = False
            ItemLevels(16) = 2

            ItemNames(17) = StringDecoder.GetString(1203348555)
            Captions(17) = StringDecoder.GetString(1203287380)
            Cells(17, 0) = StringDecoder.GetString(1203314944)
            Hints(17) = StringDecoder.GetString(1203287987)
            ItemEnabled(17) = False
            ItemLevels(17) = 1

            ItemNames(18) = StringDecoder.GetString(1203348912)
            Captions(18) = StringDecoder.GetString(1203287847)
            Hints(18) = StringDecoder.GetString(1203287936)
            ItemEnabled(18) = False
            ItemLevels(18) = 0

            ItemNames(19) = StringDecoder.GetString(1203315216)
            Captions(19) = StringDecoder.GetString(1203287862)
            Cells(19, 0) = StringDecoder.GetString(1203348590)
            Cells(19, 1) = StringDecoder.GetString(1203348898)
            Cells(19, 2) = StringDecoder.GetString(1203348480)
            Cells(19, 3) = StringDecoder.GetString(1203348595)
            Hints(19) = StringDecoder.GetString(1203324663)
            ItemEnabled(19) = False
            ItemLevels(19) = 0

            ItemNames(20) = StringDecoder.GetString(1203348502)
            Captions(20) = StringDecoder.GetString(1203286000)
            ' Items 20 and 46 each name the other in column 0.
            Cells(20, 0) = StringDecoder.GetString(1203315552)
            Hints(20) = StringDecoder.GetString(1203287987)
            ItemEnabled(20) = False
            ItemLevels(20) = 7

            ItemNames(21) = StringDecoder.GetString(1203348551)
            Captions(21) = StringDecoder.GetString(1203286579)
            Hints(21) = StringDecoder.GetString(1203287987)
            ' No ItemLevels assignment follows for item 21, so its level keeps whatever value it
            ' had before this call.
            ItemEnabled(21) = False

            ItemNames(22) = StringDecoder.GetString(1203315394)
            Captions(22) = StringDecoder.GetString(1203288262)
            Hints(22) = StringDecoder.GetString(1203287987)
            ItemEnabled(22) = False
            ItemLevels(22) = 0

            ItemNames(23) = StringDecoder.GetString(1203348806)
            Captions(23) = StringDecoder.GetString(1203287103)
            Cells(23, 0) = StringDecoder.GetString(1203348892)
            Cells(23, 1) = StringDecoder.GetString(1203348811)
            Hints(23) = StringDecoder.GetString(1203287936)
            ItemEnabled(23) = False
            ItemLevels(23) = 0

            ItemNames(24) = StringDecoder.GetString(1203315256)
            Captions(24) = StringDecoder.GetString(1203288267)
            Hints(24) = StringDecoder.GetString(1203324663)
            ' As with item 21, ItemLevels(24) is not written, so it keeps its earlier value.
            ItemEnabled(24) = False

            ItemNames(25) = StringDecoder.GetString(1203348811)
            Captions(25) = StringDecoder.GetString(1203288287)
            Cells(25, 0) = StringDecoder.GetString(1203348892)
            Cells(25, 1) = StringDecoder.GetString(1203348806)
            Hints(25) = StringDecoder.GetString(1203287987)
            ItemEnabled(25) = False
            ItemLevels(25) = 0

            ItemNames(26) = StringDecoder.GetString(1203315668)
            ' The name and the caption come from the same decoder id, so they are identical. The
            ' same holds for item 30.
            Captions(26) = StringDecoder.GetString(1203315668)
            Hints(26) = StringDecoder.GetString(1203287987)
            ItemEnabled(26) = False
            ItemLevels(26) = 5

            ItemNames(27) = StringDecoder.GetString(1203348827)
            Captions(27) = StringDecoder.GetString(1203288301)
            Hints(27) = StringDecoder.GetString(1203324663)
            ItemEnabled(27) = False
            ItemLevels(27) = 0

            ItemNames(28) = StringDecoder.GetString(1203348843)
            Captions(28) = StringDecoder.GetString(1203288306)
            Hints(28) = StringDecoder.GetString(1203287987)
            ItemEnabled(28) = False
            ItemLevels(28) = 0

            ItemNames(29) = StringDecoder.GetString(1203348863)
            Captions(29) = StringDecoder.GetString(1203288193)
            Hints(29) = StringDecoder.GetString(1203287936)
            ItemEnabled(29) = False
            ItemLevels(29) = 0

            ItemNames(30) = StringDecoder.GetString(1203315705)
            Captions(30) = StringDecoder.GetString(1203315705)
            Hints(30) = StringDecoder.GetString(1203287987)
            ItemEnabled(30) = False
            ItemLevels(30) = 1

            ItemNames(31) = StringDecoder.GetString(1203315598)
            Captions(31) = StringDecoder.GetString(1203288208)
            Hints(31) = StringDecoder.GetString(1203287936)
            ItemEnabled(31) = False
            ItemLevels(31) = 0

            ItemNames(32) = StringDecoder.GetString(1203348626)
            Captions(32) = StringDecoder.GetString(1203285562)
            ' Item 32 names item 5, but item 5's only cell does not name item 32.
            Cells(32, 0) = StringDecoder.GetString(1203348568)
            Hints(32) = StringDecoder.GetString(1203287987)
            ItemEnabled(32) = False
            ItemLevels(32) = 4

            ItemNames(33) = StringDecoder.GetString(1203348595)
            Captions(33) = StringDecoder.GetString(1203286800)
            Cells(33, 0) = StringDecoder.GetString(1203348590)
            Cells(33, 1) = StringDecoder.GetString(1203348898)
            Cells(33, 2) = StringDecoder.GetString(1203348480)
            Cells(33, 3) = StringDecoder.GetString(1203315216)
            Hints(33) = StringDecoder.GetString(1203287987)
            ItemEnabled(33) = False
            ItemLevels(33) = 3

            ItemNames(34) = StringDecoder.GetString(1203348516)
            Captions(34) = StringDecoder.GetString(1203288224)
            Cells(34, 0) = StringDecoder.GetString(1203315129)
            Cells(34, 1) = StringDecoder.GetString(1203315538)
            Cells(34, 2) = StringDecoder.GetString(1203315378)
            Cells(34, 3) = StringDecoder.GetString(1203315023)
            Hints(34) = StringDecoder.GetString(1203287987)
            ItemEnabled(34) = False
            ItemLevels(34) = 0

            ItemNames(35) = StringDecoder.GetString(1203348652)
            Captions(35) = StringDecoder.GetString(1203288245)
            Hints(35) = StringDecoder.GetString(1203287936)
            ItemEnabled(35) = False
            ItemLevels(35) = 0

            ItemNames(36) = StringDecoder.GetString(1203315615)
            Captions(36) = StringDecoder.GetString(1203288250)
            Hints(36) = StringDecoder.GetString(1203324663)
            ItemEnabled(36) = False
            ItemLevels(36) = 0

            ItemNames(37) = StringDecoder.GetString(1203315378)
            Captions(37) = StringDecoder.GetString(1203287804)
            Cells(37, 0) = StringDecoder.GetString(1203315129)
            Cells(37, 1) = StringDecoder.GetString(1203315538)
            Cells(37, 2) = StringDecoder.GetString(1203348516)
            Cells(37, 3) = StringDecoder.GetString(1203315023)
            Hints(37) = StringDecoder.GetString(1203324663)
            ItemEnabled(37) = False
            ItemLevels(37) = 1

            ItemNames(38) = StringDecoder.GetString(1203315646)
            Captions(38) = StringDecoder.GetString(1203287753)
            Hints(38) = StringDecoder.GetString(1203324663)
            ItemEnabled(38) = False
            ItemLevels(38) = 1

            ItemNames(39) = StringDecoder.GetString(1203315523)
            Captions(39) = StringDecoder.GetString(1203288138)
            Hints(39) = StringDecoder.GetString(1203287936)
            ItemEnabled(39) = False
            ItemLevels(39) = 0

            ItemNames(40) = StringDecoder.GetString(1203348769)
            Captions(40) = StringDecoder.GetString(1203288155)
            Hints(40) = StringDecoder.GetString(1203287936)
            ItemEnabled(40) = False
            ItemLevels(40) = 0

            ItemNames(41) = StringDecoder.GetString(1203348659)
            Captions(41) = StringDecoder.GetString(1203285523)
            Hints(41) = StringDecoder.GetString(1203287987)
            ItemEnabled(41) = False
            ItemLevels(41) = 2

            ItemNames(42) = StringDecoder.GetString(1203348590)
            Captions(42) = StringDecoder.GetString(1203285815)
            Cells(42, 0) = StringDecoder.GetString(1203348595)
            Cells(42, 1) = StringDecoder.GetString(1203348898)
            Cells(42, 2) = StringDecoder.GetString(1203348480)
            Cells(42, 3) = StringDecoder.GetString(1203315216)
            Hints(42) = StringDecoder.GetString(1203287987)
            ItemEnabled(42) = False
            ItemLevels(42) = 5

            ItemNames(43) = StringDecoder.GetString(1203348784)
            Captions(43) = StringDecoder.GetString(1203288171)
            Hints(43) = StringDecoder.GetString(1203287987)
            ItemEnabled(43) = False
            ItemLevels(43) = 2

            ItemNames(44) = StringDecoder.GetString(1203349410)
            Captions(44) = StringDecoder.GetString(1203288190)
            ' This is item 44's side of its pairing with item 3, which names item 44 in column 4.
            Cells(44, 0) = StringDecoder.GetString(1203315023)
            Hints(44) = StringDecoder.GetString(1203287936)
            ItemEnabled(44) = False
            ItemLevels(44) = 1

            ItemNames(45) = StringDecoder.GetString(1203315538)
            Captions(45) = StringDecoder.GetString(1203287449)
            Cells(45, 0) = StringDecoder.GetString(1203315129)
            Cells(45, 1) = StringDecoder.GetString(1203315378)
            Cells(45, 2) = StringDecoder.GetString(1203348516)
            Cells(45, 3) = StringDecoder.GetString(1203315023)
            Hints(45) = StringDecoder.GetString(1203324663)
            ItemEnabled(45) = False
            ItemLevels(45) = 1

            ItemNames(46) = StringDecoder.GetString(1203315552)
            Captions(46) = StringDecoder.GetString(1203285495)
            Cells(46, 0) = StringDecoder.GetString(1203348502)
            Hints(46) = StringDecoder.GetString(1203287987)
            ItemEnabled(46) = False
            ItemLevels(46) = 5
        Catch ex As Exception
            ' Same logging format as ResetState. Because of the single Try, a logged failure here
            ' means the item table may be partly new and partly old.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally

        End Try
    End Sub
#End Region

#Region "Set Content"
    ''' <summary>
    ''' Reads a text file line by line and stores each usable line in the first free PageLines slot,
    ''' from slot 0 upward. Both the scan for a free slot and the split into fields happen once per
    ''' line read.
    ''' </summary>
    Public Sub LoadPageLines()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)

        Dim j As Integer
        Dim temp As String() = Nothing
        j = 0

        Try
            ' The path is built by plain string concatenation, so the decoded name is appended
            ' directly to the base directory string. If the file is missing or unreadable, the
            ' constructor throws, the Catch logs it, and PageLines is left unchanged.
            Using sr As New System.IO.StreamReader(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203288067))
                Dim line As String
                line = sr.ReadLine()

                Do While line IsNot Nothing
                    ' The scan restarts at slot 0 for every line, so entries fill in file order
                    ' and slots filled before this call are skipped rather than overwritten. For
                    ' example, if slots 0 to 2 already hold text, the first file line goes into
                    ' slot 3.
                    j = 0
                    Do
                        ' In Visual Basic, the = operator treats Nothing as equal to String.Empty,
                        ' so slots that were never assigned count as free as well.
                        If PageLines(j) = String.Empty Then
                            temp = line.Split(","c)
                            ' Only the first two comma fields are kept, joined by a decoded
                            ' separator, and any later fields are ignored. A line with no comma
                            ' is skipped and the load goes on with the next line.
                            If temp.Length < 2 Then Exit Do
                            ' Example: the line "a,b,c" splits into three fields and is stored as
                            ' "a", then the separator, then "b"; the "c" field is dropped.
                            PageLines(j) = temp(0) & StringDecoder.GetString(1203355583) & temp(1)
                            Exit Do
                        Else
                            j += 1
                        End If
                    Loop While j <= 84
                    line = sr.ReadLine()
                Loop
                sr.Dispose()
            End Using
        Catch ex As Exception
            ' If an exception occurs partway through the file, the lines already stored stay in
            ' PageLines and the rest of the file is not read.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            j = Nothing
            temp = Nothing
        End Try
    End Sub
#End Region

End Module
