' Handles the save button of the artist editor. It first validates the form's selections, then
' writes one schedule entry into the shared AppState arrays. A matching entry is overwritten
' through SaveArtist; otherwise the first empty slot is filled field by field. Entries are keyed
' by the Prefixes and Suffixes pair joined with " -- ", taken from the name and kind boxes.
' Validation is a chain of nested checks that clear checksPassed and show a message, followed by
' two checks that every path reaches. Each store also tries to append a line to the sz log, and
' any exception is logged through RecordBuffers and shown to the user.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public NotInheritable Class User_artists
    Inherits UserControl

#Region "Save Process"
    ''' <summary>
    ''' Runs on each bSave click in two phases. The first validates the form, clears checksPassed on
    ''' any failure and may show several messages in a row. The second stores the entry only when
    ''' checksPassed is still True. The handler returns normally in every case, because each
    ''' exception is caught below.
    ''' </summary>
    Private Sub OnSaveArtist(sender As Object, e As RoutedEventArgs) Handles bSave.Click
        ' Both cultures are set to en-US for the current thread before any parsing. As a result,
        ' CInt, CLng and CDate below read numbers and dates under en-US rules, and ToUpper folds
        ' case the same way. Finally does not restore the setting, so it stays on this thread
        ' after the handler returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        ' checksPassed starts True and each failed check clears it. matchFound and matchIndex
        ' carry the result of the search for an existing entry into the store step. num is reused
        ' as the running sum for each grid average.
        Dim i As Integer = 0, r As Integer = 0, checksPassed As Boolean = True, prompt As String = Nothing, reply As MsgBoxResult = Nothing, boxStyle As MsgBoxStyle, num As Integer, title As String = Nothing, matchFound As Boolean, matchIndex As Integer
        boxStyle = MsgBoxStyle.OkOnly
        reply = Nothing
        matchFound = False
        matchIndex = 0
        num = 0

        Try
            ' The name, kind and related box checks run only when a slot is chosen and a status
            ' date is set. VB's And evaluates both sides. With no slot selected, neither this
            ' branch nor the ElseIf below matches, so only the file group and priority checks
            ' after the label decide whether saving goes ahead.
            If SlotComboBox.SelectedIndex > -1 And Not StatusDatePicker.SelectedDate Is Nothing Then
                If NameComboBox.Text <> String.Empty Then
                    ' All four combo boxes must have a selection. SelectedIndex is -1 for a box
                    ' with none, and a single -1 sends control to the matching Else message.
                    If NameComboBox.SelectedIndex > -1 And KindComboBox.SelectedIndex > -1 And StatusComboBox.SelectedIndex > -1 And ClassComboBox.SelectedIndex > -1 Then
                        If StateComboBox.SelectedIndex > -1 And TypeComboBox.SelectedIndex > -1 Then
                            ' IsChecked is a nullable Boolean, so comparing it with True gives
                            ' Nothing when the box is indeterminate, and If treats that as false.
                            ' In that state none of the three branches here matches, and
                            ' checksPassed stays True for this part of the checks.
                            If CheckBox02.IsChecked = True And ExtraComboBox.SelectedIndex > -1 Then
                                ' When extension is on, both the start and the end time must be
                                ' something other than "00:00". If either is still "00:00", the
                                ' message is shown and checksPassed is cleared.
                                If IntegerUpDown02.Text = "00:00" Or IntegerUpDown03.Text = "00:00" Then
                                    MsgBox("拡張を行う場合、開始時間と終了時間を入力して下さい。", MsgBoxStyle.OkOnly)
                                    checksPassed = False
                                ElseIf CStr(NameComboBox.SelectedItem) = "--Empty--" Then
                                    matchFound = False
                                    r = 0
                                    ' Scans indexes 0 through 8000 inclusive, which is 8001
                                    ' entries, so Prefixes and Suffixes must hold at least that
                                    ' many. A shorter array raises IndexOutOfRangeException, which
                                    ' lands in the Catch block.
                                    Do
                                        ' The key is built as Prefix & " -- " & Suffix and
                                        ' upper-cased on both sides, so case is ignored. For
                                        ' example, a stored "abc -- tv" clashes with a typed name
                                        ' "ABC" and kind "TV". In VB a Nothing entry equals
                                        ' String.Empty, so unset entries are skipped, and AndAlso
                                        ' keeps Suffixes from being read for them.
                                        If AppState.Prefixes(r) <> String.Empty AndAlso AppState.Prefixes(r).ToUpper & " -- " & AppState.Suffixes(r).ToUpper = NameComboBox.Text.ToUpper & " -- " & KindComboBox.Text.ToUpper Then
                                            checksPassed = False
                                            MsgBox("既に同一の予定表が存在します。異なる「種類」または「人物」を選んでください。", MsgBoxStyle.OkOnly)
                                            ' Leaving the loop at the first clash shows the
                                            ' message only once. Control then falls out of the If
                                            ' chain to the label, the same place the GoTo in the
                                            ' other branch reaches.
                                            Exit Do
                                        End If
                                        r += 1
                                    Loop Until r > 8000
                                Else
                                    ' Setting True here cannot undo an earlier failure, because
                                    ' this branch is reached only when every check on the way in
                                    ' passed.
                                    checksPassed = True
                                End If
                            ElseIf CheckBox02.IsChecked = False Then
                                ' Without extension, the same duplicate scan runs over the same 0
                                ' to 8000 range with the same case-insensitive key.
                                If CStr(NameComboBox.SelectedItem) = "--Empty--" Then
                                    matchFound = False
                                    r = 0
                                    Do
                                        If AppState.Prefixes(r) <> String.Empty AndAlso AppState.Prefixes(r).ToUpper & " -- " & AppState.Suffixes(r).ToUpper = NameComboBox.Text.ToUpper & " -- " & KindComboBox.Text.ToUpper Then
                                            checksPassed = False
                                            MsgBox("既に同一の予定表が存在します。異なる「種類」または「人物」を選んでください。", MsgBoxStyle.OkOnly)
                                            ' Jumping to "under" ends validation early, with
                                            ' checksPassed already False. The file group and
                                            ' priority checks below still run, so more than one
                                            ' message can appear.
                                            GoTo under
                                        End If
                                        r += 1
                                    Loop Until r > 8000
                                Else
                                    checksPassed = True
                                End If
                            ElseIf CheckBox02.IsChecked = True And ExtraComboBox.SelectedIndex = -1 Then
                                MsgBox("拡張の種類を選択する場合、「拡張を行う」にチェックを入れて下さい。", MsgBoxStyle.OkOnly)
                                checksPassed = False
                            End If
                        Else
                            ' Reached when either StateComboBox or TypeComboBox has no selection.
                            MsgBox("「予定」または「放送」の状態を選択して下さい。", MsgBoxStyle.OkOnly)
                            checksPassed = False
                        End If
                    Else
                        ' Reached when any of the kind, status, class or name boxes has no
                        ' selection, even when name text was typed.
                        MsgBox("「種類」「期間」「分類」の中で未選択の項目があります。", MsgBoxStyle.OkOnly)
                        checksPassed = False
                    End If
                Else
                    ' An empty name text stops the checks here, before any of the selection checks
                    ' run.
                    MsgBox("「種類」が\select\の場合、「人物」または「作品」の名前を入力して下さい。", MsgBoxStyle.OkOnly)
                    checksPassed = False
                End If
            ElseIf SlotComboBox.SelectedIndex > -1 And StatusDatePicker.SelectedDate Is Nothing Then
                ' Only a slot without a status date gets its own message. A status date without a
                ' slot matches neither branch and falls through with no message.
                MsgBox("エラー：「期間」項目に不正な値があります。期間を選び直して下さい。", MsgBoxStyle.OkOnly)
                checksPassed = False
            End If
' Every path through the checks above, including the GoTo, arrives here. The file group and
' priority checks therefore run on each click and can add their own messages after an earlier one.
under:
            ' FileGroupComboBox's item is stored in uz when a new entry is written, so this check
            ' ensures a value is chosen for it.
            If FileGroupComboBox.SelectedIndex = -1 Then
                MsgBox("ファイル分類区分が未選択です。分類を選択して下さい。", MsgBoxStyle.OkOnly)
                checksPassed = False
            End If
            ' ComboField03 is the box whose item is stored in uo for a new entry, so this check
            ' keeps that field from being taken from an empty selection.
            If ComboField03.SelectedIndex = -1 Then
                MsgBox("ファイル優先度が未選択です。優先度を選択して下さい。", MsgBoxStyle.OkOnly)
                checksPassed = False
            End If
            ' checksPassed starts as True and is cleared by any failed check above. When it is
            ' True, the entry is stored either by overwriting or in
            ' a new slot.
            If checksPassed = True Then
                matchFound = False
                matchIndex = 0
                ' With --Empty-- selected, the search is skipped and the entry always goes to the
                ' first free slot. Here the only guard against a clash is the duplicate scan
                ' during validation.
                If CStr(NameComboBox.SelectedItem) = "--Empty--" Then
                    matchFound = False
                Else
                    i = 0
                    Do
                        ' Unlike the validation scan, this comparison does not upper-case, so it
                        ' is case-sensitive. With "Abc" stored and "ABC" typed, no match is found
                        ' here and the save takes the new-slot path. When several entries match,
                        ' the first in index order wins.
                        If AppState.Prefixes(i) <> String.Empty AndAlso AppState.Prefixes(i) & " -- " & AppState.Suffixes(i) = NameComboBox.Text & " -- " & KindComboBox.Text Then
                            matchFound = True
                            matchIndex = i
                            Exit Do
                        End If
                        i += 1
                    Loop Until i > 8000
                End If
                If matchFound = True Then
                    ' The prompt shows the stored key from the matched index rather than the typed
                    ' text, so the user sees the exact name and kind that would be replaced.
                    prompt = "既に同一の予定表が存在しているため「" & AppState.Prefixes(matchIndex) & " -- " & AppState.Suffixes(matchIndex) & "」を上書きしますか？" & vbCrLf & "否を選ぶと保存されずに終了します。"
                    ' Question, YesNo and DefaultButton2 are combined by adding their flag values.
                    ' DefaultButton2 makes No the default, so pressing Enter ends the save without
                    ' writing anything.
                    boxStyle = MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2
                    title = "確認"
                    reply = MsgBox(prompt, boxStyle, title)
                    If reply = MsgBoxResult.Yes Then
                        ' SaveArtist does the overwrite for the matched index. Apart from the log
                        ' line, this handler writes no fields on the overwrite path.
                        SaveArtist(matchIndex)
                        r = 0
                        Do
                            ' The log line goes into the first empty sz entry among indexes 0
                            ' to 1000. When all of them are full, the line is dropped silently.
                            If AppState.sz(r) = String.Empty Then
                                ' The logged key is read from the arrays after SaveArtist returns,
                                ' so it shows whatever SaveArtist left in Prefixes and Suffixes at
                                ' that index.
                                AppState.sz(r) = AppState.Prefixes(matchIndex) & " -- " & AppState.Suffixes(matchIndex) & " をコマンド用にチャットに追加する"
                                Exit Do
                            End If
                            r += 1
                        Loop Until r > 1000
                    End If
                ElseIf matchFound = False Then
                    ' A new entry takes the first index from 0 to 8000 whose Prefixes value is
                    ' empty or Nothing. When all 8001 are in use, the loop ends without writing
                    ' anything and no message is shown.
                    i = 0
                    Do
                        If AppState.Prefixes(i) = String.Empty Then
                            ' Prefixes and Suffixes are written first, so the key exists before
                            ' the log line below is built from them.
                            AppState.Prefixes(i) = NameComboBox.Text
                            AppState.Suffixes(i) = KindComboBox.Text
                            AppState.aee(i) = CBool(TypeCheckBox.IsChecked)
                            ' This is the same first-free-entry scan over sz indexes 0 to 1000 as
                            ' on the overwrite path. The text is built from the key values stored
                            ' just above.
                            r = 0
                            Do
                                If AppState.sz(r) = String.Empty Then
                                    AppState.sz(r) = AppState.Prefixes(i) & " -- " & AppState.Suffixes(i) & " を予定表に追加する"
                                    Exit Do
                                End If
                                r += 1
                            Loop Until r > 1000
                            AppState.ael(i) = False
                            AppState.aem(i) = Date.MinValue
                            AppState.aen(i) = 0
                            ' GetValueOrDefault turns a missing start date into the default Date
                            ' value, which equals Date.MinValue.
                            AppState.ul(i) = StartDatePicker.SelectedDate.GetValueOrDefault()
                            AppState.um(i) = CStr(KindComboBox.SelectedItem)
                            AppState.un(i) = CStr(StatusComboBox.SelectedItem)
                            AppState.uo(i) = CStr(ComboField03.SelectedItem)
                            ' ToString on SelectedItem throws NullReferenceException when nothing
                            ' is selected, whereas CStr on the next line would give Nothing. A
                            ' throw here goes to the Catch block, with the fields above already
                            ' written into this slot.
                            AppState.up(i) = NameComboBox.SelectedItem.ToString
                            AppState.uq(i) = CStr(NameComboBox.SelectedItem)
                            AppState.ur(i) = CStr(ClassComboBox.SelectedItem)
                            AppState.us(i, 0) = CStr(TypeComboBox.SelectedItem)
                            AppState.us(i, 1) = CStr(OptionComboBox.SelectedItem)
                            AppState.us(i, 2) = CStr(ModeComboBox.SelectedItem)
                            AppState.us(i, 3) = String.Empty
                            AppState.uv(i) = CStr(StateComboBox.SelectedItem)
                            AppState.uz(i) = CStr(FileGroupComboBox.SelectedItem)
                            ' Each CInt and CLng below parses a control's Text under the en-US
                            ' culture set at the top. Empty or non-numeric text throws
                            ' InvalidCastException. Decimal text such as "2.5" rounds half to
                            ' even, giving 2. A throw stops the copy part-way, and Prefixes and
                            ' the earlier fields stay set in this slot.
                            AppState.vb(i) = CInt(NameUpDown.Text)
                            AppState.vc(i) = CInt(LongUpDown04.Text)
                            AppState.vd(i) = CInt(LongUpDown05.Text)
                            AppState.ve(i) = CInt(LongUpDown06.Text)
                            AppState.vf(i) = CInt(LinkUpDown.Text)
                            AppState.vg(i) = CInt(MonthUpDown.Text)
                            AppState.vh(i) = CInt(FileGroupUpDown.Text)
                            AppState.vi(i) = CInt(OptionUpDown.Text)
                            AppState.vj(i) = CInt(ModeUpDown.Text)
                            AppState.vk(i) = CInt(ArchiveUpDown.Text)
                            AppState.vl(i) = CInt(ArchiveNameUpDown.Text)
                            AppState.vm(i) = CInt(FieldUpDown03.Text)
                            AppState.vn(i) = CInt(ArchiveSelectUpDown.Text)
                            AppState.vo(i) = CInt(SelectUpDown.Text)
                            AppState.vp(i) = CInt(DateSourceUpDown.Text)
                            AppState.vq(i) = CInt(SourceUpDown.Text)
                            AppState.vr(i) = CInt(FlagUpDown.Text)
                            AppState.vs(i) = CInt(FilterUpDown.Text)
                            AppState.vt(i) = CInt(SlotUpDown.Text)
                            AppState.vu(i) = CInt(LimitUpDown.Text)
                            ' vv through wp receive the values just read into vb through vu, so
                            ' each pair holds equal values when the entry is created.
                            AppState.vv(i) = AppState.vb(i)
                            AppState.vw(i) = AppState.vc(i)
                            AppState.vx(i) = AppState.vd(i)
                            AppState.vy(i) = AppState.ve(i)
                            AppState.vz(i) = AppState.vf(i)
                            AppState.wa(i) = AppState.vg(i)
                            AppState.wb(i) = AppState.vh(i)
                            AppState.wc(i) = AppState.vi(i)
                            AppState.wd(i) = AppState.vj(i)
                            AppState.we(i) = AppState.vk(i)
                            AppState.wf(i) = AppState.vl(i)
                            AppState.wg(i) = AppState.vm(i)
                            AppState.wh(i) = AppState.vn(i)
                            AppState.wi(i) = AppState.vo(i)
                            AppState.wj(i) = AppState.vp(i)
                            AppState.wk(i) = AppState.vq(i)
                            AppState.wl(i) = AppState.vr(i)
                            AppState.wm(i) = AppState.vs(i)
                            AppState.wn(i) = AppState.vt(i)
                            AppState.wp(i) = AppState.vu(i)
                            AppState.HasFirstFlag(i) = CBool(FirstFlagCheckBox.IsChecked)
                            AppState.HasSecondFlag(i) = CBool(SecondFlagCheckBox.IsChecked)
                            AppState.adm(i) = CInt(RangeUpDown.Text)
                            AppState.adn(i) = CInt(ExtraUpDown.Text)
                            AppState.acw(i, 0) = CStr(ArchiveComboBox.SelectedItem)
                            AppState.acw(i, 1) = CStr(ArchiveNameComboBox.SelectedItem)
                            ' Each of the three range controls feeds two fields: aef and aeg, aeh
                            ' and aei, aej and aek. Both fields of a pair therefore start with the
                            ' same value.
                            AppState.aef(i) = CLng(FirstRangeUpDown.Text)
                            AppState.aeg(i) = CLng(FirstRangeUpDown.Text)
                            AppState.aeh(i) = CLng(SecondRangeUpDown.Text)
                            AppState.aei(i) = CLng(SecondRangeUpDown.Text)
                            AppState.aej(i) = CLng(ThirdRangeUpDown.Text)
                            AppState.aek(i) = CLng(ThirdRangeUpDown.Text)
                            ' r is reused here as the column index 0 to 5 for wt.
                            For r = 0 To 5
                                AppState.wt(i, r) = Nothing
                            Next
                            AppState.abj(i) = CInt(LongUpDown02.Text)
                            AppState.abk(i) = CInt(LongUpDown03.Text)
                            AppState.FirstActive(i) = CBool(FirstActiveCheckBox.IsChecked)
                            AppState.SecondActive(i) = CBool(SecondActiveCheckBox.IsChecked)
                            ' FirstGrid columns 0 to 28 are filled from 29 controls whose names do
                            ' not follow the column order. The mapping is fixed only by these
                            ' lines, so moving a control to another column means changing it here
                            ' and keeping the divisor below in step.
                            AppState.FirstGrid(i, 0) = CInt(FirstGridUpDown00.Text)
                            AppState.FirstGrid(i, 1) = CInt(FirstGridUpDown01.Text)
                            AppState.FirstGrid(i, 2) = CInt(FirstGridUpDown02.Text)
                            AppState.FirstGrid(i, 3) = CInt(FirstGridUpDown03.Text)
                            AppState.FirstGrid(i, 4) = CInt(FirstGridUpDown04.Text)
                            AppState.FirstGrid(i, 5) = CInt(FirstGridUpDown05.Text)
                            AppState.FirstGrid(i, 6) = CInt(FirstGridUpDown06.Text)
                            AppState.FirstGrid(i, 7) = CInt(FirstGridUpDown07.Text)
                            AppState.FirstGrid(i, 8) = CInt(FirstGridUpDown08.Text)
                            AppState.FirstGrid(i, 9) = CInt(FirstGridUpDown09.Text)
                            AppState.FirstGrid(i, 10) = CInt(FirstGridUpDown10.Text)
                            AppState.FirstGrid(i, 11) = CInt(FirstGridUpDown11.Text)
                            AppState.FirstGrid(i, 12) = CInt(FirstGridUpDown12.Text)
                            AppState.FirstGrid(i, 13) = CInt(FirstGridUpDown13.Text)
                            AppState.FirstGrid(i, 14) = CInt(FirstGridUpDown14.Text)
                            AppState.FirstGrid(i, 15) = CInt(FirstGridUpDown15.Text)
                            AppState.FirstGrid(i, 16) = CInt(FirstGridUpDown16.Text)
                            AppState.FirstGrid(i, 17) = CInt(FirstGridUpDown17.Text)
                            AppState.FirstGrid(i, 18) = CInt(FirstGridUpDown18.Text)
                            AppState.FirstGrid(i, 19) = CInt(FirstGridUpDown19.Text)
                            AppState.FirstGrid(i, 20) = CInt(UpDownField24.Text)
                            AppState.FirstGrid(i, 21) = CInt(UpDownField25.Text)
                            AppState.FirstGrid(i, 22) = CInt(FirstGridUpDown22.Text)
                            AppState.FirstGrid(i, 23) = CInt(LabelField01.Text)
                            AppState.FirstGrid(i, 24) = CInt(FirstGridUpDown24.Text)
                            AppState.FirstGrid(i, 25) = CInt(LabelField03.Text)
                            AppState.FirstGrid(i, 26) = CInt(LabelField04.Text)
                            AppState.FirstGrid(i, 27) = CInt(LabelField05.Text)
                            AppState.FirstGrid(i, 28) = CInt(IntegerUpDownPart01.Text)
                            ' num is reset before each sum so one grid's total never carries into
                            ' the next. The / operator yields a Double, and CInt then rounds to
                            ' the nearest integer. For example, 29 values summing to 100 give 100
                            ' / 29 ≈ 3.45, so ww becomes 3. Every divisor here is odd, so a sum of
                            ' integers never lands exactly on .5. A sum beyond the Integer range
                            ' throws OverflowException.
                            num = 0
                            For r = 0 To 28
                                num = num + AppState.FirstGrid(i, r)
                            Next
                            AppState.ww(i) = CInt(num / 29)
                            ' SecondGrid holds 35 columns, 0 to 34, and its average in wx divides
                            ' by 35. The loop bound and the divisor must change together, or the
                            ' average shifts.
                            AppState.SecondGrid(i, 0) = CInt(IntegerUpDownPart17.Text)
                            AppState.SecondGrid(i, 1) = CInt(IntegerUpDownPart19.Text)
                            AppState.SecondGrid(i, 2) = CInt(IntegerUpDownPart21.Text)
                            AppState.SecondGrid(i, 3) = CInt(IntegerUpDownPart23.Text)
                            AppState.SecondGrid(i, 4) = CInt(IntegerUpDownPart25.Text)
                            AppState.SecondGrid(i, 5) = CInt(IntegerUpDownPart27.Text)
                            AppState.SecondGrid(i, 6) = CInt(IntegerUpDownPart29.Text)
                            AppState.SecondGrid(i, 7) = CInt(IntegerUpDownPart31.Text)
                            AppState.SecondGrid(i, 8) = CInt(IntegerUpDownPart33.Text)
                            AppState.SecondGrid(i, 9) = CInt(IntegerUpDownPart35.Text)
                            AppState.SecondGrid(i, 10) = CInt(IntegerUpDownPart37.Text)
                            AppState.SecondGrid(i, 11) = CInt(IntegerUpDownPart39.Text)
                            AppState.SecondGrid(i, 12) = CInt(SecondGridUpDown12.Text)
                            AppState.SecondGrid(i, 13) = CInt(IntegerUpDownPart43.Text)
                            AppState.SecondGrid(i, 14) = CInt(IntegerUpDownPart45.Text)
                            AppState.SecondGrid(i, 15) = CInt(IntegerUpDownPart47.Text)
                            AppState.SecondGrid(i, 16) = CInt(IntegerUpDownPart49.Text)
                            AppState.SecondGrid(i, 17) = CInt(IntegerUpDownPart51.Text)
                            AppState.SecondGrid(i, 18) = CInt(IntegerUpDownPart53.Text)
                            AppState.SecondGrid(i, 19) = CInt(SecondGridUpDown19.Text)
                            AppState.SecondGrid(i, 20) = CInt(SecondGridUpDown20.Text)
                            AppState.SecondGrid(i, 21) = CInt(IntegerUpDownPart59.Text)
                            AppState.SecondGrid(i, 22) = CInt(IntegerUpDownPart61.Text)
                            AppState.SecondGrid(i, 23) = CInt(IntegerUpDownPart63.Text)
                            AppState.SecondGrid(i, 24) = CInt(IntegerUpDownPart65.Text)
                            AppState.SecondGrid(i, 25) = CInt(IntegerUpDownPart67.Text)
                            AppState.SecondGrid(i, 26) = CInt(IntegerUpDownPart69.Text)
                            AppState.SecondGrid(i, 27) = CInt(IntegerUpDownPart71.Text)
                            AppState.SecondGrid(i, 28) = CInt(IntegerUpDownPart73.Text)
                            AppState.SecondGrid(i, 29) = CInt(SetCountInput1.Text)
                            AppState.SecondGrid(i, 30) = CInt(SetCountInput2.Text)
                            AppState.SecondGrid(i, 31) = CInt(SetCountInput3.Text)
                            AppState.SecondGrid(i, 32) = CInt(SetCountInput4.Text)
                            AppState.SecondGrid(i, 33) = CInt(SetCountInput5.Text)
                            AppState.SecondGrid(i, 34) = CInt(SetCountInput6.Text)
                            num = 0
                            For r = 0 To 34
                                num = num + AppState.SecondGrid(i, r)
                            Next
                            AppState.wx(i) = CInt(num / 35)
                            ' ThirdGrid has 9 columns averaged into wy. For example, values
                            ' summing to 22 give 22 / 9 ≈ 2.44, so wy is 2.
                            AppState.ThirdGrid(i, 0) = CInt(SetCountInput10.Text)
                            AppState.ThirdGrid(i, 1) = CInt(SetCountInput11.Text)
                            AppState.ThirdGrid(i, 2) = CInt(SetCountInput12.Text)
                            AppState.ThirdGrid(i, 3) = CInt(SetCountInput13.Text)
                            AppState.ThirdGrid(i, 4) = CInt(SetCountInput14.Text)
                            AppState.ThirdGrid(i, 5) = CInt(SetCountInput15.Text)
                            AppState.ThirdGrid(i, 6) = CInt(SetCountInput16.Text)
                            AppState.ThirdGrid(i, 7) = CInt(ThirdGridUpDown07.Text)
                            AppState.ThirdGrid(i, 8) = CInt(SetCountInput18.Text)
                            num = 0
                            For r = 0 To 8
                                num = num + AppState.ThirdGrid(i, r)
                            Next
                            AppState.wy(i) = CInt(num / 9)
                            ' FourthGrid has 39 columns, 0 to 38, averaged into wz by dividing the
                            ' sum by 39.
                            AppState.FourthGrid(i, 0) = CInt(SetCountInput22.Text)
                            AppState.FourthGrid(i, 1) = CInt(SetCountInput23.Text)
                            AppState.FourthGrid(i, 2) = CInt(SetCountInput24.Text)
                            AppState.FourthGrid(i, 3) = CInt(SetCountInput25.Text)
                            AppState.FourthGrid(i, 4) = CInt(SetCountInput26.Text)
                            AppState.FourthGrid(i, 5) = CInt(SetCountInput27.Text)
                            AppState.FourthGrid(i, 6) = CInt(FourthGridUpDown06.Text)
                            AppState.FourthGrid(i, 7) = CInt(SetCountInput29.Text)
                            AppState.FourthGrid(i, 8) = CInt(SetCountInput30.Text)
                            AppState.FourthGrid(i, 9) = CInt(CountUpDown01.Text)
                            AppState.FourthGrid(i, 10) = CInt(FourthGridUpDown10.Text)
                            AppState.FourthGrid(i, 11) = CInt(CountUpDown03.Text)
                            AppState.FourthGrid(i, 12) = CInt(FourthGridUpDown12.Text)
                            AppState.FourthGrid(i, 13) = CInt(CountUpDown04.Text)
                            AppState.FourthGrid(i, 14) = CInt(CountUpDown05.Text)
                            AppState.FourthGrid(i, 15) = CInt(CountUpDown06.Text)
                            AppState.FourthGrid(i, 16) = CInt(CountUpDown07.Text)
                            AppState.FourthGrid(i, 17) = CInt(CountUpDown08.Text)
                            AppState.FourthGrid(i, 18) = CInt(CountUpDown09.Text)
                            AppState.FourthGrid(i, 19) = CInt(CountUpDown10.Text)
                            AppState.FourthGrid(i, 20) = CInt(CountUpDown11.Text)
                            AppState.FourthGrid(i, 21) = CInt(CountUpDown12.Text)
                            AppState.FourthGrid(i, 22) = CInt(CountUpDown13.Text)
                            AppState.FourthGrid(i, 23) = CInt(CountUpDown14.Text)
                            AppState.FourthGrid(i, 24) = CInt(CountUpDown15.Text)
                            AppState.FourthGrid(i, 25) = CInt(CountUpDown29.Text)
                            AppState.FourthGrid(i, 26) = CInt(CountUpDown16.Text)
                            AppState.FourthGrid(i, 27) = CInt(CountUpDown17.Text)
                            AppState.FourthGrid(i, 28) = CInt(CountUpDown18.Text)
                            AppState.FourthGrid(i, 29) = CInt(CountUpDown19.Text)
                            AppState.FourthGrid(i, 30) = CInt(CountUpDown20.Text)
                            AppState.FourthGrid(i, 31) = CInt(CountUpDown21.Text)
                            AppState.FourthGrid(i, 32) = CInt(FourthGridUpDown32.Text)
                            AppState.FourthGrid(i, 33) = CInt(CountUpDown23.Text)
                            AppState.FourthGrid(i, 34) = CInt(CountUpDown24.Text)
                            AppState.FourthGrid(i, 35) = CInt(CountUpDown25.Text)
                            AppState.FourthGrid(i, 36) = CInt(CountUpDown26.Text)
                            AppState.FourthGrid(i, 37) = CInt(CountUpDown27.Text)
                            AppState.FourthGrid(i, 38) = CInt(CountUpDown30.Text)
                            num = 0
                            For r = 0 To 38
                                num = num + AppState.FourthGrid(i, r)
                            Next
                            AppState.wz(i) = CInt(num / 39)
                            ' FifthGrid has 17 columns, 0 to 16, averaged into xa by dividing the
                            ' sum by 17.
                            AppState.FifthGrid(i, 0) = CInt(CountUpDown34.Text)
                            AppState.FifthGrid(i, 1) = CInt(SetSpinner01.Text)
                            AppState.FifthGrid(i, 2) = CInt(SetSpinner03.Text)
                            AppState.FifthGrid(i, 3) = CInt(SetSpinner05.Text)
                            AppState.FifthGrid(i, 4) = CInt(SetSpinner07.Text)
                            AppState.FifthGrid(i, 5) = CInt(SetSpinner09.Text)
                            AppState.FifthGrid(i, 6) = CInt(FifthGridUpDown06.Text)
                            AppState.FifthGrid(i, 7) = CInt(SetSpinner13.Text)
                            AppState.FifthGrid(i, 8) = CInt(FifthGridUpDown08.Text)
                            AppState.FifthGrid(i, 9) = CInt(SetSpinner17.Text)
                            AppState.FifthGrid(i, 10) = CInt(SetSpinner19.Text)
                            AppState.FifthGrid(i, 11) = CInt(SetSpinner21.Text)
                            AppState.FifthGrid(i, 12) = CInt(SetSpinner23.Text)
                            AppState.FifthGrid(i, 13) = CInt(SetSpinner25.Text)
                            AppState.FifthGrid(i, 14) = CInt(SetSpinner27.Text)
                            AppState.FifthGrid(i, 15) = CInt(SetSpinner29.Text)
                            AppState.FifthGrid(i, 16) = CInt(SetSpinner31.Text)
                            num = 0
                            For r = 0 To 16
                                num = num + AppState.FifthGrid(i, r)
                            Next
                            AppState.xa(i) = CInt(num / 17)
                            AppState.xb(i) = 0
                            ' SixthGrid's 9 columns give the average stored in xb. For example, a
                            ' sum of 40 gives 40 / 9 ≈ 4.44, so xb is 4.
                            AppState.SixthGrid(i, 0) = CInt(SetSpinner45.Text)
                            AppState.SixthGrid(i, 1) = CInt(SixthGridUpDown01.Text)
                            AppState.SixthGrid(i, 2) = CInt(SetSpinner49.Text)
                            AppState.SixthGrid(i, 3) = CInt(SetSpinner51.Text)
                            AppState.SixthGrid(i, 4) = CInt(SetSpinner53.Text)
                            AppState.SixthGrid(i, 5) = CInt(SetSpinner55.Text)
                            AppState.SixthGrid(i, 6) = CInt(SetSpinner57.Text)
                            AppState.SixthGrid(i, 7) = CInt(SetSpinner59.Text)
                            AppState.SixthGrid(i, 8) = CInt(SetSpinner61.Text)
                            num = 0
                            For r = 0 To 8
                                num = num + AppState.SixthGrid(i, r)
                            Next
                            AppState.xb(i) = CInt(num / 9)
                            ' Columns 0 to 11 of xi, xj, xk, xl, xm and xn each start at the
                            ' matching grid average, ww through xb, so all twelve entries in a row
                            ' are equal when the entry is created. These lines must follow the six
                            ' average computations, or they would copy values left from before.
                            AppState.xi(i, 0) = AppState.ww(i)
                            AppState.xi(i, 1) = AppState.ww(i)
                            AppState.xi(i, 2) = AppState.ww(i)
                            AppState.xi(i, 3) = AppState.ww(i)
                            AppState.xi(i, 4) = AppState.ww(i)
                            AppState.xi(i, 5) = AppState.ww(i)
                            AppState.xi(i, 6) = AppState.ww(i)
                            AppState.xi(i, 7) = AppState.ww(i)
                            AppState.xi(i, 8) = AppState.ww(i)
                            AppState.xi(i, 9) = AppState.ww(i)
                            AppState.xi(i, 10) = AppState.ww(i)
                            AppState.xi(i, 11) = AppState.ww(i)
                            AppState.xj(i, 0) = AppState.wx(i)
                            AppState.xj(i, 1) = AppState.wx(i)
                            AppState.xj(i, 2) = AppState.wx(i)
                            AppState.xj(i, 3) = AppState.wx(i)
                            AppState.xj(i, 4) = AppState.wx(i)
                            AppState.xj(i, 5) = AppState.wx(i)
                            AppState.xj(i, 6) = AppState.wx(i)
                            AppState.xj(i, 7) = AppState.wx(i)
                            AppState.xj(i, 8) = AppState.wx(i)
                            AppState.xj(i, 9) = AppState.wx(i)
                            AppState.xj(i, 10) = AppState.wx(i)
                            AppState.xj(i, 11) = AppState.wx(i)
                            AppState.xk(i, 0) = AppState.wy(i)
                            AppState.xk(i, 1) = AppState.wy(i)
                            AppState.xk(i, 2) = AppState.wy(i)
                            AppState.xk(i, 3) = AppState.wy(i)
                            AppState.xk(i, 4) = AppState.wy(i)
                            AppState.xk(i, 5) = AppState.wy(i)
                            AppState.xk(i, 6) = AppState.wy(i)
                            AppState.xk(i, 7) = AppState.wy(i)
                            AppState.xk(i, 8) = AppState.wy(i)
                            AppState.xk(i, 9) = AppState.wy(i)
                            AppState.xk(i, 10) = AppState.wy(i)
                            AppState.xk(i, 11) = AppState.wy(i)
                            AppState.xl(i, 0) = AppState.wz(i)
                            AppState.xl(i, 1) = AppState.wz(i)
                            AppState.xl(i, 2) = AppState.wz(i)
                            AppState.xl(i, 3) = AppState.wz(i)
                            AppState.xl(i, 4) = AppState.wz(i)
                            AppState.xl(i, 5) = AppState.wz(i)
                            AppState.xl(i, 6) = AppState.wz(i)
                            AppState.xl(i, 7) = AppState.wz(i)
                            AppState.xl(i, 8) = AppState.wz(i)
                            AppState.xl(i, 9) = AppState.wz(i)
                            AppState.xl(i, 10) = AppState.wz(i)
                            AppState.xl(i, 11) = AppState.wz(i)
                            AppState.xm(i, 0) = AppState.xa(i)
                            AppState.xm(i, 1) = AppState.xa(i)
                            AppState.xm(i, 2) = AppState.xa(i)
                            AppState.xm(i, 3) = AppState.xa(i)
                            AppState.xm(i, 4) = AppState.xa(i)
                            AppState.xm(i, 5) = AppState.xa(i)
                            AppState.xm(i, 6) = AppState.xa(i)
                            AppState.xm(i, 7) = AppState.xa(i)
                            AppState.xm(i, 8) = AppState.xa(i)
                            AppState.xm(i, 9) = AppState.xa(i)
                            AppState.xm(i, 10) = AppState.xa(i)
                            AppState.xm(i, 11) = AppState.xa(i)
                            AppState.xn(i, 0) = AppState.xb(i)
                            AppState.xn(i, 1) = AppState.xb(i)
                            AppState.xn(i, 2) = AppState.xb(i)
                            AppState.xn(i, 3) = AppState.xb(i)
                            AppState.xn(i, 4) = AppState.xb(i)
                            AppState.xn(i, 5) = AppState.xb(i)
                            AppState.xn(i, 6) = AppState.xb(i)
                            AppState.xn(i, 7) = AppState.xb(i)
                            AppState.xn(i, 8) = AppState.xb(i)
                            AppState.xn(i, 9) = AppState.xb(i)
                            AppState.xn(i, 10) = AppState.xb(i)
                            AppState.xn(i, 11) = AppState.xb(i)

                            ' For an extended entry, the extension values come from the controls
                            ' checked during validation, and yr marks the entry as extended. The
                            ' non-extension fields xu through yq are zeroed, so none of the slot's
                            ' earlier values remain in them.
                            If CheckBox02.IsChecked = True Then
                                ' IntegerUpDown02 and IntegerUpDown03 are the two controls whose
                                ' Text was compared with "00:00" during validation.
                                AppState.xs(i) = CInt(IntegerUpDown02.Text)
                                AppState.xt(i) = CInt(IntegerUpDown03.Text)
                                AppState.yr(i) = True
                                AppState.ys(i) = CLng(LongUpDown02.Text)
                                AppState.yt(i) = CInt(IntegerUpDown05.Text)
                                AppState.yu(i) = CInt(IntegerUpDown04.Text)
                                AppState.yv(i) = CLng(LongUpDown03.Text)
                                AppState.yw(i) = CLng(LongUpDown04.Text)
                                AppState.xu(i) = 0
                                AppState.xw(i) = 0L
                                AppState.xx(i) = 0L
                                AppState.xv(i) = 0
                                AppState.xz(i) = 0
                                AppState.xy(i) = 0L
                                AppState.yn(i) = False
                                AppState.yo(i) = 0
                                AppState.yp(i) = False
                                AppState.yq(i) = 0
                            ElseIf CheckBox02.IsChecked = False Then
                                AppState.xs(i) = CInt(RateUpDown.Value)
                                AppState.xt(i) = CInt(RateTextUpDown.Text)
                                ' CheckBox01 decides which pair receives the two inputs. Checked
                                ' puts IntegerUpDown08 and LongUpDown05 into xu and xw; unchecked
                                ' puts them into xv and xx. The other pair is zeroed each time, so
                                ' at most one pair holds these inputs.
                                If CheckBox01.IsChecked = True Then
                                    AppState.xu(i) = CInt(IntegerUpDown08.Text)
                                    AppState.xw(i) = CLng(LongUpDown05.Text)
                                    AppState.xx(i) = 0L
                                    AppState.xv(i) = 0
                                ElseIf CheckBox01.IsChecked = False Then
                                    AppState.xu(i) = 0
                                    AppState.xw(i) = 0L
                                    AppState.xx(i) = CLng(LongUpDown05.Text)
                                    AppState.xv(i) = CInt(IntegerUpDown08.Text)
                                End If
                                AppState.xz(i) = CInt(IntegerUpDown09.Text)
                                AppState.xy(i) = CLng(LongUpDown06.Text)
                                AppState.yn(i) = False
                                AppState.yo(i) = 0
                                AppState.yp(i) = False
                                AppState.yq(i) = 0
                                AppState.yr(i) = False
                                AppState.ys(i) = 0L
                                AppState.yt(i) = 0
                                AppState.yu(i) = 0
                                AppState.yv(i) = 0L
                                AppState.yw(i) = 0L
                            End If
                            AppState.yb(i) = False
                            AppState.yc(i) = String.Empty
                            AppState.yd(i) = String.Empty
                            AppState.ye(i) = 0L
                            AppState.yf(i) = 0L
                            ' CheckBox01 also sets ut and decides whether uu takes ComboBox01's
                            ' item. When unchecked, uu is stored as an empty string.
                            If CheckBox01.IsChecked = True Then
                                AppState.ut(i) = True
                                AppState.uu(i) = CStr(ComboBox01.SelectedItem)
                            ElseIf CheckBox01.IsChecked = False Then
                                AppState.ut(i) = False
                                AppState.uu(i) = String.Empty
                            End If
                            ' yr was set just above from CheckBox02. The extension kind therefore
                            ' comes from ExtraComboBox for extended entries and from ComboBox00
                            ' otherwise. uw records whether the chosen box had a selection.
                            If AppState.yr(i) = True Then
                                If ExtraComboBox.SelectedIndex <> -1 Then
                                    AppState.uw(i) = True
                                    AppState.ux(i) = CStr(ExtraComboBox.SelectedItem)
                                Else
                                    AppState.uw(i) = False
                                    AppState.ux(i) = String.Empty
                                End If
                            ElseIf AppState.yr(i) = False Then
                                If ComboBox00.SelectedIndex <> -1 Then
                                    AppState.uw(i) = True
                                    AppState.ux(i) = CStr(ComboBox00.SelectedItem)
                                Else
                                    AppState.uw(i) = False
                                    AppState.ux(i) = String.Empty
                                End If
                            End If
                            ' Only index 0 sets uy to True, while -1 and 1 set it to False. Any
                            ' other index leaves uy unchanged, because there is no Case Else.
                            Select Case FlagComboBox.SelectedIndex
                                Case -1
                                    AppState.uy(i) = False
                                Case 0
                                    AppState.uy(i) = True
                                Case 1
                                    AppState.uy(i) = False
                            End Select
                            ' These flags start False here. abq and abl become True only in the
                            ' filter branch below.
                            AppState.abl(i) = False
                            AppState.abm(i) = False
                            AppState.abn(i) = 0L
                            AppState.abo(i) = Date.MinValue
                            AppState.abp(i) = Date.MinValue
                            AppState.abq(i) = False
                            ' The filter branch is taken when the selected filter item is neither
                            ' empty nor equal to the string StringTable.cka returns for that key.
                            ' CStr of no selection gives Nothing, which VB treats as equal to
                            ' String.Empty, so no selection goes to the Else branch. Both branches
                            ' store the same abr to abu values and differ only in abx, aby and the
                            ' two flags.
                            If Not CStr(FilterComboBox.SelectedItem) = String.Empty And Not CStr(FilterComboBox.SelectedItem) = StringTable.cka(2107478551) Then
                                AppState.abr(i) = CStr(ComboBox04.SelectedItem)
                                ' abs and abt both take IntegerUpDown01, and abu parses NameUpDown
                                ' again, this time as a Long. The same control was read into vb
                                ' earlier.
                                AppState.abs(i) = CInt(IntegerUpDown01.Text)
                                AppState.abt(i) = CInt(IntegerUpDown01.Text)
                                AppState.abu(i) = CLng(NameUpDown.Text)
                                AppState.abx(i) = CStr(ComboBox05.SelectedItem)
                                AppState.aby(i) = CStr(ComboBox06.SelectedItem)
                                AppState.abq(i) = True
                                AppState.abl(i) = True
                            Else
                                AppState.abr(i) = CStr(ComboBox04.SelectedItem)
                                AppState.abs(i) = CInt(IntegerUpDown01.Text)
                                AppState.abt(i) = CInt(IntegerUpDown01.Text)
                                AppState.abu(i) = CLng(NameUpDown.Text)
                                AppState.abx(i) = String.Empty
                                AppState.aby(i) = String.Empty
                            End If
                            ' From here, the slot's remaining runtime fields are set to empty,
                            ' zero, False or Date.MinValue. A reused slot thus starts without
                            ' values left by the entry that held it before.
                            AppState.abv(i) = False
                            AppState.abw(i) = False
                            AppState.wt(i, 0) = String.Empty
                            AppState.wt(i, 1) = String.Empty
                            AppState.wt(i, 2) = String.Empty
                            AppState.wt(i, 3) = String.Empty
                            AppState.wt(i, 4) = String.Empty
                            AppState.wt(i, 5) = String.Empty
                            AppState.wu(i) = 0
                            AppState.wv(i) = False
                            AppState.xo(i) = 0
                            AppState.xp(i) = 0
                            AppState.xq(i) = 0
                            AppState.xr(i) = 0
                            AppState.yx(i) = 0
                            ' yy and za to zo are two-dimensional. Only the columns listed here
                            ' are reset: 0 to 5 where present, and column 0 for yy.
                            AppState.yy(i, 0) = 0L
                            AppState.yz(i) = 0
                            AppState.za(i, 0) = 0L
                            AppState.za(i, 1) = 0L
                            AppState.za(i, 2) = 0L
                            AppState.za(i, 3) = 0L
                            AppState.za(i, 4) = 0L
                            AppState.za(i, 5) = 0L
                            AppState.zb(i) = 0
                            AppState.zc(i, 0) = 0L
                            AppState.zc(i, 1) = 0L
                            AppState.zc(i, 2) = 0L
                            AppState.zc(i, 3) = 0L
                            AppState.zc(i, 4) = 0L
                            AppState.zc(i, 5) = 0L
                            AppState.zd(i, 0) = 0L
                            AppState.zd(i, 1) = 0L
                            AppState.zd(i, 2) = 0L
                            AppState.zd(i, 3) = 0L
                            AppState.zd(i, 4) = 0L
                            AppState.zd(i, 5) = 0L
                            AppState.ze(i, 0) = 0L
                            AppState.ze(i, 1) = 0L
                            AppState.ze(i, 2) = 0L
                            AppState.ze(i, 3) = 0L
                            AppState.ze(i, 4) = 0L
                            AppState.ze(i, 5) = 0L
                            AppState.zf(i) = 0
                            AppState.zg(i) = 0
                            AppState.zh(i) = Date.MinValue
                            AppState.zi(i) = Date.MinValue
                            AppState.zj(i, 0) = 0L
                            AppState.zj(i, 1) = 0L
                            AppState.zj(i, 2) = 0L
                            AppState.zj(i, 3) = 0L
                            AppState.zj(i, 4) = 0L
                            AppState.zj(i, 5) = 0L
                            AppState.zj(i, 1) = 0L
                            AppState.zj(i, 1) = 0L
                            AppState.zj(i, 2) = 0L
                            AppState.zj(i, 3) = 0L
                            AppState.zj(i, 4) = 0L
                            AppState.zj(i, 5) = 0L
                            AppState.zk(i, 0) = 0L
                            AppState.zk(i, 1) = 0L
                            AppState.zk(i, 2) = 0L
                            AppState.zk(i, 3) = 0L
                            AppState.zk(i, 4) = 0L
                            AppState.zk(i, 5) = 0L
                            AppState.zl(i, 0) = 0L
                            AppState.zl(i, 1) = 0L
                            AppState.zl(i, 2) = 0L
                            AppState.zl(i, 3) = 0L
                            AppState.zl(i, 4) = 0L
                            AppState.zl(i, 5) = 0L
                            AppState.zm(i, 0) = 0L
                            AppState.zm(i, 1) = 0L
                            AppState.zm(i, 2) = 0L
                            AppState.zm(i, 3) = 0L
                            AppState.zm(i, 4) = 0L
                            AppState.zm(i, 5) = 0L
                            AppState.zn(i, 0) = 0L
                            AppState.zn(i, 1) = 0L
                            AppState.zn(i, 2) = 0L
                            AppState.zn(i, 3) = 0L
                            AppState.zn(i, 4) = 0L
                            AppState.zn(i, 5) = 0L
                            AppState.zo(i, 0) = 0L
                            AppState.zo(i, 1) = 0L
                            AppState.zo(i, 2) = 0L
                            AppState.zo(i, 3) = 0L
                            AppState.zo(i, 4) = 0L
                            AppState.zo(i, 5) = 0L
                            AppState.zr(i) = 0L
                            AppState.zs(i) = 0L
                            AppState.zt(i) = 0L
                            AppState.zu(i) = 0L
                            AppState.zw(i) = 0L
                            AppState.zx(i) = 0L
                            AppState.zy(i) = 0L
                            AppState.zz(i) = 0L
                            AppState.aaa(i) = 0L
                            AppState.aab(i) = 0L
                            AppState.aae(i) = 0L
                            AppState.aaf(i) = 0L
                            AppState.aag(i) = 0L
                            AppState.aah(i) = 0L
                            AppState.aai(i) = 0L
                            AppState.aaj(i) = 0L
                            AppState.aak(i) = 0L
                            AppState.aal(i) = 0L
                            AppState.aam(i) = 0L
                            AppState.aan(i) = 0L
                            AppState.aap(i) = 0L
                            AppState.aaq(i) = 0L
                            AppState.aar(i) = 0L
                            AppState.aas(i) = 0L
                            AppState.aat(i) = 0L
                            AppState.aau(i) = 0L
                            AppState.aav(i) = 0L
                            AppState.aaw(i) = String.Empty
                            AppState.aay(i) = String.Empty
                            AppState.aaz(i) = 0
                            AppState.abb(i) = String.Empty
                            AppState.abc(i) = False
                            AppState.abd(i) = False
                            AppState.abe(i) = 0
                            AppState.abf(i) = 0
                            AppState.abg(i) = String.Empty
                            AppState.abz(i) = False
                            AppState.aca(i) = 0
                            AppState.acb(i) = 0L
                            AppState.acc(i) = 0L
                            AppState.acd(i) = 0L
                            AppState.ace(i) = False
                            AppState.acf(i) = String.Empty
                            AppState.acg(i) = Date.MinValue
                            AppState.ach(i, 0) = False
                            AppState.ach(i, 1) = False
                            AppState.ach(i, 2) = False
                            AppState.ach(i, 3) = False
                            AppState.ach(i, 4) = False
                            AppState.ach(i, 5) = False
                            AppState.aci(i, 0) = String.Empty
                            AppState.aci(i, 1) = String.Empty
                            AppState.aci(i, 2) = String.Empty
                            AppState.aci(i, 3) = String.Empty
                            AppState.aci(i, 4) = String.Empty
                            AppState.aci(i, 5) = String.Empty
                            AppState.acj(i, 0) = Date.MinValue
                            AppState.acj(i, 1) = Date.MinValue
                            AppState.acj(i, 2) = Date.MinValue
                            AppState.acj(i, 3) = Date.MinValue
                            AppState.acj(i, 4) = Date.MinValue
                            AppState.acj(i, 5) = Date.MinValue
                            AppState.ack(i, 0) = 0L
                            AppState.ack(i, 1) = 0L
                            AppState.ack(i, 2) = 0L
                            AppState.ack(i, 3) = 0L
                            AppState.ack(i, 4) = 0L
                            AppState.ack(i, 5) = 0L
                            AppState.acl(i) = False
                            AppState.acm(i) = False
                            AppState.acn(i) = False
                            AppState.aco(i) = False
                            AppState.acp(i) = False
                            AppState.acq(i) = False
                            AppState.acr(i) = String.Empty
                            AppState.acx(i, 0) = CInt(PairUpDown01.Text)
                            AppState.acx(i, 1) = CInt(PairUpDown02.Text)
                            ' An indeterminate StateCheckBox gives Nothing, which CBool turns into
                            ' False, so such an entry takes the Else branch below.
                            AppState.ace(i) = CBool(StateCheckBox.IsChecked)
                            If AppState.ace(i) = True Then
                                AppState.acf(i) = CStr(DateSourceComboBox.SelectedItem)
                                ' CDate parses the kind box's text as a date under en-US rules.
                                ' Text that is not a date throws, which ends the save in the Catch
                                ' block with the fields above already written.
                                AppState.acg(i) = CDate(KindComboBox.Text)
                            ElseIf AppState.ace(i) = False Then
                                AppState.acf(i) = String.Empty
                                AppState.acg(i) = Date.MinValue
                            End If
                            ' This must run before adt(i) is overwritten on the next line. When
                            ' the slot still holds an old slot name and no slot is selected now,
                            ' ClearMatchingSlot receives that old name. And evaluates both sides
                            ' even when the first is False.
                            If Not AppState.adt(i) = String.Empty And CStr(SlotComboBox.SelectedItem) = String.Empty Then
                                ClearMatchingSlot(i, AppState.adt(i))
                            End If
                            ' CStr of no selection gives Nothing, which later comparisons with
                            ' String.Empty treat as empty.
                            AppState.adt(i) = CStr(SlotComboBox.SelectedItem)
                            Dim noDate As Date = Date.MinValue
                            ' SelectedDate is a nullable Date, and comparing it with Date.MinValue
                            ' is True only for that exact date. When it is Nothing, the comparison
                            ' yields Nothing, which If treats as false. The IsNot Nothing test
                            ' then fails as well, so adu keeps its previous value.
                            If StatusDatePicker.SelectedDate = noDate Then
                                AppState.adu(i) = Date.MinValue
                            ElseIf StatusDatePicker.SelectedDate IsNot Nothing Then
                                AppState.adu(i) = CDate(StatusDatePicker.SelectedDate)
                            End If
                            ' Only index 1 sets adv to True, while -1 and 0 set it to False. Any
                            ' other index leaves adv as it was.
                            Select Case LinkComboBox.SelectedIndex
                                Case -1
                                    AppState.adv(i) = False
                                Case 0
                                    AppState.adv(i) = False
                                Case 1
                                    AppState.adv(i) = True
                            End Select
                            ' AssignSelectedDate runs only for entries that now have a slot. It
                            ' receives ape(i), which this handler does not set, so it gets
                            ' whatever ape already holds at this index.
                            If AppState.adt(i) <> String.Empty Then
                                AssignSelectedDate(i, AppState.ape(i))
                            End If
                            ' adw stores the month box's index itself, which is -1 when nothing is
                            ' selected.
                            AppState.adw(i) = MonthComboBox.SelectedIndex
                            ' The selected item in the name list is replaced by the display key,
                            ' so the list shows the new entry. For example, with name Abc and kind
                            ' Tv, "--Empty--" becomes "Abc -- Tv". NameComboBox must have a
                            ' selection here, or indexing Items with -1 throws.
                            NameComboBox.Items(NameComboBox.SelectedIndex) = NameComboBox.Text & " -- " & KindComboBox.Text
                            ' Exit Do stops after the first free index, so one save writes into
                            ' exactly one slot.
                            Exit Do
                        End If
                        i += 1
                    Loop Until i > 8000
                End If
            End If
        Catch exc As Exception
            ' Failures are written to the record buffer and shown to the user. Whatever
            ' was assigned before the exception stays in AppState.
            RecordBuffers.LogError("error:[保存処理]" & exc.Message & " -- " & exc.ToString())
            ' The user sees only the message, while the full text from exc.ToString, including the
            ' stack trace, goes to the log line above.
            MsgBox(exc.Message, MsgBoxStyle.OkOnly)
        Finally
            i = 0
            r = 0
            checksPassed = False
            prompt = Nothing
            title = Nothing
            boxStyle = MsgBoxStyle.OkOnly
            reply = Nothing
            matchFound = False
            matchIndex = 0
            num = 0
        End Try
    End Sub
#End Region
End Class
