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
    ''' Deletes the artist selected in ArtistsComboBox. A matching stored slot is cleared only after
    ''' the user answers Yes. An entry equal to the table string checked below is dropped from the
    ''' list with no prompt and no stored slot touched.
    ''' </summary>
    Private Sub DeleteSelectedArtist(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bDeleteArtist.Click
        ' Sets both the formatting culture and the UI culture on the calling thread. Both stay in
        ' effect after this handler returns. CStr on dates and numbers further down formats with
        ' this culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.cka(2107601214), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.cka(2107601214), True)
        Dim ff As Integer = Nothing
        Dim ww As Integer = Nothing
        Dim mMessage As String = Nothing
        Dim mvbMsgBoxButtons As MsgBoxStyle = Nothing
        Dim mvbMsgBoxResponse As MsgBoxResult = Nothing
        Dim mTitle As String = Nothing
        mvbMsgBoxButtons = MsgBoxStyle.OkOnly
        mvbMsgBoxResponse = Nothing

        Try
            ' This item exists only in the list, so removing it is all that is needed. The Finally
            ' block still runs after this Exit Sub.
            If CStr(ArtistsComboBox.SelectedItem) = StringTable.cka(2107478431) Then
                ArtistsComboBox.Items.Remove(ArtistsComboBox.Items(ArtistsComboBox.SelectedIndex))
                Exit Sub
            End If
            mMessage = StringTable.cka(2107474381)
            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
            mvbMsgBoxButtons = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
            mTitle = StringTable.cka(2107485600)
            mvbMsgBoxResponse = MsgBox(mMessage, mvbMsgBoxButtons, mTitle)
            ' Any answer other than Yes leaves both the stored slots and the form unchanged.
            If mvbMsgBoxResponse = MsgBoxResult.Yes Then
                ' Slots are scanned from 8000 down to 0. Every per-slot array indexed here must
                ' therefore reach index 8000; otherwise the first read throws and the Catch block
                ' logs it.
                ff = 8000
                Do While ff >= 0
                    ' The list text is rebuilt from prefix, separator and suffix, so it must match
                    ' the format used to fill ArtistsComboBox. Only the highest-numbered matching
                    ' slot is cleared, because of the Exit Do below.
                    If (AppState.Prefixes(ff) & StringTable.cka(2107601122) & AppState.Suffixes(ff)) = CStr(ArtistsComboBox.SelectedItem) Then
                        ' In Visual Basic a Nothing string compares equal to String.Empty, so a
                        ' slot whose adt was never set also skips this call.
                        If AppState.adt(ff) <> String.Empty Then
                            ' This must run before adt is reset further down, because it receives
                            ' the current value.
                            ClearMatchingSlot(ff, AppState.adt(ff))
                        End If
                        ' Assigning Nothing gives each element its type's default: 0 for numbers,
                        ' False for Booleans, Nothing for strings and objects.
                        AppState.aef(ff) = Nothing
                        AppState.aeg(ff) = Nothing
                        AppState.aeh(ff) = Nothing
                        AppState.aei(ff) = Nothing
                        AppState.aej(ff) = Nothing
                        AppState.aek(ff) = Nothing
                        AppState.Prefixes(ff) = Nothing
                        AppState.Suffixes(ff) = Nothing
                        AppState.ul(ff) = Nothing
                        AppState.um(ff) = Nothing
                        AppState.un(ff) = Nothing
                        AppState.up(ff) = Nothing
                        AppState.uq(ff) = Nothing
                        AppState.ur(ff) = Nothing
                        AppState.uz(ff) = Nothing
                        ' The upper bound of each inner loop must equal the second dimension of
                        ' its array. For example, 0 To 28 clears 29 columns. A smaller bound
                        ' leaves old values in the remaining columns, and a larger one throws.
                        For ww = 0 To 3
                            AppState.us(ff, ww) = Nothing
                        Next
                        AppState.ut(ff) = Nothing
                        AppState.uu(ff) = Nothing
                        AppState.uv(ff) = Nothing
                        AppState.uw(ff) = Nothing
                        AppState.ux(ff) = Nothing
                        AppState.uy(ff) = Nothing
                        AppState.vb(ff) = Nothing
                        AppState.vc(ff) = Nothing
                        AppState.vd(ff) = Nothing
                        AppState.ve(ff) = Nothing
                        AppState.vf(ff) = Nothing
                        AppState.vg(ff) = Nothing
                        AppState.vh(ff) = Nothing
                        AppState.vi(ff) = Nothing
                        AppState.vj(ff) = Nothing
                        AppState.vk(ff) = Nothing
                        AppState.vl(ff) = Nothing
                        AppState.vm(ff) = Nothing
                        AppState.vn(ff) = Nothing
                        AppState.vo(ff) = Nothing
                        AppState.vp(ff) = Nothing
                        AppState.vq(ff) = Nothing
                        AppState.vr(ff) = Nothing
                        AppState.vs(ff) = Nothing
                        AppState.vt(ff) = Nothing
                        AppState.vu(ff) = Nothing
                        AppState.vv(ff) = Nothing
                        AppState.vw(ff) = Nothing
                        AppState.vx(ff) = Nothing
                        AppState.vy(ff) = Nothing
                        AppState.vz(ff) = Nothing
                        AppState.wa(ff) = Nothing
                        AppState.wb(ff) = Nothing
                        AppState.wc(ff) = Nothing
                        AppState.wd(ff) = Nothing
                        AppState.we(ff) = Nothing
                        AppState.wf(ff) = Nothing
                        AppState.wg(ff) = Nothing
                        AppState.wh(ff) = Nothing
                        AppState.wi(ff) = Nothing
                        AppState.wj(ff) = Nothing
                        AppState.wk(ff) = Nothing
                        AppState.wl(ff) = Nothing
                        AppState.wm(ff) = Nothing
                        AppState.wn(ff) = Nothing
                        AppState.wp(ff) = Nothing
                        AppState.HasFirstFlag(ff) = Nothing
                        AppState.HasSecondFlag(ff) = Nothing
                        AppState.ws(ff) = Nothing
                        For ww = 0 To 5
                            AppState.wt(ff, ww) = Nothing
                        Next
                        AppState.wu(ff) = Nothing
                        AppState.wv(ff) = Nothing
                        AppState.ww(ff) = Nothing
                        AppState.wx(ff) = Nothing
                        AppState.wy(ff) = Nothing
                        AppState.wz(ff) = Nothing
                        AppState.xa(ff) = Nothing
                        AppState.xb(ff) = Nothing
                        For ww = 0 To 28
                            AppState.FirstGrid(ff, ww) = Nothing
                        Next
                        For ww = 0 To 35
                            AppState.SecondGrid(ff, ww) = Nothing
                        Next
                        For ww = 0 To 8
                            AppState.ThirdGrid(ff, ww) = Nothing
                        Next
                        For ww = 0 To 38
                            AppState.FourthGrid(ff, ww) = Nothing
                        Next
                        For ww = 0 To 16
                            AppState.FifthGrid(ff, ww) = Nothing
                        Next
                        For ww = 0 To 9
                            AppState.SixthGrid(ff, ww) = Nothing
                        Next
                        For ww = 0 To 5
                            AppState.xi(ff, ww) = Nothing
                            AppState.xj(ff, ww) = Nothing
                            AppState.xk(ff, ww) = Nothing
                            AppState.xl(ff, ww) = Nothing
                            AppState.xm(ff, ww) = Nothing
                            AppState.xn(ff, ww) = Nothing
                        Next
                        AppState.xo(ff) = Nothing
                        AppState.xp(ff) = Nothing
                        AppState.xq(ff) = Nothing
                        AppState.xr(ff) = Nothing
                        AppState.xs(ff) = Nothing
                        AppState.xt(ff) = Nothing
                        AppState.xu(ff) = Nothing
                        AppState.xv(ff) = Nothing
                        AppState.xw(ff) = Nothing
                        AppState.xx(ff) = Nothing
                        AppState.xy(ff) = Nothing
                        AppState.xz(ff) = Nothing
                        AppState.ya(ff) = Nothing
                        AppState.yb(ff) = Nothing
                        AppState.yc(ff) = Nothing
                        AppState.yd(ff) = Nothing
                        AppState.ye(ff) = Nothing
                        AppState.yf(ff) = Nothing
                        AppState.yg(ff) = Nothing
                        AppState.yh(ff) = Nothing
                        AppState.yi(ff) = Nothing
                        AppState.yj(ff) = Nothing
                        AppState.yk(ff) = Nothing
                        AppState.yl(ff) = Nothing
                        AppState.ym(ff) = Nothing
                        AppState.yn(ff) = Nothing
                        AppState.yo(ff) = Nothing
                        AppState.yp(ff) = Nothing
                        AppState.yq(ff) = Nothing
                        AppState.yr(ff) = Nothing
                        AppState.ys(ff) = Nothing
                        AppState.yt(ff) = Nothing
                        AppState.yu(ff) = Nothing
                        AppState.yv(ff) = Nothing
                        AppState.yw(ff) = Nothing
                        AppState.yx(ff) = Nothing
                        For ww = 0 To 5
                            AppState.yy(ff, ww) = Nothing
                        Next
                        AppState.yz(ff) = Nothing
                        For ww = 0 To 5
                            AppState.za(ff, ww) = Nothing
                        Next
                        AppState.zb(ff) = Nothing
                        For ww = 0 To 3
                            AppState.zc(ff, ww) = Nothing
                            AppState.zd(ff, ww) = Nothing
                            AppState.ze(ff, ww) = Nothing
                        Next
                        AppState.zf(ff) = Nothing
                        AppState.zg(ff) = Nothing
                        AppState.zh(ff) = Nothing
                        AppState.zi(ff) = Nothing
                        For ww = 0 To 3
                            AppState.zj(ff, ww) = Nothing
                            AppState.zk(ff, ww) = Nothing
                            AppState.zl(ff, ww) = Nothing
                            AppState.zm(ff, ww) = Nothing
                            AppState.zn(ff, ww) = Nothing
                            AppState.zo(ff, ww) = Nothing
                        Next
                        AppState.zr(ff) = Nothing
                        AppState.zs(ff) = Nothing
                        AppState.zt(ff) = Nothing
                        AppState.zu(ff) = Nothing
                        AppState.zw(ff) = Nothing
                        AppState.zx(ff) = Nothing
                        AppState.zy(ff) = Nothing
                        AppState.zz(ff) = Nothing
                        AppState.aaa(ff) = Nothing
                        AppState.aab(ff) = Nothing
                        AppState.aae(ff) = Nothing
                        AppState.aaf(ff) = Nothing
                        AppState.aag(ff) = Nothing
                        AppState.aah(ff) = Nothing
                        AppState.aai(ff) = Nothing
                        AppState.aaj(ff) = Nothing
                        AppState.aak(ff) = Nothing
                        AppState.aal(ff) = Nothing
                        AppState.aam(ff) = Nothing
                        AppState.aan(ff) = Nothing
                        AppState.aap(ff) = Nothing
                        AppState.aaq(ff) = Nothing
                        AppState.aar(ff) = Nothing
                        AppState.aas(ff) = Nothing
                        AppState.aat(ff) = Nothing
                        AppState.aau(ff) = Nothing
                        AppState.aav(ff) = Nothing
                        AppState.aaw(ff) = Nothing
                        AppState.aay(ff) = Nothing
                        AppState.aaz(ff) = Nothing
                        AppState.aba(ff) = Nothing
                        AppState.abb(ff) = Nothing
                        AppState.abc(ff) = Nothing
                        AppState.abd(ff) = Nothing
                        AppState.abe(ff) = Nothing
                        AppState.abf(ff) = Nothing
                        AppState.abg(ff) = Nothing
                        AppState.FirstActive(ff) = Nothing
                        AppState.SecondActive(ff) = Nothing
                        AppState.abj(ff) = Nothing
                        AppState.abk(ff) = Nothing
                        AppState.abl(ff) = Nothing
                        AppState.abm(ff) = Nothing
                        AppState.abn(ff) = Nothing
                        AppState.abo(ff) = Nothing
                        AppState.abp(ff) = Nothing
                        AppState.abq(ff) = Nothing
                        AppState.abr(ff) = Nothing
                        AppState.abs(ff) = Nothing
                        AppState.abt(ff) = Nothing
                        AppState.abu(ff) = Nothing
                        AppState.abv(ff) = Nothing
                        AppState.abw(ff) = Nothing
                        AppState.abx(ff) = Nothing
                        AppState.aby(ff) = Nothing
                        AppState.abz(ff) = Nothing
                        AppState.aca(ff) = Nothing
                        AppState.acb(ff) = Nothing
                        AppState.acc(ff) = Nothing
                        AppState.acd(ff) = Nothing
                        AppState.ace(ff) = Nothing
                        AppState.acf(ff) = Nothing
                        AppState.acg(ff) = Nothing
                        For ww = 0 To 5
                            AppState.ach(ff, ww) = Nothing
                            AppState.aci(ff, ww) = Nothing
                            AppState.acj(ff, ww) = Nothing
                            AppState.ack(ff, ww) = Nothing
                        Next
                        AppState.acl(ff) = Nothing
                        AppState.acm(ff) = Nothing
                        AppState.acn(ff) = Nothing
                        AppState.aco(ff) = Nothing
                        AppState.acp(ff) = Nothing
                        AppState.acq(ff) = Nothing
                        AppState.acr(ff) = Nothing
                        AppState.acs(ff) = Nothing
                        AppState.act(ff) = Nothing
                        AppState.acu(ff) = Nothing
                        AppState.acv(ff) = Nothing
                        For ww = 0 To 3
                            AppState.acw(ff, ww) = Nothing
                            AppState.acx(ff, ww) = Nothing
                        Next
                        AppState.acy(ff) = Nothing
                        AppState.acz(ff) = Nothing
                        For ww = 0 To 3
                            AppState.ada(ff, ww) = Nothing
                            AppState.adb(ff, ww) = Nothing
                            AppState.adc(ff, ww) = Nothing
                        Next
                        For ww = 0 To 9
                            AppState.ade(ff, ww) = Nothing
                            AppState.adf(ff, ww) = Nothing
                        Next
                        AppState.adt(ff) = Nothing
                        AppState.adv(ff) = Nothing
                        AppState.adu(ff) = Date.MinValue
                        AppState.adw(ff) = Nothing

                        ' From here on the form is reset to the state of an empty entry.
                        TextBox10.Text = String.Empty
                        TextBox11.Text = String.Empty
                        ' This sets a default date 20 years before now. CStr formats it with the
                        ' culture set at the top of this handler.
                        DatePicker10.Text = CStr(Now.AddYears(-20))
                        ' The selected item is kept before SelectedIndex is reset here, so the
                        ' later removal takes that item.
                        Dim mSelectedArtist As Object = ArtistsComboBox.SelectedItem
                        ArtistsComboBox.SelectedIndex = 0
                        ComboBox11.SelectedIndex = 0
                        ComboBox12.SelectedIndex = 0
                        ComboBox13.SelectedIndex = 0
                        ' In WPF, -1 leaves a ComboBox with no selection, while 0 selects its
                        ' first item.
                        ComboBox14.SelectedIndex = -1
                        ComboBox15.SelectedIndex = -1
                        ComboBox16.SelectedIndex = 0
                        ComboBox17.SelectedIndex = 0
                        ComboBox18.SelectedIndex = -1
                        ComboBox19.SelectedIndex = -1
                        ComboBox20.SelectedIndex = -1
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
                        CheckBox12.IsChecked = False
                        UpDown29.Text = StringTable.cka(2107480602)
                        ' UpDown29 is disabled together with the CheckBox12 reset above; UpDown30
                        ' follows CheckBox16 the same way.
                        UpDown29.IsEnabled = False
                        CheckBox16.IsChecked = False
                        UpDown30.Text = StringTable.cka(2107480602)
                        UpDown30.IsEnabled = False
                        LongUpDown02.Text = StringTable.cka(2107480602)
                        LongUpDown03.Text = StringTable.cka(2107480602)
                        CheckBox10.IsChecked = False
                        CheckBox11.IsChecked = False
                        ' These calls come after the checkbox resets, so each runs against the
                        ' cleared boxes. They receive this handler's sender and e, not a checkbox.
                        OnCheckBox12Toggled(sender, e)
                        OnCheckBox16Toggled(sender, e)
                        OnFirstFlagToggled(sender, e)
                        OnSecondFlagToggled(sender, e)
                        OnCheckBox02Toggled(sender, e)
                        OnCheckBox01Toggled(sender, e)

                        ' Several controls below are assigned more than once, and the last
                        ' assignment sets the final value. For example, IntegerUpDown08 ends with
                        ' the 2107480700 entry. LongUpDown06 and LongUpDown05 end with the
                        ' 2107480602 entry. LongUpDown02 ends empty.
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
                        IntegerUpDown08.Text = StringTable.cka(2107480700)
                        LongUpDown06.Text = StringTable.cka(2107480602)
                        IntegerUpDown09.Text = StringTable.cka(2107480644)
                        LongUpDown05.Text = StringTable.cka(2107480602)
                        ' The first group of controls is enabled and the second is disabled,
                        ' matching a blank entry.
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

                        ' These empty texts replace the table values given to the same controls
                        ' above.
                        IntegerUpDown02.Text = String.Empty
                        IntegerUpDown03.Text = String.Empty
                        IntegerUpDown04.Text = String.Empty
                        LongUpDown02.Text = String.Empty
                        IntegerUpDown05.Text = String.Empty

                        ComboBox28.SelectedIndex = 0
                        ComboBox21.SelectedIndex = 0
                        ' Date.MinValue is the lowest value a Date can hold.
                        DatePicker12.SelectedDate = Date.MinValue

                        ArtistsComboBox.Items.Remove(mSelectedArtist)
                        TextBox11.Focus()
                        ' Exactly one slot is cleared per confirmed delete, even if another slot
                        ' builds the same text.
                        Exit Do
                    End If
                    ' If no slot matches, the loop ends with ff at -1. Nothing is cleared and the
                    ' list keeps its items.
                    ff = ff - 1
                Loop
            End If
        Catch ex As Exception
            ' Slots are cleared one assignment at a time with no rollback, so an exception can
            ' leave a slot partly cleared. The message and the full exception text are logged
            ' together.
            RecordBuffers.LogError(StringTable.cka(2107601035) & ex.Message & StringTable.cka(2107601122) & ex.ToString())
        Finally
            ' The Finally block runs on every exit path, including the early Exit Sub and after a
            ' caught exception.
            ff = Nothing
            ww = Nothing
            mMessage = Nothing
            mTitle = Nothing
            mvbMsgBoxButtons = Nothing
            mvbMsgBoxResponse = Nothing
        End Try
    End Sub
#End Region


End Class
