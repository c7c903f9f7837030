' Handles the delete-artist button on the artists user control. After forcing the thread culture,
' it does one of two things. A special placeholder entry in the artist combo is dropped from the
' list without any prompt. Any other entry is deleted only after a Yes/No confirmation: the
' handler searches AppState's per-slot arrays from slot 8000 downward for the slot whose prefix,
' separator string and suffix spell the selected combo text. On the first match it resets every
' field and 2-D row of that slot, returns the form's editors to defaults, replays six toggle
' handlers and removes the entry from the combo. Exceptions are logged through
' RecordBuffers.LogError and not rethrown.
Imports System.Data.SQLite
Imports System.Globalization
Imports System.Resources
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports Xceed.Wpf.Toolkit
Imports System.IO.IsolatedStorage

Partial Class User_artists
    Inherits UserControl
#Region "btn actions"
    ''' <summary>
    ''' Runs on bDeleteArtist.Click and keeps AppState and the form's controls in step for one slot.
    ''' The slot is never known in advance; it is found by matching the combo's selected text
    ''' against the names rebuilt from AppState.Prefixes and AppState.Suffixes. So a slot whose name
    ''' no longer matches its combo entry cannot be deleted through this handler.
    ''' </summary>
    Private Sub DeleteSelectedArtist(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bDeleteArtist.Click
        ' Culture and UI culture are both set from the same table entry before any message text is
        ' read. The prompt strings and culture-sensitive conversions later in the handler, such as
        ' CStr of a date for DatePicker10, then use that culture. The True argument lets the
        ' user's overrides of that culture's settings apply.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.cka(2107601214), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.cka(2107601214), True)
        ' Assigning Nothing to a value type gives its default, so artistSlot and ww start at 0 and
        ' the two enum locals at 0 until they are set below.
        Dim artistSlot As Integer = Nothing
        Dim ww As Integer = Nothing
        Dim mMessage As String = Nothing
        Dim mvbMsgBoxButtons As MsgBoxStyle = Nothing
        Dim mvbMsgBoxResponse As MsgBoxResult = Nothing
        Dim mTitle As String = Nothing
        ' This OK-only style is only a starting value; the real prompt style is built further
        ' down, once the placeholder case has been ruled out.
        mvbMsgBoxButtons = MsgBoxStyle.OkOnly
        mvbMsgBoxResponse = Nothing

        Try
            ' One table entry acts as a placeholder that owns no slot. It is removed from the list
            ' without asking and without touching AppState. The Exit Sub still passes through the
            ' Finally block.
            If CStr(ArtistsComboBox.SelectedItem) = StringTable.cka(2107478431) Then
                ArtistsComboBox.Items.Remove(ArtistsComboBox.Items(ArtistsComboBox.SelectedIndex))
                Exit Sub
            End If
            mMessage = StringTable.cka(2107474381)
            ' The style flags are combined with Or. YesNo gives the two buttons, Question adds the
            ' icon, and DefaultButton2 makes No the default, so pressing Enter cancels the
            ' deletion.
            mvbMsgBoxButtons = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
            mTitle = StringTable.cka(2107485600)
            ' MsgBox blocks until the user answers. Any answer other than Yes skips the whole
            ' search and reset and goes straight to Finally, leaving AppState and the list
            ' unchanged.
            mvbMsgBoxResponse = MsgBox(mMessage, mvbMsgBoxButtons, mTitle)
            If mvbMsgBoxResponse = MsgBoxResult.Yes Then
                ' The search starts at slot 8000 and counts down to 0, so it examines at most 8001
                ' slots. If two slots produce the same name, the higher-numbered one is deleted,
                ' because the loop exits on its first match.
                artistSlot = 8000
                Do While artistSlot >= 0
                    ' A slot's name is rebuilt as its prefix, then the separator string from the
                    ' table, then its suffix. For example, prefix P and suffix S give P,
                    ' separator, S, and the slot matches only if that equals the combo text
                    ' exactly. An empty slot's Nothing parts concatenate as empty strings, so it
                    ' produces just the separator.
                    If (AppState.Prefixes(artistSlot) & StringTable.cka(2107601122) & AppState.Suffixes(artistSlot)) = CStr(ArtistsComboBox.SelectedItem) Then
                        ' VB treats a Nothing string as equal to String.Empty here, so a never-set
                        ' adt also skips the call. ClearMatchingSlot receives the slot index and
                        ' the slot's current adt value. That value is reset further down, so this
                        ' call must stay ahead of the reset or it would receive nothing.
                        If AppState.adt(artistSlot) <> String.Empty Then
                            ClearMatchingSlot(artistSlot, AppState.adt(artistSlot))
                        End If
                        ' From here on, each field of this slot is assigned Nothing, which yields
                        ' the default of the field's element type. Only index artistSlot is
                        ' touched; the rows of all other slots keep their values.
                        AppState.aef(artistSlot) = Nothing
                        AppState.aeg(artistSlot) = Nothing
                        AppState.aeh(artistSlot) = Nothing
                        AppState.aei(artistSlot) = Nothing
                        AppState.aej(artistSlot) = Nothing
                        AppState.aek(artistSlot) = Nothing
                        AppState.Prefixes(artistSlot) = Nothing
                        AppState.Suffixes(artistSlot) = Nothing
                        AppState.ul(artistSlot) = Nothing
                        AppState.um(artistSlot) = Nothing
                        AppState.un(artistSlot) = Nothing
                        AppState.up(artistSlot) = Nothing
                        AppState.uq(artistSlot) = Nothing
                        AppState.ur(artistSlot) = Nothing
                        AppState.uz(artistSlot) = Nothing
                        ' For the 2-D arrays, each loop clears columns 0 through its upper bound
                        ' in this slot's row. For example, 0 To 3 clears four cells of us.
                        For ww = 0 To 3
                            AppState.us(artistSlot, ww) = Nothing
                        Next
                        AppState.ut(artistSlot) = Nothing
                        AppState.uu(artistSlot) = Nothing
                        AppState.uv(artistSlot) = Nothing
                        AppState.uw(artistSlot) = Nothing
                        AppState.ux(artistSlot) = Nothing
                        AppState.uy(artistSlot) = Nothing
                        AppState.vb(artistSlot) = Nothing
                        AppState.vc(artistSlot) = Nothing
                        AppState.vd(artistSlot) = Nothing
                        AppState.ve(artistSlot) = Nothing
                        AppState.vf(artistSlot) = Nothing
                        AppState.vg(artistSlot) = Nothing
                        AppState.vh(artistSlot) = Nothing
                        AppState.vi(artistSlot) = Nothing
                        AppState.vj(artistSlot) = Nothing
                        AppState.vk(artistSlot) = Nothing
                        AppState.vl(artistSlot) = Nothing
                        AppState.vm(artistSlot) = Nothing
                        AppState.vn(artistSlot) = Nothing
                        AppState.vo(artistSlot) = Nothing
                        AppState.vp(artistSlot) = Nothing
                        AppState.vq(artistSlot) = Nothing
                        AppState.vr(artistSlot) = Nothing
                        AppState.vs(artistSlot) = Nothing
                        AppState.vt(artistSlot) = Nothing
                        AppState.vu(artistSlot) = Nothing
                        AppState.vv(artistSlot) = Nothing
                        AppState.vw(artistSlot) = Nothing
                        AppState.vx(artistSlot) = Nothing
                        AppState.vy(artistSlot) = Nothing
                        AppState.vz(artistSlot) = Nothing
                        AppState.wa(artistSlot) = Nothing
                        AppState.wb(artistSlot) = Nothing
                        AppState.wc(artistSlot) = Nothing
                        AppState.wd(artistSlot) = Nothing
                        AppState.we(artistSlot) = Nothing
                        AppState.wf(artistSlot) = Nothing
                        AppState.wg(artistSlot) = Nothing
                        AppState.wh(artistSlot) = Nothing
                        AppState.wi(artistSlot) = Nothing
                        AppState.wj(artistSlot) = Nothing
                        AppState.wk(artistSlot) = Nothing
                        AppState.wl(artistSlot) = Nothing
                        AppState.wm(artistSlot) = Nothing
                        AppState.wn(artistSlot) = Nothing
                        AppState.wp(artistSlot) = Nothing
                        AppState.HasFirstFlag(artistSlot) = Nothing
                        AppState.HasSecondFlag(artistSlot) = Nothing
                        AppState.ws(artistSlot) = Nothing
                        ' The loop clears six cells, columns 0 to 5, of this slot's row in wt.
                        For ww = 0 To 5
                            AppState.wt(artistSlot, ww) = Nothing
                        Next
                        AppState.wu(artistSlot) = Nothing
                        AppState.wv(artistSlot) = Nothing
                        AppState.ww(artistSlot) = Nothing
                        AppState.wx(artistSlot) = Nothing
                        AppState.wy(artistSlot) = Nothing
                        AppState.wz(artistSlot) = Nothing
                        AppState.xa(artistSlot) = Nothing
                        AppState.xb(artistSlot) = Nothing
                        ' The six grids are cleared with different column ranges. FirstGrid gets
                        ' 29 cells (0 to 28), SecondGrid 36, ThirdGrid 9, FourthGrid 39, FifthGrid
                        ' 17 and SixthGrid 10.
                        For ww = 0 To 28
                            AppState.FirstGrid(artistSlot, ww) = Nothing
                        Next
                        For ww = 0 To 35
                            AppState.SecondGrid(artistSlot, ww) = Nothing
                        Next
                        For ww = 0 To 8
                            AppState.ThirdGrid(artistSlot, ww) = Nothing
                        Next
                        For ww = 0 To 38
                            AppState.FourthGrid(artistSlot, ww) = Nothing
                        Next
                        For ww = 0 To 16
                            AppState.FifthGrid(artistSlot, ww) = Nothing
                        Next
                        For ww = 0 To 9
                            AppState.SixthGrid(artistSlot, ww) = Nothing
                        Next
                        ' One loop serves six arrays that are cleared over the same columns 0 to 5
                        ' of this slot's row.
                        For ww = 0 To 5
                            AppState.xi(artistSlot, ww) = Nothing
                            AppState.xj(artistSlot, ww) = Nothing
                            AppState.xk(artistSlot, ww) = Nothing
                            AppState.xl(artistSlot, ww) = Nothing
                            AppState.xm(artistSlot, ww) = Nothing
                            AppState.xn(artistSlot, ww) = Nothing
                        Next
                        AppState.xo(artistSlot) = Nothing
                        AppState.xp(artistSlot) = Nothing
                        AppState.xq(artistSlot) = Nothing
                        AppState.xr(artistSlot) = Nothing
                        AppState.xs(artistSlot) = Nothing
                        AppState.xt(artistSlot) = Nothing
                        AppState.xu(artistSlot) = Nothing
                        AppState.xv(artistSlot) = Nothing
                        AppState.xw(artistSlot) = Nothing
                        AppState.xx(artistSlot) = Nothing
                        AppState.xy(artistSlot) = Nothing
                        AppState.xz(artistSlot) = Nothing
                        AppState.ya(artistSlot) = Nothing
                        AppState.yb(artistSlot) = Nothing
                        AppState.yc(artistSlot) = Nothing
                        AppState.yd(artistSlot) = Nothing
                        AppState.ye(artistSlot) = Nothing
                        AppState.yf(artistSlot) = Nothing
                        AppState.yg(artistSlot) = Nothing
                        AppState.yh(artistSlot) = Nothing
                        AppState.yi(artistSlot) = Nothing
                        AppState.yj(artistSlot) = Nothing
                        AppState.yk(artistSlot) = Nothing
                        AppState.yl(artistSlot) = Nothing
                        AppState.ym(artistSlot) = Nothing
                        AppState.yn(artistSlot) = Nothing
                        AppState.yo(artistSlot) = Nothing
                        AppState.yp(artistSlot) = Nothing
                        AppState.yq(artistSlot) = Nothing
                        AppState.yr(artistSlot) = Nothing
                        AppState.ys(artistSlot) = Nothing
                        AppState.yt(artistSlot) = Nothing
                        AppState.yu(artistSlot) = Nothing
                        AppState.yv(artistSlot) = Nothing
                        AppState.yw(artistSlot) = Nothing
                        AppState.yx(artistSlot) = Nothing
                        For ww = 0 To 5
                            AppState.yy(artistSlot, ww) = Nothing
                        Next
                        AppState.yz(artistSlot) = Nothing
                        For ww = 0 To 5
                            AppState.za(artistSlot, ww) = Nothing
                        Next
                        AppState.zb(artistSlot) = Nothing
                        ' zc, zd and ze share one loop over columns 0 to 3, four cells each.
                        For ww = 0 To 3
                            AppState.zc(artistSlot, ww) = Nothing
                            AppState.zd(artistSlot, ww) = Nothing
                            AppState.ze(artistSlot, ww) = Nothing
                        Next
                        AppState.zf(artistSlot) = Nothing
                        AppState.zg(artistSlot) = Nothing
                        AppState.zh(artistSlot) = Nothing
                        AppState.zi(artistSlot) = Nothing
                        For ww = 0 To 3
                            AppState.zj(artistSlot, ww) = Nothing
                            AppState.zk(artistSlot, ww) = Nothing
                            AppState.zl(artistSlot, ww) = Nothing
                            AppState.zm(artistSlot, ww) = Nothing
                            AppState.zn(artistSlot, ww) = Nothing
                            AppState.zo(artistSlot, ww) = Nothing
                        Next
                        AppState.zr(artistSlot) = Nothing
                        AppState.zs(artistSlot) = Nothing
                        AppState.zt(artistSlot) = Nothing
                        AppState.zu(artistSlot) = Nothing
                        AppState.zw(artistSlot) = Nothing
                        AppState.zx(artistSlot) = Nothing
                        AppState.zy(artistSlot) = Nothing
                        AppState.zz(artistSlot) = Nothing
                        AppState.aaa(artistSlot) = Nothing
                        AppState.aab(artistSlot) = Nothing
                        AppState.aae(artistSlot) = Nothing
                        AppState.aaf(artistSlot) = Nothing
                        AppState.aag(artistSlot) = Nothing
                        AppState.aah(artistSlot) = Nothing
                        AppState.aai(artistSlot) = Nothing
                        AppState.aaj(artistSlot) = Nothing
                        AppState.aak(artistSlot) = Nothing
                        AppState.aal(artistSlot) = Nothing
                        AppState.aam(artistSlot) = Nothing
                        AppState.aan(artistSlot) = Nothing
                        AppState.aap(artistSlot) = Nothing
                        AppState.aaq(artistSlot) = Nothing
                        AppState.aar(artistSlot) = Nothing
                        AppState.aas(artistSlot) = Nothing
                        AppState.aat(artistSlot) = Nothing
                        AppState.aau(artistSlot) = Nothing
                        AppState.aav(artistSlot) = Nothing
                        AppState.aaw(artistSlot) = Nothing
                        AppState.aay(artistSlot) = Nothing
                        AppState.aaz(artistSlot) = Nothing
                        AppState.aba(artistSlot) = Nothing
                        AppState.abb(artistSlot) = Nothing
                        AppState.abc(artistSlot) = Nothing
                        AppState.abd(artistSlot) = Nothing
                        AppState.abe(artistSlot) = Nothing
                        AppState.abf(artistSlot) = Nothing
                        AppState.abg(artistSlot) = Nothing
                        AppState.FirstActive(artistSlot) = Nothing
                        AppState.SecondActive(artistSlot) = Nothing
                        AppState.abj(artistSlot) = Nothing
                        AppState.abk(artistSlot) = Nothing
                        AppState.abl(artistSlot) = Nothing
                        AppState.abm(artistSlot) = Nothing
                        AppState.abn(artistSlot) = Nothing
                        AppState.abo(artistSlot) = Nothing
                        AppState.abp(artistSlot) = Nothing
                        AppState.abq(artistSlot) = Nothing
                        AppState.abr(artistSlot) = Nothing
                        AppState.abs(artistSlot) = Nothing
                        AppState.abt(artistSlot) = Nothing
                        AppState.abu(artistSlot) = Nothing
                        AppState.abv(artistSlot) = Nothing
                        AppState.abw(artistSlot) = Nothing
                        AppState.abx(artistSlot) = Nothing
                        AppState.aby(artistSlot) = Nothing
                        AppState.abz(artistSlot) = Nothing
                        AppState.aca(artistSlot) = Nothing
                        AppState.acb(artistSlot) = Nothing
                        AppState.acc(artistSlot) = Nothing
                        AppState.acd(artistSlot) = Nothing
                        AppState.ace(artistSlot) = Nothing
                        AppState.acf(artistSlot) = Nothing
                        AppState.acg(artistSlot) = Nothing
                        ' Four arrays, ach to ack, are cleared together over six columns each.
                        For ww = 0 To 5
                            AppState.ach(artistSlot, ww) = Nothing
                            AppState.aci(artistSlot, ww) = Nothing
                            AppState.acj(artistSlot, ww) = Nothing
                            AppState.ack(artistSlot, ww) = Nothing
                        Next
                        AppState.acl(artistSlot) = Nothing
                        AppState.acm(artistSlot) = Nothing
                        AppState.acn(artistSlot) = Nothing
                        AppState.aco(artistSlot) = Nothing
                        AppState.acp(artistSlot) = Nothing
                        AppState.acq(artistSlot) = Nothing
                        AppState.acr(artistSlot) = Nothing
                        AppState.acs(artistSlot) = Nothing
                        AppState.act(artistSlot) = Nothing
                        AppState.acu(artistSlot) = Nothing
                        AppState.acv(artistSlot) = Nothing
                        ' acw and acx share a loop over four columns, as do ada to adc in the loop
                        ' below.
                        For ww = 0 To 3
                            AppState.acw(artistSlot, ww) = Nothing
                            AppState.acx(artistSlot, ww) = Nothing
                        Next
                        AppState.acy(artistSlot) = Nothing
                        AppState.acz(artistSlot) = Nothing
                        For ww = 0 To 3
                            AppState.ada(artistSlot, ww) = Nothing
                            AppState.adb(artistSlot, ww) = Nothing
                            AppState.adc(artistSlot, ww) = Nothing
                        Next
                        ' ade and adf are cleared over ten columns, 0 to 9.
                        For ww = 0 To 9
                            AppState.ade(artistSlot, ww) = Nothing
                            AppState.adf(artistSlot, ww) = Nothing
                        Next
                        ' adt is reset only here, after its old value was already handed to
                        ' ClearMatchingSlot at the top of this block.
                        AppState.adt(artistSlot) = Nothing
                        AppState.adv(artistSlot) = Nothing
                        ' Unlike the fields around it, adu receives an explicit value,
                        ' Date.MinValue, rather than Nothing.
                        AppState.adu(artistSlot) = Date.MinValue
                        AppState.adw(artistSlot) = Nothing

                        ' With the slot's data gone, the editor controls are returned to their
                        ' blank or default state so the form no longer shows the deleted artist.
                        TextBox10.Text = String.Empty
                        TextBox11.Text = String.Empty
                        ' The picker gets a date twenty years before the current moment, turned
                        ' into text by CStr under the culture set at the start of the handler.
                        DatePicker10.Text = CStr(Now.AddYears(-20))
                        ' The selected item is kept before SelectedIndex is reset here, so the
                        ' later removal takes that item.
                        Dim mSelectedArtist As Object = ArtistsComboBox.SelectedItem
                        ArtistsComboBox.SelectedIndex = 0
                        ' SelectedIndex 0 selects each combo's first item, while -1 leaves a combo
                        ' with no selection; both defaults are used across this group.
                        ComboBox11.SelectedIndex = 0
                        ComboBox12.SelectedIndex = 0
                        ComboBox13.SelectedIndex = 0
                        ComboBox14.SelectedIndex = -1
                        ComboBox15.SelectedIndex = -1
                        ComboBox16.SelectedIndex = 0
                        ComboBox17.SelectedIndex = 0
                        ComboBox18.SelectedIndex = -1
                        ComboBox19.SelectedIndex = -1
                        ComboBox20.SelectedIndex = -1
                        ' Many of the up-down controls take the same table string as their text.
                        ' Several of them are assigned again further down, and the last assignment
                        ' is the one that stays.
                        UpDown10.Text = StringTable.cka(2107480602)
                        LongUpDown04.Text = StringTable.cka(2107480602)
                        LongUpDown05.Text = StringTable.cka(2107480602)
                        LongUpDown06.Text = StringTable.cka(2107480602)
                        UpDown21.Text = StringTable.cka(2107480602)
                        UpDown20.Text = StringTable.cka(2107480602)
                        UpDown22.Text = StringTable.cka(2107480602)
                        UpDown14.Text = StringTable.cka(2107480602)
                        UpDown15.Text = StringTable.cka(2107480602)
                        UpDown18.Text = StringTable.cka(2107480602)
                        UpDown19.Text = StringTable.cka(2107480602)
                        UpDown23.Text = StringTable.cka(2107480602)
                        UpDown24.Text = StringTable.cka(2107480602)
                        UpDown25.Text = StringTable.cka(2107480602)
                        UpDown26.Text = StringTable.cka(2107480602)
                        UpDown27.Text = StringTable.cka(2107480602)
                        UpDown28.Text = StringTable.cka(2107480602)
                        ' Each checkbox is cleared together with its up-down, and that up-down is
                        ' disabled. The pair therefore agrees before the toggle handlers below
                        ' run.
                        CheckBox12.IsChecked = False
                        UpDown29.Text = StringTable.cka(2107480602)
                        UpDown29.IsEnabled = False
                        CheckBox16.IsChecked = False
                        UpDown30.Text = StringTable.cka(2107480602)
                        UpDown30.IsEnabled = False
                        LongUpDown02.Text = StringTable.cka(2107480602)
                        LongUpDown03.Text = StringTable.cka(2107480602)
                        CheckBox10.IsChecked = False
                        CheckBox11.IsChecked = False
                        ' The six toggle handlers are called directly, passing this click's sender
                        ' and event args, so they receive bDeleteArtist as sender rather than a
                        ' checkbox. They run after the checkboxes were set to False, so any
                        ' checkbox state they read is already the cleared one.
                        OnCheckBox12Toggled(sender, e)
                        OnCheckBox16Toggled(sender, e)
                        OnFirstFlagToggled(sender, e)
                        OnSecondFlagToggled(sender, e)
                        OnCheckBox02Toggled(sender, e)
                        OnCheckBox01Toggled(sender, e)

                        ' A second group of editors is reset here. IntegerUpDown31, UpDown32,
                        ' LongUpDown05, LongUpDown06, LongUpDown02 and UpDown10 are set more than
                        ' once in this handler, and their final values come from the later
                        ' assignments.
                        IntegerUpDown31.Value = 0
                        UpDown32.Text = StringTable.cka(2107488081)
                        IntegerUpDown08.Text = StringTable.cka(2107488081)
                        LongUpDown06.Text = StringTable.cka(2107488081)
                        IntegerUpDown09.Text = StringTable.cka(2107488081)
                        LongUpDown05.Text = StringTable.cka(2107488081)
                        IntegerUpDown02.Text = StringTable.cka(2107488081)
                        IntegerUpDown03.Text = StringTable.cka(2107488081)
                        IntegerUpDown04.Text = StringTable.cka(2107488081)
                        LongUpDown02.Text = StringTable.cka(2107488081)
                        IntegerUpDown05.Text = StringTable.cka(2107488081)
                        ComboBox33.SelectedIndex = -1
                        ComboBox00.SelectedIndex = -1
                        CheckBox01.IsChecked = False
                        ComboBox01.SelectedIndex = -1
                        ComboBox29.SelectedIndex = -1
                        ComboBox30.SelectedIndex = 0
                        ComboBox04.SelectedIndex = -1
                        IntegerUpDown01.Text = StringTable.cka(2107488081)
                        UpDown10.Text = StringTable.cka(2107488081)
                        ComboBox05.SelectedIndex = -1
                        ComboBox06.SelectedIndex = -1
                        IntegerUpDown31.Value = 0
                        UpDown32.Text = StringTable.cka(2107488081)
                        ' These assignments overwrite the texts given a few lines above. For
                        ' example, LongUpDown06 ends with the same string as the first reset
                        ' group, not the one set just before.
                        IntegerUpDown08.Text = StringTable.cka(2107480700)
                        LongUpDown06.Text = StringTable.cka(2107480602)
                        IntegerUpDown09.Text = StringTable.cka(2107480644)
                        LongUpDown05.Text = StringTable.cka(2107480602)
                        ' The first editor group, with ComboBox00 and Button01, is enabled, while
                        ' the group below, with ComboBox33 and Button02, is disabled. This leaves
                        ' the form in a single known enabled/disabled layout after the delete.
                        IntegerUpDown31.IsEnabled = True
                        UpDown32.IsEnabled = True
                        IntegerUpDown08.IsEnabled = True
                        LongUpDown06.IsEnabled = True
                        IntegerUpDown09.IsEnabled = True
                        LongUpDown05.IsEnabled = True
                        ComboBox00.IsEnabled = True
                        Button01.IsEnabled = True

                        IntegerUpDown02.IsEnabled = False
                        IntegerUpDown03.IsEnabled = False
                        IntegerUpDown04.IsEnabled = False
                        LongUpDown02.IsEnabled = False
                        IntegerUpDown05.IsEnabled = False
                        ComboBox33.IsEnabled = False
                        Button02.IsEnabled = False

                        ' These texts were set from the table a few lines earlier. Emptying them
                        ' here means the disabled editors end blank; LongUpDown02, set three times
                        ' in all, finishes empty.
                        IntegerUpDown02.Text = String.Empty
                        IntegerUpDown03.Text = String.Empty
                        IntegerUpDown04.Text = String.Empty
                        LongUpDown02.Text = String.Empty
                        IntegerUpDown05.Text = String.Empty

                        ComboBox28.SelectedIndex = 0
                        ComboBox21.SelectedIndex = 0
                        ' DatePicker12 gets Date.MinValue as its selected date, the same value
                        ' given to adu in the slot data.
                        DatePicker12.SelectedDate = Date.MinValue

                        ' The removal uses the object saved before the index reset.
                        ' ItemCollection.Remove takes out the first list entry equal to it, and it
                        ' runs only after all controls above were reset.
                        ArtistsComboBox.Items.Remove(mSelectedArtist)
                        ' Focus moves to TextBox11, which was emptied above, so the user can type
                        ' straight into a blank field.
                        TextBox11.Focus()
                        ' Exit Do ends the search at the first match, so lower-numbered slots with
                        ' the same name are left untouched.
                        Exit Do
                    End If
                    ' If no slot matches, the loop ends with artistSlot at -1. Nothing is cleared and the
                    ' list keeps its items.
                    artistSlot = artistSlot - 1
                Loop
            End If
        Catch ex As Exception
            ' An exception anywhere in the prompt, search or resets is logged with its message and
            ' its full ToString, joined by the same separator string used in slot names. Resets
            ' done before the exception are not undone, so AppState and the form may be left
            ' partly cleared.
            RecordBuffers.LogError(StringTable.cka(2107601035) & ex.Message & StringTable.cka(2107601122) & ex.ToString())
        Finally
            ' Finally runs on every exit path: the early Exit Sub for the placeholder, a No
            ' answer, a completed deletion, a search with no match, and after a logged exception.
            artistSlot = Nothing
            ww = Nothing
            mMessage = Nothing
            mTitle = Nothing
            mvbMsgBoxButtons = Nothing
            mvbMsgBoxResponse = Nothing
        End Try
    End Sub
#End Region


End Class
