' Copies everything the artist editor shows into one record slot, index E, across the shared
' AppState arrays, so that later code reading AppState at that index sees the edited values. It
' fixes the thread culture to Portuguese (Portugal) first, then copies combo, check box, date
' picker and up-down values. It averages six grids of up-down values, each into a single number,
' and spreads each average across a twelve-entry row. Check box and combo states decide which of
' several paired fields get values and which are zeroed. Many derived fields are reset, the slot
' change is handled through ClearMatchingSlot and AssignSelectedDate in a fixed order, and the
' selected name entry is relabelled. Any exception is logged and rethrown.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Controls

Partial Public NotInheritable Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' Writes the editor's state into AppState at index e, which the body spells E because Visual
    ''' Basic ignores case. E must be inside the bounds of every array touched; an out-of-range
    ''' index throws at the first assignment, and the Catch below logs and rethrows it.
    ''' </summary>
    Private Sub SaveArtist(ByVal e As Integer)
        ' Both cultures are set before any control text is read, so any implicit text-to-number or
        ' text-to-date conversion these assignments do follows pt-PT rules, such as a decimal
        ' comma. The setting stays on the thread after this method returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-PT", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("pt-PT", True)

        ' One accumulator is shared by all six grid averages below, so it is set back to zero
        ' before each sum.
        Dim total As Integer = 0
        Try
            ' These three fields are reset at the start of every save, whatever the controls hold.
            AppState.ael(E) = False
            AppState.aem(E) = Nothing
            AppState.aen(E) = 0
            AppState.aee(E) = TypeCheckBox.IsChecked
            ' The two free-text combo values are stored as typed, which can differ from the
            ' selected item stored a few lines later.
            AppState.Prefixes(E) = NameComboBox.Text
            AppState.Suffixes(E) = KindComboBox.Text
            ' The start date the load shows in StartDatePicker; no date stores Nothing.
            AppState.ul(E) = StartDatePicker.SelectedDate.GetValueOrDefault()
            AppState.um(E) = KindComboBox.SelectedItem
            AppState.un(E) = StatusComboBox.SelectedItem
            AppState.uo(E) = ComboField03.SelectedItem
            ' ToString on the selected item throws when NameComboBox has no selection, which stops
            ' the save after the earlier fields are already written. A selection is therefore
            ' required before calling.
            AppState.up(E) = NameComboBox.SelectedItem.ToString
            AppState.uq(E) = NameComboBox.SelectedItem
            AppState.ur(E) = ClassComboBox.SelectedItem
            ' Columns 0 to 2 of us come from three combos, and column 3 is set to an empty string
            ' on every save.
            AppState.us(E, 0) = TypeComboBox.SelectedItem
            AppState.us(E, 1) = OptionComboBox.SelectedItem
            AppState.us(E, 2) = ModeComboBox.SelectedItem
            AppState.us(E, 3) = String.Empty
            AppState.uv(E) = StateComboBox.SelectedItem
            AppState.uz(E) = FileGroupComboBox.SelectedItem
            ' These up-down texts go into vb through vu, and the block after them copies each into
            ' a second array, so the order matters: the copies must run after these reads.
            AppState.vb(E) = NameUpDown.Text
            AppState.vc(E) = LongUpDown04.Text
            AppState.vd(E) = LongUpDown05.Text
            AppState.ve(E) = LongUpDown06.Text
            AppState.vf(E) = LinkUpDown.Text
            AppState.vg(E) = MonthUpDown.Text
            AppState.vh(E) = FileGroupUpDown.Text
            AppState.vi(E) = OptionUpDown.Text
            AppState.vj(E) = ModeUpDown.Text
            AppState.vk(E) = ArchiveUpDown.Text
            AppState.vl(E) = ArchiveNameUpDown.Text
            AppState.vm(E) = FieldUpDown03.Text
            AppState.vn(E) = ArchiveSelectUpDown.Text
            AppState.vo(E) = SelectUpDown.Text
            AppState.vp(E) = DateSourceUpDown.Text
            AppState.vq(E) = SourceUpDown.Text
            AppState.vr(E) = FlagUpDown.Text
            AppState.vs(E) = FilterUpDown.Text
            AppState.vt(E) = SlotUpDown.Text
            AppState.vu(E) = LimitUpDown.Text
            ' Each array from vv to wp gets the value just stored in its counterpart from vb to
            ' vu, so both sets hold the same value for slot E after a save.
            AppState.vv(E) = AppState.vb(E)
            AppState.vw(E) = AppState.vc(E)
            AppState.vx(E) = AppState.vd(E)
            AppState.vy(E) = AppState.ve(E)
            AppState.vz(E) = AppState.vf(E)
            AppState.wa(E) = AppState.vg(E)
            AppState.wb(E) = AppState.vh(E)
            AppState.wc(E) = AppState.vi(E)
            AppState.wd(E) = AppState.vj(E)
            AppState.we(E) = AppState.vk(E)
            AppState.wf(E) = AppState.vl(E)
            AppState.wg(E) = AppState.vm(E)
            AppState.wh(E) = AppState.vn(E)
            AppState.wi(E) = AppState.vo(E)
            AppState.wj(E) = AppState.vp(E)
            AppState.wk(E) = AppState.vq(E)
            AppState.wl(E) = AppState.vr(E)
            AppState.wm(E) = AppState.vs(E)
            AppState.wn(E) = AppState.vt(E)
            AppState.wp(E) = AppState.vu(E)
            ' The two flag check boxes are stored as read, with no branching on their state here.
            AppState.HasFirstFlag(E) = FirstFlagCheckBox.IsChecked
            AppState.HasSecondFlag(E) = SecondFlagCheckBox.IsChecked
            AppState.adm(E) = RangeUpDown.Text
            AppState.adn(E) = ExtraUpDown.Text
            ' Each range up-down feeds two arrays with the same text: the first feeds aef and aeg,
            ' the second aeh and aei, and the third aej and aek.
            AppState.aef(E) = FirstRangeUpDown.Text
            AppState.aeg(E) = FirstRangeUpDown.Text
            AppState.aeh(E) = SecondRangeUpDown.Text
            AppState.aei(E) = SecondRangeUpDown.Text
            AppState.aej(E) = ThirdRangeUpDown.Text
            AppState.aek(E) = ThirdRangeUpDown.Text
            ' wt is first cleared to Nothing here, and its six entries are later set to empty
            ' strings, which is the value left after the save.
            For i = 0 To 5
                AppState.wt(E, i) = Nothing
            Next
            ' LongUpDown02 and LongUpDown03 are also read into ys and yv when CheckBox02 is
            ' checked, so one control feeds two fields.
            AppState.abj(E) = LongUpDown02.Text
            AppState.abk(E) = LongUpDown03.Text
            AppState.FirstActive(E) = FirstActiveCheckBox.IsChecked
            AppState.SecondActive(E) = SecondActiveCheckBox.IsChecked
            ' FirstGrid takes 29 values, indexes 0 to 28. Adding or removing a control means
            ' changing this list, the loop bound and the divisor together.
            AppState.FirstGrid(E, 0) = FirstGridUpDown00.Text
            AppState.FirstGrid(E, 1) = FirstGridUpDown01.Text
            AppState.FirstGrid(E, 2) = FirstGridUpDown02.Text
            AppState.FirstGrid(E, 3) = FirstGridUpDown03.Text
            AppState.FirstGrid(E, 4) = FirstGridUpDown04.Text
            AppState.FirstGrid(E, 5) = FirstGridUpDown05.Text
            AppState.FirstGrid(E, 6) = FirstGridUpDown06.Text
            AppState.FirstGrid(E, 7) = FirstGridUpDown07.Text
            AppState.FirstGrid(E, 8) = FirstGridUpDown08.Text
            AppState.FirstGrid(E, 9) = FirstGridUpDown09.Text
            AppState.FirstGrid(E, 10) = FirstGridUpDown10.Text
            AppState.FirstGrid(E, 11) = FirstGridUpDown11.Text
            AppState.FirstGrid(E, 12) = FirstGridUpDown12.Text
            AppState.FirstGrid(E, 13) = FirstGridUpDown13.Text
            AppState.FirstGrid(E, 14) = FirstGridUpDown14.Text
            AppState.FirstGrid(E, 15) = FirstGridUpDown15.Text
            AppState.FirstGrid(E, 16) = FirstGridUpDown16.Text
            AppState.FirstGrid(E, 17) = FirstGridUpDown17.Text
            AppState.FirstGrid(E, 18) = FirstGridUpDown18.Text
            AppState.FirstGrid(E, 19) = FirstGridUpDown19.Text
            AppState.FirstGrid(E, 20) = UpDownField24.Text
            AppState.FirstGrid(E, 21) = UpDownField25.Text
            AppState.FirstGrid(E, 22) = FirstGridUpDown22.Text
            AppState.FirstGrid(E, 23) = LabelField01.Text
            AppState.FirstGrid(E, 24) = FirstGridUpDown24.Text
            AppState.FirstGrid(E, 25) = LabelField03.Text
            AppState.FirstGrid(E, 26) = LabelField04.Text
            AppState.FirstGrid(E, 27) = LabelField05.Text
            AppState.FirstGrid(E, 28) = IntegerUpDownPart01.Text
            ' The accumulator is reset so that the first average starts from zero.
            total = 0
            ' Each stored entry is added into the Integer total, so an entry that is not numeric
            ' makes the conversion throw and the save stops.
            For i = 0 To 28
                total += AppState.FirstGrid(E, i)
            Next
            ' Worked example: 29 entries that sum to 160 give 160 / 29, about 5.52, and CInt
            ' rounds this to 6. An exact half rounds to the even neighbour, so 2.5 becomes 2.
            AppState.ww(E) = CInt(total / 29)
            ' SecondGrid takes 35 values, indexes 0 to 34, matched by the loop bound of 34 and the
            ' divisor of 35 below.
            AppState.SecondGrid(E, 0) = IntegerUpDownPart17.Text
            AppState.SecondGrid(E, 1) = IntegerUpDownPart19.Text
            AppState.SecondGrid(E, 2) = IntegerUpDownPart21.Text
            AppState.SecondGrid(E, 3) = IntegerUpDownPart23.Text
            AppState.SecondGrid(E, 4) = IntegerUpDownPart25.Text
            AppState.SecondGrid(E, 5) = IntegerUpDownPart27.Text
            AppState.SecondGrid(E, 6) = IntegerUpDownPart29.Text
            AppState.SecondGrid(E, 7) = IntegerUpDownPart31.Text
            AppState.SecondGrid(E, 8) = IntegerUpDownPart33.Text
            AppState.SecondGrid(E, 9) = IntegerUpDownPart35.Text
            AppState.SecondGrid(E, 10) = IntegerUpDownPart37.Text
            AppState.SecondGrid(E, 11) = IntegerUpDownPart39.Text
            AppState.SecondGrid(E, 12) = SecondGridUpDown12.Text
            AppState.SecondGrid(E, 13) = IntegerUpDownPart43.Text
            AppState.SecondGrid(E, 14) = IntegerUpDownPart45.Text
            AppState.SecondGrid(E, 15) = IntegerUpDownPart47.Text
            AppState.SecondGrid(E, 16) = IntegerUpDownPart49.Text
            AppState.SecondGrid(E, 17) = IntegerUpDownPart51.Text
            AppState.SecondGrid(E, 18) = IntegerUpDownPart53.Text
            AppState.SecondGrid(E, 19) = SecondGridUpDown19.Text
            AppState.SecondGrid(E, 20) = SecondGridUpDown20.Text
            AppState.SecondGrid(E, 21) = IntegerUpDownPart59.Text
            AppState.SecondGrid(E, 22) = IntegerUpDownPart61.Text
            AppState.SecondGrid(E, 23) = IntegerUpDownPart63.Text
            AppState.SecondGrid(E, 24) = IntegerUpDownPart65.Text
            AppState.SecondGrid(E, 25) = IntegerUpDownPart67.Text
            AppState.SecondGrid(E, 26) = IntegerUpDownPart69.Text
            AppState.SecondGrid(E, 27) = IntegerUpDownPart71.Text
            AppState.SecondGrid(E, 28) = IntegerUpDownPart73.Text
            AppState.SecondGrid(E, 29) = SetCountInput1.Text
            AppState.SecondGrid(E, 30) = SetCountInput2.Text
            AppState.SecondGrid(E, 31) = SetCountInput3.Text
            AppState.SecondGrid(E, 32) = SetCountInput4.Text
            AppState.SecondGrid(E, 33) = SetCountInput5.Text
            AppState.SecondGrid(E, 34) = SetCountInput6.Text
            total = 0
            For i = 0 To 34
                total += AppState.SecondGrid(E, i)
            Next
            ' Worked example: a total of 70 over 35 entries gives exactly 2.
            AppState.wx(E) = CInt(total / 35)
            ' ThirdGrid takes nine values, and its average uses a divisor of 9.
            AppState.ThirdGrid(E, 0) = SetCountInput10.Text
            AppState.ThirdGrid(E, 1) = SetCountInput11.Text
            AppState.ThirdGrid(E, 2) = SetCountInput12.Text
            AppState.ThirdGrid(E, 3) = SetCountInput13.Text
            AppState.ThirdGrid(E, 4) = SetCountInput14.Text
            AppState.ThirdGrid(E, 5) = SetCountInput15.Text
            AppState.ThirdGrid(E, 6) = SetCountInput16.Text
            AppState.ThirdGrid(E, 7) = ThirdGridUpDown07.Text
            AppState.ThirdGrid(E, 8) = SetCountInput18.Text
            total = 0
            For i = 0 To 8
                total += AppState.ThirdGrid(E, i)
            Next
            ' Worked example: nine entries that sum to 40 give about 4.44, which rounds to 4.
            AppState.wy(E) = CInt(total / 9)
            ' FourthGrid takes 39 values, indexes 0 to 38, matched by the divisor of 39.
            AppState.FourthGrid(E, 0) = SetCountInput22.Text
            AppState.FourthGrid(E, 1) = SetCountInput23.Text
            AppState.FourthGrid(E, 2) = SetCountInput24.Text
            AppState.FourthGrid(E, 3) = SetCountInput25.Text
            AppState.FourthGrid(E, 4) = SetCountInput26.Text
            AppState.FourthGrid(E, 5) = SetCountInput27.Text
            AppState.FourthGrid(E, 6) = FourthGridUpDown06.Text
            AppState.FourthGrid(E, 7) = SetCountInput29.Text
            AppState.FourthGrid(E, 8) = SetCountInput30.Text
            AppState.FourthGrid(E, 9) = CountUpDown01.Text
            AppState.FourthGrid(E, 10) = FourthGridUpDown10.Text
            AppState.FourthGrid(E, 11) = CountUpDown03.Text
            AppState.FourthGrid(E, 12) = FourthGridUpDown12.Text
            AppState.FourthGrid(E, 13) = CountUpDown04.Text
            AppState.FourthGrid(E, 14) = CountUpDown05.Text
            AppState.FourthGrid(E, 15) = CountUpDown06.Text
            AppState.FourthGrid(E, 16) = CountUpDown07.Text
            AppState.FourthGrid(E, 17) = CountUpDown08.Text
            AppState.FourthGrid(E, 18) = CountUpDown09.Text
            AppState.FourthGrid(E, 19) = CountUpDown10.Text
            AppState.FourthGrid(E, 20) = CountUpDown11.Text
            AppState.FourthGrid(E, 21) = CountUpDown12.Text
            AppState.FourthGrid(E, 22) = CountUpDown13.Text
            AppState.FourthGrid(E, 23) = CountUpDown14.Text
            AppState.FourthGrid(E, 24) = CountUpDown15.Text
            AppState.FourthGrid(E, 25) = CountUpDown29.Text
            AppState.FourthGrid(E, 26) = CountUpDown16.Text
            AppState.FourthGrid(E, 27) = CountUpDown17.Text
            AppState.FourthGrid(E, 28) = CountUpDown18.Text
            AppState.FourthGrid(E, 29) = CountUpDown19.Text
            AppState.FourthGrid(E, 30) = CountUpDown20.Text
            AppState.FourthGrid(E, 31) = CountUpDown21.Text
            AppState.FourthGrid(E, 32) = FourthGridUpDown32.Text
            AppState.FourthGrid(E, 33) = CountUpDown23.Text
            AppState.FourthGrid(E, 34) = CountUpDown24.Text
            AppState.FourthGrid(E, 35) = CountUpDown25.Text
            AppState.FourthGrid(E, 36) = CountUpDown26.Text
            AppState.FourthGrid(E, 37) = CountUpDown27.Text
            AppState.FourthGrid(E, 38) = CountUpDown30.Text
            total = 0
            For i = 0 To 38
                total += AppState.FourthGrid(E, i)
            Next
            AppState.wz(E) = CInt(total / 39)
            ' FifthGrid takes 17 values, indexes 0 to 16, matched by the divisor of 17.
            AppState.FifthGrid(E, 0) = CountUpDown34.Text
            AppState.FifthGrid(E, 1) = SetSpinner01.Text
            AppState.FifthGrid(E, 2) = SetSpinner03.Text
            AppState.FifthGrid(E, 3) = SetSpinner05.Text
            AppState.FifthGrid(E, 4) = SetSpinner07.Text
            AppState.FifthGrid(E, 5) = SetSpinner09.Text
            AppState.FifthGrid(E, 6) = FifthGridUpDown06.Text
            AppState.FifthGrid(E, 7) = SetSpinner13.Text
            AppState.FifthGrid(E, 8) = FifthGridUpDown08.Text
            AppState.FifthGrid(E, 9) = SetSpinner17.Text
            AppState.FifthGrid(E, 10) = SetSpinner19.Text
            AppState.FifthGrid(E, 11) = SetSpinner21.Text
            AppState.FifthGrid(E, 12) = SetSpinner23.Text
            AppState.FifthGrid(E, 13) = SetSpinner25.Text
            AppState.FifthGrid(E, 14) = SetSpinner27.Text
            AppState.FifthGrid(E, 15) = SetSpinner29.Text
            AppState.FifthGrid(E, 16) = SetSpinner31.Text
            total = 0
            For i = 0 To 16
                total += AppState.FifthGrid(E, i)
            Next
            AppState.xa(E) = CInt(total / 17)
            ' xb is zeroed here and then replaced by the SixthGrid average a few lines later, so
            ' it ends holding the average.
            AppState.xb(E) = 0
            ' SixthGrid takes nine values, and its average uses a divisor of 9.
            AppState.SixthGrid(E, 0) = SetSpinner45.Text
            AppState.SixthGrid(E, 1) = SixthGridUpDown01.Text
            AppState.SixthGrid(E, 2) = SetSpinner49.Text
            AppState.SixthGrid(E, 3) = SetSpinner51.Text
            AppState.SixthGrid(E, 4) = SetSpinner53.Text
            AppState.SixthGrid(E, 5) = SetSpinner55.Text
            AppState.SixthGrid(E, 6) = SetSpinner57.Text
            AppState.SixthGrid(E, 7) = SetSpinner59.Text
            AppState.SixthGrid(E, 8) = SetSpinner61.Text
            total = 0
            For i = 0 To 8
                total += AppState.SixthGrid(E, i)
            Next
            AppState.xb(E) = CInt(total / 9)
            ' Each of the six averages is copied into all twelve entries of its row: ww into xi,
            ' wx into xj, wy into xk, wz into xl, xa into xm and xb into xn. These copies must run
            ' after the averages are computed.
            AppState.xi(E, 0) = AppState.ww(E)
            AppState.xi(E, 1) = AppState.ww(E)
            AppState.xi(E, 2) = AppState.ww(E)
            AppState.xi(E, 3) = AppState.ww(E)
            AppState.xi(E, 4) = AppState.ww(E)
            AppState.xi(E, 5) = AppState.ww(E)
            AppState.xi(E, 6) = AppState.ww(E)
            AppState.xi(E, 7) = AppState.ww(E)
            AppState.xi(E, 8) = AppState.ww(E)
            AppState.xi(E, 9) = AppState.ww(E)
            AppState.xi(E, 10) = AppState.ww(E)
            AppState.xi(E, 11) = AppState.ww(E)
            AppState.xj(E, 0) = AppState.wx(E)
            AppState.xj(E, 1) = AppState.wx(E)
            AppState.xj(E, 2) = AppState.wx(E)
            AppState.xj(E, 3) = AppState.wx(E)
            AppState.xj(E, 4) = AppState.wx(E)
            AppState.xj(E, 5) = AppState.wx(E)
            AppState.xj(E, 6) = AppState.wx(E)
            AppState.xj(E, 7) = AppState.wx(E)
            AppState.xj(E, 8) = AppState.wx(E)
            AppState.xj(E, 9) = AppState.wx(E)
            AppState.xj(E, 10) = AppState.wx(E)
            AppState.xj(E, 11) = AppState.wx(E)
            AppState.xk(E, 0) = AppState.wy(E)
            AppState.xk(E, 1) = AppState.wy(E)
            AppState.xk(E, 2) = AppState.wy(E)
            AppState.xk(E, 3) = AppState.wy(E)
            AppState.xk(E, 4) = AppState.wy(E)
            AppState.xk(E, 5) = AppState.wy(E)
            AppState.xk(E, 6) = AppState.wy(E)
            AppState.xk(E, 7) = AppState.wy(E)
            AppState.xk(E, 8) = AppState.wy(E)
            AppState.xk(E, 9) = AppState.wy(E)
            AppState.xk(E, 10) = AppState.wy(E)
            AppState.xk(E, 11) = AppState.wy(E)
            AppState.xl(E, 0) = AppState.wz(E)
            AppState.xl(E, 1) = AppState.wz(E)
            AppState.xl(E, 2) = AppState.wz(E)
            AppState.xl(E, 3) = AppState.wz(E)
            AppState.xl(E, 4) = AppState.wz(E)
            AppState.xl(E, 5) = AppState.wz(E)
            AppState.xl(E, 6) = AppState.wz(E)
            AppState.xl(E, 7) = AppState.wz(E)
            AppState.xl(E, 8) = AppState.wz(E)
            AppState.xl(E, 9) = AppState.wz(E)
            AppState.xl(E, 10) = AppState.wz(E)
            AppState.xl(E, 11) = AppState.wz(E)
            AppState.xm(E, 0) = AppState.xa(E)
            AppState.xm(E, 1) = AppState.xa(E)
            AppState.xm(E, 2) = AppState.xa(E)
            AppState.xm(E, 3) = AppState.xa(E)
            AppState.xm(E, 4) = AppState.xa(E)
            AppState.xm(E, 5) = AppState.xa(E)
            AppState.xm(E, 6) = AppState.xa(E)
            AppState.xm(E, 7) = AppState.xa(E)
            AppState.xm(E, 8) = AppState.xa(E)
            AppState.xm(E, 9) = AppState.xa(E)
            AppState.xm(E, 10) = AppState.xa(E)
            AppState.xm(E, 11) = AppState.xa(E)
            AppState.xn(E, 0) = AppState.xb(E)
            AppState.xn(E, 1) = AppState.xb(E)
            AppState.xn(E, 2) = AppState.xb(E)
            AppState.xn(E, 3) = AppState.xb(E)
            AppState.xn(E, 4) = AppState.xb(E)
            AppState.xn(E, 5) = AppState.xb(E)
            AppState.xn(E, 6) = AppState.xb(E)
            AppState.xn(E, 7) = AppState.xb(E)
            AppState.xn(E, 8) = AppState.xb(E)
            AppState.xn(E, 9) = AppState.xb(E)
            AppState.xn(E, 10) = AppState.xb(E)
            AppState.xn(E, 11) = AppState.xb(E)
            ' IsChecked is a nullable Boolean. When CheckBox02 is indeterminate, both comparisons
            ' yield Nothing and neither branch runs, so the fields in this block keep whatever the
            ' slot held before.
            If CheckBox02.IsChecked = True Then
                ' When checked, the y-group fields (yr through yw) take the control values, while
                ' the x-group fields and yn through yq are zeroed or set to False.
                AppState.xs(E) = IntegerUpDown02.Text
                AppState.xt(E) = IntegerUpDown03.Text
                AppState.yr(E) = True
                AppState.ys(E) = LongUpDown02.Text
                AppState.yt(E) = IntegerUpDown05.Text
                AppState.yu(E) = IntegerUpDown04.Text
                AppState.yv(E) = LongUpDown03.Text
                AppState.yw(E) = LongUpDown04.Text
                AppState.xu(E) = 0
                AppState.xw(E) = 0
                AppState.xx(E) = 0
                AppState.xv(E) = 0
                AppState.xz(E) = 0
                AppState.xy(E) = 0
                AppState.yn(E) = False
                AppState.yo(E) = 0
                AppState.yp(E) = False
                AppState.yq(E) = 0
            ElseIf CheckBox02.IsChecked = False Then
                ' When unchecked, the reverse holds: xs takes the numeric Value of RateUpDown
                ' rather than its text, and the y-group is cleared.
                AppState.xs(E) = RateUpDown.Value
                AppState.xt(E) = RateTextUpDown.Text
                ' CheckBox01 picks which pair receives IntegerUpDown08 and LongUpDown05. When
                ' checked, they go to xu and xw and xv and xx get 0. When unchecked, they go to xv
                ' and xx and xu and xw get 0.
                If CheckBox01.IsChecked = True Then
                    AppState.xu(E) = IntegerUpDown08.Text
                    AppState.xw(E) = LongUpDown05.Text
                    AppState.xx(E) = 0
                    AppState.xv(E) = 0
                ElseIf CheckBox01.IsChecked = False Then
                    AppState.xu(E) = 0
                    AppState.xw(E) = 0
                    AppState.xx(E) = LongUpDown05.Text
                    AppState.xv(E) = IntegerUpDown08.Text
                End If
                AppState.xz(E) = IntegerUpDown09.Text
                AppState.xy(E) = LongUpDown06.Text
                AppState.yn(E) = False
                AppState.yo(E) = 0
                AppState.yp(E) = False
                AppState.yq(E) = 0
                AppState.yr(E) = False
                AppState.ys(E) = 0
                AppState.yt(E) = 0
                AppState.yu(E) = 0
                AppState.yv(E) = 0
                AppState.yw(E) = 0
                ' uw and ux are only written on this unchecked path. With no ComboBox00 selection,
                ' the flag is False and the item is an empty string.
                If ComboBox00.SelectedIndex <> -1 Then
                    AppState.uw(E) = True
                    AppState.ux(E) = ComboBox00.SelectedItem
                Else
                    AppState.uw(E) = False
                    AppState.ux(E) = String.Empty
                End If

            End If
            ' These five fields are reset on every save, whichever branch ran above.
            AppState.yb(E) = False
            AppState.yc(E) = String.Empty
            AppState.yd(E) = String.Empty
            AppState.ye(E) = 0
            AppState.yf(E) = 0
            ' The same CheckBox01 state also decides whether ComboBox01's item is kept in uu, with
            ' ut as its flag. An indeterminate box leaves both unchanged.
            If CheckBox01.IsChecked = True Then
                AppState.ut(E) = True
                AppState.uu(E) = ComboBox01.SelectedItem
            ElseIf CheckBox01.IsChecked = False Then
                AppState.ut(E) = False
                AppState.uu(E) = String.Empty
            End If
            ' Only index 0 sets uy to True. Indexes -1 and 1 set False, and any other index
            ' matches no case, which leaves uy unchanged.
            Select Case FlagComboBox.SelectedIndex
                Case -1 'comboBox de 3 estados sem elemento selecionado
                    AppState.uy(E) = False 'falso(Não) ou verdadeiro(Sim)
                Case 0 'estado 1
                    AppState.uy(E) = True 'falso(Não) ou verdadeiro(Sim)
                Case 1 'estado 2
                    AppState.uy(E) = False 'falso(Não) ou verdadeiro(Sim)
            End Select
            ' abl starts False, and only the first branch below sets it to True.
            AppState.abl(E) = False
            AppState.abm(E) = False
            AppState.abn(E) = Nothing
            AppState.abo(E) = Nothing
            AppState.abp(E) = Nothing
            AppState.abq(E) = False
            'subsidio
            If CStr(FilterComboBox.SelectedItem) <> String.Empty And CStr(FilterComboBox.SelectedItem) <> "N/A" Then
                AppState.abr(E) = ComboBox04.SelectedItem
                AppState.abs(E) = IntegerUpDown01.Text
                AppState.abt(E) = IntegerUpDown01.Text
                AppState.abu(E) = NameUpDown.Text
                AppState.abx(E) = ComboBox05.SelectedItem
                AppState.aby(E) = ComboBox06.SelectedItem
                AppState.abq(E) = True
                AppState.abl(E) = True
            Else
                AppState.abr(E) = ComboBox04.SelectedItem
                AppState.abs(E) = IntegerUpDown01.Text
                AppState.abt(E) = IntegerUpDown01.Text
                AppState.abu(E) = NameUpDown.Text
                AppState.abx(E) = String.Empty
                AppState.aby(E) = String.Empty
                AppState.abq(E) = False
            End If
            ' The slot's remaining derived fields from here down are set to zero, False, an empty
            ' string or Nothing on every save, which clears results held from earlier work for
            ' this slot.
            AppState.abv(E) = False
            AppState.abw(E) = False


            AppState.wt(E, 0) = String.Empty
            AppState.wt(E, 1) = String.Empty
            AppState.wt(E, 2) = String.Empty
            AppState.wt(E, 3) = String.Empty
            AppState.wt(E, 4) = String.Empty
            AppState.wt(E, 5) = String.Empty
            AppState.wu(E) = 0
            AppState.wv(E) = False

            AppState.xo(E) = 0
            AppState.xp(E) = 0
            AppState.xq(E) = 0
            AppState.xr(E) = 0
            AppState.yx(E) = 0
            AppState.yy(E, 0) = 0
            AppState.zr(E) = 0
            AppState.zs(E) = 0
            AppState.zt(E) = 0
            AppState.zu(E) = 0
            AppState.zw(E) = 0
            AppState.zx(E) = 0
            AppState.zy(E) = 0
            AppState.zz(E) = 0
            AppState.aaa(E) = 0
            AppState.aab(E) = 0
            AppState.aae(E) = 0
            AppState.aaf(E) = 0
            AppState.aag(E) = 0
            AppState.aah(E) = 0
            AppState.aai(E) = 0
            AppState.aaj(E) = 0
            AppState.aak(E) = 0
            AppState.aal(E) = 0
            AppState.aam(E) = 0
            AppState.aan(E) = 0
            AppState.aap(E) = 0
            AppState.aaq(E) = 0
            AppState.aar(E) = 0
            AppState.aas(E) = 0
            AppState.aat(E) = 0
            AppState.aau(E) = 0
            AppState.aav(E) = 0
            AppState.aaw(E) = String.Empty
            AppState.aay(E) = String.Empty
            AppState.aaz(E) = 0
            AppState.abb(E) = String.Empty
            AppState.abc(E) = False
            AppState.abd(E) = False
            AppState.abe(E) = 0
            AppState.abf(E) = 0
            AppState.abg(E) = String.Empty
            AppState.abz(E) = False
            AppState.aca(E) = 0
            AppState.acb(E) = 0
            AppState.acc(E) = 0
            AppState.acd(E) = 0
            AppState.ace(E) = False
            AppState.acf(E) = String.Empty
            AppState.acg(E) = Nothing
            AppState.ach(E, 0) = False
            AppState.ach(E, 1) = False
            AppState.ach(E, 2) = False
            AppState.ach(E, 3) = False
            AppState.ach(E, 4) = False
            AppState.ach(E, 5) = False
            AppState.aci(E, 0) = String.Empty
            AppState.aci(E, 1) = String.Empty
            AppState.aci(E, 2) = String.Empty
            AppState.aci(E, 3) = String.Empty
            AppState.aci(E, 4) = String.Empty
            AppState.aci(E, 5) = String.Empty
            AppState.acj(E, 0) = Nothing
            AppState.acj(E, 1) = Nothing
            AppState.acj(E, 2) = Nothing
            AppState.acj(E, 3) = Nothing
            AppState.acj(E, 4) = Nothing
            AppState.acj(E, 5) = Nothing
            AppState.ack(E, 0) = 0
            AppState.ack(E, 1) = 0
            AppState.ack(E, 2) = 0
            AppState.ack(E, 3) = 0
            AppState.ack(E, 4) = 0
            AppState.ack(E, 5) = 0
            AppState.acl(E) = False
            AppState.acm(E) = False
            AppState.acn(E) = False
            AppState.aco(E) = False
            AppState.acp(E) = False
            AppState.acq(E) = False
            AppState.acr(E) = String.Empty
            ' The archive combos and the two pair up-downs fill columns 0 and 1 of acw and acx.
            AppState.acw(E, 0) = ArchiveComboBox.SelectedItem
            AppState.acw(E, 1) = ArchiveNameComboBox.SelectedItem
            AppState.acx(E, 0) = PairUpDown01.Text
            AppState.acx(E, 1) = PairUpDown02.Text
            ' acf and acg were cleared just above, so they only hold values again when
            ' StateCheckBox is checked.
            AppState.ace(E) = StateCheckBox.IsChecked
            If AppState.ace(E) = True Then
                AppState.acf(E) = DateSourceComboBox.SelectedItem
                AppState.acg(E) = KindComboBox.Text
            ElseIf AppState.ace(E) = False Then
                AppState.acf(E) = String.Empty
                AppState.acg(E) = Nothing
            End If

            ' This test reads the old slot value in adt before the next assignment replaces it.
            ' ClearMatchingSlot must therefore run first, and it only runs when a slot was set
            ' before and SlotComboBox now has none.
            If AppState.adt(E) <> String.Empty And CStr(SlotComboBox.SelectedItem) = String.Empty Then
                ClearMatchingSlot(E, AppState.adt(E))
            End If ' o usuario mudou para um estado inativo e foi limpo o ag.r (projetos abandonados/falecimento/...)


            ' The new slot selection is stored after the old one has been handled.
            AppState.adt(E) = SlotComboBox.SelectedItem

            ' With no date chosen, the comparison yields Nothing and HasValue is False, so adu
            ' keeps its earlier value. A date equal to Date.MinValue is stored as Nothing, and any
            ' other date is stored as chosen.
            If StatusDatePicker.SelectedDate = Date.MinValue Then
                AppState.adu(E) = Nothing
            ElseIf StatusDatePicker.SelectedDate.HasValue Then
                AppState.adu(E) = StatusDatePicker.SelectedDate
            End If

            ' Only index 1 sets adv to True. Indexes -1 and 0 set False, and other indexes leave
            ' it unchanged.
            Select Case LinkComboBox.SelectedIndex
                Case -1
                    AppState.adv(E) = False
                Case 0
                    AppState.adv(E) = False
                Case 1
                    AppState.adv(E) = True
            End Select
            ' AssignSelectedDate runs with the new slot value, after adu has been updated, and
            ' only when a slot is now selected.
            If AppState.adt(E) <> String.Empty Then
                AssignSelectedDate(E, AppState.adt(E))
            End If
            ' The index is stored as given, so no selection stores -1.
            AppState.adw(E) = MonthComboBox.SelectedIndex
            ' The selected list entry is replaced with the name text, a dash and the kind text, so
            ' a name of "A" and a kind of "B" become "A - B".
            NameComboBox.Items(NameComboBox.SelectedIndex) = NameComboBox.Text & " - " & KindComboBox.Text
        Catch ex As Exception
            ' Any exception ends the save here. It is logged and rethrown, so the caller learns
            ' that the record was left partly written.
            RecordBuffers.LogError("Alterar Utilizador." & ex.Message & " - " & ex.ToString)
            ' Throw with no argument rethrows the same exception and keeps its original stack
            ' trace.
            Throw
        Finally
            total = Nothing
        End Try
    End Sub
End Class
