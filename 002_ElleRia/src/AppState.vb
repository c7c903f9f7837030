''' <summary>
''' Every member is a single shared field, so all screens read and write the same copy, and a change
''' made on one screen is seen by all the others. The module does no locking, so any access from off
''' the UI thread has to be coordinated by the caller. All fields are set up together the first time
''' any member is touched, so that first touch allocates every table below at once. If that
''' allocation fails, the failure surfaces as a TypeInitializationException, and the module stays
''' unusable for the rest of the process.
''' </summary>
Module AppState
    ''' <summary>
    ''' This starts at 3000, the same upper bound used by the largest group of tables below. The
    ''' declarations do not tie the two together, so resizing those arrays leaves this value at 3000
    ''' until it is changed by hand.
    ''' </summary>
    Public IntValue10 As Integer = 3000
    ''' <summary>
    ''' This starts at 500, the same upper bound as the 500-sized tables below. Nothing links it to
    ''' them, so the two must be kept in step by hand.
    ''' </summary>
    Public IntValue11 As Integer = 500
    ''' <summary>
    ''' This starts at 40, the same upper bound as the 40-sized tables below. Nothing links it to
    ''' them, so it must be changed by hand if they are resized.
    ''' </summary>
    Public IntValue12 As Integer = 40
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. VB's = "" and Len treat Nothing as
    ''' empty, but calling an instance member such as .Length or .Trim on an unset value throws
    ''' NullReferenceException.
    ''' </summary>
    Public TextValue1 As String
    ''' <summary>
    ''' Date fields start at Date.MinValue until something assigns them, so a check for "not yet
    ''' set" has to compare against that value.
    ''' </summary>
    Public StampValue1 As Date
    Public StampValue2 As Date
    Public TextValue2 As String
    ''' <summary>
    ''' This is the only scalar here with a non-zero start value; the other Integer scalars start at
    ''' 0.
    ''' </summary>
    Public IntValue13 As Integer = 1
    Public IntValue1 As Integer
    Public TextValue3 As String
    ''' <summary>
    ''' A VB array declared as X(n) has n + 1 elements, indexed 0 through n. So 200 gives 201 slots,
    ''' and both 0 and 200 are valid indexes.
    ''' </summary>
    Public TextList1(200) As String
    Public TextList2(200) As String
    ''' <summary>
    ''' Arrays declared one after another with the same upper bound are sized alike. If one array
    ''' that is indexed alongside the others is resized, the rest must be resized with it. Otherwise
    ''' an index that is valid in one array throws IndexOutOfRangeException in another.
    ''' </summary>
    Public TextList3(1000) As String
    Public StampList1(1000) As Date
    Public TextList4(1000) As String
    Public TextList5(1000) As String
    Public TextList6(1000) As String
    ''' <summary>
    ''' Boolean elements start False, and numeric elements start at 0.
    ''' </summary>
    Public FlagList1(1000) As Boolean
    Public FlagList2(1000) As Boolean
    Public IntValue2 As Integer
    Public IntValue3 As Integer
    Public IntValue4 As Integer
    Public IntValue5 As Integer
    ''' <summary>
    ''' An upper bound of 16 gives 17 elements, indexed 0 through 16.
    ''' </summary>
    Public TextList7(16) As String
    Public IntList1(16) As Integer
    Public IntList2(16) As Integer
    Public IntList3(16) As Integer
    Public IntList4(16) As Integer
    ''' <summary>
    ''' An upper bound of 9 gives 10 elements, indexed 0 through 9.
    ''' </summary>
    Public IntList5(9) As Integer
    Public IntList6(9) As Integer
    ''' <summary>
    ''' Long holds values up to 9,223,372,036,854,775,807. With VB's default overflow checking,
    ''' assigning a Long above 2,147,483,647 to an Integer throws OverflowException rather than
    ''' wrapping.
    ''' </summary>
    Public LongList1(9) As Long
    Public LongList2(9) As Long
    Public LongList3(9) As Long
    Public LongList4(9) As Long
    Public IntList7(9) As Integer
    Public IntList8(9) As Integer
    ''' <summary>
    ''' This begins the 3000-bound group: each array has 3001 elements, indexed 0 through 3000.
    ''' </summary>
    Public IntList9(3000) As Integer
    Public TextList8(3000) As String
    Public TextList9(3000) As String
    Public StampList2(3000) As Date
    Public TextList10(3000) As String
    Public TextList11(3000) As String
    Public TextList12(3000) As String
    Public TextList13(3000) As String
    Public TextList14(3000) As String
    Public FlagList3(3000) As Boolean
    Public TextList15(3000) As String
    Public TextList16(3000) As String
    Public FlagList4(3000) As Boolean
    Public TextList17(3000) As String
    Public FlagList5(3000) As Boolean
    Public IntList10(3000) As Integer
    Public IntList11(3000) As Integer
    Public IntList12(3000) As Integer
    Public IntList13(3000) As Integer
    Public IntList14(3000) As Integer
    Public IntList15(3000) As Integer
    Public IntList16(3000) As Integer
    Public FlagList6(3000) As Boolean
    Public IntList17(3000) As Integer
    Public FlagList7(3000) As Boolean
    ''' <summary>
    ''' A two-dimensional (n, k) array has (n + 1) × (k + 1) cells. Here that is 3001 rows × 6
    ''' columns, with columns 0 through 5.
    ''' </summary>
    Public TextGrid1(3000, 5) As String
    Public IntList18(3000) As Integer
    Public IntList19(3000) As Integer
    Public IntList20(3000) As Integer
    Public IntList21(3000) As Integer
    Public IntList22(3000) As Integer
    Public FlagList8(3000) As Boolean
    Public IntList23(3000) As Integer
    Public IntList24(3000) As Integer
    Public IntList25(3000) As Integer
    Public IntList26(3000) As Integer
    ''' <summary>
    ''' This grid has 12 columns, 0 through 11, for 3001 × 12 = 36,012 Integers (144,048 bytes).
    ''' Arrays over 85,000 bytes go on the .NET large object heap.
    ''' </summary>
    Public IntGrid1(3000, 11) As Integer
    Public IntGrid2(3000, 11) As Integer
    Public IntGrid3(3000, 11) As Integer
    Public IntGrid4(3000, 11) As Integer
    Public StampList3(3000) As Date
    Public FlagList9(3000) As Boolean
    Public StampList4(3000) As Date
    Public IntList27(3000) As Integer
    Public IntList28(3000) As Integer
    Public IntList29(3000) As Integer
    Public IntList30(3000) As Integer
    Public IntList31(3000) As Integer
    Public IntList32(3000) As Integer
    Public LongList5(3000) As Long
    Public LongList6(3000) As Long
    Public LongList7(3000) As Long
    Public LongList8(3000) As Long
    Public LongList9(3000) As Long
    Public IntList33(3000) As Integer
    Public StampList5(3000) As Date
    Public FlagList10(3000) As Boolean
    Public TextList18(3000) As String
    Public TextList19(3000) As String
    Public LongList10(3000) As Long
    Public LongList11(3000) As Long
    Public FlagList11(3000) As Boolean
    Public IntList34(3000) As Integer
    Public FlagList12(3000) As Boolean
    Public IntList35(3000) As Integer
    Public IntList36(3000) As Integer
    Public IntList37(3000) As Integer
    Public IntList38(3000) As Integer
    Public IntList39(3000) As Integer
    Public IntList40(3000) As Integer
    Public IntList41(3000) As Integer
    Public IntList42(3000) As Integer
    Public IntList43(3000) As Integer
    Public IntList44(3000) As Integer
    Public StampList6(3000) As Date
    Public StampList7(3000) As Date
    Public LongList12(3000) As Long
    Public LongList13(3000) As Long
    Public LongList14(3000) As Long
    Public LongList15(3000) As Long
    Public LongList16(3000) As Long
    Public LongList17(3000) As Long
    Public LongList18(3000) As Long
    Public LongList19(3000) As Long
    Public LongList20(3000) As Long
    Public LongList21(3000) As Long
    Public LongList22(3000) As Long
    Public LongList23(3000) As Long
    Public LongList24(3000) As Long
    Public LongList25(3000) As Long
    Public LongList26(3000) As Long
    Public LongList27(3000) As Long
    Public LongList28(3000) As Long
    Public LongList29(3000) As Long
    Public LongList30(3000) As Long
    Public LongList31(3000) As Long
    Public LongList32(3000) As Long
    Public IntList45(3000) As Integer
    Public IntList46(3000) As Integer
    Public IntList47(3000) As Integer
    Public IntList48(3000) As Integer
    Public IntList49(3000) As Integer
    Public TextList20(3000) As String
    ''' <summary>
    ''' This is the largest single table: 3001 × 501 = 1,503,501 string references. The reference
    ''' array alone takes about 12 MB in a 64-bit process, or about 6 MB in a 32-bit one, even while
    ''' every cell is still Nothing.
    ''' </summary>
    Public TextGrid2(3000, 500) As String
    Public TextList21(3000) As String
    Public IntList50(3000) As Integer
    Public TextList22(3000) As String
    Public FlagList13(3000) As Boolean
    Public FlagList14(3000) As Boolean
    Public TextList23(3000) As String
    Public IntList51(3000) As Integer
    Public IntList52(3000) As Integer
    Public TextList24(3000) As String
    Public IntList53(3000) As Integer
    Public IntList54(3000) As Integer
    Public FlagList15(3000) As Boolean
    Public FlagList16(3000) As Boolean
    Public LongList33(3000) As Long
    Public StampList8(3000) As Date
    Public StampList9(3000) As Date
    Public FlagList17(3000) As Boolean
    Public FlagList18(3000) As Boolean
    Public FlagList19(3000) As Boolean
    Public TextList25(3000) As String
    Public IntList55(3000) As Integer
    Public IntList56(3000) As Integer
    Public LongList34(3000) As Long
    Public FlagList20(3000) As Boolean
    Public FlagList21(3000) As Boolean
    Public TextList26(3000) As String
    Public TextList27(3000) As String
    ''' <summary>
    ''' This begins a 500-bound group: each array has 501 elements, indexed 0 through 500.
    ''' </summary>
    Public IntList57(500) As Integer
    Public TextList28(500) As String
    Public TextList29(500) As String
    Public IntList58(500) As Integer
    Public FlagList22(500) As Boolean
    Public TextList30(500) As String
    Public TextList31(500) As String
    Public TextList32(500) As String
    Public TextGrid3(500, 6) As String
    Public TextList33(500) As String
    Public IntList59(500) As Integer
    Public IntList60(500) As Integer
    Public IntList61(500) As Integer
    Public IntList62(500) As Integer
    Public IntList63(500) As Integer
    Public IntList64(500) As Integer
    Public IntList65(500) As Integer
    Public FlagList23(500) As Boolean
    Public TextGrid4(500, 5) As String
    Public IntList66(500) As Integer
    Public IntList67(500) As Integer
    Public IntList68(500) As Integer
    Public IntList69(500) As Integer
    Public FlagList24(500) As Boolean
    Public IntList70(500) As Integer
    Public IntList71(500) As Integer
    Public IntList72(500) As Integer
    Public IntList73(500) As Integer
    Public IntList74(500) As Integer
    Public IntList75(500) As Integer
    Public IntList76(500) As Integer
    Public IntList77(500) As Integer
    ''' <summary>
    ''' As with the 3000-row grids, there are 12 columns, 0 through 11, here for 501 rows.
    ''' </summary>
    Public IntGrid5(500, 11) As Integer
    Public IntGrid6(500, 11) As Integer
    Public IntGrid7(500, 11) As Integer
    Public IntGrid8(500, 11) As Integer
    Public IntList78(500) As Integer
    Public IntList79(500) As Integer
    Public LongList35(500) As Long
    Public LongList36(500) As Long
    Public IntList80(500) As Integer
    Public LongList37(500) As Long
    Public IntList81(500) As Integer
    Public LongList38(500) As Long
    Public StampList10(500) As Date
    Public FlagList25(500) As Boolean
    Public TextList34(500) As String
    Public TextList35(500) As String
    Public LongList39(500) As Long
    Public LongList40(500) As Long
    Public FlagList26(500) As Boolean
    Public IntList82(500) As Integer
    Public FlagList27(500) As Boolean
    Public IntList83(500) As Integer
    Public LongList41(500) As Long
    Public LongList42(500) As Long
    Public LongList43(500) As Long
    Public LongList44(500) As Long
    Public LongList45(500) As Long
    Public LongList46(500) As Long
    Public LongList47(500) As Long
    Public LongList48(500) As Long
    Public LongList49(500) As Long
    Public LongList50(500) As Long
    Public LongList51(500) As Long
    Public LongList52(500) As Long
    Public LongList53(500) As Long
    Public LongList54(500) As Long
    Public LongList55(500) As Long
    Public LongList56(500) As Long
    Public IntList84(500) As Integer
    Public IntList85(500) As Integer
    Public IntList86(500) As Integer
    Public IntList87(500) As Integer
    Public IntList88(500) As Integer
    Public IntList89(500) As Integer
    Public IntList90(500) As Integer
    Public IntList91(500) As Integer
    Public IntList92(500) As Integer
    Public StampList11(500) As Date
    Public StampList12(500) As Date
    Public FlagList28(500) As Boolean
    Public TextList36(500) As String
    Public IntList93(500) As Integer
    Public IntList94(500) As Integer
    Public IntList95(500) As Integer
    Public IntList96(500) As Integer
    Public TextList37(500) As String
    ''' <summary>
    ''' This grid holds 501 × 501 = 251,001 string references, about 2 MB in a 64-bit process before
    ''' any text is stored.
    ''' </summary>
    Public TextGrid5(500, 500) As String
    Public TextList38(500) As String
    Public IntList97(500) As Integer
    Public TextList39(500) As String
    Public FlagList29(500) As Boolean
    Public FlagList30(500) As Boolean
    Public IntList98(500) As Integer
    Public TextList40(500) As String
    Public TextList41(500) As String
    Public IntList99(500) As Integer
    Public IntList100(500) As Integer
    Public FlagList31(500) As Boolean
    Public FlagList32(500) As Boolean
    ''' <summary>
    ''' This begins the 2000-bound group: each array has 2001 elements, indexed 0 through 2000.
    ''' </summary>
    Public IntList101(2000) As Integer
    Public TextList42(2000) As String
    Public TextList43(2000) As String
    Public TextList44(2000) As String
    Public TextList45(2000) As String
    Public StampList13(2000) As Date
    Public TextList46(2000) As String
    Public IntList102(2000) As Integer
    Public IntList103(2000) As Integer
    Public TextGrid6(2000, 5) As String
    Public FlagGrid1(2000, 5) As Boolean
    Public IntGrid9(2000, 5) As Integer
    Public TextList47(2000) As String
    Public FlagList33(2000) As Boolean
    Public FlagList34(2000) As Boolean
    Public TextGrid7(2000, 2) As String
    Public IntGrid10(2000, 2) As Integer
    Public IntList104(2000) As Integer
    Public StampList14(2000) As Date
    Public TextList48(2000) As String
    Public TextGrid8(2000, 3) As String
    Public TextGrid9(2000, 10) As String
    Public TextGrid10(2000, 10) As String
    ''' <summary>
    ''' Double elements start at 0.0. Moving a Double into an Integer or Long rounds it to the
    ''' nearest whole number, with halves going to the even neighbour, for example 2.5 becomes 2 and
    ''' 3.5 becomes 4.
    ''' </summary>
    Public RealList1(2000) As Double
    Public LongList57(2000) As Long
    Public IntList105(2000) As Integer
    Public IntList106(2000) As Integer
    Public IntList107(2000) As Integer
    Public IntList108(2000) As Integer
    Public LongList58(2000) As Long
    Public LongList59(2000) As Long
    Public LongList60(2000) As Long
    Public LongList61(2000) As Long
    Public IntList109(2000) As Integer
    Public IntList110(2000) As Integer
    Public IntList111(2000) As Integer
    Public IntList112(2000) As Integer
    Public LongList62(2000) As Long
    Public FlagList35(2000) As Boolean
    Public FlagList36(2000) As Boolean
    Public FlagList37(2000) As Boolean
    Public LongList63(2000) As Long
    Public TextList49(2000) As String
    Public FlagList38(2000) As Boolean
    Public LongList64(2000) As Long
    Public LongList65(2000) As Long
    Public LongList66(2000) As Long
    Public LongList67(2000) As Long
    Public IntGrid11(2000, 3) As Integer
    Public TextGrid11(2000, 3) As String
    Public StampList15(2000) As Date
    Public StampList16(2000) As Date
    Public StampList17(2000) As Date
    Public StampList18(2000) As Date
    Public LongList68(2000) As Long
    Public LongList69(2000) As Long
    Public LongList70(2000) As Long
    Public LongList71(2000) As Long
    Public LongList72(2000) As Long
    Public LongList73(2000) As Long
    Public LongList74(2000) As Long
    Public LongList75(2000) As Long
    Public LongList76(2000) As Long
    Public LongList77(2000) As Long
    Public LongList78(2000) As Long
    Public LongList79(2000) As Long
    Public LongList80(2000) As Long
    Public LongList81(2000) As Long
    Public LongList82(2000) As Long
    Public LongList83(2000) As Long
    Public FlagList39(2000) As Boolean
    Public IntList113(2000) As Integer
    Public IntList114(2000) As Integer
    Public IntList115(2000) As Integer
    Public IntList116(2000) As Integer
    Public IntList117(2000) As Integer
    Public IntList118(2000) As Integer
    Public IntList119(2000) As Integer
    Public IntList120(2000) As Integer
    Public IntList121(2000) As Integer
    Public IntList122(2000) As Integer
    Public IntList123(2000) As Integer
    Public IntList124(2000) As Integer
    Public IntList125(2000) As Integer
    Public IntList126(2000) As Integer
    Public IntList127(2000) As Integer
    Public IntList128(2000) As Integer
    Public IntList129(2000) As Integer
    Public LongList84(2000) As Long
    Public LongList85(2000) As Long
    Public LongList86(2000) As Long
    Public IntList130(2000) As Integer
    Public IntList131(2000) As Integer
    Public IntList132(2000) As Integer
    Public IntList133(2000) As Integer
    Public IntList134(2000) As Integer
    Public IntList135(2000) As Integer
    Public IntList136(2000) As Integer
    Public IntList137(2000) As Integer
    Public FlagList40(2000) As Boolean
    Public TextList50(2000) As String
    Public TextList51(2000) As String
    Public TextGrid12(2000, 2) As String
    Public TextList52(2000) As String
    Public TextList53(2000) As String
    Public TextGrid13(2000, 3) As String
    Public LongList87(2000) As Long
    Public LongList88(2000) As Long
    Public FlagList41(2000) As Boolean
    Public TextList54(2000) As String
    Public IntList138(2000) As Integer
    Public IntList139(2000) As Integer
    Public TextList55(2000) As String
    Public TextList56(2000) As String
    ''' <summary>
    ''' The grids here have 16 columns, 0 through 15, giving 2001 × 16 = 32,016 cells per grid.
    ''' </summary>
    Public TextGrid14(2000, 15) As String
    Public IntGrid12(2000, 15) As Integer
    Public IntGrid13(2000, 15) As Integer
    Public IntGrid14(2000, 15) As Integer
    Public TextGrid15(2000, 15) As String
    Public TextGrid16(2000, 15) As String
    Public TextGrid17(2000, 15) As String
    Public TextGrid18(2000, 15) As String
    Public LongList89(2000) As Long
    Public LongList90(2000) As Long
    Public TextList57(2000) As String
    Public StampList19(2000) As Date
    Public TextList58(2000) As String
    Public IntList140(2000) As Integer
    Public IntList141(2000) As Integer
    Public TextGrid19(2000, 5) As String
    Public TextList59(2000) As String
    Public FlagList42(2000) As Boolean
    Public FlagList43(2000) As Boolean
    Public TextGrid20(2000, 2) As String
    Public IntGrid15(2000, 2) As Integer
    Public LongList91(2000) As Long
    Public TextList60(2000) As String
    Public TextGrid21(2000, 3) As String
    Public TextList61(2000) As String
    Public StampList20(2000) As Date
    Public TextGrid22(2000, 10) As String
    Public TextGrid23(2000, 10) As String
    Public RealList2(2000) As Double
    Public LongList92(2000) As Long
    Public IntList142(2000) As Integer
    Public IntList143(2000) As Integer
    Public IntList144(2000) As Integer
    Public IntList145(2000) As Integer
    Public LongList93(2000) As Long
    Public LongList94(2000) As Long
    Public LongList95(2000) As Long
    Public LongList96(2000) As Long
    Public IntList146(2000) As Integer
    Public IntList147(2000) As Integer
    Public IntList148(2000) As Integer
    Public IntList149(2000) As Integer
    Public FlagList44(2000) As Boolean
    Public IntGrid16(2000, 3) As Integer
    Public TextGrid24(2000, 3) As String
    Public LongList97(2000) As Long
    Public LongList98(2000) As Long
    Public LongList99(2000) As Long
    Public LongList100(2000) As Long
    Public StampList21(2000) As Date
    Public StampList22(2000) As Date
    Public StampList23(2000) As Date
    Public StampList24(2000) As Date
    Public LongList101(2000) As Long
    Public LongList102(2000) As Long
    Public LongList103(2000) As Long
    Public LongList104(2000) As Long
    Public LongList105(2000) As Long
    Public LongList106(2000) As Long
    Public LongList107(2000) As Long
    Public LongList108(2000) As Long
    Public LongList109(2000) As Long
    Public LongList110(2000) As Long
    Public LongList111(2000) As Long
    Public LongList112(2000) As Long
    Public LongList113(2000) As Long
    Public LongList114(2000) As Long
    Public LongList115(2000) As Long
    Public LongList116(2000) As Long
    Public FlagList45(2000) As Boolean
    Public IntList150(2000) As Integer
    Public IntList151(2000) As Integer
    Public IntList152(2000) As Integer
    Public IntList153(2000) As Integer
    Public IntList154(2000) As Integer
    Public IntList155(2000) As Integer
    Public IntList156(2000) As Integer
    Public IntList157(2000) As Integer
    Public IntList158(2000) As Integer
    Public IntList159(2000) As Integer
    Public IntList160(2000) As Integer
    Public IntList161(2000) As Integer
    Public IntList162(2000) As Integer
    Public IntList163(2000) As Integer
    Public IntList164(2000) As Integer
    Public IntList165(2000) As Integer
    Public IntList166(2000) As Integer
    Public LongList117(2000) As Long
    Public LongList118(2000) As Long
    Public LongList119(2000) As Long
    Public IntList167(2000) As Integer
    Public IntList168(2000) As Integer
    Public IntList169(2000) As Integer
    Public IntList170(2000) As Integer
    Public IntList171(2000) As Integer
    Public IntList172(2000) As Integer
    Public IntList173(2000) As Integer
    Public IntList174(2000) As Integer
    Public FlagList46(2000) As Boolean
    Public TextList62(2000) As String
    Public TextList63(2000) As String
    Public TextGrid25(2000, 3) As String
    Public LongList120(2000) As Long
    Public LongList121(2000) As Long
    Public IntList175(2000) As Integer
    Public FlagList47(2000) As Boolean
    ''' <summary>
    ''' This group goes back to an upper bound of 200, so it has 201 elements, not the 2001 of the
    ''' arrays just above.
    ''' </summary>
    Public TextList64(200) As String
    Public TextList65(200) As String
    Public TextList66(200) As String
    Public TextList67(200) As String
    Public TextList68(200) As String
    Public IntList176(200) As Integer
    Public IntList177(200) As Integer
    Public IntList178(200) As Integer
    Public IntList179(200) As Integer
    Public FlagList48(200) As Boolean
    ''' <summary>
    ''' Each of these 200-bound grids has 201 × 16 = 3,216 cells.
    ''' </summary>
    Public TextGrid26(200, 15) As String
    Public FlagGrid2(200, 15) As Boolean
    Public TextGrid27(200, 15) As String
    Public TextGrid28(200, 15) As String
    Public TextGrid29(200, 15) As String
    Public TextGrid30(200, 15) As String
    Public IntGrid17(200, 15) As Integer
    Public IntGrid18(200, 15) As Integer
    Public IntGrid19(200, 15) As Integer
    Public FlagList49(200) As Boolean
    Public FlagList50(200) As Boolean
    Public IntList180(200) As Integer
    ''' <summary>
    ''' There are 30,001 elements, indexed 0 through 30000.
    ''' </summary>
    Public TextList69(30000) As String
    Public TextList70(500) As String
    Public IntList181(500) As Integer
    Public IntList182(500) As Integer
    Public IntList183(500) As Integer
    Public IntList184(500) As Integer
    Public LongList122(500) As Long
    Public IntList185(500) As Integer
    Public LongList123(500) As Long
    Public TextList71(500) As String
    Public IntList186(500) As Integer
    Public IntList187(500) As Integer
    Public IntList188(500) As Integer
    Public IntList189(500) As Integer
    Public IntList190(500) As Integer
    Public TextList72(500) As String
    Public StampList25(500) As Date
    Public TextList73(500) As String
    Public TextList74(500) As String
    ''' <summary>
    ''' An upper bound of 270 gives 271 elements.
    ''' </summary>
    Public IntList191(270) As Integer
    Public TextList75(270) As String
    Public IntList192(270) As Integer
    Public IntList193(270) As Integer
    Public IntList194(270) As Integer
    Public IntList195(270) As Integer
    Public TextList76(270) As String
    Public TextList77(270) As String
    Public TextList78(270) As String
    Public LongList124(270) As Long
    Public LongList125(270) As Long
    ''' <summary>
    ''' This begins a 6000-bound group: each array has 6001 elements, indexed 0 through 6000.
    ''' </summary>
    Public IntList196(6000) As Integer
    Public TextList79(6000) As String
    Public TextList80(6000) As String
    Public StampList26(6000) As Date
    Public IntList197(6000) As Integer
    Public IntList198(500) As Integer
    Public TextList81(500) As String
    Public TextList82(500) As String
    Public TextList83(500) As String
    Public IntList199(500) As Integer
    Public FlagList51(500) As Boolean
    Public TextList84(500) As String
    Public TextList85(500) As String
    Public IntList200(2000) As Integer
    Public TextList86(2000) As String
    Public TextList87(2000) As String
    Public TextList88(2000) As String
    Public LongList126(2000) As Long
    Public LongList127(2000) As Long
    Public IntList201(2000) As Integer
    Public IntList202(2000) As Integer
    ''' <summary>
    ''' An upper bound of 25 gives 26 elements, indexed 0 through 25.
    ''' </summary>
    Public IntList203(25) As Integer
    Public TextList89(25) As String
    Public LongList128(25) As Long
    Public IntList204(25) As Integer
    Public LongList129(25) As Long
    Public TextList90(25) As String
    Public TextList91(25) As String
    Public IntList205(500) As Integer
    Public TextList92(500) As String
    Public IntList206(500) As Integer
    Public IntList207(500) As Integer
    Public IntList208(500) As Integer
    Public TextList93(500) As String
    Public LongList130(500) As Long
    Public IntList209(500) As Integer
    Public LongList131(500) As Long
    Public IntList210(500) As Integer
    Public IntList211(500) As Integer
    Public IntList212(500) As Integer
    Public IntList213(500) As Integer
    Public StampList27(500) As Date
    Public TextList94(500) As String
    Public TextList95(500) As String
    Public TextList96(500) As String
    ''' <summary>
    ''' This begins a 1500-bound group: each array has 1501 elements.
    ''' </summary>
    Public TextList97(1500) As String
    Public StampList28(1500) As Date
    Public TextList98(1500) As String
    Public TextList99(1500) As String
    Public IntList214(1500) As Integer
    Public IntList215(1500) As Integer
    Public IntList216(1500) As Integer
    Public IntList217(1500) As Integer
    Public LongList132(1500) As Long
    Public TextGrid31(1500, 4) As String
    ''' <summary>
    ''' An upper bound of 10 gives 11 elements.
    ''' </summary>
    Public TextList100(10) As String
    Public IntList218(10) As Integer
    Public IntList219(10) As Integer
    Public IntList220(10) As Integer
    Public TextList101(170) As String
    Public LongList133(170) As Long
    Public TextList102(170) As String
    Public TextList103(170) As String
    Public TextList104(170) As String
    Public TextList105(170) As String
    Public TextList106(170) As String
    ''' <summary>
    ''' There are 60,001 string references here, about 480 KB in a 64-bit process even when empty.
    ''' </summary>
    Public TextList107(60000) As String
    ''' <summary>
    ''' There are 35,001 elements, indexed 0 through 35000.
    ''' </summary>
    Public TextList108(35000) As String
    Public TextList109(100) As String
    Public IntList221(100) As Integer
    Public IntList222(100) As Integer
    Public TextList110(100) As String
    Public LongList134(100) As Long
    Public IntList223(100) As Integer
    Public IntList224(100) As Integer
    Public TextList111(100) As String
    Public TextList112(100) As String
    Public LongList135(100) As Long
    Public LongList136(100) As Long
    Public RealList3(100) As Double
    Public RealList4(100) As Double
    ''' <summary>
    ''' This grid has 101 rows × 4 Boolean columns, with columns 0 through 3, all starting False.
    ''' </summary>
    Public FlagGrid3(100, 3) As Boolean
    Public TextList113(6000) As String
    Public StampList29(6000) As Date
    Public IntList225(6000) As Integer
    Public IntList226(1000) As Integer
    Public TextList114(1000) As String
    Public TextList115(1000) As String
    Public StampList30(1000) As Date
    Public TextList116(1000) As String
    Public TextList117(1000) As String
    Public TextList118(1000) As String
    Public TextList119(1000) As String
    Public TextList120(1000) As String
    Public FlagList52(1000) As Boolean
    Public TextList121(1000) As String
    Public TextList122(1000) As String
    Public IntList227(1000) As Integer
    Public IntList228(1000) As Integer
    Public IntList229(1000) As Integer
    Public IntList230(1000) As Integer
    Public IntList231(1000) As Integer
    Public IntList232(1000) As Integer
    Public IntList233(1000) As Integer
    Public IntList234(1000) As Integer
    Public FlagList53(1000) As Boolean
    Public IntList235(1000) As Integer
    Public IntList236(1000) As Integer
    Public IntList237(1000) As Integer
    Public IntList238(1000) As Integer
    Public IntList239(1000) As Integer
    Public IntList240(1000) As Integer
    Public IntList241(1000) As Integer
    Public IntList242(1000) As Integer
    Public StampList31(1000) As Date
    Public FlagList54(1000) As Boolean
    Public StampList32(1000) As Date
    Public IntList243(1000) As Integer
    Public IntList244(1000) As Integer
    Public IntList245(1000) As Integer
    Public IntList246(1000) As Integer
    Public IntList247(1000) As Integer
    Public IntList248(1000) As Integer
    Public IntList249(1000) As Integer
    Public IntList250(1000) As Integer
    Public IntList251(1000) As Integer
    Public IntList252(1000) As Integer
    Public IntList253(1000) As Integer
    Public IntList254(1000) As Integer
    Public IntList255(1000) As Integer
    Public LongList137(1000) As Long
    Public LongList138(1000) As Long
    Public LongList139(1000) As Long
    Public LongList140(1000) As Long
    Public LongList141(1000) As Long
    Public LongList142(1000) As Long
    Public LongList143(1000) As Long
    Public LongList144(1000) As Long
    Public LongList145(1000) As Long
    Public LongList146(1000) As Long
    Public LongList147(1000) As Long
    Public LongList148(1000) As Long
    Public LongList149(1000) As Long
    Public LongList150(1000) As Long
    Public LongList151(1000) As Long
    Public LongList152(1000) As Long
    Public LongList153(1000) As Long
    Public TextList123(1000) As String
    ''' <summary>
    ''' This begins a 250-bound group: each array has 251 elements.
    ''' </summary>
    Public IntList256(250) As Integer
    Public TextList124(250) As String
    Public TextList125(250) As String
    Public IntList257(250) As Integer
    Public TextList126(250) As String
    Public TextList127(250) As String
    ''' <summary>
    ''' Although it sits among 250- and 1000-bound arrays, this grid has 501 rows, so its row
    ''' indexes do not share a range with its neighbours.
    ''' </summary>
    Public TextGrid32(500, 3) As String
    Public IntList258(1000) As Integer
    Public IntList259(1000) As Integer
    Public IntList260(1000) As Integer
    Public IntList261(1000) As Integer
    Public IntList262(1000) As Integer
    Public IntList263(250) As Integer
    Public IntList264(250) As Integer
    Public IntList265(250) As Integer
    Public IntList266(250) As Integer
    Public IntList267(250) As Integer
    Public IntList268(250) As Integer
    Public IntList269(250) As Integer
    Public IntList270(250) As Integer
    Public IntList271(250) As Integer
    Public IntList272(250) As Integer
    Public IntList273(250) As Integer
    Public LongList154(250) As Long
    Public TextList128(250) As String
    Public IntList274(250) As Integer
    Public IntList275(250) As Integer
    Public IntList276(250) As Integer
    Public IntList277(250) As Integer
    Public LongList155(250) As Long
    Public LongList156(250) As Long
    Public LongList157(250) As Long
    Public LongList158(250) As Long
    Public LongList159(250) As Long
    Public LongList160(250) As Long
    Public LongList161(250) As Long
    Public LongList162(250) As Long
    Public LongList163(250) As Long
    Public LongList164(250) As Long
    Public LongList165(250) As Long
    Public LongList166(250) As Long
    Public LongList167(250) As Long
    Public LongList168(250) As Long
    Public LongList169(250) As Long
    Public LongList170(250) As Long
    Public LongList171(250) As Long
    Public IntList278(250) As Integer
    Public IntList279(250) As Integer
    Public IntList280(250) As Integer
    Public IntList281(250) As Integer
    Public IntList282(250) As Integer
    Public IntList283(250) As Integer
    Public IntList284(250) As Integer
    Public IntList285(250) As Integer
    Public IntList286(250) As Integer
    Public FlagList55(250) As Boolean
    Public TextList129(250) As String
    Public IntList287(250) As Integer
    Public IntList288(250) As Integer
    Public IntList289(250) As Integer
    Public IntList290(250) As Integer
    Public TextList130(250) As String
    ''' <summary>
    ''' This begins a 300-bound group: each array has 301 elements.
    ''' </summary>
    Public TextList131(300) As String
    Public StampList33(300) As Date
    Public TextList132(300) As String
    Public TextList133(300) As String
    Public IntList291(300) As Integer
    Public IntList292(300) As Integer
    Public IntList293(300) As Integer
    Public IntList294(300) As Integer
    Public IntList295(300) As Integer
    Public IntList296(300) As Integer
    Public IntList297(300) As Integer
    Public IntList298(300) As Integer
    Public IntList299(300) As Integer
    Public IntList300(300) As Integer
    Public IntList301(300) As Integer
    Public TextList134(300) As String
    Public LongList172(300) As Long
    Public StampList34(300) As Date
    Public TextList135(9) As String
    Public IntList302(9) As Integer
    Public TextList136(9) As String
    Public IntList303(9) As Integer
    ''' <summary>
    ''' This begins the 40-bound group: each array has 41 elements, indexed 0 through 40.
    ''' </summary>
    Public TextList137(40) As String
    Public TextList138(40) As String
    Public TextList139(40) As String
    Public TextList140(40) As String
    Public StampList35(40) As Date
    Public TextList141(40) As String
    Public TextList142(40) As String
    Public IntList304(40) As Integer
    Public IntList305(40) As Integer
    Public IntList306(40) As Integer
    Public IntList307(40) As Integer
    Public IntGrid20(40, 11) As Integer
    Public IntGrid21(40, 11) As Integer
    Public IntGrid22(40, 11) As Integer
    Public IntGrid23(40, 11) As Integer
    Public TextList143(40) As String
    Public IntList308(40) As Integer
    Public LongList173(40) As Long
    Public LongList174(40) As Long
    Public LongList175(40) As Long
    Public LongList176(40) As Long
    Public LongList177(40) As Long
    Public LongList178(40) As Long
    Public LongList179(40) As Long
    Public LongList180(40) As Long
    Public LongList181(40) As Long
    Public LongList182(40) As Long
    Public LongList183(40) As Long
    Public LongList184(40) As Long
    Public LongList185(40) As Long
    Public LongList186(40) As Long
    Public LongList187(40) As Long
    Public LongList188(40) As Long
    Public LongList189(40) As Long
    ''' <summary>
    ''' Each of these grids has 41 rows × 3 columns, 0 through 2, giving 123 Longs per grid.
    ''' </summary>
    Public LongGrid1(40, 2) As Long
    Public LongGrid2(40, 2) As Long
    Public LongGrid3(40, 2) As Long
    Public LongGrid4(40, 2) As Long
    Public LongGrid5(40, 2) As Long
    Public LongGrid6(40, 2) As Long
    Public LongGrid7(40, 2) As Long
    Public LongGrid8(40, 2) As Long
    Public LongGrid9(40, 2) As Long
    Public LongGrid10(40, 2) As Long
    Public LongGrid11(40, 2) As Long
    Public LongGrid12(40, 2) As Long
    Public LongGrid13(40, 2) As Long
    Public LongGrid14(40, 2) As Long
    Public LongGrid15(40, 2) As Long
    Public LongGrid16(40, 2) As Long
    Public LongGrid17(40, 2) As Long
    Public LongGrid18(40, 2) As Long
    Public LongGrid19(40, 2) As Long
    Public LongGrid20(40, 2) As Long
    Public LongGrid21(40, 2) As Long
    Public LongGrid22(40, 2) As Long
    Public LongGrid23(40, 2) As Long
    Public LongGrid24(40, 2) As Long
    Public LongGrid25(40, 2) As Long
    Public LongGrid26(40, 2) As Long
    Public LongGrid27(40, 2) As Long
    Public LongGrid28(40, 2) As Long
    Public LongGrid29(40, 2) As Long
    Public LongGrid30(40, 2) As Long
    Public LongGrid31(40, 2) As Long
    Public LongGrid32(40, 2) As Long
    Public LongGrid33(40, 2) As Long
    Public LongGrid34(40, 2) As Long
    Public LongGrid35(40, 2) As Long
    Public LongGrid36(40, 2) As Long
    Public LongGrid37(40, 2) As Long
    Public TextList144(40) As String
    Public IntList309(40) As Integer
    Public IntList310(40) As Integer
    Public IntList311(40) As Integer
    Public IntList312(40) As Integer
    Public IntList313(40) As Integer
    Public IntList314(40) As Integer
    Public IntList315(40) As Integer
    Public LongList190(40) As Long
    ''' <summary>
    ''' These grids have 4 columns, 0 through 3.
    ''' </summary>
    Public IntGrid24(40, 3) As Integer
    Public IntGrid25(40, 3) As Integer
    Public IntGrid26(40, 3) As Integer
    Public IntGrid27(40, 3) As Integer
    Public IntGrid28(40, 3) As Integer
    Public TextList145(40) As String
    Public TextList146(40) As String
    Public TextList147(40) As String
    Public TextList148(40) As String
    Public TextList149(40) As String
    Public TextList150(40) As String
    Public LongList191(40) As Long
    Public LongList192(40) As Long
    Public LongList193(40) As Long
    Public LongList194(40) As Long
    Public LongList195(40) As Long
    Public FlagList56(40) As Boolean
    Public IntList316(40) As Integer
    Public IntList317(40) As Integer
    Public IntList318(40) As Integer
    Public IntList319(40) As Integer
    Public IntList320(40) As Integer
    ''' <summary>
    ''' This grid has 10 columns, 0 through 9.
    ''' </summary>
    Public TextGrid33(40, 9) As String
    Public IntGrid29(40, 9) As Integer
    ''' <summary>
    ''' This grid holds 41 × 501 = 20,541 string references, all Nothing until they are assigned.
    ''' </summary>
    Public TextGrid34(40, 500) As String
    ''' <summary>
    ''' Unlike IntValue10 through IntValue13, these scalars have no initializer, so they start at 0.
    ''' </summary>
    Public IntValue6 As Integer
    Public IntValue7 As Integer
    Public IntValue8 As Integer
    Public IntValue9 As Integer
    ''' <summary>
    ''' An upper bound of 3 gives 4 elements, indexed 0 through 3.
    ''' </summary>
    Public TextList151(3) As String
    Public TextList152(3) As String
    Public TextList153(3) As String
    Public TextList154(3) As String
    Public IntList321(3) As Integer
    Public LongList196(3) As Long
    Public IntList322(3) As Integer
    Public IntList323(3) As Integer
    Public IntList324(3) As Integer
    Public TextList155(20) As String
    Public TextList156(250) As String
    Public StampList36(250) As Date
    Public TextList157(250) As String
    Public TextList158(250) As String
    Public IntList325(250) As Integer
    Public IntList326(250) As Integer
    Public IntList327(250) As Integer
    Public IntList328(250) As Integer
    Public IntList329(250) As Integer
    Public TextList159(250) As String
    Public IntList330(250) As Integer
    Public IntList331(250) As Integer
    Public LongList197(250) As Long
    Public LongList198(250) As Long
    Public TextList160(20) As String
    Public StampList37(20) As Date
    Public TextList161(20) As String
    Public IntList332(20) As Integer
    Public IntGrid30(20, 9) As Integer
    Public FlagList57(20) As Boolean
    Public TextList162(20) As String
    Public TextList163(100) As String
    Public IntList333(100) As Integer
    Public TextList164(100) As String
    Public TextList165(100) As String
    Public IntList334(100) As Integer
    Public TextList166(100) As String
    Public TextList167(100) As String
    Public TextList168(20) As String
    Public StampList38(20) As Date
    Public IntList335(20) As Integer
    Public TextList169(20) As String
    Public TextList170(20) As String
    Public IntList336(20) As Integer
    Public IntList337(20) As Integer
    Public IntList338(20) As Integer
    Public TextList171(20) As String
    Public TextList172(1000) As String
    Public TextList173(1000) As String
    Public TextList174(1000) As String
    Public IntList339(1000) As Integer
    Public TextList175(1000) As String
    Public TextList176(1000) As String
    Public TextList177(500) As String
    Public IntList340(500) As Integer
    Public TextList178(500) As String
    Public LongList199(3) As Long
    Public LongList200(3) As Long
    Public LongList201(3) As Long
    Public LongList202(3) As Long
    Public LongList203(3) As Long
    ''' <summary>
    ''' This one is declared with an upper bound of 5, not 3 like the Long arrays just above it, so
    ''' it has 6 elements.
    ''' </summary>
    Public LongList204(5) As Long
    Public CelebNames(250) As String
    Public TextList180(250) As String
    Public StampList39(250) As Date
    Public TextList181(250) As String
    Public TextList182(250) As String
    Public TextGrid35(250, 5) As String
    Public TextList183(250) As String
    Public TextList184(250) As String
    Public StampList40(250) As Date
    Public IntList341(250) As Integer
    Public TextList185(250) As String
    Public TextList186(250) As String
    Public LongList205(250) As Long
    Public LongList206(250) As Long
    Public FlagList58(250) As Boolean
    Public IntList342(250) As Integer
    Public IntList343(250) As Integer
    Public IntList344(250) As Integer
    Public IntList345(250) As Integer
    Public IntList346(250) As Integer
    Public FlagList59(250) As Boolean
End Module
