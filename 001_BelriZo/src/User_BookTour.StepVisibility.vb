Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports Ionic.Zip

Partial Public NotInheritable Class User_BookTour
    Inherits UserControl

    ''' <summary>
    ''' Rebuilds the shown step rows from Level alone. Every row is first emptied and hidden, then
    ''' the Select Case shows exactly the rows for levels 1 through Level. Each call starts from the
    ''' same reset, so calling it again with a lower Level hides rows that were shown before. A
    ''' Level outside 1 to 20 matches no Case, so all 44 reset controls stay hidden and nothing is
    ''' logged.
    ''' </summary>
    Private Sub UpdateStepVisibility()
        ' The culture is set before the Try, so an exception from the CultureInfo constructor is
        ' not caught or logged here. It reaches the caller before any control has been touched.
        ' The change stays on this thread after the method returns and applies to later formatting
        ' and parsing done on it. The True argument lets the user's own settings for that culture
        ' override its defaults.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' This is set on its own, apart from CurrentCulture, because a thread can hold a different
        ' value for each. Resource lookup follows CurrentUICulture.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringDecoder.GetString(1203339487), True)
        ' Anything thrown inside stops the remaining steps, for example a control getter returning
        ' Nothing or the call running on a thread that does not own the controls. Controls already
        ' changed keep their new state, so the screen can be left half reset.
        Try
            ' Price labels 21 to 24 are only hidden here and are never cleared. Their earlier
            ' Content survives and shows again once the matching level makes them visible.
            GetPriceLabel21().Visibility = Visibility.Hidden
            ' The Hidden sets here overwrite whatever state an earlier call or other code left on
            ' these controls, so after the Select Case the screen depends on Level alone and not
            ' on the level shown before. For example, a call at level 20 followed by one at level
            ' 2 ends with exactly 6 of the 44 reset controls visible, the same as a single call at
            ' level 2.
            GetPriceLabel22().Visibility = Visibility.Hidden
            GetPriceLabel23().Visibility = Visibility.Hidden
            GetPriceLabel24().Visibility = Visibility.Hidden
            ' PriceLabel25 to PriceLabel28 are hidden here and again in the second hide list
            ' further down. Nothing in between sets them back to Visible, so the second set leaves
            ' them as they are. Removing only one of the two lists would still leave these four
            ' hidden when the Select Case begins. PriceLabel21 to PriceLabel24, by contrast, are
            ' hidden by this list alone.
            GetPriceLabel25().Visibility = Visibility.Hidden
            GetPriceLabel26().Visibility = Visibility.Hidden
            GetPriceLabel27().Visibility = Visibility.Hidden
            GetPriceLabel28().Visibility = Visibility.Hidden
            ' All twelve tour labels from GetTourLabel02 to GetTourLabel13 are hidden here and
            ' hidden once more in the second hide list, in a different order there. Either list
            ' alone would be enough for them. The only controls that rely on the second list by
            ' itself are the three buttons and GetTourLabel17.
            GetTourLabel02().Visibility = Visibility.Hidden
            GetTourLabel03().Visibility = Visibility.Hidden
            GetTourLabel04().Visibility = Visibility.Hidden
            GetTourLabel05().Visibility = Visibility.Hidden
            GetTourLabel06().Visibility = Visibility.Hidden
            GetTourLabel07().Visibility = Visibility.Hidden
            GetTourLabel08().Visibility = Visibility.Hidden
            GetTourLabel09().Visibility = Visibility.Hidden
            GetTourLabel10().Visibility = Visibility.Hidden
            GetTourLabel11().Visibility = Visibility.Hidden
            GetTourLabel12().Visibility = Visibility.Hidden
            ' A control that any Case makes visible must also be hidden somewhere in this reset.
            ' Otherwise a call at a lower level would leave it showing from an earlier call,
            ' because the Select Case only ever sets Visible and never sets Hidden. So adding a
            ' control to a level means adding it to a hide list here as well as to the Cases.
            GetTourLabel13().Visibility = Visibility.Hidden

            ' Content is cleared for these controls, and they are hidden again below. Nothing in
            ' this method puts text back, so any row the Select Case shows is empty unless its
            ' text is set afterwards.
            GetPriceLabel25().Content = String.Empty
            ' Each line writes one control's Content and none reads another control, so the order
            ' of this list does not affect the result, and lines can be reordered or added without
            ' changing what the others end up holding. The old text is not kept anywhere first, so
            ' whatever these controls showed before the call cannot be recovered from this method
            ' afterwards.
            GetPriceLabel26().Content = String.Empty
            GetPriceLabel27().Content = String.Empty
            GetPriceLabel28().Content = String.Empty
            ' GetTourLabel02 to GetTourLabel07 lose their text here and are shown again one per
            ' level, GetTourLabel02 at level 5 through GetTourLabel07 at level 10, each as the
            ' second control of that level's group. At level 7, for example, GetTourLabel02, 03
            ' and 04 end up visible but empty unless their Content is written after this call,
            ' while 05, 06 and 07 stay hidden.
            GetTourLabel02().Content = String.Empty
            GetTourLabel03().Content = String.Empty
            GetTourLabel04().Content = String.Empty
            GetTourLabel05().Content = String.Empty
            GetTourLabel06().Content = String.Empty
            GetTourLabel07().Content = String.Empty
            ' GetTourLabel11, 12 and 13 are cleared like the rest and are first shown at levels
            ' 11, 12 and 13. They run ahead of GetTourLabel08 to 10, which the groups do not show
            ' until levels 15 to 17. At level 13, therefore, all three of 11 to 13 are visible
            ' while 08 to 10 are still hidden.
            GetTourLabel11().Content = String.Empty
            GetTourLabel12().Content = String.Empty
            GetTourLabel13().Content = String.Empty
            ' Clearing a button's Content removes its caption. GetButton02, GetButton03 and
            ' GetButton28 first become visible at levels 14, 15 and 16, so from those levels on
            ' they appear as blank buttons until other code writes text to them after this method
            ' has run.
            GetButton02().Content = String.Empty
            GetButton03().Content = String.Empty
            GetButton28().Content = String.Empty
            ' Only the level 17 group and its copies in levels 18 to 20 name GetTourLabel17. No
            ' lower Case names it, so for any Level below 17 it ends the call both empty and
            ' hidden.
            GetTourLabel17().Content = String.Empty
            ' GetTourLabel08, 09 and 10 come after GetTourLabel17 in this list rather than in
            ' number order. Each line writes a single control, so that order changes nothing.
            ' These three become visible at levels 15, 16 and 17, one per level, after
            ' GetTourLabel11 to 13 have already appeared.
            GetTourLabel09().Content = String.Empty
            GetTourLabel10().Content = String.Empty
            GetTourLabel08().Content = String.Empty

            ' This list also covers GetButton02, GetButton03, GetButton28 and GetTourLabel17,
            ' which the first list does not hide. Hidden keeps the space each control takes in
            ' layout, unlike Collapsed.
            GetPriceLabel25().Visibility = Visibility.Hidden
            ' This list names the same 20 controls as the clearing list above, in the same order,
            ' so the two can be compared line by line. Without it, the three buttons and
            ' GetTourLabel17 would keep a Visible state from an earlier call. For example, a call
            ' at level 13 after one at level 16 would leave GetButton02, GetButton03 and
            ' GetButton28 showing, though empty, because the level 13 Case never names them.
            GetPriceLabel26().Visibility = Visibility.Hidden
            GetPriceLabel27().Visibility = Visibility.Hidden
            GetPriceLabel28().Visibility = Visibility.Hidden
            GetTourLabel02().Visibility = Visibility.Hidden
            GetTourLabel03().Visibility = Visibility.Hidden
            GetTourLabel04().Visibility = Visibility.Hidden
            GetTourLabel05().Visibility = Visibility.Hidden
            GetTourLabel06().Visibility = Visibility.Hidden
            GetTourLabel07().Visibility = Visibility.Hidden
            GetTourLabel11().Visibility = Visibility.Hidden
            GetTourLabel12().Visibility = Visibility.Hidden
            GetTourLabel13().Visibility = Visibility.Hidden
            ' These four are hidden only after their Content was cleared in the list above. When
            ' the method runs on the controls' own thread, WPF does layout and drawing in later
            ' dispatcher work, after the method returns. So the order of clearing before hiding is
            ' never seen on screen, and only the final state left by the Select Case is drawn.
            GetButton02().Visibility = Visibility.Hidden
            GetButton03().Visibility = Visibility.Hidden
            GetButton28().Visibility = Visibility.Hidden
            GetTourLabel17().Visibility = Visibility.Hidden
            GetTourLabel09().Visibility = Visibility.Hidden
            GetTourLabel10().Visibility = Visibility.Hidden
            GetTourLabel08().Visibility = Visibility.Hidden

            ' These are the controls that open each level's group. They are cleared here and
            ' hidden below in the same order.
            GetButton68().Content = String.Empty
            ' Each opener belongs to exactly one level. After a call, the number of visible
            ' openers therefore equals Level when it is 1 to 20 and is zero for any other value.
            ' At level 12, for example, the twelve openers shown are GetButton68, GetButton69 and
            ' TourLabel28 through TourLabel37, while TourLabel38 and every opener after it stay
            ' hidden.
            GetButton69().Content = String.Empty
            TourLabel28().Content = String.Empty
            TourLabel29().Content = String.Empty
            TourLabel30().Content = String.Empty
            TourLabel31().Content = String.Empty
            TourLabel32().Content = String.Empty
            TourLabel33().Content = String.Empty
            TourLabel34().Content = String.Empty
            TourLabel35().Content = String.Empty
            TourLabel36().Content = String.Empty
            TourLabel37().Content = String.Empty
            TourLabel38().Content = String.Empty
            TourLabel39().Content = String.Empty
            TourLabel40().Content = String.Empty
            ' GetWebBudgetUp, GetNewsBudgetUp, GetCloseButton8 and GetMoveToCompleteButton are
            ' treated exactly like the numbered openers. Their Content is emptied on every call,
            ' whatever Level is, so any caption they show at their level has to be written after
            ' this method returns.
            GetWebBudgetUp().Content = String.Empty
            TourLabel42().Content = String.Empty
            GetNewsBudgetUp().Content = String.Empty
            GetCloseButton8().Content = String.Empty
            GetMoveToCompleteButton().Content = String.Empty

            ' On the normal path, every opener leaves the reset both empty and hidden, and the
            ' Select Case then shows only those for levels 1 to Level. At level 16, for example,
            ' GetWebBudgetUp is the last opener shown. The four after it in this list,
            ' TourLabel42, GetNewsBudgetUp, GetCloseButton8 and GetMoveToCompleteButton, stay
            ' hidden.
            GetButton68().Visibility = Visibility.Hidden
            GetButton69().Visibility = Visibility.Hidden
            TourLabel28().Visibility = Visibility.Hidden
            TourLabel29().Visibility = Visibility.Hidden
            TourLabel30().Visibility = Visibility.Hidden
            TourLabel31().Visibility = Visibility.Hidden
            TourLabel32().Visibility = Visibility.Hidden
            TourLabel33().Visibility = Visibility.Hidden
            TourLabel34().Visibility = Visibility.Hidden
            TourLabel35().Visibility = Visibility.Hidden
            TourLabel36().Visibility = Visibility.Hidden
            TourLabel37().Visibility = Visibility.Hidden
            TourLabel38().Visibility = Visibility.Hidden
            TourLabel39().Visibility = Visibility.Hidden
            TourLabel40().Visibility = Visibility.Hidden
            ' GetWebBudgetUp and the four openers after it stay hidden even at level 15, where
            ' every opener up to TourLabel40 is visible. From 16 to 20 they are shown one per
            ' level.
            GetWebBudgetUp().Visibility = Visibility.Hidden
            TourLabel42().Visibility = Visibility.Hidden
            GetNewsBudgetUp().Visibility = Visibility.Hidden
            GetCloseButton8().Visibility = Visibility.Hidden
            GetMoveToCompleteButton().Visibility = Visibility.Hidden

            ' Each Case repeats every group of the Case before it and adds one group of three
            ' controls, so level N makes 3 × N visibility sets. Level 3 makes 9 and level 20 makes
            ' 60. The first control of each group appears at that level and at no lower one:
            ' GetButton68 for 1, GetButton69 for 2, TourLabel28 to TourLabel40 for 3 to 15, then
            ' GetWebBudgetUp, TourLabel42, GetNewsBudgetUp, GetCloseButton8 and
            ' GetMoveToCompleteButton for 16 to 20. To change what one level shows, change that
            ' group in its own Case and in every higher Case.
            Select Case Level
                ' The Select Case evaluates Level a single time and compares that value with each
                ' Case from the top, running at most one branch. Only the value Level holds at
                ' that moment matters, and none of the reset steps above reads it.
                Case 1
                    ' Level 1 shows 3 of the 44 reset controls: GetButton68, PriceLabel25 and
                    ' PriceLabel21. PriceLabel21 shows whatever Content it had before, since the
                    ' reset never clears it, while GetButton68 and PriceLabel25 were just emptied.
                    ' The other 41 stay hidden.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible
                Case 2
                    ' At level 2 the level 1 group is repeated unchanged. Every line only assigns
                    ' Visible and nothing is read back, so listing the groups in a different order
                    ' inside a Case would give the same outcome.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    ' The level 2 group adds GetButton69, PriceLabel26 and PriceLabel22, all three
                    ' new, for 6 visible controls and 38 hidden.
                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible
                Case 3
                    ' Level 3 reaches 9 visible controls. PriceLabel24 and PriceLabel28 are the
                    ' only price labels still hidden here. They are the second and third controls
                    ' of the level 4 group, which shows them.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible
                ' From level 4 on, all of price labels 21 to 28 are visible. Later groups add tour
                ' labels and buttons, and any price labels they name are ones already shown.
                Case 4
                    ' Level 4 shows 12 controls. Until level 15, it is the last level whose group
                    ' brings in three new controls. At levels 5 to 14, the third control of the
                    ' new group was already made visible by a lower group in the same Case, so
                    ' each of those levels adds only two.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible
                Case 5
                    ' Levels 5 to 14 each add two controls, so the visible count goes 14, 16, 18
                    ' and so on: level 5 shows 14, level 10 shows 24 and level 14 shows 32. The
                    ' third controls of levels 5 to 8 are PriceLabel25 to PriceLabel28 in order,
                    ' each repeating the second control of the group four levels lower.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    ' PriceLabel25 is already visible from the first group, so at level 5 only
                    ' TourLabel30 and GetTourLabel02 change. A control named in several groups is
                    ' visible from the lowest level that names it. Removing it from one higher
                    ' group therefore does not hide it.
                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                Case 6
                    ' Level 6 adds TourLabel31 and GetTourLabel03 for 16 visible controls. Its
                    ' third control, PriceLabel26, has been visible since the level 2 group at the
                    ' top of this Case.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                Case 7
                    ' Level 7 adds TourLabel32 and GetTourLabel04, giving 18 visible and 26
                    ' hidden. Lowering Level from 7 to 6 in a later call hides exactly these two
                    ' again, because the reset hides everything and the level 6 Case does not name
                    ' them.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                Case 8
                    ' Level 8 adds TourLabel33 and GetTourLabel05 for 20 visible. Its group is the
                    ' last one to name a price label. From level 9 the third slot names
                    ' GetTourLabel02 and moves up one tour label per level, reaching
                    ' GetTourLabel13 at level 20.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                Case 9
                    ' Level 9 shows 22 controls. Of the tour labels 02 to 13, only 02 to 06 are
                    ' visible. Labels 07 to 13 stay hidden, together with GetTourLabel17 and the
                    ' three buttons GetButton02, GetButton03 and GetButton28.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    ' GetTourLabel02 is already visible from level 5, so level 9 adds only
                    ' TourLabel34 and GetTourLabel06.
                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                Case 10
                    ' Level 10 adds TourLabel35 and GetTourLabel07 for 24 visible. After
                    ' GetTourLabel07 the second slot does not continue with GetTourLabel08: level
                    ' 11 names GetTourLabel11, and GetTourLabel08 to 10 wait until levels 15 to
                    ' 17.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                Case 11
                    ' Level 11 adds TourLabel36 and GetTourLabel11 for 26 visible. The level 18
                    ' group names GetTourLabel11 again as its third control, where it is already
                    ' visible, so that later set changes nothing.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                Case 12
                    ' Level 12 adds TourLabel37 and GetTourLabel12 for 28 visible. The level 19
                    ' group names GetTourLabel12 again, just as the level 18 group names
                    ' GetTourLabel11.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible

                    TourLabel37().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                Case 13
                    ' Level 13 adds TourLabel38 and GetTourLabel13 for 30 visible, which completes
                    ' GetTourLabel11 to 13. These three are named again as the third controls of
                    ' levels 18, 19 and 20.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible

                    TourLabel37().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible

                    TourLabel38().Visibility = Visibility.Visible
                    GetTourLabel13().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                Case 14
                    ' Level 14 shows 32 controls. Its third control, GetTourLabel07, was made
                    ' visible by the level 10 group earlier in this Case, so this level adds only
                    ' TourLabel39 and GetButton02.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible

                    TourLabel37().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible

                    TourLabel38().Visibility = Visibility.Visible
                    GetTourLabel13().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible

                    ' Buttons first enter the third slot here: GetButton02 at level 14,
                    ' GetButton03 at 15 and GetButton28 at 16.
                    TourLabel39().Visibility = Visibility.Visible
                    GetButton02().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                Case 15
                    ' Level 15 is the first level since 4 to add three controls at once:
                    ' TourLabel40, GetButton03 and GetTourLabel08 are all new, for 35 visible. At
                    ' level 14, the tour labels still hidden in the 02 to 13 range were exactly
                    ' 08, 09 and 10, and levels 15, 16 and 17 show one each.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible

                    TourLabel37().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible

                    TourLabel38().Visibility = Visibility.Visible
                    GetTourLabel13().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible

                    TourLabel39().Visibility = Visibility.Visible
                    GetButton02().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible

                    TourLabel40().Visibility = Visibility.Visible
                    GetButton03().Visibility = Visibility.Visible
                    GetTourLabel08().Visibility = Visibility.Visible
                Case 16
                    ' Level 16 adds GetWebBudgetUp, GetButton28 and GetTourLabel09, all new, for
                    ' 38 visible. From this level on, all three buttons that the reset clears are
                    ' visible.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible

                    TourLabel37().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible

                    TourLabel38().Visibility = Visibility.Visible
                    GetTourLabel13().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible

                    TourLabel39().Visibility = Visibility.Visible
                    GetButton02().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible

                    TourLabel40().Visibility = Visibility.Visible
                    GetButton03().Visibility = Visibility.Visible
                    GetTourLabel08().Visibility = Visibility.Visible

                    GetWebBudgetUp().Visibility = Visibility.Visible
                    GetButton28().Visibility = Visibility.Visible
                    GetTourLabel09().Visibility = Visibility.Visible
                Case 17
                    ' Level 17 adds TourLabel42, GetTourLabel17 and GetTourLabel10 for 41 visible.
                    ' Only three reset controls remain hidden: GetNewsBudgetUp, GetCloseButton8
                    ' and GetMoveToCompleteButton.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible

                    TourLabel37().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible

                    TourLabel38().Visibility = Visibility.Visible
                    GetTourLabel13().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible

                    TourLabel39().Visibility = Visibility.Visible
                    GetButton02().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible

                    TourLabel40().Visibility = Visibility.Visible
                    GetButton03().Visibility = Visibility.Visible
                    GetTourLabel08().Visibility = Visibility.Visible

                    GetWebBudgetUp().Visibility = Visibility.Visible
                    GetButton28().Visibility = Visibility.Visible
                    GetTourLabel09().Visibility = Visibility.Visible

                    ' This group appears only in levels 17 to 20, so GetTourLabel17 and
                    ' GetTourLabel10 are hidden for every Level below 17. GetTourLabel10 is then
                    ' named again by the level 19 group.
                    TourLabel42().Visibility = Visibility.Visible
                    GetTourLabel17().Visibility = Visibility.Visible
                    GetTourLabel10().Visibility = Visibility.Visible
                Case 18
                    ' From level 18, each level adds one control, because both other slots of its
                    ' new group repeat controls shown earlier. That gives 42 visible at level 18,
                    ' 43 at 19 and 44 at 20.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible

                    TourLabel37().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible

                    TourLabel38().Visibility = Visibility.Visible
                    GetTourLabel13().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible

                    TourLabel39().Visibility = Visibility.Visible
                    GetButton02().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible

                    TourLabel40().Visibility = Visibility.Visible
                    GetButton03().Visibility = Visibility.Visible
                    GetTourLabel08().Visibility = Visibility.Visible

                    GetWebBudgetUp().Visibility = Visibility.Visible
                    GetButton28().Visibility = Visibility.Visible
                    GetTourLabel09().Visibility = Visibility.Visible

                    TourLabel42().Visibility = Visibility.Visible
                    GetTourLabel17().Visibility = Visibility.Visible
                    GetTourLabel10().Visibility = Visibility.Visible

                    ' GetTourLabel09 is visible from level 16 and GetTourLabel11 from level 11, so
                    ' GetNewsBudgetUp is the only control this group changes.
                    GetNewsBudgetUp().Visibility = Visibility.Visible
                    GetTourLabel09().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                Case 19
                    ' At level 19, GetMoveToCompleteButton is the only one of the 44 reset
                    ' controls left hidden.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible

                    TourLabel37().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible

                    TourLabel38().Visibility = Visibility.Visible
                    GetTourLabel13().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible

                    TourLabel39().Visibility = Visibility.Visible
                    GetButton02().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible

                    TourLabel40().Visibility = Visibility.Visible
                    GetButton03().Visibility = Visibility.Visible
                    GetTourLabel08().Visibility = Visibility.Visible

                    GetWebBudgetUp().Visibility = Visibility.Visible
                    GetButton28().Visibility = Visibility.Visible
                    GetTourLabel09().Visibility = Visibility.Visible

                    TourLabel42().Visibility = Visibility.Visible
                    GetTourLabel17().Visibility = Visibility.Visible
                    GetTourLabel10().Visibility = Visibility.Visible

                    GetNewsBudgetUp().Visibility = Visibility.Visible
                    GetTourLabel09().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible

                    ' GetTourLabel10 and GetTourLabel12 are already visible from levels 17 and 12,
                    ' so GetCloseButton8 is the only control this group changes.
                    GetCloseButton8().Visibility = Visibility.Visible
                    GetTourLabel10().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                Case 20
                    ' Level 20 makes 60 Visible sets on 44 distinct controls, so 16 of them land
                    ' on a control that an earlier group in this Case already showed. Assigning a
                    ' dependency property the value it already holds leaves the control unchanged,
                    ' so those repeats alter nothing on screen.
                    GetButton68().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible
                    GetPriceLabel21().Visibility = Visibility.Visible

                    GetButton69().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible
                    GetPriceLabel22().Visibility = Visibility.Visible

                    TourLabel28().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible
                    GetPriceLabel23().Visibility = Visibility.Visible

                    TourLabel29().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible
                    GetPriceLabel24().Visibility = Visibility.Visible

                    TourLabel30().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible
                    GetPriceLabel25().Visibility = Visibility.Visible

                    TourLabel31().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible
                    GetPriceLabel26().Visibility = Visibility.Visible

                    TourLabel32().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible
                    GetPriceLabel27().Visibility = Visibility.Visible

                    TourLabel33().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible
                    GetPriceLabel28().Visibility = Visibility.Visible

                    TourLabel34().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible
                    GetTourLabel02().Visibility = Visibility.Visible

                    TourLabel35().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible
                    GetTourLabel03().Visibility = Visibility.Visible

                    TourLabel36().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible
                    GetTourLabel04().Visibility = Visibility.Visible

                    TourLabel37().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible
                    GetTourLabel05().Visibility = Visibility.Visible

                    TourLabel38().Visibility = Visibility.Visible
                    GetTourLabel13().Visibility = Visibility.Visible
                    GetTourLabel06().Visibility = Visibility.Visible

                    TourLabel39().Visibility = Visibility.Visible
                    GetButton02().Visibility = Visibility.Visible
                    GetTourLabel07().Visibility = Visibility.Visible

                    TourLabel40().Visibility = Visibility.Visible
                    GetButton03().Visibility = Visibility.Visible
                    GetTourLabel08().Visibility = Visibility.Visible

                    GetWebBudgetUp().Visibility = Visibility.Visible
                    GetButton28().Visibility = Visibility.Visible
                    GetTourLabel09().Visibility = Visibility.Visible

                    TourLabel42().Visibility = Visibility.Visible
                    GetTourLabel17().Visibility = Visibility.Visible
                    GetTourLabel10().Visibility = Visibility.Visible

                    GetNewsBudgetUp().Visibility = Visibility.Visible
                    GetTourLabel09().Visibility = Visibility.Visible
                    GetTourLabel11().Visibility = Visibility.Visible

                    ' GetCloseButton8 is shown at levels 19 and 20 only. At level 20 it is
                    ' followed by the final group, the only group that no higher Case repeats.
                    GetCloseButton8().Visibility = Visibility.Visible
                    GetTourLabel10().Visibility = Visibility.Visible
                    GetTourLabel12().Visibility = Visibility.Visible

                    ' This button is shown only when Level is 20. Once it is shown, all 44
                    ' controls reset above are visible.
                    GetMoveToCompleteButton().Visibility = Visibility.Visible
                    ' The level 15 and level 13 groups above already showed GetTourLabel08 and
                    ' GetTourLabel13, so these two sets leave them as they are.
                    GetTourLabel08().Visibility = Visibility.Visible
                    GetTourLabel13().Visibility = Visibility.Visible
            End Select
        Catch ex As Exception
            ' The log line carries ex.Message first and then ex.ToString, which repeats the
            ' message along with the exception type and stack trace. If writing the log throws,
            ' that exception leaves the method, because nothing here catches it.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
        End Try
    End Sub
End Class
