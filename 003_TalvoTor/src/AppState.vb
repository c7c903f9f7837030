Option Explicit On
Option Strict On

''' <summary>
''' Every member of a Module is Shared, so all initializers and array allocations below run together
''' in its type initializer, in textual order, before any member is first used. An exception there,
''' including OutOfMemoryException, surfaces as TypeInitializationException, and every later access
''' to AppState in the same AppDomain throws again. The large tables worked out below come to about
''' 72 MB on a 64-bit process before any string is stored.
''' </summary>
Module AppState
    ''' <summary>
    ''' Record is a value type. Copying Records(i) into a local or a For Each variable copies it, so
    ''' changes to that copy's Key, Value, Label or Rank never reach the array. Write through
    ''' Records(i).Key instead. Tags, Aliases and Notes are array references, so a copy shares them:
    ''' changing copy.Tags(0) changes the element in the array. In a new Record these three are
    ''' Nothing, not empty, so reading .Length on them throws NullReferenceException.
    ''' </summary>
    Public Structure Record
        ''' <summary>
        ''' Key starts as Nothing in every element, including each slot added when Records is
        ''' ReDim'd; ReDim Preserve keeps the old elements' fields and leaves only the new slots
        ''' empty.
        ''' </summary>
        Public Key As String
        ''' <summary>
        ''' VB's = treats a Value of Nothing as equal to "", but String.Equals(Value, "") returns
        ''' False for Nothing, so the two comparison styles can disagree on a fresh Record.
        ''' </summary>
        Public Value As String
        ''' <summary>
        ''' Under Option Compare Binary, the default, comparing Label with = is case-sensitive, so
        ''' "a" and "A" differ, while StrComp with CompareMethod.Text treats them alike.
        ''' </summary>
        Public Label As String
        ''' <summary>
        ''' Rank starts at 0, so an unset Record cannot be told from one ranked 0. Sorting Records
        ''' by Rank with Array.Sort moves whole structure copies, and their Tags, Aliases and Notes
        ''' references move with them.
        ''' </summary>
        Public Rank As Integer
        ''' <summary>
        ''' Assigning a new array to a copy, as in copy.Tags = New String(2) {}, changes only the
        ''' copy's reference. Writing copy.Tags(0) changes the array that the element also points
        ''' to.
        ''' </summary>
        Public Tags() As String
        ''' <summary>
        ''' Aliases follows the same rule: ReDim Preserve on a copy's Aliases gives that copy a new
        ''' array and leaves the array element's Aliases untouched.
        ''' </summary>
        Public Aliases() As String
        ''' <summary>
        ''' Assigning Records(i).Notes = someArray writes the element in place, because the target
        ''' is the array slot itself and not a local copy.
        ''' </summary>
        Public Notes() As String
    End Structure

    ''' <summary>
    ''' String fields and array elements start as Nothing, not as this value. VB's = and &lt;&gt;
    ''' treat Nothing and "" as equal, but .Length, .Trim and other instance calls on Nothing throw
    ''' NullReferenceException. String.IsNullOrEmpty covers both cases.
    ''' </summary>
    Public EmptyText As String = String.Empty
    ''' <summary>
    ''' Records is declared without bounds, so it stays Nothing until it is assigned or ReDim'd.
    ''' Until then, Records.Length throws NullReferenceException.
    ''' </summary>
    Public Records() As Record
    ''' <summary>
    ''' LineText1 runs 0 to 200, 201 entries. Every Line array in this module has the same first
    ''' bound, so an index valid for one Line array is valid for all of them.
    ''' </summary>
    Public LineText1(200) As String
    ''' <summary>
    ''' In VB the number in each bound is the last index, not the count. Here (200, 1000) gives 201
    ''' × 1001 = 201,201 elements, all Nothing. Every array in this module follows that rule: X(n)
    ''' has n + 1 elements, 0 to n.
    ''' </summary>
    Public LineTextTable1(200, 1000) As String
    ''' <summary>
    ''' In VB.NET one As clause types every name before it, so all three are String and not only
    ''' CurrentText3. The same holds for every comma list of arrays below, such as ListText1 and
    ''' ListText2.
    ''' </summary>
    Public CurrentText1, CurrentText2, CurrentText3 As String
    ''' <summary>
    ''' This call runs inside the type initializer, before any array declared after it is allocated.
    ''' If StringTable.cka reads one of those AppState fields, it sees Nothing. If the call throws,
    ''' the whole module becomes unusable.
    ''' </summary>
    Public DefaultText As String = StringTable.cka(2107433669)
    ''' <summary>
    ''' This object holds no data and can only serve as a lock target. A lock has effect only if
    ''' every thread touching the shared state locks this same instance.
    ''' </summary>
    Public SyncRoot As Object = New Object
    ''' <summary>
    ''' The array has 100,001 references, which is 800,008 bytes on 64-bit. That is above the
    ''' 85,000-byte limit, so it lives on the large object heap, which .NET Framework 4.0 does not
    ''' compact.
    ''' </summary>
    Public BufferText1(100000) As String
    ''' <summary>
    ''' The List arrays all run 0 to 1000, which is 1001 entries. List arrays indexed together stay
    ''' in range up to 1000, and index 1001 throws IndexOutOfRangeException in each of them.
    ''' </summary>
    Public ListText1(1000), ListText2(1000) As String
    Public CurrentFlag1 As Boolean
    Public CurrentText4 As String
    ''' <summary>
    ''' These four start at 2000, 99, 50 and 1, and CurrentNumber14 further down also starts at
    ''' 2000. Any scalar without an initializer starts at 0, False, Nothing or Date.MinValue.
    ''' </summary>
    Public CurrentNumber1 As Integer = 2000
    ''' <summary>
    ''' StringTable.cka runs before this initializer, so if it reads CurrentNumber2 it sees 0, not
    ''' 99.
    ''' </summary>
    Public CurrentNumber2 As Integer = 99
    ''' <summary>
    ''' Dividing an Integer with / gives a Double: 50 / 4 = 12.5. Storing that back needs CInt,
    ''' which rounds half to even and gives 12. The \ operator gives 12 directly.
    ''' </summary>
    Public CurrentNumber3 As Integer = 50
    ''' <summary>
    ''' Date fields and elements start at Date.MinValue, which is 1/1/0001 00:00. VB's Nothing for a
    ''' Date is that same value, so d = Nothing is True both for an unset entry and for one set to
    ''' MinValue. The two cannot be told apart.
    ''' </summary>
    Public CurrentDate1, CurrentDate2 As Date
    Public CurrentText5 As String
    ''' <summary>
    ''' CurrentNumber4 starts at 1 rather than 0, so used as an index it addresses the second
    ''' element of a zero-based array.
    ''' </summary>
    Public CurrentNumber4 As Integer = 1
    Public CurrentNumber5 As Integer
    Public CurrentText6 As String
    ''' <summary>
    ''' The Page arrays all run 0 to 300, which is 301 entries. PageNumberTable1 further down uses
    ''' the same row bound.
    ''' </summary>
    Public PageText1(300), PageText2(300) As String
    Public ListText3(1000) As String
    ''' <summary>
    ''' Array.Sort on ListDate1 alone reorders only that array and leaves the other List arrays in
    ''' their old order. Array.Sort(keys, items) keeps just two arrays paired.
    ''' </summary>
    Public ListDate1(1000) As Date
    Public ListText4(1000), ListText5(1000), ListText6(1000) As String
    ''' <summary>
    ''' Boolean array elements take one byte each, so ListFlag1 holds 1001 bytes of data. Each
    ''' element starts False, which cannot be told from an explicit False.
    ''' </summary>
    Public ListFlag1(1000), ListFlag2(1000) As Boolean
    Public CurrentNumber6, CurrentNumber7, CurrentNumber8, CurrentNumber9 As Integer
    ''' <summary>
    ''' CardText1 runs 0 to 51, 52 entries. CardNumber1 has the same length, so one index addresses
    ''' both, and index 52 throws IndexOutOfRangeException in either.
    ''' </summary>
    Public CardText1(51) As String
    Public CardNumber1(51) As Integer
    ''' <summary>
    ''' Each Top array holds ten entries, 0 to 9. VB checks integer overflow by default, so an
    ''' Integer going past 2,147,483,647 throws OverflowException, while the Long amounts reach
    ''' 9,223,372,036,854,775,807. Under Option Strict On, putting a Long into an Integer needs
    ''' CInt, which also throws OverflowException when the value is out of range.
    ''' </summary>
    Public TopNumber1(9), TopNumber2(9) As Integer
    ''' <summary>
    ''' TopNumber1(i) * TopNumber2(i) is computed as an Integer, so 50,000 × 50,000 = 2,500,000,000
    ''' throws OverflowException before it reaches a TopAmount element. CLng on one operand makes
    ''' the product a Long.
    ''' </summary>
    Public TopAmount1(9), TopAmount2(9), TopAmount3(9), TopAmount4(9) As Long
    ''' <summary>
    ''' TopNumber3 and TopNumber4 have ten entries like the other Top arrays. TopText1, TopNumber5,
    ''' TopText2 and TopNumber6 further down share the bound of 9.
    ''' </summary>
    Public TopNumber3(9), TopNumber4(9) As Integer

    ''' <summary>
    ''' Every Item array runs 0 to 8000, which is 8001 entries, and index 8001 throws
    ''' IndexOutOfRangeException. ReDim Preserve can grow the one-dimensional ones. For the
    ''' two-dimensional Item tables it can change only the last dimension, so growing their first
    ''' dimension needs a new array and a copy.
    ''' </summary>
    Public Prefixes(8000), Suffixes(8000) As String
    ''' <summary>
    ''' A one-dimensional Item array of Date, Long or 64-bit String references is 8001 × 8 = 64,008
    ''' bytes. That is below the 85,000-byte large object heap limit.
    ''' </summary>
    Public ItemDate1(8000) As Date
    ''' <summary>
    ''' Resetting item i takes one assignment per array at index i. Array.Clear(ItemText1, i, 1)
    ''' sets that single element to Nothing.
    ''' </summary>
    Public ItemText1(8000), ItemText2(8000), ItemText3(8000), ItemText4(8000), ItemText5(8000), ItemText6(8000) As String
    ''' <summary>
    ''' ItemTextTable1 holds 8001 × 4 = 32,004 references, 256,032 bytes on 64-bit. Unlike the
    ''' one-dimensional Item arrays, it lands on the large object heap.
    ''' </summary>
    Public ItemTextTable1(8000, 3) As String
    ''' <summary>
    ''' Each Item Boolean array is 8001 bytes, and every element starts False.
    ''' </summary>
    Public ItemFlag1(8000) As Boolean
    Public ItemText7(8000), ItemText8(8000) As String
    Public ItemFlag2(8000) As Boolean
    Public ItemText9(8000) As String
    Public ItemFlag3(8000) As Boolean
    Public ItemText10(8000) As String
    Public ItemDate2(8000) As Date
    ''' <summary>
    ''' These 41 Integer arrays are 8001 × 4 = 32,004 bytes each, 1,312,164 bytes together, and
    ''' every element starts at 0.
    ''' </summary>
    Public ItemNumber1(8000), ItemNumber2(8000), ItemNumber3(8000), ItemNumber4(8000), ItemNumber5(8000), _
        ItemNumber6(8000), ItemNumber7(8000), ItemNumber8(8000), ItemNumber9(8000), ItemNumber10(8000), _
        ItemNumber11(8000), ItemNumber12(8000), ItemNumber13(8000), ItemNumber14(8000), ItemNumber15(8000), _
        ItemNumber16(8000), ItemNumber17(8000), ItemNumber18(8000), ItemNumber19(8000), ItemNumber20(8000), _
        ItemNumber21(8000), ItemNumber22(8000), ItemNumber23(8000), ItemNumber24(8000), ItemNumber25(8000), _
        ItemNumber26(8000), ItemNumber27(8000), ItemNumber28(8000), ItemNumber29(8000), ItemNumber30(8000), _
        ItemNumber31(8000), ItemNumber32(8000), ItemNumber33(8000), ItemNumber34(8000), ItemNumber35(8000), _
        ItemNumber36(8000), ItemNumber37(8000), ItemNumber38(8000), ItemNumber39(8000), ItemNumber40(8000), _
        ItemNumber41(8000) As Integer
    ''' <summary>
    ''' HasFirstFlag, HasSecondFlag and ItemFlag4 are three more 8001-entry Boolean arrays, indexed
    ''' by the same item number as the rest of the Item tables.
    ''' </summary>
    Public HasFirstFlag(8000), HasSecondFlag(8000), ItemFlag4(8000) As Boolean
    ''' <summary>
    ''' ItemTextTable2 has six columns, 0 to 5. ItemAmountTable1 to 6, ItemFlagTable1,
    ''' ItemTextTable4, ItemDateTable1 and ItemTextTable11 use the same column bound.
    ''' </summary>
    Public ItemTextTable2(8000, 5) As String
    Public ItemNumber42(8000) As Integer
    Public ItemFlag5(8000) As Boolean
    Public ItemNumber43(8000), ItemNumber44(8000), ItemNumber45(8000), ItemNumber46(8000), ItemNumber47(8000), ItemNumber48(8000) As Integer
    ''' <summary>
    ''' The upper bounds 28, 35, 8, 38, 16 and 9 give 29, 36, 9, 39, 17 and 10 columns, 140 per
    ''' item, which is 8001 × 140 × 4 = 4,480,560 bytes. The same six bounds recur in
    ''' EntryNumberTable1 to 6 and in each group of six Slot and Row tables. A single column loop
    ''' fits all of them only while those widths stay equal.
    ''' </summary>
    Public FirstGrid(8000, 28), SecondGrid(8000, 35), ThirdGrid(8000, 8), FourthGrid(8000, 38), _
        FifthGrid(8000, 16), SixthGrid(8000, 9) As Integer
    ''' <summary>
    ''' A bound of 11 gives 12 columns (0 to 11), the same width as EntryNumberTable7 to 12 and
    ''' TeamNumberTable1 to 6.
    ''' </summary>
    Public ItemNumberTable1(8000, 11), ItemNumberTable2(8000, 11), ItemNumberTable3(8000, 11), _
        ItemNumberTable4(8000, 11), ItemNumberTable5(8000, 11), ItemNumberTable6(8000, 11) As Integer
    ''' <summary>
    ''' ItemNumber49 to 56 are eight Integer arrays of 8001 entries each, 32,004 bytes apiece.
    ''' </summary>
    Public ItemNumber49(8000), ItemNumber50(8000), ItemNumber51(8000), ItemNumber52(8000), _
        ItemNumber53(8000), ItemNumber54(8000), ItemNumber55(8000), ItemNumber56(8000) As Integer
    ''' <summary>
    ''' Adding a Long element to an Integer widens the Integer first, so ItemAmount1(i) +
    ''' ItemNumber1(i) is a Long and does not overflow at Integer's limit.
    ''' </summary>
    Public ItemAmount1(8000), ItemAmount2(8000), ItemAmount3(8000) As Long
    Public ItemNumber57(8000) As Integer
    ''' <summary>
    ''' Subtracting two Item dates gives a TimeSpan. If one element is still unset, ItemDate3(i) -
    ''' ItemDate1(i) reaches back to year 1 and does not throw.
    ''' </summary>
    Public ItemDate3(8000) As Date
    Public ItemFlag6(8000) As Boolean
    Public ItemText11(8000), ItemText12(8000) As String
    Public ItemAmount4(8000), ItemAmount5(8000) As Long
    Public ItemFlag7(8000) As Boolean
    Public ItemNumber58(8000), ItemNumber59(8000) As Integer
    Public ItemAmount6(8000) As Long
    Public ItemNumber60(8000) As Integer
    Public ItemAmount7(8000) As Long
    Public ItemNumber61(8000) As Integer
    Public ItemFlag8(8000) As Boolean
    Public ItemNumber62(8000) As Integer
    Public ItemFlag9(8000) As Boolean
    Public ItemNumber63(8000) As Integer
    Public ItemFlag10(8000) As Boolean
    Public ItemAmount8(8000) As Long
    Public ItemNumber64(8000), ItemNumber65(8000) As Integer
    Public ItemAmount9(8000), ItemAmount10(8000) As Long
    Public ItemNumber66(8000) As Integer
    ''' <summary>
    ''' ItemAmountTable1 holds 8001 × 6 = 48,006 Longs, 384,048 bytes, on the large object heap.
    ''' </summary>
    Public ItemAmountTable1(8000, 5) As Long
    Public ItemNumber67(8000) As Integer
    Public ItemAmountTable2(8000, 5) As Long
    Public ItemNumber68(8000) As Integer
    ''' <summary>
    ''' ItemAmountTable3 to 5 have the same shape as ItemAmountTable1 and 2, so one pair of nested
    ''' loops, rows 0 to 8000 and columns 0 to 5, fits all five.
    ''' </summary>
    Public ItemAmountTable3(8000, 5), ItemAmountTable4(8000, 5), ItemAmountTable5(8000, 5) As Long
    Public ItemNumber69(8000), ItemNumber70(8000) As Integer
    ''' <summary>
    ''' ItemDate4 and ItemDate5 start at Date.MinValue. Formatting such an element with
    ''' ToShortDateString gives a year-1 date, not an empty string.
    ''' </summary>
    Public ItemDate4(8000), ItemDate5(8000) As Date
    ''' <summary>
    ''' The Pair tables have 4001 rows (0 to 4000), not 8001. An index valid for the Item arrays but
    ''' above 4000 throws IndexOutOfRangeException here.
    ''' </summary>
    Public PairAmountTable1(4000, 5), PairAmountTable2(4000, 5), PairAmountTable3(4000, 5), PairAmountTable4(4000, 5), _
        PairAmountTable5(4000, 5), PairAmountTable6(4000, 5), PairAmountTable7(4000, 5), PairAmountTable8(4000, 5) As Long
    ''' <summary>
    ''' ItemAmount11 to 14 come after the Pair tables but keep the full 8001-row Item bound.
    ''' </summary>
    Public ItemAmount11(8000), ItemAmount12(8000), ItemAmount13(8000), ItemAmount14(8000) As Long
    Public ItemText13(8000) As String
    ''' <summary>
    ''' These 26 Long arrays, ItemAmount15 to 40, are 64,008 bytes each, 1,664,208 bytes together.
    ''' </summary>
    Public ItemAmount15(8000), ItemAmount16(8000), ItemAmount17(8000), ItemAmount18(8000), ItemAmount19(8000), _
        ItemAmount20(8000), ItemAmount21(8000), ItemAmount22(8000), ItemAmount23(8000), ItemAmount24(8000), _
        ItemAmount25(8000), ItemAmount26(8000), ItemAmount27(8000), ItemAmount28(8000), ItemAmount29(8000), _
        ItemAmount30(8000), ItemAmount31(8000), ItemAmount32(8000), ItemAmount33(8000), ItemAmount34(8000), _
        ItemAmount35(8000), ItemAmount36(8000), ItemAmount37(8000), ItemAmount38(8000), ItemAmount39(8000), _
        ItemAmount40(8000) As Long
    Public ItemText14(8000) As String
    ''' <summary>
    ''' This is the largest single array here: 8001 × 501 = 4,008,501 references. That is 32,068,008
    ''' bytes on a 64-bit process, or 16,034,004 on 32-bit, allocated even while every element is
    ''' Nothing.
    ''' </summary>
    Public ItemTextTable3(8000, 500) As String
    Public ItemText15(8000) As String
    Public ItemNumber71(8000), ItemNumber72(8000) As Integer
    Public ItemText16(8000) As String
    Public ItemFlag11(8000), ItemFlag12(8000) As Boolean
    Public ItemNumber73(8000), ItemNumber74(8000) As Integer
    Public ItemText17(8000) As String
    ''' <summary>
    ''' FirstActive and SecondActive are 8001-entry Boolean arrays indexed by the same item number
    ''' as the other Item tables.
    ''' </summary>
    Public FirstActive(8000), SecondActive(8000) As Boolean
    Public ItemNumber75(8000), ItemNumber76(8000) As Integer
    Public ItemFlag13(8000), ItemFlag14(8000) As Boolean
    Public ItemAmount41(8000) As Long
    Public ItemDate6(8000), ItemDate7(8000) As Date
    Public ItemFlag15(8000) As Boolean
    Public ItemText18(8000) As String
    Public ItemNumber77(8000), ItemNumber78(8000) As Integer
    Public ItemAmount42(8000) As Long
    Public ItemFlag16(8000), ItemFlag17(8000) As Boolean
    Public ItemText19(8000), ItemText20(8000) As String
    Public ItemFlag18(8000) As Boolean
    Public ItemNumber79(8000) As Integer
    Public ItemAmount43(8000), ItemAmount44(8000), ItemAmount45(8000) As Long
    Public ItemFlag19(8000) As Boolean
    Public ItemText21(8000) As String
    Public ItemDate8(8000) As Date
    ''' <summary>
    ''' ItemFlagTable1, ItemTextTable4, ItemDateTable1 and ItemAmountTable6 share the 8001 × 6
    ''' shape, so any (i, j) valid in one is valid in all four.
    ''' </summary>
    Public ItemFlagTable1(8000, 5) As Boolean
    Public ItemTextTable4(8000, 5) As String
    ''' <summary>
    ''' ItemDateTable1 holds 48,006 Dates, 384,048 bytes.
    ''' </summary>
    Public ItemDateTable1(8000, 5) As Date
    Public ItemAmountTable6(8000, 5) As Long
    Public ItemFlag20(8000), ItemFlag21(8000), ItemFlag22(8000), ItemFlag23(8000), ItemFlag24(8000), ItemFlag25(8000) As Boolean
    Public ItemText22(8000) As String
    Public ItemNumber80(8000), ItemNumber81(8000) As Integer
    Public ItemText23(8000), ItemText24(8000) As String
    ''' <summary>
    ''' ItemTextTable5 and ItemNumberTable7 have four columns, 0 to 3, as do ItemTextTable6 to 8 two
    ''' lines below.
    ''' </summary>
    Public ItemTextTable5(8000, 3) As String
    Public ItemNumberTable7(8000, 3) As Integer
    Public ItemNumber82(8000), ItemNumber83(8000) As Integer
    Public ItemTextTable6(8000, 3), ItemTextTable7(8000, 3), ItemTextTable8(8000, 3) As String
    ''' <summary>
    ''' ItemTextTable9 and 10 have ten columns each: 8001 × 10 = 80,010 references, 640,080 bytes
    ''' per table on 64-bit.
    ''' </summary>
    Public ItemTextTable9(8000, 9), ItemTextTable10(8000, 9) As String
    Public ItemFlag26(8000) As Boolean
    Public ItemText25(8000), ItemText26(8000) As String
    Public ItemDate9(8000) As Date
    Public ItemFlag27(8000), ItemFlag28(8000) As Boolean
    Public ItemNumber84(8000), ItemNumber85(8000), ItemNumber86(8000), ItemNumber87(8000) As Integer
    Public ItemFlag29(8000) As Boolean
    Public ItemDate10(8000) As Date
    Public ItemText27(8000), ItemText28(8000) As String
    Public ItemDate11(8000) As Date
    Public ItemFlag30(8000) As Boolean
    Public ItemNumber88(8000) As Integer
    Public ItemFlag31(8000) As Boolean
    Public ItemDate12(8000) As Date
    Public ItemFlag32(8000) As Boolean
    Public ItemDate13(8000), ItemDate14(8000), ItemDate15(8000) As Date
    Public ItemTextTable11(8000, 5) As String
    Public ItemFlag33(8000) As Boolean
    ''' <summary>
    ''' ItemAmount46 to 51 are six Long arrays of 64,008 bytes each.
    ''' </summary>
    Public ItemAmount46(8000), ItemAmount47(8000), ItemAmount48(8000), ItemAmount49(8000), ItemAmount50(8000), ItemAmount51(8000) As Long
    Public ItemFlag34(8000) As Boolean
    Public ItemDate16(8000) As Date
    Public ItemNumber89(8000) As Integer
    Public ItemText29(8000), ItemText30(8000), ItemText31(8000), ItemText32(8000), ItemText33(8000), _
        ItemText34(8000), ItemText35(8000), ItemText36(8000), ItemText37(8000) As String
    Public ItemFlag35(8000), ItemFlag36(8000), ItemFlag37(8000) As Boolean
    Public ItemDate17(8000) As Date
    Public ItemNumber90(8000), ItemNumber91(8000), ItemNumber92(8000) As Integer
    Public ItemAmount52(8000), ItemAmount53(8000) As Long
    Public ItemNumber93(8000) As Integer
    Public ItemFlag38(8000) As Boolean
    Public ItemNumber94(8000) As Integer
    Public ItemFlag39(8000) As Boolean
    Public ItemNumber95(8000) As Integer
    Public ItemText38(8000) As String
    ''' <summary>
    ''' ItemDate18 is the last Item array. A new Item field keeps the shared item index in range
    ''' only if it also uses the 8000 bound.
    ''' </summary>
    Public ItemDate18(8000) As Date

    ''' <summary>
    ''' The Entry arrays run 0 to 500, which is 501 entries, apart from MarkFlag1.
    ''' </summary>
    Public EntryText1(500), EntryText2(500) As String
    Public EntryNumber1(500) As Integer
    Public EntryFlag1(500) As Boolean
    Public EntryText3(500), EntryText4(500), EntryText5(500), EntryText6(500) As String
    ''' <summary>
    ''' EntryTextTable1 and 2 hold 501 × 10 = 5,010 references each. EntryTextTable10, 11 and 16
    ''' further down have the same shape.
    ''' </summary>
    Public EntryTextTable1(500, 9), EntryTextTable2(500, 9) As String
    Public EntryText7(500) As String
    Public EntryFlag2(500) As Boolean
    Public EntryDate1(500) As Date
    ''' <summary>
    ''' EntryNumber2 to 36 are 35 Integer arrays of 501 entries, 2,004 bytes each.
    ''' </summary>
    Public EntryNumber2(500), EntryNumber3(500), EntryNumber4(500), EntryNumber5(500), EntryNumber6(500), _
        EntryNumber7(500), EntryNumber8(500), EntryNumber9(500), EntryNumber10(500), EntryNumber11(500), _
        EntryNumber12(500), EntryNumber13(500), EntryNumber14(500), EntryNumber15(500), EntryNumber16(500), _
        EntryNumber17(500), EntryNumber18(500), EntryNumber19(500), EntryNumber20(500), EntryNumber21(500), _
        EntryNumber22(500), EntryNumber23(500), EntryNumber24(500), EntryNumber25(500), EntryNumber26(500), _
        EntryNumber27(500), EntryNumber28(500), EntryNumber29(500), EntryNumber30(500), EntryNumber31(500), _
        EntryNumber32(500), EntryNumber33(500), EntryNumber34(500), EntryNumber35(500), EntryNumber36(500) As Integer
    Public EntryFlag3(500) As Boolean
    ''' <summary>
    ''' EntryTextTable3 has six columns, 0 to 5. EntryAmountTable1 to 12, EntryFlagTable1,
    ''' EntryTextTable5 and EntryDateTable1 use the same column bound.
    ''' </summary>
    Public EntryTextTable3(500, 5) As String
    Public EntryNumber37(500) As Integer
    Public EntryFlag4(500) As Boolean
    ''' <summary>
    ''' EntryNumber38 to 47 are ten more Integer arrays on the 500 Entry bound.
    ''' </summary>
    Public EntryNumber38(500), EntryNumber39(500), EntryNumber40(500), EntryNumber41(500), EntryNumber42(500), _
        EntryNumber43(500), EntryNumber44(500), EntryNumber45(500), EntryNumber46(500), EntryNumber47(500) As Integer
    ''' <summary>
    ''' EntryNumberTable1 to 6 match FirstGrid to SixthGrid column for column, and 7 to 12 match
    ''' ItemNumberTable1 to 6. An item row copied into an entry row therefore fits column by column,
    ''' with the row index capped at 500. Together these tables are 501 × 212 × 4 = 424,848 bytes.
    ''' </summary>
    Public EntryNumberTable1(500, 28), EntryNumberTable2(500, 35), EntryNumberTable3(500, 8), _
        EntryNumberTable4(500, 38), EntryNumberTable5(500, 16), EntryNumberTable6(500, 9), _
        EntryNumberTable7(500, 11), EntryNumberTable8(500, 11), EntryNumberTable9(500, 11), _
        EntryNumberTable10(500, 11), EntryNumberTable11(500, 11), EntryNumberTable12(500, 11) As Integer
    Public EntryNumber48(500), EntryNumber49(500), EntryNumber50(500) As Integer
    ''' <summary>
    ''' Each Entry Long array is 501 × 8 = 4,008 bytes.
    ''' </summary>
    Public EntryAmount1(500) As Long
    Public EntryNumber51(500) As Integer
    Public EntryAmount2(500) As Long
    Public EntryNumber52(500) As Integer
    Public EntryAmount3(500) As Long
    Public EntryDate2(500) As Date
    Public EntryFlag5(500) As Boolean
    Public EntryText8(500), EntryText9(500) As String
    Public EntryAmount4(500), EntryAmount5(500) As Long
    Public EntryFlag6(500) As Boolean
    Public EntryNumber53(500) As Integer
    Public EntryFlag7(500) As Boolean
    Public EntryNumber54(500) As Integer
    Public EntryFlag8(500) As Boolean
    Public EntryAmount6(500) As Long
    Public EntryNumber55(500), EntryNumber56(500) As Integer
    Public EntryAmount7(500), EntryAmount8(500) As Long
    Public EntryNumber57(500) As Integer
    Public EntryAmountTable1(500, 5) As Long
    Public EntryNumber58(500) As Integer
    Public EntryAmountTable2(500, 5) As Long
    Public EntryNumber59(500) As Integer
    Public EntryAmountTable3(500, 5), EntryAmountTable4(500, 5), EntryAmountTable5(500, 5) As Long
    Public EntryNumber60(500), EntryNumber61(500) As Integer
    Public EntryDate3(500), EntryDate4(500) As Date
    ''' <summary>
    ''' EntryAmountTable6 to 11 are six more 501 × 6 Long tables, 24,048 bytes each.
    ''' </summary>
    Public EntryAmountTable6(500, 5), EntryAmountTable7(500, 5), EntryAmountTable8(500, 5), _
        EntryAmountTable9(500, 5), EntryAmountTable10(500, 5), EntryAmountTable11(500, 5) As Long
    ''' <summary>
    ''' EntryAmount9 to 38 are 30 Long arrays of 501 entries.
    ''' </summary>
    Public EntryAmount9(500), EntryAmount10(500), EntryAmount11(500), EntryAmount12(500), EntryAmount13(500), _
        EntryAmount14(500), EntryAmount15(500), EntryAmount16(500), EntryAmount17(500), EntryAmount18(500), _
        EntryAmount19(500), EntryAmount20(500), EntryAmount21(500), EntryAmount22(500), EntryAmount23(500), _
        EntryAmount24(500), EntryAmount25(500), EntryAmount26(500), EntryAmount27(500), EntryAmount28(500), _
        EntryAmount29(500), EntryAmount30(500), EntryAmount31(500), EntryAmount32(500), EntryAmount33(500), _
        EntryAmount34(500), EntryAmount35(500), EntryAmount36(500), EntryAmount37(500), EntryAmount38(500) As Long
    Public EntryText10(500) As String
    Public EntryAmount39(500) As Long
    Public EntryFlag9(500) As Boolean
    Public EntryText11(500) As String
    Public EntryNumber62(500), EntryNumber63(500), EntryNumber64(500), EntryNumber65(500) As Integer
    Public EntryText12(500) As String
    ''' <summary>
    ''' 501 × 501 = 251,001 references, about 2 MB on 64-bit, allocated up front.
    ''' </summary>
    Public EntryTextTable4(500, 500) As String
    Public EntryText13(500) As String
    Public EntryNumber66(500), EntryNumber67(500) As Integer
    Public EntryText14(500) As String
    Public EntryFlag10(500), EntryFlag11(500) As Boolean
    Public EntryNumber68(500) As Integer
    Public EntryText15(500) As String
    Public EntryNumber69(500), EntryNumber70(500) As Integer
    Public EntryFlag12(500), EntryFlag13(500), EntryFlag14(500) As Boolean
    Public EntryNumber71(500) As Integer
    Public EntryAmount40(500), EntryAmount41(500), EntryAmount42(500) As Long
    Public EntryFlag15(500) As Boolean
    Public EntryText16(500) As String
    Public EntryDate5(500) As Date
    ''' <summary>
    ''' EntryFlagTable1, EntryTextTable5, EntryDateTable1 and EntryAmountTable12 share the 501 × 6
    ''' shape, so any pair of indexes valid in one is valid in all four.
    ''' </summary>
    Public EntryFlagTable1(500, 5) As Boolean
    Public EntryTextTable5(500, 5) As String
    Public EntryDateTable1(500, 5) As Date
    Public EntryAmountTable12(500, 5) As Long
    ''' <summary>
    ''' EntryFlag16 to 21 are six Boolean arrays of 501 bytes each.
    ''' </summary>
    Public EntryFlag16(500), EntryFlag17(500), EntryFlag18(500), EntryFlag19(500), EntryFlag20(500), EntryFlag21(500) As Boolean
    Public EntryText17(500) As String
    Public EntryNumber72(500), EntryNumber73(500), EntryNumber74(500) As Integer
    Public EntryText18(500), EntryText19(500) As String
    ''' <summary>
    ''' EntryTextTable6 has four columns, 0 to 3, like EntryTextTable7 to 9 three lines below.
    ''' </summary>
    Public EntryTextTable6(500, 3) As String
    Public EntryFlag22(500), EntryFlag23(500) As Boolean
    Public EntryNumber75(500) As Integer
    Public EntryTextTable7(500, 3), EntryTextTable8(500, 3), EntryTextTable9(500, 3) As String
    Public EntryTextTable10(500, 9), EntryTextTable11(500, 9) As String
    Public EntryText20(500), EntryText21(500) As String
    Public EntryDate6(500) As Date
    Public EntryFlag24(500), EntryFlag25(500), EntryFlag26(500) As Boolean
    Public EntryDate7(500) As Date
    Public EntryText22(500) As String
    Public EntryFlag27(500) As Boolean
    Public EntryDate8(500) As Date
    Public EntryFlag28(500) As Boolean
    Public EntryDate9(500), EntryDate10(500) As Date
    ''' <summary>
    ''' MarkFlag1 has 351 entries (0 to 350), fewer than the Entry arrays around it. Entry indexes
    ''' 351 to 500 throw IndexOutOfRangeException here.
    ''' </summary>
    Public MarkFlag1(350) As Boolean
    ''' <summary>
    ''' EntryAmount43 to 48 are six Long arrays back on the 500 Entry bound.
    ''' </summary>
    Public EntryAmount43(500), EntryAmount44(500), EntryAmount45(500), EntryAmount46(500), EntryAmount47(500), EntryAmount48(500) As Long
    ''' <summary>
    ''' EntryText23 to 31 are nine String arrays of 501 entries.
    ''' </summary>
    Public EntryText23(500), EntryText24(500), EntryText25(500), EntryText26(500), EntryText27(500), _
        EntryText28(500), EntryText29(500), EntryText30(500), EntryText31(500) As String
    Public EntryFlag29(500) As Boolean
    Public EntryDate11(500) As Date
    Public EntryText32(500) As String
    Public EntryNumber76(500), EntryNumber77(500), EntryNumber78(500), EntryNumber79(500) As Integer
    Public EntryAmount49(500) As Long
    Public EntryNumber80(500) As Integer
    Public EntryAmount50(500) As Long
    Public EntryText33(500) As String
    Public EntryNumber81(500), EntryNumber82(500), EntryNumber83(500), EntryNumber84(500), EntryNumber85(500) As Integer
    Public EntryText34(500) As String
    Public EntryDate12(500) As Date
    Public EntryText35(500), EntryText36(500), EntryText37(500) As String
    Public EntryDate13(500) As Date
    Public EntryFlag30(500) As Boolean
    ''' <summary>
    ''' EntryNumber86 ends this Entry block. More Entry arrays appear after the Step, Log and Tier
    ''' groups, with the same 500 bound.
    ''' </summary>
    Public EntryNumber86(500) As Integer

    ''' <summary>
    ''' The Step arrays run 0 to 270, which is 271 entries, and all share one index.
    ''' </summary>
    Public StepNumber1(270) As Integer
    Public StepText1(270) As String
    Public StepNumber2(270), StepNumber3(270), StepNumber4(270), StepNumber5(270) As Integer
    Public StepText2(270), StepText3(270), StepText4(270), StepText5(270) As String
    ''' <summary>
    ''' StepAmount1 and 2 are Long arrays of 271 × 8 = 2,168 bytes each.
    ''' </summary>
    Public StepAmount1(270), StepAmount2(270) As Long

    ''' <summary>
    ''' The Log arrays run 0 to 1500, which is 1501 entries. LogText4 to 6, LogDate1, LogNumber4 to
    ''' 7, LogAmount3 and LogTextTable1 further down share that bound.
    ''' </summary>
    Public LogNumber1(1500) As Integer
    Public LogText1(1500), LogText2(1500), LogText3(1500) As String
    Public LogAmount1(1500), LogAmount2(1500) As Long
    Public LogNumber2(1500), LogNumber3(1500) As Integer

    ''' <summary>
    ''' The Tier arrays run 0 to 25, which is 26 entries.
    ''' </summary>
    Public TierNumber1(25) As Integer
    Public TierText1(25) As String
    Public TierAmount1(25) As Long
    Public TierNumber2(25) As Integer
    Public TierAmount2(25) As Long
    Public TierText2(25), TierText3(25) As String

    ''' <summary>
    ''' EntryNumber87 to 96 here keep the 0 to 500 Entry bound used earlier.
    ''' </summary>
    Public EntryNumber87(500) As Integer
    Public EntryText38(500) As String
    Public EntryNumber88(500), EntryNumber89(500), EntryNumber90(500) As Integer
    Public EntryText39(500) As String
    Public EntryAmount51(500) As Long
    Public EntryNumber91(500) As Integer
    Public EntryAmount52(500) As Long
    Public EntryNumber92(500), EntryNumber93(500), EntryNumber94(500), EntryNumber95(500) As Integer
    Public EntryDate14(500) As Date
    Public EntryText40(500), EntryText41(500), EntryText42(500), EntryText43(500) As String
    Public EntryDate15(500) As Date
    Public EntryFlag31(500) As Boolean
    Public EntryNumber96(500) As Integer

    Public LogText4(1500) As String
    Public LogDate1(1500) As Date
    Public LogText5(1500), LogText6(1500) As String
    Public LogNumber4(1500), LogNumber5(1500), LogNumber6(1500), LogNumber7(1500) As Integer
    Public LogAmount3(1500) As Long
    ''' <summary>
    ''' LogTextTable1 has five columns, 0 to 4: 1501 × 5 = 7,505 references, 60,040 bytes on 64-bit,
    ''' just under the 85,000-byte limit.
    ''' </summary>
    Public LogTextTable1(1500, 4) As String

    ''' <summary>
    ''' The Level arrays run 0 to 10, which is 11 entries.
    ''' </summary>
    Public LevelText1(10) As String
    Public LevelNumber1(10), LevelNumber2(10), LevelNumber3(10) As Integer

    ''' <summary>
    ''' The Code arrays run 0 to 170, which is 171 entries.
    ''' </summary>
    Public CodeText1(170) As String
    Public CodeAmount1(170) As Long
    Public CodeText2(170), CodeText3(170), CodeText4(170), CodeText5(170), CodeText6(170) As String

    ''' <summary>
    ''' The Group arrays run 0 to 100, which is 101 entries. Every Group array in this module shares
    ''' that first bound.
    ''' </summary>
    Public GroupText1(100), GroupText2(100) As String
    ''' <summary>
    ''' Dividing GroupAmount1(i) by GroupAmount2(i) with / turns both Longs into Doubles, so 7 / 2
    ''' gives 3.5. The \ operator gives 3 and throws DivideByZeroException on a zero divisor.
    ''' </summary>
    Public GroupAmount1(100), GroupAmount2(100) As Long
    ''' <summary>
    ''' These are Double, so a ratio computed with / and a zero divisor is stored as Infinity or NaN
    ''' instead of throwing. Every comparison with NaN, including r = r, is False, so a threshold
    ''' test like r &gt; 0 quietly fails for such an entry.
    ''' </summary>
    Public GroupRatio1(100), GroupRatio2(100) As Double
    ''' <summary>
    ''' GroupFlagTable1 has six columns, 0 to 5, for each of its 101 rows.
    ''' </summary>
    Public GroupFlagTable1(100, 5) As Boolean

    Public PageText3(300) As String
    Public PageDate1(300) As Date
    Public PageText4(300), PageText5(300) As String
    ''' <summary>
    ''' PageNumber1 to 7 are seven Integer arrays of 301 entries.
    ''' </summary>
    Public PageNumber1(300), PageNumber2(300), PageNumber3(300), PageNumber4(300), _
        PageNumber5(300), PageNumber6(300), PageNumber7(300) As Integer
    ''' <summary>
    ''' PageNumberTable1 is 301 × 6, columns 0 to 5.
    ''' </summary>
    Public PageNumberTable1(300, 5) As Integer
    Public PageText6(300) As String
    Public PageAmount1(300) As Long
    Public PageDate2(300) As Date

    ''' <summary>
    ''' TopText1 and TopText2, like TopNumber5 and 6, keep the ten-entry Top bound, so a loop from 0
    ''' to 9 covers every Top array.
    ''' </summary>
    Public TopText1(9) As String
    Public TopNumber5(9) As Integer
    Public TopText2(9) As String
    Public TopNumber6(9) As Integer

    ''' <summary>
    ''' The Team arrays run 0 to 50, which is 51 entries. Every Team array and table in this module
    ''' shares that first bound.
    ''' </summary>
    Public TeamText1(50), TeamText2(50), TeamText3(50), TeamText4(50) As String
    Public TeamDate1(50) As Date
    Public TeamText5(50), TeamText6(50) As String
    Public TeamNumber1(50), TeamNumber2(50), TeamNumber3(50), TeamNumber4(50), TeamNumber5(50), TeamNumber6(50) As Integer
    ''' <summary>
    ''' TeamNumberTable1 to 6 have twelve columns each, 51 × 12 = 612 Integers per table.
    ''' </summary>
    Public TeamNumberTable1(50, 11), TeamNumberTable2(50, 11), TeamNumberTable3(50, 11), _
        TeamNumberTable4(50, 11), TeamNumberTable5(50, 11), TeamNumberTable6(50, 11) As Integer
    Public TeamText7(50) As String
    Public TeamNumber7(50) As Integer
    ''' <summary>
    ''' TeamAmount1 to 67 are 67 Long arrays of 51 entries, 408 bytes each.
    ''' </summary>
    Public TeamAmount1(50), TeamAmount2(50), TeamAmount3(50), TeamAmount4(50), TeamAmount5(50), _
        TeamAmount6(50), TeamAmount7(50), TeamAmount8(50), TeamAmount9(50), TeamAmount10(50), _
        TeamAmount11(50), TeamAmount12(50), TeamAmount13(50), TeamAmount14(50), TeamAmount15(50), _
        TeamAmount16(50), TeamAmount17(50), TeamAmount18(50), TeamAmount19(50), TeamAmount20(50), _
        TeamAmount21(50), TeamAmount22(50), TeamAmount23(50), TeamAmount24(50), TeamAmount25(50), _
        TeamAmount26(50), TeamAmount27(50), TeamAmount28(50), TeamAmount29(50), TeamAmount30(50), _
        TeamAmount31(50), TeamAmount32(50), TeamAmount33(50), TeamAmount34(50), TeamAmount35(50), _
        TeamAmount36(50), TeamAmount37(50), TeamAmount38(50), TeamAmount39(50), TeamAmount40(50), _
        TeamAmount41(50), TeamAmount42(50), TeamAmount43(50), TeamAmount44(50), TeamAmount45(50), _
        TeamAmount46(50), TeamAmount47(50), TeamAmount48(50), TeamAmount49(50), TeamAmount50(50), _
        TeamAmount51(50), TeamAmount52(50), TeamAmount53(50), TeamAmount54(50), TeamAmount55(50), _
        TeamAmount56(50), TeamAmount57(50), TeamAmount58(50), TeamAmount59(50), TeamAmount60(50), _
        TeamAmount61(50), TeamAmount62(50), TeamAmount63(50), TeamAmount64(50), TeamAmount65(50), _
        TeamAmount66(50), TeamAmount67(50) As Long
    ''' <summary>
    ''' Each of these 73 tables is 51 × 3, so the second index accepts only 0, 1 and 2.
    ''' </summary>
    Public TeamAmountTable1(50, 2), TeamAmountTable2(50, 2), TeamAmountTable3(50, 2), TeamAmountTable4(50, 2), _
        TeamAmountTable5(50, 2), TeamAmountTable6(50, 2), TeamAmountTable7(50, 2), TeamAmountTable8(50, 2), _
        TeamAmountTable9(50, 2), TeamAmountTable10(50, 2), TeamAmountTable11(50, 2), TeamAmountTable12(50, 2), _
        TeamAmountTable13(50, 2), TeamAmountTable14(50, 2), TeamAmountTable15(50, 2), TeamAmountTable16(50, 2), _
        TeamAmountTable17(50, 2), TeamAmountTable18(50, 2), TeamAmountTable19(50, 2), TeamAmountTable20(50, 2), _
        TeamAmountTable21(50, 2), TeamAmountTable22(50, 2), TeamAmountTable23(50, 2), TeamAmountTable24(50, 2), _
        TeamAmountTable25(50, 2), TeamAmountTable26(50, 2), TeamAmountTable27(50, 2), TeamAmountTable28(50, 2), _
        TeamAmountTable29(50, 2), TeamAmountTable30(50, 2), TeamAmountTable31(50, 2), TeamAmountTable32(50, 2), _
        TeamAmountTable33(50, 2), TeamAmountTable34(50, 2), TeamAmountTable35(50, 2), TeamAmountTable36(50, 2), _
        TeamAmountTable37(50, 2), TeamAmountTable38(50, 2), TeamAmountTable39(50, 2), TeamAmountTable40(50, 2), _
        TeamAmountTable41(50, 2), TeamAmountTable42(50, 2), TeamAmountTable43(50, 2), TeamAmountTable44(50, 2), _
        TeamAmountTable45(50, 2), TeamAmountTable46(50, 2), TeamAmountTable47(50, 2), TeamAmountTable48(50, 2), _
        TeamAmountTable49(50, 2), TeamAmountTable50(50, 2), TeamAmountTable51(50, 2), TeamAmountTable52(50, 2), _
        TeamAmountTable53(50, 2), TeamAmountTable54(50, 2), TeamAmountTable55(50, 2), TeamAmountTable56(50, 2), _
        TeamAmountTable57(50, 2), TeamAmountTable58(50, 2), TeamAmountTable59(50, 2), TeamAmountTable60(50, 2), _
        TeamAmountTable61(50, 2), TeamAmountTable62(50, 2), TeamAmountTable63(50, 2), TeamAmountTable64(50, 2), _
        TeamAmountTable65(50, 2), TeamAmountTable66(50, 2), TeamAmountTable67(50, 2), TeamAmountTable68(50, 2), _
        TeamAmountTable69(50, 2), TeamAmountTable70(50, 2), TeamAmountTable71(50, 2), TeamAmountTable72(50, 2), _
        TeamAmountTable73(50, 2) As Long
    ''' <summary>
    ''' TeamNumber8 to 14 are seven Integer arrays on the Team bound.
    ''' </summary>
    Public TeamNumber8(50), TeamNumber9(50), TeamNumber10(50), TeamNumber11(50), TeamNumber12(50), _
        TeamNumber13(50), TeamNumber14(50) As Integer
    Public TeamAmount68(50) As Long
    ''' <summary>
    ''' TeamNumberTable7 to 11 have four columns, 0 to 3, the same as TeamNumberTable13.
    ''' </summary>
    Public TeamNumberTable7(50, 3), TeamNumberTable8(50, 3), TeamNumberTable9(50, 3), _
        TeamNumberTable10(50, 3), TeamNumberTable11(50, 3) As Integer
    Public TeamText8(50), TeamText9(50), TeamText10(50), TeamText11(50), TeamText12(50), TeamText13(50) As String
    ''' <summary>
    ''' TeamAmount69 to 75 continue the Team Long arrays after TeamAmountTable73.
    ''' </summary>
    Public TeamAmount69(50), TeamAmount70(50), TeamAmount71(50), TeamAmount72(50), TeamAmount73(50), _
        TeamAmount74(50), TeamAmount75(50) As Long
    Public TeamNumber15(50), TeamNumber16(50), TeamNumber17(50), TeamNumber18(50), TeamNumber19(50) As Integer
    Public TeamFlag1(50) As Boolean
    Public TeamNumber20(50), TeamNumber21(50) As Integer
    ''' <summary>
    ''' TeamAmount76 to 81 alternate with TeamText14 to 19 in declaration. The order of declaration
    ''' has no effect on indexing.
    ''' </summary>
    Public TeamAmount76(50) As Long
    Public TeamText14(50) As String
    Public TeamAmount77(50) As Long
    Public TeamText15(50) As String
    Public TeamAmount78(50) As Long
    Public TeamText16(50) As String
    Public TeamAmount79(50) As Long
    Public TeamText17(50) As String
    Public TeamAmount80(50) As Long
    Public TeamText18(50) As String
    Public TeamAmount81(50) As Long
    Public TeamText19(50) As String
    Public TeamNumber22(50), TeamNumber23(50), TeamNumber24(50) As Integer
    ''' <summary>
    ''' TeamTextTable1 and TeamNumberTable12 share the 51 × 10 shape, so any team and column pair
    ''' valid in one is valid in the other.
    ''' </summary>
    Public TeamTextTable1(50, 9) As String
    Public TeamNumberTable12(50, 9) As Integer
    Public TeamNumber25(50) As Integer
    Public TeamNumberTable13(50, 3) As Integer
    Public TeamText20(50) As String
    Public TeamAmount82(50) As Long
    Public TeamText21(50), TeamText22(50), TeamText23(50), TeamText24(50), TeamText25(50), TeamText26(50) As String
    ''' <summary>
    ''' 51 × 501 = 25,551 references, allocated up front.
    ''' </summary>
    Public TeamTextTable2(50, 500) As String
    Public CurrentNumber10, CurrentNumber11, CurrentNumber12, CurrentNumber13 As Integer

    ''' <summary>
    ''' The Pick arrays run 0 to 3, which is four entries. PickText5, PickNumber5 to 7 and
    ''' PickAmount2 to 8 share that bound.
    ''' </summary>
    Public PickText1(3), PickText2(3), PickText3(3), PickText4(3) As String
    Public PickNumber1(3) As Integer
    Public PickAmount1(3) As Long
    Public PickNumber2(3), PickNumber3(3), PickNumber4(3) As Integer

    ''' <summary>
    ''' ShortText1 runs 0 to 20, 21 entries. ShortText2 to 5, ShortNumber1 and 2 and ShortRatio1 and
    ''' 2 use the same bound.
    ''' </summary>
    Public ShortText1(20) As String

    ''' <summary>
    ''' The Batch arrays run 0 to 250, which is 251 entries.
    ''' </summary>
    Public BatchText1(250) As String
    Public BatchDate1(250) As Date
    Public BatchText2(250), BatchText3(250), BatchText4(250) As String
    Public BatchNumber1(250), BatchNumber2(250), BatchNumber3(250), BatchNumber4(250), BatchNumber5(250) As Integer
    Public BatchText5(250) As String
    Public BatchNumber6(250), BatchNumber7(250) As Integer
    Public BatchAmount1(250), BatchAmount2(250) As Long

    Public TeamText27(50) As String
    Public TeamDate2(50) As Date
    Public TeamText28(50), TeamText29(50), TeamText30(50) As String
    Public TeamNumber26(50) As Integer
    ''' <summary>
    ''' TeamNumberTable14 has twenty columns, 0 to 19, the widest Team Integer table: 51 × 20 =
    ''' 1,020 Integers.
    ''' </summary>
    Public TeamNumberTable14(50, 19) As Integer
    Public TeamFlag2(50) As Boolean
    Public TeamText31(50), TeamText32(50) As String

    ''' <summary>
    ''' PageText7 to 13 and PageNumber8 and 9 keep the 0 to 300 Page bound.
    ''' </summary>
    Public PageText7(300) As String
    Public PageNumber8(300) As Integer
    Public PageText8(300), PageText9(300) As String
    Public PageNumber9(300) As Integer
    Public PageText10(300), PageText11(300), PageText12(300), PageText13(300) As String

    Public TeamText33(50) As String
    Public TeamDate3(50) As Date
    Public TeamNumber27(50) As Integer
    Public TeamText34(50), TeamText35(50), TeamText36(50), TeamText37(50) As String
    Public TeamNumber28(50), TeamNumber29(50), TeamNumber30(50) As Integer
    Public TeamText38(50) As String

    Public ListText7(1000), ListText8(1000), ListText9(1000) As String
    Public ListNumber1(1000) As Integer
    Public ListText10(1000), ListText11(1000) As String

    Public LineText2(200) As String
    ''' <summary>
    ''' LineFlagTable1 has six columns per line, 201 × 6 = 1,206 Booleans.
    ''' </summary>
    Public LineFlagTable1(200, 5) As Boolean
    Public LineNumber1(200), LineNumber2(200) As Integer
    Public LineText3(200), LineText4(200) As String

    ''' <summary>
    ''' PickAmount2 to 7 are six Long arrays of four entries each.
    ''' </summary>
    Public PickAmount2(3), PickAmount3(3), PickAmount4(3), PickAmount5(3), PickAmount6(3), PickAmount7(3) As Long
    ''' <summary>
    ''' ExtraAmount1 runs 0 to 5, which is six entries.
    ''' </summary>
    Public ExtraAmount1(5) As Long

    ''' <summary>
    ''' The Event arrays run 0 to 3000, which is 3001 entries.
    ''' </summary>
    Public EventText1(3000), EventText2(3000) As String
    Public EventDate1(3000) As Date
    Public EventText3(3000), EventText4(3000) As String
    ''' <summary>
    ''' EventTextTable1 holds 3001 × 6 = 18,006 references, 144,048 bytes on 64-bit, over the large
    ''' object heap limit.
    ''' </summary>
    Public EventTextTable1(3000, 5) As String
    Public EventText5(3000), EventText6(3000) As String
    Public EventDate2(3000) As Date
    Public EventNumber1(3000) As Integer
    Public EventText7(3000), EventText8(3000) As String
    ''' <summary>
    ''' EventAmount1 and 2 are 3001 × 8 = 24,008 bytes each.
    ''' </summary>
    Public EventAmount1(3000), EventAmount2(3000) As Long
    Public EventFlag1(3000) As Boolean
    Public EventNumber2(3000), EventNumber3(3000), EventNumber4(3000), EventNumber5(3000), EventNumber6(3000) As Integer
    Public EventFlag2(3000) As Boolean
    Public EventText9(3000) As String
    Public EventDate3(3000) As Date
    Public EventFlag3(3000) As Boolean
    Public EventNumber7(3000) As Integer

    ''' <summary>
    ''' EntryText44 onward return to the 0 to 500 Entry bound.
    ''' </summary>
    Public EntryText44(500) As String
    Public EntryNumber97(500) As Integer
    Public EntryText45(500), EntryText46(500), EntryText47(500) As String
    ''' <summary>
    ''' EntryTextTable12 has five columns, 0 to 4.
    ''' </summary>
    Public EntryTextTable12(500, 4) As String
    Public EntryText48(500), EntryText49(500) As String
    Public EntryNumber98(500) As Integer
    Public EntryDate16(500) As Date
    Public EntryAmount53(500) As Long
    ''' <summary>
    ''' EntryTextTable13 to 15 have twenty columns each: 501 × 20 = 10,020 references, 80,160 bytes
    ''' on 64-bit, just under the 85,000-byte limit.
    ''' </summary>
    Public EntryTextTable13(500, 19), EntryTextTable14(500, 19), EntryTextTable15(500, 19) As String
    Public EntryTextTable16(500, 9) As String
    Public EntryText50(500) As String
    Public EntryNumber99(500) As Integer
    Public EntryText51(500), EntryText52(500), EntryText53(500) As String
    Public EntryNumber100(500) As Integer
    Public EntryDate17(500) As Date
    Public EntryAmount54(500) As Long
    Public EntryText54(500) As String
    Public EntryNumber101(500) As Integer

    ''' <summary>
    ''' ListText12 onward return to the 0 to 1000 List bound.
    ''' </summary>
    Public ListText12(1000) As String
    Public ListDate2(1000) As Date
    Public ListText13(1000), ListText14(1000), ListText15(1000), ListText16(1000), ListText17(1000) As String
    Public ListNumber2(1000), ListNumber3(1000) As Integer
    Public ListAmount1(1000) As Long
    Public ListText18(1000) As String
    Public ListDate3(1000) As Date
    Public ListText19(1000), ListText20(1000), ListText21(1000), ListText22(1000), ListText23(1000) As String
    Public ListNumber4(1000), ListNumber5(1000), ListNumber6(1000) As Integer
    Public ListAmount2(1000) As Long

    ''' <summary>
    ''' The Slot arrays run 0 to 2001, which is 2002 entries, one more than the Row arrays below (0
    ''' to 2000). Index 2001 fits here but throws IndexOutOfRangeException there.
    ''' </summary>
    Public SlotNumber1(2001) As Integer
    ''' <summary>
    ''' Each Slot String array holds 2002 references, 16,016 bytes on 64-bit.
    ''' </summary>
    Public SlotText1(2001), SlotText2(2001), SlotText3(2001), SlotText4(2001) As String
    Public SlotDate1(2001) As Date
    Public SlotText5(2001) As String
    Public SlotNumber2(2001), SlotNumber3(2001) As Integer
    ''' <summary>
    ''' SlotTextTable1, SlotFlagTable1 and SlotNumberTable1 share the 2002 × 6 shape, as do
    ''' SlotTextTable3 and 8, at 12,012 cells each.
    ''' </summary>
    Public SlotTextTable1(2001, 5) As String
    Public SlotFlagTable1(2001, 5) As Boolean
    Public SlotNumberTable1(2001, 5) As Integer
    Public SlotNumber4(2001) As Integer
    Public SlotText6(2001), SlotText7(2001) As String
    Public SlotFlag1(2001), SlotFlag2(2001) As Boolean
    ''' <summary>
    ''' SlotTextTable2 and SlotNumberTable2 have three columns, 0 to 2, like SlotTextTable7.
    ''' </summary>
    Public SlotTextTable2(2001, 2) As String
    Public SlotNumberTable2(2001, 2) As Integer
    Public SlotNumber5(2001) As Integer
    Public SlotDate2(2001) As Date
    Public SlotText8(2001) As String
    Public SlotTextTable3(2001, 5) As String
    ''' <summary>
    ''' SlotTextTable4 and 5 have eleven columns, 0 to 10. RowTextTable13 and 14 have the same
    ''' column count, but their rows stop at 2000.
    ''' </summary>
    Public SlotTextTable4(2001, 10), SlotTextTable5(2001, 10) As String
    ''' <summary>
    ''' SlotRatio1 is a Double array. Converting an element that holds NaN or Infinity to Integer
    ''' with CInt throws OverflowException.
    ''' </summary>
    Public SlotRatio1(2001) As Double
    Public SlotAmount1(2001) As Long
    ''' <summary>
    ''' SlotNumber6 to 11 are six Integer arrays of 2002 × 4 = 8,008 bytes each.
    ''' </summary>
    Public SlotNumber6(2001), SlotNumber7(2001), SlotNumber8(2001), SlotNumber9(2001), SlotNumber10(2001), SlotNumber11(2001) As Integer
    Public SlotAmount2(2001), SlotAmount3(2001), SlotAmount4(2001), SlotAmount5(2001), SlotAmount6(2001) As Long
    Public SlotNumber12(2001), SlotNumber13(2001), SlotNumber14(2001), SlotNumber15(2001) As Integer
    Public SlotAmount7(2001) As Long
    Public SlotFlag3(2001), SlotFlag4(2001) As Boolean
    Public SlotText9(2001) As String
    Public SlotFlag5(2001) As Boolean
    ''' <summary>
    ''' SlotAmount8 to 19 are twelve Long arrays of 16,016 bytes each.
    ''' </summary>
    Public SlotAmount8(2001), SlotAmount9(2001), SlotAmount10(2001), SlotAmount11(2001), SlotAmount12(2001), _
        SlotAmount13(2001), SlotAmount14(2001), SlotAmount15(2001), SlotAmount16(2001), SlotAmount17(2001), _
        SlotAmount18(2001), SlotAmount19(2001) As Long
    ''' <summary>
    ''' SlotNumberTable3 and SlotTextTable6 have four columns, 0 to 3.
    ''' </summary>
    Public SlotNumberTable3(2001, 3) As Integer
    Public SlotTextTable6(2001, 3) As String
    ''' <summary>
    ''' SlotDate3 to 8 are six Date arrays of 2002 entries, 16,016 bytes each.
    ''' </summary>
    Public SlotDate3(2001), SlotDate4(2001), SlotDate5(2001), SlotDate6(2001), SlotDate7(2001), SlotDate8(2001) As Date
    Public SlotNumber16(2001), SlotNumber17(2001), SlotNumber18(2001), SlotNumber19(2001), SlotNumber20(2001), SlotNumber21(2001) As Integer
    ''' <summary>
    ''' Six groups of the six widths make 840 Long columns. At 2002 rows × 8 bytes that is
    ''' 13,453,440 bytes, all zero until written.
    ''' </summary>
    Public SlotAmountTable1(2001, 28), SlotAmountTable2(2001, 35), SlotAmountTable3(2001, 8), SlotAmountTable4(2001, 38), _
        SlotAmountTable5(2001, 16), SlotAmountTable6(2001, 9), _
        SlotAmountTable7(2001, 28), SlotAmountTable8(2001, 35), SlotAmountTable9(2001, 8), SlotAmountTable10(2001, 38), _
        SlotAmountTable11(2001, 16), SlotAmountTable12(2001, 9), _
        SlotAmountTable13(2001, 28), SlotAmountTable14(2001, 35), SlotAmountTable15(2001, 8), SlotAmountTable16(2001, 38), _
        SlotAmountTable17(2001, 16), SlotAmountTable18(2001, 9), _
        SlotAmountTable19(2001, 28), SlotAmountTable20(2001, 35), SlotAmountTable21(2001, 8), SlotAmountTable22(2001, 38), _
        SlotAmountTable23(2001, 16), SlotAmountTable24(2001, 9), _
        SlotAmountTable25(2001, 28), SlotAmountTable26(2001, 35), SlotAmountTable27(2001, 8), SlotAmountTable28(2001, 38), _
        SlotAmountTable29(2001, 16), SlotAmountTable30(2001, 9), _
        SlotAmountTable31(2001, 28), SlotAmountTable32(2001, 35), SlotAmountTable33(2001, 8), SlotAmountTable34(2001, 38), _
        SlotAmountTable35(2001, 16), SlotAmountTable36(2001, 9) As Long
    ''' <summary>
    ''' SlotAmount20 to 25 are six Long arrays declared between the Long and the Integer table
    ''' groups.
    ''' </summary>
    Public SlotAmount20(2001), SlotAmount21(2001), SlotAmount22(2001), SlotAmount23(2001), SlotAmount24(2001), SlotAmount25(2001) As Long
    ''' <summary>
    ''' Three groups of the six widths make 420 Integer columns: 2002 × 420 × 4 = 3,363,360 bytes.
    ''' </summary>
    Public SlotNumberTable4(2001, 28), SlotNumberTable5(2001, 35), SlotNumberTable6(2001, 8), SlotNumberTable7(2001, 38), _
        SlotNumberTable8(2001, 16), SlotNumberTable9(2001, 9), _
        SlotNumberTable10(2001, 28), SlotNumberTable11(2001, 35), SlotNumberTable12(2001, 8), SlotNumberTable13(2001, 38), _
        SlotNumberTable14(2001, 16), SlotNumberTable15(2001, 9), _
        SlotNumberTable16(2001, 28), SlotNumberTable17(2001, 35), SlotNumberTable18(2001, 8), SlotNumberTable19(2001, 38), _
        SlotNumberTable20(2001, 16), SlotNumberTable21(2001, 9) As Integer
    Public SlotFlag6(2001) As Boolean
    Public SlotNumber22(2001) As Integer
    ''' <summary>
    ''' This block has the same shape as SlotNumberTable4 to 21, another 3,363,360 bytes. Column
    ''' widths must match group by group for shared column loops to fit.
    ''' </summary>
    Public SlotNumberTable22(2001, 28), SlotNumberTable23(2001, 35), SlotNumberTable24(2001, 8), SlotNumberTable25(2001, 38), _
        SlotNumberTable26(2001, 16), SlotNumberTable27(2001, 9), _
        SlotNumberTable28(2001, 28), SlotNumberTable29(2001, 35), SlotNumberTable30(2001, 8), SlotNumberTable31(2001, 38), _
        SlotNumberTable32(2001, 16), SlotNumberTable33(2001, 9), _
        SlotNumberTable34(2001, 28), SlotNumberTable35(2001, 35), SlotNumberTable36(2001, 8), SlotNumberTable37(2001, 38), _
        SlotNumberTable38(2001, 16), SlotNumberTable39(2001, 9) As Integer
    Public SlotFlag7(2001) As Boolean
    Public SlotText10(2001), SlotText11(2001) As String
    Public SlotTextTable7(2001, 2) As String
    Public SlotText12(2001) As String
    Public SlotTextTable8(2001, 5) As String
    Public SlotAmount26(2001), SlotAmount27(2001) As Long
    Public SlotFlag8(2001) As Boolean
    Public SlotText13(2001) As String
    Public SlotNumber23(2001) As Integer
    Public SlotFlag9(2001) As Boolean
    Public SlotText14(2001) As String
    Public SlotNumber24(2001) As Integer
    ''' <summary>
    ''' SlotAmount28 to 38 are eleven Long arrays on the 2001 Slot bound.
    ''' </summary>
    Public SlotAmount28(2001), SlotAmount29(2001), SlotAmount30(2001), SlotAmount31(2001), SlotAmount32(2001), _
        SlotAmount33(2001), SlotAmount34(2001), SlotAmount35(2001), SlotAmount36(2001), SlotAmount37(2001), _
        SlotAmount38(2001) As Long
    Public SlotText15(2001), SlotText16(2001), SlotText17(2001) As String
    ''' <summary>
    ''' SlotFlag10 to 17 are eight Boolean arrays of 2002 bytes each.
    ''' </summary>
    Public SlotFlag10(2001), SlotFlag11(2001), SlotFlag12(2001), SlotFlag13(2001), _
        SlotFlag14(2001), SlotFlag15(2001), SlotFlag16(2001), SlotFlag17(2001) As Boolean
    ''' <summary>
    ''' From here, SlotAmount39 to 48 alternate with SlotFlag18 to 26: ten Long arrays and nine
    ''' Boolean arrays, all indexed 0 to 2001.
    ''' </summary>
    Public SlotAmount39(2001) As Long
    Public SlotFlag18(2001) As Boolean
    Public SlotAmount40(2001) As Long
    Public SlotFlag19(2001) As Boolean
    Public SlotAmount41(2001) As Long
    Public SlotFlag20(2001) As Boolean
    Public SlotAmount42(2001) As Long
    Public SlotFlag21(2001) As Boolean
    Public SlotAmount43(2001) As Long
    Public SlotFlag22(2001) As Boolean
    Public SlotAmount44(2001) As Long
    Public SlotFlag23(2001) As Boolean
    Public SlotAmount45(2001) As Long
    Public SlotFlag24(2001) As Boolean
    Public SlotAmount46(2001) As Long
    Public SlotFlag25(2001) As Boolean
    Public SlotAmount47(2001) As Long
    Public SlotFlag26(2001) As Boolean
    Public SlotAmount48(2001) As Long

    ''' <summary>
    ''' The Row arrays run 0 to 2000, which is 2001 entries. CurrentNumber1 and CurrentNumber14 both
    ''' start equal to this upper bound.
    ''' </summary>
    Public RowNumber1(2000) As Integer
    ''' <summary>
    ''' Each Row String array holds 2001 references, 16,008 bytes on 64-bit.
    ''' </summary>
    Public RowText1(2000), RowText2(2000) As String
    ''' <summary>
    ''' RowTextTable1 has twenty columns, 0 to 19. With RowTextTable2 to 9 that makes nine such
    ''' tables of 40,020 references each, 2,881,440 bytes together on 64-bit.
    ''' </summary>
    Public RowTextTable1(2000, 19) As String
    ''' <summary>
    ''' RowNumberTable1 to 3 share the 2001 × 20 shape at 160,080 bytes each, so a column loop from
    ''' 0 to 19 fits them and the nine text tables alike.
    ''' </summary>
    Public RowNumberTable1(2000, 19), RowNumberTable2(2000, 19), RowNumberTable3(2000, 19) As Integer
    Public RowTextTable2(2000, 19), RowTextTable3(2000, 19), RowTextTable4(2000, 19), RowTextTable5(2000, 19) As String
    Public RowAmount1(2000), RowAmount2(2000) As Long
    Public RowTextTable6(2000, 19), RowTextTable7(2000, 19), RowTextTable8(2000, 19), RowTextTable9(2000, 19) As String
    Public RowText3(2000) As String
    Public RowDate1(2000) As Date
    Public RowText4(2000) As String
    Public RowNumber2(2000), RowNumber3(2000) As Integer
    ''' <summary>
    ''' RowTextTable10, RowTextTable12 and RowTextTable16 have six columns, 0 to 5.
    ''' </summary>
    Public RowTextTable10(2000, 5) As String
    Public RowText5(2000) As String
    Public RowFlag1(2000), RowFlag2(2000) As Boolean
    ''' <summary>
    ''' RowTextTable11 and RowNumberTable4 have three columns, 0 to 2.
    ''' </summary>
    Public RowTextTable11(2000, 2) As String
    Public RowNumberTable4(2000, 2) As Integer
    Public RowNumber4(2000) As Integer
    Public RowFlag3(2000), RowFlag4(2000), RowFlag5(2000) As Boolean
    Public RowText6(2000) As String
    Public RowTextTable12(2000, 5) As String
    Public RowText7(2000) As String
    Public RowDate2(2000) As Date
    Public RowTextTable13(2000, 10), RowTextTable14(2000, 10) As String
    ''' <summary>
    ''' RowRatio1 is a Double array indexed like the other Row arrays.
    ''' </summary>
    Public RowRatio1(2000) As Double
    Public RowAmount3(2000) As Long
    Public RowNumber5(2000), RowNumber6(2000), RowNumber7(2000), RowNumber8(2000), RowNumber9(2000), RowNumber10(2000) As Integer
    Public RowAmount4(2000), RowAmount5(2000), RowAmount6(2000), RowAmount7(2000), RowAmount8(2000) As Long
    Public RowNumber11(2000), RowNumber12(2000), RowNumber13(2000), RowNumber14(2000) As Integer
    Public RowFlag6(2000) As Boolean
    ''' <summary>
    ''' RowNumberTable5 and RowTextTable15 have four columns, 0 to 3.
    ''' </summary>
    Public RowNumberTable5(2000, 3) As Integer
    Public RowTextTable15(2000, 3) As String
    ''' <summary>
    ''' RowAmount9 to 20 are twelve Long arrays of 16,008 bytes each.
    ''' </summary>
    Public RowAmount9(2000), RowAmount10(2000), RowAmount11(2000), RowAmount12(2000), RowAmount13(2000), _
        RowAmount14(2000), RowAmount15(2000), RowAmount16(2000), RowAmount17(2000), RowAmount18(2000), _
        RowAmount19(2000), RowAmount20(2000) As Long
    Public RowFlag7(2000) As Boolean
    Public RowNumber15(2000) As Integer
    ''' <summary>
    ''' RowDate3 to 8 and RowNumber16 to 21 on the next line follow SlotDate3 to 8 and SlotNumber16
    ''' to 21 in numbering, but each has one entry fewer.
    ''' </summary>
    Public RowDate3(2000), RowDate4(2000), RowDate5(2000), RowDate6(2000), RowDate7(2000), RowDate8(2000) As Date
    Public RowNumber16(2000), RowNumber17(2000), RowNumber18(2000), RowNumber19(2000), RowNumber20(2000), RowNumber21(2000) As Integer
    ''' <summary>
    ''' Six groups make 840 Long columns: 2001 rows × 840 × 8 = 13,446,720 bytes.
    ''' </summary>
    Public RowAmountTable1(2000, 28), RowAmountTable2(2000, 35), RowAmountTable3(2000, 8), RowAmountTable4(2000, 38), _
        RowAmountTable5(2000, 16), RowAmountTable6(2000, 9), _
        RowAmountTable7(2000, 28), RowAmountTable8(2000, 35), RowAmountTable9(2000, 8), RowAmountTable10(2000, 38), _
        RowAmountTable11(2000, 16), RowAmountTable12(2000, 9), _
        RowAmountTable13(2000, 28), RowAmountTable14(2000, 35), RowAmountTable15(2000, 8), RowAmountTable16(2000, 38), _
        RowAmountTable17(2000, 16), RowAmountTable18(2000, 9), _
        RowAmountTable19(2000, 28), RowAmountTable20(2000, 35), RowAmountTable21(2000, 8), RowAmountTable22(2000, 38), _
        RowAmountTable23(2000, 16), RowAmountTable24(2000, 9), _
        RowAmountTable25(2000, 28), RowAmountTable26(2000, 35), RowAmountTable27(2000, 8), RowAmountTable28(2000, 38), _
        RowAmountTable29(2000, 16), RowAmountTable30(2000, 9), _
        RowAmountTable31(2000, 28), RowAmountTable32(2000, 35), RowAmountTable33(2000, 8), RowAmountTable34(2000, 38), _
        RowAmountTable35(2000, 16), RowAmountTable36(2000, 9) As Long
    ''' <summary>
    ''' RowAmount21 to 26 are six Long arrays between the Long and the Integer table groups.
    ''' </summary>
    Public RowAmount21(2000), RowAmount22(2000), RowAmount23(2000), RowAmount24(2000), RowAmount25(2000), RowAmount26(2000) As Long
    ''' <summary>
    ''' These 36 Integer tables are six groups of the six widths: 2001 × 840 × 4 = 6,723,360 bytes.
    ''' </summary>
    Public RowNumberTable6(2000, 28), RowNumberTable7(2000, 35), RowNumberTable8(2000, 8), RowNumberTable9(2000, 38), _
        RowNumberTable10(2000, 16), RowNumberTable11(2000, 9), _
        RowNumberTable12(2000, 28), RowNumberTable13(2000, 35), RowNumberTable14(2000, 8), RowNumberTable15(2000, 38), _
        RowNumberTable16(2000, 16), RowNumberTable17(2000, 9), _
        RowNumberTable18(2000, 28), RowNumberTable19(2000, 35), RowNumberTable20(2000, 8), RowNumberTable21(2000, 38), _
        RowNumberTable22(2000, 16), RowNumberTable23(2000, 9), _
        RowNumberTable24(2000, 28), RowNumberTable25(2000, 35), RowNumberTable26(2000, 8), RowNumberTable27(2000, 38), _
        RowNumberTable28(2000, 16), RowNumberTable29(2000, 9), _
        RowNumberTable30(2000, 28), RowNumberTable31(2000, 35), RowNumberTable32(2000, 8), RowNumberTable33(2000, 38), _
        RowNumberTable34(2000, 16), RowNumberTable35(2000, 9), _
        RowNumberTable36(2000, 28), RowNumberTable37(2000, 35), RowNumberTable38(2000, 8), RowNumberTable39(2000, 38), _
        RowNumberTable40(2000, 16), RowNumberTable41(2000, 9) As Integer
    Public RowFlag8(2000) As Boolean
    Public RowText8(2000) As String
    Public RowTextTable16(2000, 5) As String
    ''' <summary>
    ''' RowAmount27 to 40 are fourteen Long arrays on the 2000 Row bound.
    ''' </summary>
    Public RowAmount27(2000), RowAmount28(2000), RowAmount29(2000), RowAmount30(2000), RowAmount31(2000), _
        RowAmount32(2000), RowAmount33(2000), RowAmount34(2000), RowAmount35(2000), RowAmount36(2000), _
        RowAmount37(2000), RowAmount38(2000), RowAmount39(2000), RowAmount40(2000) As Long
    Public RowNumber22(2000) As Integer
    Public RowFlag9(2000) As Boolean
    Public RowText9(2000) As String
    Public RowNumber23(2000), RowNumber24(2000) As Integer
    ''' <summary>
    ''' RowFlag10 to 19 are ten Boolean arrays of 2001 bytes each.
    ''' </summary>
    Public RowFlag10(2000), RowFlag11(2000), RowFlag12(2000), RowFlag13(2000), RowFlag14(2000), _
        RowFlag15(2000), RowFlag16(2000), RowFlag17(2000), RowFlag18(2000), RowFlag19(2000) As Boolean
    ''' <summary>
    ''' RowAmount41 to 50 alternate with RowFlag20 to 28: ten Long arrays and nine Boolean arrays,
    ''' the same pattern as the Slot run but on the 2000 bound.
    ''' </summary>
    Public RowAmount41(2000) As Long
    Public RowFlag20(2000) As Boolean
    Public RowAmount42(2000) As Long
    Public RowFlag21(2000) As Boolean
    Public RowAmount43(2000) As Long
    Public RowFlag22(2000) As Boolean
    Public RowAmount44(2000) As Long
    Public RowFlag23(2000) As Boolean
    Public RowAmount45(2000) As Long
    Public RowFlag24(2000) As Boolean
    Public RowAmount46(2000) As Long
    Public RowFlag25(2000) As Boolean
    Public RowAmount47(2000) As Long
    Public RowFlag26(2000) As Boolean
    Public RowAmount48(2000) As Long
    Public RowFlag27(2000) As Boolean
    Public RowAmount49(2000) As Long
    Public RowFlag28(2000) As Boolean
    Public RowAmount50(2000) As Long

    ''' <summary>
    ''' LineText5 to 9 keep the 0 to 200 Line bound.
    ''' </summary>
    Public LineText5(200), LineText6(200), LineText7(200), LineText8(200), LineText9(200) As String
    Public LineNumber3(200), LineNumber4(200), LineNumber5(200), LineNumber6(200) As Integer
    Public LineFlag1(200) As Boolean
    ''' <summary>
    ''' LineTextTable2 and LineFlagTable2 share the 201 × 20 shape with LineTextTable3 to 11 and
    ''' LineNumberTable1 to 3, at 4,020 cells each.
    ''' </summary>
    Public LineTextTable2(200, 19) As String
    Public LineFlagTable2(200, 19) As Boolean
    Public LineTextTable3(200, 19), LineTextTable4(200, 19), LineTextTable5(200, 19), LineTextTable6(200, 19) As String
    Public LineNumberTable1(200, 19), LineNumberTable2(200, 19), LineNumberTable3(200, 19) As Integer
    Public LineTextTable7(200, 19), LineTextTable8(200, 19), LineTextTable9(200, 19), _
        LineTextTable10(200, 19), LineTextTable11(200, 19) As String
    Public LineFlag2(200), LineFlag3(200) As Boolean
    Public LineNumber7(200) As Integer
    Public LineFlag4(200), LineFlag5(200) As Boolean
    ''' <summary>
    ''' Each of these is one Shared value for the whole process, so every screen reading a flag sees
    ''' every other screen's writes. All of them start False.
    ''' </summary>
    Public CurrentFlag2, CurrentFlag3, CurrentFlag4, CurrentFlag5, CurrentFlag6, CurrentFlag7, CurrentFlag8, _
        CurrentFlag9, CurrentFlag10, CurrentFlag11, CurrentFlag12, CurrentFlag13, CurrentFlag14, CurrentFlag15, _
        CurrentFlag16, CurrentFlag17, CurrentFlag18, CurrentFlag19, CurrentFlag20, CurrentFlag21, CurrentFlag22, _
        CurrentFlag23, CurrentFlag24, CurrentFlag25, CurrentFlag26, CurrentFlag27, CurrentFlag28, CurrentFlag29, _
        CurrentFlag30, CurrentFlag31, CurrentFlag32, CurrentFlag33, CurrentFlag34, CurrentFlag35, CurrentFlag36 As Boolean

    ''' <summary>
    ''' GroupText3 onward keep the 0 to 100 Group bound.
    ''' </summary>
    Public GroupText3(100) As String
    Public GroupNumber1(100), GroupNumber2(100) As Integer
    Public GroupText4(100) As String
    Public GroupAmount3(100) As Long
    Public GroupNumber3(100), GroupNumber4(100) As Integer

    ''' <summary>
    ''' RowDate9 and the Row arrays after it keep the 0 to 2000 bound.
    ''' </summary>
    Public RowDate9(2000) As Date
    Public RowText10(2000), RowText11(2000), RowText12(2000), RowText13(2000) As String
    Public RowFlag29(2000) As Boolean
    Public RowNumber25(2000) As Integer
    Public RowAmount51(2000), RowAmount52(2000) As Long
    Public RowNumber26(2000), RowNumber27(2000) As Integer
    Public RowFlag30(2000) As Boolean
    Public RowNumber28(2000) As Integer
    Public RowFlag31(2000) As Boolean
    Public RowNumber29(2000) As Integer
    Public RowAmount53(2000) As Long
    Public RowNumber30(2000), RowNumber31(2000) As Integer
    Public RowAmount54(2000), RowAmount55(2000) As Long
    ''' <summary>
    ''' CurrentNumber14 receives 2000 only when the type initializer reaches this line, after every
    ''' array above it has been allocated.
    ''' </summary>
    Public CurrentNumber14 As Integer = 2000

    ''' <summary>
    ''' LineDate1 starts another Line block on the 0 to 200 bound.
    ''' </summary>
    Public LineDate1(200) As Date
    Public LineText10(200), LineText11(200), LineText12(200), LineText13(200) As String
    Public LineFlag6(200) As Boolean
    Public LineNumber8(200) As Integer
    ''' <summary>
    ''' LineAmount1 to 5 are Long arrays of 201 entries.
    ''' </summary>
    Public LineAmount1(200), LineAmount2(200) As Long
    Public LineNumber9(200), LineNumber10(200) As Integer
    Public LineFlag7(200) As Boolean
    Public LineNumber11(200) As Integer
    Public LineFlag8(200) As Boolean
    Public LineNumber12(200) As Integer
    Public LineAmount3(200) As Long
    Public LineNumber13(200), LineNumber14(200) As Integer
    Public LineAmount4(200), LineAmount5(200) As Long

    ''' <summary>
    ''' The Setting arrays run 0 to 46, which is 47 entries. SettingTextTable1 adds six columns, 0
    ''' to 5.
    ''' </summary>
    Public SettingText1(46), SettingText2(46) As String
    Public SettingTextTable1(46, 5) As String
    Public SettingText3(46), SettingText4(46) As String
    Public SettingFlag1(46) As Boolean
    Public SettingNumber1(46) As Integer
    Public SettingText5(46), SettingText6(46), SettingText7(46), SettingText8(46) As String
    Public SettingNumber2(46), SettingNumber3(46), SettingNumber4(46) As Integer
    Public SettingText9(46), SettingText10(46), SettingText11(46) As String
    Public SettingFlag2(46) As Boolean
    Public SettingText12(46) As String
    Public CurrentNumber15, CurrentNumber16 As Integer
    Public CurrentText7, CurrentText8 As String
    ''' <summary>
    ''' CaptionText1 runs 0 to 84, which is 85 entries.
    ''' </summary>
    Public CaptionText1(84) As String
    Public CurrentNumber17 As Integer
    Public CurrentText9, CurrentText10, CurrentText11 As String
    Public CurrentNumber18 As Integer
    Public CurrentText12, CurrentText13, CurrentText14, CurrentText15, CurrentText16 As String
    ''' <summary>
    ''' CurrentAmount1 is a single Long that starts at 0.
    ''' </summary>
    Public CurrentAmount1 As Long
    Public GroupText5(100) As String
    Public GroupNumber5(100) As Integer
    ''' <summary>
    ''' GroupTextTable1 has three columns, 0 to 2.
    ''' </summary>
    Public GroupTextTable1(100, 2) As String
    Public GroupText6(100) As String
    Public GroupAmount4(100) As Long
    Public GroupNumber6(100) As Integer
    Public CurrentText17 As String
    Public CurrentDate3, CurrentDate4 As Date
    Public CurrentText18, CurrentText19, CurrentText20 As String
    Public CurrentAmount2 As Long
    Public CurrentNumber19, CurrentNumber20 As Integer
    ''' <summary>
    ''' PickText5, PickNumber5 to 7 and PickAmount8 keep the four-entry Pick bound.
    ''' </summary>
    Public PickText5(3) As String
    Public PickNumber5(3) As Integer
    Public PickAmount8(3) As Long
    Public PickNumber6(3), PickNumber7(3) As Integer
    Public LineText14(200), LineText15(200), LineText16(200) As String
    Public LineFlag9(200), LineFlag10(200) As Boolean
    Public TeamText39(50), TeamText40(50), TeamText41(50) As String
    Public TeamFlag3(50), TeamFlag4(50) As Boolean
    Public EntryText55(500), EntryText56(500) As String
    ''' <summary>
    ''' The explicit = 0 matches the Integer default, so this initializer changes no value, though
    ''' it still runs in order inside the type initializer.
    ''' </summary>
    Public CurrentNumber21 As Integer = 0
    Public BatchText6(250), BatchText7(250) As String
    Public BatchAmount3(250) As Long
    ''' <summary>
    ''' CurrentNumber22 gets the same explicit 0 as CurrentNumber21.
    ''' </summary>
    Public CurrentNumber22 As Integer = 0
    Public GroupText7(100), GroupText8(100) As String
    Public GroupNumber7(100) As Integer
    Public GroupFlag1(100) As Boolean
    Public GroupNumber8(100), GroupNumber9(100), GroupNumber10(100) As Integer
    Public CurrentNumber23 As Integer

    ''' <summary>
    ''' The Archive arrays run 0 to 5000, which is 5001 entries.
    ''' </summary>
    Public ArchiveText1(5000), ArchiveText2(5000), ArchiveText3(5000), ArchiveText4(5000) As String
    ''' <summary>
    ''' Archive Date, Long and 64-bit String arrays are 5001 × 8 = 40,008 bytes each.
    ''' </summary>
    Public ArchiveDate1(5000) As Date
    Public ArchiveNumber1(5000) As Integer
    Public ArchiveText5(5000), ArchiveText6(5000), ArchiveText7(5000) As String
    Public ArchiveNumber2(5000) As Integer
    Public ArchiveText8(5000) As String
    Public ArchiveAmount1(5000) As Long
    ''' <summary>
    ''' ArchiveFlag1 to 5 are five Boolean arrays of 5001 bytes each.
    ''' </summary>
    Public ArchiveFlag1(5000), ArchiveFlag2(5000), ArchiveFlag3(5000), ArchiveFlag4(5000), ArchiveFlag5(5000) As Boolean
    Public ArchiveText9(5000), ArchiveText10(5000), ArchiveText11(5000), ArchiveText12(5000), _
        ArchiveText13(5000), ArchiveText14(5000) As String
    Public ArchiveAmount2(5000), ArchiveAmount3(5000) As Long
    Public ArchiveText15(5000) As String
    Public ArchiveAmount4(5000), ArchiveAmount5(5000) As Long
    Public ArchiveText16(5000) As String
    Public ArchiveAmount6(5000), ArchiveAmount7(5000) As Long
    Public ArchiveText17(5000) As String
    Public ArchiveAmount8(5000), ArchiveAmount9(5000) As Long
    Public ArchiveText18(5000) As String
    Public ArchiveAmount10(5000), ArchiveAmount11(5000) As Long
    Public ArchiveText19(5000) As String
    Public ArchiveNumber3(5000), ArchiveNumber4(5000), ArchiveNumber5(5000) As Integer
    ''' <summary>
    ''' ArchiveAmount12 to 22 are eleven Long arrays on the 5000 Archive bound.
    ''' </summary>
    Public ArchiveAmount12(5000), ArchiveAmount13(5000), ArchiveAmount14(5000), ArchiveAmount15(5000), _
        ArchiveAmount16(5000), ArchiveAmount17(5000), ArchiveAmount18(5000), ArchiveAmount19(5000), _
        ArchiveAmount20(5000), ArchiveAmount21(5000), ArchiveAmount22(5000) As Long
    Public ArchiveFlag6(5000) As Boolean
    Public ArchiveDate2(5000) As Date
    Public ArchiveText20(5000) As String
    Public ArchiveFlag7(5000) As Boolean
    ''' <summary>
    ''' ArchiveAmount23 to 30 are eight Long arrays, 320,064 bytes together.
    ''' </summary>
    Public ArchiveAmount23(5000), ArchiveAmount24(5000), ArchiveAmount25(5000), ArchiveAmount26(5000), _
        ArchiveAmount27(5000), ArchiveAmount28(5000), ArchiveAmount29(5000), ArchiveAmount30(5000) As Long

    ''' <summary>
    ''' LineText17 and 18 keep the 0 to 200 Line bound.
    ''' </summary>
    Public LineText17(200), LineText18(200) As String

    ''' <summary>
    ''' EntryText57 to 60, EntryDate18, EntryNumber102 to 104 and EntryAmount55 keep the 0 to 500
    ''' Entry bound.
    ''' </summary>
    Public EntryText57(500) As String
    Public EntryDate18(500) As Date
    Public EntryText58(500), EntryText59(500), EntryText60(500) As String
    Public EntryNumber102(500), EntryNumber103(500), EntryNumber104(500) As Integer
    Public EntryAmount55(500) As Long

    Public ShortText2(20) As String
    Public ShortNumber1(20) As Integer
    Public ShortText3(20), ShortText4(20), ShortText5(20) As String
    Public ShortNumber2(20) As Integer
    ''' <summary>
    ''' ShortRatio1 and 2 are Double. CDbl of a Long holds whole numbers exactly only up to 2^53,
    ''' which is 9,007,199,254,740,992.
    ''' </summary>
    Public ShortRatio1(20), ShortRatio2(20) As Double

    Public LineText19(200), LineText20(200), LineText21(200), LineText22(200), LineText23(200) As String
    Public LineDate2(200) As Date
    Public LineText24(200), LineText25(200), LineText26(200), LineText27(200), _
        LineText28(200), LineText29(200), LineText30(200), LineText31(200) As String

    Public ListText24(1000), ListText25(1000) As String
    Public ListNumber7(1000) As Integer
    Public ListText26(1000), ListText27(1000), ListText28(1000), ListText29(1000) As String

    Public GroupText9(100) As String
    Public GroupDate1(100) As Date
    Public GroupText10(100) As String
    Public GroupNumber11(100) As Integer
    Public GroupText11(100), GroupText12(100), GroupText13(100), GroupText14(100), GroupText15(100) As String
    Public GroupNumber12(100), GroupNumber13(100) As Integer
    Public GroupFlag2(100) As Boolean
    Public GroupText16(100), GroupText17(100) As String
    Public GroupFlag3(100), GroupFlag4(100) As Boolean

    Public LineText32(200), LineText33(200) As String
    Public LineAmount6(200) As Long

    Public EntryText61(500), EntryText62(500) As String

    ''' <summary>
    ''' Award tables (rows 0 to 20; ID_Reference and DB_Conditions hold codes 1 to 300), used by User_Awards.
    ''' </summary>
    Public Items_Active(20), slctn_is_awarded(20) As Boolean
    ''' <summary>
    ''' slctn_date_award runs 0 to 20 like Items_Active, so the award tables hold 21 rows.
    ''' </summary>
    Public slctn_date_award(20) As Date
    ''' <summary>
    ''' ID_Reference_Type runs 0 to 300, 301 entries, and is indexed in step with ID_Reference and
    ''' DB_Conditions. Index 0 exists alongside codes 1 to 300.
    ''' </summary>
    Public ID_Reference_Type(300) As Integer
    ''' <summary>
    ''' slctn_desc_award is Integer, while slctn_month_award, slctn_rank_award and most other slctn_
    ''' arrays are String. Under Option Strict, moving a value between them needs CStr or CInt.
    ''' </summary>
    Public slctn_desc_award(20) As Integer
    Public DB_Conditions(300), ID_Reference(300) As String
    ''' <summary>
    ''' Items_Priority and Items_ReqReborn are String, so comparing two of them orders them as text,
    ''' and "10" sorts before "9". CInt("") throws InvalidCastException.
    ''' </summary>
    Public Items_Descriptions(20), Items_Group(20), Items_Name(20), Items_Priority(20), Items_ReqReborn(20), Items_ReqRebornName(20) As String
    ''' <summary>
    ''' Items_Value and slctn_reward_award are also String. Integer.TryParse returns False for
    ''' Nothing or "" and leaves its result at 0 instead of throwing.
    ''' </summary>
    Public Items_Type(20), Items_Value(20), slctn_month_award(20), slctn_rank_award(20), slctn_reward_award(20), slctn_sec_award(20) As String
    Public slctn_name_award(20), slctn_short_desc_award(20) As String
    ''' <summary>
    ''' Items_ConditionChangeType and slctn_global_award are 21 × 20 Integer tables with columns 0
    ''' to 19.
    ''' </summary>
    Public Items_ConditionChangeType(20, 19), slctn_global_award(20, 19) As Integer

    ''' <summary>
    ''' Band tables (bands 0 to 500; member records 0 to 8000), used by User_Bands.
    ''' </summary>
    Public BandAntennaFlags(500), BandEnabled(500), BandExtraFlagA(500), BandExtraFlagB(500), BandFileChecked(500) As Boolean
    ''' <summary>
    ''' Each Band Boolean array runs 0 to 500, 501 bytes.
    ''' </summary>
    Public BandFlagA(500), BandFlagB(500), BandFlagC(500), BandFlagD(500), BandFlagE(500), BandFlagF(500) As Boolean
    Public BandFlagG(500), BandFlagH(500), BandFlagI(500), BandFlagJ(500), BandHasPlt(500) As Boolean
    Public BandItemChecked(500), BandLinked(500), BandLocked(500), BandPltFlags(500), BandStatusFlag(500) As Boolean
    ''' <summary>
    ''' RecordAssigned and RecordHasPlt use the 8000 bound, not the Band bound of 500. A record
    ''' index above 500 fits here but throws if used in a Band array.
    ''' </summary>
    Public RecordAssigned(8000), RecordHasPlt(8000) As Boolean
    ''' <summary>
    ''' BandDateA to C are Date arrays of 501 entries.
    ''' </summary>
    Public BandDateA(500), BandDateB(500), BandDateC(500) As Date
    ''' <summary>
    ''' BandBase01 to 17 are seventeen Integer arrays. BandSetting01 to 17 further down refer to
    ''' these same arrays, one for one.
    ''' </summary>
    Public BandAntennaValue(500), BandBase01(500), BandBase02(500), BandBase03(500), BandBase04(500), BandBase05(500) As Integer
    Public BandBase06(500), BandBase07(500), BandBase08(500), BandBase09(500), BandBase10(500), BandBase11(500) As Integer
    Public BandBase12(500), BandBase13(500), BandBase14(500), BandBase15(500), BandBase16(500), BandBase17(500) As Integer
    ''' <summary>
    ''' BandCounter1 to 13 are declared in text order rather than numeric order. That order has no
    ''' effect on layout or indexing.
    ''' </summary>
    Public BandCounter1(500), BandCounter10(500), BandCounter11(500), BandCounter12(500), BandCounter13(500), BandCounter2(500) As Integer
    Public BandCounter3(500), BandCounter4(500), BandCounter5(500), BandCounter6(500), BandCounter7(500), BandCounter8(500) As Integer
    ''' <summary>
    ''' BandCurrent01 to 17 share numbering with BandBase01 to 17 but are separate arrays.
    ''' </summary>
    Public BandCounter9(500), BandCurrent01(500), BandCurrent02(500), BandCurrent03(500), BandCurrent04(500), BandCurrent05(500) As Integer
    Public BandCurrent06(500), BandCurrent07(500), BandCurrent08(500), BandCurrent09(500), BandCurrent10(500), BandCurrent11(500) As Integer
    Public BandCurrent12(500), BandCurrent13(500), BandCurrent14(500), BandCurrent15(500), BandCurrent16(500), BandCurrent17(500) As Integer
    Public BandExtraValueA(500), BandExtraValueB(500) As Integer
    ''' <summary>
    ''' BandGroup1Average to 6 are Integer. An average computed with / is a Double, which CInt
    ''' rounds half to even, 2.5 to 2 and 3.5 to 4, while \ truncates.
    ''' </summary>
    Public BandGroup1Average(500), BandGroup2Average(500), BandGroup3Average(500), BandGroup4Average(500) As Integer
    Public BandGroup5Average(500), BandGroup6Average(500), BandItemValue(500), BandLabelCounts(500), BandLinkCount(500) As Integer
    ''' <summary>
    ''' BandPercentA and B are Integer, so a stored percentage loses its fraction: 2 / 3 * 100 is
    ''' 66.67, and CInt makes it 67.
    ''' </summary>
    Public BandPercentA(500), BandPercentB(500), BandPltValueA(500) As Integer
    Public BandPltValueB(500), BandPrimaryValue(500), BandSecondaryValue(500), BandSeriesCount1(500), BandSeriesCount2(500), BandSeriesCount3(500) As Integer
    ''' <summary>
    ''' BandStatusLongA and B are declared Integer. A Long stored into them needs CInt and must fit
    ''' Integer range.
    ''' </summary>
    Public BandStatusLongA(500), BandStatusLongB(500) As Integer
    ''' <summary>
    ''' BandTotal01 to 34 are 34 Integer arrays of 2,004 bytes each.
    ''' </summary>
    Public BandStdValueA(500), BandStdValueB(500), BandTotal01(500), BandTotal02(500), BandTotal03(500), BandTotal04(500) As Integer
    Public BandTotal05(500), BandTotal06(500), BandTotal07(500), BandTotal08(500), BandTotal09(500), BandTotal10(500) As Integer
    Public BandTotal11(500), BandTotal12(500), BandTotal13(500), BandTotal14(500), BandTotal15(500), BandTotal16(500) As Integer
    Public BandTotal17(500), BandTotal18(500), BandTotal19(500), BandTotal20(500), BandTotal21(500), BandTotal22(500) As Integer
    Public BandTotal23(500), BandTotal24(500), BandTotal25(500), BandTotal26(500), BandTotal27(500), BandTotal28(500) As Integer
    Public BandTotal29(500), BandTotal30(500), BandTotal31(500), BandTotal32(500), BandTotal33(500), BandTotal34(500) As Integer
    ''' <summary>
    ''' These Record arrays use the 8000 Item bound. RecordPltLongA and B are declared Integer.
    ''' </summary>
    Public RecordAll(8000), RecordPltCounter(8000), RecordPltLongA(8000), RecordPltLongB(8000), RecordPltValue(8000), RecordVa(8000) As Integer
    Public RecordValueA(8000), RecordValueB(8000), RecordValueC(8000) As Integer
    ''' <summary>
    ''' BandPltLongA to C, BandRangeA to C with their Max arrays, and BandStdLongA and B are Long
    ''' arrays of 501 entries.
    ''' </summary>
    Public BandPltLongA(500), BandPltLongB(500), BandPltLongC(500), BandRangeA(500), BandRangeAMax(500), BandRangeB(500) As Long
    Public BandRangeBMax(500), BandRangeC(500), BandRangeCMax(500), BandStdLongA(500), BandStdLongB(500) As Long
    ''' <summary>
    ''' RecordDue, RecordLongA and RecordPltLong are Long arrays on the 8000 bound, 64,008 bytes
    ''' each.
    ''' </summary>
    Public RecordDue(8000), RecordLongA(8000), RecordPltLong(8000) As Long
    ''' <summary>
    ''' afn and afx are String arrays on the 0 to 500 Band bound.
    ''' </summary>
    Public afn(500), afx(500), BandAntennas(500), BandCategories(500), BandCodes(500), BandItemNames(500) As String
    Public BandNames(500), BandNoteA(500), BandNoteB(500), BandNoteC(500), BandNoteD(500) As String
    Public BandNoteE(500), BandNoteF(500), BandNoteG(500), BandNoteH(500), BandNoteI(500), BandNoteJ(500) As String
    Public BandOptionNames(500), BandOptions(500), BandPltNames(500), BandPowerTables(500), BandStatusTextA(500) As String
    ''' <summary>
    ''' TypeImagePaths and TypeNames use the 0 to 500 Band bound.
    ''' </summary>
    Public BandStatusTextB(500), TypeImagePaths(500), TypeNames(500) As String
    ''' <summary>
    ''' RecordBandNames and RecordPltNames use the 8000 bound.
    ''' </summary>
    Public RecordBandNames(8000), RecordPltNames(8000) As String
    ''' <summary>
    ''' BandSlotFlags, BandSlotDates, BandSlotValues, BandSlotNames, BandLinks and BandSeries1 to 11
    ''' all share the 501 × 6 shape.
    ''' </summary>
    Public BandSlotFlags(500, 5) As Boolean
    Public BandSlotDates(500, 5) As Date
    ''' <summary>
    ''' BandGroup1History to 6 have twelve columns, 0 to 11, like ItemNumberTable1 to 6 and
    ''' EntryNumberTable7 to 12. Each is 501 × 12 × 4 = 24,048 bytes.
    ''' </summary>
    Public BandGroup1History(500, 11), BandGroup2History(500, 11), BandGroup3History(500, 11), BandGroup4History(500, 11), BandGroup5History(500, 11), BandGroup6History(500, 11) As Integer
    ''' <summary>
    ''' BandGroup1Values has 29 columns, the FirstGrid width. In the flat row-major order that
    ''' Array.Clear uses, row 2 begins at 2 × 29 = 58, so Array.Clear(BandGroup1Values, 58, 29)
    ''' clears row 2 alone.
    ''' </summary>
    Public BandGroup1Values(500, 28) As Integer
    ''' <summary>
    ''' BandGroup2Values has 36 columns, 0 to 35. BandGroupB and Val_pftl further down refer to this
    ''' same array.
    ''' </summary>
    Public BandGroup2Values(500, 35) As Integer
    ''' <summary>
    ''' BandGroup3Values and BandGroup6Values both have 9 columns, 0 to 8, while SixthGrid,
    ''' EntryNumberTable6 and the sixth Slot and Row tables have 10. Reading BandGroup6Values(b, 9)
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Public BandGroup3Values(500, 8), BandGroup6Values(500, 8) As Integer
    ''' <summary>
    ''' BandGroup4Values has 39 columns, 0 to 38, the width of FourthGrid and of the 8000 × 38
    ''' tables below.
    ''' </summary>
    Public BandGroup4Values(500, 38) As Integer
    ''' <summary>
    ''' BandGroup5Values has 17 columns, 0 to 16. UBound(BandGroup5Values, 2) returns 16, so a
    ''' column loop written with UBound adapts to each BandGroup table's width.
    ''' </summary>
    Public BandGroup5Values(500, 16) As Integer
    Public BandSeries1(500, 5), BandSeries10(500, 5), BandSeries11(500, 5), BandSeries2(500, 5), BandSeries3(500, 5), BandSeries4(500, 5) As Integer
    Public BandSeries5(500, 5), BandSeries6(500, 5), BandSeries7(500, 5), BandSeries8(500, 5), BandSeries9(500, 5), BandSlotValues(500, 5) As Integer
    ''' <summary>
    ''' afv, BandLabelNames and BandLabelTypes share the 501 × 10 shape. BandSequenceNames and
    ''' BandSequenceTypes further down refer to the last two.
    ''' </summary>
    Public afv(500, 9), BandLabelNames(500, 9), BandLabelTypes(500, 9) As String
    Public BandLinks(500, 5), BandSlotNames(500, 5) As String
    ''' <summary>
    ''' BandSelections has four columns, 0 to 3.
    ''' </summary>
    Public BandSelections(500, 3) As String

    ''' <summary>
    ''' Artist tables (artists 0 to 8000; favourite lists 0 to 500 and 0 to 3000), used by User_artists.
    ''' </summary>
    Public abc(8000), abd(8000), abl(8000), abm(8000), abq(8000), abv(8000) As Boolean
    ''' <summary>
    ''' These Boolean arrays use the 8000 bound, 8001 bytes each.
    ''' </summary>
    Public abw(8000), abz(8000), ace(8000), acl(8000), acm(8000), acn(8000) As Boolean
    Public aco(8000), acp(8000), acq(8000), adv(8000), aee(8000), ael(8000) As Boolean
    ''' <summary>
    ''' ContractFlags, DailyFlags, FavoriteUpdated and HasVehicle are 8001-entry Boolean arrays.
    ''' </summary>
    Public ContractFlags(8000), DailyFlags(8000), FavoriteUpdated(8000), HasVehicle(8000) As Boolean
    Public Resident(8000), ShareFavoriteUpdated(8000), ShowOnline(8000), SwapFavoriteUpdated(8000), ut(8000) As Boolean
    Public uw(8000), uy(8000), WantedFavoriteUpdated(8000), wv(8000), yb(8000), yn(8000) As Boolean
    Public yp(8000), yr(8000) As Boolean
    ''' <summary>
    ''' The Date arrays in this run are 64,008 bytes each.
    ''' </summary>
    Public abo(8000), abp(8000), acg(8000), adu(8000), aem(8000), FavoriteDates(8000) As Date
    Public ShareFavoriteDates(8000), SwapFavoriteDates(8000), ul(8000), WantedFavoriteDates(8000), zh(8000) As Date
    Public zi(8000) As Date
    ''' <summary>
    ''' The Integer arrays in this run are 32,004 bytes each.
    ''' </summary>
    Public aaz(8000), abe(8000), abf(8000), abj(8000), abk(8000), abs(8000) As Integer
    Public abt(8000), aca(8000), adm(8000), adn(8000), adw(8000), aen(8000) As Integer
    ''' <summary>
    ''' ContractValues2, Detail01 and Detail05 to 18 have no second name. Detail02 to 04 below are
    ''' second names for vc, vd and ve, and ContractValues1 is one for abs.
    ''' </summary>
    Public ContractValues2(8000), Detail01(8000), Detail05(8000), Detail06(8000), Detail07(8000) As Integer
    Public Detail08(8000), Detail09(8000), Detail10(8000), Detail11(8000), Detail12(8000), Detail13(8000) As Integer
    Public Detail14(8000), Detail15(8000), Detail16(8000), Detail17(8000), Detail18(8000), Extra1(8000) As Integer
    Public Extra2(8000), Extra3(8000), FirstValues1(8000), FirstValues2(8000), FirstValues3(8000) As Integer
    Public PersonnelTypes(8000) As Integer
    ''' <summary>
    ''' The arrays from here through zg are Integer arrays of 8001 entries. Several of them, such as
    ''' vc, vd, ve, xs, xt, xu, xz, yt and yu, also have a second name below.
    ''' </summary>
    Public SecondValues(8000), vb(8000), vc(8000), vd(8000), ve(8000), vf(8000) As Integer
    Public vg(8000), vh(8000), vi(8000), vj(8000), vk(8000), vl(8000) As Integer
    Public vm(8000), vn(8000), vo(8000), vp(8000), vq(8000), vr(8000) As Integer
    Public vs(8000), vt(8000), vu(8000), vv(8000), vw(8000), vx(8000) As Integer
    Public vy(8000), vz(8000), wa(8000), wb(8000), wc(8000), wd(8000) As Integer
    Public we(8000), wf(8000), wg(8000), wh(8000), wi(8000), wj(8000) As Integer
    Public wk(8000), wl(8000), wm(8000), wn(8000), wp(8000), wu(8000) As Integer
    Public ww(8000), wx(8000), wy(8000), wz(8000), xa(8000), xb(8000) As Integer
    Public xo(8000), xp(8000), xq(8000), xr(8000), xs(8000), xt(8000) As Integer
    Public xu(8000), xv(8000), xz(8000), yo(8000), yq(8000), yt(8000) As Integer
    Public yu(8000), yx(8000), yz(8000), zb(8000), zf(8000), zg(8000) As Integer
    ''' <summary>
    ''' The Long arrays in this run are 64,008 bytes each. xw, xy, ys, yv and yw among them have
    ''' second names below.
    ''' </summary>
    Public aaa(8000), aab(8000), aae(8000), aaf(8000), aag(8000), aah(8000) As Long
    Public aai(8000), aaj(8000), aak(8000), aal(8000), aam(8000), aan(8000) As Long
    Public aap(8000), aaq(8000), aar(8000), aas(8000), aat(8000), aau(8000) As Long
    Public aav(8000), abn(8000), abu(8000), acb(8000), acc(8000), acd(8000) As Long
    Public aef(8000), aeg(8000), aeh(8000), aei(8000), aej(8000), aek(8000) As Long
    Public xw(8000) As Long
    Public xx(8000), xy(8000), ye(8000), yf(8000), ys(8000), yv(8000) As Long
    Public yw(8000), zr(8000), zs(8000), zt(8000), zu(8000), zw(8000) As Long
    Public zx(8000), zy(8000), zz(8000) As Long
    ''' <summary>
    ''' Every element of these String arrays starts as Nothing. abr, abx, aby, uo, uu and ux have
    ''' second names below.
    ''' </summary>
    Public aaw(8000), aay(8000), aba(8000), abb(8000), abg(8000), abr(8000) As String
    Public abx(8000), aby(8000), acf(8000), acr(8000), acs(8000), act(8000) As String
    Public acu(8000), acv(8000), acy(8000), acz(8000), adt(8000) As String
    Public ape(8000), BrandNames(8000), Categories(8000), Codes(8000) As String
    Public DailyRates(8000), Favorites(8000), Instruments(8000) As String
    Public Levels(8000), LogoFiles(8000), LogoNames(8000), PayModes(8000), Periods(8000) As String
    Public ShareFavorites(8000), ShareNames(8000) As String
    Public SwapFavorites(8000), SwapNames(8000), sz(8000), um(8000), un(8000), uo(8000) As String
    Public up(8000), uq(8000), ur(8000), uu(8000), uv(8000), ux(8000) As String
    Public uz(8000), VehicleTexts(8000), VehicleTypes(8000), WantedFavorites(8000), WantedNames(8000), ws(8000) As String
    Public ya(8000), yc(8000), yd(8000), yg(8000), yh(8000), yi(8000) As String
    Public yj(8000), yk(8000), yl(8000), ym(8000) As String
    ''' <summary>
    ''' EditorDatabase is a single String, Nothing until assigned.
    ''' </summary>
    Public EditorDatabase As String
    ''' <summary>
    ''' ach holds 8001 × 39 = 312,039 Booleans, the same 39-column width as FourthGrid.
    ''' </summary>
    Public ach(8000, 38) As Boolean
    ''' <summary>
    ''' acj holds 312,039 Dates, 2,496,312 bytes.
    ''' </summary>
    Public acj(8000, 38) As Date
    ''' <summary>
    ''' acx and xi to xn are seven Integer tables of 8001 × 39, 1,248,156 bytes each and 8,737,092
    ''' together.
    ''' </summary>
    Public acx(8000, 38), xi(8000, 38), xj(8000, 38), xk(8000, 38), xl(8000, 38), xm(8000, 38) As Integer
    Public xn(8000, 38) As Integer
    ''' <summary>
    ''' Counts has two columns, 0 and 1, so Counts(i, 2) throws IndexOutOfRangeException.
    ''' </summary>
    Public Counts(8000, 1) As Integer
    ''' <summary>
    ''' The six Long tables here and the six on the next line are 8001 × 39 × 8 = 2,496,312 bytes
    ''' each, 29,955,744 bytes for all twelve.
    ''' </summary>
    Public ack(8000, 38), yy(8000, 38), za(8000, 38), zc(8000, 38), zd(8000, 38), ze(8000, 38) As Long
    Public zj(8000, 38), zk(8000, 38), zl(8000, 38), zm(8000, 38), zn(8000, 38), zo(8000, 38) As Long
    ''' <summary>
    ''' The six String tables here and the three on the next line hold 312,039 references each,
    ''' 2,496,312 bytes on 64-bit.
    ''' </summary>
    Public aci(8000, 38), acw(8000, 38), ada(8000, 38), adb(8000, 38), adc(8000, 38), ade(8000, 38) As String
    Public adf(8000, 38), us(8000, 38), wt(8000, 38) As String
    ''' <summary>
    ''' Genres has three columns, 0 to 2, and Regions has two, 0 and 1.
    ''' </summary>
    Public Genres(8000, 2) As String
    Public Regions(8000, 1) As String

    ''' <summary>
    ''' The same tables under the names that the screens load them by: each name below is the table
    ''' that the save writes under the name after the equals sign, so a saved band or artist loads
    ''' back as it was saved.
    ''' </summary>
    Public Agencies As String() = ux
    ''' <summary>
    ''' This initializer copies only the reference held by aby, so ContractSlots and aby are one
    ''' array, and ContractSlots(3) written is aby(3) read. It works because aby was allocated
    ''' earlier in textual order; placed above that declaration, ContractSlots would receive
    ''' Nothing.
    ''' </summary>
    Public ContractSlots As String() = aby
    ''' <summary>
    ''' ContractValues1 and abs must have the same element type, Integer, because an Integer()
    ''' cannot be assigned to a Long() variable. Every pair in this block follows that rule.
    ''' </summary>
    Public ContractValues1 As Integer() = abs
    ''' <summary>
    ''' ReDim Detail02, with or without Preserve, allocates a new array for Detail02 alone. After
    ''' that it no longer shares storage with vc, and writes through one stop showing in the other.
    ''' </summary>
    Public Detail02 As Integer() = vc
    ''' <summary>
    ''' Erase FixedValues5 sets only that variable to Nothing, and yw still holds the array. Erase
    ''' yw works the same way in reverse.
    ''' </summary>
    Public FixedValues5 As Long() = yw
    Public Detail03 As Integer() = vd
    ''' <summary>
    ''' Limits and xw share one Long(), so Array.Clear(Limits, 0, Limits.Length) zeroes xw as well.
    ''' </summary>
    Public Limits As Long() = xw
    Public Detail04 As Integer() = ve
    ''' <summary>
    ''' RateValues3 and xy are one Long() array, so a loop writing both names at one index writes
    ''' the same element twice.
    ''' </summary>
    Public RateValues3 As Long() = xy
    ''' <summary>
    ''' FixedValues1 refers to yu, an Integer() of 8001 entries, so FixedValues1.Length is 8001.
    ''' </summary>
    Public FixedValues1 As Integer() = yu
    Public FixedValues3 As Integer() = yt
    Public FixedValues2 As Long() = ys
    ''' <summary>
    ''' Totals1 and Totals2 refer to abj and abk, two separate arrays, so these two names do not
    ''' share storage with each other.
    ''' </summary>
    Public Totals1 As Integer() = abj
    Public FixedValues4 As Long() = yv
    Public Totals2 As Integer() = abk
    ''' <summary>
    ''' Hours and xu are one array, so Array.Sort(Hours) reorders xu as well.
    ''' </summary>
    Public Hours As Integer() = xu
    ''' <summary>
    ''' LinkedNames and uu are one String array, so LinkedNames Is uu stays True until either name
    ''' is reassigned or ReDim'd.
    ''' </summary>
    Public LinkedNames As String() = uu
    Public RateValues1 As Integer() = xs
    Public RateValues2 As Integer() = xt
    Public RateValues4 As Integer() = xz
    ''' <summary>
    ''' Roles shares uo's elements. Assigning Roles(i) replaces the reference in that one slot, and
    ''' both names see the change.
    ''' </summary>
    Public Roles As String() = uo
    ''' <summary>
    ''' Linked, FixedRates and HasAgency refer to the Boolean arrays ut, yr and uw.
    ''' </summary>
    Public Linked As Boolean() = ut
    Public FixedRates As Boolean() = yr
    Public HasAgency As Boolean() = uw
    ''' <summary>
    ''' ContractTypes and ContractPeriods refer to abr and abx. ContractSlots refers to aby, so the
    ''' three Contract names point at three different arrays.
    ''' </summary>
    Public ContractTypes As String() = abr
    Public ContractPeriods As String() = abx
    ''' <summary>
    ''' StartDates refers to ul, a Date array of 8001 entries.
    ''' </summary>
    Public StartDates As Date() = ul
    ''' <summary>
    ''' Two-dimensional aliases behave the same way. BandGroupA and BandGroup1Values are one 501 ×
    ''' 29 array, and ReDim Preserve BandGroupA(500, 40) would give BandGroupA a new array while
    ''' BandGroup1Values kept the old 29-column one.
    ''' </summary>
    Public BandGroupA As Integer(,) = BandGroup1Values
    ''' <summary>
    ''' BandGroupB, Val_pftl and BandGroup2Values are three names for one 501 × 36 array, so a write
    ''' through any of them shows through the other two.
    ''' </summary>
    Public BandGroupB As Integer(,) = BandGroup2Values
    ''' <summary>
    ''' BandGroupC and Val_pftx both refer to BandGroup3Values.
    ''' </summary>
    Public BandGroupC As Integer(,) = BandGroup3Values
    Public BandGroupD As Integer(,) = BandGroup4Values
    Public BandGroupE As Integer(,) = BandGroup5Values
    ''' <summary>
    ''' BandGroupF refers to BandGroup6Values, whose columns run 0 to 8.
    ''' </summary>
    Public BandGroupF As Integer(,) = BandGroup6Values
    ''' <summary>
    ''' BandSetting01 to 17 map one for one, by number, onto BandBase01 to 17. None of them is a
    ''' separate array.
    ''' </summary>
    Public BandSetting01 As Integer() = BandBase01
    Public BandSetting02 As Integer() = BandBase02
    Public BandSetting03 As Integer() = BandBase03
    Public BandSetting04 As Integer() = BandBase04
    Public BandSetting05 As Integer() = BandBase05
    Public BandSetting06 As Integer() = BandBase06
    Public BandSetting07 As Integer() = BandBase07
    Public BandSetting08 As Integer() = BandBase08
    Public BandSetting09 As Integer() = BandBase09
    Public BandSetting10 As Integer() = BandBase10
    Public BandSetting11 As Integer() = BandBase11
    Public BandSetting12 As Integer() = BandBase12
    Public BandSetting13 As Integer() = BandBase13
    Public BandSetting14 As Integer() = BandBase14
    Public BandSetting15 As Integer() = BandBase15
    Public BandSetting16 As Integer() = BandBase16
    Public BandSetting17 As Integer() = BandBase17
    ''' <summary>
    ''' BandItemTypes refers to BandItemNames, BandSequences to BandPowerTables and BandSubTypes to
    ''' BandOptionNames. All three are String arrays of 501 entries.
    ''' </summary>
    Public BandItemTypes As String() = BandItemNames
    Public BandSequences As String() = BandPowerTables
    Public BandSubTypes As String() = BandOptionNames
    ''' <summary>
    ''' BandLimitB, and BandLimitA below, refer to BandAntennaValue and BandItemValue, which are
    ''' Integer arrays.
    ''' </summary>
    Public BandLimitB As Integer() = BandAntennaValue
    ''' <summary>
    ''' BandNumberA, B and C refer to BandRangeA, B and C. BandRangeAMax to BandRangeCMax have no
    ''' second name here.
    ''' </summary>
    Public BandNumberA As Long() = BandRangeA
    ''' <summary>
    ''' The BandExtField names mix element types: A and C refer to Integer arrays, while B, D and E
    ''' refer to Long arrays.
    ''' </summary>
    Public BandExtFieldA As Integer() = BandPltValueB
    Public BandExtFieldB As Long() = BandPltLongA
    Public BandExtFieldC As Integer() = BandPltValueA
    Public BandExtFieldD As Long() = BandPltLongB
    Public BandExtFieldE As Long() = BandPltLongC
    ''' <summary>
    ''' BandFieldA to F refer to BandPrimaryValue, BandSecondaryValue, BandStdValueA, BandStdLongA,
    ''' BandStdLongB and BandStdValueB. D and E are Long, and the rest are Integer.
    ''' </summary>
    Public BandFieldA As Integer() = BandPrimaryValue
    Public BandFieldB As Integer() = BandSecondaryValue
    Public BandFieldC As Integer() = BandStdValueA
    Public BandFieldD As Long() = BandStdLongA
    Public BandFieldE As Long() = BandStdLongB
    Public BandLimitA As Integer() = BandItemValue
    Public BandFieldF As Integer() = BandStdValueB
    ''' <summary>
    ''' BandTargets, BandExtendedMode and BandHasTarget refer to BandPltNames, BandPltFlags and
    ''' BandHasPlt.
    ''' </summary>
    Public BandTargets As String() = BandPltNames
    Public BandExtendedMode As Boolean() = BandPltFlags
    Public BandHasTarget As Boolean() = BandHasPlt
    Public BandNumberB As Long() = BandRangeB
    Public BandNumberC As Long() = BandRangeC
    ''' <summary>
    ''' BandSequenceNames and BandSequenceTypes are String(,) names for BandLabelNames and
    ''' BandLabelTypes, 501 × 10 each.
    ''' </summary>
    Public BandSequenceNames As String(,) = BandLabelNames
    Public BandSequenceTypes As String(,) = BandLabelTypes
    ''' <summary>
    ''' Val_pftl and BandGroupB hold the same reference, and a ReDim of either one separates only
    ''' that name from the other two.
    ''' </summary>
    Public Val_pftl As Integer(,) = BandGroup2Values
    ''' <summary>
    ''' Val_pftx is a second name, beside BandGroupC, for BandGroup3Values, a 501 × 9 table.
    ''' </summary>
    Public Val_pftx As Integer(,) = BandGroup3Values

End Module
